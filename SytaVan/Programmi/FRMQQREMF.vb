''' <summary>
''' Shows a log of import/export operations and runs a processing pass on a table of documents
''' handed in by the caller. Init must run before the form loads: it creates the entity from
''' BNQQREMF/BEQQREMF, wires its RemoteEvent to GestisciEventiEntity and initialises it. Load then
''' prepares the controls and binds an empty log grid. On first activation the documents in
''' oCallParams.ctlPar1 go to the entity's Elabora. The grid always views dttLogTable through the
''' dcLog BindingSource, and entity events move that source or update the progress bar.
''' </summary>
Public Class FRMQQREMF
    ''' <summary>
    ''' Created in Init; every later method calls it without checking, so Init has to succeed before
    ''' Load runs.
    ''' </summary>
    Public oCleRemf As CLEQQREMF
    ''' <summary>
    ''' Parameters from the caller: ctlPar1 is read as the documents table on first activation, and
    ''' strPar1 is written when the form closes.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Shared by both grid rebind methods and by the event handler, which moves it to the last row
    ''' when log messages arrive.
    ''' </summary>
    Public dcLog As New BindingSource

    ''' <summary>
    ''' Passed to the entity by ResetLogGrid and RefreshLogGrid, then bound to the grid through
    ''' dcLog.
    ''' </summary>
    Private dttLogTable As DataTable
    Private dttDocs As DataTable
    Private strTipoExec As String = String.Empty

    ''' <summary>
    ''' These six properties expose the private values below read-only.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    '------------------------------------------------------ M U L T I   M O D U L E S
    Private Moduli_P As Integer = 4
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    '------------------------------------------------------ M U L T I   M O D U L E S

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' A non-empty Ditta argument wins; otherwise the company comes from the application
        ' object.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta 'Usa la ditta passata in oApp.Ditta
        End If
        Me.GctlTipoDoc = ""

        InitializeComponent()

        ' Read after InitializeComponent, so the designer size becomes the floor: the window can
        ' grow but not shrink below it.
        Me.MinimumSize = Me.Size

        Dim ErrMsg As String = ""
        Dim oTmp As Object = Nothing
        Dim bResult As Boolean = False

        ' If creation fails, the error is shown, oCleRemf stays unset and Init returns False. The
        ' handler is attached before the entity's own Init, so events raised during that call
        ' already reach the form.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQREMF", "BEQQREMF", oTmp, ErrMsg) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128490899411166000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrMsg & "|"))
            bResult = False
        Else
            oCleRemf = oTmp
            AddHandler oCleRemf.RemoteEvent, AddressOf Me.GestisciEventiEntity

            If oCleRemf.Init(oApp, oScript, oMenu.oCleComm, "TABPAGA") = False Then
                bResult = False
            Else
                bResult = True
            End If
        End If

        Return bResult
    End Function

    Public Overridable Sub InitControls()
        Dim dttTmp As DataTable = Nothing

        Try
            ' Icon loading failures are swallowed so that a missing image file does not stop the
            ' rest of the setup.
            Try
                tlbEsci.Glyph = Image.FromFile(System.IO.Path.Combine(oApp.ChildImageDir, "exit.png"))
                tlbStrumenti.Glyph = Image.FromFile(System.IO.Path.Combine(oApp.ChildImageDir, "options.png"))
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            edDaData.NTSSetParam(oMenu, "Da Data")
            ' The default filter covers the whole current day, from 00.00.00 to 24.00.00. The date
            ' text is later parsed back with NTSCDate when the log is loaded.
            edDaData.Text = Date.Today.ToString("dd/MM/yyyy")
            edDaOra.NTSSetParam(oMenu, "Da Ora", 8)
            edDaOra.Text = "00.00.00"
            edAData.NTSSetParam(oMenu, "Da Data")
            edAData.Text = Date.Today.ToString("dd/MM/yyyy")
            edAOra.NTSSetParam(oMenu, "Da Ora", 8)
            edAOra.Text = "24.00.00"
            edRiferimenti.NTSSetParam(oMenu, "Riferimenti", 50, True)

            'Carica Utenti business
            oCleRemf.GetBusinessUsers(dttTmp)
            ' Shows OpDescr but yields OpNome as SelectedValue, which is the user filter passed to
            ' CaricaStoricoLog. The first user is preselected only when the table has rows.
            With cbUser
                .NTSSetParam("Utente")
                .DataSource = dttTmp
                .DisplayMember = "OpDescr"
                .ValueMember = "OpNome"
            End With
            If dttTmp.Rows.Count > 0 Then
                cbUser.SelectedIndex = 0
            End If

            'parametrizzo la griglia
            grvLog.NTSSetParam(oMenu, "Log import/export")
            ' The log grid is read-only and disabled; it only displays what the entity returns.
            grvLog.NTSAllowDelete = False
            grvLog.NTSAllowInsert = False
            grvLog.NTSAllowUpdate = False
            grvLog.Enabled = False
            lg_data.NTSSetParamDATA(oMenu, "Data")
            lg_ora.NTSSetParamSTR(oMenu, "Ora", 8)
            lg_record.NTSSetParamSTR(oMenu, "Record", 20)
            lg_utente.NTSSetParamSTR(oMenu, "Utente", 20)
            lg_operazione.NTSSetParamSTR(oMenu, "Operazione", 20)

            ' ESEGUI SCRIPT PER FARE I TUNING SULLE VARIE TABPAGE e CONTROLLI
            NTSScriptExec("InitControls", Me)

        Catch ex As Exception
            ViewOrLogError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Does nothing when the caller gave no parameters or no documents table. The cursor is
    ''' restored on both the success and error paths.
    ''' </summary>
    Private Sub FRMQQREMF_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Try
            Application.DoEvents()
            If oCallParams Is Nothing Then Exit Sub

            dttDocs = oCallParams.ctlPar1

            If dttDocs Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            oCleRemf.Elabora(dttDocs)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ViewOrLogError(ex)
        End Try
    End Sub

    Public Overridable Sub FRMQQREMF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Order matters: controls first, then rules and default values on them, then the empty
            ' log grid bound from the entity.
            InitControls()

            GctlSetRoules()

            GctlApplicaDefaultValue(False)

            If oCleRemf.Debug = True Then
            End If

            ResetLogGrid()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ViewOrLogError(ex)
        End Try

    End Sub

    Public Overridable Sub FRMQQREMF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Public Overridable Sub FRMQQREMF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Writes a fixed exit value for the caller; any error here is ignored so closing
            ' always completes.
            If oCallParams Is Nothing = False Then oCallParams.strPar1 = "Valore di uscita"
        Catch
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim i As Integer = 0

        ' Only events this form raised remotely are handled, and the base class handles them
        ' first.
        If IsMyThrowRemoteEvent() = False Then Exit Sub

        MyBase.GestisciEventiEntity(sender, e)

        Try
            If e.TipoEvento.Length < 10 Then Exit Sub

            ' TipoEvento can carry several tags separated by "|", and the first ten characters of
            ' each segment select the action. For example, "LOGMSG_INF|PROGRE_VAL" with Message
            ' "40" moves the log to its last row and then sets the bar to 40. Every progress tag
            ' reads the same e.Message.
            Dim Tipo() As String = e.TipoEvento.Split("|"c)

            For i = 0 To Tipo.Length - 1
                Select Case Tipo(i).Substring(0, 10)

                    Case "STATUSBAR:"

                    Case "LOGMSG_ERR"
                        ' The log tags only move the current position; they do not reload the
                        ' table, so only rows already in the bound table become visible.
                        dcLog.MoveLast()

                    Case "LOGMSG_WAR"
                        dcLog.MoveLast()

                    Case "LOGMSG_INF"
                        dcLog.MoveLast()

                    Case "PROGRE_VAL"
                        prgBar.EditValue = NTSCInt(e.Message)

                    Case "PROGRE_MIN"
                        prgBar.Properties.Minimum = NTSCInt(e.Message)

                    Case "PROGRE_MAX"
                        prgBar.Properties.Maximum = NTSCInt(e.Message)

                End Select

                ' Pumping messages after each segment lets the progress bar and grid repaint
                ' during long processing.
                Application.DoEvents()
            Next
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    Private Sub cmdCaricaLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaricaLog.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Dates are parsed from text while the times go through as typed text; the result is
            ' then shown by rebinding in RefreshLogGrid.
            oCleRemf.CaricaStoricoLog(NTSCDate(edDaData.Text), edDaOra.Text, NTSCDate(edAData.Text), edAOra.Text, cbUser.SelectedValue, edRiferimenti.Text, ckOttimistico.Checked)
            RefreshLogGrid()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ViewOrLogError(ex)
        End Try

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Private Sub tlbAbilitaDebug_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAbilitaDebug.CheckedChanged
        Dim bg_color As Color

        Try
            ' The sender is cast to a check item, so the entity's debug mode follows the toolbar
            ' toggle state.
            If CType(sender, DevExpress.XtraBars.BarCheckItem).Checked = True Then
                Call oCleRemf.AbilitaDebug()
                bg_color = Color.Orange
            Else
                Call oCleRemf.DisabilitaDebug()
                bg_color = Color.Transparent
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub ResetLogGrid()
        Try
            oCleRemf.ResetLogTable(dttLogTable)

            ' The grid is detached before the BindingSource gets the table and is then reattached,
            ' so it rebuilds its rows for the new data. RefreshLogGrid repeats the same sequence.
            grLog.DataSource = Nothing
            dcLog.DataSource = dttLogTable
            grLog.DataSource = dcLog
        Catch ex As Exception
            ViewOrLogError(ex)
        End Try

    End Sub

    Public Overridable Sub RefreshLogGrid()
        Try
            oCleRemf.GetLogTable(dttLogTable)

            grLog.DataSource = Nothing
            dcLog.DataSource = dttLogTable
            grLog.DataSource = dcLog
        Catch ex As Exception
            ViewOrLogError(ex)
        End Try

    End Sub

    Public Overridable Sub ViewOrLogError(ByVal ex As Exception)
        Try
            ' In batch mode errors go to the entity log with code ERR and no dialog; nothing is
            ' written if the entity was never created, and any failure while reporting is
            ' swallowed.
            If oApp.Batch Then
                If oCleRemf IsNot Nothing Then oCleRemf.PutLog("ERR", ex.Message)
            Else
                GestErr(ex, Me)
            End If
        Catch
        End Try

    End Sub

    Public Overridable Sub ViewOrLogMsg(ByVal msg As String)
        Try
            If oApp.Batch Then
                ' Batch mode writes INF to the entity log; interactive mode shows an information
                ' box.
                If oCleRemf IsNot Nothing Then oCleRemf.PutLog("INF", msg)
            Else
                oApp.MsgBoxInfo(msg)
            End If
        Catch
        End Try

    End Sub

    Public Overridable Sub ViewOrLogWarning(ByVal msg As String)
        Try
            If oApp.Batch Then
                If oCleRemf IsNot Nothing Then oCleRemf.PutLog("WAR", msg)
            Else
                ' Interactive warnings use the error box, while batch mode logs them with code
                ' WAR.
                oApp.MsgBoxErr(msg)
            End If
        Catch
        End Try

    End Sub
End Class
