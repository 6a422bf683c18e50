Partial Class FRMCHECKFE
    Inherits FRM__CHIL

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

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCHECKFE))
        Me.tlbManager = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbPulisciFiltri = New SytaVan.NTSBarMenuItem()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbApri = New SytaVan.NTSBarButtonItem()
        Me.tlbMenuRecord = New SytaVan.NTSBarButtonItem()
        Me.tlbDocumento = New SytaVan.NTSBarSubItem()
        Me.tlbApriAnagraficaCli = New SytaVan.NTSBarMenuItem()
        Me.tlbApriDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbNavigazioneDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbViewXml = New SytaVan.NTSBarMenuItem()
        Me.tlbViewConXslt = New SytaVan.NTSBarMenuItem()
        Me.tlbViewConXsltDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbViewConVisualizzatore = New SytaVan.NTSBarMenuItem()
        Me.lblStatoAzione = New SytaVan.NTSLabel()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.grCheck = New SytaVan.NTSGrid()
        Me.grvCheck = New SytaVan.NTSGridView()
        Me.cc_Anomalia = New SytaVan.NTSGridColumn()
        Me.xx_tipork = New SytaVan.NTSGridColumn()
        Me.hh_anno = New SytaVan.NTSGridColumn()
        Me.hh_serie = New SytaVan.NTSGridColumn()
        Me.hh_numdoc = New SytaVan.NTSGridColumn()
        Me.xx_datdoc = New SytaVan.NTSGridColumn()
        Me.hh_xxconto = New SytaVan.NTSGridColumn()
        Me.hh_xxconto_des = New SytaVan.NTSGridColumn()
        Me.xx_tipo = New SytaVan.NTSGridColumn()
        Me.hh_xxtotdoc = New SytaVan.NTSGridColumn()
        Me.xx_nome_file_orig = New SytaVan.NTSGridColumn()
        Me.xx_stato = New SytaVan.NTSGridColumn()
        Me.hh_id_datigenerali = New SytaVan.NTSGridColumn()
        Me.gbFiltri = New SytaVan.NTSGroupBox()
        Me.gbDateInizFE = New SytaVan.NTSGroupBox()
        Me.edDataInizFE_Estero = New SytaVan.NTSTextBoxData()
        Me.edDataInizFE_PA = New SytaVan.NTSTextBoxData()
        Me.edDataInizFE_PR = New SytaVan.NTSTextBoxData()
        Me.lbDataInizFE_Estero = New SytaVan.NTSLabel()
        Me.lbDataInizFE_PA = New SytaVan.NTSLabel()
        Me.lbDataInizFE_PR = New SytaVan.NTSLabel()
        Me.lbStatoInvioDoceasy = New SytaVan.NTSLabel()
        Me.cmbStatoInvioDocEasy = New SytaVan.NTSComboBox()
        Me.cbTipoCliente = New SytaVan.NTSComboBox()
        Me.lbTipoCliente = New SytaVan.NTSLabel()
        Me.lbTipoDoc = New SytaVan.NTSLabel()
        Me.cmbStato = New SytaVan.NTSComboBox()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.edAConto = New SytaVan.NTSTextBoxNum()
        Me.edDaConto = New SytaVan.NTSTextBoxNum()
        Me.lbStato = New SytaVan.NTSLabel()
        Me.cmbTipoDoc = New SytaVan.NTSComboBox()
        Me.cmdCheck = New SytaVan.NTSButton()
        Me.lbNumero = New SytaVan.NTSLabel()
        Me.edANumero = New SytaVan.NTSTextBoxNum()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.edASerie = New SytaVan.NTSTextBoxStr()
        Me.lbData = New SytaVan.NTSLabel()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaSerie = New SytaVan.NTSTextBoxStr()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.lbSerie = New SytaVan.NTSLabel()
        Me.edDaNumero = New SytaVan.NTSTextBoxNum()
        Me.pnTop = New SytaVan.NTSPanel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFiltri.SuspendLayout()
        CType(Me.gbDateInizFE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDateInizFE.SuspendLayout()
        CType(Me.edDataInizFE_Estero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizFE_PA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizFE_PR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatoInvioDocEasy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipoCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        Me.SuspendLayout()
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
        Me.tlbManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbApri, Me.tlbGuida, Me.tlbEsci, Me.tlbInfo, Me.tlbMenuRecord, Me.tlbDocumento, Me.tlbZoom, Me.tlbNavigazioneDoc, Me.tlbApriDoc, Me.tlbApriAnagraficaCli, Me.tlbStrumenti, Me.tlbViewXml, Me.tlbViewConXslt, Me.tlbViewConXsltDoc, Me.tlbViewConVisualizzatore, Me.tlbPulisciFiltri})
        Me.tlbManager.MaxItemId = 96
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Hint = "Zoom"
        Me.tlbZoom.Id = 71
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 77
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPulisciFiltri)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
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
        Me.tlbEsci.Hint = "Esci"
        Me.tlbEsci.Id = 60
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(795, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(795, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(795, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Id = 54
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbMenuRecord
        '
        Me.tlbMenuRecord.Caption = "Record"
        Me.tlbMenuRecord.Hint = "Menu Record"
        Me.tlbMenuRecord.Id = 62
        Me.tlbMenuRecord.Name = "tlbMenuRecord"
        Me.tlbMenuRecord.Visible = True
        '
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.Glyph = CType(resources.GetObject("tlbDocumento.Glyph"), System.Drawing.Image)
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAnagraficaCli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazioneDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewXml), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewConXslt), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewConXsltDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewConVisualizzatore)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = True
        '
        'tlbApriAnagraficaCli
        '
        Me.tlbApriAnagraficaCli.Caption = "Apri anagrafica cliente"
        Me.tlbApriAnagraficaCli.Id = 73
        Me.tlbApriAnagraficaCli.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.A))
        Me.tlbApriAnagraficaCli.Name = "tlbApriAnagraficaCli"
        Me.tlbApriAnagraficaCli.NTSIsCheckBox = False
        Me.tlbApriAnagraficaCli.Visible = True
        '
        'tlbApriDoc
        '
        Me.tlbApriDoc.Caption = "Apri documento"
        Me.tlbApriDoc.Id = 100
        Me.tlbApriDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.G))
        Me.tlbApriDoc.Name = "tlbApriDoc"
        Me.tlbApriDoc.NTSIsCheckBox = False
        Me.tlbApriDoc.Visible = True
        '
        'tlbNavigazioneDoc
        '
        Me.tlbNavigazioneDoc.Caption = "Navigazione documentale"
        Me.tlbNavigazioneDoc.Id = 72
        Me.tlbNavigazioneDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.D))
        Me.tlbNavigazioneDoc.Name = "tlbNavigazioneDoc"
        Me.tlbNavigazioneDoc.NTSIsCheckBox = False
        Me.tlbNavigazioneDoc.Visible = True
        '
        'tlbViewXml
        '
        Me.tlbViewXml.Caption = "Visualizza XML"
        Me.tlbViewXml.Id = 79
        Me.tlbViewXml.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.F))
        Me.tlbViewXml.Name = "tlbViewXml"
        Me.tlbViewXml.NTSIsCheckBox = False
        Me.tlbViewXml.Visible = True
        '
        'tlbViewConXslt
        '
        Me.tlbViewConXslt.Caption = "Visualizzazione FE ministeriale"
        Me.tlbViewConXslt.Id = 80
        Me.tlbViewConXslt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.X))
        Me.tlbViewConXslt.Name = "tlbViewConXslt"
        Me.tlbViewConXslt.NTSIsCheckBox = False
        Me.tlbViewConXslt.Visible = True
        '
        'tlbViewConXsltDoc
        '
        Me.tlbViewConXsltDoc.Caption = "Visualizzazione FE formato documento"
        Me.tlbViewConXsltDoc.Id = 99
        Me.tlbViewConXsltDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.Y))
        Me.tlbViewConXsltDoc.Name = "tlbViewConXsltDoc"
        Me.tlbViewConXsltDoc.NTSIsCheckBox = False
        Me.tlbViewConXsltDoc.Visible = True
        '
        'tlbViewConVisualizzatore
        '
        Me.tlbViewConVisualizzatore.Caption = "Visualizza documento archiviato"
        Me.tlbViewConVisualizzatore.Id = 82
        Me.tlbViewConVisualizzatore.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B))
        Me.tlbViewConVisualizzatore.Name = "tlbViewConVisualizzatore"
        Me.tlbViewConVisualizzatore.NTSIsCheckBox = False
        Me.tlbViewConVisualizzatore.Visible = True
        '
        'lblStatoAzione
        '
        Me.lblStatoAzione.BackColor = System.Drawing.Color.Transparent
        Me.lblStatoAzione.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatoAzione.Location = New System.Drawing.Point(0, 491)
        Me.lblStatoAzione.Name = "lblStatoAzione"
        Me.lblStatoAzione.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.lblStatoAzione.Size = New System.Drawing.Size(795, 20)
        Me.lblStatoAzione.UseMnemonic = False
        '
        'pnGriglia
        '
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grCheck)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 235)
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.Size = New System.Drawing.Size(795, 256)
        '
        'grCheck
        '
        Me.grCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCheck.Location = New System.Drawing.Point(0, 0)
        Me.grCheck.MainView = Me.grvCheck
        Me.grCheck.Name = "grCheck"
        Me.grCheck.Size = New System.Drawing.Size(795, 256)
        Me.grCheck.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCheck})
        '
        'grvCheck
        '
        Me.grvCheck.ActiveFilterEnabled = False
        Me.grvCheck.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cc_Anomalia, Me.xx_tipork, Me.hh_anno, Me.hh_serie, Me.hh_numdoc, Me.xx_datdoc, Me.hh_xxconto, Me.hh_xxconto_des, Me.xx_tipo, Me.hh_xxtotdoc, Me.xx_nome_file_orig, Me.xx_stato, Me.hh_id_datigenerali})
        Me.grvCheck.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCheck.Enabled = True
        Me.grvCheck.GridControl = Me.grCheck
        Me.grvCheck.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali parziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvCheck.Name = "grvCheck"
        Me.grvCheck.OptionsCustomization.AllowRowSizing = True
        Me.grvCheck.OptionsFilter.AllowFilterEditor = False
        Me.grvCheck.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCheck.OptionsNavigation.UseTabKey = False
        Me.grvCheck.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCheck.OptionsView.ColumnAutoWidth = False
        Me.grvCheck.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCheck.OptionsView.ShowGroupPanel = False
        '
        'cc_Anomalia
        '
        Me.cc_Anomalia.AppearanceCell.Options.UseBackColor = True
        Me.cc_Anomalia.AppearanceCell.Options.UseTextOptions = True
        Me.cc_Anomalia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.cc_Anomalia.Caption = "Anomalia"
        Me.cc_Anomalia.Enabled = False
        Me.cc_Anomalia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.cc_Anomalia.Name = "cc_Anomalia"
        Me.cc_Anomalia.OptionsColumn.AllowEdit = False
        Me.cc_Anomalia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.cc_Anomalia.OptionsColumn.ReadOnly = True
        Me.cc_Anomalia.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.cc_Anomalia.Visible = True
        Me.cc_Anomalia.VisibleIndex = 0
        '
        'xx_tipork
        '
        Me.xx_tipork.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipork.Caption = "Tipo"
        Me.xx_tipork.Enabled = False
        Me.xx_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipork.Name = "xx_tipork"
        Me.xx_tipork.OptionsColumn.AllowEdit = False
        Me.xx_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipork.OptionsColumn.ReadOnly = True
        Me.xx_tipork.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipork.Visible = True
        Me.xx_tipork.VisibleIndex = 1
        '
        'hh_anno
        '
        Me.hh_anno.AppearanceCell.Options.UseBackColor = True
        Me.hh_anno.AppearanceCell.Options.UseTextOptions = True
        Me.hh_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_anno.Caption = "Anno"
        Me.hh_anno.Enabled = False
        Me.hh_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_anno.Name = "hh_anno"
        Me.hh_anno.OptionsColumn.AllowEdit = False
        Me.hh_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_anno.OptionsColumn.ReadOnly = True
        Me.hh_anno.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_anno.Visible = True
        Me.hh_anno.VisibleIndex = 2
        '
        'hh_serie
        '
        Me.hh_serie.AppearanceCell.Options.UseBackColor = True
        Me.hh_serie.AppearanceCell.Options.UseTextOptions = True
        Me.hh_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_serie.Caption = "Serie"
        Me.hh_serie.Enabled = False
        Me.hh_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_serie.Name = "hh_serie"
        Me.hh_serie.OptionsColumn.AllowEdit = False
        Me.hh_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_serie.OptionsColumn.ReadOnly = True
        Me.hh_serie.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_serie.Visible = True
        Me.hh_serie.VisibleIndex = 3
        '
        'hh_numdoc
        '
        Me.hh_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.hh_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.hh_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_numdoc.Caption = "Numero"
        Me.hh_numdoc.Enabled = False
        Me.hh_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_numdoc.Name = "hh_numdoc"
        Me.hh_numdoc.OptionsColumn.AllowEdit = False
        Me.hh_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_numdoc.OptionsColumn.ReadOnly = True
        Me.hh_numdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_numdoc.Visible = True
        Me.hh_numdoc.VisibleIndex = 4
        '
        'xx_datdoc
        '
        Me.xx_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_datdoc.Caption = "Data"
        Me.xx_datdoc.Enabled = False
        Me.xx_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datdoc.Name = "xx_datdoc"
        Me.xx_datdoc.OptionsColumn.AllowEdit = False
        Me.xx_datdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_datdoc.OptionsColumn.ReadOnly = True
        Me.xx_datdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_datdoc.Visible = True
        Me.xx_datdoc.VisibleIndex = 5
        '
        'hh_xxconto
        '
        Me.hh_xxconto.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxconto.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_xxconto.Caption = "Conto"
        Me.hh_xxconto.Enabled = False
        Me.hh_xxconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxconto.Name = "hh_xxconto"
        Me.hh_xxconto.OptionsColumn.AllowEdit = False
        Me.hh_xxconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxconto.OptionsColumn.ReadOnly = True
        Me.hh_xxconto.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxconto.Visible = True
        Me.hh_xxconto.VisibleIndex = 6
        '
        'hh_xxconto_des
        '
        Me.hh_xxconto_des.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxconto_des.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxconto_des.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_xxconto_des.Caption = "Rag. sociale"
        Me.hh_xxconto_des.Enabled = False
        Me.hh_xxconto_des.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxconto_des.Name = "hh_xxconto_des"
        Me.hh_xxconto_des.OptionsColumn.AllowEdit = False
        Me.hh_xxconto_des.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxconto_des.OptionsColumn.ReadOnly = True
        Me.hh_xxconto_des.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxconto_des.Visible = True
        Me.hh_xxconto_des.VisibleIndex = 7
        '
        'xx_tipo
        '
        Me.xx_tipo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tipo.Caption = "Tipo Cli."
        Me.xx_tipo.Enabled = True
        Me.xx_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipo.Name = "xx_tipo"
        Me.xx_tipo.Visible = True
        Me.xx_tipo.VisibleIndex = 8
        '
        'hh_xxtotdoc
        '
        Me.hh_xxtotdoc.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxtotdoc.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxtotdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_xxtotdoc.Caption = "Tot.documento XML"
        Me.hh_xxtotdoc.Enabled = False
        Me.hh_xxtotdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxtotdoc.Name = "hh_xxtotdoc"
        Me.hh_xxtotdoc.OptionsColumn.AllowEdit = False
        Me.hh_xxtotdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxtotdoc.OptionsColumn.ReadOnly = True
        Me.hh_xxtotdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxtotdoc.Visible = True
        Me.hh_xxtotdoc.VisibleIndex = 9
        '
        'xx_nome_file_orig
        '
        Me.xx_nome_file_orig.AppearanceCell.Options.UseBackColor = True
        Me.xx_nome_file_orig.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nome_file_orig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_nome_file_orig.Caption = "Nome XML"
        Me.xx_nome_file_orig.Enabled = False
        Me.xx_nome_file_orig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nome_file_orig.Name = "xx_nome_file_orig"
        Me.xx_nome_file_orig.OptionsColumn.AllowEdit = False
        Me.xx_nome_file_orig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_nome_file_orig.OptionsColumn.ReadOnly = True
        Me.xx_nome_file_orig.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_nome_file_orig.Visible = True
        Me.xx_nome_file_orig.VisibleIndex = 10
        '
        'xx_stato
        '
        Me.xx_stato.AppearanceCell.Options.UseBackColor = True
        Me.xx_stato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_stato.Caption = "Stato"
        Me.xx_stato.Enabled = False
        Me.xx_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stato.Name = "xx_stato"
        Me.xx_stato.OptionsColumn.AllowEdit = False
        Me.xx_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_stato.OptionsColumn.ReadOnly = True
        Me.xx_stato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_stato.Visible = True
        Me.xx_stato.VisibleIndex = 11
        '
        'hh_id_datigenerali
        '
        Me.hh_id_datigenerali.AppearanceCell.Options.UseBackColor = True
        Me.hh_id_datigenerali.AppearanceCell.Options.UseTextOptions = True
        Me.hh_id_datigenerali.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.hh_id_datigenerali.Caption = "ID Business"
        Me.hh_id_datigenerali.Enabled = False
        Me.hh_id_datigenerali.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_id_datigenerali.Name = "hh_id_datigenerali"
        Me.hh_id_datigenerali.OptionsColumn.AllowEdit = False
        Me.hh_id_datigenerali.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_id_datigenerali.OptionsColumn.ReadOnly = True
        Me.hh_id_datigenerali.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_id_datigenerali.Visible = True
        Me.hh_id_datigenerali.VisibleIndex = 12
        '
        'gbFiltri
        '
        Me.gbFiltri.AllowDrop = True
        Me.gbFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbFiltri.Appearance.Options.UseBackColor = True
        Me.gbFiltri.Controls.Add(Me.gbDateInizFE)
        Me.gbFiltri.Controls.Add(Me.lbStatoInvioDoceasy)
        Me.gbFiltri.Controls.Add(Me.cmbStatoInvioDocEasy)
        Me.gbFiltri.Controls.Add(Me.cbTipoCliente)
        Me.gbFiltri.Controls.Add(Me.lbTipoCliente)
        Me.gbFiltri.Controls.Add(Me.lbTipoDoc)
        Me.gbFiltri.Controls.Add(Me.cmbStato)
        Me.gbFiltri.Controls.Add(Me.lbConto)
        Me.gbFiltri.Controls.Add(Me.edAConto)
        Me.gbFiltri.Controls.Add(Me.edDaConto)
        Me.gbFiltri.Controls.Add(Me.lbStato)
        Me.gbFiltri.Controls.Add(Me.cmbTipoDoc)
        Me.gbFiltri.Controls.Add(Me.cmdCheck)
        Me.gbFiltri.Controls.Add(Me.lbNumero)
        Me.gbFiltri.Controls.Add(Me.edANumero)
        Me.gbFiltri.Controls.Add(Me.lbAnno)
        Me.gbFiltri.Controls.Add(Me.edDaData)
        Me.gbFiltri.Controls.Add(Me.edASerie)
        Me.gbFiltri.Controls.Add(Me.lbData)
        Me.gbFiltri.Controls.Add(Me.edAData)
        Me.gbFiltri.Controls.Add(Me.edDaSerie)
        Me.gbFiltri.Controls.Add(Me.edAnno)
        Me.gbFiltri.Controls.Add(Me.lbSerie)
        Me.gbFiltri.Controls.Add(Me.edDaNumero)
        Me.gbFiltri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFiltri.Location = New System.Drawing.Point(0, 0)
        Me.gbFiltri.Name = "gbFiltri"
        Me.gbFiltri.Size = New System.Drawing.Size(795, 200)
        Me.gbFiltri.Text = "FILTRI"
        '
        'gbDateInizFE
        '
        Me.gbDateInizFE.AllowDrop = True
        Me.gbDateInizFE.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbDateInizFE.Appearance.Options.UseBackColor = True
        Me.gbDateInizFE.Controls.Add(Me.edDataInizFE_Estero)
        Me.gbDateInizFE.Controls.Add(Me.edDataInizFE_PA)
        Me.gbDateInizFE.Controls.Add(Me.edDataInizFE_PR)
        Me.gbDateInizFE.Controls.Add(Me.lbDataInizFE_Estero)
        Me.gbDateInizFE.Controls.Add(Me.lbDataInizFE_PA)
        Me.gbDateInizFE.Controls.Add(Me.lbDataInizFE_PR)
        Me.gbDateInizFE.Location = New System.Drawing.Point(368, 120)
        Me.gbDateInizFE.Name = "gbDateInizFE"
        Me.gbDateInizFE.ShowCaption = False
        Me.gbDateInizFE.Size = New System.Drawing.Size(324, 72)
        Me.gbDateInizFE.Text = "DATE INIZIO FE"
        '
        'edDataInizFE_Estero
        '
        Me.edDataInizFE_Estero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataInizFE_Estero.EditValue = "01/01/1900"
        Me.edDataInizFE_Estero.Location = New System.Drawing.Point(244, 51)
        Me.edDataInizFE_Estero.Name = "edDataInizFE_Estero"
        Me.edDataInizFE_Estero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizFE_Estero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizFE_Estero.Properties.AutoHeight = False
        Me.edDataInizFE_Estero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizFE_Estero.Properties.MaxLength = 65536
        Me.edDataInizFE_Estero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizFE_Estero.Size = New System.Drawing.Size(80, 20)
        '
        'edDataInizFE_PA
        '
        Me.edDataInizFE_PA.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataInizFE_PA.EditValue = "01/01/1900"
        Me.edDataInizFE_PA.Location = New System.Drawing.Point(244, 27)
        Me.edDataInizFE_PA.Name = "edDataInizFE_PA"
        Me.edDataInizFE_PA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizFE_PA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizFE_PA.Properties.AutoHeight = False
        Me.edDataInizFE_PA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizFE_PA.Properties.MaxLength = 65536
        Me.edDataInizFE_PA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizFE_PA.Size = New System.Drawing.Size(80, 20)
        '
        'edDataInizFE_PR
        '
        Me.edDataInizFE_PR.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataInizFE_PR.EditValue = "01/01/1900"
        Me.edDataInizFE_PR.Location = New System.Drawing.Point(244, 3)
        Me.edDataInizFE_PR.Name = "edDataInizFE_PR"
        Me.edDataInizFE_PR.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizFE_PR.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizFE_PR.Properties.AutoHeight = False
        Me.edDataInizFE_PR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizFE_PR.Properties.MaxLength = 65536
        Me.edDataInizFE_PR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizFE_PR.Size = New System.Drawing.Size(80, 20)
        '
        'lbDataInizFE_Estero
        '
        Me.lbDataInizFE_Estero.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizFE_Estero.Location = New System.Drawing.Point(4, 51)
        Me.lbDataInizFE_Estero.Name = "lbDataInizFE_Estero"
        Me.lbDataInizFE_Estero.Size = New System.Drawing.Size(148, 20)
        Me.lbDataInizFE_Estero.Text = "Inizio Fatt.Elettr. Cli.esteri"
        Me.lbDataInizFE_Estero.UseMnemonic = False
        '
        'lbDataInizFE_PA
        '
        Me.lbDataInizFE_PA.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizFE_PA.Location = New System.Drawing.Point(4, 27)
        Me.lbDataInizFE_PA.Name = "lbDataInizFE_PA"
        Me.lbDataInizFE_PA.Size = New System.Drawing.Size(176, 20)
        Me.lbDataInizFE_PA.Text = "Inizio Fatt.Elettr. Pubb.Amm.ne"
        Me.lbDataInizFE_PA.UseMnemonic = False
        '
        'lbDataInizFE_PR
        '
        Me.lbDataInizFE_PR.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizFE_PR.Location = New System.Drawing.Point(4, 3)
        Me.lbDataInizFE_PR.Name = "lbDataInizFE_PR"
        Me.lbDataInizFE_PR.Size = New System.Drawing.Size(136, 20)
        Me.lbDataInizFE_PR.Text = "Inizio Fatt.Elettr. Privati"
        Me.lbDataInizFE_PR.UseMnemonic = False
        '
        'lbStatoInvioDoceasy
        '
        Me.lbStatoInvioDoceasy.BackColor = System.Drawing.Color.Transparent
        Me.lbStatoInvioDoceasy.Location = New System.Drawing.Point(4, 120)
        Me.lbStatoInvioDoceasy.Name = "lbStatoInvioDoceasy"
        Me.lbStatoInvioDoceasy.Size = New System.Drawing.Size(132, 20)
        Me.lbStatoInvioDoceasy.Text = "Stato invio DocEasy"
        Me.lbStatoInvioDoceasy.UseMnemonic = False
        '
        'cmbStatoInvioDocEasy
        '
        Me.cmbStatoInvioDocEasy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStatoInvioDocEasy.Location = New System.Drawing.Point(140, 120)
        Me.cmbStatoInvioDocEasy.Name = "cmbStatoInvioDocEasy"
        Me.cmbStatoInvioDocEasy.Properties.AutoHeight = False
        Me.cmbStatoInvioDocEasy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatoInvioDocEasy.Properties.DropDownRows = 30
        Me.cmbStatoInvioDocEasy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbStatoInvioDocEasy.Size = New System.Drawing.Size(172, 20)
        '
        'cbTipoCliente
        '
        Me.cbTipoCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoCliente.Location = New System.Drawing.Point(520, 96)
        Me.cbTipoCliente.Name = "cbTipoCliente"
        Me.cbTipoCliente.Properties.AutoHeight = False
        Me.cbTipoCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoCliente.Properties.DropDownRows = 30
        Me.cbTipoCliente.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbTipoCliente.Size = New System.Drawing.Size(172, 20)
        '
        'lbTipoCliente
        '
        Me.lbTipoCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoCliente.Location = New System.Drawing.Point(368, 96)
        Me.lbTipoCliente.Name = "lbTipoCliente"
        Me.lbTipoCliente.Size = New System.Drawing.Size(132, 20)
        Me.lbTipoCliente.Text = "Tipologia cliente"
        Me.lbTipoCliente.UseMnemonic = False
        '
        'lbTipoDoc
        '
        Me.lbTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoDoc.Location = New System.Drawing.Point(4, 24)
        Me.lbTipoDoc.Name = "lbTipoDoc"
        Me.lbTipoDoc.Size = New System.Drawing.Size(92, 20)
        Me.lbTipoDoc.Text = "Tipo documento"
        Me.lbTipoDoc.UseMnemonic = False
        '
        'cmbStato
        '
        Me.cmbStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStato.Location = New System.Drawing.Point(140, 96)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.Properties.AutoHeight = False
        Me.cmbStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStato.Properties.DropDownRows = 30
        Me.cmbStato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbStato.Size = New System.Drawing.Size(172, 20)
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 72)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.Size = New System.Drawing.Size(132, 20)
        Me.lbConto.Text = "Conto cliente (da-a)"
        Me.lbConto.UseMnemonic = False
        '
        'edAConto
        '
        Me.edAConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAConto.EditValue = "999999999"
        Me.edAConto.Location = New System.Drawing.Point(232, 72)
        Me.edAConto.Name = "edAConto"
        Me.edAConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAConto.Properties.AutoHeight = False
        Me.edAConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAConto.Size = New System.Drawing.Size(80, 20)
        '
        'edDaConto
        '
        Me.edDaConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaConto.EditValue = "0"
        Me.edDaConto.Location = New System.Drawing.Point(140, 72)
        Me.edDaConto.Name = "edDaConto"
        Me.edDaConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaConto.Properties.AutoHeight = False
        Me.edDaConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaConto.Properties.MaxLength = 65536
        Me.edDaConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaConto.Size = New System.Drawing.Size(80, 20)
        '
        'lbStato
        '
        Me.lbStato.BackColor = System.Drawing.Color.Transparent
        Me.lbStato.Location = New System.Drawing.Point(4, 96)
        Me.lbStato.Name = "lbStato"
        Me.lbStato.Size = New System.Drawing.Size(132, 20)
        Me.lbStato.Text = "Stato documento"
        Me.lbStato.UseMnemonic = False
        '
        'cmbTipoDoc
        '
        Me.cmbTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoDoc.Location = New System.Drawing.Point(140, 24)
        Me.cmbTipoDoc.Name = "cmbTipoDoc"
        Me.cmbTipoDoc.Properties.AutoHeight = False
        Me.cmbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipoDoc.Properties.DropDownRows = 30
        Me.cmbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbTipoDoc.Size = New System.Drawing.Size(172, 20)
        '
        'cmdCheck
        '
        Me.cmdCheck.Location = New System.Drawing.Point(192, 168)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(120, 26)
        Me.cmdCheck.Text = "Avvia controllo "
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(368, 48)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(148, 20)
        Me.lbNumero.Text = "Numero documento (da-a)"
        Me.lbNumero.UseMnemonic = False
        '
        'edANumero
        '
        Me.edANumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edANumero.EditValue = "999999999"
        Me.edANumero.Location = New System.Drawing.Point(612, 48)
        Me.edANumero.Name = "edANumero"
        Me.edANumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edANumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edANumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edANumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edANumero.Properties.AutoHeight = False
        Me.edANumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edANumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edANumero.Size = New System.Drawing.Size(80, 20)
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(368, 24)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.Size = New System.Drawing.Size(88, 20)
        Me.lbAnno.Text = "Anno (0=tutti)"
        Me.lbAnno.UseMnemonic = False
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(520, 72)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(80, 20)
        '
        'edASerie
        '
        Me.edASerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edASerie.EditValue = "Z"
        Me.edASerie.Location = New System.Drawing.Point(232, 48)
        Me.edASerie.Name = "edASerie"
        Me.edASerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edASerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edASerie.Properties.AutoHeight = False
        Me.edASerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edASerie.Properties.MaxLength = 65536
        Me.edASerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edASerie.Size = New System.Drawing.Size(80, 20)
        '
        'lbData
        '
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(368, 72)
        Me.lbData.Name = "lbData"
        Me.lbData.Size = New System.Drawing.Size(132, 20)
        Me.lbData.Text = "Data documento (da-a)"
        Me.lbData.UseMnemonic = False
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(612, 72)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(80, 20)
        '
        'edDaSerie
        '
        Me.edDaSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaSerie.EditValue = " "
        Me.edDaSerie.Location = New System.Drawing.Point(140, 48)
        Me.edDaSerie.Name = "edDaSerie"
        Me.edDaSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaSerie.Properties.AutoHeight = False
        Me.edDaSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaSerie.Properties.MaxLength = 65536
        Me.edDaSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaSerie.Size = New System.Drawing.Size(80, 20)
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "0"
        Me.edAnno.Location = New System.Drawing.Point(520, 24)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(104, 20)
        '
        'lbSerie
        '
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(4, 48)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.Size = New System.Drawing.Size(84, 20)
        Me.lbSerie.Text = "Serie (da-a)"
        Me.lbSerie.UseMnemonic = False
        '
        'edDaNumero
        '
        Me.edDaNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaNumero.EditValue = "0"
        Me.edDaNumero.Location = New System.Drawing.Point(520, 48)
        Me.edDaNumero.Name = "edDaNumero"
        Me.edDaNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaNumero.Properties.AutoHeight = False
        Me.edDaNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaNumero.Properties.MaxLength = 65536
        Me.edDaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaNumero.Size = New System.Drawing.Size(80, 20)
        '
        'pnTop
        '
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.gbFiltri)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 35)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(795, 200)
        '
        'FRMCHECKFE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(795, 511)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.lblStatoAzione)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpContext = ""
        Me.Name = "FRMCHECKFE"
        Me.ShowInTaskbar = True
        Me.Text = "UTILITA' CONTROLLO  FATTURE ELETTRONICHE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFiltri.ResumeLayout(False)
        CType(Me.gbDateInizFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDateInizFE.ResumeLayout(False)
        CType(Me.edDataInizFE_Estero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizFE_PA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizFE_PR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatoInvioDocEasy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents tlbManager As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents pnGriglia As SytaVan.NTSPanel
    Public WithEvents grCheck As SytaVan.NTSGrid
    Public WithEvents grvCheck As SytaVan.NTSGridView
    Public WithEvents xx_selezionato As SytaVan.NTSGridColumn
    Public WithEvents hh_anno As SytaVan.NTSGridColumn
    Public WithEvents hh_serie As SytaVan.NTSGridColumn
    Public WithEvents hh_numdoc As SytaVan.NTSGridColumn
    Public WithEvents hh_xxconto As SytaVan.NTSGridColumn
    Public WithEvents hh_xxconto_des As SytaVan.NTSGridColumn
    Public WithEvents hh_xxtotdoc As SytaVan.NTSGridColumn
    Public WithEvents cc_tipobf As SytaVan.NTSGridColumn
    Public WithEvents hh_id_datigenerali As SytaVan.NTSGridColumn
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbInfo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbMenuRecord As SytaVan.NTSBarButtonItem
    Public WithEvents xx_tipork As SytaVan.NTSGridColumn
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbNavigazioneDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriAnagraficaCli As SytaVan.NTSBarMenuItem
    Public WithEvents xx_stato As SytaVan.NTSGridColumn
    Public WithEvents xx_nome_file_orig As SytaVan.NTSGridColumn
    Public WithEvents cc_Anomalia As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImporta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbViewXml As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewConXslt As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewConXsltDoc As SytaVan.NTSBarMenuItem
    Public WithEvents tlbViewConVisualizzatore As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAzioniDoc As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelezTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDeselezTutto As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPulisciFiltri As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDocumento As SytaVan.NTSBarSubItem
    Public WithEvents tlbScaricoNotifiche As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRileggiChiaviRegistro As SytaVan.NTSBarMenuItem
    Public WithEvents xx_datdoc As SytaVan.NTSGridColumn
    Public WithEvents ie_Id_DatiGenerali As SytaVan.NTSGridColumn

    Public WithEvents lblStatoAzione As SytaVan.NTSLabel
    Public WithEvents tlbViewAllegati As SytaVan.NTSBarMenuItem
    Public WithEvents gbFiltri As SytaVan.NTSGroupBox
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbNumero As SytaVan.NTSLabel
    Public WithEvents edANumero As SytaVan.NTSTextBoxNum
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents edASerie As SytaVan.NTSTextBoxStr
    Public WithEvents lbData As SytaVan.NTSLabel
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents edDaSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents edDaNumero As SytaVan.NTSTextBoxNum
    Public WithEvents cmdCheck As SytaVan.NTSButton
    Public WithEvents lbStatoInvioDoceasy As SytaVan.NTSLabel
    Public WithEvents cmbStatoInvioDocEasy As SytaVan.NTSComboBox
    Public WithEvents cbTipoCliente As SytaVan.NTSComboBox
    Public WithEvents lbTipoCliente As SytaVan.NTSLabel
    Public WithEvents lbTipoDoc As SytaVan.NTSLabel
    Public WithEvents cmbStato As SytaVan.NTSComboBox
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents edAConto As SytaVan.NTSTextBoxNum
    Public WithEvents edDaConto As SytaVan.NTSTextBoxNum
    Public WithEvents lbStato As SytaVan.NTSLabel
    Public WithEvents cmbTipoDoc As SytaVan.NTSComboBox
    Public WithEvents xx_tipo As SytaVan.NTSGridColumn
    Public WithEvents gbDateInizFE As SytaVan.NTSGroupBox
    Public WithEvents lbDataInizFE_PR As SytaVan.NTSLabel
    Public WithEvents lbDataInizFE_Estero As SytaVan.NTSLabel
    Public WithEvents lbDataInizFE_PA As SytaVan.NTSLabel
    Public WithEvents edDataInizFE_Estero As SytaVan.NTSTextBoxData
    Public WithEvents edDataInizFE_PA As SytaVan.NTSTextBoxData
    Public WithEvents edDataInizFE_PR As SytaVan.NTSTextBoxData
End Class
