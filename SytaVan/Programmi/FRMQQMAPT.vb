' Declares the controls and data holders of a child form derived from FRM__CHIL: tab pages and
' panels, four grids each paired with a grid view and its columns, a toolbar button, a CLEQQMAPT
' object, a call-parameter object, a DataSet and nine BindingSource fields. The grid, view, column
' and tab fields are WithEvents, so handlers elsewhere in the class can attach to them with
' Handles clauses. Only the BindingSources and the toolbar button are instantiated here; every
' other field stays Nothing until assigned.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class FRMQQMAPT
    Inherits SytaVan.FRM__CHIL

    Public WithEvents tbpCausaliPag As NTSTabPage
    Public WithEvents tbpCondizioniPag As NTSTabPage
    Public WithEvents tbpTipiCassa As NTSTabPage
    Public WithEvents tbpTipiRitenuta As NTSTabPage
    Public WithEvents NtsPanel3 As NTSPanel
    Public WithEvents NtsPanel4 As NTSPanel
    Public WithEvents NtsPanel5 As NTSPanel
    Public WithEvents NtsPanel6 As NTSPanel
    Public WithEvents tbpTipiDocumento As NTSTabPage
    Public WithEvents NtsPanel7 As NTSPanel
    Public WithEvents grdCausPag As SytaVan.NTSGrid
    Public WithEvents grvCausPag As SytaVan.NTSGridView
    Public WithEvents codice_causpag As SytaVan.NTSGridColumn
    Public WithEvents causalepagamento As SytaVan.NTSGridColumn
    Public WithEvents grdCondPag As SytaVan.NTSGrid
    Public WithEvents grvCondPag As SytaVan.NTSGridView
    Public WithEvents codice_condpag As SytaVan.NTSGridColumn
    Public WithEvents condizionepagamento As SytaVan.NTSGridColumn
    Public WithEvents grdTipCass As SytaVan.NTSGrid
    Public WithEvents grvTipCass As SytaVan.NTSGridView
    Public WithEvents codice_tipcass As SytaVan.NTSGridColumn
    Public WithEvents tipocassa As SytaVan.NTSGridColumn
    Public WithEvents grdTipRit As SytaVan.NTSGrid
    Public WithEvents grvTipRit As SytaVan.NTSGridView
    Public WithEvents codice_tiprit As SytaVan.NTSGridColumn

#Region "Dichiarazione oggetti"
    Public oCleMapt As CLEQQMAPT
    Public oCallParams As CLE__CLDP
#End Region
#Region "Dichiarazione Dataset "
    ''' <summary>
    ''' Not created here, so any code reading it must run after it has been assigned.
    ''' </summary>
    Public dsMapt As DataSet
#End Region
#Region "Binding Source"
    ''' <summary>
    ''' Created together with the form instance while dsMapt is still Nothing, so each starts with
    ''' no DataSource until one is assigned.
    ''' </summary>
    Public dcMapt_ModPag As New BindingSource
    Public dcMapt_TipPag As New BindingSource
    Public dcMapt_CodIva As New BindingSource
    Public dcMapt_CausPag As New BindingSource
    Public dcMapt_CondPag As New BindingSource
    Public dcMapt_TipCass As New BindingSource
    Public dcMapt_TipRit As New BindingSource
    Public dcMapt_TipDoc As New BindingSource
    Public dcMapt_CarSpec As New BindingSource

#End Region

    ''' <summary>
    ''' Released in Dispose, where the Nothing check lets disposal proceed even if it was never
    ''' assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Public WithEvents tlbFE As New SytaVan.NTSBarButtonItem

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Owned components are released only on an explicit dispose (disposing True), not on the
        ' finalizer path.
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases, after the owned components have been released.
        MyBase.Dispose(disposing)

    End Sub

End Class
