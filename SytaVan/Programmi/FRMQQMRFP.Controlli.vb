Partial Public Class FRMQQMRFP
    Inherits SytaVan.FRM__CHIL

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Hand edits in this designer region may be overwritten when the form is changed in the
    ''' designer. WithEvents lets methods of this class attach to these controls with a Handles
    ''' clause. Assigning another control to one of these fields moves those handlers from the old
    ''' instance to the new one.
    ''' </summary>
    Public WithEvents tlbFornRiga As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' The tlb fields from here through tlbNuovo and tlbPrimo to tlbUltimo are all bar button items
    ''' rather than bars.
    ''' </summary>
    Public WithEvents tlbFornRdo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbInsforn As SytaVan.NTSBarButtonItem
    Public WithEvents tlbScollega As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImpostaStp As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecAggiorna As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' Although tlbMain shares the tlb prefix with the buttons around it, it is typed as a bar,
    ''' like NtsBar1 and NtsBar2.
    ''' </summary>
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' NtsBarManager1 is the form's only bar manager field.
    ''' </summary>
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents NtsBar2 As SytaVan.NTSBar
    Public WithEvents NtsBar1 As SytaVan.NTSBar
    Public WithEvents pnModelliReg As SytaVan.NTSPanel
    ''' <summary>
    ''' tsGriglie is the tab control field. tabIva and tabContropartite are its neighbouring tab
    ''' page fields, each followed by a panel field.
    ''' </summary>
    Public WithEvents tsGriglie As SytaVan.NTSTabControl
    Public WithEvents tabIva As SytaVan.NTSTabPage
    Public WithEvents NtsPanel1 As SytaVan.NTSPanel
    Public WithEvents tabContropartite As SytaVan.NTSTabPage
    Public WithEvents pnContropartite As SytaVan.NTSPanel
    ''' <summary>
    ''' The form has two grid fields, grIva and grLista, and each is declared right before a grid
    ''' view field.
    ''' </summary>
    Public WithEvents grIva As SytaVan.NTSGrid
    Public WithEvents grvIva As SytaVan.NTSGridView
    Public WithEvents tlbCancellaRiga As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' hh_progr, tb_codmodello and tb_descrmodello are the grid column fields.
    ''' </summary>
    Public WithEvents hh_progr As SytaVan.NTSGridColumn
    Public WithEvents pnTestata As SytaVan.NTSPanel
    Public WithEvents lbTipoDoc As SytaVan.NTSLabel
    Public WithEvents edtb_descrmodello As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' The model code and causale boxes use the numeric text box type, while the description,
    ''' operator and list search boxes use the string type.
    ''' </summary>
    Public WithEvents edtb_codmodello As SytaVan.NTSTextBoxNum
    Public WithEvents lbVa_conto As SytaVan.NTSLabel
    Public WithEvents lbtb_causale As SytaVan.NTSLabel
    Public WithEvents edtb_causale As SytaVan.NTSTextBoxNum
    Public WithEvents NtsLabel2 As SytaVan.NTSLabel
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents edtb_operat As SytaVan.NTSTextBoxStr
    Public WithEvents NtsLabel3 As SytaVan.NTSLabel
    Public WithEvents fmLista As SytaVan.NTSGroupBox
    Public WithEvents grLista As SytaVan.NTSGrid
    Public WithEvents grvLista As SytaVan.NTSGridView
    Public WithEvents tb_codmodello As SytaVan.NTSGridColumn
    Public WithEvents tb_descrmodello As SytaVan.NTSGridColumn
    Public WithEvents pnListaFind As SytaVan.NTSPanel
    ''' <summary>
    ''' Because this field and every other control field here is Public, code outside the class can
    ''' read it or assign it directly.
    ''' </summary>
    Public WithEvents edLista As SytaVan.NTSTextBoxStr
    Public WithEvents lbListaFind As SytaVan.NTSLabel
#End Region

End Class
