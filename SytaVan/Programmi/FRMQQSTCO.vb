' Maintains, in an editable grid, the rows of the HHNTSPJ_FE_StatoContabile table: each row has an
' id, a description, an invoice-registrable flag, a display order and a background colour. Init
' must run first, because it builds the designer controls and creates the CLEQQSTCO entity that
' loads and persists the data. The Load handler then fills dsStco through that entity and binds
' the grid to it through dcStco. Salva is the single save path. Closing the form, leaving an
' edited row, printing and exiting all call it first, and each stops when it returns False.
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Public Class FRMQQSTCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Fixed module values exposed read-only by the properties below; nothing in this class changes
    ''' them.
    ''' </summary>
    Private Moduli_P As Integer = 4
    Private ModuliExt_P As Integer = 4128
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Me.Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return Me.ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return Me.ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return Me.ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return Me.ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return Me.ModuliPtnExt_P
        End Get
    End Property

    Public oCleStco As CLEQQSTCO
    Public oCallParams As CLE__CLDP
    Public dsStco As System.Data.DataSet
    Public dcStco As New BindingSource

    ''' <summary>
    ''' Must be called before the form is shown, because the constructor is empty and
    ''' InitializeComponent only runs here. An empty Ditta falls back to the application's current
    ''' company. Returns False if the entity cannot be created or its own Init fails, leaving
    ''' oCleStco unusable.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Me.oMenu = Menu
        Me.oApp = Me.oMenu.App
        Me.oCallParams = Param
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        Me.InitializeComponent()
        ' The designer size becomes the floor, so the form can grow but never shrink below its
        ' layout.
        Me.MinimumSize = Me.Size

        Dim Errore As String = ""
        Dim o As Object = Nothing
        If Not NTSIstanziaDll(Me.oApp.ServerDir, Me.oApp.NetDir, "BNQQSTCO", "BEQQSTCO", o, Errore, False, "", "") Then
            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 128173197397045107, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & Errore & "|"))
            Init = False
            Exit Function
        Else
            Me.oCleStco = o
            ' The handler is attached before the entity's Init, so events raised during
            ' initialisation already reach the form.
            AddHandler Me.oCleStco.RemoteEvent, AddressOf GestisciEventiEntity
            If Not Me.oCleStco.Init(Me.oApp, Me.oScript, Me.oMenu.oCleComm, "", False, "", "") Then
                Init = False
                Exit Function
            End If
        End If
        Init = True

    End Function

    Public Overridable Sub InitControls()

        '' Inizio blocco di controllo della gestione dei controlli ''

        '' Inizializzazione dei controlli e dei menu
        InitControlsBeginEndInit(Me, False)
        ' Glyph loading sits in its own Try so that a missing image file does not skip the grid
        ' and field setup that follows.
        Dim e1 As Exception
        Try
            Try
                Me.tlbNuovo.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\new.png")
                Me.tlbSalva.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\save.png")
                Me.tlbCancella.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\delete.png")
                Me.tlbRipristina.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\restore.png")
                Me.tlbZoom.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\zoom.png")
                Me.tlbStrumenti.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\options.png")
                Me.tlbStampa.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\print.png")
                Me.tlbStampaVideo.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\prnscreen.png")
                Me.tlbGuida.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\help.png")
                Me.tlbEsci.Glyph = Image.FromFile(Me.oApp.ChildImageDir & "\exit.png")
            Catch e1
            End Try
            Me.tlbMain.NTSSetToolTip()

            Me.grvStatiContabili.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128230023368564516, "Griglia Stati Contabili"))

            ' Numeric fields take a format, a width and a min/max range: ids run 0–9999 and
            ' display order 0–999999. The colour range of ±999999999 covers every Win32 colour
            ' value, 0 to 16777215.
            Me.tb_idstatocontabile.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128230023368720689, "Id Stato Contabile"), "#,##0", 4, 0, 9999)
            Me.tb_descrizione.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128230023368876862, "Descrizione"), 40, False)
            Me.tb_fatturaregistrabile.NTSSetParamCHK(Me.oMenu, Me.oApp.Tr(Me, 131921939571868902, "Fattura Registrabile"), "S", "N")
            Me.tb_ordinevisualizzazione.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128230023369189208, "Ordine Visualizzazione"), "#,##0", 6, 0, 999999)
            Me.tb_backcolor.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128230023369189208, "Colore sfondo"), "#,##0", 10, -999999999, 999999999)
            ' Forcing the zoom on the colour column is what lets tlbZoom_ItemClick open the colour
            ' picker for it.
            Me.tb_backcolor.NTSForzaVisZoom = True

            Me.tb_descrizione.NTSSetRichiesto()
            Me.tb_fatturaregistrabile.NTSSetRichiesto()

            Me.tlbStampa.Visible = False
            Me.tlbStampaVideo.Visible = False

            ' The script hook runs last, so a customisation script can override any setting made
            ' above.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try

        '' Fine blocco di controllo della gestione dei controlli ''
        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Order matters here. Controls are configured before data exists, the entity fills dsStco, and
    ''' only then is the grid bound. If Apri fails, the form closes itself.
    ''' </summary>
    Public Overridable Sub FRMQQSTCO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.InitControls()

            If Not Me.oCleStco.Apri(Me.DittaCorrente, Me.dsStco) Then
                Me.Close()
                Exit Sub
            End If
            Me.dcStco.DataSource = Me.dsStco.Tables("HHNTSPJ_FE_StatoContabile")

            ' Marks the freshly loaded rows as unchanged, so Salva does not treat them as pending
            ' edits.
            Me.dsStco.AcceptChanges()

            Me.grStatiContabili.DataSource = Me.dcStco
            Me.GctlSetRoules()

            If Not Me.oCallParams Is Nothing Then
                ' A parameter starting with "NUOV;" jumps to the last row and sends Down to open a
                ' new row, but only if the grid allows inserts. Otherwise the text from the sixth
                ' character on is an id. For example, any five characters followed by 7 focuses
                ' the row whose tb_idstatocontabile is "7"; if no row matches, the position stays
                ' put.
                If Microsoft.VisualBasic.Left(Me.oCallParams.strParam, 5) = "NUOV;" Then
                    If Me.grvStatiContabili.NTSAllowInsert Then
                        Me.dcStco.MoveLast()
                        SendKeys.Send("{DOWN}")
                    End If
                ElseIf Mid(Me.oCallParams.strParam, 6) <> "" Then
                    Dim i As Integer
                    For i = 0 To Me.dcStco.List.Count - 1
                        If CType(Me.dcStco.Item(i), System.Data.DataRowView).Item("tb_idstatocontabile").ToString = Mid(Me.oCallParams.strParam, 6) Then
                            Me.dcStco.Position = i
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub


    Public Overridable Sub FRMQQSTCO_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing is cancelled whenever Salva returns False, including when the user cancels
            ' the save prompt.
            If Not Me.Salva Then
                e.Cancel = True
            End If
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQSTCO_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.dcStco.Dispose()
            Me.dsStco.Dispose()
        Catch
        End Try
    End Sub

    Public Overridable Sub grvStatiContabili_NTSBeforeRowUpdate(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvStatiContabili.NTSBeforeRowUpdate
        Try
            ' Blocks leaving the current row unless its changes were saved or discarded.
            If Not Me.Salva() Then
                e.Allow = False
            End If
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvStatiContabili_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvStatiContabili.NTSFocusedRowChanged
        Try
            ' The id is editable only while it is 0, that is on a new row still without an id.
            ' Once a row has an id, its key is locked.
            If NTSCInt(grvStatiContabili.GetFocusedRowCellValue(tb_idstatocontabile).ToString.Trim) <> 0 Then
                tb_idstatocontabile.Enabled = False
            Else
                tb_idstatocontabile.Enabled = True
            End If
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl pushes the value still in the active editor into the row first.
    ''' NTSSalvaRigaCorrente then decides the outcome. Yes runs the grid's field checks and then the
    ''' entity save, and either can fail. No discards the row's edits through the entity, using the
    ''' current position and filter. Cancel aborts. Any other result counts as success. If an
    ''' exception is caught, the function returns its default, False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            Me.ValidaLastControl()

            Select Case Me.grvStatiContabili.NTSSalvaRigaCorrente(Me.dcStco, Me.oCleStco.RecordIsChanged, False)
                Case Windows.Forms.DialogResult.Yes
                    If Not Me.GctlControllaOutNotEqual() Then
                        Salva = False
                        Exit Function
                    End If
                    If Not Me.oCleStco.Salva(False) Then
                        Salva = False
                        Exit Function
                    End If
                Case Windows.Forms.DialogResult.No
                    Me.oCleStco.Ripristina(Me.dcStco.Position, Me.dcStco.Filter)
                Case Windows.Forms.DialogResult.Cancel
                    Salva = False
                    Exit Function
            End Select

            Salva = True

        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Function

    Public Overridable Sub Stampa(ByVal nDestin As Int32)
        Dim cform As Object
        Dim FormTitle As String = ""
        Try
            ' ReportPEInit returns a two-dimensional array, or Nothing when there is nothing to
            ' print. Columns from index 1 each describe a report job. Row 0 holds the job number
            ' and row 2 the selection formula, which is resolved against the form before the job
            ' runs. nDestin is passed through unchanged; the toolbar uses 1 and 0.
            cform = Me.oMenu.ReportPEInit(Me.oApp.Ditta, Me, "BSQQSTCO", "Reports1", " ", 0, nDestin, "BSQQSTCO.RPT", False, "Stati Contabili", False)

            If cform Is Nothing Then Exit Sub

            Dim i As Integer
            For i = 1 To UBound(cform, 2)
                Me.oMenu.PESetSelectionFormula(NTSCInt(CType(cform, Array).GetValue(0, i)), CrpeResolveFormula(Me, CStr(CType(cform, Array).GetValue(2, i)), FormTitle))
                Me.oMenu.ReportPEVai(NTSCInt(CType(cform, Array).GetValue(0, i)))
            Next i
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            Me.grvStatiContabili.NTSNuovo("")
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            Me.Salva()

        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            ' The row is removed from the binding first, then Salva(True) writes the deletion
            ' through the entity.
            If Not Me.grvStatiContabili.NTSDeleteRigaCorrente(Me.dcStco, True, Nothing) Then
                Exit Sub
            End If
            Me.oCleStco.Salva(True)

        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The Before call may refuse the restore, for example after the user declines. The
            ' entity then reloads the row at the current position and filter, and the After call
            ' refreshes the grid.
            If Not Me.grvStatiContabili.NTSRipristinaRigaCorrenteBefore(dcStco, True) Then
                Exit Sub
            End If
            Me.oCleStco.Ripristina(Me.dcStco.Position, Me.dcStco.Filter)
            Me.grvStatiContabili.NTSRipristinaRigaCorrenteAfter()

        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim d As New CLE__CLDP()

        Dim ColorDlg As New ColorDialog()
        Try
            ' On the colour column, the picker starts from the stored Win32 value and writes the
            ' choice back in Win32 form. Win32 packs red in the low byte, so pure red is stored as
            ' 255. Every other column uses the standard zoom.
            If grvStatiContabili.FocusedColumn.Name = "tb_backcolor" Then
                ColorDlg.Color = System.Drawing.ColorTranslator.FromWin32(NTSCInt(Me.grvStatiContabili.GetFocusedValue))
                If ColorDlg.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    Me.grvStatiContabili.SetFocusedValue(System.Drawing.ColorTranslator.ToWin32(ColorDlg.Color))
                End If
                ColorDlg.Dispose()
                ColorDlg = Nothing
            Else
                Me.NTSCallStandardZoom()
            End If

        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        Finally
            If Not ColorDlg Is Nothing Then ColorDlg.Dispose()
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            Me.oMenu.ReportImposta(Me)
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            If Not Me.Salva Then
                Exit Sub
            End If

            Me.Stampa(1)
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            If Not Me.Salva Then
                Exit Sub
            End If

            Me.Stampa(0)
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sending F1 raises the form's standard help handling.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            If Not Me.Salva Then
                Exit Sub
            End If

            Me.Close()
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' A new row whose id is still 0 gets one more than the highest id in the table. With ids 1, 2
    ''' and 5, the new row gets 6.
    ''' </summary>
    Private Sub grvStatiContabili_NTSNewRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grvStatiContabili.NTSNewRow
        Dim r As System.Data.DataRow = Me.grvStatiContabili.NTSGetCurrentDataRow()
        Try
            If r Is Nothing Then
                Exit Sub
            End If
            If NTSCInt(Me.grvStatiContabili.GetFocusedRowCellValue(tb_idstatocontabile).ToString.Trim) = 0 Then
                r.Item("tb_idstatocontabile") = NTSCInt(Me.dsStco.Tables("HHNTSPJ_FE_StatoContabile").Compute("MAX(tb_idStatoContabile)", "")) + 1
            End If
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub

    Private Sub grvStatiContabili_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles grvStatiContabili.RowCellStyle
        Try

            ' The cell is painted in its own colour, with text and background the same, so it
            ' shows as a swatch. Because 0 is skipped, black (Win32 value 0) is left unstyled.
            If e.Column.Name = "tb_backcolor" AndAlso NTSCInt(e.CellValue) <> 0 Then
                e.Appearance.ForeColor = System.Drawing.ColorTranslator.FromWin32(NTSCInt(e.CellValue))
                e.Appearance.BackColor = System.Drawing.ColorTranslator.FromWin32(NTSCInt(e.CellValue))
            End If
        Catch err As Exception
            CLN__STD.GestErr(err, Me, "")
        End Try
    End Sub
End Class
