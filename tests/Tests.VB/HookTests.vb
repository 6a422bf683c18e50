Imports System.Globalization
Imports System.Threading
Imports SytaVan
Imports Utility

''' <summary>
''' The Business File hook of the ERP screens CLEHHBUSF (023) with its data layer CLDHHBUSF (060), on a warehouse document as the
''' ERP's document program hands it (the entity's TESTA and CORPO): archive, view, barcode, dossier, delete/restore, e-invoice and PDF.
''' Business File is installed (BusinessFileAttivo); there is no licence, so every job that reaches the SDK stops at its licence check
''' (IstanziaOggettoSdk): the tests follow each job up to there. The framework's messages are collected, not shown.
''' </summary>
<Collection("SytaVan")>
Public Class HookTests
    Implements IDisposable

    ''' <summary>A warehouse document of the ERP's document program, as its entity holds it.</summary>
    Private Class DocumentoErp
        Inherits CLEVEBOLL
    End Class

    ''' <summary>
    ''' The hook under test, built in the constructor by NTSIstanziaDll and given doc as its Entity;
    ''' xUnit creates a new instance of this class for each test, so each test gets its own hook and
    ''' document.
    ''' </summary>
    Private ReadOnly hook As CLEHHBUSF
    Private ReadOnly doc As New DocumentoErp()
    ''' <summary>
    ''' Each RemoteEvent is stored as "TipoEvento:Message". The tests compare this list with an
    ''' empty list or with one exact entry, so any extra event raised by a job makes them fail.
    ''' </summary>
    Private ReadOnly eventi As New List(Of String)
    ''' <summary>
    ''' The field initializer runs before the constructor body switches the shared message mode to
    ''' Array, so this keeps the earlier mode for Dispose to put back.
    ''' </summary>
    Private ReadOnly tipoMessaggio As ClsStrutture.enumMessaggeType = CLEHHBUSF.TipoMessaggio

    Public Sub New(ByVal database As DatabaseSytaVan)
        ' The expected keys carry dates day first, for example pn_datreg=05/03/2024 for the
        ' registration of 2024-03-05.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        database.EntraDopoIlLogin()
        CreaDocumentiMagazzino(database)
        CreaLegamiFatturePassive(database)
        ' Each fixture row is deleted before it is inserted, so rerunning on the shared database
        ' never duplicates document 9023. Its tm_datregef and tm_numregef (2024-03-05, 7) are what
        ' the prinot key of the expected lists shows.
        database.Esegui("DELETE FROM testmag WHERE tm_numdoc = 9023")
        database.Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datregef, tm_numregef, tm_commeca, tm_codcena) " &
                        "VALUES (@p0, 'L', 2024, 'A', 9023, 1001, '2024-03-05', 7, 12, 3)", DatabaseSytaVan.Ditta)
        database.Esegui("DELETE FROM leads WHERE le_codlead = 5")
        ' Lead 5 belongs to account 1001, the same as et_conto of the TESTA row, and yields the
        ' key leads:le_codlead=5.
        database.Esegui("INSERT INTO leads (codditt, le_codlead, le_conto, le_coddest) VALUES (@p0, 5, 1001, 0)", DatabaseSytaVan.Ditta)
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_Fatture WHERE ie_nome_fattura = 'HOOK_IT01.xml'")
        ' The received e-invoice is tied to the document by L, 2024, A, 9023. That link gives the
        ' HHNTSPJ_FEPA_Fatture key of the dossier and is the one the deletion test breaks.
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_datreg, ie_numreg, ie_tiporkDocMag, ie_annoDocMag, ie_serieDocMag, ie_numDocDocMag) " &
                        "VALUES (@p0, 'HOOK_IT01.xml', '9001', '2024-03-05', 7, 'L', 2024, 'A', 9023)", DatabaseSytaVan.Ditta)

        Dim menu As CLE__MENU = database.Menu()
        NuovoLogErrori(menu.App)
        Dim istanza As Object = Nothing, errore As String = ""
        ' The instance comes back through the ByRef istanza, and errore becomes the assertion
        ' message. The CType below fails if the object returned is not a CLEHHBUSF.
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BEVEBOLL", "BEHHBUSF", istanza, errore), errore)
        hook = CType(istanza, CLEHHBUSF)
        AddHandler hook.RemoteEvent, Sub(s As Object, ByRef e As NTSEventArgs) eventi.Add(e.TipoEvento & ":" & e.Message)
        Assert.True(hook.Init(menu.App, Nothing, Nothing, "", False, "", ""))
        ' Set after Init, so this value replaces anything Init may have assigned.
        hook.businessFileAttivo = CLEHHBUSF.enumBusinessFileAttivo.ATTIVO
        CLEHHBUSF.TipoMessaggio = ClsStrutture.enumMessaggeType.Array
        ' The message list is shared, so a message left by an earlier test would otherwise satisfy
        ' FermoAllaLicenza.
        CLEHHBUSF.AzzeraListaMessaggiErrore()

        Dim ds As New DataSet
        Dim testa As DataTable = ds.Tables.Add("TESTA")
        ' Only the columns the hook reads are created. Rows.Add fills them in creation order: the
        ' four text columns, then the five integers, then et_datdoc.
        For Each c As String In {"codditt", "et_tipork", "et_serie", "et_scorpo"} : testa.Columns.Add(c) : Next
        For Each c As String In {"et_anno", "et_numdoc", "et_conto", "et_coddest", "et_valuta"} : testa.Columns.Add(c, GetType(Integer)) : Next
        testa.Columns.Add("et_datdoc", GetType(Date))
        testa.Rows.Add(DatabaseSytaVan.Ditta, "L", "A", "N", 2024, 9023, 1001, 0, 0, New Date(2024, 3, 1))
        Dim corpo As DataTable = ds.Tables.Add("CORPO")
        For Each c As String In {"codditt", "ec_tipork", "ec_serie", "ec_codart", "ec_ortipo", "ec_orserie"} : corpo.Columns.Add(c) : Next
        For Each c As String In {"ec_anno", "ec_riga", "ec_commeca", "ec_codcena", "ec_ornum", "ec_oranno", "ec_orriga"} : corpo.Columns.Add(c, GetType(Integer)) : Next
        corpo.Rows.Add(DatabaseSytaVan.Ditta, "L", "A", "ART1", "O", "B", 2024, 1, 12, 0, 40, 2024, 3)
        corpo.Rows.Add(DatabaseSytaVan.Ditta, "L", "A", "ART2", "", "", 2024, 2, 12, 3, 0, 0, 0)
        doc.dsShared = ds
        doc.strDittaCorrente = DatabaseSytaVan.Ditta
        ' The Entity is assigned last, after the DataSet already holds both tables.
        hook.Entity = doc
    End Sub

    ''' <summary>The job ended at the licence check of the SDK (IstanziaOggettoSdk / IsModuloIntegrazioneAbilitato): the framework's message says so.</summary>
    Private Shared Sub FermoAllaLicenza()
        Assert.Contains("Errore lettura dati licenza DB.", CLEHHBUSF.GetListaMessaggiErrore().Select(Function(e) e.Descrizione))
    End Sub

    ''' <summary>Table and key values of each entry (without the company, the same in all).</summary>
    Private Shared Function Chiavi(ByVal lista As IEnumerable(Of ClsInfoSalvataggio)) As String()
        ' Gives, for example, "anagra:an_conto=1001": the table, then key=value pairs joined by
        ' ";" in ListCampiValore order, with AziendaBusiness and codditt left out.
        Return lista.Select(Function(i) i.TabellaGestionale & ":" & String.Join(";", i.ListCampiValore.Where(Function(kv) kv.Key <> "AziendaBusiness" AndAlso kv.Key <> "codditt").Select(Function(kv) kv.Key & "=" & kv.Value))).ToArray()
    End Function

    <Fact>
    Public Sub Archiviazione_SiFermaAllaLicenza_LeChiaviSonoDocumentoClienteLeadRigheERegistrazione()
        hook.DocMag_ArchiviazioneDaToolbar()
        FermoAllaLicenza()

        Dim info As ClsBusSalvataggio = Nothing
        ' The key list is built directly from the entity's tables. Its order must match the
        ' expected array exactly.
        Assert.True(hook.DocMag_CreaArrayValoriChiavi(False, doc.dsShared.Tables("TESTA"), doc.dsShared.Tables("CORPO"), info))
        Assert.Equal({"testmag:tm_tipork=L;tm_anno=2024;tm_serie=A;tm_numdoc=9023", "anagra:an_conto=1001", "leads:le_codlead=5", "artico:ar_codart=ART1", "artico:ar_codart=ART2",
                      "commess:co_comme=12", "commess:co_comme=12", "tabcena:tb_codcena=3", "tabcena:tb_codcena=3", "prinot:pn_datreg=05/03/2024;pn_numreg=7"}, Chiavi(info.ListaInfoSalvataggio))
    End Sub

    <Fact>
    Public Sub Visualizzazione_SiFermaAllaLicenza_AncheAlSecondoClic()
        hook.DocMag_VisualizzazioneDaToolbar()
        FermoAllaLicenza()
        Assert.Empty(eventi)
        ' A second call reaches the same check and fails again, leaving no event.
        Assert.False(hook.IstanziaOggettoSdk())
    End Sub

    <Fact>
    Public Sub StampaBarcode_SiFermaAllaLicenza()
        hook.DocMag_StampaBarcodeDaToolbar()
        FermoAllaLicenza()
        Assert.Empty(eventi)
    End Sub

    <Fact>
    Public Sub BarcodeGenerico_IlNumeroDigitatoDiventaIlCodiceNTSP()
        ' The timer ticks on the UI thread while ImpostaBarcodeGenerico is running, so that call
        ' pumps messages while its form is open. Each tick looks for the open form, fills it and
        ' confirms.
        Using t As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim frm As FRMHHBARCODE = Application.OpenForms.OfType(Of FRMHHBARCODE)().FirstOrDefault()
                                   ' The form may not exist yet or may not be shown yet; the tick
                                   ' then returns and waits for the next one. Stop makes the
                                   ' filling happen only once.
                                   If frm Is Nothing OrElse Not frm.Visible Then Return
                                   t.Stop()
                                   Membro(Of Control)(frm, "edBarcode").Text = "123"
                                   Membro(Of CheckBox)(frm, "ckMantieniFile").Checked = True
                                   frm.cmdOk_Click(frm, EventArgs.Empty)
                               End Sub
            t.Start()
            Dim inserito As Boolean = False, barcode As String = "", mantieni As Boolean = False
            Assert.True(hook.ImpostaBarcodeGenerico(DatabaseSytaVan.Ditta, inserito, barcode, mantieni))
            ' The typed 123 is padded to nine digits, 000000123, and prefixed with NTSP#.
            Assert.Equal((True, "NTSP#000000123", True), (inserito, barcode, mantieni))
        End Using
    End Sub

    <Fact>
    Public Sub Fascicolazione_ChiaviConOrdineEFatturaPassivaDellaRegistrazione_PoiLaLicenza()
        Dim info As ClsBusSalvataggio = Nothing
        ' The call returns False at the licence, yet info is already filled. The keys follow the
        ' document: its header, row 1 with its order and order line, row 2, the registration, and
        ' the e-invoice.
        Assert.False(hook.DocMag_FascicolazioneAutomatica("L", "A", False, info, True))
        FermoAllaLicenza()
        Assert.Equal({"testmag:tm_tipork=L;tm_anno=2024;tm_serie=A;tm_numdoc=9023", "movmag:mm_tipork=L;mm_anno=2024;mm_serie=A;mm_numdoc=9023;mm_riga=1",
                      "testord:td_tipork=O;td_anno=2024;td_serie=B;td_numord=40", "movord:mo_tipork=O;mo_anno=2024;mo_serie=B;mo_numord=40;mo_riga=3",
                      "movmag:mm_tipork=L;mm_anno=2024;mm_serie=A;mm_numdoc=9023;mm_riga=2", "prinot:pn_datreg=05/03/2024;pn_numreg=7",
                      "HHNTSPJ_FEPA_Fatture:ie_nome_fattura=HOOK_IT01.xml;ie_id_sdi=9001"}, Chiavi(info.ListaInfoSalvataggio))
    End Sub

    <Fact>
    Public Sub Cancellazione_SciogleIlLegameConLaFatturaPassiva_PoiLaLicenza()
        hook.DocMag_Cancellazione("HOOK_IT01.xml", "9001")
        FermoAllaLicenza()
        Dim legata As Boolean = True, nome As String = "", idSdi As String = ""
        ' The link is read back by the document's key. It returns True as a successful read, while
        ' legata False shows the link is gone.
        Assert.True(hook.ocldHhBusF.DocMag_IsLegataConFattElettrPassiva(DatabaseSytaVan.Ditta, 2024, "L", "A", 9023, legata, nome, idSdi))
        Assert.False(legata)

        ' Emptied so the next FermoAllaLicenza proves that DocMag_Ripristino reached the licence
        ' check on its own.
        CLEHHBUSF.AzzeraListaMessaggiErrore()
        hook.DocMag_Ripristino(False)
        FermoAllaLicenza()
    End Sub

    <Fact>
    Public Sub FatturaElettronica_LaResaSiFermaAllaLicenza_IlPdfAlMotoreDiStampaDellErp()
        Dim xml As String = "<p:FatturaElettronica xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"" versione=""FPR12""/>"
        Assert.False(hook.FattElettr_RenderizzaFatturaElettronica(Text.Encoding.UTF8.GetBytes(xml), True, Nothing))
        FermoAllaLicenza() ' no style sheet without the SDK: nothing rendered
        eventi.Clear()

        Dim pdf As String() = Nothing
        Assert.False(hook.DocMag_GeneraPDF(pdf))
        ' The entry starts with ":", so the event came with an empty TipoEvento.
        Assert.Equal({":DocumentoErp.RunQueryBeforePrint: programma dell'ERP non disponibile nell'host"}, eventi)
    End Sub

    <Fact>
    Public Sub UnaLibreriaChiestaColSoloNomeNonEDelHook_IlRuntimeDaIlSuoErrore()
        ' il hook ha registrato il suo resolver: per un nome senza versione, che non è tra i suoi riferimenti, risponde Nothing
        Assert.Throws(Of IO.FileNotFoundException)(Sub() Reflection.Assembly.Load("LibreriaCheNonCe"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The message mode and list are shared by every class in the "SytaVan" collection, so both
        ' are restored after each test.
        CLEHHBUSF.TipoMessaggio = tipoMessaggio
        CLEHHBUSF.AzzeraListaMessaggiErrore()
    End Sub

End Class
