Imports DB
Imports SytaVan

''' <summary>
''' The deletion guards CLEQQNOIN with their data layer CLDQQNOIN (063), as the ERP's programs call them before and after deleting a
''' journal entry or a warehouse document: they find the received e-invoice linked to it, stop the deletion of a document that is in the
''' active e-invoices console (unless the option lets it go on), free the invoice of the deleted entry or document and follow an entry
''' whose registration changes. The ERP's own programs are not in the host: their entities hold only the data the guards read.
''' </summary>
<Collection("SytaVan")>
Public Class BlocchiCancellazioneTests

    ''' <summary>A warehouse document of the ERP's document program, as its entity holds it.</summary>
    Private Class DocumentoErp
        Inherits CLEVEBOLL
    End Class

    ''' <summary>A journal entry of the ERP's accounting program, as its entity holds it.</summary>
    Private Class PrimaNotaErp
        Inherits CLECGPRIN
    End Class

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly messaggi As New List(Of String)

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        CreaLegamiFatturePassive(database)
        CreaDocumentiConsolleAttiva(database)
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_Fatture WHERE ie_nome_fattura LIKE 'NOIN%'")
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_datreg, ie_numreg, ie_tiporkDocMag, ie_annoDocMag, ie_serieDocMag, ie_numDocDocMag) " &
                        "VALUES (@p0, 'NOIN_IT01.xml', '1001', '2024-03-05', 7, 'L', 2024, 'A', 15), (@p0, 'NOIN_IT02.xml', '1002', '2024-03-06', 9, '', 0, '', 0)", DatabaseSytaVan.Ditta)
        database.Esegui("DELETE FROM HHNTSPJ_FE_TestMag WHERE hh_Id_DatiGenerali = 9063")
        database.Esegui("INSERT INTO HHNTSPJ_FE_TestMag (hh_Id_DatiGenerali, codditt, hh_tipork, hh_anno, hh_serie, hh_numdoc) VALUES (9063, @p0, 'A', 2024, 'B', 40)", DatabaseSytaVan.Ditta)
    End Sub

    ''' <summary>The guards as the ERP's programs create them (BEQQNOIN), their messages collected.</summary>
    Private Function Blocchi(ByVal menu As CLE__MENU) As CLEQQNOIN
        Dim istanza As Object = Nothing, errore As String = ""
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BEVEBOLL", "BEQQNOIN", istanza, errore), errore)
        Dim noin As CLEQQNOIN = CType(istanza, CLEQQNOIN)
        AddHandler noin.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) messaggi.Add(e.Message)
        Assert.True(noin.Init(menu.App, Nothing, Nothing, "", False, "", ""))
        Return noin
    End Function

    Private Function Legame(ByVal nome As String) As String
        Dim cmd As New System.Data.SqlClient.SqlCommand("SELECT ie_datreg, ie_numreg, ie_tiporkDocMag, ie_annoDocMag, ie_serieDocMag, ie_numDocDocMag FROM HHNTSPJ_FEPA_Fatture WHERE ie_nome_fattura = @nome")
        cmd.Parameters.AddWithValue("@nome", nome)
        Dim r As DataRow = TnetSql.ExecuteReader(cmd).Rows(0)
        Return String.Format("{0:yyyy-MM-dd}/{1} {2}{3}{4}/{5}", r(0), r(1), r(2), r(3), r(4), r(5))
    End Function

    <Fact>
    Public Sub IlDocumentoNellaConsolleNonSiCancellaSenzaLOpzione()
        Dim menu As CLE__MENU = database.Menu()
        Dim noin As CLEQQNOIN = Blocchi(menu)
        Dim testa As New DataTable("TESTA")
        For Each c As String In {"codditt", "et_tipork", "et_anno", "et_serie", "et_numdoc"}
            testa.Columns.Add(c)
        Next
        testa.Rows.Add(DatabaseSytaVan.Ditta, "A", 2024, "B", 40)

        Dim presente As Boolean
        Assert.True(noin.FattElettr_IsExistInConsole(testa, presente))
        Assert.True(presente)
        Assert.Contains("Prima di procedere con l'eliminazione è necessario eseguire la ""Cancellazione documento"" nella Consolle!", messaggi.Last())

        menu.SaveSettingBus("BNVEBOLL", "OPZIONI", ".", "VELTADEX_DisabilitaBloccoCanc", "S", " ", Nothing, Nothing, Nothing)
        Assert.True(noin.FattElettr_IsExistInConsole(testa, presente))
        Assert.False(presente)
        Assert.Contains("occorre procedere con l'eliminazione del documento anche nella Consolle", messaggi.Last())

        ' un documento che la consolle non ha
        testa.Rows(0)("et_numdoc") = 41
        messaggi.Clear()
        Assert.True(noin.FattElettr_IsExistInConsole(testa, presente))
        Assert.False(presente)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub LaFatturaLegataSiTrovaESiLiberaConLaCancellazione()
        Dim noin As CLEQQNOIN = Blocchi(database.Menu())
        Dim nome As String = "", idSdi As String = "", legata As Boolean

        Assert.True(noin.DocMag_IsLegataConFattElettrPassiva(DatabaseSytaVan.Ditta, 2024, "L", "A", 15, nome, idSdi, legata))
        Assert.True(legata)
        Assert.Equal("NOIN_IT01.xml|1001", nome & "|" & idSdi)

        nome = "" : idSdi = ""
        Assert.True(noin.PrimaNota_IsLegataConFattElettrPassiva(DatabaseSytaVan.Ditta, New Date(2024, 3, 6), 9, nome, idSdi, legata))
        Assert.True(legata)
        Assert.Equal("NOIN_IT02.xml|1002", nome & "|" & idSdi)
        nome = ""
        Assert.True(noin.PrimaNota_IsLegataConFattElettrPassiva(DatabaseSytaVan.Ditta, New Date(2024, 3, 6), 10, nome, idSdi, legata))
        Assert.False(legata)

        ' la cancellazione di una fattura di acquisto (L) libera la fattura elettronica; quella di una fattura di vendita (A) no
        Dim documento As New DocumentoErp With {.dsShared = New DataSet()}
        documento.dsShared.Tables.Add("TESTA").Columns.Add("et_tipork")
        documento.dsShared.Tables("TESTA").Rows.Add("A")
        noin.Entity = documento
        noin.DocMag_Cancellazione("NOIN_IT01.xml", "1001")
        Assert.Equal("2024-03-05/7 L2024A/15", Legame("NOIN_IT01.xml"))
        documento.dsShared.Tables("TESTA").Rows(0)("et_tipork") = "L"
        noin.DocMag_Cancellazione("NOIN_IT01.xml", "1001")
        Assert.Equal("2024-03-05/7 0/0", Legame("NOIN_IT01.xml"))

        ' la registrazione che cambia data e numero si porta dietro la fattura; cancellata la libera
        Assert.True(noin.CambiamentoDataRegistrazionePrimaNota(DatabaseSytaVan.Ditta, New Date(2024, 3, 6), New Date(2024, 3, 8), 9, 12))
        Assert.Equal("2024-03-08/12 0/0", Legame("NOIN_IT02.xml"))
        noin.Entity = New PrimaNotaErp With {.strDittaCorrente = DatabaseSytaVan.Ditta, .strDatreg = "08/03/2024", .lNumeroReg = 12}
        noin.PrimaNota_Cancellazione("NOIN_IT02.xml", "1002")
        Assert.Equal("1900-01-01/0 0/0", Legame("NOIN_IT02.xml"))

        Dim errore As String = ""
        Assert.True(noin.PrimaNota_CancellaLegamiErratiFattEletr(DatabaseSytaVan.Ditta, New Date(2024, 3, 5), 7, errore))
        Assert.Equal("1900-01-01/0 0/0", Legame("NOIN_IT01.xml"))
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub IlCambioDellaRegistrazioneNonSpostaLaFatturaDiUnAltraDitta()
        Dim noin As CLEQQNOIN = Blocchi(database.Menu())
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_datreg, ie_numreg) VALUES ('ALTRA', 'NOIN_IT03.xml', '1003', '2024-03-06', 9)")

        Assert.True(noin.CambiamentoDataRegistrazionePrimaNota(DatabaseSytaVan.Ditta, New Date(2024, 3, 6), New Date(2024, 3, 8), 9, 12))
        Assert.Equal("2024-03-08/12 0/0", Legame("NOIN_IT02.xml"))
        Assert.Equal("2024-03-06/9 0/0", Legame("NOIN_IT03.xml"))
    End Sub

End Class
