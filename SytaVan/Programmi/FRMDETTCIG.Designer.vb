Partial Class FRMDETTCIG
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Dichiarazione richiesta da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents grRighe As SytaVan.NTSGrid
    Public WithEvents grvRighe As SytaVan.NTSGridView
    Public WithEvents ID_DatiOrdineAcquisto As SytaVan.NTSGridColumn
    Public WithEvents CodiceCIG As SytaVan.NTSGridColumn
    Public WithEvents CodiceCUP As SytaVan.NTSGridColumn
    Public WithEvents IdDocumento As SytaVan.NTSGridColumn
    Public WithEvents Id_DatiGenerali As SytaVan.NTSGridColumn
    Public WithEvents Data As SytaVan.NTSGridColumn
    Public WithEvents CodiceCommessaConvenzione As SytaVan.NTSGridColumn
    Public WithEvents NumItem As SytaVan.NTSGridColumn
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDETTCIG))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.grRighe = New SytaVan.NTSGrid
        Me.grvRighe = New SytaVan.NTSGridView
        Me.Id_DatiGenerali = New SytaVan.NTSGridColumn
        Me.ID_DatiOrdineAcquisto = New SytaVan.NTSGridColumn
        Me.CodiceCIG = New SytaVan.NTSGridColumn
        Me.CodiceCUP = New SytaVan.NTSGridColumn
        Me.IdDocumento = New SytaVan.NTSGridColumn
        Me.Data = New SytaVan.NTSGridColumn
        Me.CodiceCommessaConvenzione = New SytaVan.NTSGridColumn
        Me.NumItem = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 22
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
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
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'grRighe
        '
        Me.grRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRighe.EmbeddedNavigator.Name = ""
        Me.grRighe.Location = New System.Drawing.Point(0, 26)
        Me.grRighe.MainView = Me.grvRighe
        Me.grRighe.Name = "grRighe"
        Me.grRighe.Size = New System.Drawing.Size(636, 156)
        Me.grRighe.TabIndex = 6
        Me.grRighe.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvRighe})
        '
        'grvRighe
        '
        Me.grvRighe.ActiveFilterEnabled = False
        Me.grvRighe.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Id_DatiGenerali, Me.ID_DatiOrdineAcquisto, Me.CodiceCIG, Me.CodiceCUP, Me.IdDocumento, Me.Data, Me.CodiceCommessaConvenzione, Me.NumItem})
        Me.grvRighe.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvRighe.Enabled = True
        Me.grvRighe.GridControl = Me.grRighe
        Me.grvRighe.MinRowHeight = 14
        Me.grvRighe.Name = "grvRighe"
        Me.grvRighe.NTSAllowDelete = True
        Me.grvRighe.NTSAllowInsert = True
        Me.grvRighe.NTSAllowUpdate = True
        Me.grvRighe.NTSMenuContext = Nothing
        Me.grvRighe.OptionsCustomization.AllowRowSizing = True
        Me.grvRighe.OptionsFilter.AllowFilterEditor = False
        Me.grvRighe.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvRighe.OptionsNavigation.UseTabKey = False
        Me.grvRighe.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvRighe.OptionsView.ColumnAutoWidth = False
        Me.grvRighe.OptionsView.EnableAppearanceEvenRow = True
        Me.grvRighe.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvRighe.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvRighe.OptionsView.ShowGroupPanel = False
        Me.grvRighe.RowHeight = 16
        '
        'Id_DatiGenerali
        '
        Me.Id_DatiGenerali.AppearanceCell.Options.UseBackColor = True
        Me.Id_DatiGenerali.AppearanceCell.Options.UseTextOptions = True
        Me.Id_DatiGenerali.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Id_DatiGenerali.Caption = "Id_DatiGenerali"
        Me.Id_DatiGenerali.Enabled = False
        Me.Id_DatiGenerali.FieldName = "Id_DatiGenerali"
        Me.Id_DatiGenerali.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Id_DatiGenerali.Name = "Id_DatiGenerali"
        Me.Id_DatiGenerali.NTSRepositoryComboBox = Nothing
        Me.Id_DatiGenerali.NTSRepositoryItemCheck = Nothing
        Me.Id_DatiGenerali.NTSRepositoryItemMemo = Nothing
        Me.Id_DatiGenerali.NTSRepositoryItemText = Nothing
        Me.Id_DatiGenerali.OptionsColumn.AllowEdit = False
        Me.Id_DatiGenerali.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Id_DatiGenerali.OptionsColumn.ReadOnly = True
        Me.Id_DatiGenerali.OptionsFilter.AllowFilter = False
        '
        'ID_DatiOrdineAcquisto
        '
        Me.ID_DatiOrdineAcquisto.AppearanceCell.Options.UseBackColor = True
        Me.ID_DatiOrdineAcquisto.AppearanceCell.Options.UseTextOptions = True
        Me.ID_DatiOrdineAcquisto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ID_DatiOrdineAcquisto.Caption = "Id"
        Me.ID_DatiOrdineAcquisto.Enabled = False
        Me.ID_DatiOrdineAcquisto.FieldName = "ID_DatiOrdineAcquisto"
        Me.ID_DatiOrdineAcquisto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ID_DatiOrdineAcquisto.Name = "ID_DatiOrdineAcquisto"
        Me.ID_DatiOrdineAcquisto.NTSRepositoryComboBox = Nothing
        Me.ID_DatiOrdineAcquisto.NTSRepositoryItemCheck = Nothing
        Me.ID_DatiOrdineAcquisto.NTSRepositoryItemMemo = Nothing
        Me.ID_DatiOrdineAcquisto.NTSRepositoryItemText = Nothing
        Me.ID_DatiOrdineAcquisto.OptionsColumn.AllowEdit = False
        Me.ID_DatiOrdineAcquisto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ID_DatiOrdineAcquisto.OptionsColumn.ReadOnly = True
        Me.ID_DatiOrdineAcquisto.OptionsFilter.AllowFilter = False
        '
        'CodiceCIG
        '
        Me.CodiceCIG.AppearanceCell.Options.UseBackColor = True
        Me.CodiceCIG.AppearanceCell.Options.UseTextOptions = True
        Me.CodiceCIG.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.CodiceCIG.Caption = "Cig"
        Me.CodiceCIG.Enabled = True
        Me.CodiceCIG.FieldName = "CodiceCIG"
        Me.CodiceCIG.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.CodiceCIG.Name = "CodiceCIG"
        Me.CodiceCIG.NTSRepositoryComboBox = Nothing
        Me.CodiceCIG.NTSRepositoryItemCheck = Nothing
        Me.CodiceCIG.NTSRepositoryItemMemo = Nothing
        Me.CodiceCIG.NTSRepositoryItemText = Nothing
        Me.CodiceCIG.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.CodiceCIG.OptionsFilter.AllowFilter = False
        Me.CodiceCIG.Visible = True
        Me.CodiceCIG.VisibleIndex = 0
        '
        'CodiceCUP
        '
        Me.CodiceCUP.AppearanceCell.Options.UseBackColor = True
        Me.CodiceCUP.AppearanceCell.Options.UseTextOptions = True
        Me.CodiceCUP.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.CodiceCUP.Caption = "Cup"
        Me.CodiceCUP.Enabled = True
        Me.CodiceCUP.FieldName = "CodiceCUP"
        Me.CodiceCUP.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.CodiceCUP.Name = "CodiceCUP"
        Me.CodiceCUP.NTSRepositoryComboBox = Nothing
        Me.CodiceCUP.NTSRepositoryItemCheck = Nothing
        Me.CodiceCUP.NTSRepositoryItemMemo = Nothing
        Me.CodiceCUP.NTSRepositoryItemText = Nothing
        Me.CodiceCUP.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.CodiceCUP.OptionsFilter.AllowFilter = False
        Me.CodiceCUP.Visible = True
        Me.CodiceCUP.VisibleIndex = 1
        '
        'IdDocumento
        '
        Me.IdDocumento.AppearanceCell.Options.UseBackColor = True
        Me.IdDocumento.AppearanceCell.Options.UseTextOptions = True
        Me.IdDocumento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.IdDocumento.Caption = "Nr.Ordine"
        Me.IdDocumento.Enabled = True
        Me.IdDocumento.FieldName = "IdDocumento"
        Me.IdDocumento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.IdDocumento.Name = "IdDocumento"
        Me.IdDocumento.NTSRepositoryComboBox = Nothing
        Me.IdDocumento.NTSRepositoryItemCheck = Nothing
        Me.IdDocumento.NTSRepositoryItemMemo = Nothing
        Me.IdDocumento.NTSRepositoryItemText = Nothing
        Me.IdDocumento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.IdDocumento.OptionsFilter.AllowFilter = False
        Me.IdDocumento.Visible = True
        Me.IdDocumento.VisibleIndex = 2
        '
        'Data
        '
        Me.Data.AppearanceCell.Options.UseBackColor = True
        Me.Data.AppearanceCell.Options.UseTextOptions = True
        Me.Data.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Data.Caption = "Data ordine"
        Me.Data.Enabled = True
        Me.Data.FieldName = "Data"
        Me.Data.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Data.Name = "Data"
        Me.Data.NTSRepositoryComboBox = Nothing
        Me.Data.NTSRepositoryItemCheck = Nothing
        Me.Data.NTSRepositoryItemMemo = Nothing
        Me.Data.NTSRepositoryItemText = Nothing
        Me.Data.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Data.OptionsFilter.AllowFilter = False
        Me.Data.Visible = True
        Me.Data.VisibleIndex = 3
        '
        'CodiceCommessaConvenzione
        '
        Me.CodiceCommessaConvenzione.AppearanceCell.Options.UseBackColor = True
        Me.CodiceCommessaConvenzione.AppearanceCell.Options.UseTextOptions = True
        Me.CodiceCommessaConvenzione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.CodiceCommessaConvenzione.Caption = "Cod. commessa/convenzione"
        Me.CodiceCommessaConvenzione.Enabled = True
        Me.CodiceCommessaConvenzione.FieldName = "CodiceCommessaConvenzione"
        Me.CodiceCommessaConvenzione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.CodiceCommessaConvenzione.Name = "CodiceCommessaConvenzione"
        Me.CodiceCommessaConvenzione.NTSRepositoryComboBox = Nothing
        Me.CodiceCommessaConvenzione.NTSRepositoryItemCheck = Nothing
        Me.CodiceCommessaConvenzione.NTSRepositoryItemMemo = Nothing
        Me.CodiceCommessaConvenzione.NTSRepositoryItemText = Nothing
        Me.CodiceCommessaConvenzione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.CodiceCommessaConvenzione.OptionsFilter.AllowFilter = False
        Me.CodiceCommessaConvenzione.Visible = True
        Me.CodiceCommessaConvenzione.VisibleIndex = 4
        '
        'NumItem
        '
        Me.NumItem.AppearanceCell.Options.UseBackColor = True
        Me.NumItem.AppearanceCell.Options.UseTextOptions = True
        Me.NumItem.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NumItem.Caption = "Num. item"
        Me.NumItem.Enabled = True
        Me.NumItem.FieldName = "NumItem"
        Me.NumItem.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NumItem.Name = "NumItem"
        Me.NumItem.NTSRepositoryComboBox = Nothing
        Me.NumItem.NTSRepositoryItemCheck = Nothing
        Me.NumItem.NTSRepositoryItemMemo = Nothing
        Me.NumItem.NTSRepositoryItemText = Nothing
        Me.NumItem.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.NumItem.OptionsFilter.AllowFilter = False
        Me.NumItem.Visible = True
        Me.NumItem.VisibleIndex = 5
        '
        'FRMDETTCIG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(636, 182)
        Me.Controls.Add(Me.grRighe)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMDETTCIG"
        Me.Text = "DETTAGLIO DATI ORDINE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grRighe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvRighe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
