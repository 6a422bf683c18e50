' Builds a form whose fields hold the grid columns, toolbar commands, assignment controls and
' web-browser preview, and whose Init prepares it for use. Init stores the menu, application and
' call parameters, picks the company (the passed value, or the application's own when empty),
' builds the controls, then creates the entity by name, subscribes to its events and initialises
' it. It returns False if creation or initialisation fails, or if, with no call parameters, the
' electronic invoicing module is not enabled.
Imports SytaVan.CLN__STD

Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns


Imports Newtonsoft.Json
Imports SytaVan.CLN__STD.JsonResponse_Viewer_Grid
Partial Public Class FRMQQFAEP
    Inherits SytaVan.FRM__CHIL

    Public WithEvents xx_regauto As SytaVan.NTSGridColumn
    Public WithEvents xx_registrabile As SytaVan.NTSGridColumn
    Public WithEvents xx_descmodcont As SytaVan.NTSGridColumn

    Public WithEvents tlbSelezionaTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDeselezionaTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbEstraiAllegatiSelezione As SytaVan.NTSBarMenuItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents gbAssegnazioni As SytaVan.NTSGroupBox
    Public WithEvents ckModelloContabile As SytaVan.NTSCheckBox
    Public WithEvents ckOperatoreAssegnato As SytaVan.NTSCheckBox
    Public WithEvents cmdApplica As SytaVan.NTSButton
    Public WithEvents ckStatoContabile As SytaVan.NTSCheckBox
    Public WithEvents cmbStatoContabile As SytaVan.NTSComboBox
    Public WithEvents cmbTipoAnteprima As SytaVan.NTSComboBox
    Public WithEvents cmbOperatore As SytaVan.NTSComboBox
    Public WithEvents lbDescrModello As SytaVan.NTSLabel
    Public WithEvents ed_ModelloContabileDef As SytaVan.NTSTextBoxNum
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents cmbFiltroStatoContabile As SytaVan.NTSComboBox
    Public WithEvents wbDoc As System.Windows.Forms.WebBrowser
    Public WithEvents pnSplitDoc As System.Windows.Forms.SplitContainer
    Public WithEvents lbAnteprima As SytaVan.NTSLabel
    Public WithEvents tlbRegistraFattureSelezionate As SytaVan.NTSBarMenuItem

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If
        Me.GctlTipoDoc = ""

        InitializeComponent()
        ' Runs after InitializeComponent so the designer size exists; the form then cannot shrink
        ' below its laid-out size.
        Me.MinimumSize = Me.Size

        Dim strErr As String = ""
        Dim oTmp As Object = Nothing
        ' On failure the error text is shown between pipe characters and Init stops before any
        ' entity exists.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQFAEP", "BEQQFAEP", oTmp, strErr, False, "", "") = False Then
            MsgBox("ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|", MsgBoxStyle.Critical)
            Return False
        End If
        oCleFaep = CType(oTmp, CLEQQFAEP)
        ' The handler is attached before oCleFaep.Init, so events raised during initialisation
        ' already reach GestisciEventiEntity.
        AddHandler oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity
        If oCleFaep.Init(oApp, oScript, oMenu.oCleComm, NOME_TAB, False, "", "") = False Then
            ' A message appears only when no business file was loaded; other Init failures return
            ' False without one.
            If oCleFaep.ocleBusf Is Nothing Then
                MsgBox("BusinessFile non trovato, non è possibile aprire la console", MsgBoxStyle.Exclamation)
            End If
            Return False
        End If

        ' Gives the business file a reference to this form.
        oCleFaep.ocleBusf.FormChiamante = Me

        ' The module check applies only when the form is opened without call parameters.
        If oCallParams Is Nothing AndAlso Not oCleFaep.ocleBusf.IsModuloFatturazioneElettronicaAbilitato Then
            MsgBox("Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True
    End Function

End Class
