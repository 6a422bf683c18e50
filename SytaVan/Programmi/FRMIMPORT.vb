' Runs a document import screen: the user sets filters, the entity object `oCleCofa` searches for
' documents to import, and results are shown in two grids. The grids show a selectable results
' table and a table of discarded documents. `Init` must run first, then `InitEntity`, because
' `Load` (through `InitControls` and `PulisciFiltri`) already reads `oCleCofa`. `Ricerca` fills
' `dsRicerca`, which `CaricaGriglia`, `SetStato`, the selection methods and `Conferma` all share
' through the two table-name constants. `Conferma` imports the rows marked 'S' and sets
' `bInserimenti`, and `FormClosing` hands that flag back to the caller through `oPar.bPar1`.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils
Imports System.Drawing
Imports System.Text.RegularExpressions

Public Class FRMIMPORT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Binding source for the discarded-documents table (`IMP_SCARTI`) shown in `grScarto`; it is
    ''' rebound on every `CaricaGriglia`.
    ''' </summary>
    Public dcScarto As New BindingSource
    ''' <summary>
    ''' Parameter object received in `Init`; `FormClosing` and `ImportDaFatturazioneSemplificata`
    ''' write the import outcome into its `bPar1`.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Entity that does the search, import and parameter reads; it stays Nothing until `InitEntity`
    ''' is called, and most methods here dereference it without a check.
    ''' </summary>
    Public oCleCofa As CLEQQCOFE = Nothing


    ''' <summary>
    ''' Search result set holding the `IMP_RICERCA` and `IMP_SCARTI` tables; it is Nothing until the
    ''' first search, which `SetStato` and `Conferma` test for.
    ''' </summary>
    Public dsRicerca As DataSet

    Public dcRicerca As New BindingSource
    ''' <summary>
    ''' Becomes True once any import succeeds and is never reset here, so one success during the
    ''' session is reported on close even if later imports fail.
    ''' </summary>
    Public bInserimenti As Boolean = False

    Public Const TESTA As String = "HHNTSPJ_FE_TestMag"
    ''' <summary>
    ''' Table names inside `dsRicerca`: selectable results and discarded documents.
    ''' </summary>
    Public Const IMP_RICERCA As String = "IMPORT_RICERCA"
    Public Const IMP_SCARTI As String = "IMPORT_SCARTI"

    ''' <summary>
    ''' Despite its name, this holds only the height computed for the last row measured in
    ''' `grvScarto_CalcRowHeight`, not a running maximum.
    ''' </summary>
    Public intMaxRowHeight As Integer = 0
    ''' <summary>
    ''' Gates the row-height calculation; it stays False until the search button is first used, so
    ''' rows keep the default height before that.
    ''' </summary>
    Public bAutoSizeRowHeight As Boolean = False


    ''' <summary>
    ''' INITEXTERN
    ''' </summary>
    ''' <param name="Menu"></param>
    ''' <param name="Param"></param>
    ''' <param name="Ditta"></param>
    ''' <param name="SharedControls"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Init(ByRef Menu As CLE__MENU, _
                        ByRef Param As CLE__CLDP, _
                        Optional ByVal Ditta As String = "", _
                        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' Returns True on success; on an exception `GestErr` handles it and the function falls
        ' through returning the default False.
        Try
            '---------------------------------------------------- 
            'NON SPOSTARE QUESTE ISTRUZIONI
            oMenu = Menu
            ' `oMenu` and `oApp` must be set before `InitializeComponent` and anything else that
            ' uses them, so these assignments stay at the top.
            oApp = oMenu.App
            ' An explicit company code wins; an empty string falls back to the application's
            ' current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            '------------------------------------------------------
            Call InitializeComponent()

            ' ripristina valori iniziali maschera
            Me.MinimumSize = Me.Size

            ' `oPar` is kept so results can be written back into it when the form closes.
            Me.oPar = Param

            Init = True

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try

    End Function

    ''' <summary>
    ''' INIT ENTITY
    ''' </summary>
    ''' <param name="cleCofa"></param>
    ''' <remarks></remarks>
    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        '----------------------------------
        oCleCofa = cleCofa
        ' Entity events are routed to `GestisciEventiEntity`, which handles one event type locally
        ' and passes the rest to the base class.
        AddHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
        '----------------------------------
    End Sub

    ''' <summary>
    ''' INITCONTROLS
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub InitControls()
        Dim dtStatoDocIn As New DataTable
        Dim dtstatoordval As New DataTable

        ' Needs `oMenu`, `oApp` and `oCleCofa` already set, so it must run after both `Init` and
        ' `InitEntity`.
        Try
            Me.Cursor = Cursors.WaitCursor

            '----------------------------------
            'Recupero le risorse
            Try
                ' Image loading sits in its own Try with an empty Catch, so a missing image file
                ' leaves a button without a glyph instead of aborting the control setup.
                tlbDocumento.Glyph = Image.FromFile(oApp.ChildImageDir & "\doc.png")
                tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.png")

                tlbInfo.Glyph = Image.FromFile(oApp.ChildImageDir & "\Info_icon.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")

            Catch ex As Exception
            End Try

            grvRisultato.NTSSetParam(oMenu, "grvRisultato")

            ' The selection column stores 'S' for checked and 'N' for unchecked; `Conferma` and
            ' `ImportDaFatturazioneSemplificata` filter on `tm_selezionato='S'`.
            tm_selezionato.NTSSetParamCHK(oMenu, "selezionato", "S", "N")

            xx_tipork.NTSSetParamSTR(oMenu, "Tipo doc.", , True)

            tm_anno.NTSSetParamNUM(oMenu, "Anno documento", "0", 4, 0, 9999)
            tm_serie.NTSSetParamSTR(oMenu, "Serie documento", , True)
            tm_numdoc.NTSSetParamNUM(oMenu, "Numero documento", "0", 9, 0, 999999999)
            tm_conto.NTSSetParamNUM(oMenu, "Conto cliente", "0", 9, 0, 999999999)

            xx_ragsoc.NTSSetParamSTR(oMenu, "Rag. sociale", , True)
            xx_pariva.NTSSetParamSTR(oMenu, "Partita iva", , True)
            xx_codfisc.NTSSetParamSTR(oMenu, "Codice fiscale", , True)
            tm_datdoc.NTSSetParamDATA(oMenu, "Data documento", True)
            tm_tipobf.NTSSetParamNUM(oMenu, "Tipo B/F", "0", 9, 0, 999999999)
            xx_tipobf.NTSSetParamSTR(oMenu, "Descr.Tipo B/F", , True)

            xx_totale.NTSSetParamNUM(oMenu, "Totale documento", "#,##0.00", 15)

            ' Fixed lookup for the customer type column: code A or P stored, description shown.
            Dim dtTipoCliente As New DataTable
            dtTipoCliente.Columns.Add("cod", GetType(String))
            dtTipoCliente.Columns.Add("val", GetType(String))
            dtTipoCliente.Rows.Add(New String() {"A", "Pubblica Amm."})
            dtTipoCliente.Rows.Add(New String() {"P", "Privato"})
            dtTipoCliente.AcceptChanges()
            tm_tipo.NTSSetParamCMB(oMenu, "Tipo cliente", dtTipoCliente, "val", "cod")

            edDaNumero.NTSSetParam(oMenu, "da numero", "0", 9, 0, 999999999)
            edAData.NTSSetParam(oMenu, "da data")
            edANumero.NTSSetParam(oMenu, "a numero", "0", 9, 0, 999999999)
            edASerie.NTSSetParam(oMenu, "a serie", 3)
            edAnno.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)

            edDaConto.NTSSetParamTabe(oMenu, "Da Conto", 4)
            edAConto.NTSSetParamTabe(oMenu, "A Conto", 4)
            edDaSerie.NTSSetParam(oMenu, "da serie", 3)
            edDaData.NTSSetParam(oMenu, "da data")

            'CARICO IL COMBO
            Dim dtTipork As New DataTable
            ' The document-type combo is filled from a table; its value member `hh_tipork` is what
            ' `LoadData` passes to the search as the document type.
            dtTipork = oCleCofa.ocldBase.OpenRecordset("SELECT * FROM HHNTSPJ_FE_TabTipork")
            cmbTipodoc.DataSource = dtTipork
            cmbTipodoc.ValueMember = "hh_tipork"
            cmbTipodoc.DisplayMember = "hh_descr"
            cmbTipodoc.NTSSetParam(oApp.Tr(Me, 0, "Tipi Documenti"))


            ' The results grid is read-only for the user; selection flags are changed in code by
            ' `SelezionaDeselezionaTutto`.
            grvRisultato.NTSAllowDelete = False
            grvRisultato.NTSAllowInsert = False
            grvRisultato.NTSAllowUpdate = False

            grvScarto.NTSSetParam(oMenu, "grvScarto")

            ic_anno.NTSSetParamNUM(oMenu, "Anno documento", "0", 4, 0, 9999)
            ic_tipodoc.NTSSetParamSTR(oMenu, "Tipo", , True)
            ic_numdoc.NTSSetParamNUM(oMenu, "Numero documento", "0", 9, 0, 999999999)
            ic_serie.NTSSetParamSTR(oMenu, "Serie documento", , True)
            ic_datdoc.NTSSetParamDATA(oMenu, "Data documento", True)
            ic_conto.NTSSetParamNUM(oMenu, "Conto cliente", "0", 9, 0, 999999999)
            ic_RagSoc.NTSSetParamSTR(oMenu, "Rag. sociale", , True)
            ic_ScartoDesc.NTSSetParamSTR(oMenu, "Desc.Scarto", , True, True)
            grvScarto.NTSAllowDelete = False
            grvScarto.NTSAllowInsert = False
            ' Unlike the results grid, the discard grid allows updates.
            grvScarto.NTSAllowUpdate = True


            lbScarti.Visible = False


            tbImport.SelectedTabPage = tbImport.TabPages(0)
            ' The discard grid's context menu is the document toolbar, whose items (open document,
            ' open customer, document navigation) act on the current discard row.
            grvScarto.NTSMenuContext = tlbDocumento

            edDataInizFE_Estero.NTSSetParam(oMenu, "Data iniz.FE Estero", True)

            'Script nts_InitScriptControls
            NTSScriptExec("InitControls", Me)

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'quando lo scarto  pieno, gestisco l'evento di changestyle
    'per formarttare e allargare la riga
    Public Overridable Sub grvScarto_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvScarto.RowCellStyle

        Try

            ' Both sides are lowered so the column-name match does not depend on case; the
            ' description column gets a two-tone look and every other column a flat salmon
            ' background.
            If e.Column.Name.ToLower = "ic_ScartoDesc".ToLower Then
                e.Appearance.BackColor = System.Drawing.Color.SeaShell
                e.Appearance.BackColor2 = System.Drawing.Color.LightSalmon
                e.Appearance.ForeColor = Color.Black

            Else
                e.Appearance.BackColor = System.Drawing.Color.LightSalmon
                e.Appearance.BackColor2 = System.Drawing.Color.LightSalmon
                e.Appearance.ForeColor = Color.Black
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            '------------------------------------------------------
        End Try

    End Sub

    'gestione auto size delle righe nella griglia ScartoD
    'abbiamo bisogno di un evento CalcRowHeight nel grvScarto perch  da lui che possiamo calcolare
    'quall' l'altezza pi grande di riga
    'la colonna ScartoDesc pu contere \n e quindi
    'ci fa capire il numero di linee in cui la cella deve spezzarsi

    'assieme a questo evento abbiamo bisogno del changestyle per formattare
    'la riga nel suo stato iniziale nel caso in cui il tasto destro del mouse sia usato per escludere
    'dall'elenco uno dei documenti  che nel frattempo verrebbero spostati e visualizzati sulla griglia scarti
    'quindi la riga va sempre impostata in modo corretto
    Public Overridable Sub grvScarto_CalcRowHeight(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowHeightEventArgs) Handles grvScarto.CalcRowHeight

        ' When auto-sizing is on, a row's height is its line count times the grid's minimum row
        ' height.
        Dim RowHeight As Integer = 0
        Dim testoScarto As String = ""

        Try
            If Me.bAutoSizeRowHeight Then
                ' Reads the discard description of this row; a DBNull value becomes an empty
                ' string through `ToString`.
                testoScarto = grvScarto.GetDataRow(e.RowHandle).Item("ic_ScartoDesc").ToString
                ' Example: a description with two line feeds has three lines, so with
                ' `MinRowHeight` of 20 the row gets (2+1)*20 = 60; an empty description gives 1*20
                ' = 20.
                RowHeight = (countString(testoScarto, vbLf) + 1) * grvScarto.MinRowHeight
                intMaxRowHeight = RowHeight
                e.RowHeight = intMaxRowHeight
                grvScarto.InvalidateRow(e.RowHandle)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' Counts occurrences by splitting and subtracting one: "a\nb\nc" split on LF gives 3 pieces,
    ''' so 2. The second argument is a regular expression pattern, so regex metacharacters in it are
    ''' not matched literally.
    ''' </summary>
    Public Overridable Function countString(ByVal inputString As String, ByVal stringToBeSearchedInsideTheInputString As String) As Integer
        Return Regex.Split(inputString, stringToBeSearchedInsideTheInputString).Length - 1
    End Function


    ''' <summary>
    ''' GESTISCI EVENTI ENTITY
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        ' Only the file-display event is handled here; every other event type goes to the base
        ' implementation unchanged.
        Try
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    Call IS_ShowFileOnSbc(e.Message)
                Case Else
                    Call MyBase.GestisciEventiEntity(sender, e)
            End Select

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub

    ''' <summary>
    ''' GESTISCI EVENTO FORM LOAD
    ''' </summary>
    ''' <param name="sender">Form Object</param>
    ''' <param name="e">Form EventArgs</param>
    ''' <remarks></remarks>
    Public Overridable Sub FRMIMPORT_Load(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: `InitControls` must bind the document-type combo before `PulisciFiltri`
        ' sets its `SelectedIndex` to 0. `SetStato` runs last, with `dsRicerca` still Nothing, so
        ' the selection buttons start disabled.
        Try
            Me.Cursor = Cursors.WaitCursor

            InitControls()

            '----------------------------------------------------------
            NTSCorreggiTabIndex(Me)
            '----------------------------------------------------------

            'carica roules
            GctlSetRoules()

            'inizializzo i filtri
            PulisciFiltri()

            tbImport.SelectedTabPage = tbImport.TabPages(0)

            SetStato()

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' GESTISCI EVENTO FORM ACTIVATEDFIRST
    ''' </summary>
    ''' <param name="sender">Form Object</param>
    ''' <param name="e">Form EventArgs</param>
    ''' <remarks></remarks>
    Public Overridable Sub FRMIMPORT_ActivatedFirst(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        Dim inizioFEEstero As String = ""
        Dim inizioFEPA As String = ""
        Dim inizioFEPR As String = ""

        Try

            ' The start-date field is display-only; its value comes from the company's e-invoicing
            ' parameters.
            edDataInizFE_Estero.Enabled = False
            ' `GetParamFE` fills the three output strings; if it reports failure, the field shows
            ' a fixed default instead.
            If Not oCleCofa.GetParamFE(DittaCorrente, 0, "inizioFEEstero", inizioFEEstero, inizioFEPA, inizioFEPR) Then
                edDataInizFE_Estero.Text = "01/01/2019"
            Else
                edDataInizFE_Estero.Text = inizioFEEstero
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Turning auto-size on here makes the discard rows loaded by the search grow to fit their
    ''' multi-line descriptions.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try

            bAutoSizeRowHeight = True
            Call Ricerca()
            bAutoSizeRowHeight = True

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if either load fails or an exception occurs; the search is identified by
    ''' `instid`, filled by `LoadData`.
    ''' </summary>
    Public Overridable Function Ricerca() As Boolean
        Dim instid As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            ' If this first load fails, the method returns before `CancellaRicerca`, so nothing is
            ' released for that id here.
            If Not LoadData(instid) Then
                Return False
            End If

            Call CaricaGriglia()

            ' When the external customer-data check opens the customer form, the first search is
            ' discarded and repeated so the grids show data loaded after that form returns.
            If ApriAnagraficaExt() Then
                oCleCofa.CancellaRicerca(instid)
                If Not LoadData(instid) Then
                    Return False
                End If

                Call CaricaGriglia()
            End If

            ' The entity's search data for `instid` is released once the grids are bound; the rows
            ' stay available in `dsRicerca`.
            oCleCofa.CancellaRicerca(instid)

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Converts the filter fields with the `NTSC*` helpers and passes them with `instid` and
    ''' `dsRicerca` to the entity search. Its result is returned, or False if an exception is
    ''' caught.
    ''' </summary>
    Public Overridable Function LoadData(ByRef instid As Integer) As Boolean

        Try

            LoadData = oCleCofa.RicercaFattureDaInserire(NTSCInt(edAnno.Text), _
            cmbTipodoc.SelectedValue, _
            edDaSerie.Text, edASerie.Text, _
            NTSCInt(edDaNumero.Text), NTSCInt(edANumero.Text), _
            NTSCInt(edDaConto.Text), NTSCInt(edAConto.Text), _
            NTSCDate(edDaData.Text), NTSCDate(edAData.Text), _
            instid, dsRicerca)

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the entity asks for the external customer check and the customer form
    ''' has been launched with the "APRI;DACONSOLE" action; `Ricerca` uses that to decide whether to
    ''' reload.
    ''' </summary>
    Public Overridable Function ApriAnagraficaExt() As Boolean
        Try
            If oCleCofa.OpenControlloAnagraExt() Then
                Dim azione As String

                azione = "APRI;DACONSOLE"

                oMenu.RunChild("SytaVan", "FRMQQCLIU", "", DittaCorrente, _
                               "", "BNQQCLIU", Nothing, azione, True)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Runs a search and imports every row already flagged 'S' without asking for confirmation. It
    ''' then stores the outcome in `oPar.bPar1` and closes the form; if the search fails it returns
    ''' False and the form stays open.
    ''' </summary>
    Public Overridable Function ImportDaFatturazioneSemplificata() As Boolean
        Dim aRows() As DataRow

        Try
            Me.Cursor = Cursors.WaitCursor


            'esegue la ricerca
            If Not Ricerca() Then
                Return False
            End If

            aRows = dsRicerca.Tables(IMP_RICERCA).Select("tm_selezionato='S'")

            ' No import call is made when nothing is selected, so `bInserimenti` keeps its
            ' previous value.
            If aRows.Length <> 0 Then
                bInserimenti = oCleCofa.ImportFatture(aRows)
            End If

            'valore passato nel risultato
            oPar.bPar1 = bInserimenti
            Me.Close()
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Rebinds both grids to the current `dsRicerca` tables; it must follow every load or in-memory
    ''' change so the grids and `SetStato` see the new data.
    ''' </summary>
    Public Overridable Sub CaricaGriglia()
        Try
            dcRicerca.DataSource = dsRicerca.Tables(IMP_RICERCA)
            grRisultato.DataSource = dcRicerca

            dcScarto.DataSource = dsRicerca.Tables(IMP_SCARTI)
            grScarto.DataSource = dcScarto

            SetStato()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdPulisciFiltri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPulisciFiltri.Click
        Try
            PulisciFiltri()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Assumes that a non-Nothing `dsRicerca` contains both named tables; it is called after loads
    ''' and on every tab change.
    ''' </summary>
    Public Overridable Sub SetStato()
        Try

            ' Select-all and deselect-all buttons are enabled only when a search has produced at
            ' least one result row and the results tab is the one showing.
            If Not dsRicerca Is Nothing AndAlso dsRicerca.Tables(IMP_RICERCA).Rows.Count > 0 AndAlso tbImport.SelectedTabPage.Name.ToLower = "tbpRisultato".ToLower Then
                GctlSetVisEnab(tlbSelezTutto, False)
                GctlSetVisEnab(tlbDeselezTutto, False)
                cmdSelezionaTutto.Enabled = True
                cmdDeselezionaTutto.Enabled = True
            Else
                tlbSelezTutto.Enabled = False
                tlbDeselezTutto.Enabled = False
                cmdSelezionaTutto.Enabled = False
                cmdDeselezionaTutto.Enabled = False
            End If

            ' The discard label is shown only when the last search produced discarded documents.
            If Not dsRicerca Is Nothing AndAlso dsRicerca.Tables(IMP_SCARTI).Rows.Count > 0 Then
                lbScarti.Visible = True
            Else
                lbScarti.Visible = False
            End If

            If tbImport.SelectedTabPage.Name.ToLower = "tbpScarto".ToLower Then
                cmdSelezionaTutto.Enabled = False
                cmdDeselezionaTutto.Enabled = False

                cmdSelezionaTutto.Enabled = False
                cmdDeselezionaTutto.Enabled = False
            End If

            'tbpEsclusi*******************************************************************************************************************
            tbpEsclusi.Visible = False

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filters to the widest ranges: any number and account from 0 to 999999999, the
    ''' current year, and the first document type in the combo. The series bounds and their maximum
    ''' length come from the entity.
    ''' </summary>
    Public Overridable Sub PulisciFiltri()
        Try
            cmbTipodoc.SelectedIndex = 0
            edAnno.Text = Now.Year.ToString



            edDaSerie.nMaxLen = oCleCofa.SerieMaxLen
            edASerie.nMaxLen = oCleCofa.SerieMaxLen

            edDaSerie.Text = oCleCofa.SerieValDaSerie
            edASerie.Text = oCleCofa.SerieValASerie

            edDaNumero.Text = "0"
            edANumero.Text = "999999999"
            edDaConto.Text = "0"
            edAConto.Text = "999999999"
            ' Dates are written as dd/MM/yyyy text; `LoadData` converts them with `NTSCDate`.
            edDaData.Text = "01/01/1900"
            edAData.Text = "31/12/2099"

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdSelezionaTutto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelezionaTutto.Click
        Try
            SelezionaDeselezionaTutto(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdDeselezionaTutto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeselezionaTutto.Click
        Try
            SelezionaDeselezionaTutto(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the flag on each row the results view currently shows, addressing rows by view index
    ''' 0..RowCount-1, then commits and rebinds. An empty or missing view exits early, and the
    ''' Finally block still restores the cursor.
    ''' </summary>
    Public Overridable Sub SelezionaDeselezionaTutto(ByVal bSeleziona As Boolean)

        Try
            Me.Cursor = Cursors.WaitCursor

            If grvRisultato Is Nothing OrElse grvRisultato.RowCount = 0 Then Exit Sub

            'cicla sulle righe settando tutti a N o S
            For i As Integer = 0 To grvRisultato.RowCount - 1
                grvRisultato.SetRowCellValue(i, "tm_selezionato", IIf(bSeleziona, "S", "N").ToString)
            Next

            ' `AcceptChanges` marks the new flag values as unchanged before the grid is rebound.
            dsRicerca.Tables(IMP_RICERCA).AcceptChanges()
            CaricaGriglia()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The form closes once `Conferma` returns, whether or not anything was imported; the outcome
    ''' reaches the caller through `FormClosing`.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            Call Conferma()
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub Conferma()
        Dim aRows() As DataRow = Nothing

        Try
            ' Nothing is done before a search has run; with no selected rows the user is told and
            ' nothing is imported.
            If dsRicerca Is Nothing Then Exit Sub

            aRows = dsRicerca.Tables(IMP_RICERCA).Select("tm_selezionato='S'")

            If aRows.Length = 0 Then
                oApp.MsgBoxInfo("Non ci sono documenti selezionati")
                Exit Sub
            End If

            ' Answering No leaves the selection and data untouched.
            If oApp.MsgBoxInfoYesNo_DefYes("Confermi importazione dei documenti selezionati?") = Windows.Forms.DialogResult.No Then Exit Sub

            'IMPORTAZIONE DEI DOCUMENTI
            Me.Cursor = Cursors.WaitCursor

            ' `bInserimenti` only ever moves to True here; a failed import does not clear an
            ' earlier success.
            If oCleCofa.ImportFatture(aRows) Then
                bInserimenti = True
            End If

            'RISELEZIONE
            Ricerca()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbApriDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
        Try
            ApriDocumento()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbApriAnagraficaCli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAnagraficaCli.ItemClick
        Try
            ApriAnagraficaCliente()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbNavigazioneDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazioneDoc.ItemClick
        Try

            NavigazioneDocumentale()

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub

    Public Overridable Sub tlbSelezTutto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezTutto.ItemClick
        Try
            SelezionaDeselezionaTutto(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub

    Public Overridable Sub tlbDeselezTutto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeselezTutto.ItemClick
        Try
            SelezionaDeselezionaTutto(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub
    Public Overridable Sub tlbPulisciFiltri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPulisciFiltri.ItemClick
        Try
            PulisciFiltri()

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try
    End Sub

    ''' <summary>
    ''' Tab changes re-evaluate which selection buttons are enabled.
    ''' </summary>
    Public Overridable Sub tbImport_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tbImport.SelectedPageChanged
        SetStato()
    End Sub

    ''' <summary>
    ''' Runs on every close path (buttons, toolbar, import), so `oPar.bPar1` always receives the
    ''' final `bInserimenti`.
    ''' </summary>
    Public Overridable Sub FRMIMPORT_FormClosing(ByVal sender As Object, _
                                      ByVal e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'valore passato nel risultato
            oPar.bPar1 = bInserimenti

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' Opens the current discard row's document with action "APRI;type;year;series;number". For
    ''' example, type A, series B and number 15 produce "APRI;A;&lt;year&gt;;B;15".
    ''' </summary>
    Public Overridable Sub ApriDocumento()
        Dim strTipoDoc As String = ""
        Dim intAnno As Integer = 0
        Dim strSerie As String = ""
        Dim lgNumdoc As Integer = 0

        Dim CLE__CLDP As New CLE__CLDP

        Try

            ' With no current row in the discard grid, nothing happens.
            If grvScarto.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            strTipoDoc = CLN__STD.NTSCStr(grvScarto.NTSGetCurrentDataRow.Item("ic_tipork"))
            intAnno = CLN__STD.NTSCInt(grvScarto.NTSGetCurrentDataRow.Item("ic_anno"))
            strSerie = CLN__STD.NTSCStr(grvScarto.NTSGetCurrentDataRow.Item("ic_serie"))
            lgNumdoc = CLN__STD.NTSCInt(grvScarto.NTSGetCurrentDataRow.Item("ic_numdoc"))

            Dim azione As String = "APRI;" & strTipoDoc & ";" & intAnno & ";" & strSerie & ";" & lgNumdoc

            ' Types D, £ and P are opened by one document program; every other type goes to the
            ' other.
            If strTipoDoc <> "D" And strTipoDoc <> "£" And strTipoDoc <> "P" Then
                oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", DittaCorrente, _
               "", "", CLE__CLDP, azione)
            Else
                oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", DittaCorrente, _
              "", "", CLE__CLDP, azione)
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            '------------------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' Opens the customer record of the current discard row with action "APRI;C;&lt;account&gt;";
    ''' for account 1234 that is "APRI;C;1234".
    ''' </summary>
    Public Overridable Sub ApriAnagraficaCliente()
        Dim azione As String = ""
        Dim lgConto As Integer = 0

        Try

            If grvScarto.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            lgConto = CLN__STD.NTSCInt(grvScarto.NTSGetCurrentDataRow.Item("ic_conto"))

            azione = "APRI;C;" & lgConto.ToString

            oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, _
                           "", "BN__CLIE", Nothing, azione, False)

        Catch ex As Exception
            GestErr(ex, Me, "")
            '------------------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' Opens document navigation for the current discard row, building a fixed-layout,
    ''' semicolon-separated action string from its fields.
    ''' </summary>
    Public Overridable Sub NavigazioneDocumentale()

        Dim strTipoDoc As String = ""
        Dim intAnno As Integer = 0
        Dim strSerie As String = ""
        Dim lgNumdoc As Integer = 0

        Dim lgConto As Integer = 0
        Dim dtDatdoc As Date = #1/1/1900#

        Try

            If grvScarto.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            strTipoDoc = CLN__STD.NTSCStr(grvScarto.NTSGetCurrentDataRow.Item("ic_tipork"))
            intAnno = CLN__STD.NTSCInt(grvScarto.NTSGetCurrentDataRow.Item("ic_anno"))
            strSerie = CLN__STD.NTSCStr(grvScarto.NTSGetCurrentDataRow.Item("ic_serie"))
            lgNumdoc = CLN__STD.NTSCInt(grvScarto.NTSGetCurrentDataRow.Item("ic_numdoc"))
            lgConto = CLN__STD.NTSCInt(grvScarto.NTSGetCurrentDataRow.Item("ic_conto"))
            dtDatdoc = CLN__STD.NTSCDate(grvScarto.NTSGetCurrentDataRow.Item("ic_datdoc"))

            ' Navigation is refused with a message for types F, I, P, S, T, U and Z.
            If strTipoDoc = "F" Or strTipoDoc = "I" Or strTipoDoc = "P" Or strTipoDoc = "S" Or strTipoDoc = "T" Or strTipoDoc = "U" Or strTipoDoc = "Z" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
                Return
            End If

            'RICHIAMO NAVIGAZIONE DOCUMENTALE
            Dim strAzione As String = "APRI;" & strTipoDoc & ";" & _
                intAnno.ToString & ";" & _
                strSerie.PadRight(1) & ";" & _
                Microsoft.VisualBasic.Right(CLN__STD.NTSCInt(lgNumdoc.ToString).ToString.PadLeft(9, "0"), 9) & ";" & _
                Microsoft.VisualBasic.Right(lgConto.ToString.PadLeft(9, "0"), 9) & ";" & _
                Microsoft.VisualBasic.Right("          " & dtDatdoc.ToString("dd/MM/yyyy"), 10) & ";" & _
                "000000000;0000;0000; ;000000000;0000;" & _
                IIf(strTipoDoc = "D" Or strTipoDoc = "K" Or strTipoDoc = "£" Or strTipoDoc = "(", "4", "2").ToString()

            Call oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strAzione, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

End Class
