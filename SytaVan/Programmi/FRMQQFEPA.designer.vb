Partial Class FRMQQFEPA
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	'''<summary>
	'''Metodo generato dalla finestra di progettazione che inizializza i componenti.
	'''Agli utenti non e' consentito modificare il contenuto di questo metodo.
	'''</summary>
	Public Overridable Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQFEPA))
		Me.NtsBarManager1 = New SytaVan.NTSBarManager
		Me.tlbMain = New SytaVan.NTSBar
		Me.tlbNuovo = New SytaVan.NTSBarButtonItem
		Me.tlbSalva = New SytaVan.NTSBarButtonItem
		Me.tlbRipristina = New SytaVan.NTSBarButtonItem
		Me.tlbCancella = New SytaVan.NTSBarButtonItem
		Me.tlbZoom = New SytaVan.NTSBarButtonItem
		Me.tlbGuida = New SytaVan.NTSBarButtonItem
		Me.tlbEsci = New SytaVan.NTSBarButtonItem
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.grFepa = New SytaVan.NTSGrid
		Me.grvFepa = New SytaVan.NTSGridView
		Me.hh_anno = New SytaVan.NTSGridColumn
		Me.hh_codice = New SytaVan.NTSGridColumn
		Me.hh_valore = New SytaVan.NTSGridColumn
		Me.hh_gruppo = New SytaVan.NTSGridColumn
		Me.hh_descrizione = New SytaVan.NTSGridColumn
		Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
		CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grFepa, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grvFepa, System.ComponentModel.ISupportInitialize).BeginInit()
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
		Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.BarStaticItem1})
		Me.NtsBarManager1.MaxItemId = 20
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
		Me.tlbRipristina.Id = 2
		Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
		Me.tlbRipristina.Name = "tlbRipristina"
		Me.tlbRipristina.Visible = True
		'
		'tlbCancella
		'
		Me.tlbCancella.Caption = "Cancella"
		Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
		Me.tlbCancella.Id = 3
		Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
		Me.tlbCancella.Name = "tlbCancella"
		Me.tlbCancella.Visible = True
		'
		'tlbZoom
		'
		Me.tlbZoom.Caption = "Zoom"
		Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
		Me.tlbZoom.Id = 13
		Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
		Me.tlbZoom.Name = "tlbZoom"
		Me.tlbZoom.Visible = True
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
		'barDockControlTop
		'
		'
		'barDockControlBottom
		'
		'
		'barDockControlLeft
		'
		'
		'barDockControlRight
		'
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'grFepa
		'
		Me.grFepa.Dock = System.Windows.Forms.DockStyle.Fill
		'
		'grFepa.EmbeddedNavigator
		'
		Me.grFepa.EmbeddedNavigator.Name = ""
		Me.grFepa.Location = New System.Drawing.Point(0, 26)
		Me.grFepa.MainView = Me.grvFepa
		Me.grFepa.Name = "grFepa"
		Me.grFepa.Size = New System.Drawing.Size(670, 416)
		Me.grFepa.TabIndex = 8
		Me.grFepa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFepa})
		'
		'grvFepa
		'
		Me.grvFepa.ActiveFilterEnabled = False
		Me.grvFepa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.hh_anno, Me.hh_codice, Me.hh_descrizione, Me.hh_valore, Me.hh_gruppo})
		Me.grvFepa.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
		Me.grvFepa.Enabled = True
		Me.grvFepa.GridControl = Me.grFepa
		Me.grvFepa.Name = "grvFepa"
		Me.grvFepa.NTSAllowDelete = True
		Me.grvFepa.NTSAllowInsert = True
		Me.grvFepa.NTSAllowUpdate = True
		Me.grvFepa.NTSMenuContext = Nothing
		Me.grvFepa.OptionsCustomization.AllowRowSizing = True
		Me.grvFepa.OptionsNavigation.EnterMoveNextColumn = True
		Me.grvFepa.OptionsNavigation.UseTabKey = False
		Me.grvFepa.OptionsSelection.EnableAppearanceFocusedRow = False
		Me.grvFepa.OptionsView.ColumnAutoWidth = False
		Me.grvFepa.OptionsView.EnableAppearanceEvenRow = True
		Me.grvFepa.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
		Me.grvFepa.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
		Me.grvFepa.OptionsView.ShowGroupPanel = False
		Me.grvFepa.RowHeight = 16
		'
		'hh_anno
		'
		Me.hh_anno.AppearanceCell.Options.UseBackColor = True
		Me.hh_anno.AppearanceCell.Options.UseTextOptions = True
		Me.hh_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.hh_anno.Caption = "Anno"
		Me.hh_anno.Enabled = True
		Me.hh_anno.FieldName = "anno"
		Me.hh_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.hh_anno.Name = "hh_anno"
		Me.hh_anno.NTSRepositoryComboBox = Nothing
		Me.hh_anno.NTSRepositoryItemCheck = Nothing
		Me.hh_anno.NTSRepositoryItemMemo = Nothing
		Me.hh_anno.NTSRepositoryItemText = Nothing
		Me.hh_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
		Me.hh_anno.OptionsFilter.AllowFilter = False
		Me.hh_anno.Visible = True
		Me.hh_anno.VisibleIndex = 0
		Me.hh_anno.Width = 100
		'
		'hh_codice
		'
		Me.hh_codice.AppearanceCell.Options.UseBackColor = True
		Me.hh_codice.AppearanceCell.Options.UseTextOptions = True
		Me.hh_codice.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.hh_codice.Caption = "Codice"
		Me.hh_codice.Enabled = True
		Me.hh_codice.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.hh_codice.Name = "hh_codice"
		Me.hh_codice.NTSRepositoryComboBox = Nothing
		Me.hh_codice.NTSRepositoryItemCheck = Nothing
		Me.hh_codice.NTSRepositoryItemMemo = Nothing
		Me.hh_codice.NTSRepositoryItemText = Nothing
		Me.hh_codice.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
		Me.hh_codice.OptionsFilter.AllowFilter = False
		Me.hh_codice.Visible = True
		Me.hh_codice.VisibleIndex = 1
		'
		'hh_valore
		'
		Me.hh_valore.AppearanceCell.Options.UseBackColor = True
		Me.hh_valore.AppearanceCell.Options.UseTextOptions = True
		Me.hh_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.hh_valore.Caption = "Valore"
		Me.hh_valore.Enabled = True
		Me.hh_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.hh_valore.Name = "hh_valore"
		Me.hh_valore.NTSRepositoryComboBox = Nothing
		Me.hh_valore.NTSRepositoryItemCheck = Nothing
		Me.hh_valore.NTSRepositoryItemMemo = Nothing
		Me.hh_valore.NTSRepositoryItemText = Nothing
		Me.hh_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
		Me.hh_valore.OptionsFilter.AllowFilter = False
		Me.hh_valore.Visible = True
		Me.hh_valore.VisibleIndex = 3
		'
		'hh_gruppo
		'
		Me.hh_gruppo.AppearanceCell.Options.UseBackColor = True
		Me.hh_gruppo.AppearanceCell.Options.UseTextOptions = True
		Me.hh_gruppo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.hh_gruppo.Caption = "Raggruppamento"
		Me.hh_gruppo.Enabled = True
		Me.hh_gruppo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.hh_gruppo.Name = "hh_gruppo"
		Me.hh_gruppo.NTSRepositoryComboBox = Nothing
		Me.hh_gruppo.NTSRepositoryItemCheck = Nothing
		Me.hh_gruppo.NTSRepositoryItemMemo = Nothing
		Me.hh_gruppo.NTSRepositoryItemText = Nothing
		Me.hh_gruppo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
		Me.hh_gruppo.OptionsFilter.AllowFilter = False
		Me.hh_gruppo.Visible = True
		Me.hh_gruppo.VisibleIndex = 4
		Me.hh_gruppo.Width = 187
		'
		'hh_descrizione
		'
		Me.hh_descrizione.AppearanceCell.Options.UseBackColor = True
		Me.hh_descrizione.AppearanceCell.Options.UseTextOptions = True
		Me.hh_descrizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.hh_descrizione.Caption = "Descrizione"
		Me.hh_descrizione.Enabled = True
		Me.hh_descrizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.hh_descrizione.Name = "hh_descrizione"
		Me.hh_descrizione.NTSRepositoryComboBox = Nothing
		Me.hh_descrizione.NTSRepositoryItemCheck = Nothing
		Me.hh_descrizione.NTSRepositoryItemMemo = Nothing
		Me.hh_descrizione.NTSRepositoryItemText = Nothing
		Me.hh_descrizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
		Me.hh_descrizione.OptionsFilter.AllowFilter = False
		Me.hh_descrizione.Visible = True
		Me.hh_descrizione.VisibleIndex = 2
		'
		'BarStaticItem1
		'
		Me.BarStaticItem1.Caption = "BarStaticItem1"
		Me.BarStaticItem1.Id = 19
		Me.BarStaticItem1.Name = "BarStaticItem1"
		Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
		'
		'FRMQQFEPA
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(670, 442)
		Me.Controls.Add(Me.grFepa)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlBottom)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Name = "FRMQQFEPA"
		Me.Text = "PARAMETRI FATTURAZIONE ELETTRONICA"
		CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grFepa, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvFepa, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents hh_descrizione As SytaVan.NTSGridColumn
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Public WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents grFepa As SytaVan.NTSGrid
    Public WithEvents grvFepa As SytaVan.NTSGridView
    Public WithEvents hh_anno As SytaVan.NTSGridColumn
    Public WithEvents hh_codice As SytaVan.NTSGridColumn
    Public WithEvents hh_valore As SytaVan.NTSGridColumn
    Public WithEvents hh_gruppo As SytaVan.NTSGridColumn
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Private WithEvents tlbFE As New SytaVan.NTSBarButtonItem
#End Region
End Class
