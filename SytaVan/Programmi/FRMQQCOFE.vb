' Sets up a child form whose business entity is created at runtime, and returns False without
' opening if that creation, the entity's initialisation or its opening checks fail. Init must run
' before the form is used: it stores the menu, application and parameters, picks the company,
' builds the controls, then creates, hooks and checks the entity.
Imports SytaVan.CLN__STD

Partial Public Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL

#Region "Const e variabili"

    Public oCallParams As CLE__CLDP
    Public oCleCofe As CLEQQCOFE
    Public dsCofe As DataSet

    Public Const TESTA As String = "HHNTSPJ_FE_TestMag"

    Private components As System.ComponentModel.IContainer

#End Region

#Region "Controlli"

#End Region

#Region "Inizializzazione"

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean
        Dim bRetVal As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument falls back to the application's own company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""


        Me.InitializeComponent()
        ' Read after InitializeComponent so the designed size becomes the smallest size the window
        ' can shrink to.
        Me.MinimumSize = Me.Size

        Dim strErr As String
        Dim obj As Object

        strErr = ""

        obj = Nothing
        ' On failure strErr holds the reason, which is shown between pipe characters.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQCOFE", "BEQQCOFE", obj, strErr, False, "", "") Then
            MsgBox("ERRORE in fase di creazione Entity:" & ControlChars.CrLf & _
                    "|" & strErr & "|", MsgBoxStyle.Critical)
            bRetVal = False
            Return bRetVal
        End If

        oCleCofe = CType(obj, CLEQQCOFE)
        ' Subscribed before oCleCofe.Init, so events raised during initialisation also reach
        ' GestisciEventiEntity.
        AddHandler oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity

        If Not oCleCofe.Init(oApp, oScript, oMenu.oCleComm, TESTA, False, "", "") Then
            If oCleCofe.bBusinessFileNonTrovato Then
                MsgBox("BusinessFile non trovato, non è possibile aprire la console", MsgBoxStyle.Exclamation)
            End If
            bRetVal = False
            Return bRetVal
        End If


        Dim strValidationMsg As String

        strValidationMsg = ""
        ' The entity fills strValidationMsg with the reason when it refuses to open.
        If Not oCleCofe.VerificheAperturaMaschera(strValidationMsg) Then
            MsgBox(strValidationMsg, MsgBoxStyle.Exclamation)
            bRetVal = False
            Return bRetVal
        End If

        ' Comunico al BusinessFile quale form sta lavorando con documenti
        oCleCofe._ocleBusF.FormChiamante = Me

        bRetVal = True

        Return bRetVal

    End Function


#End Region


End Class
