' Collects options for pulling invoices and notifications from Doc Easy and sending notifications
' to it, then returns the choices to the caller through a shared parameter object. Init stores the
' menu, application, company and parameter object and builds the controls. InitEntity attaches the
' entity, and the Load handler then sets up the controls, which reads that entity, so InitEntity
' must run before the form is shown. Confirm writes the flags and import mode into oPar, and Exit
' sets only the first flag.
Imports BNHHZOOM

''' --------------------------------------------------
''' -----Codice di inizializzazione form------------
''' --------------------------------------------------
Partial Public Class FRMIMPDOCEASY
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set from Param in Init; it is the only way results reach the caller, and both buttons write
    ''' into it before closing.
    ''' </summary>
    Public oPar As CLE__CLDP ' parametri per ritorno
    Public oCleFaep As CLEQQFAEP

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "",
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta

            Else
                DittaCorrente = Me.oApp.Ditta
            End If
            InitializeComponent()

            ' Set after InitializeComponent so the designed size becomes the floor and the form
            ' cannot be shrunk below it.
            MinimumSize = Size

            oPar = Param

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)
        Me.oCleFaep = oCleFaep
        ' Events the entity raises are routed to GestisciEventiEntity below.
        AddHandler Me.oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim dtb As New DataTable

        Try
            ' Setting False and then True makes CheckedChanged fire with True even if the designer
            ' already checked the box, so the panel is enabled and rbAcqNewDoc is selected.
            ckImportaFattureDocEasy.Checked = False
            ckImportaFattureDocEasy.Checked = True
            ckImportaFattureDocEasy.NTSSetParam(oMenu, "Importa fatture Doc Easy", "S", "N")
            ckLeggiNotificheDocEasy.NTSSetParam(oMenu, "Leggi notifiche da Doc Easy", "S", "N")
            ckInvioNotificheADocEasy.NTSSetParam(oMenu, "Invia notifiche a Doc Easy", "S", "N")
            rbAcqNewDoc.NTSSetParam(oMenu, "Importa i nuovi documenti", "S")
            rbAcqStartID.NTSSetParam(oMenu, "Recupero documenti non acquisiti a partire dall' ID", "S")
            rbAcqSingoloID.NTSSetParam(oMenu, "Recupero singolo documento con ID :", "S")

            ' The two ID fields take the same arguments except the fourth, 0 here and 1 below,
            ' matching the defaults "0" and "1" that the radio handlers write.
            edAcqStartID.NTSSetParam(oMenu, "Singolo ID DocEasy ", "0", 9, 0, 999999999)
            edAcqSingoloID.NTSSetParam(oMenu, "Singolo ID DocEasy ", "0", 9, 1, 999999999)

            ' These controls are hidden, but the radio handlers still set their text and enabled
            ' state.
            edAcqStartID.Visible = False
            rbAcqSingoloID.Visible = False
            edAcqSingoloID.Visible = False

            ' Needs oCleFaep already set by InitEntity; otherwise the exception goes to GestErr
            ' and the remaining setup is skipped.
            If oCleFaep.bDittaCorrentePA = False Then ckInvioNotificheADocEasy.Visible = False

        Catch ex As Exception
            Cursor = Cursors.Default
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only this event type is handled here, opening the file named in e.Message; all
            ' others go to the base class.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                Me.IS_ShowFileOnSbc(e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub FRMIMPDOCEASY_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            InitControls()

            NTSCorreggiTabIndex(Me)

            GctlSetRoules()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
        Try

            ' Cancel sets only bPar1, so the other fields of oPar keep whatever values they
            ' already held.
            oPar.bPar1 = False

            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Try

            oPar.bPar1 = True
            oPar.bPar2 = ckImportaFattureDocEasy.Checked
            oPar.bPar3 = ckLeggiNotificheDocEasy.Checked
            oPar.bPar4 = ckInvioNotificheADocEasy.Checked

            ' Maps the selected option to a mode string; if the box is checked but no option is
            ' selected, strPar1 is left unchanged.
            If ckImportaFattureDocEasy.Checked Then
                If rbAcqNewDoc.Checked = True Then
                    oPar.strPar1 = "STANDARD"
                ElseIf rbAcqStartID.Checked = True Then
                    oPar.strPar1 = "START_ID"
                ElseIf rbAcqSingoloID.Checked = True Then
                    oPar.strPar1 = "SINGOLO_ID"
                End If
            Else
                oPar.strPar1 = ""
            End If

            oPar.strPar2 = "0"
            ' Empty unless single-ID mode is selected, because the other handlers clear this
            ' field; selecting that mode without editing it gives "1".
            oPar.strPar3 = edAcqSingoloID.Text

            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#Region "GetFrameWork Rules "

    Private Sub ckImportaFattureDocEasy_CheckedChanged(sender As Object, e As EventArgs) Handles ckImportaFattureDocEasy.CheckedChanged
        ' Unchecking clears every option and ID field, so Confirm then sends strPar1 as an empty
        ' string.
        If ckImportaFattureDocEasy.Checked Then
            pnImportType.Enabled = True
            rbAcqNewDoc.Checked = True
        Else
            pnImportType.Enabled = False
            rbAcqNewDoc.Checked = False
            rbAcqStartID.Checked = False
            edAcqStartID.Text = ""
            edAcqStartID.Enabled = False
            rbAcqSingoloID.Checked = False
            edAcqSingoloID.Text = ""
            edAcqSingoloID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each option handler acts only when its button becomes checked, and ignores the uncheck event
    ''' that fires at the same time.
    ''' </summary>
    Private Sub rbAcqNewDoc_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqNewDoc.CheckedChanged
        If rbAcqNewDoc.Checked Then
            edAcqStartID.Text = ""
            edAcqStartID.Enabled = False
            edAcqSingoloID.Text = ""
            edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqStartID_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqStartID.CheckedChanged
        If rbAcqStartID.Checked Then
            ' Enables its own ID field with a default and clears and disables the other field.
            edAcqStartID.Enabled = True
            edAcqStartID.Text = "0"
            edAcqSingoloID.Text = ""
            edAcqSingoloID.Enabled = False
        End If
    End Sub

    Private Sub rbAcqSingoloID_CheckedChanged(sender As Object, e As EventArgs) Handles rbAcqSingoloID.CheckedChanged
        If rbAcqSingoloID.Checked Then
            edAcqSingoloID.Enabled = True
            edAcqSingoloID.Text = "1"
            edAcqStartID.Text = ""
            edAcqStartID.Enabled = False
        End If
    End Sub


#End Region

End Class
