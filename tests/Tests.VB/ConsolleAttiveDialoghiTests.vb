Imports System.Globalization
Imports System.Threading
Imports GestoreFramework
Imports GestoreMessaggi
Imports SytaVan
Imports Utility

''' <summary>
''' The dialogs of the active e-invoices console (077), opened as the console opens them (NTSNewFormModal, Init, the console's entity)
''' on the invoice the import left in the console's tables (see ConsolleAttiveTests); the console behind its licence refusal.
''' </summary>
<Collection("SytaVan")>
Public Class ConsolleAttiveDialoghiTests
    Implements IDisposable

    ''' <summary>
    ''' Shared database fixture of the "SytaVan" collection. xUnit builds a new instance of this
    ''' class for every test, so the constructor rebuilds the imported invoice before each test and
    ''' Dispose runs after it.
    ''' </summary>
    Private ReadOnly database As DatabaseSytaVan
    ''' <summary>
    ''' Captured when the field initialisers run, before the constructor changes them, so Dispose
    ''' can put back the thread culture and message routing that were there before.
    ''' </summary>
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private ReadOnly tipoMessaggio As ClsStrutture.enumMessaggeType = ClsGestioneMessaggi.TipoMessaggio
    Private ReadOnly menu As CLE__MENU
    ''' <summary>
    ''' The console whose Init was refused. Its entity oCleCofe is still usable and is the one every
    ''' dialog below is bound to, as the console binds its own dialogs.
    ''' </summary>
    Private ReadOnly consolle As FRMQQCOFE
    ''' <summary>
    ''' Messages the entity raises through RemoteEvent, in the order raised. Tests look here for
    ''' refusals and questions instead of at message boxes.
    ''' </summary>
    Private ReadOnly eventi As New List(Of String)

    ''' <summary>
    ''' The order matters. Messages go to the manager and the culture becomes it-IT before login and
    ''' import, so texts and dates match the asserted forms (e.g. "01/03/2024"). The actions are
    ''' inserted after FatturaImportata because it empties HHNTSPJ_FE_TabAzioni.
    ''' </summary>
    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        database.EntraDopoIlLogin()
        ConsolleAttiveTests.FatturaImportata(database)
        ' Three actions for the imported state IMP and three for ARC, ordered by hh_order. The ARC
        ' row typed 'E' is the one the action test expects to drop without the licence, leaving
        ' "Invio a SDI" (S) and "Firma" (N).
        database.Esegui("INSERT INTO HHNTSPJ_FE_TabAzioni (hh_azione, hh_descr, hh_tipo, hh_stato, hh_order) VALUES " &
                        "('SIMUL', 'Simulazione generazione', 'N', 'IMP', 1), ('ARCHI', 'Generazione e archiviazione', 'N', 'IMP', 2), ('CANC', 'Cancellazione', 'N', 'IMP', 3), " &
                        "('INDEA', 'Invio a DocEasy', 'E', 'ARC', 1), ('INSDI', 'Invio a SDI', 'S', 'ARC', 2), ('FIRMA', 'Firma', 'N', 'ARC', 3)")
        menu = database.Menu()
        Dim messaggio As String = ""
        ' The refusal text is not checked here. It is checked by the console tests.
        consolle = ConsolleAttiveTests.ConsolleRifiutata(menu, messaggio)
        Dim errore As String = ""
        ' Loads the states into the entity directly, as a successful Init would. Without this,
        ' dialogs could not turn a code such as ARC into "Fatt. generata e archiviata".
        Assert.True(ClsFE_Stati.GetAllCollectionDataTable(consolle.oCleCofe.dttStati, errore), errore)
        ' Attached last, so eventi holds only messages from the test body. The ByRef parameter
        ' matches the event's delegate.
        AddHandler consolle.oCleCofe.RemoteEvent, Sub(s As Object, ByRef e As NTSEventArgs) eventi.Add(e.Message)
    End Sub

    ''' <summary>
    ''' The console is disposed before the globals are restored, so anything it does while closing
    ''' still runs under the test's settings.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        consolle.Dispose()
        ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ''' <summary>A dialog of the console, as the console opens it, shown (not modal) with its Load run.</summary>
    Private Function Dialogo(Of T As FRM__CHIL)(ByVal nome As String, ByVal par As CLE__CLDP, ByVal entita As Action(Of T)) As T
        ' Creates the dialog through the console, as the console does. If nome names a form that
        ' is not a T, the cast throws.
        Dim frm As T = CType(consolle.NTSNewFormModal(nome), T)
        ' Init is late-bound by name with menu, parameters, company and Nothing, so any dialog
        ' type with such an Init can be opened. A False result fails the test here.
        Assert.True(CBool(CallByName(frm, "Init", CallType.Method, menu, par, DatabaseSytaVan.Ditta, Nothing)))
        ' Binds the console's entity after Init and before Show, so the form's Load already finds
        ' it.
        entita(frm)
        frm.Show()
        ' Waits after the non-modal Show, so the caller asserts on the form as its Load left it.
        Attendi()
        Return frm
    End Function

    ''' <summary>The rows of a query with parameters @p0, @p1, ... on the test database.</summary>
    Private Shared Function Tabella(ByVal sql As String, ByVal ParamArray valori As Object()) As DataTable
        ' Parameters are named by position: Tabella("... @p0", 17) binds @p0 to 17. AddWithValue
        ' takes the SQL type from the .NET value.
        Dim cmd As New System.Data.SqlClient.SqlCommand(sql)
        For i As Integer = 0 To valori.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        Return TnetSql.ExecuteReader(cmd)
    End Function

    Private Shared Function Valore(ByVal sql As String, ByVal ParamArray valori As Object()) As Object
        ' First column of the first row. An empty result makes Rows(0) throw
        ' IndexOutOfRangeException, so callers use it for queries that always return a row, such
        ' as COUNT(*).
        Return Tabella(sql, valori).Rows(0)(0)
    End Function

    Private Shared Function Valori(ByVal dt As DataTable, ByVal colonna As String) As String()
        ' Deleted rows are skipped because reading a column of a Deleted row throws. After a
        ' deletion in a grid, the removed row can stay in the table in that state until changes
        ' are accepted.
        Return dt.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).Select(Function(r) CStr(r(colonna))).ToArray()
    End Function

    <Fact>
    Public Sub LeAzioniSonoQuelleDelloStatoDeiDocumentiELaSceltaTornaAllaConsolle()
        ' strPar1 is the state code of the selected documents and dPar1 their count. The dialog
        ' shows the count in its label and the state's description from dttStati.
        Dim par As New CLE__CLDP With {.strPar1 = "ARC", .dPar1 = 2}
        Using frm As FRMAZIONI = Dialogo(Of FRMAZIONI)("FRMAZIONI", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            Assert.Equal("Numero Documenti Selezionati = 2", frm.lbDocuSelez.Text)
            Assert.Equal("Fatt. generata e archiviata", frm.edStato.Text)
            ' without the licence DocEasy is not active: the actions of SDI (and of every provider) of the state, in their order
            Assert.Equal({"Invio a SDI", "Firma"}, Valori(CType(frm.cmbAzione.DataSource, DataTable), "val"))
            frm.cmbAzione.SelectedValue = "FIRMA"
            ' Confirming writes back to par: bPar1 becomes True and strPar2 the chosen action's
            ' code.
            frm.cmdConferma_Click(frm, EventArgs.Empty)
        End Using
        Assert.True(par.bPar1)
        Assert.Equal("FIRMA", par.strPar2)

        ' The same dialog on the imported state with one document lists the three IMP actions in
        ' hh_order.
        par = New CLE__CLDP With {.strPar1 = "IMP", .dPar1 = 1}
        Using frm As FRMAZIONI = Dialogo(Of FRMAZIONI)("FRMAZIONI", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            Assert.Equal("Importato", frm.edStato.Text)
            Assert.Equal({"Simulazione generazione", "Generazione e archiviazione", "Cancellazione"}, Valori(CType(frm.cmbAzione.DataSource, DataTable), "val"))
            ' Leaving without confirming sets bPar1 to False and strPar2 to an empty string.
            frm.cmdEsci_Click(frm, EventArgs.Empty)
        End Using
        Assert.False(par.bPar1)
        Assert.Equal("", par.strPar2)
    End Sub

    <Fact>
    Public Sub IDatiCigDellOrdineSiAggiungonoSiSalvanoESiCancellano()
        ' Tells the CIG dialog which invoice to load. Invoice 17 holds one order, ORD-55, with its
        ' CIG.
        consolle.oCleCofe.idBusRifPerInsCig = ConsolleAttiveTests.IdFattura
        Dim par As New CLE__CLDP()
        Using frm As FRMDETTCIG = Dialogo(Of FRMDETTCIG)("FRMDETTCIG", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            Assert.Equal("DETTAGLIO DATI CIG - Id: 17", frm.Text)
            ' The grid edits this table of the entity, so checks on righe see the dialog's changes
            ' before anything is saved.
            Dim righe As DataTable = consolle.oCleCofe.dsDatiOrdine.Tables(FRMDETTCIG.TABELLA_DATI_ORDINE)
            Assert.Equal({"ORD-55"}, Valori(righe, "IdDocumento"))

            ' a new order without CIG: asked whether to go on, the default answer (no) keeps it from being saved
            frm.tlbNuovo_ItemClick(frm, Nothing)
            Dim nuova As DataRow = frm.grvRighe.NTSGetCurrentDataRow()
            nuova("IdDocumento") = "ORD-56"
            nuova("Data") = New Date(2024, 3, 1)
            ' Ends the pending edit on the binding, so Salva sees the values just typed into the
            ' new row.
            frm.dcOrdi.EndEdit()
            Assert.False(frm.Salva())
            Assert.Equal(1, CInt(Valore("SELECT COUNT(*) FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali = @p0", ConsolleAttiveTests.IdFattura)))

            ' with its CIG the order gets the next id of the invoice and is saved
            nuova("CodiceCIG") = "Z7654321CD"
            ' The new order takes the next id of the invoice: with ORD-55 at id 1, ORD-56 gets id
            ' 2, as the query below shows.
            Assert.True(frm.Salva())
            Dim salvati As DataTable = Tabella("SELECT Id_DatiOrdineAcquisto, IdDocumento, CodiceCIG, Data FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali = @p0 ORDER BY Id_DatiOrdineAcquisto", ConsolleAttiveTests.IdFattura)
            ' Dates are formatted explicitly, so the comparison does not depend on the column's
            ' type or the culture.
            Assert.Equal({"1|ORD-55|Z1234567AB|20/02/2024", "2|ORD-56|Z7654321CD|01/03/2024"},
                         salvati.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r(0), r(1), r(2), CDate(r(3)).ToString("dd/MM/yyyy"))).ToArray())

            ' the first order deleted (confirmed), with its line references
            frm.grvRighe.FocusedRowHandle = 0
            ' The deletion asks for confirmation with a message box. MessaggiChiusi presses its
            ' default button, and the test relies on that button confirming.
            Using messaggi As New MessaggiChiusi()
                frm.tlbCancella_ItemClick(frm, Nothing)
            End Using
            Assert.Equal({"ORD-56"}, Valori(righe, "IdDocumento"))
            Assert.Equal({"ORD-56"}, Valori(Tabella("SELECT IdDocumento FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali = @p0", ConsolleAttiveTests.IdFattura), "IdDocumento"))
            ' The order's line references go with it: the single RiferimentoNumeroLinea row of
            ' ORD-55 is gone too.
            Assert.Equal(0, CInt(Valore("SELECT COUNT(*) FROM HHNTSPJ_FE_RifNuLinOrdAcq WHERE Id_DatiGenerali = @p0", ConsolleAttiveTests.IdFattura)))
            ' Closing is what makes the dialog write the order count into par.strPar1, so it comes
            ' before the check below.
            frm.Close()
        End Using
        ' the console reads back how many orders the invoice has
        Assert.Equal("1", par.strPar1)
        ' The question about the missing CIG came through the entity's event, not a message box.
        ' The unanswered default kept the first Salva from saving.
        Assert.Contains("Il codice CIG non è stato inserito. Vuoi continuare?", eventi)
    End Sub

    <Fact>
    Public Sub LImportazioneELaVerificaSiApronoConIFiltriDellaConsolle()
        ' the import of the ERP's invoices: the company's document kinds, the year, every series of the ERP's length, the start of FatturaPA abroad
        database.Esegui("INSERT INTO HHNTSPJ_FE_Parametri (codditt, hh_codice, hh_valore, hh_descrizione, hh_gruppo) VALUES (@p0, 'inizioFEEstero', '01/07/2022', 'Inizio FE estero', 'FE')", DatabaseSytaVan.Ditta)
        Dim par As New CLE__CLDP()
        Using frm As FRMIMPORT = Dialogo(Of FRMIMPORT)("FRMIMPORT", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            ' The document kinds come from HHNTSPJ_FE_TabTipork, and kind A is selected first.
            Assert.Equal({"Fattura immediata", "Nota di credito"}, Valori(CType(frm.cmbTipodoc.DataSource, DataTable), "hh_descr"))
            Assert.Equal("A", frm.cmbTipodoc.SelectedValue)
            Assert.Equal(Date.Today.Year.ToString(), frm.edAnno.Text)
            ' The series bounds are as long as tb_seriemaxlen, which is 3: three spaces to "zzz".
            ' The numbers run from 0 to 999999999.
            Assert.Equal({"   ", "zzz", "0", "999999999"}, {frm.edDaSerie.Text, frm.edASerie.Text, frm.edDaNumero.Text, frm.edANumero.Text})
            Assert.Equal("01/07/2022", frm.edDataInizFE_Estero.Text)
            ' the search takes years from 2010; it reads the ERP's documents through the ERP's own database functions (not here)
            frm.edAnno.Text = "2009"
            ' Years before 2010 are refused before any search, with the message below.
            Assert.False(frm.Ricerca())
            Assert.Contains("E' possibile importare soltanto fatture attive con esercizio di competenza maggiore o uguale a 2010", eventi)
            frm.edAnno.Text = "2024"
            Assert.False(frm.Ricerca())
            frm.Close()
        End Using
        ' Closing without importing leaves bPar1 False.
        Assert.False(par.bPar1)

        ' the check of the documents (from the console's tools): the console's filters
        consolle.oCleCofe._ocleBusF.FormChiamante = consolle
        ' Init was refused, so the filters are set up by hand with their defaults. Year 2024 and
        ' "from number 10" are then typed in.
        consolle.InitControls()
        consolle.PulisciFiltri()
        consolle.edAnno.Text = "2024"
        consolle.edDaNumero.Text = "10"
        ' strPar1 "CHK" and an empty table in ctlPar1 are what the check dialog gets here.
        par = New CLE__CLDP With {.strPar1 = "CHK", .ctlPar1 = New DataTable()}
        Dim frmCheck As FRMCHECKFE = CType(consolle.NTSNewFormModal("FRMCHECKFE"), FRMCHECKFE)
        Using frmCheck
            frmCheck.InitEntity(consolle.oCleCofe)
            Assert.True(frmCheck.Init(menu, par, DatabaseSytaVan.Ditta))
            ' The console's filters are copied field by field into the dialog's current filter.
            ' The assertion below reads them back as the dialog shows them, including the default
            ' upper number and "(tutti)".
            With frmCheck.FiltroCorrente
                .TipoDoc = consolle.cmbTipoDoc.Text : .Anno = consolle.edAnno.Text : .DaSerie = consolle.edDaSerie.Text : .ASerie = consolle.edASerie.Text
                .SerieMaxLen = consolle.oCleCofe.SerieMaxLen : .DaNumero = consolle.edDaNumero.Text : .ANumero = consolle.edANumero.Text
                .DaConto = consolle.edDaConto.Text : .AConto = consolle.edAConto.Text : .DaData = consolle.edDaData.Text : .AData = consolle.edAData.Text
                .Stato = consolle.cmbStato.Text : .StatoDocEasy = consolle.cmbStatoInvioDocEasy.Text : .TipoCliente = consolle.cbTipoCliente.Text
            End With
            frmCheck.Show()
            Attendi()
            ' Unlike the notices and signature dialogs, this one stays open after Load.
            Assert.True(frmCheck.Visible)
            Assert.Equal({"Fattura immediata", "2024", "10", "999999999", "(tutti)"}, {frmCheck.cmbTipoDoc.Text, frmCheck.edAnno.Text, frmCheck.edDaNumero.Text, frmCheck.edANumero.Text, frmCheck.cmbStato.Text})
            frmCheck.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LeNotificheDellaFatturaSonoChiesteABusinessFile()
        ' the notices Business File received for the invoice (its console record 5)
        database.Esegui("DELETE FROM FE_Consolle_Notifiche")
        database.Esegui("INSERT INTO FE_Consolle_Notifiche (ID_Record, Tipo, DataArrivoMail, TipoPec, TipoSDI, Descrizione, Obsoleta) VALUES " &
                        "(5, 'P', @p0, 1, NULL, 'Accettazione PEC', 'N'), (5, 'S', @p1, NULL, 2, 'Consegna PA', 'N'), (6, 'S', @p1, NULL, 1, 'Altra fattura', 'N')", New Date(2024, 3, 15), New Date(2024, 3, 16))
        Dim par As New CLE__CLDP()
        ' InitEsteso binds the entity and record 5.
        Dim frm As FRMLSTNOTIFICHE = Dialogo(Of FRMLSTNOTIFICHE)("FRMLSTNOTIFICHE", par, Sub(f) f.InitEsteso(consolle.oCleCofe, 5))
        ' without the licence the list is refused and the window closes
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        Assert.Contains(ConsolleAttiveTests.Rifiuto, eventi)
        frm.Dispose()

        ' behind the SDK's login: the notices of the record, as GetNotificheSdiFattura hands them to the list (lower-case names, table NOTIFICHE)
        Dim notifiche As DataTable = Nothing, errore As String = ""
        Assert.True(ClsFE_Consolle_Notifiche.GetNotificheByIdRecord(5, True, notifiche, errore), errore)
        For Each c As DataColumn In notifiche.Columns
            c.ColumnName = c.ColumnName.ToLower()
        Next
        notifiche.TableName = CLEQQCOFE.TABELLA_DATI_NOTIFICHE
        ' A new dialog, because the first one closed itself on the refusal.
        frm = CType(consolle.NTSNewFormModal("FRMLSTNOTIFICHE"), FRMLSTNOTIFICHE)
        Using frm
            Assert.True(frm.Init(menu, par, DatabaseSytaVan.Ditta))
            frm.InitEsteso(consolle.oCleCofe, 5)
            ' Controls are set up before dsNotifiche is filled, so CaricaGriglia finds the grid's
            ' columns.
            frm.InitControls()
            frm.dsNotifiche = New DataSet()
            frm.dsNotifiche.Tables.Add(notifiche)
            frm.CaricaGriglia()
            Assert.Equal(2, frm.grvNotifiche.RowCount)
            ' The delivery notice had TipoPec NULL, so its middle field is empty: "S||Consegna
            ' PA". Record 6's notice is not there.
            Assert.Equal({"P|1|Accettazione PEC", "S||Consegna PA"}, Enumerable.Range(0, 2).Select(Function(i) String.Join("|",
                frm.grvNotifiche.GetRowCellValue(i, frm.tipo), frm.grvNotifiche.GetRowCellValue(i, frm.TipoPec), frm.grvNotifiche.GetRowCellValue(i, frm.Descrizione))).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub LaLetturaDelleNotificheParteDallaDataSceltaEChiedeBusinessFile()
        Dim par As New CLE__CLDP()
        Using frm As FRMPARAMNOTIF = Dialogo(Of FRMPARAMNOTIF)("FRMPARAMNOTIF", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            ' the days of e-mail to read again come from Business File: refused, so from today
            Assert.Equal(Date.Today.ToShortDateString(), Membro(Of Control)(frm, "edDataInizioScarico").Text)
            Membro(Of Control)(frm, "edDataInizioScarico").Text = "01/03/2024"
            Membro(Of CheckBox)(frm, "ckMantieniNotifiche").Checked = True
            ' Reading writes back to par: bPar1 becomes True, strPar1 the date text and bPar2 the
            ' "keep notices" flag.
            frm.cmdLeggiNotifiche_Click(frm, EventArgs.Empty)
        End Using
        Assert.True(par.bPar1)
        Assert.Equal("01/03/2024", par.strPar1)
        Assert.True(par.bPar2)
        ' Passing the chosen values on as the console would: NTSCDate turns "01/03/2024" into a
        ' date under it-IT, and the entity refuses with Rifiuto.
        Assert.False(consolle.oCleCofe.LetturaNotificheDaSdi(CLN__STD.NTSCDate(par.strPar1), par.bPar2))
        Assert.Contains(ConsolleAttiveTests.Rifiuto, eventi)
    End Sub

    <Fact>
    Public Sub LaRielaborazioneRileggeSempreIlBolloEIlCigSeScelto()
        Dim par As New CLE__CLDP()
        Using frm As FRMRIELAB = Dialogo(Of FRMRIELAB)("FRMRIELAB", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            ' The stamp-duty data is always re-read: its box is checked and cannot be unchecked.
            Assert.True(Membro(Of CheckBox)(frm, "ckDatiBollo").Checked)
            Assert.False(Membro(Of CheckBox)(frm, "ckDatiBollo").Enabled)
            Membro(Of CheckBox)(frm, "ckDatiCig").Checked = True
            frm.cmdConferma_Click(frm, EventArgs.Empty)
        End Using
        ' With CIG also chosen, confirming sets all three flags.
        Assert.Equal({True, True, True}, {par.bPar1, par.bPar2, par.bPar5})
        ' The flags start True, so the False result below comes from the dialog's Esci and not
        ' from defaults.
        par = New CLE__CLDP With {.bPar1 = True, .bPar2 = True, .bPar5 = True}
        Using frm As FRMRIELAB = Dialogo(Of FRMRIELAB)("FRMRIELAB", par, Sub(f) f.InitEntity(consolle.oCleCofe))
            frm.cmdEsci_Click(frm, EventArgs.Empty)
        End Using
        Assert.Equal({False, False, False}, {par.bPar1, par.bPar2, par.bPar5})
    End Sub

    <Fact>
    Public Sub LaFirmaSenzaLicenzaNonLeggeLaSmartCard()
        Dim par As New CLE__CLDP()
        Dim frm As FRMFIRMA = Dialogo(Of FRMFIRMA)("FRMFIRMA", par, Sub(f) f.InitEntity(consolle.oCleCofe))
        Using frm
            ' the owner of the signing card is read through Business File: refused, the window closes
            Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        End Using
        ' Logging in with a PIN is refused as well, and bPar1 stays False.
        Assert.False(consolle.oCleCofe.LoginFirmaDigitale("12345678"))
        Assert.False(par.bPar1)
    End Sub

End Class
