' Collects the options for reading notifications and hands them back to the caller through the
' shared parameter object oPar, then closes. The caller calls Init, which builds the controls and
' stores oPar, and InitEntity, which attaches the entity and subscribes to its remote events,
' before the form loads. The Load handler then sets up the fields and fills the start date from
' the entity's day count. Both buttons close the form, and bPar1 tells the caller which was used:
' True to read, False to cancel.
Imports SytaVan.CLN__STD
Public Class FRMPARAMNOTIF
    Inherits FRM__CHIL
    ''' <summary>
    ''' Parameter object owned by the caller; the buttons write the result into it, so the caller
    ''' reads it after the form closes.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Stays Nothing until InitEntity runs; the Load handler calls into it, so skipping InitEntity
    ''' ends in the GestErr path.
    ''' </summary>
    Public oCleCofa As CLEQQCOFE = Nothing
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
            ' Taking the designed size as the minimum, after InitializeComponent has set it, stops
            ' the user shrinking the form below its layout.
            MinimumSize = Size
            oPar = Param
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
        Try
            ' A failure to set the wait cursor is swallowed so field setup still runs; Finally
            ' restores the default cursor either way.
            Try
                Me.Cursor = Cursors.WaitCursor
            Catch exCursor As Exception
            End Try
            '--------------------------------------------------------------
            ' Inizializzazione campi
            '--------------------------------------------------------------
            edDataInizioScarico.NTSSetParam(oMenu, "Data inizio scarico", False)
            ckMantieniNotifiche.NTSSetParam(oMenu, "Mantieni notifiche", "S", "N")
            ' Runs after the fields are set up, so the script hook works on configured controls.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only this event type is handled here, by showing the file named in the message;
            ' every other event goes to the base form.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Sub FRMPARAMNOTIF_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Starts at 0, since Nothing is 0 for Integer; if the entity call leaves it unchanged, the
        ' default date is today.
        Dim giorni As Integer = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            InitControls()
            oCleCofa.NumeroGiorniRecuperoEmail(giorni)
            ' Subtracts the day count from today: with 7 days the field shows the date one week
            ' earlier, in short date format.
            edDataInizioScarico.Text = Date.Today.AddDays(giorni * -1).ToShortDateString
            GctlSetRoules()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Try
            ' False tells the caller the read was cancelled; strPar1 and bPar2 are left as they
            ' were.
            oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Sub cmdLeggiNotifiche_Click(sender As Object, e As EventArgs) Handles cmdLeggiNotifiche.Click
        Try
            ' The date goes back as the field's text, not as a parsed Date, so the caller has to
            ' convert it.
            oPar.strPar1 = edDataInizioScarico.Text
            oPar.bPar2 = ckMantieniNotifiche.Checked
            ' Set last, this flag tells the caller to go ahead using strPar1 and bPar2.
            oPar.bPar1 = True
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
