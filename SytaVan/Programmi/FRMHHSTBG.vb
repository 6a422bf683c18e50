''' <summary>
''' Prints a number of generic barcodes chosen by the user, through a business entity created at run
''' time. Init must run before the form loads: it stores the menu, application and company, builds
''' the controls, creates the entity from the BNHHSTBG/BEHHSTBG libraries, hooks its remote events
''' and initializes it, returning False on any failure. On load the form sets up controls and rules,
''' initializes the business file and checks the database and DLL versions, closing itself if either
''' step fails. Confirm asks the user, then passes the entered count to the entity's print method.
''' Exit notifies the business file before closing the form.
''' </summary>
Public Class FRMHHSTBG

#Region "Generali, Init, Load"
    '-------------------- GENERALI -------------------- 
    Public oCallParams As CLE__CLDP    'Oggetto parametri passati dal chiamante
    ''' <summary>
    ''' Set only in Init; every handler after Init uses it, so the form cannot load without a
    ''' successful Init.
    ''' </summary>
    Public oClehhStbg As CLEHHSTBG

    '-------------------- INIT             -------------------- 
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                Optional ByVal Ditta As String = "", _
                Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim sErrore As String

        Me.oMenu = Menu
        Me.oApp = oMenu.App
        Me.oCallParams = Param
        ' The default empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        '------------------ Chiamata Metodo InitializeComponent() di VS -------------
        Call Me.InitializeComponent()

        'Setta il minimum size uguale alle size della Form
        Me.MinimumSize = Me.Size

        '------------------- Creazione Business Entity -------------------
        sErrore = ""
        Dim oTmp As Object = Nothing
        ' Creates the entity into oTmp; on failure sErrore holds the reason shown to the user, and
        ' Init returns False before any handler is attached.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
         "BNHHSTBG", "BEHHSTBG", _
         oTmp, sErrore, False, "", "") Then
            oApp.MsgBoxErr("ERRORE in fase di creazione Entity:" & vbCrLf & _
            "|" & sErrore & "|")
            Init = False
            Exit Function
        End If
        oClehhStbg = CType(oTmp, CLEHHSTBG)
        ' The handler is attached before the entity's Init, so events raised during its
        ' initialization, such as MSG_INIT, already reach this form.
        AddHandler oClehhStbg.RemoteEvent, AddressOf GestisciEventiEntity

        '---------------------- inizializzazione entita -------------------------
        If Not oClehhStbg.Init(oApp, _
                               oScript, _
                               oMenu.oCleComm, _
                               "*", False, _
                               "", "") Then
            Init = False
            Exit Function
        End If
        ' Gives the business file a back-reference to this form, set only once the entity has
        ' initialized.
        oClehhStbg.ocleBusF.FormChiamante = Me
        Init = True
    End Function

    '-------------------- INIT CONTROLLI -------------------- 
    Public Overridable Sub InitControls()
        Dim tb As New DataTable
        Try
            ' Errors while setting the cursor or toolbar images are swallowed, so the count field
            ' and script setup still run.
            Try
                '----------- INIZIO GESTIONE WAIT CURSOR ----------- 
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                tlbGuida.GlyphPath = Me.oApp.ChildImageDir & "\Help.png"
                tlbEsci.GlyphPath = Me.oApp.ChildImageDir & "\Exit.png"
            Catch ex As Exception

            End Try

            edNumBarcodeDaStampare.NTSSetParam(oMenu, "Numero barcode da stampare", "0", 4, 1, 9999)

            '------------------ SCRIPT : Inizio Init Controlli ------------------
            Call NTSScriptExec("InitControls", Me, Nothing)

            '----------- FINE GESTIONE WAIT CURSOR ----------- 
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '-------------------- MANAGES EVENTI ENTITY -------------------- 
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' MSG_INIT is shown as an error, hhntsp_apri_file_sbc opens the file named in the
            ' message, and every other event type goes to the base class.
            Select Case e.TipoEvento
                Case "MSG_INIT"
                    oApp.MsgBoxErr(e.Message)

                Case "hhntsp_apri_file_sbc"
                    Me.IS_ShowFileOnSbc(e.Message)

                Case Else
                    Call MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------- LOAD Form -------------------- 
    Public Overridable Sub FRMHHSTBG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '----------- INIZIO GESTIONE WAIT CURSOR ----------- 
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '----------- INIT CONTROLLI E DBSTRUCTURE ----------- 
            Call InitControls()
            Call NTSCorreggiTabIndex(Me)


            Call GctlSetRoules()

            ' A failed business file or version check closes the form; Exit Sub still passes
            ' through Finally, so the cursor is reset.
            If Not oClehhStbg.Init_BusinessFile() Then
                Me.Close()
                Exit Sub
            End If
            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            '----------- FINE GESTIONE WAIT CURSOR ----------- 
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim nMajor As Integer = 0
        Dim nMinor As Integer = 0
        Dim sNomeAssembly As String = GetType(FRMHHSTBG).Assembly.GetName().Name
        ' The running assembly's own name and version are what the DLL check compares against.
        Dim sVersioneAssemblyRichiesta As String = GetType(FRMHHSTBG).Assembly.GetName().Version.ToString
        Dim sMessaggioErrore As String = ""

        ' The database update runs before the version check; both counters start at 0 and their
        ' values afterwards are not used here.
        Call oClehhStbg.AggiornaDatabaseBusiness(nMajor, nMinor)

        Dim bErrore As Boolean
        ' Loading fails only when the check returns True and also sets bErrore; a True result with
        ' bErrore False, or a False result, lets the form open.
        If oClehhStbg.VerificaVersioneDll(sNomeAssembly, sVersioneAssemblyRichiesta, sMessaggioErrore, bErrore) AndAlso bErrore Then
            Return False
        End If
        Return True
    End Function
#End Region '------------- GENERALI, INIT, LOAD -------------


#Region "Gestione Toolbar & Bottoni. Main funz."
    'Comandi implementati:
    '--- Comando GUIDA ---
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help opens by simulating the F1 key.
        SendKeys.Send("{F1}")
    End Sub
    '--- Comando ESCI ---
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Call Esci()
    End Sub
    '-------------------- ESCI -------------------- 
    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Call Esci()
    End Sub
    Public Overridable Sub Esci()
        Try
            ' If the business file throws while closing, GestError reports it and Me.Close is
            ' skipped, so the form stays open.
            oClehhStbg.ocleBusF.ChiusuraForm()
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try
            ' Answering No exits inside the Try, so Finally still restores the cursor and nothing
            ' is printed.
            If oApp.MsgBoxInfoYesNo_DefYes("Confermi la stampa di " & edNumBarcodeDaStampare.Text & " barcode?") = DialogResult.No Then
                Exit Sub
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The field text is converted with NTSCInt, so "25" asks the entity for 25 barcodes;
            ' the completion message appears only if this call returns without throwing.
            Call oClehhStbg.StampaBarcodeGenerico(NTSCInt(edNumBarcodeDaStampare.Text))
            oApp.MsgBoxInfo("Elaborazione terminata")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region '------------------- GESTIONE TOOLBAR & BOTTONI -------------

End Class
