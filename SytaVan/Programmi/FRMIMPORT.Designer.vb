Partial Class FRMIMPORT
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents pbFiltri As SytaVan.NTSPanel
    Public WithEvents pbPulsanti As SytaVan.NTSPanel
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents cmdDeselezionaTutto As SytaVan.NTSButton
    Public WithEvents cmdSelezionaTutto As SytaVan.NTSButton
    Public WithEvents cmdPulisciFiltri As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents edDaConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents edDaNumero As SytaVan.NTSTextBoxNum
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents edAConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents edANumero As SytaVan.NTSTextBoxNum
    Public WithEvents lbTipoDoc As SytaVan.NTSLabel
    Public WithEvents edASerie As SytaVan.NTSTextBoxStr
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents cmbTipodoc As SytaVan.NTSComboBox
    Public WithEvents edDaSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents pnRisultato As SytaVan.NTSPanel
    Public WithEvents grRisultato As SytaVan.NTSGrid
    Public WithEvents grvRisultato As SytaVan.NTSGridView
    Public WithEvents tm_selezionato As SytaVan.NTSGridColumn
    Public WithEvents tm_anno As SytaVan.NTSGridColumn
    Public WithEvents tm_serie As SytaVan.NTSGridColumn
    Public WithEvents tm_numdoc As SytaVan.NTSGridColumn
    Public WithEvents tm_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_ragsoc As SytaVan.NTSGridColumn
    Public WithEvents xx_pariva As SytaVan.NTSGridColumn
    Public WithEvents xx_codfisc As SytaVan.NTSGridColumn
    Public WithEvents tm_datdoc As SytaVan.NTSGridColumn
    Public WithEvents xx_totale As SytaVan.NTSGridColumn
    Public WithEvents tm_tipobf As SytaVan.NTSGridColumn
    Public WithEvents xx_tipobf As SytaVan.NTSGridColumn
    Public WithEvents xx_tipork As SytaVan.NTSGridColumn
    Public WithEvents tm_tipo As SytaVan.NTSGridColumn
    Public WithEvents grScarto As NTSGrid
    Public WithEvents grvScarto As NTSGridView
    Public WithEvents ic_anno As NTSGridColumn
    Public WithEvents ic_tipodoc As NTSGridColumn
    Public WithEvents ic_numdoc As NTSGridColumn
    Public WithEvents ic_serie As NTSGridColumn
    Public WithEvents ic_datdoc As NTSGridColumn
    Public WithEvents ic_conto As NTSGridColumn
    Public WithEvents ic_RagSoc As NTSGridColumn
    Public WithEvents ic_ScartoDesc As NTSGridColumn
    Public WithEvents tbImport As NTSTabControl
    Public WithEvents tbpRisultato As NTSTabPage
    Public WithEvents tbpScarto As NTSTabPage
    Public WithEvents pnScarto As NTSPanel
    Public WithEvents lbScarti As NTSLabel
    Public WithEvents tbpEsclusi As NTSTabPage
    Public WithEvents pnEsclusi As NTSPanel
    Public WithEvents lbEsclusi1 As NTSLabel
    Public WithEvents lbEsclusi2 As NTSLabel
    Public WithEvents lbEsclusi3 As NTSLabel
    Public WithEvents lbEsclusi4 As NTSLabel
    Public WithEvents lbEsclusi5 As NTSLabel
    Public WithEvents lbEsclusi6 As NTSLabel
    Public WithEvents lbEsclusi7 As NTSLabel
    Public WithEvents tlbManager As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbSelezTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDeselezTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPulisciFiltri As SytaVan.NTSBarMenuItem
    Public WithEvents tlbInfo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDocumento As SytaVan.NTSBarSubItem
    Public WithEvents tlbApriAnagraficaCli As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbNavigazioneDoc As SytaVan.NTSBarMenuItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents edDataInizFE_Estero As SytaVan.NTSTextBoxData
    Public WithEvents lbDataInizFE_Estero As SytaVan.NTSLabel

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMIMPORT))
        Me.pbFiltri = New SytaVan.NTSPanel()
        Me.lbScarti = New SytaVan.NTSLabel()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.edDaConto = New SytaVan.NTSTextBoxNum()
        Me.lbData = New SytaVan.NTSLabel()
        Me.edDaNumero = New SytaVan.NTSTextBoxNum()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.edAConto = New SytaVan.NTSTextBoxNum()
        Me.lbNumero = New SytaVan.NTSLabel()
        Me.edANumero = New SytaVan.NTSTextBoxNum()
        Me.lbTipoDoc = New SytaVan.NTSLabel()
        Me.edASerie = New SytaVan.NTSTextBoxStr()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.lbSerie = New SytaVan.NTSLabel()
        Me.cmbTipodoc = New SytaVan.NTSComboBox()
        Me.edDaSerie = New SytaVan.NTSTextBoxStr()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.pbPulsanti = New SytaVan.NTSPanel()
        Me.cmdPulisciFiltri = New SytaVan.NTSButton()
        Me.cmdDeselezionaTutto = New SytaVan.NTSButton()
        Me.cmdSelezionaTutto = New SytaVan.NTSButton()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.cmdRicerca = New SytaVan.NTSButton()
        Me.pnRisultato = New SytaVan.NTSPanel()
        Me.grRisultato = New SytaVan.NTSGrid()
        Me.grvRisultato = New SytaVan.NTSGridView()
        Me.tm_selezionato = New SytaVan.NTSGridColumn()
        Me.xx_tipork = New SytaVan.NTSGridColumn()
        Me.tm_anno = New SytaVan.NTSGridColumn()
        Me.tm_serie = New SytaVan.NTSGridColumn()
        Me.tm_numdoc = New SytaVan.NTSGridColumn()
        Me.tm_conto = New SytaVan.NTSGridColumn()
        Me.xx_ragsoc = New SytaVan.NTSGridColumn()
        Me.xx_pariva = New SytaVan.NTSGridColumn()
        Me.xx_codfisc = New SytaVan.NTSGridColumn()
        Me.tm_datdoc = New SytaVan.NTSGridColumn()
        Me.xx_totale = New SytaVan.NTSGridColumn()
        Me.tm_tipobf = New SytaVan.NTSGridColumn()
        Me.xx_tipobf = New SytaVan.NTSGridColumn()
        Me.tm_tipo = New SytaVan.NTSGridColumn()
        Me.tbImport = New SytaVan.NTSTabControl()
        Me.tbpScarto = New SytaVan.NTSTabPage()
        Me.pnScarto = New SytaVan.NTSPanel()
        Me.grScarto = New SytaVan.NTSGrid()
        Me.grvScarto = New SytaVan.NTSGridView()
        Me.ic_ScartoDesc = New SytaVan.NTSGridColumn()
        Me.ic_anno = New SytaVan.NTSGridColumn()
        Me.ic_tipodoc = New SytaVan.NTSGridColumn()
        Me.ic_numdoc = New SytaVan.NTSGridColumn()
        Me.ic_serie = New SytaVan.NTSGridColumn()
        Me.ic_datdoc = New SytaVan.NTSGridColumn()
        Me.ic_conto = New SytaVan.NTSGridColumn()
        Me.ic_RagSoc = New SytaVan.NTSGridColumn()
        Me.tbpRisultato = New SytaVan.NTSTabPage()
        Me.tbpEsclusi = New SytaVan.NTSTabPage()
        Me.pnEsclusi = New SytaVan.NTSPanel()
        Me.lbEsclusi6 = New SytaVan.NTSLabel()
        Me.lbEsclusi7 = New SytaVan.NTSLabel()
        Me.lbEsclusi5 = New SytaVan.NTSLabel()
        Me.lbEsclusi3 = New SytaVan.NTSLabel()
        Me.lbEsclusi4 = New SytaVan.NTSLabel()
        Me.lbEsclusi2 = New SytaVan.NTSLabel()
        Me.lbEsclusi1 = New SytaVan.NTSLabel()
        Me.tlbManager = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbSelezTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbDeselezTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbPulisciFiltri = New SytaVan.NTSBarMenuItem()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbDocumento = New SytaVan.NTSBarSubItem()
        Me.tlbApriAnagraficaCli = New SytaVan.NTSBarMenuItem()
        Me.tlbApriDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbNavigazioneDoc = New SytaVan.NTSBarMenuItem()
        Me.edDataInizFE_Estero = New SytaVan.NTSTextBoxData()
        Me.lbDataInizFE_Estero = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbFiltri.SuspendLayout()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTipodoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPulsanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbPulsanti.SuspendLayout()
        CType(Me.pnRisultato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRisultato.SuspendLayout()
        CType(Me.grRisultato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRisultato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbImport.SuspendLayout()
        Me.tbpScarto.SuspendLayout()
        CType(Me.pnScarto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnScarto.SuspendLayout()
        CType(Me.grScarto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvScarto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpRisultato.SuspendLayout()
        Me.tbpEsclusi.SuspendLayout()
        CType(Me.pnEsclusi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnEsclusi.SuspendLayout()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizFE_Estero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbFiltri
        '
        Me.pbFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbFiltri.Appearance.Options.UseBackColor = True
        Me.pbFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbFiltri.Controls.Add(Me.edDataInizFE_Estero)
        Me.pbFiltri.Controls.Add(Me.lbDataInizFE_Estero)
        Me.pbFiltri.Controls.Add(Me.lbScarti)
        Me.pbFiltri.Controls.Add(Me.lbConto)
        Me.pbFiltri.Controls.Add(Me.edDaConto)
        Me.pbFiltri.Controls.Add(Me.lbData)
        Me.pbFiltri.Controls.Add(Me.edDaNumero)
        Me.pbFiltri.Controls.Add(Me.edAData)
        Me.pbFiltri.Controls.Add(Me.lbAnno)
        Me.pbFiltri.Controls.Add(Me.edAConto)
        Me.pbFiltri.Controls.Add(Me.lbNumero)
        Me.pbFiltri.Controls.Add(Me.edANumero)
        Me.pbFiltri.Controls.Add(Me.lbTipoDoc)
        Me.pbFiltri.Controls.Add(Me.edASerie)
        Me.pbFiltri.Controls.Add(Me.edAnno)
        Me.pbFiltri.Controls.Add(Me.lbSerie)
        Me.pbFiltri.Controls.Add(Me.cmbTipodoc)
        Me.pbFiltri.Controls.Add(Me.edDaSerie)
        Me.pbFiltri.Controls.Add(Me.edDaData)
        Me.pbFiltri.Controls.Add(Me.pbPulsanti)
        Me.pbFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbFiltri.Location = New System.Drawing.Point(0, 35)
        Me.pbFiltri.Name = "pbFiltri"
        Me.pbFiltri.Size = New System.Drawing.Size(985, 176)
        '
        'lbScarti
        '
        Me.lbScarti.BackColor = System.Drawing.Color.Transparent
        Me.lbScarti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbScarti.ForeColor = System.Drawing.Color.Red
        Me.lbScarti.Location = New System.Drawing.Point(340, 4)
        Me.lbScarti.Name = "lbScarti"
        Me.lbScarti.Size = New System.Drawing.Size(180, 140)
        Me.lbScarti.Text = "ATTENZIONE: Alcuni documenti sono stati esclusi dall'importazione"
        Me.lbScarti.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 100)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.Size = New System.Drawing.Size(136, 20)
        Me.lbConto.Text = "Conto cliente (da-a)"
        Me.lbConto.UseMnemonic = False
        '
        'edDaConto
        '
        Me.edDaConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaConto.EditValue = "0"
        Me.edDaConto.Location = New System.Drawing.Point(156, 100)
        Me.edDaConto.Name = "edDaConto"
        Me.edDaConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaConto.Properties.MaxLength = 65536
        Me.edDaConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaConto.Size = New System.Drawing.Size(80, 20)
        '
        'lbData
        '
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(4, 124)
        Me.lbData.Name = "lbData"
        Me.lbData.Size = New System.Drawing.Size(136, 20)
        Me.lbData.Text = "Data documento (da-a)"
        Me.lbData.UseMnemonic = False
        '
        'edDaNumero
        '
        Me.edDaNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaNumero.EditValue = "0"
        Me.edDaNumero.Location = New System.Drawing.Point(156, 76)
        Me.edDaNumero.Name = "edDaNumero"
        Me.edDaNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaNumero.Properties.MaxLength = 65536
        Me.edDaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaNumero.Size = New System.Drawing.Size(80, 20)
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(243, 125)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(82, 20)
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(4, 28)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.Size = New System.Drawing.Size(136, 20)
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.UseMnemonic = False
        '
        'edAConto
        '
        Me.edAConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAConto.EditValue = "999999999"
        Me.edAConto.Location = New System.Drawing.Point(243, 101)
        Me.edAConto.Name = "edAConto"
        Me.edAConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAConto.Size = New System.Drawing.Size(82, 20)
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(4, 76)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(148, 20)
        Me.lbNumero.Text = "Numero documento (da-a)"
        Me.lbNumero.UseMnemonic = False
        '
        'edANumero
        '
        Me.edANumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edANumero.EditValue = "999999999"
        Me.edANumero.Location = New System.Drawing.Point(243, 77)
        Me.edANumero.Name = "edANumero"
        Me.edANumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edANumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edANumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edANumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edANumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edANumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edANumero.Size = New System.Drawing.Size(82, 20)
        '
        'lbTipoDoc
        '
        Me.lbTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoDoc.Location = New System.Drawing.Point(4, 4)
        Me.lbTipoDoc.Name = "lbTipoDoc"
        Me.lbTipoDoc.Size = New System.Drawing.Size(136, 20)
        Me.lbTipoDoc.Text = "Tipo documento"
        Me.lbTipoDoc.UseMnemonic = False
        '
        'edASerie
        '
        Me.edASerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edASerie.EditValue = "Z"
        Me.edASerie.Location = New System.Drawing.Point(243, 53)
        Me.edASerie.Name = "edASerie"
        Me.edASerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edASerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edASerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edASerie.Properties.MaxLength = 65536
        Me.edASerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edASerie.Size = New System.Drawing.Size(82, 20)
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "0"
        Me.edAnno.Location = New System.Drawing.Point(156, 28)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(80, 20)
        '
        'lbSerie
        '
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(4, 52)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.Size = New System.Drawing.Size(136, 20)
        Me.lbSerie.Text = "Serie (da-a)"
        Me.lbSerie.UseMnemonic = False
        '
        'cmbTipodoc
        '
        Me.cmbTipodoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipodoc.Location = New System.Drawing.Point(156, 4)
        Me.cmbTipodoc.Name = "cmbTipodoc"
        Me.cmbTipodoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipodoc.Properties.DropDownRows = 30
        Me.cmbTipodoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbTipodoc.Size = New System.Drawing.Size(168, 20)
        '
        'edDaSerie
        '
        Me.edDaSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaSerie.EditValue = " "
        Me.edDaSerie.Location = New System.Drawing.Point(156, 52)
        Me.edDaSerie.Name = "edDaSerie"
        Me.edDaSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaSerie.Properties.MaxLength = 65536
        Me.edDaSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaSerie.Size = New System.Drawing.Size(80, 20)
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(156, 124)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(80, 20)
        '
        'pbPulsanti
        '
        Me.pbPulsanti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbPulsanti.Appearance.Options.UseBackColor = True
        Me.pbPulsanti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbPulsanti.Controls.Add(Me.cmdPulisciFiltri)
        Me.pbPulsanti.Controls.Add(Me.cmdDeselezionaTutto)
        Me.pbPulsanti.Controls.Add(Me.cmdSelezionaTutto)
        Me.pbPulsanti.Controls.Add(Me.cmdEsci)
        Me.pbPulsanti.Controls.Add(Me.cmdConferma)
        Me.pbPulsanti.Controls.Add(Me.cmdRicerca)
        Me.pbPulsanti.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbPulsanti.Location = New System.Drawing.Point(821, 0)
        Me.pbPulsanti.Name = "pbPulsanti"
        Me.pbPulsanti.Size = New System.Drawing.Size(164, 176)
        '
        'cmdPulisciFiltri
        '
        Me.cmdPulisciFiltri.Location = New System.Drawing.Point(3, 145)
        Me.cmdPulisciFiltri.Name = "cmdPulisciFiltri"
        Me.cmdPulisciFiltri.Size = New System.Drawing.Size(154, 24)
        Me.cmdPulisciFiltri.Text = "Pulisci filtri"
        '
        'cmdDeselezionaTutto
        '
        Me.cmdDeselezionaTutto.Location = New System.Drawing.Point(3, 118)
        Me.cmdDeselezionaTutto.Name = "cmdDeselezionaTutto"
        Me.cmdDeselezionaTutto.Size = New System.Drawing.Size(154, 24)
        Me.cmdDeselezionaTutto.Text = "Deseleziona tutto"
        '
        'cmdSelezionaTutto
        '
        Me.cmdSelezionaTutto.Location = New System.Drawing.Point(4, 91)
        Me.cmdSelezionaTutto.Name = "cmdSelezionaTutto"
        Me.cmdSelezionaTutto.Size = New System.Drawing.Size(154, 24)
        Me.cmdSelezionaTutto.Text = "Seleziona tutto"
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(3, 61)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(154, 24)
        Me.cmdEsci.Text = "Esci"
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(3, 34)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(154, 24)
        Me.cmdConferma.Text = "Conferma scelta"
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Location = New System.Drawing.Point(3, 7)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(154, 24)
        Me.cmdRicerca.Text = "Ricerca"
        '
        'pnRisultato
        '
        Me.pnRisultato.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRisultato.Controls.Add(Me.grRisultato)
        Me.pnRisultato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnRisultato.Location = New System.Drawing.Point(0, 0)
        Me.pnRisultato.Name = "pnRisultato"
        Me.pnRisultato.Size = New System.Drawing.Size(979, 269)
        '
        'grRisultato
        '
        Me.grRisultato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRisultato.Location = New System.Drawing.Point(0, 0)
        Me.grRisultato.MainView = Me.grvRisultato
        Me.grRisultato.Name = "grRisultato"
        Me.grRisultato.Size = New System.Drawing.Size(979, 269)
        Me.grRisultato.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRisultato})
        '
        'grvRisultato
        '
        Me.grvRisultato.ActiveFilterEnabled = False
        Me.grvRisultato.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tm_selezionato, Me.xx_tipork, Me.tm_anno, Me.tm_serie, Me.tm_numdoc, Me.tm_conto, Me.xx_ragsoc, Me.xx_pariva, Me.xx_codfisc, Me.tm_datdoc, Me.xx_totale, Me.tm_tipobf, Me.xx_tipobf, Me.tm_tipo})
        Me.grvRisultato.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRisultato.Enabled = True
        Me.grvRisultato.GridControl = Me.grRisultato
        Me.grvRisultato.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvRisultato.Name = "grvRisultato"
        Me.grvRisultato.OptionsCustomization.AllowRowSizing = True
        Me.grvRisultato.OptionsFilter.AllowFilterEditor = False
        Me.grvRisultato.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRisultato.OptionsNavigation.UseTabKey = False
        Me.grvRisultato.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRisultato.OptionsView.ColumnAutoWidth = False
        Me.grvRisultato.OptionsView.ShowGroupPanel = False
        '
        'tm_selezionato
        '
        Me.tm_selezionato.AppearanceCell.Options.UseBackColor = True
        Me.tm_selezionato.AppearanceCell.Options.UseTextOptions = True
        Me.tm_selezionato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_selezionato.Caption = "Selezionato"
        Me.tm_selezionato.Enabled = True
        Me.tm_selezionato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_selezionato.Name = "tm_selezionato"
        Me.tm_selezionato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_selezionato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_selezionato.Visible = True
        Me.tm_selezionato.VisibleIndex = 0
        Me.tm_selezionato.Width = 70
        '
        'xx_tipork
        '
        Me.xx_tipork.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipork.Caption = "Tipo doc."
        Me.xx_tipork.Enabled = False
        Me.xx_tipork.FieldName = "xx_tipork"
        Me.xx_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipork.Name = "xx_tipork"
        Me.xx_tipork.OptionsColumn.AllowEdit = False
        Me.xx_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipork.OptionsColumn.ReadOnly = True
        Me.xx_tipork.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipork.Visible = True
        Me.xx_tipork.VisibleIndex = 1
        '
        'tm_anno
        '
        Me.tm_anno.AppearanceCell.Options.UseBackColor = True
        Me.tm_anno.AppearanceCell.Options.UseTextOptions = True
        Me.tm_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_anno.Caption = "Anno"
        Me.tm_anno.Enabled = False
        Me.tm_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_anno.Name = "tm_anno"
        Me.tm_anno.OptionsColumn.AllowEdit = False
        Me.tm_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_anno.OptionsColumn.ReadOnly = True
        Me.tm_anno.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_anno.Visible = True
        Me.tm_anno.VisibleIndex = 2
        '
        'tm_serie
        '
        Me.tm_serie.AppearanceCell.Options.UseBackColor = True
        Me.tm_serie.AppearanceCell.Options.UseTextOptions = True
        Me.tm_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_serie.Caption = "Serie"
        Me.tm_serie.Enabled = False
        Me.tm_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_serie.Name = "tm_serie"
        Me.tm_serie.OptionsColumn.AllowEdit = False
        Me.tm_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_serie.OptionsColumn.ReadOnly = True
        Me.tm_serie.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_serie.Visible = True
        Me.tm_serie.VisibleIndex = 3
        '
        'tm_numdoc
        '
        Me.tm_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_numdoc.Caption = "Numero doc."
        Me.tm_numdoc.Enabled = False
        Me.tm_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_numdoc.Name = "tm_numdoc"
        Me.tm_numdoc.OptionsColumn.AllowEdit = False
        Me.tm_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_numdoc.OptionsColumn.ReadOnly = True
        Me.tm_numdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_numdoc.Visible = True
        Me.tm_numdoc.VisibleIndex = 4
        '
        'tm_conto
        '
        Me.tm_conto.AppearanceCell.Options.UseBackColor = True
        Me.tm_conto.AppearanceCell.Options.UseTextOptions = True
        Me.tm_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_conto.Caption = "Conto cliente"
        Me.tm_conto.Enabled = False
        Me.tm_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_conto.Name = "tm_conto"
        Me.tm_conto.OptionsColumn.AllowEdit = False
        Me.tm_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_conto.OptionsColumn.ReadOnly = True
        Me.tm_conto.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_conto.Visible = True
        Me.tm_conto.VisibleIndex = 5
        '
        'xx_ragsoc
        '
        Me.xx_ragsoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_ragsoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ragsoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ragsoc.Caption = "Rag. sociale"
        Me.xx_ragsoc.Enabled = False
        Me.xx_ragsoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ragsoc.Name = "xx_ragsoc"
        Me.xx_ragsoc.OptionsColumn.AllowEdit = False
        Me.xx_ragsoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_ragsoc.OptionsColumn.ReadOnly = True
        Me.xx_ragsoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_ragsoc.Visible = True
        Me.xx_ragsoc.VisibleIndex = 6
        '
        'xx_pariva
        '
        Me.xx_pariva.AppearanceCell.Options.UseBackColor = True
        Me.xx_pariva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_pariva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_pariva.Caption = "Partita Iva"
        Me.xx_pariva.Enabled = False
        Me.xx_pariva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_pariva.Name = "xx_pariva"
        Me.xx_pariva.OptionsColumn.AllowEdit = False
        Me.xx_pariva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_pariva.OptionsColumn.ReadOnly = True
        Me.xx_pariva.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_pariva.Visible = True
        Me.xx_pariva.VisibleIndex = 7
        '
        'xx_codfisc
        '
        Me.xx_codfisc.AppearanceCell.Options.UseBackColor = True
        Me.xx_codfisc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codfisc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codfisc.Caption = "Cod. fiscale"
        Me.xx_codfisc.Enabled = False
        Me.xx_codfisc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codfisc.Name = "xx_codfisc"
        Me.xx_codfisc.OptionsColumn.AllowEdit = False
        Me.xx_codfisc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_codfisc.OptionsColumn.ReadOnly = True
        Me.xx_codfisc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_codfisc.Visible = True
        Me.xx_codfisc.VisibleIndex = 8
        '
        'tm_datdoc
        '
        Me.tm_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.tm_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.tm_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_datdoc.Caption = "Data doc."
        Me.tm_datdoc.Enabled = False
        Me.tm_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_datdoc.Name = "tm_datdoc"
        Me.tm_datdoc.OptionsColumn.AllowEdit = False
        Me.tm_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_datdoc.OptionsColumn.ReadOnly = True
        Me.tm_datdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_datdoc.Visible = True
        Me.tm_datdoc.VisibleIndex = 9
        '
        'xx_totale
        '
        Me.xx_totale.AppearanceCell.Options.UseBackColor = True
        Me.xx_totale.AppearanceCell.Options.UseTextOptions = True
        Me.xx_totale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_totale.Caption = "Totale documento"
        Me.xx_totale.Enabled = False
        Me.xx_totale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_totale.Name = "xx_totale"
        Me.xx_totale.OptionsColumn.AllowEdit = False
        Me.xx_totale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_totale.OptionsColumn.ReadOnly = True
        Me.xx_totale.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_totale.Visible = True
        Me.xx_totale.VisibleIndex = 10
        '
        'tm_tipobf
        '
        Me.tm_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_tipobf.Caption = "Tipo B/F"
        Me.tm_tipobf.Enabled = False
        Me.tm_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipobf.Name = "tm_tipobf"
        Me.tm_tipobf.OptionsColumn.AllowEdit = False
        Me.tm_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_tipobf.OptionsColumn.ReadOnly = True
        Me.tm_tipobf.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_tipobf.Visible = True
        Me.tm_tipobf.VisibleIndex = 11
        '
        'xx_tipobf
        '
        Me.xx_tipobf.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipobf.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipobf.Caption = "Descr. Tipo B/F"
        Me.xx_tipobf.Enabled = False
        Me.xx_tipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipobf.Name = "xx_tipobf"
        Me.xx_tipobf.OptionsColumn.AllowEdit = False
        Me.xx_tipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipobf.OptionsColumn.ReadOnly = True
        Me.xx_tipobf.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipobf.Visible = True
        Me.xx_tipobf.VisibleIndex = 12
        '
        'tm_tipo
        '
        Me.tm_tipo.AppearanceCell.Options.UseBackColor = True
        Me.tm_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.tm_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tm_tipo.Caption = "Tipo cliente"
        Me.tm_tipo.Enabled = False
        Me.tm_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tm_tipo.Name = "tm_tipo"
        Me.tm_tipo.OptionsColumn.AllowEdit = False
        Me.tm_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.tm_tipo.OptionsColumn.ReadOnly = True
        Me.tm_tipo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.tm_tipo.Visible = True
        Me.tm_tipo.VisibleIndex = 13
        '
        'tbImport
        '
        Me.tbImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbImport.Location = New System.Drawing.Point(0, 211)
        Me.tbImport.Name = "tbImport"
        Me.tbImport.SelectedTabPage = Me.tbpScarto
        Me.tbImport.Size = New System.Drawing.Size(985, 300)
        Me.tbImport.TabIndex = 2
        Me.tbImport.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpRisultato, Me.tbpScarto, Me.tbpEsclusi})
        '
        'tbpScarto
        '
        Me.tbpScarto.AllowDrop = True
        Me.tbpScarto.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpScarto.Appearance.Header.Options.UseFont = True
        Me.tbpScarto.Controls.Add(Me.pnScarto)
        Me.tbpScarto.Enable = True
        Me.tbpScarto.Name = "tbpScarto"
        Me.tbpScarto.Size = New System.Drawing.Size(979, 269)
        Me.tbpScarto.Text = "Documenti esclusi"
        '
        'pnScarto
        '
        Me.pnScarto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnScarto.Controls.Add(Me.grScarto)
        Me.pnScarto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnScarto.Location = New System.Drawing.Point(0, 0)
        Me.pnScarto.Name = "pnScarto"
        Me.pnScarto.Size = New System.Drawing.Size(979, 269)
        '
        'grScarto
        '
        Me.grScarto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grScarto.Location = New System.Drawing.Point(0, 0)
        Me.grScarto.MainView = Me.grvScarto
        Me.grScarto.Name = "grScarto"
        Me.grScarto.Size = New System.Drawing.Size(979, 269)
        Me.grScarto.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvScarto})
        '
        'grvScarto
        '
        Me.grvScarto.ActiveFilterEnabled = False
        Me.grvScarto.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ic_ScartoDesc, Me.ic_anno, Me.ic_tipodoc, Me.ic_numdoc, Me.ic_serie, Me.ic_datdoc, Me.ic_conto, Me.ic_RagSoc})
        Me.grvScarto.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvScarto.Enabled = True
        Me.grvScarto.GridControl = Me.grScarto
        Me.grvScarto.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvScarto.Name = "grvScarto"
        Me.grvScarto.OptionsCustomization.AllowRowSizing = True
        Me.grvScarto.OptionsFilter.AllowFilterEditor = False
        Me.grvScarto.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvScarto.OptionsNavigation.UseTabKey = False
        Me.grvScarto.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvScarto.OptionsView.ColumnAutoWidth = False
        Me.grvScarto.OptionsView.ShowGroupPanel = False
        '
        'ic_ScartoDesc
        '
        Me.ic_ScartoDesc.AppearanceCell.Options.UseBackColor = True
        Me.ic_ScartoDesc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_ScartoDesc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_ScartoDesc.Caption = "Motivo esclusione"
        Me.ic_ScartoDesc.Enabled = False
        Me.ic_ScartoDesc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_ScartoDesc.Name = "ic_ScartoDesc"
        Me.ic_ScartoDesc.OptionsColumn.AllowEdit = False
        Me.ic_ScartoDesc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_ScartoDesc.OptionsColumn.ReadOnly = True
        Me.ic_ScartoDesc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_ScartoDesc.Visible = True
        Me.ic_ScartoDesc.VisibleIndex = 0
        '
        'ic_anno
        '
        Me.ic_anno.AppearanceCell.Options.UseBackColor = True
        Me.ic_anno.AppearanceCell.Options.UseTextOptions = True
        Me.ic_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_anno.Caption = "Anno"
        Me.ic_anno.Enabled = False
        Me.ic_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_anno.Name = "ic_anno"
        Me.ic_anno.OptionsColumn.AllowEdit = False
        Me.ic_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_anno.OptionsColumn.ReadOnly = True
        Me.ic_anno.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_anno.Visible = True
        Me.ic_anno.VisibleIndex = 1
        '
        'ic_tipodoc
        '
        Me.ic_tipodoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_tipodoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_tipodoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_tipodoc.Caption = "Tipo"
        Me.ic_tipodoc.Enabled = False
        Me.ic_tipodoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_tipodoc.Name = "ic_tipodoc"
        Me.ic_tipodoc.OptionsColumn.AllowEdit = False
        Me.ic_tipodoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_tipodoc.OptionsColumn.ReadOnly = True
        Me.ic_tipodoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_tipodoc.Visible = True
        Me.ic_tipodoc.VisibleIndex = 2
        '
        'ic_numdoc
        '
        Me.ic_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_numdoc.Caption = "Numero doc."
        Me.ic_numdoc.Enabled = False
        Me.ic_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_numdoc.Name = "ic_numdoc"
        Me.ic_numdoc.OptionsColumn.AllowEdit = False
        Me.ic_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_numdoc.OptionsColumn.ReadOnly = True
        Me.ic_numdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_numdoc.Visible = True
        Me.ic_numdoc.VisibleIndex = 3
        '
        'ic_serie
        '
        Me.ic_serie.AppearanceCell.Options.UseBackColor = True
        Me.ic_serie.AppearanceCell.Options.UseTextOptions = True
        Me.ic_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_serie.Caption = "Serie"
        Me.ic_serie.Enabled = False
        Me.ic_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_serie.Name = "ic_serie"
        Me.ic_serie.OptionsColumn.AllowEdit = False
        Me.ic_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_serie.OptionsColumn.ReadOnly = True
        Me.ic_serie.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_serie.Visible = True
        Me.ic_serie.VisibleIndex = 4
        '
        'ic_datdoc
        '
        Me.ic_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_datdoc.Caption = "Data doc."
        Me.ic_datdoc.Enabled = False
        Me.ic_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_datdoc.Name = "ic_datdoc"
        Me.ic_datdoc.OptionsColumn.AllowEdit = False
        Me.ic_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_datdoc.OptionsColumn.ReadOnly = True
        Me.ic_datdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_datdoc.Visible = True
        Me.ic_datdoc.VisibleIndex = 5
        '
        'ic_conto
        '
        Me.ic_conto.AppearanceCell.Options.UseBackColor = True
        Me.ic_conto.AppearanceCell.Options.UseTextOptions = True
        Me.ic_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_conto.Caption = "Conto cliente"
        Me.ic_conto.Enabled = False
        Me.ic_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_conto.Name = "ic_conto"
        Me.ic_conto.OptionsColumn.AllowEdit = False
        Me.ic_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_conto.OptionsColumn.ReadOnly = True
        Me.ic_conto.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_conto.Visible = True
        Me.ic_conto.VisibleIndex = 6
        '
        'ic_RagSoc
        '
        Me.ic_RagSoc.AppearanceCell.Options.UseBackColor = True
        Me.ic_RagSoc.AppearanceCell.Options.UseTextOptions = True
        Me.ic_RagSoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ic_RagSoc.Caption = "Rag. sociale"
        Me.ic_RagSoc.Enabled = False
        Me.ic_RagSoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ic_RagSoc.Name = "ic_RagSoc"
        Me.ic_RagSoc.OptionsColumn.AllowEdit = False
        Me.ic_RagSoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ic_RagSoc.OptionsColumn.ReadOnly = True
        Me.ic_RagSoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ic_RagSoc.Visible = True
        Me.ic_RagSoc.VisibleIndex = 7
        '
        'tbpRisultato
        '
        Me.tbpRisultato.AllowDrop = True
        Me.tbpRisultato.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpRisultato.Appearance.Header.Options.UseFont = True
        Me.tbpRisultato.Controls.Add(Me.pnRisultato)
        Me.tbpRisultato.Enable = True
        Me.tbpRisultato.Name = "tbpRisultato"
        Me.tbpRisultato.Size = New System.Drawing.Size(979, 269)
        Me.tbpRisultato.Text = "Documenti validi"
        '
        'tbpEsclusi
        '
        Me.tbpEsclusi.AllowDrop = True
        Me.tbpEsclusi.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpEsclusi.Appearance.Header.Options.UseFont = True
        Me.tbpEsclusi.Controls.Add(Me.pnEsclusi)
        Me.tbpEsclusi.Enable = True
        Me.tbpEsclusi.Name = "tbpEsclusi"
        Me.tbpEsclusi.Size = New System.Drawing.Size(979, 269)
        Me.tbpEsclusi.Text = "ocumenti non processati (implementare nella 8.4.1)"
        '
        'pnEsclusi
        '
        Me.pnEsclusi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi6)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi7)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi5)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi3)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi4)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi2)
        Me.pnEsclusi.Controls.Add(Me.lbEsclusi1)
        Me.pnEsclusi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnEsclusi.Location = New System.Drawing.Point(0, 0)
        Me.pnEsclusi.Name = "pnEsclusi"
        Me.pnEsclusi.Size = New System.Drawing.Size(979, 269)
        '
        'lbEsclusi6
        '
        Me.lbEsclusi6.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi6.Location = New System.Drawing.Point(52, 148)
        Me.lbEsclusi6.Name = "lbEsclusi6"
        Me.lbEsclusi6.Size = New System.Drawing.Size(424, 20)
        Me.lbEsclusi6.Text = "- NON INCLUSI IN : HHNTSPJ_FE_Ricerca (documenti pronti per l'importazione)"
        Me.lbEsclusi6.UseMnemonic = False
        '
        'lbEsclusi7
        '
        Me.lbEsclusi7.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi7.Location = New System.Drawing.Point(52, 172)
        Me.lbEsclusi7.Name = "lbEsclusi7"
        Me.lbEsclusi7.Size = New System.Drawing.Size(456, 20)
        Me.lbEsclusi7.Text = "- NON INCLUSI IN : HHNTSPJ_FE_ImportCheck (documenti scartati dall'importazione)"
        Me.lbEsclusi7.UseMnemonic = False
        '
        'lbEsclusi5
        '
        Me.lbEsclusi5.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi5.Location = New System.Drawing.Point(52, 124)
        Me.lbEsclusi5.Name = "lbEsclusi5"
        Me.lbEsclusi5.Size = New System.Drawing.Size(264, 20)
        Me.lbEsclusi5.Text = "- NON INCLUSI IN : HHNTSPJ_FE_TestMag"
        Me.lbEsclusi5.UseMnemonic = False
        '
        'lbEsclusi3
        '
        Me.lbEsclusi3.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi3.Location = New System.Drawing.Point(112, 76)
        Me.lbEsclusi3.Name = "lbEsclusi3"
        Me.lbEsclusi3.Size = New System.Drawing.Size(204, 20)
        Me.lbEsclusi3.Text = "- parmetro : inizioFEPA"
        Me.lbEsclusi3.UseMnemonic = False
        '
        'lbEsclusi4
        '
        Me.lbEsclusi4.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi4.Location = New System.Drawing.Point(112, 100)
        Me.lbEsclusi4.Name = "lbEsclusi4"
        Me.lbEsclusi4.Size = New System.Drawing.Size(204, 20)
        Me.lbEsclusi4.Text = "- parmetro : inizioFEPR"
        Me.lbEsclusi4.UseMnemonic = False
        '
        'lbEsclusi2
        '
        Me.lbEsclusi2.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi2.Location = New System.Drawing.Point(112, 52)
        Me.lbEsclusi2.Name = "lbEsclusi2"
        Me.lbEsclusi2.Size = New System.Drawing.Size(204, 20)
        Me.lbEsclusi2.Text = "- parmetro : inizioFEEstero"
        Me.lbEsclusi2.UseMnemonic = False
        '
        'lbEsclusi1
        '
        Me.lbEsclusi1.BackColor = System.Drawing.Color.Transparent
        Me.lbEsclusi1.Location = New System.Drawing.Point(52, 28)
        Me.lbEsclusi1.Name = "lbEsclusi1"
        Me.lbEsclusi1.Size = New System.Drawing.Size(264, 20)
        Me.lbEsclusi1.Text = "Elenco documenti di magazzino filtrati solo per :"
        Me.lbEsclusi1.UseMnemonic = False
        '
        'tlbManager
        '
        Me.tlbManager.AllowCustomization = False
        Me.tlbManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.tlbManager.DockControls.Add(Me.barDockControlTop)
        Me.tlbManager.DockControls.Add(Me.barDockControlBottom)
        Me.tlbManager.DockControls.Add(Me.barDockControlLeft)
        Me.tlbManager.DockControls.Add(Me.barDockControlRight)
        Me.tlbManager.Form = Me
        Me.tlbManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbInfo, Me.tlbDocumento, Me.tlbNavigazioneDoc, Me.tlbApriDoc, Me.tlbApriAnagraficaCli, Me.tlbStrumenti, Me.tlbSelezTutto, Me.tlbDeselezTutto, Me.tlbPulisciFiltri})
        Me.tlbManager.MaxItemId = 96
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 77
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeselezTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPulisciFiltri)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbSelezTutto
        '
        Me.tlbSelezTutto.Caption = "Seleziona tutto"
        Me.tlbSelezTutto.Id = 83
        Me.tlbSelezTutto.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys))
        Me.tlbSelezTutto.Name = "tlbSelezTutto"
        Me.tlbSelezTutto.NTSIsCheckBox = False
        Me.tlbSelezTutto.Visible = True
        '
        'tlbDeselezTutto
        '
        Me.tlbDeselezTutto.Caption = "Deseleziona tutto"
        Me.tlbDeselezTutto.Id = 84
        Me.tlbDeselezTutto.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.tlbDeselezTutto.Name = "tlbDeselezTutto"
        Me.tlbDeselezTutto.NTSIsCheckBox = False
        Me.tlbDeselezTutto.Visible = True
        '
        'tlbPulisciFiltri
        '
        Me.tlbPulisciFiltri.Caption = "Pulisci filtri"
        Me.tlbPulisciFiltri.Id = 85
        Me.tlbPulisciFiltri.Name = "tlbPulisciFiltri"
        Me.tlbPulisciFiltri.NTSIsCheckBox = False
        Me.tlbPulisciFiltri.Visible = True
        '
        'tlbInfo
        '
        Me.tlbInfo.Caption = "Info"
        Me.tlbInfo.Glyph = CType(resources.GetObject("tlbInfo.Glyph"), System.Drawing.Image)
        Me.tlbInfo.Hint = "Info"
        Me.tlbInfo.Id = 61
        Me.tlbInfo.Name = "tlbInfo"
        Me.tlbInfo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Hint = "Guida"
        Me.tlbGuida.Id = 59
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "ESCI"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 60
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(985, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(985, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 476)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(985, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.Glyph = CType(resources.GetObject("tlbDocumento.Glyph"), System.Drawing.Image)
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAnagraficaCli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazioneDoc)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = True
        '
        'tlbApriAnagraficaCli
        '
        Me.tlbApriAnagraficaCli.Caption = "Apri anagrafica cliente"
        Me.tlbApriAnagraficaCli.Id = 73
        Me.tlbApriAnagraficaCli.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tlbApriAnagraficaCli.Name = "tlbApriAnagraficaCli"
        Me.tlbApriAnagraficaCli.NTSIsCheckBox = False
        Me.tlbApriAnagraficaCli.Visible = True
        '
        'tlbApriDoc
        '
        Me.tlbApriDoc.Caption = "Apri documento"
        Me.tlbApriDoc.Id = 100
        Me.tlbApriDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys))
        Me.tlbApriDoc.Name = "tlbApriDoc"
        Me.tlbApriDoc.NTSIsCheckBox = False
        Me.tlbApriDoc.Visible = True
        '
        'tlbNavigazioneDoc
        '
        Me.tlbNavigazioneDoc.Caption = "Navigazione documentale"
        Me.tlbNavigazioneDoc.Id = 72
        Me.tlbNavigazioneDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbNavigazioneDoc.Name = "tlbNavigazioneDoc"
        Me.tlbNavigazioneDoc.NTSIsCheckBox = False
        Me.tlbNavigazioneDoc.Visible = True
        '
        'edDataInizFE_Estero
        '
        Me.edDataInizFE_Estero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataInizFE_Estero.EditValue = "01/01/1900"
        Me.edDataInizFE_Estero.Location = New System.Drawing.Point(156, 148)
        Me.edDataInizFE_Estero.Name = "edDataInizFE_Estero"
        Me.edDataInizFE_Estero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizFE_Estero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizFE_Estero.Properties.AutoHeight = False
        Me.edDataInizFE_Estero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizFE_Estero.Properties.MaxLength = 65536
        Me.edDataInizFE_Estero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizFE_Estero.Size = New System.Drawing.Size(80, 20)
        '
        'lbDataInizFE_Estero
        '
        Me.lbDataInizFE_Estero.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizFE_Estero.Location = New System.Drawing.Point(4, 148)
        Me.lbDataInizFE_Estero.Name = "lbDataInizFE_Estero"
        Me.lbDataInizFE_Estero.Size = New System.Drawing.Size(148, 20)
        Me.lbDataInizFE_Estero.Text = "Inizio Fatt.Elettr. Cli.esteri"
        Me.lbDataInizFE_Estero.UseMnemonic = False
        '
        'FRMIMPORT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(985, 511)
        Me.Controls.Add(Me.tbImport)
        Me.Controls.Add(Me.pbFiltri)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMIMPORT"
        Me.Text = "IMPORTAZIONE FATTURE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbFiltri.ResumeLayout(False)
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTipodoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPulsanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbPulsanti.ResumeLayout(False)
        CType(Me.pnRisultato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRisultato.ResumeLayout(False)
        CType(Me.grRisultato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRisultato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbImport.ResumeLayout(False)
        Me.tbpScarto.ResumeLayout(False)
        CType(Me.pnScarto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnScarto.ResumeLayout(False)
        CType(Me.grScarto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvScarto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpRisultato.ResumeLayout(False)
        Me.tbpEsclusi.ResumeLayout(False)
        CType(Me.pnEsclusi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnEsclusi.ResumeLayout(False)
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizFE_Estero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
