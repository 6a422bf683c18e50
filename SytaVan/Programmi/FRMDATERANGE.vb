' Shows a dialog that asks for a date range and three options, and exchanges them with the caller
' through one shared CLE__CLDP parameter object. The caller runs Init first, which builds the
' controls and stores the parameter object. It must then run InitEntity before the form loads,
' because Load calls InitControls, and that reads the attached entity. When the form closes, bPar1
' tells the caller whether the other returned values are valid.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Security.Cryptography

Partial Class FRMDATERANGE
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oPar As CLE__CLDP
    '-----------------------------------------------------------------------------------------------------
    Public oCleFaep As CLEQQFAEP
    '-----------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            ' An empty Ditta falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()

            ' This runs after InitializeComponent, so the designed size becomes the smallest size
            ' the window can be resized to.
            Me.MinimumSize = Me.Size

            'Assegna parametri di chiamata ..nel caso alla maschera figlio
            oPar = Param

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' If no entity is attached before Load, InitControls raises a null-reference error, which its
    ''' handler passes to GestErr.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)

        Me.oCleFaep = oCleFaep
        AddHandler oCleFaep.RemoteEvent, New NTSEventHandler(AddressOf Me.GestisciEventiEntity)

    End Sub
    Public Overridable Sub InitControls()
        Dim DStato As New DataTable

        Try
            edDaData.NTSSetParam(oMenu, "Da data", False)
            edAData.NTSSetParam(oMenu, "A data", False)
            ckImportaFatture.NTSSetParam(oMenu, "Importa fatture", "S", "N")
            ckInvioNotificheASdi.NTSSetParam(oMenu, "Invia notifiche a sdi", "S", "N")
            ckLeggiNotifiche.NTSSetParam(oMenu, "Leggi notifiche", "S", "N")

            'Attivo download esiti se ditta abilitata fatture PA
            If Not oCleFaep.bDittaCorrentePA Then
                ' For companies without PA invoicing, both notification options are cleared and
                ' hidden, so confirming always returns False in bPar3 and bPar4.
                ckInvioNotificheASdi.Checked = False
                ckLeggiNotifiche.Checked = False
                ckLeggiNotifiche.Visible = False
                ckInvioNotificheASdi.Visible = False
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try

    End Sub
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try

            ' The open-file event shows the file named in e.Message, and any other event type goes
            ' to the base handler.
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#Region "Eventi form"

    Public Overridable Sub FRMDATERANGE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Inizializza i controlli inserendo anche righe solo al caricamento iniziale
            InitControls()

            'Inizializza i controlli
            NTSCorreggiTabIndex(Me)
            GctlSetRoules()

            ' The range is prefilled from strPar1 and strPar2, the same fields that confirming
            ' overwrites, so these fields carry the initial range in and the chosen range back.
            edDaData.Text = oPar.strPar1
            edAData.Text = oPar.strPar2


        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            ' Cancelling leaves strPar1, strPar2 and the other flags as they were, so the caller
            ' must check bPar1 before using them.
            oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' bPar1 = True signals confirmation, and bPar2 to bPar4 carry import invoices, read
            ' notifications and send notifications.
            oPar.bPar1 = True
            oPar.strPar1 = NTSCStr(edDaData.Text)
            oPar.strPar2 = NTSCStr(edAData.Text)
            oPar.bPar2 = ckImportaFatture.Checked
            oPar.bPar3 = ckLeggiNotifiche.Checked
            oPar.bPar4 = ckInvioNotificheASdi.Checked
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region


End Class
