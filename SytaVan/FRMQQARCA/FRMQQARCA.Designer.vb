Partial Class FRMQQARCA
    Inherits FRM__CHIL

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents NtsBar1 As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents codditt As SytaVan.NTSGridColumn
    Public WithEvents hh_codart As SytaVan.NTSGridColumn

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQARCA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grArtCarb = New SytaVan.NTSGrid()
        Me.grvArtCarb = New SytaVan.NTSGridView()
        Me.codditt = New SytaVan.NTSGridColumn()
        Me.hh_codart = New SytaVan.NTSGridColumn()
        Me.hh_codcarb = New SytaVan.NTSGridColumn()
        Me.hh_descrcarb = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grArtCarb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvArtCarb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar1})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbNuovo, Me.tlbCancella, Me.tlbRipristina, Me.tlbSalva})
        Me.NtsBarManager1.MaxItemId = 60
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 56
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 59
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 58
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 57
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grArtCarb
        '
        Me.grArtCarb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grArtCarb.EmbeddedNavigator.Name = ""
        Me.grArtCarb.Location = New System.Drawing.Point(0, 30)
        Me.grArtCarb.MainView = Me.grvArtCarb
        Me.grArtCarb.Name = "grArtCarb"
        Me.grArtCarb.Size = New System.Drawing.Size(570, 241)
        Me.grArtCarb.TabIndex = 4
        Me.grArtCarb.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvArtCarb})
        '
        'grvArtCarb
        '
        Me.grvArtCarb.ActiveFilterEnabled = False
        Me.grvArtCarb.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.codditt, Me.hh_codart, Me.hh_codcarb, Me.hh_descrcarb})
        Me.grvArtCarb.Enabled = True
        Me.grvArtCarb.GridControl = Me.grArtCarb
        Me.grvArtCarb.MinRowHeight = 14
        Me.grvArtCarb.Name = "grvArtCarb"
        Me.grvArtCarb.NTSAllowDelete = True
        Me.grvArtCarb.NTSAllowInsert = True
        Me.grvArtCarb.NTSAllowUpdate = True
        Me.grvArtCarb.NTSMenuContext = Nothing
        Me.grvArtCarb.OptionsCustomization.AllowRowSizing = True
        Me.grvArtCarb.OptionsFilter.AllowFilterEditor = False
        Me.grvArtCarb.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvArtCarb.OptionsNavigation.UseTabKey = False
        Me.grvArtCarb.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvArtCarb.OptionsView.ColumnAutoWidth = False
        Me.grvArtCarb.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvArtCarb.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvArtCarb.OptionsView.ShowGroupPanel = False
        Me.grvArtCarb.RowHeight = 14
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codditt.Caption = "Ditta"
        Me.codditt.Enabled = True
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.NTSRepositoryComboBox = Nothing
        Me.codditt.NTSRepositoryItemCheck = Nothing
        Me.codditt.NTSRepositoryItemMemo = Nothing
        Me.codditt.NTSRepositoryItemText = Nothing
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsFilter.AllowFilter = False
        Me.codditt.Visible = True
        Me.codditt.VisibleIndex = 0
        Me.codditt.Width = 91
        '
        'hh_codart
        '
        Me.hh_codart.AppearanceCell.Options.UseBackColor = True
        Me.hh_codart.AppearanceCell.Options.UseTextOptions = True
        Me.hh_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_codart.Caption = "Articolo"
        Me.hh_codart.Enabled = True
        Me.hh_codart.FieldName = "hh_codart"
        Me.hh_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_codart.Name = "hh_codart"
        Me.hh_codart.NTSRepositoryComboBox = Nothing
        Me.hh_codart.NTSRepositoryItemCheck = Nothing
        Me.hh_codart.NTSRepositoryItemMemo = Nothing
        Me.hh_codart.NTSRepositoryItemText = Nothing
        Me.hh_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_codart.OptionsFilter.AllowFilter = False
        Me.hh_codart.Visible = True
        Me.hh_codart.VisibleIndex = 1
        Me.hh_codart.Width = 99
        '
        'hh_codcarb
        '
        Me.hh_codcarb.AppearanceCell.Options.UseBackColor = True
        Me.hh_codcarb.AppearanceCell.Options.UseTextOptions = True
        Me.hh_codcarb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_codcarb.Caption = "Codifica Fatt. Elettr."
        Me.hh_codcarb.Enabled = True
        Me.hh_codcarb.FieldName = "hh_codcarb"
        Me.hh_codcarb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_codcarb.Name = "hh_codcarb"
        Me.hh_codcarb.NTSRepositoryComboBox = Nothing
        Me.hh_codcarb.NTSRepositoryItemCheck = Nothing
        Me.hh_codcarb.NTSRepositoryItemMemo = Nothing
        Me.hh_codcarb.NTSRepositoryItemText = Nothing
        Me.hh_codcarb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_codcarb.OptionsFilter.AllowFilter = False
        Me.hh_codcarb.Visible = True
        Me.hh_codcarb.VisibleIndex = 2
        Me.hh_codcarb.Width = 143
        '
        'hh_descrcarb
        '
        Me.hh_descrcarb.AppearanceCell.Options.UseBackColor = True
        Me.hh_descrcarb.AppearanceCell.Options.UseTextOptions = True
        Me.hh_descrcarb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_descrcarb.Caption = "Descrizione"
        Me.hh_descrcarb.Enabled = True
        Me.hh_descrcarb.FieldName = "hh_descrcarb"
        Me.hh_descrcarb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_descrcarb.Name = "hh_descrcarb"
        Me.hh_descrcarb.NTSRepositoryComboBox = Nothing
        Me.hh_descrcarb.NTSRepositoryItemCheck = Nothing
        Me.hh_descrcarb.NTSRepositoryItemMemo = Nothing
        Me.hh_descrcarb.NTSRepositoryItemText = Nothing
        Me.hh_descrcarb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_descrcarb.OptionsFilter.AllowFilter = False
        Me.hh_descrcarb.Visible = True
        Me.hh_descrcarb.VisibleIndex = 3
        Me.hh_descrcarb.Width = 149
        '
        'FRMQQARCA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(570, 271)
        Me.Controls.Add(Me.grArtCarb)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpContext = ""
        Me.Name = "FRMQQARCA"
        Me.Text = "CODIFICA ART. PER FATTURA ELETTRONICA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grArtCarb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvArtCarb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlbGuida As NTSBarButtonItem
    Friend WithEvents tlbEsci As NTSBarButtonItem
    Friend WithEvents grArtCarb As NTSGrid
    Friend WithEvents grvArtCarb As NTSGridView
    Friend WithEvents tlbNuovo As NTSBarButtonItem
    Friend WithEvents tlbCancella As NTSBarButtonItem
    Friend WithEvents tlbRipristina As NTSBarButtonItem
    Friend WithEvents tlbSalva As NTSBarButtonItem
    Friend WithEvents GridColumn1_564_1 As NTSGridColumn
    Friend WithEvents GridColumn1_970_1 As NTSGridColumn
    Friend WithEvents hh_codcarb As NTSGridColumn
    Friend WithEvents hh_descrcarb As NTSGridColumn
End Class
