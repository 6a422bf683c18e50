' Init binds the form to its menu, application, call parameters and Ditta, builds the controls,
' then creates the QQMRFP business entity by name. It subscribes to the entity's RemoteEvent
' before initializing it. The labels, grids, grid views, columns and text boxes are declared
' WithEvents so that Handles clauses can bind their events. The six Moduli properties return their
' matching _P fields read-only.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data


Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True only after the entity has been created, cast, hooked to GestisciEventiEntity
    ''' and initialized successfully. Any earlier failure returns False.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument falls back to oApp.Ditta, so DittaCorrente is set on every path.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()

        ' InitializeComponent has just applied the designed Size, so this line makes that size the
        ' smallest the user can shrink the form to. Setting it earlier would take the pre-designer
        ' size instead.
        Me.MinimumSize = Me.Size

        Dim strErrore As String = ""
        Dim objEnt As Object = Nothing
        ' NTSIstanziaDll fills objEnt and strErrore by reference. On failure the message shows
        ' strErrore between pipe characters, and Init stops before any cast or handler setup.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQMRFP", "BEQQMRFP", objEnt, strErrore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & _
                           vbCrLf & "|" & strErrore & "|"))
            Return False
        End If

        ' CType throws InvalidCastException if the created object is not a CLEQQMRFP. Declaring
        ' the result as Object keeps the call itself type-independent.
        oCleMrfp = CType(objEnt, CLEQQMRFP) 'Mi assicuro la comunicazione tra la form e le business
        ' The handler is attached before the entity's own Init runs, so any RemoteEvent raised
        ' during that initialization already reaches the form.
        AddHandler CType(oCleMrfp, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

        With oCleMrfp
            ' The entity's own strTabModelli is passed back into its Init. A False result from
            ' that call becomes the form's False result.
            If .Init(oApp, Me.NTSScript, oMenu.oCleComm, oCleMrfp.strTabModelli, False, "", "") = False Then Return False
        End With
        Return True
    End Function

#Region "Dichiarazione Variabili"

#End Region

    Public WithEvents NtsLabel4 As SytaVan.NTSLabel
    Public WithEvents NtsLabel5 As SytaVan.NTSLabel
    Public WithEvents NtsLabel6 As SytaVan.NTSLabel
    Public WithEvents grContro As SytaVan.NTSGrid
    Public WithEvents grvContro As SytaVan.NTSGridView
    Public WithEvents mi_codiva As SytaVan.NTSGridColumn
    Public WithEvents xx_desciva As SytaVan.NTSGridColumn
    Public WithEvents mi_aliqiva As SytaVan.NTSGridColumn
    Public WithEvents mi_tipacq As SytaVan.NTSGridColumn
    Public WithEvents mi_flcee As SytaVan.NTSGridColumn
    Public WithEvents mi_natura As SytaVan.NTSGridColumn
    Public WithEvents xx_natura As SytaVan.NTSGridColumn
    Public WithEvents mi_codmodello As SytaVan.NTSGridColumn
    Public WithEvents NtsLabel7 As SytaVan.NTSLabel
    Public WithEvents mc_codmodello As SytaVan.NTSGridColumn
    Public WithEvents mc_codcontocontr As SytaVan.NTSGridColumn
    Public WithEvents mc_riga As SytaVan.NTSGridColumn
    Public WithEvents mc_percentuale As SytaVan.NTSGridColumn
    Public WithEvents mc_codcena As SytaVan.NTSGridColumn
    Public WithEvents xx_descena As SytaVan.NTSGridColumn
    Public WithEvents mc_codcfam As SytaVan.NTSGridColumn
    Public WithEvents xx_descfam As SytaVan.NTSGridColumn
    Public WithEvents mc_contoana As SytaVan.NTSGridColumn
    Public WithEvents xx_contoana As SytaVan.NTSGridColumn
    Public WithEvents mc_commessa As SytaVan.NTSGridColumn
    Public WithEvents xx_commessa As SytaVan.NTSGridColumn
    Public WithEvents xx_descontrop As SytaVan.NTSGridColumn
    Public WithEvents grFornitori As SytaVan.NTSGrid
    Public WithEvents grvFornitori As SytaVan.NTSGridView
    Public WithEvents mf_codmodello As SytaVan.NTSGridColumn
    Public WithEvents mf_codconto As SytaVan.NTSGridColumn
    Public WithEvents mf_riga As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents mf_dtinival As SytaVan.NTSGridColumn
    Public WithEvents mf_dtfinval As SytaVan.NTSGridColumn
    Public WithEvents mf_default As SytaVan.NTSGridColumn
    Public WithEvents edtb_ultagg As SytaVan.NTSTextBoxStr
    Public WithEvents NtsLabel8 As SytaVan.NTSLabel
    Public WithEvents edtb_nota As SytaVan.NTSTextBoxStr
    Public WithEvents mi_riga As SytaVan.NTSGridColumn
    Public WithEvents mi_rifnormativo As SytaVan.NTSGridColumn
    Public WithEvents lbperiodocompetenza As SytaVan.NTSLabel

    ''' <summary>
    ''' Each Moduli property has no setter and simply returns the corresponding _P field.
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

End Class
