' Dialog that asks for an accounting causal code and a registration date and returns them to the
' caller through the shared parameter object oPar. Init must run before the form loads, because it
' stores the menu, application and oPar that InitControls and the buttons use. On load,
' InitControls sets up both fields, then tab order and roles are applied. Confirming writes bPar1,
' dPar1 and ctlPar1 into oPar, and exiting writes only bPar1.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__LNG
Partial Public Class FRMAPRIPRIMANOTA
    Inherits FRM__CHIL

    Public Sub New()
        MyBase.New()
    End Sub

    Public oCallParams As CLE__CLDP
    Public oPar As CLE__CLDP
    Public oCleFaep As CLEQQFAEP

    ''' <summary>
    ''' Returns False if any step throws, since Init is only set to True after every step has run.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App

            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            Call InitializeComponent()
            ' Locks the designer size as the smallest size the user can resize the form to.
            MinimumSize = Size

            oPar = Param

            Init = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Sub InitEntity(ByRef oCleFaep As CLEQQFAEP)
        Me.oCleFaep = oCleFaep
        AddHandler oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub
    Public Overridable Sub InitControls()
        Dim dt As New DataTable

        Try
            Me.edCausaleRegistrazione.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230022940338150, "Codice causale contabile"), 86)
            Me.edDataRegistrazione.NTSSetParam(oMenu, "Data registrazione", False)
            ' Defaults the date field to today so confirming without editing it still returns a
            ' date.
            Me.edDataRegistrazione.Text = Date.Today.ToShortDateString


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only the file-opening event is handled here; every other event type goes to the base
            ' class handler.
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
    Public Overridable Sub FRMDATERANGE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            Call NTSCorreggiTabIndex(Me)
            Call GctlSetRoules()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' A False bPar1 tells the caller the dialog was left without confirming.
            oPar.bPar1 = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' A causal code that converts to 0 is rejected and the form stays open, so the caller
            ' only sees bPar1 True with a non-zero dPar1.
            If NTSCInt(edCausaleRegistrazione.Text) <> 0 Then
                oPar.bPar1 = True
                oPar.dPar1 = NTSCInt(edCausaleRegistrazione.Text)
                oPar.ctlPar1 = edDataRegistrazione.TextData
                Me.Close()
            Else
                oApp.MsgBoxInfo("Inserire un codice valido nella causale registrazione")
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
End Class
