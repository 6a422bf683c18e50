' Shows a grid of anomalies found on documents and their XML files, with one row per document and
' its anomaly text, keys, customer, totals and state. The caller's parameter object chooses the
' mode through strPar1. "CHK" shows the filter panel, and the search runs through ApriConsole,
' GetDsRecConsToChek and LoadCheckFe. "INV" hides the panel and checks the table passed in ctlPar1
' directly. Either way, UpdTabCheckConsolle fills dsCheckFe, and CaricaGriglia binds it to
' grCheck. On close the form writes back to the same parameter object whether rows were found, and
' in INV mode which hh_id_datigenerali ids were found. The toolbar actions all work on the focused
' grid row.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Collections.Generic
Imports System.Text
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Xml
Imports System.Data
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CLDP.NTSGrid.NTSInfoSuggest


''' <summary>
''' Child form built on FRM__CHIL. It keeps its state in public fields, so overriding forms and
''' callers can preset them, for example strCheckType, bStartCheckOnLoad or FiltroCorrente, before
''' the form is activated.
''' </summary>
Public Class FRMCHECKFE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Parameters passed by the caller: strPar1 selects the CHK/INV mode and ctlPar1 supplies the
    ''' DataTable to check in INV mode.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Init assigns this from the same Param argument as oCallParams, so the bPar1/ctlPar2 set in
    ''' FormClosed reach the caller's object.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Entity that does all database work for this form; InitControls reads ocldBase, dttStati and
    ''' other members from it, so InitEntity has to run before Init.
    ''' </summary>
    Public oCleCofe As CLEQQCOFE

    ''' <summary>
    ''' Returns True once the fields are set and the controls are initialised; on any exception
    ''' GestErr reports it and the function falls through to its default value False.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, _
                                   ByRef Param As CLE__CLDP, _
                          Optional ByVal Ditta As String = "", _
                          Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean

        Try
            oMenu = Menu
            oApp = oMenu.App
            oCallParams = Param
            ' An empty Ditta means "use the application's current company".
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            ' Taken right after InitializeComponent, so the designer size becomes the smallest
            ' size the user can shrink the form to.
            MinimumSize = Size

            oPar = Param
            ' InitControls dereferences oCleCofe, so if InitEntity has not run first the exception
            ' is reported by GestErr inside InitControls and the combos stay empty.
            InitControls()
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Every call adds one more RemoteEvent handler, so calling it twice on the same entity makes
    ''' each event reach GestisciEventiEntity twice.
    ''' </summary>
    Public Overridable Overloads Sub InitEntity(ByRef cleCofe As CLEQQCOFE)
        oCleCofe = cleCofe
        AddHandler oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Sets up the toolbar icons, the grid column editors and every filter combo. The state list
    ''' and the DocEasy send-state list come from the entity, and the document types come from a
    ''' database query.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dtTipoDoc As DataTable = Nothing
        Dim dtTipoCliente As DataTable
        Dim dtStato As DataTable = Nothing
        Dim dtStatiDocFiltro As DataTable = Nothing
        Dim dtStatoInvioDocEasy As DataTable
        Try
            Cursor = Cursors.WaitCursor
            ' setta le icone
            Try
                ' The first image that is missing or unreadable throws, and the empty Catch
                ' swallows it. Icons after that one keep their designer glyph, and the form still
                ' opens.
                tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                tlbDocumento.Glyph = Image.FromFile(oApp.ChildImageDir & "\doc.png")
                tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.png")

                tlbInfo.Glyph = Image.FromFile(oApp.ChildImageDir & "\Info_icon.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception

            End Try

            'inizializza le griglie
            grvCheck.NTSSetParam(oMenu, "grvCheck")
            cc_Anomalia.NTSSetParamSTR(oMenu, "Anomalia", , True, True)
            xx_tipork.NTSSetParamSTR(oMenu, "Tipo Documento", , True)
            ' Year editor accepts 0–9999 with 4 digits; the document and account number editors
            ' below accept 0–999999999 with 9 digits.
            hh_anno.NTSSetParamNUM(oMenu, "Anno documento", "0", 4, 0, 9999)
            hh_serie.NTSSetParamSTR(oMenu, "Serie documento", , True)
            hh_numdoc.NTSSetParamNUM(oMenu, "Numero documento", "0", 9, 0, 999999999)

            xx_datdoc.NTSSetParamDATA(oMenu, "Data documento", True)

            hh_xxconto.NTSSetParamNUM(oMenu, "Conto cliente", "0", 9, 0, 999999999)
            hh_xxconto_des.NTSSetParamSTR(oMenu, "Rag. sociale", , True)

            ' Local lookup that turns the stored customer-type code (A, P or ?) into readable text
            ' in the xx_tipo grid column.
            dtTipoCliente = New DataTable
            dtTipoCliente.Columns.Add("cod", GetType(String))
            dtTipoCliente.Columns.Add("val", GetType(String))
            dtTipoCliente.Rows.Add(New Object() {"A", "Pubblica Amm."})
            dtTipoCliente.Rows.Add(New Object() {"P", "Privato"})
            dtTipoCliente.Rows.Add(New Object() {"?", "non censito"})
            dtTipoCliente.AcceptChanges()
            xx_tipo.NTSSetParamCMB(oMenu, "Tipo cliente", dtTipoCliente, "val", "cod")

            ' Format "#,##0.00" shows a total of 1234.5 as 1,234.50.
            hh_xxtotdoc.NTSSetParamNUM(oMenu, "Tot.documento XML", "#,##0.00", 15)
            xx_nome_file_orig.NTSSetParamSTR(oMenu, "Nome XML", , True)
            xx_stato.NTSSetParamSTR(oMenu, "Stato", , True)

            hh_id_datigenerali.NTSSetParamNUM(oMenu, "Id consolle Business", "0", 9, 0, 999999999)


            ' fltraggio dei tipi documento
            ' Inizializza  i combo ####################################################################################
            dtTipoDoc = New DataTable
            ' Replaces the empty table created just above; the query must return hh_tipork (value)
            ' and hh_descr (display), which the combo binds to.
            dtTipoDoc = oCleCofe.ocldBase.OpenRecordset("SELECT * FROM HHNTSPJ_FE_TabTipork")
            cmbTipoDoc.DataSource = dtTipoDoc
            cmbTipoDoc.ValueMember = "hh_tipork"
            cmbTipoDoc.DisplayMember = "hh_descr"
            cmbTipoDoc.NTSSetParam("Tipi Documenti")

            edAnno.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)
            edDaSerie.NTSSetParam(oMenu, "da serie", 3)
            edASerie.NTSSetParam(oMenu, "a serie", 3)
            edDaNumero.NTSSetParam(oMenu, "da numero", "0", 9, 0, 999999999)
            edANumero.NTSSetParam(oMenu, "a numero", "0", 9, 0, 999999999)
            edDaConto.NTSSetParamTabe(oMenu, "Da Conto", 3)
            edAConto.NTSSetParamTabe(oMenu, "A Conto", 3)

            edDaData.NTSSetParam(oMenu, "da data", False)
            edAData.NTSSetParam(oMenu, "da data", False)

            ' Full state list for the grid's xx_stato editor: "IMP" followed by every row of
            ' dttStati, with no filtering, so any state a row carries can be decoded.
            dtStato = New DataTable
            dtStato.Columns.Add("cod", GetType(String))
            dtStato.Columns.Add("val", GetType(String))
            dtStato.Rows.Add(New Object() {"IMP", "Importato"})
            If Not oCleCofe.dttStati Is Nothing Then
                For Each row As DataRow In oCleCofe.dttStati.Rows
                    dtStato.Rows.Add(New Object() {NTSCStr(row("codice")), NTSCStr(row("descr"))})
                Next

            End If
            dtStato.AcceptChanges()

            ' The state filter list starts with the "$$$" sentinel for all states, so it differs
            ' from the editor list above.
            dtStatiDocFiltro = New DataTable
            dtStatiDocFiltro.Columns.Add("cod", GetType(String))
            dtStatiDocFiltro.Columns.Add("val", GetType(String))
            dtStatiDocFiltro.Rows.Add(New Object() {"$$$", "(tutti)"})
            dtStatiDocFiltro.Rows.Add(New Object() {"IMP", "Importato"})
            If Not oCleCofe.dttStati Is Nothing Then
                For Each row As DataRow In oCleCofe.dttStati.Rows
                    ' A dttStati row is offered as a filter when its statosdi is "N" (compared
                    ' case-insensitively), or when DocEasy handling is off, or when the joint
                    ' SDI/DocEasy handling is on. For example, with GestioneDocEasy True and
                    ' bGestioneSdiDocEasyCongiunta False, a state with statosdi "S" is left out.
                    If (NTSCStr(row("statosdi")).ToUpper = "N") Or ((oCleCofe.GestioneDocEasy = False) Or (oCleCofe.bGestioneSdiDocEasyCongiunta = True)) Then
                        dtStatiDocFiltro.Rows.Add(New Object() {NTSCStr(row("codice")), NTSCStr(row("descr"))})
                    End If
                Next
            End If
            dtStatiDocFiltro.AcceptChanges()

            cmbStato.DataSource = dtStatiDocFiltro
            cmbStato.ValueMember = "cod"
            cmbStato.DisplayMember = "val"
            cmbStato.NTSSetParam("Stato")
            ' "$$$" is the default selection; PulisciFiltri resets the combo to the same sentinel.
            cmbStato.SelectedValue = "$$$"

            ' Gets the unfiltered dtStato, so states hidden from the filter combo still show their
            ' description in the grid.
            xx_stato.NTSSetParamCMB(oMenu, "Cod. stato", dtStato, "val", "cod")

            ' The variable is reused for the customer-type filter. Its codes ("%%%%" for all, PA,
            ' PR) differ from the A/P/? codes used by the xx_tipo grid column.
            dtStato = New DataTable
            dtStato.Columns.Add("cod", GetType(String))
            dtStato.Columns.Add("val", GetType(String))
            dtStato.Rows.Add(New Object() {"%%%%", "(tutti)"})
            dtStato.Rows.Add(New Object() {"PA", "Pubblico"})
            dtStato.Rows.Add(New Object() {"PR", "Privato"})
            dtStato.AcceptChanges()
            cbTipoCliente.DataSource = dtStato
            cbTipoCliente.ValueMember = "cod"
            cbTipoCliente.DisplayMember = "val"
            cbTipoCliente.NTSSetParam("Tipologia cliente")

            ' mette elenco stati doceasy 
            dtStatoInvioDocEasy = New DataTable
            ' The entity fills dtStatoInvioDocEasy by reference; the loop below expects columns
            ' hh_codicestato and hh_descrizione.
            oCleCofe.GetStatiInvioProvider(SytaVan.CLEQQCOFE.EnumProviderInvio.DocEasy, dtStatoInvioDocEasy)

            Dim dtDescrizioniStatoInvio As New DataTable
            dtDescrizioniStatoInvio.Columns.Add("cod", GetType(String))
            dtDescrizioniStatoInvio.Columns.Add("val", GetType(String))
            If Not dtStatoInvioDocEasy Is Nothing Then
                For Each row As DataRow In dtStatoInvioDocEasy.Rows
                    dtDescrizioniStatoInvio.Rows.Add(New Object() {NTSCStr(row("hh_codicestato")), NTSCStr(row("hh_descrizione"))})
                Next

            End If
            dtDescrizioniStatoInvio.AcceptChanges()

            ' The "(Tutti)" row with an empty code is inserted at index 0, so it is listed first.
            ' The empty value selected below, and again in PulisciFiltri, picks it.
            Dim DDRow As DataRow = dtDescrizioniStatoInvio.NewRow
            DDRow.ItemArray = New Object() {"", "(Tutti)"}
            dtDescrizioniStatoInvio.Rows.InsertAt(DDRow, 0)
            dtDescrizioniStatoInvio.AcceptChanges()


            cmbStatoInvioDocEasy.DataSource = dtDescrizioniStatoInvio
            cmbStatoInvioDocEasy.ValueMember = "cod"
            cmbStatoInvioDocEasy.DisplayMember = "val"
            cmbStatoInvioDocEasy.SelectedValue = ""


            ' These three start dates are display-only; FRMCHECKFE_ActivatedFirst disables them
            ' and fills them from the FE parameters.
            edDataInizFE_PR.NTSSetParam(oMenu, "Data iniz.FE Italia PR", True)
            edDataInizFE_PA.NTSSetParam(oMenu, "Data iniz.FE Italia PA", True)
            edDataInizFE_Estero.NTSSetParam(oMenu, "Data iniz.FE Estero", True)

            ' Rows can be edited but not added or deleted; right-clicking the grid opens the
            ' tlbDocumento menu.
            grvCheck.NTSAllowDelete = False
            grvCheck.NTSAllowInsert = False
            grvCheck.NTSAllowUpdate = True
            grvCheck.NTSMenuContext = tlbDocumento

            ' Script hook runs after every control is configured, so a script can change the
            ' finished setup.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Restores the cursor even when initialisation failed part-way.
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub grvCheck_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCheck.NTSFocusedRowChanged
        Try
            SetStatoRiga()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Every cell is painted LightSalmon on black text. The anomaly column gets a
    ''' SeaShell-to-LightSalmon gradient instead, found by a case-insensitive name match.
    ''' </summary>
    Public Overridable Sub grvCheck_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvCheck.RowCellStyle
        Try

            If e.Column.Name.ToLower = "cc_Anomalia".ToLower Then
                e.Appearance.BackColor = Color.SeaShell
                e.Appearance.BackColor2 = Color.LightSalmon
                e.Appearance.ForeColor = Color.Black
            Else
                e.Appearance.BackColor = Color.LightSalmon
                e.Appearance.BackColor2 = Color.LightSalmon
                e.Appearance.ForeColor = Color.Black
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Holds the last height computed in grvCheck_CalcRowHeight; bAutoSizeRowHeight stays False
    ''' until CaricaGriglia first binds data, so rows keep their normal height before that.
    ''' </summary>
    Public intMaxRowHeight As Integer = 0
    Public bAutoSizeRowHeight As Boolean = False
    ''' <summary>
    ''' Row height grows with the anomaly text: (line-feed count + 1) × MinRowHeight. For example,
    ''' "a" &amp; vbLf &amp; "b" &amp; vbLf &amp; "c" has 2 line feeds, so with MinRowHeight 20 the
    ''' row is 60 high. CR characters are not counted.
    ''' </summary>
    Private Sub grvCheck_CalcRowHeight(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowHeightEventArgs) Handles grvCheck.CalcRowHeight
        Dim intRowhHeight As Integer = 0
        Dim strMsgDec As String = ""

        Try
            If bAutoSizeRowHeight Then
                ' A DBNull anomaly gives "" through ToString, so the row gets one line of height.
                strMsgDec = grvCheck.GetDataRow(e.RowHandle)("cc_anomalia").ToString()
                intRowhHeight = (Me.countString(strMsgDec, vbLf) + 1) * grvCheck.MinRowHeight
                intMaxRowHeight = intRowhHeight
                e.RowHeight = intMaxRowHeight
                grvCheck.InvalidateRow(e.RowHandle)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Counts occurrences by splitting with Regex.Split and subtracting one, so "x" &amp; vbLf
    ''' &amp; "y" gives 2 pieces and returns 1. The second argument is treated as a regular
    ''' expression, so characters such as "." match as patterns, and a Nothing input throws.
    ''' </summary>
    Public Overridable Function countString(ByVal inputString As String, ByVal stringToBeSearchedInsideTheInputString As String) As Integer
        Return System.Text.RegularExpressions.Regex.Split( _
                     inputString, stringToBeSearchedInsideTheInputString).Length - 1
    End Function
    ' Gestione degli eventi provenienti dell'entity
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
        Try
            ' "hhntsp_apri_file_sbc" opens the file named in e.Message; every other event goes to
            ' the base form's handling.
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    Me.IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Name of the result table inside dsCheckFe; CaricaGriglia, SetNumRigheTrovate and FormClosed
    ''' look it up by this name.
    ''' </summary>
    Public Const CHECK_FE As String = "CHECK_FE"
    ''' <summary>
    ''' Name of the table inside dsRecConsToChek that ApriConsole hands to LoadCheckFe as the list
    ''' of records to check.
    ''' </summary>
    Public Const TESTA As String = "HHNTSPJ_FE_TestMag"
    ''' <summary>
    ''' Filled by reference by UpdTabCheckConsolle in LoadCheckFe; it stays Nothing until the first
    ''' successful load.
    ''' </summary>
    Public dsCheckFe As DataSet
    Public dcCheckFe As New System.Windows.Forms.BindingSource()
    Public dtRecConsToChek As DataTable
    Public dsRecConsToChek As DataSet
    ''' <summary>
    ''' "CHK" runs the filtered check from the panel and "INV" checks a table from the caller. Any
    ''' other value, including the default "", makes FRMCHECKFE_ActivatedFirst close the form.
    ''' </summary>
    Public strCheckType As String = ""  ' CheK INV=Check Invio
    ''' <summary>
    ''' Id of the check record created by UpdTabCheckConsolle; while it is above 0, CancellaCheckFe
    ''' is called for it after loading and again on close.
    ''' </summary>
    Public intInstIdCheckFe As Integer = 0
    ''' <summary>
    ''' Filter values copied into the filter controls on first activation; a fresh instance supplies
    ''' the property defaults of FiltroSelezione.
    ''' </summary>
    Public FiltroCorrente As New FiltroSelezione
    ''' <summary>
    ''' Runs InitControls a second time (Init already ran it) and then sets tab order, control rules
    ''' and row state.
    ''' </summary>
    Public Overridable Sub FRMCHECKFE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InitControls()
            NTSCorreggiTabIndex(Me)

            GctlSetRoules()
            SetStato()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' When True in CHK mode, the search runs as soon as the form is first activated, and the form
    ''' closes with a message if nothing is found.
    ''' </summary>
    Public bStartCheckOnLoad As Boolean = False
    ''' <summary>
    ''' Restores the filters, picks the mode and loads the rows, then reads the FE start dates.
    ''' Every failure path calls Me.Close.
    ''' </summary>
    Public Overridable Sub FRMCHECKFE_ActivatedFirst(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            Cursor = Cursors.WaitCursor
            ' reimpostiamo i criteri di ricerca
            With FiltroCorrente
                cmbTipoDoc.Text = .TipoDoc
                edAnno.Text = .Anno
                ' The series maximum length is applied before the series texts are assigned.
                edDaSerie.nMaxLen = .SerieMaxLen
                edASerie.nMaxLen = .SerieMaxLen
                edDaSerie.Text = .DaSerie
                edASerie.Text = .ASerie
                edDaNumero.Text = .DaNumero
                edANumero.Text = .ANumero
                edDaConto.Text = .DaConto
                edAConto.Text = .AConto
                edDaData.Text = .DaData
                edAData.Text = .AData
                cmbStato.Text = .Stato
                cmbStatoInvioDocEasy.Text = .StatoDocEasy
                cbTipoCliente.Text = .TipoCliente
            End With
            dtRecConsToChek = New DataTable
            ' strPar1 replaces strCheckType only when it is non-blank, so a value preset on the
            ' field survives a blank parameter.
            If (Not oCallParams Is Nothing) AndAlso (oCallParams.strPar1.Trim <> "") Then
                strCheckType = oCallParams.strPar1.Trim
            End If
            If (strCheckType <> "CHK") And (strCheckType <> "INV") Then
                ' Close does not leave this method: the Select below and the FE parameter reads
                ' still run.
                Me.Close()
            End If

            Select Case strCheckType
                Case "CHK"
                    pnTop.Visible = True
                    tlbPulisciFiltri.Enabled = True
                    If bStartCheckOnLoad Then
                        ' StartChekManuale runs the search with the filters just restored; an
                        ' empty result closes the form after an info message.
                        StartChekManuale()
                        If grvCheck.RowCount = 0 Then
                            oApp.MsgBoxInfo("Nessuna anomalia rintracciata")
                            Me.Close()
                        End If
                    End If

                Case "INV"
                    pnTop.Visible = False
                    tlbPulisciFiltri.Enabled = False
                    ' INV mode needs the caller's DataTable in ctlPar1. A missing table, a failed
                    ' load or an empty grid each close the form.
                    If Not oCallParams.ctlPar1 Is Nothing Then
                        dtRecConsToChek = oCallParams.ctlPar1
                        If Not LoadCheckFe(strCheckType, dtRecConsToChek) Then
                            Me.Close()
                        End If
                    Else
                        Me.Close()
                    End If

                    If grvCheck.RowCount = 0 Then
                        Me.Close()
                    End If
                Case Else
                    Me.Close()
            End Select

            ' GetParamFE returns the value through strValore by reference. When a read fails, the
            ' fixed fallback date written in the Else branch is shown.
            Dim strValore As String = ""
            Dim strDes As String = ""
            Dim strNote As String = ""

            edDataInizFE_PR.Enabled = False
            If oCleCofe.GetParamFE(DittaCorrente, 0, "inizioFEPR", strValore, strDes, strNote) Then
                edDataInizFE_PR.Text = strValore
            Else
                edDataInizFE_PR.Text = "01/01/2019"
            End If

            edDataInizFE_PA.Enabled = False
            If oCleCofe.GetParamFE(DittaCorrente, 0, "inizioFEPA", strValore, strDes, strNote) Then
                edDataInizFE_PA.Text = strValore
            Else
                edDataInizFE_PA.Text = "06/06/2014"
            End If

            edDataInizFE_Estero.Enabled = False
            If oCleCofe.GetParamFE(DittaCorrente, 0, "inizioFEEstero", strValore, strDes, strNote) Then
                edDataInizFE_Estero.Text = strValore
            Else
                edDataInizFE_Estero.Text = "01/01/2019"
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' In INV mode LoadCheckFe appends the hh_id_datigenerali of every result row here; the list is
    ''' handed back to the caller through oPar.ctlPar2. Nothing here clears it between loads.
    ''' </summary>
    Public ListaIdDG As New List(Of Integer)
    Public Overridable Sub FRMCHECKFE_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' se chiamata singola documento dal pulsante della consolle viene cancellato il record dalla tabella temporanea di check
            If intInstIdCheckFe > 0 Then
                oCleCofe.CancellaCheckFe(intInstIdCheckFe)
            End If
            ' bPar1 tells the caller whether any anomaly rows were loaded; ctlPar2 is set only in
            ' that case.
            oPar.bPar1 = False
            If (Not dsCheckFe Is Nothing) AndAlso (dsCheckFe.Tables.Count > 0) AndAlso (dsCheckFe.Tables(CHECK_FE).Rows.Count > 0) Then
                oPar.bPar1 = True
                oPar.ctlPar2 = ListaIdDG
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    'questa routine pulisce il filtraggio
    Public Overridable Sub PulisciFiltri()
        ' Resets every filter to its widest range: first document type, current year, the entity's
        ' default series, numbers and accounts 0–999999999, dates 01/01/1900–31/12/2099, and the
        ' "all" sentinels of the three state combos.
        Try
            cmbTipoDoc.SelectedIndex = 0
            edAnno.Text = Now.Year.ToString
            edDaSerie.nMaxLen = oCleCofe.SerieMaxLen
            edASerie.nMaxLen = oCleCofe.SerieMaxLen
            edDaSerie.Text = oCleCofe.SerieValDaSerie
            edASerie.Text = oCleCofe.SerieValASerie
            edDaNumero.Text = "0"
            edANumero.Text = "999999999"
            edDaConto.Text = "0"
            edAConto.Text = "999999999"
            edDaData.Text = "01/01/1900"
            edAData.Text = "31/12/2099"
            cmbStato.SelectedValue = "$$$"
            cmbStatoInvioDocEasy.SelectedValue = ""
            cbTipoCliente.SelectedValue = "%%%%"
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    Public Overridable Sub cmdCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheck.Click
        StartChekManuale()
    End Sub

    ''' <summary>
    ''' The Boolean result of ApriConsole is dropped here, so callers cannot tell whether the search
    ''' succeeded.
    ''' </summary>
    Public Overridable Sub StartChekManuale()
        ApriConsole()
    End Sub

    ''' <summary>
    ''' Runs the CHK search: it empties any previous result, asks the entity for matching records
    ''' and passes them to LoadCheckFe. Returns False if either step fails; an exception is reported
    ''' and also yields False.
    ''' </summary>
    Public Overridable Function ApriConsole() As Boolean
        Try
            Cursor = Cursors.WaitCursor

            ' Rows from the previous search are cleared and the grid is rebound before querying,
            ' so old anomalies disappear even if the new search fails.
            If Not dsCheckFe Is Nothing Then
                If dsCheckFe.Tables.Contains(CHECK_FE) Then
                    dsCheckFe.Tables(CHECK_FE).Rows.Clear()
                    CaricaGriglia()
                End If
            End If
            ' Combo SelectedValue values go through unchanged, including the sentinels "$$$", ""
            ' and "%%%%". The entity is expected to read those as "no filter" and to fill
            ' dsRecConsToChek by reference.
            If Not oCleCofe.GetDsRecConsToChek(NTSCInt(edAnno.Text), _
                                               cmbTipoDoc.SelectedValue, _
                                               edDaSerie.Text, _
                                               edASerie.Text, _
                                               NTSCInt(edDaNumero.Text), _
                                               NTSCInt(edANumero.Text), _
                                               NTSCInt(edDaConto.Text), _
                                               NTSCInt(edAConto.Text), _
                                               NTSCDate(edDaData.Text), _
                                               NTSCDate(edAData.Text), _
                                               cmbStato.SelectedValue, _
                                               cmbStatoInvioDocEasy.SelectedValue, _
                                               "", "", _
                                               cbTipoCliente.SelectedValue, _
                                               dsRecConsToChek) Then
                Return False
            End If

            If Not LoadCheckFe(strCheckType, dsRecConsToChek.Tables(TESTA)) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' The parameter shadows the dtRecConsToChek field. UpdTabCheckConsolle receives the records
    ''' plus the current filters and returns, by reference, the check record id in IdRec, the result
    ''' DataSet dsCheckFe and a column list.
    ''' </summary>
    Public Overridable Function LoadCheckFe(ByVal strChekType As String, ByRef dtRecConsToChek As DataTable) As Boolean
        Dim IdRec As Integer = 0
        Dim strColumns As String = ""


        Try
            Cursor = Cursors.WaitCursor
            If Not oCleCofe.UpdTabCheckConsolle(strChekType, dtRecConsToChek, _
                                            NTSCInt(edAnno.Text), _
                                            cmbTipoDoc.SelectedValue, _
                                            edDaSerie.Text, _
                                            edASerie.Text, _
                                            NTSCInt(edDaNumero.Text), _
                                            NTSCInt(edANumero.Text), _
                                            NTSCInt(edDaConto.Text), _
                                            NTSCInt(edAConto.Text), _
                                            NTSCDate(edDaData.Text), _
                                            NTSCDate(edAData.Text), _
                                            cmbStato.SelectedValue, cmbStatoInvioDocEasy.SelectedValue, cbTipoCliente.SelectedValue, IdRec, dsCheckFe, strColumns) Then
                Return False
            End If

            ' se la query viene lanciata da altre  procedure ritorna senza aver caricato la griglia
            If IdRec = 0 Then
                Return False
            End If
            intInstIdCheckFe = IdRec

            ' The grid is loaded from dsCheckFe before the temporary record is deleted, so the
            ' rows shown no longer depend on it.
            CaricaGriglia()
            ' se chekdoceasy elimina la riga conmsessgio di check dalla tabella temporanea
            If intInstIdCheckFe > 0 Then
                oCleCofe.CancellaCheckFe(intInstIdCheckFe)
            End If
            Dim idDg As Integer = 0
            ' Only INV mode collects the ids returned to the caller; CHK searches leave ListaIdDG
            ' untouched.
            If strChekType = "INV" Then
                For Each row As DataRow In dsCheckFe.Tables(CHECK_FE).Rows
                    idDg = NTSCInt(row("hh_id_datigenerali"))
                    ListaIdDG.Add(idDg)
                Next
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Binds the CHECK_FE table to the grid. It needs dsCheckFe to hold that table; otherwise the
    ''' exception is reported by GestErr.
    ''' </summary>
    Public Overridable Sub CaricaGriglia()
        Try

            bAutoSizeRowHeight = True
            ' The binding source is detached, the table's pending changes are accepted so every
            ' row is Unchanged, and then the table is reattached and assigned to the grid.
            dcCheckFe.DataSource = Nothing
            dsCheckFe.Tables(CHECK_FE).AcceptChanges()
            dcCheckFe.DataSource = dsCheckFe.Tables(CHECK_FE)
            grCheck.DataSource = dcCheckFe

            ' Only a non-empty result moves focus to the first row and the grid; the state and the
            ' count label are updated either way.
            If dsCheckFe.Tables(CHECK_FE).Rows.Count > 0 Then
                grvCheck.NTSMoveFirstRowColunn()
                grCheck.Focus()
            End If
            SetStato()
            SetNumRigheTrovate()
            bAutoSizeRowHeight = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the row count of CHECK_FE, for example "Documenti trovati: 3", or clears the label
    ''' when the table is absent.
    ''' </summary>
    Public Overridable Sub SetNumRigheTrovate()
        Try
            If dsCheckFe.Tables.Contains(CHECK_FE) Then
                lblStatoAzione.Text = String.Format("Documenti trovati: {0}", dsCheckFe.Tables(CHECK_FE).Rows.Count)
            Else
                lblStatoAzione.Text = ""
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    ''' <summary>
    ''' Because form is passed ByVal, setting it to Nothing clears only the local copy; the caller's
    ''' variable still refers to the disposed form.
    ''' </summary>
    Public Overridable Sub DisposeFormSecondaria(ByVal form As FRM__CHIL)
        Try
            If Not form Is Nothing Then
                form.Dispose()
                form = Nothing
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub SetStato()
        Try
            SetStatoRiga()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the focused data row and returns when there is none; in the code shown it does
    ''' nothing more with the row.
    ''' </summary>
    Public Overridable Sub SetStatoRiga()
        Try
            Dim aSelRow As DataRow

            aSelRow = grvCheck.NTSGetCurrentDataRow()
            If aSelRow Is Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl commits the value in the active editor first. With no focused row there is
    ''' nothing to save, so it returns True; otherwise the result of SalvaRiga decides, and an
    ''' exception yields False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            Cursor = Cursors.WaitCursor
            ValidaLastControl()
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Return True
            End If
            If Not oCleCofe.SalvaRiga() Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 as a keystroke, so help opens through the form's normal key handling.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbInfo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick
        Try
            ViewInfo()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbPulisciFiltri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPulisciFiltri.ItemClick
        Try
            PulisciFiltri()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' GetDbVer fills the two database versions by reference; if it leaves them untouched, "0" is
    ''' shown.
    ''' </summary>
    Public Overridable Sub ViewInfo()
        Dim strVerClientBNL As String = "0"
        Dim strVerEntityBNL As String = "0"
        Try
            oCleCofe.GetDbVer(strVerClientBNL, strVerEntityBNL)
            oApp.MsgBoxInfo("Versione Programma: " & Me.ProductVersion.ToString & vbCrLf & _
                            "Versione Database: " & strVerClientBNL.Trim & " / " & strVerEntityBNL.ToString & vbCrLf)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            Zoom()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' On either account filter it opens the customer lookup (strTipo "C", mastro 0) seeded with
    ''' the typed text, and writes back only a changed value. Any other focused control gets the
    ''' standard zoom.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim clPar As New CLE__CLDP
        Try
            If edDaConto.Focused Then
                SetFastZoom(edDaConto.Text, clPar)
                NTSZOOM.strIn = edDaConto.Text
                clPar.bVisGriglia = True
                clPar.bTipoProposto = True
                clPar.nMastro = 0
                clPar.strTipo = "C"
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, clPar)
                If NTSZOOM.strIn <> edDaConto.Text Then
                    edDaConto.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edAConto.Focused Then
                SetFastZoom(edAConto.Text, clPar)
                NTSZOOM.strIn = edAConto.Text
                clPar.bVisGriglia = True
                clPar.bTipoProposto = True
                clPar.nMastro = 0
                clPar.strTipo = "C"
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, clPar)
                If NTSZOOM.strIn <> edAConto.Text Then
                    edAConto.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbNavigazioneDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazioneDoc.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            NavigazioneDocumentale()
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the fixed-layout parameter for BS__FLDO from the focused row: number and account are
    ''' left-padded to 9 digits (42 becomes "000000042"), a blank series becomes one space through
    ''' PadRight(1), and the date is formatted dd/MM/yyyy, which is already 10 characters, so
    ''' Right(..., 10) keeps it. The final field is "4" for types D, K, £ and (, otherwise "2".
    ''' </summary>
    Public Overridable Sub NavigazioneDocumentale()
        Dim strTipoRegistro As String = ""
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim nNumero As Integer = 0
        Dim strParam As String = ""
        Dim nConto As Integer = 0
        Dim dDatDoc As Date = #1/1/1900#

        Try
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If

            strTipoRegistro = NTSCStr(grvCheck.NTSGetCurrentDataRow()("hh_tipork"))
            nAnno = NTSCInt(grvCheck.NTSGetCurrentDataRow()("hh_anno"))
            strSerie = NTSCStr(grvCheck.NTSGetCurrentDataRow()("hh_serie"))
            nNumero = NTSCInt(grvCheck.NTSGetCurrentDataRow()("hh_numdoc"))
            nConto = NTSCInt(grvCheck.NTSGetCurrentDataRow()("hh_xxconto"))
            dDatDoc = NTSCDate(grvCheck.NTSGetCurrentDataRow()("xx_datdoc"))


            ' These document types stop here with an info message and nothing is opened.
            If strTipoRegistro = "F" Or strTipoRegistro = "I" Or strTipoRegistro = "P" Or strTipoRegistro = "S" Or strTipoRegistro = "T" Or strTipoRegistro = "U" Or strTipoRegistro = "Z" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If

            ' le stringhe saranno lunghe come una ff sul campo Param 
            strParam = "APRI" + ";" + _
                strTipoRegistro + ";" + _
                nAnno.ToString + ";" + _
                strSerie.PadRight(1) + ";" + _
                Microsoft.VisualBasic.Right(NTSCInt(nNumero.ToString).ToString.PadLeft(9, "0"c), 9) + ";" + _
                Microsoft.VisualBasic.Right(nConto.ToString.PadLeft(9, "0"c), 9) + ";" + _
                Microsoft.VisualBasic.Right("          " + dDatDoc.ToString("dd/MM/yyyy"), 10) + ";" + _
                 "000000000;0000;0000; ;000000000;0000;" + IIf(strTipoRegistro = "D" Or strTipoRegistro = "K" Or strTipoRegistro = "£" Or strTipoRegistro = "(", "4", "2").ToString
            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strParam, True, True)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbApriDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            ApriDocumento()
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Opens the focused document with the key "APRI;type;year;series;number" without padding.
    ''' Types D, £ and P go to BSVEFDIN and every other type to BSVEBOLL.
    ''' </summary>
    Public Overridable Sub ApriDocumento()
        Dim strTipoRegistro As String = ""
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim nNumero As Integer = 0
        Dim clPar As New CLE__CLDP
        Try
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            strTipoRegistro = NTSCStr(grvCheck.NTSGetCurrentDataRow()("hh_tipork"))
            nAnno = NTSCInt(grvCheck.NTSGetCurrentDataRow()("hh_anno"))
            strSerie = NTSCStr(grvCheck.NTSGetCurrentDataRow()("hh_serie"))
            nNumero = NTSCInt(grvCheck.NTSGetCurrentDataRow()("hh_numdoc"))

            Dim sPK As String = "APRI" & ";" & _
            strTipoRegistro & ";" & _
            nAnno & ";" & _
            strSerie & ";" & _
            nNumero
            If strTipoRegistro <> "D" And strTipoRegistro <> "£" And strTipoRegistro <> "P" Then
                oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", DittaCorrente, "", "", clPar, sPK, True, True)
            Else
                oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", DittaCorrente, "", "", clPar, sPK, True, True)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbApriAnagraficaCli_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAnagraficaCli.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            ApriAnagraficaCliente()
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer record with "APRI;C;account"; a missing account becomes 0 through
    ''' NTSCInt.
    ''' </summary>
    Public Overridable Sub ApriAnagraficaCliente()
        Dim strParamPrg As String = ""
        Dim nConto As Integer = 0
        Try
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            nConto = NTSCInt(grvCheck.NTSGetCurrentDataRow()("hh_xxconto"))
            strParamPrg = "APRI" + ";" + "C" + ";" + nConto.ToString
            oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, "", "BN__CLIE", Nothing, strParamPrg, False, True)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbViewConXslt_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConXslt.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            oCleCofe.VisualizzaFatturaConXslt(grvCheck.NTSGetCurrentDataRow())
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewConXsltDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConXsltDoc.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            ' Same viewer as the handler above, but with True as the extra argument.
            oCleCofe.VisualizzaFatturaConXslt(grvCheck.NTSGetCurrentDataRow(), True)
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewConVisualizzatore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConVisualizzatore.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            oCleCofe.VisualizzaFatturaConVisualizzatore(grvCheck.NTSGetCurrentDataRow())
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewXml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewXml.ItemClick
        Try
            Cursor = Cursors.WaitCursor
            If grvCheck.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If
            oCleCofe.VisualizzaXml(grvCheck.NTSGetCurrentDataRow())
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
