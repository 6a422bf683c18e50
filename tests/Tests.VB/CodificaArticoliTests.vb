Imports DB
Imports SytaVan

''' <summary>
''' The fuel items coding FRMQQARCA (068) with its entity CLEQQARCA and data layer CLDQQARCA (074): it lists the company's items with
''' their e-invoice coding, refuses a row without item or coding and an item coded twice, and saves the rows in the ERP's table.
''' </summary>
<Collection("SytaVan")>
Public Class CodificaArticoliTests

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        CreaArticoliCarburante(database)
        database.Esegui("DELETE FROM HHNTSPJ_FE_ArticoliCarburante")
        database.Esegui("INSERT INTO HHNTSPJ_FE_ArticoliCarburante (codditt, hh_codart, hh_codcarb, hh_descrcarb) VALUES " &
                        "(@p0, 'GASOLIO', '27102011', 'Gasolio per autotrazione'), (@p0, 'BENZINA', '27101245', 'Benzina senza piombo'), ('ALTRA', 'GPL', '27111211', 'GPL')",
                        DatabaseSytaVan.Ditta)
    End Sub

    Private Shared Function Codifiche(ByVal dt As DataTable) As String()
        Return dt.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).Select(Function(r) CStr(r("hh_codart")) & "=" & CStr(r("hh_codcarb"))).OrderBy(Function(s) s).ToArray()
    End Function

    Private Function Salvate() As String()
        Dim cmd As New System.Data.SqlClient.SqlCommand("SELECT hh_codart, hh_codcarb FROM HHNTSPJ_FE_ArticoliCarburante WHERE codditt = @ditta")
        cmd.Parameters.AddWithValue("@ditta", DatabaseSytaVan.Ditta)
        Return Codifiche(TnetSql.ExecuteReader(cmd))
    End Function

    <Fact>
    Public Sub LeCodificheDellaDittaSiModificanoESiSalvano()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Dim messaggi As New List(Of String)
        Using frm As New FRMQQARCA()
            Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
            AddHandler frm.oCleRegu.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then messaggi.Add(e.Message)
            frm.Show()
            Attendi()
            Dim righe As DataTable = frm.dsRegu.Tables("HHNTSPJ_FE_ArticoliCarburante")
            Assert.Equal({"BENZINA=27101245", "GASOLIO=27102011"}, Codifiche(righe))

            ' un articolo nuovo senza codifica non si salva
            Membro(Of NTSGridView)(frm, "grvArtCarb").NTSNuovo("")
            Dim nuova As DataRowView = CType(frm.dcRegu.Current, DataRowView)
            nuova("hh_codart") = "METANO"
            Assert.False(frm.Salva())
            Assert.Equal("Inserire una codifica per Fattura Elettronica", messaggi.Last())
            Assert.Equal({"BENZINA=27101245", "GASOLIO=27102011"}, Salvate())

            ' con la codifica sì, nella ditta del programma
            nuova("hh_codcarb") = "27112100"
            nuova("hh_descrcarb") = "Metano per autotrazione"
            Assert.True(frm.Salva(), String.Join(" | ", messaggi) & TestoLog(log))
            Assert.Equal({"BENZINA=27101245", "GASOLIO=27102011", "METANO=27112100"}, Salvate())

            ' un articolo già codificato non si codifica due volte: il codice resta quello di prima
            Membro(Of NTSGridView)(frm, "grvArtCarb").NTSNuovo("")
            Dim doppia As DataRowView = CType(frm.dcRegu.Current, DataRowView)
            doppia("hh_codart") = "GASOLIO"
            Assert.Equal("La codifica per Fattura Elettronica inserita è già stata utilizzata. Inserire un codice non utilizzato", messaggi.Last())
            Assert.Equal("", Convert.ToString(doppia("hh_codart")))
            doppia.CancelEdit()

            ' la modifica di una codifica e la cancellazione di una riga
            Dim gasolio As DataRow = righe.Select("hh_codart = 'GASOLIO'")(0)
            gasolio("hh_codcarb") = "27102019"
            Assert.True(frm.oCleRegu.Salva(False))
            righe.Select("hh_codart = 'BENZINA'")(0).Delete()
            Assert.True(frm.oCleRegu.Salva(True))
            Assert.Equal({"GASOLIO=27102019", "METANO=27112100"}, Salvate())
            Assert.Equal(1, TnetSql.ExecuteReader("SELECT * FROM HHNTSPJ_FE_ArticoliCarburante WHERE codditt = 'ALTRA'").Rows.Count)
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
