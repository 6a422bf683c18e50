' Holds the declarations for a child form derived from FRM__CHIL. It declares a dataset, five
' binding sources, flags that track editing state, toolbar buttons, grid columns and input
' controls. The Dispose override releases the designer's component container before passing
' disposal on to the base form. Instance fields are shared across the other parts of the partial
' class.
Imports BenUtil
Imports DevExpress.XtraEditors


Imports BenUtil.Documento
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLS__STD
Imports SytaVan.STRU_SECU
Imports SytaVan.CLN__STD
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient
Imports BenUtil.Vs
Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL

    ''' <summary>
    ''' These are declared without New, so they hold Nothing until they are assigned. Any code that
    ''' reads them must run after that assignment.
    ''' </summary>
    Public oCleMrfp As CLEQQMRFP
    Public oCallParams As CLE__CLDP
    Public dsMrfp As DataSet
    ''' <summary>
    ''' Each BindingSource is created together with the form, so these are never Nothing and can be
    ''' bound before any data is loaded.
    ''' </summary>
    Public dcModelli As New BindingSource
    Public dcIva As New BindingSource
    Public dcControp As New BindingSource
    Public dcFornitori As New BindingSource
    Public dcAnalitica As New BindingSource

    ''' <summary>
    ''' All state flags start as False and the position starts at zero. A new form instance
    ''' therefore begins with no pending delete, duplicate, save, new or edit state.
    ''' </summary>
    Public bDelete As Boolean = False
    Public bDuplica As Boolean = False
    Public bDaSalva As Boolean = False
    Public nLastPosition As Integer = 0
    Public bNew As Boolean = False
    Public bEdit As Boolean = False

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Component cleanup runs only on an explicit dispose, not during finalization. The Nothing
        ' check covers forms whose designer never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, after this form has released its own components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the other parts of this class attach event handlers to
    ''' these controls.
    ''' </summary>
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbTogli As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSpunta As SytaVan.NTSBarButtonItem

    ''' <summary>
    ''' These Int32 fields are fixed at initialization, and nothing in this part changes them.
    ''' </summary>
    Private Moduli_P As Int32 = 4
    Private ModuliExt_P As Int32 = 1073741823
    Private ModuliSup_P As Int32 = 0
    Private ModuliSupExt_P As Int32 = 0
    Private ModuliPtn_P As Int32 = 0
    Private ModuliPtnExt_P As Int32 = 0
    Friend WithEvents GridColumn1_495_9 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_38_10 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_677_11 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_84_12 As SytaVan.NTSGridColumn
    Friend WithEvents tlbDuplica As SytaVan.NTSBarButtonItem
    Friend WithEvents edtb_regauto As SytaVan.NTSCheckBox
    Friend WithEvents frmDatiPrinc As SytaVan.NTSGroupBox
    Friend WithEvents tabFornitori As SytaVan.NTSTabPage
    Friend WithEvents tabAnalitica As SytaVan.NTSTabPage
    Friend WithEvents pnRicerca As SytaVan.NTSPanel
    Friend WithEvents pnDati As SytaVan.NTSPanel
    Friend WithEvents NtsSplitter1 As SytaVan.NTSSplitter
    Friend WithEvents edtb_dtfinval As SytaVan.NTSTextBoxData
    Friend WithEvents edtb_dtinival As SytaVan.NTSTextBoxData
    Friend WithEvents edtb_tipocontrop As SytaVan.NTSComboBox
    Friend WithEvents GridColumn13 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn14 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn15 As SytaVan.NTSGridColumn
    Friend WithEvents pnForn As SytaVan.NTSPanel
    Friend WithEvents pnGriglie As SytaVan.NTSPanel
    Friend WithEvents NtsSplitter2 As SytaVan.NTSSplitter
    Friend WithEvents pnDatiPrinc As SytaVan.NTSPanel
    Friend WithEvents edSoloValidi As SytaVan.NTSCheckBox
    Friend WithEvents edtb_tipodocbus As SytaVan.NTSComboBox
    Friend WithEvents GridColumn19 As SytaVan.NTSGridColumn
    Friend WithEvents edtb_periodocomp As SytaVan.NTSComboBox

End Class
