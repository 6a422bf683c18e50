Partial Class FRMQQMAPT
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQMAPT))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbImporta = New SytaVan.NTSBarButtonItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tbMap = New SytaVan.NTSTabControl()
        Me.tbpModalitaPagamento = New SytaVan.NTSTabPage()
        Me.NtsPanel2 = New SytaVan.NTSPanel()
        Me.grTipPag = New SytaVan.NTSGrid()
        Me.grvTipPag = New SytaVan.NTSGridView()
        Me.id_tipopagamento = New SytaVan.NTSGridColumn()
        Me.id_codicepagamento = New SytaVan.NTSGridColumn()
        Me.xx_descrpagamento = New SytaVan.NTSGridColumn()
        Me.modalitapagamento = New SytaVan.NTSGridColumn()
        Me.tbpModalitaPagamentoFP = New SytaVan.NTSTabPage()
        Me.NtsPanel8 = New SytaVan.NTSPanel()
        Me.grModPag = New SytaVan.NTSGrid()
        Me.grvModPag = New SytaVan.NTSGridView()
        Me.modalitapagamentofp = New SytaVan.NTSGridColumn()
        Me.id_tipopagamentofp = New SytaVan.NTSGridColumn()
        Me.id_sottotipopagamentofp = New SytaVan.NTSGridColumn()
        Me.tbpNatura = New SytaVan.NTSTabPage()
        Me.NtsPanel1 = New SytaVan.NTSPanel()
        Me.grdCodIva = New SytaVan.NTSGrid()
        Me.grvCodIva = New SytaVan.NTSGridView()
        Me.id_codiceiva = New SytaVan.NTSGridColumn()
        Me.xx_descrcodiceiva = New SytaVan.NTSGridColumn()
        Me.natura = New SytaVan.NTSGridColumn()
        Me.tbpCausaliPag = New SytaVan.NTSTabPage()
        Me.NtsPanel3 = New SytaVan.NTSPanel()
        Me.grdCausPag = New SytaVan.NTSGrid()
        Me.grvCausPag = New SytaVan.NTSGridView()
        Me.codice_causpag = New SytaVan.NTSGridColumn()
        Me.causalepagamento = New SytaVan.NTSGridColumn()
        Me.tbpCondizioniPag = New SytaVan.NTSTabPage()
        Me.NtsPanel4 = New SytaVan.NTSPanel()
        Me.grdCondPag = New SytaVan.NTSGrid()
        Me.grvCondPag = New SytaVan.NTSGridView()
        Me.codice_condpag = New SytaVan.NTSGridColumn()
        Me.condizionepagamento = New SytaVan.NTSGridColumn()
        Me.tbpTipiCassa = New SytaVan.NTSTabPage()
        Me.NtsPanel5 = New SytaVan.NTSPanel()
        Me.grdTipCass = New SytaVan.NTSGrid()
        Me.grvTipCass = New SytaVan.NTSGridView()
        Me.codice_tipcass = New SytaVan.NTSGridColumn()
        Me.tipocassa = New SytaVan.NTSGridColumn()
        Me.tbpTipiRitenuta = New SytaVan.NTSTabPage()
        Me.NtsPanel6 = New SytaVan.NTSPanel()
        Me.grdTipRit = New SytaVan.NTSGrid()
        Me.grvTipRit = New SytaVan.NTSGridView()
        Me.codice_tiprit = New SytaVan.NTSGridColumn()
        Me.tiporitenuta = New SytaVan.NTSGridColumn()
        Me.tbpTipiDocumento = New SytaVan.NTSTabPage()
        Me.NtsPanel7 = New SytaVan.NTSPanel()
        Me.grdTipDoc = New SytaVan.NTSGrid()
        Me.grvTipDoc = New SytaVan.NTSGridView()
        Me.codice_tipdoc = New SytaVan.NTSGridColumn()
        Me.tipodocumento = New SytaVan.NTSGridColumn()
        Me.tbpCaratteriSpec = New SytaVan.NTSTabPage()
        Me.NtsPanel9 = New SytaVan.NTSPanel()
        Me.grdCarSpec = New SytaVan.NTSGrid()
        Me.grvCarSpec = New SytaVan.NTSGridView()
        Me.id_char = New SytaVan.NTSGridColumn()
        Me.carattere = New SytaVan.NTSGridColumn()
        Me.sostituzione = New SytaVan.NTSGridColumn()
        Me.NtsButton1 = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbMap.SuspendLayout()
        Me.tbpModalitaPagamento.SuspendLayout()
        CType(Me.NtsPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel2.SuspendLayout()
        CType(Me.grTipPag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTipPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpModalitaPagamentoFP.SuspendLayout()
        CType(Me.NtsPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel8.SuspendLayout()
        CType(Me.grModPag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvModPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpNatura.SuspendLayout()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.grdCodIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCodIva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpCausaliPag.SuspendLayout()
        CType(Me.NtsPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel3.SuspendLayout()
        CType(Me.grdCausPag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCausPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpCondizioniPag.SuspendLayout()
        CType(Me.NtsPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel4.SuspendLayout()
        CType(Me.grdCondPag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCondPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpTipiCassa.SuspendLayout()
        CType(Me.NtsPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel5.SuspendLayout()
        CType(Me.grdTipCass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTipCass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpTipiRitenuta.SuspendLayout()
        CType(Me.NtsPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel6.SuspendLayout()
        CType(Me.grdTipRit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTipRit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpTipiDocumento.SuspendLayout()
        CType(Me.NtsPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel7.SuspendLayout()
        CType(Me.grdTipDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvTipDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpCaratteriSpec.SuspendLayout()
        CType(Me.NtsPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel9.SuspendLayout()
        CType(Me.grdCarSpec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCarSpec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbImporta, Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 19
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 2
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 3
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 13
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 442)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 411)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 411)
        '
        'tlbImporta
        '
        Me.tlbImporta.Caption = "Importa dati da anagrafica"
        Me.tlbImporta.Glyph = CType(resources.GetObject("tlbImporta.Glyph"), System.Drawing.Image)
        Me.tlbImporta.GlyphPath = ""
        Me.tlbImporta.Id = 0
        Me.tlbImporta.Name = "tlbImporta"
        Me.tlbImporta.Visible = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tbMap
        '
        Me.tbMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbMap.Location = New System.Drawing.Point(0, 31)
        Me.tbMap.Name = "tbMap"
        Me.tbMap.SelectedTabPage = Me.tbpModalitaPagamento
        Me.tbMap.Size = New System.Drawing.Size(684, 411)
        Me.tbMap.TabIndex = 0
        Me.tbMap.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpModalitaPagamento, Me.tbpModalitaPagamentoFP, Me.tbpNatura, Me.tbpCausaliPag, Me.tbpCondizioniPag, Me.tbpTipiCassa, Me.tbpTipiRitenuta, Me.tbpTipiDocumento, Me.tbpCaratteriSpec})
        Me.tbMap.Tag = ""
        '
        'tbpModalitaPagamento
        '
        Me.tbpModalitaPagamento.AccessibleDescription = "tbpModalitaPagamento"
        Me.tbpModalitaPagamento.AllowDrop = True
        Me.tbpModalitaPagamento.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpModalitaPagamento.Appearance.Header.Options.UseFont = True
        Me.tbpModalitaPagamento.Controls.Add(Me.NtsPanel2)
        Me.tbpModalitaPagamento.Enable = True
        Me.tbpModalitaPagamento.Name = "tbpModalitaPagamento"
        Me.tbpModalitaPagamento.Size = New System.Drawing.Size(678, 380)
        Me.tbpModalitaPagamento.Tag = "ModalitaPagamento"
        Me.tbpModalitaPagamento.Text = "Modalità pag. (ft. emesse)"
        '
        'NtsPanel2
        '
        Me.NtsPanel2.AllowDrop = True
        Me.NtsPanel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel2.Controls.Add(Me.grTipPag)
        Me.NtsPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel2.FreeLayout = False
        Me.NtsPanel2.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel2.Manager = Nothing
        Me.NtsPanel2.Name = "NtsPanel2"
        Me.NtsPanel2.NTSAutoScroll = False
        Me.NtsPanel2.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel2.TabIndex = 0
        '
        'grTipPag
        '
        Me.grTipPag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTipPag.Location = New System.Drawing.Point(0, 0)
        Me.grTipPag.MainView = Me.grvTipPag
        Me.grTipPag.Name = "grTipPag"
        Me.grTipPag.Size = New System.Drawing.Size(678, 380)
        Me.grTipPag.TabIndex = 0
        Me.grTipPag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTipPag})
        '
        'grvTipPag
        '
        Me.grvTipPag.ActiveFilterEnabled = False
        Me.grvTipPag.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvTipPag.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvTipPag.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_tipopagamento, Me.id_codicepagamento, Me.xx_descrpagamento, Me.modalitapagamento})
        Me.grvTipPag.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvTipPag.Enabled = True
        Me.grvTipPag.GridControl = Me.grTipPag
        Me.grvTipPag.MinRowHeight = 24
        Me.grvTipPag.Name = "grvTipPag"
        Me.grvTipPag.NTSForceShowGroupPanel = -9
        Me.grvTipPag.NTSPictureChecked = ""
        Me.grvTipPag.NTSPictureUnchecked = ""
        Me.grvTipPag.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTipPag.OptionsNavigation.UseTabKey = False
        Me.grvTipPag.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTipPag.OptionsView.ColumnAutoWidth = False
        Me.grvTipPag.OptionsView.EnableAppearanceEvenRow = True
        Me.grvTipPag.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTipPag.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTipPag.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTipPag.OptionsView.ShowGroupPanel = False
        Me.grvTipPag.RowHeight = 24
        '
        'id_tipopagamento
        '
        Me.id_tipopagamento.AppearanceCell.Options.UseBackColor = True
        Me.id_tipopagamento.AppearanceCell.Options.UseTextOptions = True
        Me.id_tipopagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.id_tipopagamento.Caption = "Tipo pagamento"
        Me.id_tipopagamento.Enabled = True
        Me.id_tipopagamento.FieldName = "id_tipopagamento"
        Me.id_tipopagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_tipopagamento.Name = "id_tipopagamento"
        Me.id_tipopagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.id_tipopagamento.OptionsFilter.AllowFilter = False
        Me.id_tipopagamento.Visible = True
        Me.id_tipopagamento.VisibleIndex = 0
        Me.id_tipopagamento.Width = 120
        '
        'id_codicepagamento
        '
        Me.id_codicepagamento.AppearanceCell.Options.UseBackColor = True
        Me.id_codicepagamento.AppearanceCell.Options.UseTextOptions = True
        Me.id_codicepagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.id_codicepagamento.Caption = "Codice pagamento"
        Me.id_codicepagamento.Enabled = True
        Me.id_codicepagamento.FieldName = "id_codicepagamento"
        Me.id_codicepagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_codicepagamento.Name = "id_codicepagamento"
        Me.id_codicepagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.id_codicepagamento.OptionsFilter.AllowFilter = False
        Me.id_codicepagamento.Visible = True
        Me.id_codicepagamento.VisibleIndex = 1
        Me.id_codicepagamento.Width = 98
        '
        'xx_descrpagamento
        '
        Me.xx_descrpagamento.AppearanceCell.Options.UseBackColor = True
        Me.xx_descrpagamento.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descrpagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_descrpagamento.Caption = "Descrizione pag."
        Me.xx_descrpagamento.Enabled = False
        Me.xx_descrpagamento.FieldName = "xx_descrpagamento"
        Me.xx_descrpagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descrpagamento.Name = "xx_descrpagamento"
        Me.xx_descrpagamento.OptionsColumn.AllowEdit = False
        Me.xx_descrpagamento.OptionsColumn.AllowFocus = False
        Me.xx_descrpagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_descrpagamento.OptionsColumn.ReadOnly = True
        Me.xx_descrpagamento.OptionsFilter.AllowFilter = False
        Me.xx_descrpagamento.Visible = True
        Me.xx_descrpagamento.VisibleIndex = 2
        Me.xx_descrpagamento.Width = 122
        '
        'modalitapagamento
        '
        Me.modalitapagamento.AppearanceCell.Options.UseBackColor = True
        Me.modalitapagamento.AppearanceCell.Options.UseTextOptions = True
        Me.modalitapagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.modalitapagamento.Caption = "Modalità pagamento"
        Me.modalitapagamento.Enabled = True
        Me.modalitapagamento.FieldName = "modalitapagamento"
        Me.modalitapagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.modalitapagamento.Name = "modalitapagamento"
        Me.modalitapagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.modalitapagamento.OptionsFilter.AllowFilter = False
        Me.modalitapagamento.Visible = True
        Me.modalitapagamento.VisibleIndex = 3
        Me.modalitapagamento.Width = 245
        '
        'tbpModalitaPagamentoFP
        '
        Me.tbpModalitaPagamentoFP.AccessibleDescription = "tbpModalitaPagamentoFP"
        Me.tbpModalitaPagamentoFP.AllowDrop = True
        Me.tbpModalitaPagamentoFP.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpModalitaPagamentoFP.Appearance.Header.Options.UseFont = True
        Me.tbpModalitaPagamentoFP.Controls.Add(Me.NtsPanel8)
        Me.tbpModalitaPagamentoFP.Enable = True
        Me.tbpModalitaPagamentoFP.Name = "tbpModalitaPagamentoFP"
        Me.tbpModalitaPagamentoFP.Size = New System.Drawing.Size(678, 380)
        Me.tbpModalitaPagamentoFP.Tag = "ModalitaPagamentoFP"
        Me.tbpModalitaPagamentoFP.Text = "Mod. pag. (ft. ricevute)"
        '
        'NtsPanel8
        '
        Me.NtsPanel8.AllowDrop = True
        Me.NtsPanel8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel8.Appearance.Options.UseBackColor = True
        Me.NtsPanel8.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel8.Controls.Add(Me.grModPag)
        Me.NtsPanel8.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel8.FreeLayout = False
        Me.NtsPanel8.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel8.Manager = Nothing
        Me.NtsPanel8.Name = "NtsPanel8"
        Me.NtsPanel8.NTSAutoScroll = False
        Me.NtsPanel8.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel8.TabIndex = 2
        '
        'grModPag
        '
        Me.grModPag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grModPag.Location = New System.Drawing.Point(0, 0)
        Me.grModPag.MainView = Me.grvModPag
        Me.grModPag.Name = "grModPag"
        Me.grModPag.Size = New System.Drawing.Size(678, 380)
        Me.grModPag.TabIndex = 1
        Me.grModPag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvModPag})
        '
        'grvModPag
        '
        Me.grvModPag.ActiveFilterEnabled = False
        Me.grvModPag.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.modalitapagamentofp, Me.id_tipopagamentofp, Me.id_sottotipopagamentofp})
        Me.grvModPag.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvModPag.Enabled = True
        Me.grvModPag.GridControl = Me.grModPag
        Me.grvModPag.MinRowHeight = 24
        Me.grvModPag.Name = "grvModPag"
        Me.grvModPag.NTSForceShowGroupPanel = -9
        Me.grvModPag.NTSPictureChecked = ""
        Me.grvModPag.NTSPictureUnchecked = ""
        Me.grvModPag.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvModPag.OptionsNavigation.UseTabKey = False
        Me.grvModPag.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvModPag.OptionsView.ColumnAutoWidth = False
        Me.grvModPag.OptionsView.EnableAppearanceEvenRow = True
        Me.grvModPag.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvModPag.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvModPag.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvModPag.OptionsView.ShowGroupPanel = False
        Me.grvModPag.RowHeight = 14
        '
        'modalitapagamentofp
        '
        Me.modalitapagamentofp.AppearanceCell.Options.UseBackColor = True
        Me.modalitapagamentofp.AppearanceCell.Options.UseTextOptions = True
        Me.modalitapagamentofp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.modalitapagamentofp.Caption = "Modalità" & Global.Microsoft.VisualBasic.ChrW(160) & " pagamento"
        Me.modalitapagamentofp.Enabled = True
        Me.modalitapagamentofp.FieldName = "modalitapagamentofp"
        Me.modalitapagamentofp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.modalitapagamentofp.Name = "modalitapagamentofp"
        Me.modalitapagamentofp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.modalitapagamentofp.OptionsFilter.AllowFilter = False
        Me.modalitapagamentofp.Visible = True
        Me.modalitapagamentofp.VisibleIndex = 0
        Me.modalitapagamentofp.Width = 200
        '
        'id_tipopagamentofp
        '
        Me.id_tipopagamentofp.AppearanceCell.Options.UseBackColor = True
        Me.id_tipopagamentofp.AppearanceCell.Options.UseTextOptions = True
        Me.id_tipopagamentofp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.id_tipopagamentofp.Caption = "Tipo pagamento"
        Me.id_tipopagamentofp.Enabled = True
        Me.id_tipopagamentofp.FieldName = "id_tipopagamentofp"
        Me.id_tipopagamentofp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_tipopagamentofp.Name = "id_tipopagamentofp"
        Me.id_tipopagamentofp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.id_tipopagamentofp.OptionsFilter.AllowFilter = False
        Me.id_tipopagamentofp.Visible = True
        Me.id_tipopagamentofp.VisibleIndex = 1
        Me.id_tipopagamentofp.Width = 200
        '
        'id_sottotipopagamentofp
        '
        Me.id_sottotipopagamentofp.AppearanceCell.Options.UseBackColor = True
        Me.id_sottotipopagamentofp.AppearanceCell.Options.UseTextOptions = True
        Me.id_sottotipopagamentofp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.id_sottotipopagamentofp.Caption = "Sottotipo pagamento"
        Me.id_sottotipopagamentofp.Enabled = True
        Me.id_sottotipopagamentofp.FieldName = "id_sottotipopagamentofp"
        Me.id_sottotipopagamentofp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_sottotipopagamentofp.Name = "id_sottotipopagamentofp"
        Me.id_sottotipopagamentofp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.id_sottotipopagamentofp.OptionsFilter.AllowFilter = False
        Me.id_sottotipopagamentofp.Visible = True
        Me.id_sottotipopagamentofp.VisibleIndex = 2
        Me.id_sottotipopagamentofp.Width = 200
        '
        'tbpNatura
        '
        Me.tbpNatura.AccessibleDescription = "tbpNatura"
        Me.tbpNatura.AllowDrop = True
        Me.tbpNatura.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpNatura.Appearance.Header.Options.UseFont = True
        Me.tbpNatura.Controls.Add(Me.NtsPanel1)
        Me.tbpNatura.Enable = True
        Me.tbpNatura.Name = "tbpNatura"
        Me.tbpNatura.Size = New System.Drawing.Size(678, 380)
        Me.tbpNatura.Tag = "Natura"
        Me.tbpNatura.Text = "Natura"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.AllowDrop = True
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.grdCodIva)
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel1.FreeLayout = False
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel1.Manager = Nothing
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.NTSAutoScroll = False
        Me.NtsPanel1.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel1.TabIndex = 0
        '
        'grdCodIva
        '
        Me.grdCodIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCodIva.Location = New System.Drawing.Point(0, 0)
        Me.grdCodIva.MainView = Me.grvCodIva
        Me.grdCodIva.Name = "grdCodIva"
        Me.grdCodIva.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.grdCodIva.Size = New System.Drawing.Size(678, 380)
        Me.grdCodIva.TabIndex = 0
        Me.grdCodIva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCodIva})
        '
        'grvCodIva
        '
        Me.grvCodIva.ActiveFilterEnabled = False
        Me.grvCodIva.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvCodIva.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvCodIva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_codiceiva, Me.xx_descrcodiceiva, Me.natura})
        Me.grvCodIva.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCodIva.Enabled = True
        Me.grvCodIva.GridControl = Me.grdCodIva
        Me.grvCodIva.MinRowHeight = 24
        Me.grvCodIva.Name = "grvCodIva"
        Me.grvCodIva.NTSForceShowGroupPanel = -9
        Me.grvCodIva.NTSPictureChecked = ""
        Me.grvCodIva.NTSPictureUnchecked = ""
        Me.grvCodIva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCodIva.OptionsNavigation.UseTabKey = False
        Me.grvCodIva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCodIva.OptionsView.ColumnAutoWidth = False
        Me.grvCodIva.OptionsView.EnableAppearanceEvenRow = True
        Me.grvCodIva.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCodIva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCodIva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCodIva.OptionsView.ShowGroupPanel = False
        Me.grvCodIva.RowHeight = 24
        '
        'id_codiceiva
        '
        Me.id_codiceiva.AppearanceCell.Options.UseBackColor = True
        Me.id_codiceiva.AppearanceCell.Options.UseTextOptions = True
        Me.id_codiceiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.id_codiceiva.Caption = "Codice Iva"
        Me.id_codiceiva.Enabled = True
        Me.id_codiceiva.FieldName = "id_codiceiva"
        Me.id_codiceiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_codiceiva.Name = "id_codiceiva"
        Me.id_codiceiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.id_codiceiva.OptionsFilter.AllowFilter = False
        Me.id_codiceiva.Visible = True
        Me.id_codiceiva.VisibleIndex = 0
        Me.id_codiceiva.Width = 96
        '
        'xx_descrcodiceiva
        '
        Me.xx_descrcodiceiva.AppearanceCell.Options.UseBackColor = True
        Me.xx_descrcodiceiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descrcodiceiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_descrcodiceiva.Caption = "Descrizione Cod. Iva"
        Me.xx_descrcodiceiva.Enabled = False
        Me.xx_descrcodiceiva.FieldName = "xx_descrcodiceiva"
        Me.xx_descrcodiceiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descrcodiceiva.Name = "xx_descrcodiceiva"
        Me.xx_descrcodiceiva.OptionsColumn.AllowEdit = False
        Me.xx_descrcodiceiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_descrcodiceiva.OptionsColumn.ReadOnly = True
        Me.xx_descrcodiceiva.OptionsFilter.AllowFilter = False
        Me.xx_descrcodiceiva.Visible = True
        Me.xx_descrcodiceiva.VisibleIndex = 1
        Me.xx_descrcodiceiva.Width = 185
        '
        'natura
        '
        Me.natura.AppearanceCell.Options.UseBackColor = True
        Me.natura.AppearanceCell.Options.UseTextOptions = True
        Me.natura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.natura.Caption = "Natura"
        Me.natura.Enabled = True
        Me.natura.FieldName = "natura"
        Me.natura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.natura.Name = "natura"
        Me.natura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.natura.OptionsFilter.AllowFilter = False
        Me.natura.Visible = True
        Me.natura.VisibleIndex = 2
        Me.natura.Width = 340
        '
        'tbpCausaliPag
        '
        Me.tbpCausaliPag.AccessibleDescription = "tbpCausaliPag"
        Me.tbpCausaliPag.AllowDrop = True
        Me.tbpCausaliPag.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpCausaliPag.Appearance.Header.Options.UseFont = True
        Me.tbpCausaliPag.Controls.Add(Me.NtsPanel3)
        Me.tbpCausaliPag.Enable = True
        Me.tbpCausaliPag.Name = "tbpCausaliPag"
        Me.tbpCausaliPag.Size = New System.Drawing.Size(678, 380)
        Me.tbpCausaliPag.Tag = "CausalePagamento"
        Me.tbpCausaliPag.Text = "Causali Pag."
        '
        'NtsPanel3
        '
        Me.NtsPanel3.AllowDrop = True
        Me.NtsPanel3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel3.Appearance.Options.UseBackColor = True
        Me.NtsPanel3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel3.Controls.Add(Me.grdCausPag)
        Me.NtsPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel3.FreeLayout = False
        Me.NtsPanel3.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel3.Manager = Nothing
        Me.NtsPanel3.Name = "NtsPanel3"
        Me.NtsPanel3.NTSAutoScroll = False
        Me.NtsPanel3.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel3.TabIndex = 0
        '
        'grdCausPag
        '
        Me.grdCausPag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCausPag.Location = New System.Drawing.Point(0, 0)
        Me.grdCausPag.MainView = Me.grvCausPag
        Me.grdCausPag.Name = "grdCausPag"
        Me.grdCausPag.Size = New System.Drawing.Size(678, 380)
        Me.grdCausPag.TabIndex = 0
        Me.grdCausPag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCausPag})
        '
        'grvCausPag
        '
        Me.grvCausPag.ActiveFilterEnabled = False
        Me.grvCausPag.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codice_causpag, Me.causalepagamento})
        Me.grvCausPag.Enabled = True
        Me.grvCausPag.GridControl = Me.grdCausPag
        Me.grvCausPag.MinRowHeight = 24
        Me.grvCausPag.Name = "grvCausPag"
        Me.grvCausPag.NTSForceShowGroupPanel = -9
        Me.grvCausPag.NTSPictureChecked = ""
        Me.grvCausPag.NTSPictureUnchecked = ""
        Me.grvCausPag.OptionsCustomization.AllowRowSizing = True
        Me.grvCausPag.OptionsFilter.AllowFilterEditor = False
        Me.grvCausPag.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCausPag.OptionsNavigation.UseTabKey = False
        Me.grvCausPag.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCausPag.OptionsView.ColumnAutoWidth = False
        Me.grvCausPag.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCausPag.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCausPag.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCausPag.OptionsView.ShowGroupPanel = False
        Me.grvCausPag.RowHeight = 24
        '
        'codice_causpag
        '
        Me.codice_causpag.AppearanceCell.Options.UseBackColor = True
        Me.codice_causpag.AppearanceCell.Options.UseTextOptions = True
        Me.codice_causpag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codice_causpag.Caption = "Codice"
        Me.codice_causpag.Enabled = True
        Me.codice_causpag.FieldName = "codice_causpag"
        Me.codice_causpag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codice_causpag.Name = "codice_causpag"
        Me.codice_causpag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codice_causpag.OptionsFilter.AllowFilter = False
        Me.codice_causpag.Visible = True
        Me.codice_causpag.VisibleIndex = 0
        Me.codice_causpag.Width = 77
        '
        'causalepagamento
        '
        Me.causalepagamento.AppearanceCell.Options.UseBackColor = True
        Me.causalepagamento.AppearanceCell.Options.UseTextOptions = True
        Me.causalepagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.causalepagamento.Caption = "Causale Pagamento"
        Me.causalepagamento.Enabled = True
        Me.causalepagamento.FieldName = "causalepagamento"
        Me.causalepagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.causalepagamento.Name = "causalepagamento"
        Me.causalepagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.causalepagamento.OptionsFilter.AllowFilter = False
        Me.causalepagamento.Visible = True
        Me.causalepagamento.VisibleIndex = 1
        Me.causalepagamento.Width = 311
        '
        'tbpCondizioniPag
        '
        Me.tbpCondizioniPag.AccessibleDescription = "tbpCondizioniPag"
        Me.tbpCondizioniPag.AllowDrop = True
        Me.tbpCondizioniPag.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpCondizioniPag.Appearance.Header.Options.UseFont = True
        Me.tbpCondizioniPag.Controls.Add(Me.NtsPanel4)
        Me.tbpCondizioniPag.Enable = True
        Me.tbpCondizioniPag.Name = "tbpCondizioniPag"
        Me.tbpCondizioniPag.Size = New System.Drawing.Size(678, 380)
        Me.tbpCondizioniPag.Tag = "CondizionePagamento"
        Me.tbpCondizioniPag.Text = "Condizioni Pag."
        '
        'NtsPanel4
        '
        Me.NtsPanel4.AllowDrop = True
        Me.NtsPanel4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel4.Appearance.Options.UseBackColor = True
        Me.NtsPanel4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel4.Controls.Add(Me.grdCondPag)
        Me.NtsPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel4.FreeLayout = False
        Me.NtsPanel4.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel4.Manager = Nothing
        Me.NtsPanel4.Name = "NtsPanel4"
        Me.NtsPanel4.NTSAutoScroll = False
        Me.NtsPanel4.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel4.TabIndex = 0
        '
        'grdCondPag
        '
        Me.grdCondPag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCondPag.Location = New System.Drawing.Point(0, 0)
        Me.grdCondPag.MainView = Me.grvCondPag
        Me.grdCondPag.Name = "grdCondPag"
        Me.grdCondPag.Size = New System.Drawing.Size(678, 380)
        Me.grdCondPag.TabIndex = 0
        Me.grdCondPag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCondPag})
        '
        'grvCondPag
        '
        Me.grvCondPag.ActiveFilterEnabled = False
        Me.grvCondPag.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvCondPag.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvCondPag.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codice_condpag, Me.condizionepagamento})
        Me.grvCondPag.Enabled = True
        Me.grvCondPag.GridControl = Me.grdCondPag
        Me.grvCondPag.MinRowHeight = 24
        Me.grvCondPag.Name = "grvCondPag"
        Me.grvCondPag.NTSForceShowGroupPanel = -9
        Me.grvCondPag.NTSPictureChecked = ""
        Me.grvCondPag.NTSPictureUnchecked = ""
        Me.grvCondPag.OptionsCustomization.AllowRowSizing = True
        Me.grvCondPag.OptionsFilter.AllowFilterEditor = False
        Me.grvCondPag.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCondPag.OptionsNavigation.UseTabKey = False
        Me.grvCondPag.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCondPag.OptionsView.ColumnAutoWidth = False
        Me.grvCondPag.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCondPag.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCondPag.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCondPag.OptionsView.ShowGroupPanel = False
        Me.grvCondPag.RowHeight = 24
        '
        'codice_condpag
        '
        Me.codice_condpag.AppearanceCell.Options.UseBackColor = True
        Me.codice_condpag.AppearanceCell.Options.UseTextOptions = True
        Me.codice_condpag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codice_condpag.Caption = "Codice"
        Me.codice_condpag.Enabled = True
        Me.codice_condpag.FieldName = "codice_condpag"
        Me.codice_condpag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codice_condpag.Name = "codice_condpag"
        Me.codice_condpag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codice_condpag.OptionsFilter.AllowFilter = False
        Me.codice_condpag.Visible = True
        Me.codice_condpag.VisibleIndex = 0
        Me.codice_condpag.Width = 77
        '
        'condizionepagamento
        '
        Me.condizionepagamento.AppearanceCell.Options.UseBackColor = True
        Me.condizionepagamento.AppearanceCell.Options.UseTextOptions = True
        Me.condizionepagamento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.condizionepagamento.Caption = "Condizione Pagamento"
        Me.condizionepagamento.Enabled = True
        Me.condizionepagamento.FieldName = "condizionepagamento"
        Me.condizionepagamento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.condizionepagamento.Name = "condizionepagamento"
        Me.condizionepagamento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.condizionepagamento.OptionsFilter.AllowFilter = False
        Me.condizionepagamento.Visible = True
        Me.condizionepagamento.VisibleIndex = 1
        Me.condizionepagamento.Width = 311
        '
        'tbpTipiCassa
        '
        Me.tbpTipiCassa.AccessibleDescription = "tbpTipiCassa"
        Me.tbpTipiCassa.AllowDrop = True
        Me.tbpTipiCassa.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpTipiCassa.Appearance.Header.Options.UseFont = True
        Me.tbpTipiCassa.Controls.Add(Me.NtsPanel5)
        Me.tbpTipiCassa.Enable = True
        Me.tbpTipiCassa.Name = "tbpTipiCassa"
        Me.tbpTipiCassa.Size = New System.Drawing.Size(678, 380)
        Me.tbpTipiCassa.Tag = "TipoCassa"
        Me.tbpTipiCassa.Text = "Tipi Cassa"
        '
        'NtsPanel5
        '
        Me.NtsPanel5.AllowDrop = True
        Me.NtsPanel5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel5.Appearance.Options.UseBackColor = True
        Me.NtsPanel5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel5.Controls.Add(Me.grdTipCass)
        Me.NtsPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel5.FreeLayout = False
        Me.NtsPanel5.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel5.Manager = Nothing
        Me.NtsPanel5.Name = "NtsPanel5"
        Me.NtsPanel5.NTSAutoScroll = False
        Me.NtsPanel5.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel5.TabIndex = 0
        '
        'grdTipCass
        '
        Me.grdTipCass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTipCass.Location = New System.Drawing.Point(0, 0)
        Me.grdTipCass.MainView = Me.grvTipCass
        Me.grdTipCass.Name = "grdTipCass"
        Me.grdTipCass.Size = New System.Drawing.Size(678, 380)
        Me.grdTipCass.TabIndex = 0
        Me.grdTipCass.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTipCass})
        '
        'grvTipCass
        '
        Me.grvTipCass.ActiveFilterEnabled = False
        Me.grvTipCass.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvTipCass.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvTipCass.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codice_tipcass, Me.tipocassa})
        Me.grvTipCass.Enabled = True
        Me.grvTipCass.GridControl = Me.grdTipCass
        Me.grvTipCass.MinRowHeight = 24
        Me.grvTipCass.Name = "grvTipCass"
        Me.grvTipCass.NTSForceShowGroupPanel = -9
        Me.grvTipCass.NTSPictureChecked = ""
        Me.grvTipCass.NTSPictureUnchecked = ""
        Me.grvTipCass.OptionsCustomization.AllowRowSizing = True
        Me.grvTipCass.OptionsFilter.AllowFilterEditor = False
        Me.grvTipCass.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTipCass.OptionsNavigation.UseTabKey = False
        Me.grvTipCass.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTipCass.OptionsView.ColumnAutoWidth = False
        Me.grvTipCass.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTipCass.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTipCass.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTipCass.OptionsView.ShowGroupPanel = False
        Me.grvTipCass.RowHeight = 24
        '
        'codice_tipcass
        '
        Me.codice_tipcass.AppearanceCell.Options.UseBackColor = True
        Me.codice_tipcass.AppearanceCell.Options.UseTextOptions = True
        Me.codice_tipcass.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codice_tipcass.Caption = "Codice"
        Me.codice_tipcass.Enabled = True
        Me.codice_tipcass.FieldName = "codice_tipcass"
        Me.codice_tipcass.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codice_tipcass.Name = "codice_tipcass"
        Me.codice_tipcass.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codice_tipcass.OptionsFilter.AllowFilter = False
        Me.codice_tipcass.Visible = True
        Me.codice_tipcass.VisibleIndex = 0
        Me.codice_tipcass.Width = 77
        '
        'tipocassa
        '
        Me.tipocassa.AppearanceCell.Options.UseBackColor = True
        Me.tipocassa.AppearanceCell.Options.UseTextOptions = True
        Me.tipocassa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tipocassa.Caption = "Tipo cassa"
        Me.tipocassa.Enabled = True
        Me.tipocassa.FieldName = "tipocassa"
        Me.tipocassa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tipocassa.Name = "tipocassa"
        Me.tipocassa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tipocassa.OptionsFilter.AllowFilter = False
        Me.tipocassa.Visible = True
        Me.tipocassa.VisibleIndex = 1
        Me.tipocassa.Width = 311
        '
        'tbpTipiRitenuta
        '
        Me.tbpTipiRitenuta.AccessibleDescription = "tbpTipiRitenuta"
        Me.tbpTipiRitenuta.AllowDrop = True
        Me.tbpTipiRitenuta.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpTipiRitenuta.Appearance.Header.Options.UseFont = True
        Me.tbpTipiRitenuta.Controls.Add(Me.NtsPanel6)
        Me.tbpTipiRitenuta.Enable = True
        Me.tbpTipiRitenuta.Name = "tbpTipiRitenuta"
        Me.tbpTipiRitenuta.Size = New System.Drawing.Size(678, 380)
        Me.tbpTipiRitenuta.Tag = "TipoRitenuta"
        Me.tbpTipiRitenuta.Text = "Tipi Ritenuta"
        '
        'NtsPanel6
        '
        Me.NtsPanel6.AllowDrop = True
        Me.NtsPanel6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel6.Appearance.Options.UseBackColor = True
        Me.NtsPanel6.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel6.Controls.Add(Me.grdTipRit)
        Me.NtsPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel6.FreeLayout = False
        Me.NtsPanel6.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel6.Manager = Nothing
        Me.NtsPanel6.Name = "NtsPanel6"
        Me.NtsPanel6.NTSAutoScroll = False
        Me.NtsPanel6.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel6.TabIndex = 0
        '
        'grdTipRit
        '
        Me.grdTipRit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTipRit.Location = New System.Drawing.Point(0, 0)
        Me.grdTipRit.MainView = Me.grvTipRit
        Me.grdTipRit.Name = "grdTipRit"
        Me.grdTipRit.Size = New System.Drawing.Size(678, 380)
        Me.grdTipRit.TabIndex = 0
        Me.grdTipRit.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTipRit})
        '
        'grvTipRit
        '
        Me.grvTipRit.ActiveFilterEnabled = False
        Me.grvTipRit.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvTipRit.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvTipRit.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codice_tiprit, Me.tiporitenuta})
        Me.grvTipRit.Enabled = True
        Me.grvTipRit.GridControl = Me.grdTipRit
        Me.grvTipRit.MinRowHeight = 24
        Me.grvTipRit.Name = "grvTipRit"
        Me.grvTipRit.NTSForceShowGroupPanel = -9
        Me.grvTipRit.NTSPictureChecked = ""
        Me.grvTipRit.NTSPictureUnchecked = ""
        Me.grvTipRit.OptionsCustomization.AllowRowSizing = True
        Me.grvTipRit.OptionsFilter.AllowFilterEditor = False
        Me.grvTipRit.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTipRit.OptionsNavigation.UseTabKey = False
        Me.grvTipRit.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTipRit.OptionsView.ColumnAutoWidth = False
        Me.grvTipRit.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTipRit.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTipRit.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTipRit.OptionsView.ShowGroupPanel = False
        Me.grvTipRit.RowHeight = 24
        '
        'codice_tiprit
        '
        Me.codice_tiprit.AppearanceCell.Options.UseBackColor = True
        Me.codice_tiprit.AppearanceCell.Options.UseTextOptions = True
        Me.codice_tiprit.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codice_tiprit.Caption = "Codice"
        Me.codice_tiprit.Enabled = True
        Me.codice_tiprit.FieldName = "codice_tiprit"
        Me.codice_tiprit.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codice_tiprit.Name = "codice_tiprit"
        Me.codice_tiprit.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codice_tiprit.OptionsFilter.AllowFilter = False
        Me.codice_tiprit.Visible = True
        Me.codice_tiprit.VisibleIndex = 0
        Me.codice_tiprit.Width = 77
        '
        'tiporitenuta
        '
        Me.tiporitenuta.AppearanceCell.Options.UseBackColor = True
        Me.tiporitenuta.AppearanceCell.Options.UseTextOptions = True
        Me.tiporitenuta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tiporitenuta.Caption = "Tipo Ritenuta"
        Me.tiporitenuta.Enabled = True
        Me.tiporitenuta.FieldName = "tiporitenuta"
        Me.tiporitenuta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tiporitenuta.Name = "tiporitenuta"
        Me.tiporitenuta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tiporitenuta.OptionsFilter.AllowFilter = False
        Me.tiporitenuta.Visible = True
        Me.tiporitenuta.VisibleIndex = 1
        Me.tiporitenuta.Width = 311
        '
        'tbpTipiDocumento
        '
        Me.tbpTipiDocumento.AccessibleDescription = "tbpTipiDocumento"
        Me.tbpTipiDocumento.AllowDrop = True
        Me.tbpTipiDocumento.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpTipiDocumento.Appearance.Header.Options.UseFont = True
        Me.tbpTipiDocumento.Controls.Add(Me.NtsPanel7)
        Me.tbpTipiDocumento.Enable = True
        Me.tbpTipiDocumento.Name = "tbpTipiDocumento"
        Me.tbpTipiDocumento.Size = New System.Drawing.Size(678, 380)
        Me.tbpTipiDocumento.Tag = "TipoDocumento"
        Me.tbpTipiDocumento.Text = "Tipi Documento"
        '
        'NtsPanel7
        '
        Me.NtsPanel7.AllowDrop = True
        Me.NtsPanel7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel7.Appearance.Options.UseBackColor = True
        Me.NtsPanel7.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel7.Controls.Add(Me.grdTipDoc)
        Me.NtsPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel7.FreeLayout = False
        Me.NtsPanel7.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel7.Manager = Nothing
        Me.NtsPanel7.Name = "NtsPanel7"
        Me.NtsPanel7.NTSAutoScroll = False
        Me.NtsPanel7.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel7.TabIndex = 0
        '
        'grdTipDoc
        '
        Me.grdTipDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTipDoc.Location = New System.Drawing.Point(0, 0)
        Me.grdTipDoc.MainView = Me.grvTipDoc
        Me.grdTipDoc.Name = "grdTipDoc"
        Me.grdTipDoc.Size = New System.Drawing.Size(678, 380)
        Me.grdTipDoc.TabIndex = 0
        Me.grdTipDoc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTipDoc})
        '
        'grvTipDoc
        '
        Me.grvTipDoc.ActiveFilterEnabled = False
        Me.grvTipDoc.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codice_tipdoc, Me.tipodocumento})
        Me.grvTipDoc.Enabled = True
        Me.grvTipDoc.GridControl = Me.grdTipDoc
        Me.grvTipDoc.MinRowHeight = 24
        Me.grvTipDoc.Name = "grvTipDoc"
        Me.grvTipDoc.NTSForceShowGroupPanel = -9
        Me.grvTipDoc.NTSPictureChecked = ""
        Me.grvTipDoc.NTSPictureUnchecked = ""
        Me.grvTipDoc.OptionsCustomization.AllowRowSizing = True
        Me.grvTipDoc.OptionsFilter.AllowFilterEditor = False
        Me.grvTipDoc.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTipDoc.OptionsNavigation.UseTabKey = False
        Me.grvTipDoc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTipDoc.OptionsView.ColumnAutoWidth = False
        Me.grvTipDoc.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvTipDoc.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTipDoc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvTipDoc.OptionsView.ShowGroupPanel = False
        Me.grvTipDoc.RowHeight = 24
        '
        'codice_tipdoc
        '
        Me.codice_tipdoc.AppearanceCell.Options.UseBackColor = True
        Me.codice_tipdoc.AppearanceCell.Options.UseTextOptions = True
        Me.codice_tipdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codice_tipdoc.Caption = "Codice"
        Me.codice_tipdoc.Enabled = True
        Me.codice_tipdoc.FieldName = "codice_tipdoc"
        Me.codice_tipdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codice_tipdoc.Name = "codice_tipdoc"
        Me.codice_tipdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.codice_tipdoc.OptionsFilter.AllowFilter = False
        Me.codice_tipdoc.Visible = True
        Me.codice_tipdoc.VisibleIndex = 0
        Me.codice_tipdoc.Width = 77
        '
        'tipodocumento
        '
        Me.tipodocumento.AppearanceCell.Options.UseBackColor = True
        Me.tipodocumento.AppearanceCell.Options.UseTextOptions = True
        Me.tipodocumento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tipodocumento.Caption = "Tipo Documento"
        Me.tipodocumento.Enabled = True
        Me.tipodocumento.FieldName = "tipodocumento"
        Me.tipodocumento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tipodocumento.Name = "tipodocumento"
        Me.tipodocumento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.tipodocumento.OptionsFilter.AllowFilter = False
        Me.tipodocumento.Visible = True
        Me.tipodocumento.VisibleIndex = 1
        Me.tipodocumento.Width = 311
        '
        'tbpCaratteriSpec
        '
        Me.tbpCaratteriSpec.AllowDrop = True
        Me.tbpCaratteriSpec.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpCaratteriSpec.Appearance.Header.Options.UseFont = True
        Me.tbpCaratteriSpec.Controls.Add(Me.NtsPanel9)
        Me.tbpCaratteriSpec.Enable = True
        Me.tbpCaratteriSpec.Name = "tbpCaratteriSpec"
        Me.tbpCaratteriSpec.Size = New System.Drawing.Size(678, 380)
        Me.tbpCaratteriSpec.Tag = "Carattere"
        Me.tbpCaratteriSpec.Text = "Caratteri Speciali"
        '
        'NtsPanel9
        '
        Me.NtsPanel9.AllowDrop = True
        Me.NtsPanel9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel9.Appearance.Options.UseBackColor = True
        Me.NtsPanel9.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel9.Controls.Add(Me.grdCarSpec)
        Me.NtsPanel9.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel9.FreeLayout = False
        Me.NtsPanel9.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel9.Manager = Nothing
        Me.NtsPanel9.Name = "NtsPanel9"
        Me.NtsPanel9.NTSAutoScroll = False
        Me.NtsPanel9.Size = New System.Drawing.Size(678, 380)
        Me.NtsPanel9.TabIndex = 2
        '
        'grdCarSpec
        '
        Me.grdCarSpec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCarSpec.Location = New System.Drawing.Point(0, 0)
        Me.grdCarSpec.MainView = Me.grvCarSpec
        Me.grdCarSpec.Name = "grdCarSpec"
        Me.grdCarSpec.Size = New System.Drawing.Size(678, 380)
        Me.grdCarSpec.TabIndex = 2
        Me.grdCarSpec.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCarSpec})
        '
        'grvCarSpec
        '
        Me.grvCarSpec.ActiveFilterEnabled = False
        Me.grvCarSpec.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.id_char, Me.carattere, Me.sostituzione})
        Me.grvCarSpec.Enabled = True
        Me.grvCarSpec.GridControl = Me.grdCarSpec
        Me.grvCarSpec.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali par" & _
    "ziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvCarSpec.MinRowHeight = 14
        Me.grvCarSpec.Name = "grvCarSpec"
        Me.grvCarSpec.NTSForceShowGroupPanel = -9
        Me.grvCarSpec.NTSPictureChecked = ""
        Me.grvCarSpec.NTSPictureUnchecked = ""
        Me.grvCarSpec.OptionsCustomization.AllowRowSizing = True
        Me.grvCarSpec.OptionsFilter.AllowFilterEditor = False
        Me.grvCarSpec.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCarSpec.OptionsNavigation.UseTabKey = False
        Me.grvCarSpec.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCarSpec.OptionsView.ColumnAutoWidth = False
        Me.grvCarSpec.OptionsView.ShowGroupPanel = False
        Me.grvCarSpec.RowHeight = 14
        '
        'id_char
        '
        Me.id_char.AppearanceCell.Options.UseBackColor = True
        Me.id_char.AppearanceCell.Options.UseTextOptions = True
        Me.id_char.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.id_char.Caption = "ID_Char"
        Me.id_char.Enabled = False
        Me.id_char.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.id_char.Name = "id_char"
        Me.id_char.OptionsColumn.AllowEdit = False
        Me.id_char.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.id_char.OptionsColumn.ReadOnly = True
        Me.id_char.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.id_char.Visible = True
        Me.id_char.VisibleIndex = 0
        '
        'carattere
        '
        Me.carattere.AppearanceCell.Options.UseBackColor = True
        Me.carattere.AppearanceCell.Options.UseTextOptions = True
        Me.carattere.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.carattere.Caption = "Carattere"
        Me.carattere.Enabled = False
        Me.carattere.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.carattere.Name = "carattere"
        Me.carattere.OptionsColumn.AllowEdit = False
        Me.carattere.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.carattere.OptionsColumn.ReadOnly = True
        Me.carattere.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.carattere.Visible = True
        Me.carattere.VisibleIndex = 1
        '
        'sostituzione
        '
        Me.sostituzione.AppearanceCell.Options.UseBackColor = True
        Me.sostituzione.AppearanceCell.Options.UseTextOptions = True
        Me.sostituzione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.sostituzione.Caption = "Sostituzione"
        Me.sostituzione.Enabled = True
        Me.sostituzione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.sostituzione.Name = "sostituzione"
        Me.sostituzione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.sostituzione.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.sostituzione.Visible = True
        Me.sostituzione.VisibleIndex = 2
        '
        'NtsButton1
        '
        Me.NtsButton1.ImageText = ""
        Me.NtsButton1.Location = New System.Drawing.Point(222, 97)
        Me.NtsButton1.Name = "NtsButton1"
        Me.NtsButton1.Size = New System.Drawing.Size(75, 23)
        Me.NtsButton1.TabIndex = 0
        Me.NtsButton1.Text = "NtsButton1"
        '
        'FRMQQMAPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 442)
        Me.Controls.Add(Me.tbMap)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMQQMAPT"
        Me.Text = "MAP TABELLE FATTURAZIONE ELETTRONICA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbMap.ResumeLayout(False)
        Me.tbpModalitaPagamento.ResumeLayout(False)
        CType(Me.NtsPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel2.ResumeLayout(False)
        CType(Me.grTipPag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTipPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpModalitaPagamentoFP.ResumeLayout(False)
        CType(Me.NtsPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel8.ResumeLayout(False)
        CType(Me.grModPag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvModPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpNatura.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.grdCodIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCodIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpCausaliPag.ResumeLayout(False)
        CType(Me.NtsPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel3.ResumeLayout(False)
        CType(Me.grdCausPag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCausPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpCondizioniPag.ResumeLayout(False)
        CType(Me.NtsPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel4.ResumeLayout(False)
        CType(Me.grdCondPag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCondPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpTipiCassa.ResumeLayout(False)
        CType(Me.NtsPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel5.ResumeLayout(False)
        CType(Me.grdTipCass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTipCass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpTipiRitenuta.ResumeLayout(False)
        CType(Me.NtsPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel6.ResumeLayout(False)
        CType(Me.grdTipRit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTipRit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpTipiDocumento.ResumeLayout(False)
        CType(Me.NtsPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel7.ResumeLayout(False)
        CType(Me.grdTipDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTipDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpCaratteriSpec.ResumeLayout(False)
        CType(Me.NtsPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel9.ResumeLayout(False)
        CType(Me.grdCarSpec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCarSpec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
