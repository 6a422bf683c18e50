' Asks the user to confirm a reprocessing run and which optional data to include, returning the
' choice through the caller's shared parameter object oPar. Init stores oPar and configures the
' controls at once, and InitEntity attaches the entity and routes its remote events through
' GestisciEventiEntity. bPar5 says whether the run was confirmed, while bPar1 and bPar2 carry the
' CIG and bollo options.
Imports SytaVan.CLN__STD
Public Class FRMRIELAB
    Inherits FRM__CHIL
    Public oCallParams As CLE__CLDP
    Public oPar As CLE__CLDP
    Public oCleCofa As CLEQQCOFE
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            '------------------------------------------------------------------------------------------
            ' DESCRIZIONE - INIT DELLA MASCHERA
            '------------------------------------------------------------------------------------------
            oMenu = Menu
            oApp = oMenu.App
            ' An empty company code falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            '--------------------------------------------------------------
            ' Inizializzazione controlli sulla maschera
            '--------------------------------------------------------------
            InitializeComponent()
            MinimumSize = Size
            oPar = Param
            ' Controls are configured here rather than on Load, so they are ready as soon as Init
            ' returns True.
            InitControls()
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        oCleCofa = cleCofa
        AddHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub
    Public Sub InitControls()
        '------------------------------------------------------------------------------------------
        ' DESCRIZIONE - INIT COMPONENTI VISUALE
        '------------------------------------------------------------------------------------------
        Dim ds As New DataTable
        Try
            ' A failure to set the wait cursor is swallowed so the checkbox setup still runs.
            Try
                Me.Cursor = Cursors.WaitCursor
            Catch exCursor As Exception
            End Try
            '--------------------------------------------------------------
            ' Inizializzazione campi
            '--------------------------------------------------------------
            ckDatiBollo.NTSSetParam(oMenu, "Dati bollo", "S", "N")
            ckDatiCig.NTSSetParam(oMenu, "Dati CIG", "S", "N")
            ' The bollo option is forced on and locked before the script hook runs, so a confirm
            ' normally returns bPar2 True.
            ckDatiBollo.Checked = True
            ckDatiBollo.Enabled = False
            NTSScriptExec("InitControls", Me, Nothing)
            ' Reset in both the normal and the error branch, because there is no Finally block.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only this event type is handled locally, by showing the file named in the message;
            ' all others go to the base form.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
        ' Cancelling clears all three outputs, so the caller sees bPar5 False and neither option
        ' set.
        oPar.bPar1 = False
        oPar.bPar2 = False
        oPar.bPar5 = False
        Me.Close()
    End Sub
    Public Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try
            ' Answering No returns without touching oPar and leaves the form open for another
            ' choice.
            If oApp.MsgBoxInfoYesNo_DefYes("Confermi l'operazione?") = DialogResult.No Then
                Exit Sub
            End If
            oPar.bPar1 = ckDatiCig.Checked
            oPar.bPar2 = ckDatiBollo.Checked
            ' Set after the option flags; the caller treats it as the go-ahead to use bPar1 and
            ' bPar2.
            oPar.bPar5 = True
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
