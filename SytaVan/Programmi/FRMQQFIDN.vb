' Builds a filter panel at run time from the body fields of one document category, runs a document
' search through the CLEQQVIBF entity, shows the result table in a grid, and returns the chosen
' row's "idcampo" to the caller through the call parameters. Init must run first, because it
' creates oCleVibf and runs InitializeComponent. Load then sets up the fixed controls.
' ActivatedFirst reads the caller's parameters and, for a ZoomPagina origin, loads the category,
' builds the panel, copies the starting filters into it and runs the first search. Each dynamic
' control is found in pnTop by a name that GetNomeFiltro builds from a prefix (lbl, cmb, cmbA,
' txt, txtA, dt, dtA, btn, btn2) and the field, so the create, reset, read and write methods all
' rely on the same naming. A search reads the panel into lstFiltriImpostati and passes it,
' together with lstFiltriBase and lstElencoCampi, to the entity; CreaNtsGridColums then reshapes
' the returned table before it is bound.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports System
Imports SytaVan.Utility
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Data
Imports DevExpress.XtraEditors

'''<summary>
''' Classe per la gestione della form di zoom GENERICA
''' </summary>
''' <remarks></remarks>

Partial Public Class FRMQQFIDN
    Inherits FRM__CHIL


#Region " Definizione tipi "

    ''' <summary>
    ''' Created in Init. It supplies filter control names, combo lists, the default top value, label
    ''' widths and the search itself, so every method below depends on Init having succeeded.
    ''' </summary>
    Public oCleVibf As CLEQQVIBF
    ''' <summary>
    ''' Two-way channel with the caller. ActivatedFirst reads dPar1 and ctlPar1 to ctlPar4; on
    ''' closing, the form writes ctlPar5 and dPar5.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Category passed to every search. ActivatedFirst first sets it to -1 and then to the
    ''' requested id once the category is loaded.
    ''' </summary>
    Public iIDCategoriaCorrente As Integer
    Public iIDCodTabellaBase As Integer
    ''' <summary>
    ''' Copied from ctlPar1. Only the ZoomPagina value leads to loading the category and building
    ''' the panel.
    ''' </summary>
    Public enumZoomProvenienza As Utility.ClsStrutture.enumProvenienzaZoom

#End Region

#Region " Definizione filDatasource lstFiltriBase "
    ''' <summary>
    ''' Filters from the caller's current document (ctlPar2). They are written into the panel
    ''' controls once, on first activation, before the first search.
    ''' </summary>
    Public lstFiltriDocCorrente As New List(Of ClsFiltroGenerico)
    ''' <summary>
    ''' Filters from ctlPar3, sent unchanged with every search. Neither ResetFiltri nor the cancel
    ''' button touches them, so they stay in force whatever the user clears.
    ''' </summary>
    Public lstFiltriBase As New List(Of ClsFiltroGenerico)
    Public oFiltriAggiuntivo As New ClsFiltroGenerico
    ''' <summary>
    ''' Sits between the result table and grdDocumenti. Each search first sets its DataSource to
    ''' Nothing, so if the search throws, the grid is left empty rather than showing the previous
    ''' result.
    ''' </summary>
    Public dcDocumenti As New BindingSource
    ''' <summary>
    ''' One select fragment per visible field, in the form "[Nome] as [Descrizione]".
    ''' VisualizzaFiltri rebuilds it and every search passes it to the entity.
    ''' </summary>
    Public lstElencoCampi As New List(Of String)
#End Region

#Region " Variabili "
    ''' <summary>
    ''' Body fields of the loaded category; the list that every reset, read and write of the filter
    ''' controls walks. ActivatedFirst calls ResetFiltri before this is set. That order works
    ''' because SetFiltriImpostati then gets an empty list, and ResetCampi checks for Nothing.
    ''' </summary>
    Public lstValoriCorpoDocumento As List(Of GestoreFramework.ValoriCorpoDocumento) = Nothing
    ''' <summary>
    ''' Filters read from the panel at the last search; GetFiltriImpostati replaces the whole list
    ''' each time. On selection this list goes back to the caller as ctlPar5, so it reflects the
    ''' last search, not edits made since.
    ''' </summary>
    Public lstFiltriImpostati As List(Of ClsFiltroGenerico) = Nothing
    ''' <summary>
    ''' Y position of the next row of dynamic controls. It starts at 15 and only grows, by
    ''' iDistanzaYFactor per visible field. For example, the third visible field is placed at 15 + 2
    ''' * 25 = 65.
    ''' </summary>
    Public iDistanzaY As Integer = 15
    Public iDistanzaYFactor As Integer = 25
#End Region

    '''------------------------------------------------------------------
    ''' <summary>
    ''' Inizializza la form
    ''' </summary>
    ''' <param name="Menu"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' The menu and application must be stored before anything else, since every later step
        ' reads oApp or oMenu.
        Me.oMenu = Menu
        Me.oApp = Me.oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to oApp.Ditta.
        If Not Ditta = "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If

        MyBase.GctlTipoDoc = ""

        ' The designer controls are created here and not in a constructor, so they exist only once
        ' Init has run. The size captured just after becomes the form's minimum size.
        Me.InitializeComponent()

        'Salvataggio grandezza minima form
        Me.MinimumSize = Me.Size

        Dim sErr As String = ""
        Dim CollegamentoEntity As Object = Nothing

        ' Creates the entity through NTSIstanziaDll, using the server and net directories and the
        ' names "BNQQFIDN" and "BEQQVIBF". Only on a True return is the object read from
        ' CollegamentoEntity. On False, sErr holds the text shown in the error box below.
        If Not NTSIstanziaDll(Me.oApp.ServerDir, oApp.NetDir, "BNQQFIDN", "BEQQVIBF",
                              CollegamentoEntity, sErr, False, "", "") Then

            ' The reason is shown between two "|" characters so that leading or trailing blanks in
            ' it stay visible. Init then returns False and oCleVibf stays unset.
            oApp.MsgBoxErr(oApp.Tr(Me, 128265803653608595, "ERRORE in fase di creazione Entity:" + vbCrLf + "|" + sErr + "|"))
            Return False
        End If

        Me.oCleVibf = CType(CollegamentoEntity, CLEQQVIBF)
        ' The handler is attached before the entity's own Init, so any RemoteEvent raised during
        ' that Init already reaches GestisciEventiEntity.
        AddHandler oCleVibf.RemoteEvent, AddressOf Me.GestisciEventiEntity

        ' If the entity's Init fails, form Init fails too. The event handler attached above stays
        ' attached.
        If Not Me.oCleVibf.Init(oApp, Me.oScript, Me.oMenu.oCleComm, "", False, "", "") Then
            Return False
        End If

        Return True

    End Function

    '''------------------------------------------------------------------
    ''' <summary>
    ''' Inizializza il contenuto dei controlli
    ''' </summary>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------ 
    Public Overridable Sub InitControls()
        ' The begin/end pair brackets all control setup. The closing call sits outside the Try, so
        ' it runs even when the setup raises an error.
        InitControlsBeginEndInit(Me, False)

        Try
            ' Any exception from assigning the three glyph paths is swallowed here, so the rest of
            ' the setup still runs.
            Try
                'ICONE PULSANTI BARRA STRUMENTI
                'immagine del pulsante verde applica filtro e ricerca
                Me.tlbEseguiFiltro.GlyphPath = oApp.ChildImageDir & "\Filter.png"
                Me.tlbCancellaFiltro.GlyphPath = oApp.ChildImageDir & "\Del_filter_nb.png"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\Exit.png"

            Catch ex As Exception

            End Try

            Me.tlbMain.NTSSetToolTip()

            Me.grdvDocumenti.NTSSetParam(oMenu, "Griglia documenti filtrati")

            ' This box is later parsed as Int32 by AggiornaRicerca and passed to the entity
            ' search. ResetCampiFiltro and ActivatedFirst refill it from GetTopGriglia.
            Me.edFiltroRecordVisualizzati.NTSSetParam(Me.oMenu, "Filtro numero record", "0", 9, 0D, 999999999D)

            ' The three check boxes are given "S" and "N" as their two values. Their Checked state
            ' is read by GetFiltriImpostati and by AggiornaRicerca.
            Me.ckFiltroRevisioniAutomatiche.NTSSetParam(Me.oMenu, "Filtro revisioni automatiche", "S", "N")

            Me.ckFiltroFileFirmati.NTSSetParam(Me.oMenu, "Filtro file firmati", "S", "N")

            Me.ckFiltroFileNonFirmati.NTSSetParam(Me.oMenu, "Filtro file non firmati", "S", "N")

            ' The script hook runs after all fixed controls are configured and before the closing
            ' begin/end call.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            ' A setup error is logged and shown, but the form still loads.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

#Region "GESTIONE EVENTO LOAD FORM"
    ''' <summary>
    ''' Runs after Init. Only the fixed controls are set up here; the dynamic filter rows are built
    ''' later, in ActivatedFirst.
    ''' </summary>
    Public Overridable Sub FRMQQFIDN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            'SETTA UNA ROTELLA RAPPRESENTANTE L'ATTESA DI UN PROCESSO IN CORSO
            Cursor = Cursors.WaitCursor

            'INIZIALIZZA I CONTROLLI
            InitControls()
            ' Filter rows are added below one another at growing Y, so scrolling is needed when
            ' there are more fields than the panel's height can show.
            pnTop.AutoScroll = True
            'IMPOSTA LE ROULES DELLA BARRA BOTTONI E MENU
            GctlSetRoules()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            'RIMUOVE LA ROTELLA RAPPRESENTANTE L'ATTESA DI UN PROCESSO IN CORSO
            Cursor = Cursors.Default

        End Try

    End Sub
#End Region 'GESTIONE EVENTO LOAD FORM

#Region "GESTIONE EVENTO ACTIVATEDFIRST FORM"
    ''' <summary>
    ''' Runs once, after Load. Nothing is loaded unless dPar1 is non-zero and ctlPar1 to ctlPar4 are
    ''' all set; otherwise the form opens with an empty panel and grid.
    ''' </summary>
    Public Overridable Sub FRMQQFIDN_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst

        Dim iIDCategoria As Integer = 0

        Try
            'SETTA UNA ROTELLA RAPPRESENTANTE L'ATTESA DI UN PROCESSO IN CORSO
            Cursor = Cursors.WaitCursor

            ' Every check must hold, otherwise the form stays empty. The casts below throw if
            ' ctlPar2 or ctlPar3 is not a List(Of ClsFiltroGenerico); that error is caught and
            ' reported by GestError.
            If oCallParams IsNot Nothing AndAlso oCallParams.dPar1 <> 0 _
                    AndAlso oCallParams.ctlPar1 IsNot Nothing _
                    AndAlso oCallParams.ctlPar2 IsNot Nothing _
                    AndAlso oCallParams.ctlPar3 IsNot Nothing _
                    AndAlso oCallParams.ctlPar4 IsNot Nothing Then

                iIDCategoria = oCallParams.dPar1
                enumZoomProvenienza = oCallParams.ctlPar1
                lstFiltriDocCorrente = CType(oCallParams.ctlPar2, List(Of ClsFiltroGenerico))
                lstFiltriBase = CType(oCallParams.ctlPar3, List(Of ClsFiltroGenerico))
                oFiltriAggiuntivo = oCallParams.ctlPar4

                'RESETTA I FILTRI AD OGNI CARICAMENTO FORM
                ResetFiltri()

                ' Setting -1 makes the comparison below succeed for any category id except -1
                ' itself. A dPar1 of -1 would therefore pass the first check but load nothing.
                iIDCategoriaCorrente = -1
                iIDCodTabellaBase = -1

                'controllo per provenienza zoom
                If (enumZoomProvenienza = Utility.ClsStrutture.enumProvenienzaZoom.ZoomPagina) Then
                    If iIDCategoriaCorrente <> iIDCategoria Then
                        ' The record box is filled from the entity before the search, because
                        ' AggiornaRicerca reads it.
                        Me.edFiltroRecordVisualizzati.Text = Me.oCleVibf.GetTopGriglia().ToString
                        iIDCategoriaCorrente = iIDCategoria
                        ' The category document is loaded first because its ValoriCorpo supply the
                        ' fields from which VisualizzaFiltri builds the panel.
                        oCleVibf.CaricaDocumento(iIDCategoria)
                        VisualizzaFiltri(oCleVibf.oDocCorrente.ValoriCorpo, iIDCategoria)
                        'passo filtri iniziali e lancio ricerca
                        SetFiltriImpostati(lstFiltriDocCorrente)
                        ' The first search runs with the starting filters just written into the
                        ' controls, the base filters and default check boxes.
                        AggiornaRicerca()
                    End If

                End If

            End If

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            'RIMUOVE LA ROTELLA RAPPRESENTANTE L'ATTESA DI UN PROCESSO IN CORSO
            Cursor = Cursors.Default

        End Try
    End Sub
#End Region 'GESTIONE EVENTO ACTIVATEDFIRST FORM

#Region "GESTIONE EVENTO FORMCLOSED"
    Public Overridable Sub FRMQQVIBF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
#End Region 'GESTIONE EVENTO FORMCLOSED

#Region "GESTIONE EVENTO SELECTEDINDEXCHANGED COMBOBOX"
    ''' <summary>
    ''' Gestione visualizzazione Filtri a Script.txt
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub NtsComboBox_SelectedIndexChanged(sender As Object, e As EventArgs)

        ' Wired only to the cmb combos, by CreaNtsCombo. The sender's name minus its first three
        ' characters gives the suffix its sibling controls share: for a combo named "cmbX", the
        ' siblings are "cmbAX", "txtAX", "dtAX" and "btn2X".
        Try
            Dim sName As String = CType(sender, SytaVan.NTSComboBox).Name
            Dim sNameObjA As String = "cmbA" & sName.Substring(3)
            Dim sNameObjAText As String = "txtA" & sName.Substring(3)
            Dim sNameObjADate As String = "dtA" & sName.Substring(3)

            ' For the operator "da" (compared in lower case), the second-value controls are shown
            ' on the combo's row. cmbA goes to x 400; dtA takes x 505 if it exists, otherwise txtA
            ' does. btn2 moves to x 591 but keeps its own Y.
            If Not CType(sender, SytaVan.NTSComboBox).SelectedValue Is Nothing AndAlso CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text.ToLower = "da" Then
                If Me.pnTop.Controls(sNameObjA) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjA).Visible = True
                    Me.pnTop.Controls(sNameObjA).Location = New Point(400, Me.pnTop.Controls(sName).Location.Y)
                End If
                If Me.pnTop.Controls(sNameObjADate) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjADate).Visible = True
                    Me.pnTop.Controls(sNameObjADate).Location = New Point(505, Me.pnTop.Controls(sName).Location.Y)
                ElseIf Me.pnTop.Controls(sNameObjAText) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjAText).Visible = True
                    Me.pnTop.Controls(sNameObjAText).Location = New Point(505, Me.pnTop.Controls(sName).Location.Y)
                End If
                If Me.pnTop.Controls("btn2" & sName.Substring(3)) IsNot Nothing Then
                    Me.pnTop.Controls("btn2" & sName.Substring(3)).Visible = True
                    Me.pnTop.Controls("btn2" & sName.Substring(3)).Location = New Point(591, Me.pnTop.Controls("btn2" & sName.Substring(3)).Location.Y)
                End If
            End If

            ' Any operator other than "da" hides every second-value control, so a value left there
            ' is not read: GetFiltriImpostati only takes txtA and dtA while visible.
            If Not CType(sender, SytaVan.NTSComboBox).SelectedValue Is Nothing AndAlso CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text.ToLower <> "da" Then
                If Me.pnTop.Controls(sNameObjA) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjA).Visible = False
                End If
                If Me.pnTop.Controls(sNameObjAText) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjAText).Visible = False
                End If
                If Me.pnTop.Controls(sNameObjADate) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjADate).Visible = False
                End If
                If Me.pnTop.Controls("btn2" & sName.Substring(3)) IsNot Nothing Then
                    Me.pnTop.Controls("btn2" & sName.Substring(3)).Visible = False
                End If
            End If

            ' Any non-blank operator on a field that has a dt box (only date fields get one) shows
            ' the date box at x 275 and hides the text box. This matches GetFiltriImpostati, which
            ' reads date fields only from dt and dtA.
            If Not CType(sender, SytaVan.NTSComboBox).SelectedValue Is Nothing AndAlso CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text.ToLower <> "" Then
                Dim sNameTextDate As String = "dt" & sName.Substring(3)
                If Me.pnTop.Controls(sNameTextDate) IsNot Nothing Then
                    Me.pnTop.Controls(sNameTextDate).Visible = True
                    Me.pnTop.Controls(sNameTextDate).Location = New Point(275, Me.pnTop.Controls(sName).Location.Y)
                    Dim sNameTextStr As String = "txt" & sName.Substring(3)
                    If Me.pnTop.Controls(sNameTextStr) IsNot Nothing Then
                        Me.pnTop.Controls(sNameTextStr).Visible = False
                    End If

                End If

            End If

            ' A blank operator clears and shows the plain text box, and clears and hides txtA and
            ' both date boxes. GetFiltriImpostati skips any field whose combo text is blank, so
            ' this row then adds no filter.
            If Not CType(sender, SytaVan.NTSComboBox).SelectedValue Is Nothing AndAlso CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text.ToLower = "" Then
                Dim sNameText As String = "txt" & sName.Substring(3)
                If Me.pnTop.Controls(sNameText) IsNot Nothing Then
                    Me.pnTop.Controls(sNameText).Text = ""
                    Me.pnTop.Controls(sNameText).Visible = True
                End If
                If Me.pnTop.Controls(sNameObjAText) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjAText).Text = ""
                    Me.pnTop.Controls(sNameObjAText).Visible = False
                End If
                Dim sNameTextDate As String = "dt" & sName.Substring(3)
                If Me.pnTop.Controls(sNameTextDate) IsNot Nothing Then
                    Me.pnTop.Controls(sNameTextDate).Visible = False
                End If
                If Me.pnTop.Controls(sNameObjADate) IsNot Nothing Then
                    Me.pnTop.Controls(sNameObjADate).Visible = False
                End If
            End If

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

        End Try

    End Sub
#End Region 'GESTIONE EVENTO SELECTEDINDEXCHANGED COMBOBOX

#Region "GESTIONE CHECKEDCHANGED FILTRO REVISIONI AUTOMATICHE"
    ''' <summary>
    ''' Every change of this box runs a new search at once. ResetCampiFiltro detaches this handler
    ''' while it resets the box, so a reset does not search.
    ''' </summary>
    Public Sub ckFiltroRevisioniAutomatiche_CheckedChanged(sender As Object, e As EventArgs) Handles ckFiltroRevisioniAutomatiche.CheckedChanged

        Try
            AggiornaRicerca()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

        End Try
    End Sub
#End Region 'GESTIONE CHECKEDCHANGED FILTRO REVISIONI AUTOMATICHE

#Region "GESTIONE CHECKEDCHANGED FILTRO FILE FIRMATI"
    ''' <summary>
    ''' Signed and unsigned are kept exclusive. The other box is cleared with its handler detached,
    ''' so only this handler's search runs. For example, checking "signed" while "unsigned" is on
    ''' turns "unsigned" off and runs one search with FirmaDigitale = "S".
    ''' </summary>
    Public Sub ckFiltroFileFirmati_CheckedChanged(sender As Object, e As EventArgs) Handles ckFiltroFileFirmati.CheckedChanged

        Try
            RemoveHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged
            ckFiltroFileNonFirmati.Checked = False
            AddHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged

            AggiornaRicerca()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

        End Try
    End Sub
#End Region 'GESTIONE CHECKEDCHANGED FILTRO FILE FIRMATI

#Region "GESTIONE CHECKEDCHANGED FILTRO FILE NON FIRMATI"
    ''' <summary>
    ''' Mirror of the signed handler: clears the signed box without its handler firing, then runs
    ''' one search.
    ''' </summary>
    Public Sub ckFiltroFileNonFirmati_CheckedChanged(sender As Object, e As EventArgs) Handles ckFiltroFileNonFirmati.CheckedChanged

        Try
            RemoveHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged
            ckFiltroFileFirmati.Checked = False
            AddHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged

            AggiornaRicerca()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

        End Try
    End Sub
#End Region 'GESTIONE EVENTO CHECKEDCHANGED FILTRO FILE NON FIRMATI

#Region "GESTIONE MOUSEDOUBLECLICK"
    ''' <summary>
    ''' A double click acts exactly like the select button, so it closes the form only when a row is
    ''' current.
    ''' </summary>
    Public Overridable Sub grdDocumenti_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdDocumenti.MouseDoubleClick
        Try
            'SEMULA IL CLICK DEL BOTTONE SELEZIONE E CHIUDE LA FINESTRA
            cmdSeleziona_Click(Me, Nothing)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region 'GESTIONE MOUSEDOUBLECLICK

#Region "GESTIONE EVENTO CLICK PULSANTI"
    ''' <summary>
    ''' Does nothing without a current row. ctlPar5 is set before the "idcampo" text is converted.
    ''' If that text is not a valid number (for example empty), Convert.ToDecimal throws and the
    ''' form stays open, but ctlPar5 is already written.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Dim strIDCampo As String

        Try
            'CONTROLLA LA CORRETTEZZA DELLA RIGA SELEZIONATA
            If Not grdvDocumenti.NTSGetCurrentDataRow() Is Nothing Then
                oCallParams.ctlPar5 = lstFiltriImpostati
                ' The column name "idcampo" works because CreaNtsGridColums lower-cases column
                ' names and replaces their spaces. For example, a source column "IdCampo" becomes
                ' "idcampo".
                strIDCampo = Me.grdvDocumenti.GetFocusedRowCellDisplayText("idcampo")
                oCallParams.dPar5 = Convert.ToDecimal(strIDCampo)
                Me.Close()
            End If

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
#End Region 'GESTIONE EVENTO CLICK PULSANTI

#Region "GESTIONE EVENTO CLICK PULSANTI TOOLBAR"
    ''' <summary>
    ''' Searches with the panel's current state. Filters typed since the last search only take
    ''' effect here or through one of the check boxes.
    ''' </summary>
    Public Overridable Sub tlbAggiornaFiltro_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEseguiFiltro.ItemClick
        Try
            'CHIAMA LA FUNZIONE PER ESEGUIRE LA RICERCA
            AggiornaRicerca()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' ResetFiltri clears the field rows, the record box and the three check boxes, then a fresh
    ''' search runs. lstFiltriBase still applies.
    ''' </summary>
    Public Overridable Sub tlbAnnullaFiltro_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaFiltro.ItemClick
        Try
            'RESETTA I FILTRI ESISTENTI
            ResetFiltri()

            AggiornaRicerca()
        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Clearing both values tells the caller no row was chosen. Nothing assigned to the Decimal
    ''' dPar5 leaves it at 0.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            oCallParams.ctlPar5 = Nothing
            oCallParams.dPar5 = Nothing
            'CHIUDE LA FINESTRA
            Me.Close()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region 'GESTIONE EVENTO CLICK PULSANTI TOOLBAR

#Region "METODI"
    ''' <summary>
    ''' Crea i controlli di filtro per i campi visibili
    ''' </summary>
    ''' <param name="lstCampi"></param>
    ''' <remarks></remarks>
    Public Overridable Sub VisualizzaFiltri(ByVal lstCampi As List(Of GestoreFramework.ValoriCorpoDocumento), ByVal iIDCategoria As Integer)
        ' Builds the panel row by row. Only fields with NascondiAdUtente False and Visibile True
        ' get a label, combos, text boxes and, for type "D", date boxes, and only those advance
        ' iDistanzaY. Each Crea method skips a control whose name already exists, so a second call
        ' reuses existing controls while the Y position keeps growing.
        Try
            Me.lstValoriCorpoDocumento = lstCampi
            lstElencoCampi = New List(Of String)
            If lstCampi.Count > 0 Then
                For Each v As GestoreFramework.ValoriCorpoDocumento In lstCampi
                    If v.CorpoCat.NascondiAdUtente = False Then
                        If v.CorpoCat.Visibile Then
                            ' Nome and Descrizione are trimmed and bracketed. For example, Nome
                            ' "Cliente " and Descrizione "Ragione sociale" give "[Cliente] as
                            ' [Ragione sociale]".
                            lstElencoCampi.Add("[" + v.CorpoCat.Nome.Trim() + "]" + " as " + "[" + v.CorpoCat.Descrizione.Trim() + "]")
                            CreaNtsLabel(v)
                            CreaNtsCombo(v)
                            CreaNtsTextBoxStr(v)
                            CreaNtsTextBoxData(v)
                            iDistanzaY += iDistanzaYFactor

                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Resetta i filtri impostati
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ResetFiltri()
        ' The new empty list makes SetFiltriImpostati write nothing, because its outer loop has no
        ' items. The clearing itself is done by ResetCampi, and lstFiltriImpostati stays empty
        ' until the next search.
        Try
            Me.lstFiltriImpostati = New List(Of ClsFiltroGenerico)
            SetFiltriImpostati(Me.lstFiltriImpostati)
            ResetCampi()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' Acquisisce i filtri impostati
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SetFiltriImpostati(ByVal lstFiltriImpostati As List(Of ClsFiltroGenerico))

        ' Writes each filter into the row of the first visible field whose Nome equals NomeFiltro;
        ' the Exit For stops at that first match. A filter with no matching visible field is
        ' ignored. When two filters name the same field, the later one overwrites the earlier.
        Try
            Dim strNomeFiltro As String
            For Each filtro As ClsFiltroGenerico In lstFiltriImpostati
                For Each v As GestoreFramework.ValoriCorpoDocumento In lstValoriCorpoDocumento
                    If v.CorpoCat.NascondiAdUtente = False Then
                        If filtro.NomeFiltro = v.CorpoCat.Nome Then
                            If v.CorpoCat.Visibile Then
                                strNomeFiltro = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
                                Dim cmb As New SytaVan.NTSComboBox
                                cmb.Name = strNomeFiltro
                                If Not Me.pnTop.Controls(cmb.Name) Is Nothing Then
                                    cmb = Me.pnTop.Controls(cmb.Name)
                                    ' An "IN" operator (trimmed, any case) is shown as the blank
                                    ' choice. Any other operator is used as the combo value.
                                    If filtro.Operatore.Trim.ToUpper = "IN" Then cmb.SelectedValue = "" _
                                        Else cmb.SelectedValue = filtro.Operatore
                                End If
                                strNomeFiltro = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
                                Dim txtStr As New SytaVan.NTSTextBoxStr
                                txtStr.Name = strNomeFiltro
                                If Not Me.pnTop.Controls(txtStr.Name) Is Nothing Then
                                    txtStr = Me.pnTop.Controls(txtStr.Name)
                                    ' The "%" signs are removed for display. For example, a Valore
                                    ' of "%abc%" shows as "abc".
                                    txtStr.Text = filtro.Valore.Replace("%", "")

                                    strNomeFiltro = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
                                    Dim txtStrA As New SytaVan.NTSTextBoxStr
                                    txtStrA.Name = strNomeFiltro
                                    If Not Me.pnTop.Controls(txtStrA.Name) Is Nothing Then
                                        txtStrA = Me.pnTop.Controls(txtStrA.Name)
                                        If filtro.Valore2 IsNot Nothing Then txtStrA.Text = filtro.Valore2.Replace("%", "")
                                    End If
                                End If
                                ' A date field is read back from its date boxes, so its values go there too.
                                strNomeFiltro = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                                If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                    Me.pnTop.Controls(strNomeFiltro).Text = filtro.Valore
                                    strNomeFiltro = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                                    If filtro.Valore2 IsNot Nothing AndAlso Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then Me.pnTop.Controls(strNomeFiltro).Text = filtro.Valore2
                                End If
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
    ''' <summary>
    ''' Recupera i filtri impostati nella form
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub GetFiltriImpostati()

        ' The list is rebuilt from the controls at every call. Because the Catch is inside, an
        ' error leaves whatever filters were collected up to that point.
        lstFiltriImpostati = New List(Of ClsFiltroGenerico)
        Dim strNomeFiltro As String

        Try
            For Each v As GestoreFramework.ValoriCorpoDocumento In lstValoriCorpoDocumento
                If v.CorpoCat.NascondiAdUtente = False Then
                    If v.CorpoCat.Visibile Then
                        strNomeFiltro = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
                        Dim cmb As New SytaVan.NTSComboBox
                        cmb.Name = strNomeFiltro
                        If Not Me.pnTop.Controls(cmb.Name) Is Nothing Then
                            cmb = Me.pnTop.Controls(cmb.Name)
                            ' A blank operator means no filter for this field, whatever its value
                            ' boxes hold.
                            If Not cmb.Text.Trim = String.Empty Then
                                Dim filtro As New ClsFiltroGenerico
                                filtro.NomeFiltro = v.CorpoCat.Nome
                                filtro.Operatore = cmb.Text.Trim
                                ' The filter type comes from the field's type letter. Date fields
                                ' ("D") take the branch below.
                                filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera(v.CorpoCat.Tipo)
                                If Not v.CorpoCat.Tipo = "D" Then
                                    strNomeFiltro = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
                                    Dim txtStr As New SytaVan.NTSTextBoxStr
                                    txtStr.Name = strNomeFiltro
                                    If Not Me.pnTop.Controls(txtStr.Name) Is Nothing Then
                                        txtStr = Me.pnTop.Controls(txtStr.Name)
                                        ' txt is compared untrimmed, so text of only blanks still
                                        ' becomes Valore. txtA counts only when visible and
                                        ' non-blank after trimming.
                                        If Not txtStr.Text = String.Empty Then filtro.Valore = txtStr.Text
                                        strNomeFiltro = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
                                        Dim txtStrA As New SytaVan.NTSTextBoxStr
                                        txtStrA.Name = strNomeFiltro
                                        If Not Me.pnTop.Controls(txtStrA.Name) Is Nothing Then
                                            txtStrA = Me.pnTop.Controls(txtStrA.Name)
                                            If txtStrA.Visible And Not txtStrA.Text.Trim = String.Empty Then filtro.Valore2 = txtStrA.Text
                                        End If
                                        ' A filter is added only if at least one of its two values
                                        ' is set. For example, "=" with both boxes empty adds
                                        ' nothing.
                                        If Not filtro.Valore Is Nothing Or Not filtro.Valore2 Is Nothing Then lstFiltriImpostati.Add(filtro)
                                    End If
                                Else
                                    strNomeFiltro = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                                    Dim txtStr As New SytaVan.NTSTextBoxData
                                    txtStr.Name = strNomeFiltro
                                    If Not Me.pnTop.Controls(txtStr.Name) Is Nothing Then
                                        txtStr = Me.pnTop.Controls(txtStr.Name)
                                        ' For a date field the value comes from the dt box,
                                        ' trimmed for the test. Its plain text box is not read.
                                        If Not txtStr.Text.Trim = String.Empty Then filtro.Valore = txtStr.Text
                                    End If
                                    strNomeFiltro = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                                    Dim txtStr2 As New SytaVan.NTSTextBoxData
                                    txtStr2.Name = strNomeFiltro
                                    If Not Me.pnTop.Controls(txtStr2.Name) Is Nothing Then
                                        txtStr2 = Me.pnTop.Controls(txtStr2.Name)
                                        ' As for txtA, the upper bound counts only while dtA is
                                        ' visible, which is only while the operator is "da".
                                        If txtStr2.Visible And Not txtStr2.Text.Trim = String.Empty Then filtro.Valore2 = txtStr2.Text
                                    End If
                                    ' The same rule as for text fields: a filter is added only
                                    ' when it has a lower or upper date.
                                    If Not filtro.Valore Is Nothing Or Not filtro.Valore2 Is Nothing Then lstFiltriImpostati.Add(filtro)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            'Se la check sulle revisioni automatiche è spuntata, rimuovo eventuali filtri sull'ultima revisione
            If ckFiltroRevisioniAutomatiche.CheckState = CheckState.Checked Then
                ' With automatic revisions checked, any user filter on the "Ultima Revisione" field
                ' is dropped here, and revisions are instead handled by the flag passed to
                ' oCleVibf.AggiornaRicerca.
                lstFiltriImpostati.RemoveAll(Function(c As ClsFiltroGenerico) c.NomeFiltro = "Ultima Revisione")
            End If

            'Rimuovo eventuali filtri sulla firma digitale
            lstFiltriImpostati.RemoveAll(Function(c As ClsFiltroGenerico) c.NomeFiltro = "FirmaDigitale")

            'Se altre check sulle firme sono spuntate, li imposto come nuovi filtri
            If ckFiltroFileFirmati.CheckState = CheckState.Checked Then
                ' Signature filters come only from these two check boxes, since any FirmaDigitale
                ' filter from the fields was removed above. Their handlers clear each other, so
                ' normally only one of the two blocks adds a filter. The same flags are also
                ' passed separately to oCleVibf.AggiornaRicerca.
                Dim FiltroSignature As New ClsFiltroGenerico
                With FiltroSignature
                    .NomeFiltro = "FirmaDigitale"
                    .Operatore = "="
                    .Valore = "S"
                    .Tipo = Utility.Tipo.GetTipoGenericByLettera("A")
                End With
                lstFiltriImpostati.Add(FiltroSignature)
            End If

            If ckFiltroFileNonFirmati.CheckState = CheckState.Checked Then
                Dim FiltroSignature As New ClsFiltroGenerico
                With FiltroSignature
                    .NomeFiltro = "FirmaDigitale"
                    .Operatore = "="
                    .Valore = "N"
                    .Tipo = Utility.Tipo.GetTipoGenericByLettera("A")
                End With
                lstFiltriImpostati.Add(FiltroSignature)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Resetta i controlli della form
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ResetCampi()
        ' Restores each visible field's row to its default state. The combo list is reloaded and
        ' the default operator set by type: "A" gets "contiene", "D" gets the blank value, and any
        ' other type gets "=". The second-value controls are hidden, the text boxes are cleared
        ' and everything is enabled again. The check boxes and record box are reset last, through
        ' ResetCampiFiltro.
        Dim strNomeFiltro As String
        Try
            If Not lstValoriCorpoDocumento Is Nothing Then
                For Each v As GestoreFramework.ValoriCorpoDocumento In lstValoriCorpoDocumento
                    If v.CorpoCat.NascondiAdUtente = False Then
                        If v.CorpoCat.Visibile Then
                            strNomeFiltro = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
                            If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                Dim cmb As SytaVan.NTSComboBox = Me.pnTop.Controls(strNomeFiltro)
                                ' Reassigning the DataSource rebuilds the list. Unlike in
                                ' CreaNtsCombo, the SelectedIndexChanged handler stays attached
                                ' while the default operator is set.
                                cmb.DataSource = Me.CaricaCombo(v.CorpoCat.Tipo)
                                cmb.ValueMember = "cod"
                                cmb.DisplayMember = "val"
                                If v.CorpoCat.Tipo.Trim.ToUpper = "A" Then cmb.SelectedValue = "contiene" _
                                    Else If v.CorpoCat.Tipo.Trim.ToUpper = "D" Then cmb.SelectedValue = "" _
                                    Else cmb.SelectedValue = "="
                                cmb.Enabled = True
                            End If
                            strNomeFiltro = oCleVibf.GetNomeFiltro("cmbA", v.CorpoCat)
                            If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                Me.pnTop.Controls(strNomeFiltro).Visible = False
                                Me.pnTop.Controls(strNomeFiltro).Enabled = True
                            End If
                            strNomeFiltro = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
                            If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                Me.pnTop.Controls(strNomeFiltro).Text = ""
                                Me.pnTop.Controls(strNomeFiltro).Enabled = True
                            End If
                            strNomeFiltro = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
                            If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                Me.pnTop.Controls(strNomeFiltro).Text = ""
                                Me.pnTop.Controls(strNomeFiltro).Visible = False
                                Me.pnTop.Controls(strNomeFiltro).Enabled = True
                            End If
                            ' Only date fields have dt and dtA boxes, and both are hidden again
                            ' here.
                            If v.CorpoCat.Tipo.Trim.ToUpper = "D" Then
                                strNomeFiltro = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                                If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                    Me.pnTop.Controls(strNomeFiltro).Visible = False
                                    Me.pnTop.Controls(strNomeFiltro).Enabled = True
                                End If
                                strNomeFiltro = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                                If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                    Me.pnTop.Controls(strNomeFiltro).Visible = False
                                    Me.pnTop.Controls(strNomeFiltro).Enabled = True
                                End If
                            End If
                            strNomeFiltro = oCleVibf.GetNomeFiltro("btn", v.CorpoCat)
                            If Not Me.pnTop.Controls(strNomeFiltro) Is Nothing Then
                                Me.pnTop.Controls(strNomeFiltro).Enabled = True
                            End If

                        End If

                    End If

                Next
            End If

            'RESETTA I FILTRI GENERALI (CHECK, CMB E TEXT)
            ResetCampiFiltro()

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
    ''' <summary>
    ''' Resetta i filtri della form
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ResetCampiFiltro()
        ' All three check handlers are detached before the boxes are unchecked. Otherwise each box
        ' that was checked would start its own search; with two checked, a reset would run two
        ' searches.
        Try
            RemoveHandler ckFiltroRevisioniAutomatiche.CheckedChanged, AddressOf ckFiltroRevisioniAutomatiche_CheckedChanged
            RemoveHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged
            RemoveHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged

            ' The count label goes back to " di 0" until the next search sets the real total.
            lbNumMassDoc.Text = String.Format(" di {0}", 0)
            Me.edFiltroRecordVisualizzati.Text = Me.oCleVibf.GetTopGriglia().ToString
            Me.ckFiltroRevisioniAutomatiche.CheckState = CheckState.Unchecked
            Me.ckFiltroFileFirmati.CheckState = CheckState.Unchecked
            Me.ckFiltroFileNonFirmati.CheckState = CheckState.Unchecked
            AddHandler ckFiltroRevisioniAutomatiche.CheckedChanged, AddressOf ckFiltroRevisioniAutomatiche_CheckedChanged
            AddHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged
            AddHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
    ''' <summary>
    ''' Esegue la ricerca dei documenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub AggiornaRicerca()

        ' Runs the whole search: read the panel, run the entity search, reshape the columns, bind,
        ' and show the count.
        Cursor = Cursors.WaitCursor
        Dim curDT As DataTable = Nothing

        Try
            'ESEGUE LA RICERCA DEI RECORD
            Me.dcDocumenti.DataSource = Nothing

            ' GetFiltriImpostati has its own Catch, so an error while reading the panel does not
            ' stop the search. It still runs with whatever filters were read.
            GetFiltriImpostati()
            Dim iControl As Integer = 0
            ' TryParse leaves iControl at 0 when the record box holds no valid Int32. For example,
            ' "" or "abc" passes 0 to the search.
            Int32.TryParse(Me.edFiltroRecordVisualizzati.Text, iControl)
            ' curDT is filled by the entity call. The three check flags go both as separate
            ' arguments and, for the signature boxes, as FirmaDigitale filters inside
            ' lstFiltriImpostati.
            oCleVibf.AggiornaRicerca(iIDCategoriaCorrente, lstFiltriImpostati, lstFiltriBase, lstElencoCampi, ckFiltroRevisioniAutomatiche.Checked, ckFiltroFileFirmati.Checked, ckFiltroFileNonFirmati.Checked, iControl, curDT)
            ' The table's columns are renamed and the grid columns rebuilt before binding, so the
            ' grid columns and the table share the lowered names.
            Me.dcDocumenti.DataSource = CreaNtsGridColums(curDT)
            grdDocumenti.DataSource = Me.dcDocumenti
            ' iFiltroNumeroRecordTrovati is read only after the search.
            lbNumMassDoc.Text = String.Format(" di {0}", oCleVibf.iFiltroNumeroRecordTrovati)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' The cursor is reset in Finally, so it comes back even when the search fails.
            Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>
    ''' Carica se il filtro prevede una combo
    ''' </summary>
    ''' <param name="strTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CaricaCombo(ByVal strTipo As String) As DataTable
        ' Returns the operator list for a field type letter, or Nothing if the entity call fails.
        ' Callers bind it with ValueMember "cod" and DisplayMember "val", so the table needs those
        ' two columns.
        Dim dt As DataTable = Nothing
        Try
            dt = oCleVibf.CaricaComboFiltri(strTipo)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Carica se il filtro prevede una combo (contenitore filtro a)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CaricaComboA() As DataTable
        ' Returns the list for the cmbA combos. It does not depend on the field type, and it is
        ' Nothing on error.
        Dim dt As DataTable = Nothing
        Try
            dt = oCleVibf.CaricaComboFiltriA()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Crea dinamicamente le label di iperfiling per l'utente
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub CreaNtsLabel(ByVal v As GestoreFramework.ValoriCorpoDocumento)
        ' Adds the label at x 12 on the current row, only if no control with that name exists. Its
        ' text is the field description followed by ":".
        Dim strNomeObj As String
        Dim iLunghezza As Integer
        Try
            strNomeObj = oCleVibf.GetNomeFiltro("lbl", v.CorpoCat)
            iLunghezza = oCleVibf.GetLunghezzaLabel(v.CorpoCat.Descrizione, 0)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim lbl As New NTSLabel
                lbl.Parent = Me.pnTop
                ' The font is copied from the design-time label NtsLabel1, so dynamic labels match
                ' the fixed ones.
                lbl.Font = Me.NtsLabel1.Font
                lbl.AutoSize = True
                lbl.Text = v.CorpoCat.Descrizione & ":"
                lbl.Name = strNomeObj
                lbl.Location = New Point(12, iDistanzaY)
                lbl.Width = iLunghezza
                Me.pnTop.Controls.Add(lbl)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Crea dinamicamente le combo di iperfiling per l'utente
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub CreaNtsCombo(ByVal v As GestoreFramework.ValoriCorpoDocumento)
        ' Creates the operator combo at x 170 and the hidden second combo at x 400, each only if
        ' missing. Both are 100 wide and take their font from the record box.
        Dim strNomeObj As String
        Try
            strNomeObj = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim cmb As New SytaVan.NTSComboBox
                cmb.Parent = Me.pnTop
                cmb.Font = Me.edFiltroRecordVisualizzati.Font
                cmb.AutoSize = True
                cmb.Location = New Point(170, iDistanzaY)
                cmb.Width = 100
                cmb.Name = strNomeObj
                cmb.NTSSetParam(strNomeObj)
                cmb.DataSource = Me.CaricaCombo(v.CorpoCat.Tipo)
                cmb.ValueMember = "cod"
                cmb.DisplayMember = "val"

                ' The handler is detached while the default operator is set, so building a row
                ' does not run the visibility logic. It is attached once the default is in place.
                RemoveHandler cmb.SelectedIndexChanged, AddressOf NtsComboBox_SelectedIndexChanged
                If v.CorpoCat.Tipo.Trim.ToUpper = "A" Then cmb.SelectedValue = "contiene" _
                    Else If v.CorpoCat.Tipo.Trim.ToUpper = "D" Then cmb.SelectedValue = "" _
                    Else cmb.SelectedValue = "="
                AddHandler cmb.SelectedIndexChanged, AddressOf NtsComboBox_SelectedIndexChanged
                Me.pnTop.Controls.Add(cmb)
            End If
            ' cmbA gets no SelectedIndexChanged handler. It starts hidden, and only the "da"
            ' branch of the cmb handler shows it.
            strNomeObj = oCleVibf.GetNomeFiltro("cmbA", v.CorpoCat)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim cmbA As New SytaVan.NTSComboBox
                cmbA.Parent = Me.pnTop
                cmbA.Font = Me.edFiltroRecordVisualizzati.Font
                cmbA.AutoSize = True
                cmbA.Location = New Point(400, iDistanzaY)
                cmbA.Width = 100
                cmbA.Name = strNomeObj
                cmbA.NTSSetParam(strNomeObj)
                cmbA.DataSource = Me.CaricaComboA()
                cmbA.ValueMember = "cod"
                cmbA.DisplayMember = "val"
                cmbA.Visible = False
                Me.pnTop.Controls.Add(cmbA)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Crea dinamicamente i pulsanti di iperfiling per l'utente man mano che crea le combo
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub CreaNtsButton(ByVal v As GestoreFramework.ValoriCorpoDocumento)
        ' The "..." button sits at x 350 and btn2 at x 591, both 23 by 23. They are placed 2
        ' pixels above the row's Y to line up with the taller text boxes. Each button's Tag holds
        ' the field's ValoriCorpoDocumento.
        Dim strNomeObj As String

        Try
            strNomeObj = oCleVibf.GetNomeFiltro("btn", v.CorpoCat)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim btn As New SytaVan.NTSButton
                btn.Parent = Me.pnTop
                btn.Font = Me.cmdSeleziona.Font
                btn.AutoSize = True
                btn.Location = New Point(350, iDistanzaY - 2)
                btn.Size = New Size(23, 23)
                btn.Name = strNomeObj
                btn.Text = "..."
                btn.Tag = v
                Me.pnTop.Controls.Add(btn)
            End If

            ' btn2 starts hidden. The "da" branch of the combo handler shows it, and any other
            ' operator hides it.
            strNomeObj = oCleVibf.GetNomeFiltro("btn2", v.CorpoCat)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim btn2 As New SytaVan.NTSButton
                btn2.Parent = Me.pnTop
                btn2.Font = Me.cmdSeleziona.Font
                btn2.AutoSize = True
                btn2.Location = New Point(591, iDistanzaY - 2)
                btn2.Size = New Size(23, 23)
                btn2.Name = strNomeObj
                btn2.Text = "..."
                btn2.Tag = v
                btn2.Visible = False
                Me.pnTop.Controls.Add(btn2)
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Crea i TextBoxStr
    ''' </summary>
    ''' <param name="v"></param>
    ''' <remarks></remarks>
    Public Overridable Sub CreaNtsTextBoxStr(ByVal v As GestoreFramework.ValoriCorpoDocumento)
        ' Creates the value box at x 275 (visible) and the second-value box at x 505 (hidden),
        ' each only if missing. Disabled text is drawn black so values stay readable when
        ' disabled.
        Dim strNomeObj As String
        Try
            strNomeObj = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim txtStr As New SytaVan.NTSTextBoxStr
                txtStr.NTSDbField = ""
                txtStr.NTSForzaVisZoom = False
                txtStr.NTSOldValue = ""
                txtStr.Properties.Appearance.Options.UseTextOptions = True
                txtStr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
                txtStr.Properties.AppearanceDisabled.Options.UseForeColor = True
                txtStr.Properties.AutoHeight = False
                txtStr.Font = Me.edFiltroRecordVisualizzati.Font
                txtStr.AutoSize = True
                txtStr.Location = New Point(275, iDistanzaY)
                txtStr.Parent = Me.pnTop
                txtStr.Name = strNomeObj
                txtStr.NTSSetParam(Me.oMenu, strNomeObj, 300, True)
                Me.pnTop.Controls.Add(txtStr)
            End If
            strNomeObj = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
            If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                Dim txtStrA As New SytaVan.NTSTextBoxStr
                txtStrA.NTSDbField = ""
                txtStrA.NTSForzaVisZoom = False
                txtStrA.NTSOldValue = ""
                txtStrA.Properties.Appearance.Options.UseTextOptions = True
                txtStrA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
                txtStrA.Properties.AppearanceDisabled.Options.UseForeColor = True
                txtStrA.Properties.AutoHeight = False
                txtStrA.Font = Me.edFiltroRecordVisualizzati.Font
                txtStrA.AutoSize = True
                txtStrA.Location = New Point(505, iDistanzaY)
                txtStrA.Parent = Me.pnTop
                txtStrA.Name = strNomeObj
                txtStrA.Visible = False
                txtStrA.NTSSetParam(Me.oMenu, strNomeObj, 300, True)
                Me.pnTop.Controls.Add(txtStrA)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Crea i TextBoxData
    ''' </summary>
    ''' <param name="v"></param>
    ''' <remarks></remarks>
    Public Overridable Sub CreaNtsTextBoxData(ByVal v As GestoreFramework.ValoriCorpoDocumento)
        ' Only type "D" fields get date boxes. Both start hidden: the combo handler shows dt for
        ' any non-blank operator and dtA only for "da". The type test sits outside the Try, so an
        ' error there reaches VisualizzaFiltri's Catch.
        Dim strNomeObj As String
        If v.CorpoCat.Tipo.Trim.ToUpper = "D" Then
            Try
                strNomeObj = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                    Dim txtData As New SytaVan.NTSTextBoxData
                    txtData.Visible = False
                    txtData.AutoSize = True
                    txtData.Font = Me.edFiltroRecordVisualizzati.Font
                    txtData.Location = New Point(275, iDistanzaY)
                    txtData.Parent = Me.pnTop
                    txtData.Name = strNomeObj
                    txtData.NTSSetParam(Me.oMenu, strNomeObj, True)
                    Me.pnTop.Controls.Add(txtData)
                End If
                strNomeObj = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                If Me.pnTop.Controls(strNomeObj) Is Nothing Then
                    Dim txtDataA As New SytaVan.NTSTextBoxData
                    txtDataA.Visible = False
                    txtDataA.AutoSize = True
                    txtDataA.Font = Me.edFiltroRecordVisualizzati.Font
                    txtDataA.Location = New Point(505, iDistanzaY)
                    txtDataA.Parent = Me.pnTop
                    txtDataA.Name = strNomeObj
                    txtDataA.NTSSetParam(Me.oMenu, strNomeObj, True)
                    Me.pnTop.Controls.Add(txtDataA)
                End If
            Catch ex As Exception
                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Crea le colonne della griglia eliminando gli spazi e mettendo i caratteri in minuscolo
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    Public Overridable Function CreaNtsGridColums(ByVal dt As DataTable) As DataTable
        ' Renames the columns of the given table in place and rebuilds every grid column from it.
        ' On Nothing it returns Nothing and leaves the existing grid columns untouched.
        Dim curDT As DataTable = Nothing
        Try
            If Not dt Is Nothing Then
                curDT = dt
                grdvDocumenti.Columns.Clear()
                For j As Integer = 0 To curDT.Columns.Count - 1
                    Dim grdColumn As New NTSGridColumn
                    Dim strType As String = curDT.Columns.Item(j).DataType.ToString
                    Dim lungMax As Integer = curDT.Columns.Item(j).ColumnName.Length
                    Dim strOriginal As String = curDT.Columns.Item(j).ColumnName
                    ' Spaces become underscores and letters become lower case. For example, "Data
                    ' Documento" becomes "data_documento", while the caption keeps "Data
                    ' Documento".
                    Dim sName As String = strOriginal.Replace(" ", "_").ToLower
                    curDT.Columns.Item(j).ColumnName = sName
                    Me.grdvDocumenti.Columns.AddRange(New GridColumn() {grdColumn})
                    grdColumn.Visible = True
                    grdColumn.Enabled = False
                    grdColumn.Name = sName
                    grdColumn.Caption = strOriginal
                    ' The grid setup follows the column's data type. Int32 becomes a 9-digit
                    ' numeric column and DateTime a date column. A String column's length is the
                    ' length of its original name: for example, "Cliente" gives 7. Any other type
                    ' becomes a string of length 50.
                    Select Case strType
                        Case "System.Int32"
                            grdColumn.NTSSetParamNUM(oMenu, grdColumn.Caption, "0", 9)
                        Case "System.String"
                            grdColumn.NTSSetParamSTR(oMenu, grdColumn.Caption, lungMax)
                        Case "System.DateTime"
                            grdColumn.NTSSetParamDATA(oMenu, grdColumn.Caption, True)
                        Case Else
                            grdColumn.NTSSetParamSTR(oMenu, grdColumn.Caption, 50)
                    End Select
                Next
                ' The rows are marked unchanged once the columns are renamed.
                curDT.AcceptChanges()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return curDT
    End Function
#End Region

End Class
