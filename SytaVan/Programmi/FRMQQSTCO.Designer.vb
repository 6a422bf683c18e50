Partial Class FRMQQSTCO
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.

    Public Overridable Overloads Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQSTCO))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
        Me.mnOperatori = New SytaVan.NTSBarButtonItem()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.NtsBarButtonItem1 = New SytaVan.NTSBarButtonItem()
        Me.NtsBarSubItem1 = New SytaVan.NTSBarSubItem()
        Me.grStatiContabili = New SytaVan.NTSGrid()
        Me.grvStatiContabili = New SytaVan.NTSGridView()
        Me.tb_idstatocontabile = New SytaVan.NTSGridColumn()
        Me.tb_descrizione = New SytaVan.NTSGridColumn()
        Me.tb_fatturaregistrabile = New SytaVan.NTSGridColumn()
        Me.tb_ordinevisualizzazione = New SytaVan.NTSGridColumn()
        Me.tb_backcolor = New SytaVan.NTSGridColumn()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grStatiContabili, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvStatiContabili, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.mnOperatori})
        Me.NtsBarManager1.MaxItemId = 18
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbStrumenti, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 1
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 3
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 2
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 14
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 15
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'mnOperatori
        '
        Me.mnOperatori.Caption = "Operatori Associati"
        Me.mnOperatori.Id = 17
        Me.mnOperatori.Name = "mnOperatori"
        Me.mnOperatori.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 9
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = False
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 10
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = False
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'NtsBarButtonItem1
        '
        Me.NtsBarButtonItem1.Caption = "tlbStrumenti"
        Me.NtsBarButtonItem1.Id = 12
        Me.NtsBarButtonItem1.Name = "NtsBarButtonItem1"
        Me.NtsBarButtonItem1.Visible = True
        '
        'NtsBarSubItem1
        '
        Me.NtsBarSubItem1.Caption = "Imposta Stampante"
        Me.NtsBarSubItem1.Id = 13
        Me.NtsBarSubItem1.Name = "NtsBarSubItem1"
        Me.NtsBarSubItem1.Visible = True
        '
        'grStatiContabili
        '
        Me.grStatiContabili.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grStatiContabili.EmbeddedNavigator.Name = ""
        Me.grStatiContabili.Location = New System.Drawing.Point(0, 26)
        Me.grStatiContabili.MainView = Me.grvStatiContabili
        Me.grStatiContabili.Name = "grStatiContabili"
        Me.grStatiContabili.Size = New System.Drawing.Size(675, 294)
        Me.grStatiContabili.TabIndex = 4
        Me.grStatiContabili.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvStatiContabili})
        '
        'grvStatiContabili
        '
        Me.grvStatiContabili.ActiveFilterEnabled = False
        Me.grvStatiContabili.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tb_idstatocontabile, Me.tb_descrizione, Me.tb_fatturaregistrabile, Me.tb_ordinevisualizzazione, Me.tb_backcolor})
        Me.grvStatiContabili.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvStatiContabili.Enabled = True
        Me.grvStatiContabili.GridControl = Me.grStatiContabili
        Me.grvStatiContabili.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvStatiContabili.Name = "grvStatiContabili"
        Me.grvStatiContabili.NTSAllowDelete = True
        Me.grvStatiContabili.NTSAllowInsert = True
        Me.grvStatiContabili.NTSAllowUpdate = True
        Me.grvStatiContabili.NTSMenuContext = Nothing
        Me.grvStatiContabili.OptionsCustomization.AllowRowSizing = True
        Me.grvStatiContabili.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvStatiContabili.OptionsNavigation.UseTabKey = False
        Me.grvStatiContabili.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvStatiContabili.OptionsView.ColumnAutoWidth = False
        Me.grvStatiContabili.OptionsView.EnableAppearanceEvenRow = True
        Me.grvStatiContabili.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvStatiContabili.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvStatiContabili.OptionsView.ShowGroupPanel = False
        Me.grvStatiContabili.RowHeight = 16
        '
        'tb_idstatocontabile
        '
        Me.tb_idstatocontabile.AppearanceCell.Options.UseBackColor = True
        Me.tb_idstatocontabile.AppearanceCell.Options.UseTextOptions = True
        Me.tb_idstatocontabile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_idstatocontabile.Caption = "ID Stato Contabile"
        Me.tb_idstatocontabile.Enabled = True
        Me.tb_idstatocontabile.FieldName = "tb_idstatocontabile"
        Me.tb_idstatocontabile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_idstatocontabile.Name = "tb_idstatocontabile"
        Me.tb_idstatocontabile.NTSRepositoryComboBox = Nothing
        Me.tb_idstatocontabile.NTSRepositoryItemCheck = Nothing
        Me.tb_idstatocontabile.NTSRepositoryItemMemo = Nothing
        Me.tb_idstatocontabile.NTSRepositoryItemText = Nothing
        Me.tb_idstatocontabile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_idstatocontabile.OptionsFilter.AllowFilter = False
        Me.tb_idstatocontabile.Visible = True
        Me.tb_idstatocontabile.VisibleIndex = 0
        '
        'tb_descrizione
        '
        Me.tb_descrizione.AppearanceCell.Options.UseBackColor = True
        Me.tb_descrizione.AppearanceCell.Options.UseTextOptions = True
        Me.tb_descrizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_descrizione.Caption = "Descrizione"
        Me.tb_descrizione.Enabled = True
        Me.tb_descrizione.FieldName = "tb_descrizione"
        Me.tb_descrizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_descrizione.Name = "tb_descrizione"
        Me.tb_descrizione.NTSRepositoryComboBox = Nothing
        Me.tb_descrizione.NTSRepositoryItemCheck = Nothing
        Me.tb_descrizione.NTSRepositoryItemMemo = Nothing
        Me.tb_descrizione.NTSRepositoryItemText = Nothing
        Me.tb_descrizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_descrizione.OptionsFilter.AllowFilter = False
        Me.tb_descrizione.Visible = True
        Me.tb_descrizione.VisibleIndex = 1
        Me.tb_descrizione.Width = 156
        '
        'tb_fatturaregistrabile
        '
        Me.tb_fatturaregistrabile.AppearanceCell.Options.UseBackColor = True
        Me.tb_fatturaregistrabile.AppearanceCell.Options.UseTextOptions = True
        Me.tb_fatturaregistrabile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_fatturaregistrabile.Caption = "Fattura Registrabile"
        Me.tb_fatturaregistrabile.Enabled = True
        Me.tb_fatturaregistrabile.FieldName = "tb_fatturaregistrabile"
        Me.tb_fatturaregistrabile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_fatturaregistrabile.Name = "tb_fatturaregistrabile"
        Me.tb_fatturaregistrabile.NTSRepositoryComboBox = Nothing
        Me.tb_fatturaregistrabile.NTSRepositoryItemCheck = Nothing
        Me.tb_fatturaregistrabile.NTSRepositoryItemMemo = Nothing
        Me.tb_fatturaregistrabile.NTSRepositoryItemText = Nothing
        Me.tb_fatturaregistrabile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_fatturaregistrabile.OptionsFilter.AllowFilter = False
        Me.tb_fatturaregistrabile.Visible = True
        Me.tb_fatturaregistrabile.VisibleIndex = 2
        '
        'tb_ordinevisualizzazione
        '
        Me.tb_ordinevisualizzazione.AppearanceCell.Options.UseBackColor = True
        Me.tb_ordinevisualizzazione.AppearanceCell.Options.UseTextOptions = True
        Me.tb_ordinevisualizzazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_ordinevisualizzazione.Caption = "Oridne Visualizzazione"
        Me.tb_ordinevisualizzazione.Enabled = True
        Me.tb_ordinevisualizzazione.FieldName = "tb_ordinevisualizzazione"
        Me.tb_ordinevisualizzazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_ordinevisualizzazione.Name = "tb_ordinevisualizzazione"
        Me.tb_ordinevisualizzazione.NTSRepositoryComboBox = Nothing
        Me.tb_ordinevisualizzazione.NTSRepositoryItemCheck = Nothing
        Me.tb_ordinevisualizzazione.NTSRepositoryItemMemo = Nothing
        Me.tb_ordinevisualizzazione.NTSRepositoryItemText = Nothing
        Me.tb_ordinevisualizzazione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_ordinevisualizzazione.OptionsFilter.AllowFilter = False
        Me.tb_ordinevisualizzazione.Visible = True
        Me.tb_ordinevisualizzazione.VisibleIndex = 3
        '
        'tb_backcolor
        '
        Me.tb_backcolor.AppearanceCell.Options.UseBackColor = True
        Me.tb_backcolor.AppearanceCell.Options.UseTextOptions = True
        Me.tb_backcolor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tb_backcolor.Caption = "Colore Sfondo"
        Me.tb_backcolor.Enabled = True
        Me.tb_backcolor.FieldName = "tb_backcolor"
        Me.tb_backcolor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_backcolor.Name = "tb_backcolor"
        Me.tb_backcolor.NTSRepositoryComboBox = Nothing
        Me.tb_backcolor.NTSRepositoryItemCheck = Nothing
        Me.tb_backcolor.NTSRepositoryItemMemo = Nothing
        Me.tb_backcolor.NTSRepositoryItemText = Nothing
        Me.tb_backcolor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_backcolor.OptionsFilter.AllowFilter = False
        Me.tb_backcolor.Visible = True
        Me.tb_backcolor.VisibleIndex = 4
        '
        'FRMQQSTCO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(675, 320)
        Me.Controls.Add(Me.grStatiContabili)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = False
        Me.Name = "FRMQQSTCO"
        Me.NTSLastControlFocussed = Me.grStatiContabili
        Me.Text = "STATI CONTABILI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grStatiContabili, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvStatiContabili, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbUltimo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampa As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStampaVideo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents grStatiContabili As SytaVan.NTSGrid
    Public WithEvents grvStatiContabili As SytaVan.NTSGridView
    Public WithEvents tb_idstatocontabile As SytaVan.NTSGridColumn
    Public WithEvents tb_descrizione As SytaVan.NTSGridColumn
    Public WithEvents tb_fatturaregistrabile As SytaVan.NTSGridColumn
    Public WithEvents tb_ordinevisualizzazione As SytaVan.NTSGridColumn
    Public WithEvents tb_backcolor As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImpostaStampante As SytaVan.NTSBarButtonItem
    Public WithEvents NtsBarButtonItem1 As SytaVan.NTSBarButtonItem
    Public WithEvents NtsBarSubItem1 As SytaVan.NTSBarSubItem
    Friend WithEvents mnOperatori As SytaVan.NTSBarButtonItem
End Class
