Partial Class FRMQQREMF
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GridColumn1_162_5 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_346_7 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_268_7 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_534_29 As SytaVan.NTSGridColumn
    Friend WithEvents GridColumn1_118_30 As SytaVan.NTSGridColumn
    Friend WithEvents pnGen As SytaVan.NTSPanel
    Friend WithEvents fbLocalFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GridColumn1_326_6 As SytaVan.NTSGridColumn
    Friend WithEvents ofDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Friend WithEvents tlbAbilitaDebug As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents pnBar As SytaVan.NTSPanel
    Friend WithEvents prgBar As SytaVan.NTSProgressBar
    Friend WithEvents cbUser As SytaVan.NTSComboBox
    Friend WithEvents edAOra As SytaVan.NTSTextBoxStr
    Friend WithEvents edDaOra As SytaVan.NTSTextBoxStr
    Friend WithEvents lg_utente As SytaVan.NTSGridColumn
    Friend WithEvents RepositoryItemMemoEditDescrizione As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents edRiferimenti As SytaVan.NTSTextBoxStr

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQREMF))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbAbilitaDebug = New DevExpress.XtraBars.BarCheckItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pg_listino = New SytaVan.NTSGridColumn()
        Me.pg_posizione = New SytaVan.NTSGridColumn()
        Me.pg_gruppo = New SytaVan.NTSGridColumn()
        Me.codditt = New SytaVan.NTSGridColumn()
        Me.NtsGrid1 = New SytaVan.NTSGrid()
        Me.NtsGridView1 = New SytaVan.NTSGridView()
        Me.NtsGridColumn1 = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn2 = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn3 = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn4 = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn5 = New SytaVan.NTSGridColumn()
        Me.NtsGridColumn6 = New SytaVan.NTSGridColumn()
        Me.pnGen = New SytaVan.NTSPanel()
        Me.pnLog = New SytaVan.NTSPanel()
        Me.pnBar = New SytaVan.NTSPanel()
        Me.prgBar = New SytaVan.NTSProgressBar()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ckOttimistico = New SytaVan.NTSCheckBox()
        Me.edRiferimenti = New SytaVan.NTSTextBoxStr()
        Me.NtsLabel2 = New SytaVan.NTSLabel()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.cbUser = New SytaVan.NTSComboBox()
        Me.edAOra = New SytaVan.NTSTextBoxStr()
        Me.edDaOra = New SytaVan.NTSTextBoxStr()
        Me.cmdCaricaLog = New SytaVan.NTSButton()
        Me.NtsLabel17 = New SytaVan.NTSLabel()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.NtsLabel18 = New SytaVan.NTSLabel()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.grLog = New SytaVan.NTSGrid()
        Me.grvLog = New SytaVan.NTSGridView()
        Me.lg_data = New SytaVan.NTSGridColumn()
        Me.lg_ora = New SytaVan.NTSGridColumn()
        Me.lg_utente = New SytaVan.NTSGridColumn()
        Me.lg_record = New SytaVan.NTSGridColumn()
        Me.lg_operazione = New SytaVan.NTSGridColumn()
        Me.lg_tipo = New SytaVan.NTSGridColumn()
        Me.RepositoryItemCheckEditTipo = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.lg_descrizione = New SytaVan.NTSGridColumn()
        Me.RepositoryItemMemoEditDescrizione = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.fbLocalFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.ofDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGen.SuspendLayout()
        CType(Me.pnLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLog.SuspendLayout()
        CType(Me.pnBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBar.SuspendLayout()
        CType(Me.prgBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edRiferimenti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAOra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaOra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEditDescrizione, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbEsci, Me.tlbStrumenti, Me.tlbAbilitaDebug})
        Me.NtsBarManager1.MaxItemId = 30
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 28
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAbilitaDebug)})
        Me.tlbStrumenti.MenuAppearance.Menu.Options.UseImage = True
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tlbStrumenti.Visible = False
        '
        'tlbAbilitaDebug
        '
        Me.tlbAbilitaDebug.Caption = "Abilita ambiente di test"
        Me.tlbAbilitaDebug.Id = 29
        Me.tlbAbilitaDebug.Name = "tlbAbilitaDebug"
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
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        '
        'barDockControlRight
        '
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        '
        'pg_listino
        '
        Me.pg_listino.AppearanceCell.Options.UseBackColor = True
        Me.pg_listino.AppearanceCell.Options.UseTextOptions = True
        Me.pg_listino.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pg_listino.Caption = "Listino"
        Me.pg_listino.Enabled = True
        Me.pg_listino.FieldName = "pg_listino"
        Me.pg_listino.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pg_listino.Name = "pg_listino"
        Me.pg_listino.NTSRepositoryComboBox = Nothing
        Me.pg_listino.NTSRepositoryItemCheck = Nothing
        Me.pg_listino.NTSRepositoryItemMemo = Nothing
        Me.pg_listino.NTSRepositoryItemText = Nothing
        Me.pg_listino.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pg_listino.OptionsFilter.AllowFilter = False
        Me.pg_listino.Visible = True
        Me.pg_listino.VisibleIndex = 0
        Me.pg_listino.Width = 70
        '
        'pg_posizione
        '
        Me.pg_posizione.AppearanceCell.Options.UseBackColor = True
        Me.pg_posizione.AppearanceCell.Options.UseTextOptions = True
        Me.pg_posizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pg_posizione.Caption = "Posizione"
        Me.pg_posizione.Enabled = True
        Me.pg_posizione.FieldName = "pg_posizione"
        Me.pg_posizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pg_posizione.Name = "pg_posizione"
        Me.pg_posizione.NTSRepositoryComboBox = Nothing
        Me.pg_posizione.NTSRepositoryItemCheck = Nothing
        Me.pg_posizione.NTSRepositoryItemMemo = Nothing
        Me.pg_posizione.NTSRepositoryItemText = Nothing
        Me.pg_posizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pg_posizione.OptionsFilter.AllowFilter = False
        Me.pg_posizione.Visible = True
        Me.pg_posizione.VisibleIndex = 1
        Me.pg_posizione.Width = 70
        '
        'pg_gruppo
        '
        Me.pg_gruppo.AppearanceCell.Options.UseBackColor = True
        Me.pg_gruppo.AppearanceCell.Options.UseTextOptions = True
        Me.pg_gruppo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.pg_gruppo.Caption = "Gruppo"
        Me.pg_gruppo.Enabled = True
        Me.pg_gruppo.FieldName = "pg_gruppo"
        Me.pg_gruppo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.pg_gruppo.Name = "pg_gruppo"
        Me.pg_gruppo.NTSRepositoryComboBox = Nothing
        Me.pg_gruppo.NTSRepositoryItemCheck = Nothing
        Me.pg_gruppo.NTSRepositoryItemMemo = Nothing
        Me.pg_gruppo.NTSRepositoryItemText = Nothing
        Me.pg_gruppo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.pg_gruppo.OptionsFilter.AllowFilter = False
        Me.pg_gruppo.Visible = True
        Me.pg_gruppo.VisibleIndex = 2
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.codditt.Caption = "codditt"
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
        '
        'NtsGrid1
        '
        Me.NtsGrid1.EmbeddedNavigator.Name = ""
        Me.NtsGrid1.Location = New System.Drawing.Point(3, 64)
        Me.NtsGrid1.MainView = Me.NtsGridView1
        Me.NtsGrid1.Name = "NtsGrid1"
        Me.NtsGrid1.Size = New System.Drawing.Size(923, 239)
        Me.NtsGrid1.TabIndex = 100
        Me.NtsGrid1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.NtsGridView1})
        '
        'NtsGridView1
        '
        Me.NtsGridView1.ActiveFilterEnabled = False
        Me.NtsGridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.NtsGridColumn1, Me.NtsGridColumn2, Me.NtsGridColumn3, Me.NtsGridColumn4, Me.NtsGridColumn5, Me.NtsGridColumn6})
        Me.NtsGridView1.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.NtsGridView1.Enabled = True
        Me.NtsGridView1.GridControl = Me.NtsGrid1
        Me.NtsGridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.NtsGridView1.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.NtsGridView1.Name = "NtsGridView1"
        Me.NtsGridView1.NTSAllowDelete = False
        Me.NtsGridView1.NTSAllowInsert = False
        Me.NtsGridView1.NTSAllowUpdate = True
        Me.NtsGridView1.NTSMenuContext = Nothing
        Me.NtsGridView1.OptionsCustomization.AllowRowSizing = True
        Me.NtsGridView1.OptionsFilter.AllowFilterEditor = False
        Me.NtsGridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.NtsGridView1.OptionsNavigation.UseTabKey = False
        Me.NtsGridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.NtsGridView1.OptionsView.ColumnAutoWidth = False
        Me.NtsGridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.NtsGridView1.OptionsView.ShowGroupPanel = False
        Me.NtsGridView1.RowHeight = 16
        '
        'NtsGridColumn1
        '
        Me.NtsGridColumn1.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn1.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsGridColumn1.Caption = "Articolo Fornitore"
        Me.NtsGridColumn1.Enabled = False
        Me.NtsGridColumn1.FieldName = "tt_codarfo"
        Me.NtsGridColumn1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn1.Name = "NtsGridColumn1"
        Me.NtsGridColumn1.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn1.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn1.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn1.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn1.OptionsColumn.AllowEdit = False
        Me.NtsGridColumn1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.NtsGridColumn1.OptionsColumn.ReadOnly = True
        Me.NtsGridColumn1.Visible = True
        Me.NtsGridColumn1.VisibleIndex = 0
        Me.NtsGridColumn1.Width = 95
        '
        'NtsGridColumn2
        '
        Me.NtsGridColumn2.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn2.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsGridColumn2.Caption = "Articolo"
        Me.NtsGridColumn2.Enabled = False
        Me.NtsGridColumn2.FieldName = "tt_codart"
        Me.NtsGridColumn2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn2.Name = "NtsGridColumn2"
        Me.NtsGridColumn2.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn2.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn2.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn2.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn2.OptionsColumn.AllowEdit = False
        Me.NtsGridColumn2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.NtsGridColumn2.OptionsColumn.ReadOnly = True
        Me.NtsGridColumn2.Visible = True
        Me.NtsGridColumn2.VisibleIndex = 1
        '
        'NtsGridColumn3
        '
        Me.NtsGridColumn3.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn3.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsGridColumn3.Caption = "Descrizione"
        Me.NtsGridColumn3.Enabled = False
        Me.NtsGridColumn3.FieldName = "tt_descr"
        Me.NtsGridColumn3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn3.Name = "NtsGridColumn3"
        Me.NtsGridColumn3.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn3.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn3.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn3.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn3.OptionsColumn.AllowEdit = False
        Me.NtsGridColumn3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.NtsGridColumn3.OptionsColumn.ReadOnly = True
        Me.NtsGridColumn3.Visible = True
        Me.NtsGridColumn3.VisibleIndex = 2
        '
        'NtsGridColumn4
        '
        Me.NtsGridColumn4.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn4.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsGridColumn4.Caption = "Prezzo"
        Me.NtsGridColumn4.Enabled = False
        Me.NtsGridColumn4.FieldName = "tt_prezzo"
        Me.NtsGridColumn4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn4.Name = "NtsGridColumn4"
        Me.NtsGridColumn4.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn4.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn4.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn4.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn4.OptionsColumn.AllowEdit = False
        Me.NtsGridColumn4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.NtsGridColumn4.OptionsColumn.ReadOnly = True
        Me.NtsGridColumn4.Visible = True
        Me.NtsGridColumn4.VisibleIndex = 3
        '
        'NtsGridColumn5
        '
        Me.NtsGridColumn5.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn5.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsGridColumn5.Caption = "Data inzio"
        Me.NtsGridColumn5.Enabled = False
        Me.NtsGridColumn5.FieldName = "tt_datagg"
        Me.NtsGridColumn5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn5.Name = "NtsGridColumn5"
        Me.NtsGridColumn5.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn5.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn5.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn5.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn5.OptionsColumn.AllowEdit = False
        Me.NtsGridColumn5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.NtsGridColumn5.OptionsColumn.ReadOnly = True
        Me.NtsGridColumn5.Visible = True
        Me.NtsGridColumn5.VisibleIndex = 4
        '
        'NtsGridColumn6
        '
        Me.NtsGridColumn6.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn6.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsGridColumn6.Caption = "Data fine"
        Me.NtsGridColumn6.Enabled = False
        Me.NtsGridColumn6.FieldName = "tt_datscad"
        Me.NtsGridColumn6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn6.Name = "NtsGridColumn6"
        Me.NtsGridColumn6.NTSRepositoryComboBox = Nothing
        Me.NtsGridColumn6.NTSRepositoryItemCheck = Nothing
        Me.NtsGridColumn6.NTSRepositoryItemMemo = Nothing
        Me.NtsGridColumn6.NTSRepositoryItemText = Nothing
        Me.NtsGridColumn6.OptionsColumn.AllowEdit = False
        Me.NtsGridColumn6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.NtsGridColumn6.OptionsColumn.ReadOnly = True
        Me.NtsGridColumn6.Visible = True
        Me.NtsGridColumn6.VisibleIndex = 5
        '
        'pnGen
        '
        Me.pnGen.AllowDrop = True
        Me.pnGen.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGen.Appearance.Options.UseBackColor = True
        Me.pnGen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGen.Controls.Add(Me.pnLog)
        Me.pnGen.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGen.Location = New System.Drawing.Point(0, 30)
        Me.pnGen.Name = "pnGen"
        Me.pnGen.Size = New System.Drawing.Size(1131, 637)
        Me.pnGen.TabIndex = 100
        Me.pnGen.Text = "NtsPanel1"
        '
        'pnLog
        '
        Me.pnLog.AllowDrop = True
        Me.pnLog.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLog.Appearance.Options.UseBackColor = True
        Me.pnLog.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLog.Controls.Add(Me.pnBar)
        Me.pnLog.Controls.Add(Me.GroupBox6)
        Me.pnLog.Controls.Add(Me.grLog)
        Me.pnLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLog.Location = New System.Drawing.Point(0, 0)
        Me.pnLog.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnLog.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnLog.Name = "pnLog"
        Me.pnLog.Size = New System.Drawing.Size(1131, 637)
        Me.pnLog.TabIndex = 2
        Me.pnLog.Text = "NtsPanel1"
        '
        'pnBar
        '
        Me.pnBar.AllowDrop = True
        Me.pnBar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBar.Appearance.Options.UseBackColor = True
        Me.pnBar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBar.Controls.Add(Me.prgBar)
        Me.pnBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBar.Location = New System.Drawing.Point(0, 607)
        Me.pnBar.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnBar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnBar.Name = "pnBar"
        Me.pnBar.Size = New System.Drawing.Size(1131, 30)
        Me.pnBar.TabIndex = 36
        Me.pnBar.Text = "NtsPanel1"
        '
        'prgBar
        '
        Me.prgBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.prgBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prgBar.Location = New System.Drawing.Point(0, 0)
        Me.prgBar.Name = "prgBar"
        Me.prgBar.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.prgBar.Size = New System.Drawing.Size(1131, 30)
        Me.prgBar.TabIndex = 0
        Me.prgBar.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.ckOttimistico)
        Me.GroupBox6.Controls.Add(Me.edRiferimenti)
        Me.GroupBox6.Controls.Add(Me.NtsLabel2)
        Me.GroupBox6.Controls.Add(Me.NtsLabel1)
        Me.GroupBox6.Controls.Add(Me.cbUser)
        Me.GroupBox6.Controls.Add(Me.edAOra)
        Me.GroupBox6.Controls.Add(Me.edDaOra)
        Me.GroupBox6.Controls.Add(Me.cmdCaricaLog)
        Me.GroupBox6.Controls.Add(Me.NtsLabel17)
        Me.GroupBox6.Controls.Add(Me.edAData)
        Me.GroupBox6.Controls.Add(Me.NtsLabel18)
        Me.GroupBox6.Controls.Add(Me.edDaData)
        Me.GroupBox6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox6.Location = New System.Drawing.Point(977, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(151, 322)
        Me.GroupBox6.TabIndex = 35
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Consultazione storico"
        '
        'ckOttimistico
        '
        Me.ckOttimistico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOttimistico.Location = New System.Drawing.Point(15, 236)
        Me.ckOttimistico.Name = "ckOttimistico"
        Me.ckOttimistico.NTSCheckValue = "S"
        Me.ckOttimistico.NTSUnCheckValue = "N"
        Me.ckOttimistico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttimistico.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttimistico.Properties.AutoHeight = False
        Me.ckOttimistico.Properties.Caption = "Ricerca ottimistica"
        Me.ckOttimistico.Size = New System.Drawing.Size(125, 19)
        Me.ckOttimistico.TabIndex = 22
        '
        'edRiferimenti
        '
        Me.edRiferimenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.edRiferimenti.Location = New System.Drawing.Point(15, 210)
        Me.edRiferimenti.Name = "edRiferimenti"
        Me.edRiferimenti.NTSDbField = ""
        Me.edRiferimenti.NTSForzaVisZoom = False
        Me.edRiferimenti.NTSOldValue = ""
        Me.edRiferimenti.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRiferimenti.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRiferimenti.Properties.AutoHeight = False
        Me.edRiferimenti.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRiferimenti.Properties.Mask.BeepOnError = True
        Me.edRiferimenti.Properties.MaxLength = 65536
        Me.edRiferimenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRiferimenti.Size = New System.Drawing.Size(125, 20)
        Me.edRiferimenti.TabIndex = 21
        '
        'NtsLabel2
        '
        Me.NtsLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NtsLabel2.AutoSize = True
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.NtsLabel2.Location = New System.Drawing.Point(12, 194)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSDbField = ""
        Me.NtsLabel2.Size = New System.Drawing.Size(62, 13)
        Me.NtsLabel2.TabIndex = 20
        Me.NtsLabel2.Text = "Riferimenti:"
        Me.NtsLabel2.Tooltip = ""
        Me.NtsLabel2.UseMnemonic = False
        '
        'NtsLabel1
        '
        Me.NtsLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.NtsLabel1.Location = New System.Drawing.Point(12, 131)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(61, 13)
        Me.NtsLabel1.TabIndex = 19
        Me.NtsLabel1.Text = "Operatore:"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'cbUser
        '
        Me.cbUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbUser.DataSource = Nothing
        Me.cbUser.DisplayMember = ""
        Me.cbUser.Location = New System.Drawing.Point(15, 147)
        Me.cbUser.Name = "cbUser"
        Me.cbUser.NTSDbField = ""
        Me.cbUser.Properties.AutoHeight = False
        Me.cbUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cbUser.Properties.DropDownRows = 30
        Me.cbUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbUser.SelectedValue = ""
        Me.cbUser.Size = New System.Drawing.Size(125, 20)
        Me.cbUser.TabIndex = 18
        Me.cbUser.ValueMember = ""
        '
        'edAOra
        '
        Me.edAOra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAOra.Location = New System.Drawing.Point(43, 97)
        Me.edAOra.Name = "edAOra"
        Me.edAOra.NTSDbField = ""
        Me.edAOra.NTSForzaVisZoom = False
        Me.edAOra.NTSOldValue = ""
        Me.edAOra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAOra.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAOra.Properties.AutoHeight = False
        Me.edAOra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAOra.Properties.Mask.BeepOnError = True
        Me.edAOra.Properties.Mask.EditMask = "90.00.00"
        Me.edAOra.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.edAOra.Properties.MaxLength = 65536
        Me.edAOra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAOra.Size = New System.Drawing.Size(68, 20)
        Me.edAOra.TabIndex = 17
        '
        'edDaOra
        '
        Me.edDaOra.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaOra.Location = New System.Drawing.Point(43, 45)
        Me.edDaOra.Name = "edDaOra"
        Me.edDaOra.NTSDbField = ""
        Me.edDaOra.NTSForzaVisZoom = False
        Me.edDaOra.NTSOldValue = ""
        Me.edDaOra.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaOra.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaOra.Properties.AutoHeight = False
        Me.edDaOra.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaOra.Properties.Mask.BeepOnError = True
        Me.edDaOra.Properties.Mask.EditMask = "90.00.00"
        Me.edDaOra.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        Me.edDaOra.Properties.MaxLength = 65536
        Me.edDaOra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaOra.Size = New System.Drawing.Size(68, 20)
        Me.edDaOra.TabIndex = 16
        '
        'cmdCaricaLog
        '
        Me.cmdCaricaLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCaricaLog.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.cmdCaricaLog.Appearance.Options.UseFont = True
        Me.cmdCaricaLog.ImageText = ""
        Me.cmdCaricaLog.Location = New System.Drawing.Point(12, 274)
        Me.cmdCaricaLog.Name = "cmdCaricaLog"
        Me.cmdCaricaLog.Size = New System.Drawing.Size(127, 33)
        Me.cmdCaricaLog.TabIndex = 15
        Me.cmdCaricaLog.Text = "Aggiorna"
        '
        'NtsLabel17
        '
        Me.NtsLabel17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NtsLabel17.AutoSize = True
        Me.NtsLabel17.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel17.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.NtsLabel17.Location = New System.Drawing.Point(12, 26)
        Me.NtsLabel17.Name = "NtsLabel17"
        Me.NtsLabel17.NTSDbField = ""
        Me.NtsLabel17.Size = New System.Drawing.Size(22, 13)
        Me.NtsLabel17.TabIndex = 11
        Me.NtsLabel17.Text = "Dal"
        Me.NtsLabel17.Tooltip = ""
        Me.NtsLabel17.UseMnemonic = False
        '
        'edAData
        '
        Me.edAData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.Location = New System.Drawing.Point(43, 75)
        Me.edAData.Name = "edAData"
        Me.edAData.NTSDbField = ""
        Me.edAData.NTSForzaVisZoom = False
        Me.edAData.NTSOldValue = ""
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(97, 20)
        Me.edAData.TabIndex = 13
        '
        'NtsLabel18
        '
        Me.NtsLabel18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NtsLabel18.AutoSize = True
        Me.NtsLabel18.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.NtsLabel18.Location = New System.Drawing.Point(12, 78)
        Me.NtsLabel18.Name = "NtsLabel18"
        Me.NtsLabel18.NTSDbField = ""
        Me.NtsLabel18.Size = New System.Drawing.Size(16, 13)
        Me.NtsLabel18.TabIndex = 12
        Me.NtsLabel18.Text = "Al"
        Me.NtsLabel18.Tooltip = ""
        Me.NtsLabel18.UseMnemonic = False
        '
        'edDaData
        '
        Me.edDaData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.Location = New System.Drawing.Point(43, 23)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.NTSDbField = ""
        Me.edDaData.NTSForzaVisZoom = False
        Me.edDaData.NTSOldValue = ""
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(97, 20)
        Me.edDaData.TabIndex = 14
        '
        'grLog
        '
        Me.grLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grLog.EmbeddedNavigator.Name = ""
        Me.grLog.Location = New System.Drawing.Point(0, 0)
        Me.grLog.MainView = Me.grvLog
        Me.grLog.Name = "grLog"
        Me.grLog.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEditTipo, Me.RepositoryItemMemoEditDescrizione})
        Me.grLog.Size = New System.Drawing.Size(971, 607)
        Me.grLog.TabIndex = 5
        Me.grLog.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLog})
        '
        'grvLog
        '
        Me.grvLog.ActiveFilterEnabled = False
        Me.grvLog.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.lg_data, Me.lg_ora, Me.lg_utente, Me.lg_record, Me.lg_operazione, Me.lg_tipo, Me.lg_descrizione})
        Me.grvLog.Enabled = True
        Me.grvLog.GridControl = Me.grLog
        Me.grvLog.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLog.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvLog.Name = "grvLog"
        Me.grvLog.NTSAllowDelete = False
        Me.grvLog.NTSAllowInsert = False
        Me.grvLog.NTSAllowUpdate = False
        Me.grvLog.NTSMenuContext = Nothing
        Me.grvLog.OptionsCustomization.AllowRowSizing = True
        Me.grvLog.OptionsFilter.AllowFilterEditor = False
        Me.grvLog.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLog.OptionsNavigation.UseTabKey = False
        Me.grvLog.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLog.OptionsView.ColumnAutoWidth = False
        Me.grvLog.OptionsView.ShowGroupPanel = False
        Me.grvLog.RowHeight = 14
        '
        'lg_data
        '
        Me.lg_data.AppearanceCell.Options.UseBackColor = True
        Me.lg_data.AppearanceCell.Options.UseTextOptions = True
        Me.lg_data.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_data.Caption = "Data"
        Me.lg_data.Enabled = True
        Me.lg_data.FieldName = "lg_data"
        Me.lg_data.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_data.Name = "lg_data"
        Me.lg_data.NTSRepositoryComboBox = Nothing
        Me.lg_data.NTSRepositoryItemCheck = Nothing
        Me.lg_data.NTSRepositoryItemMemo = Nothing
        Me.lg_data.NTSRepositoryItemText = Nothing
        Me.lg_data.OptionsColumn.AllowEdit = False
        Me.lg_data.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_data.Visible = True
        Me.lg_data.VisibleIndex = 0
        '
        'lg_ora
        '
        Me.lg_ora.AppearanceCell.Options.UseBackColor = True
        Me.lg_ora.AppearanceCell.Options.UseTextOptions = True
        Me.lg_ora.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_ora.Caption = "Ora"
        Me.lg_ora.Enabled = True
        Me.lg_ora.FieldName = "lg_ora"
        Me.lg_ora.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_ora.Name = "lg_ora"
        Me.lg_ora.NTSRepositoryComboBox = Nothing
        Me.lg_ora.NTSRepositoryItemCheck = Nothing
        Me.lg_ora.NTSRepositoryItemMemo = Nothing
        Me.lg_ora.NTSRepositoryItemText = Nothing
        Me.lg_ora.OptionsColumn.AllowEdit = False
        Me.lg_ora.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_ora.Visible = True
        Me.lg_ora.VisibleIndex = 1
        '
        'lg_utente
        '
        Me.lg_utente.AppearanceCell.Options.UseBackColor = True
        Me.lg_utente.AppearanceCell.Options.UseTextOptions = True
        Me.lg_utente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_utente.Caption = "Utente"
        Me.lg_utente.Enabled = True
        Me.lg_utente.FieldName = "lg_utente"
        Me.lg_utente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_utente.Name = "lg_utente"
        Me.lg_utente.NTSRepositoryComboBox = Nothing
        Me.lg_utente.NTSRepositoryItemCheck = Nothing
        Me.lg_utente.NTSRepositoryItemMemo = Nothing
        Me.lg_utente.NTSRepositoryItemText = Nothing
        Me.lg_utente.OptionsColumn.AllowEdit = False
        Me.lg_utente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_utente.Visible = True
        Me.lg_utente.VisibleIndex = 2
        '
        'lg_record
        '
        Me.lg_record.AppearanceCell.Options.UseBackColor = True
        Me.lg_record.AppearanceCell.Options.UseTextOptions = True
        Me.lg_record.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_record.Caption = "Riferimenti"
        Me.lg_record.Enabled = True
        Me.lg_record.FieldName = "lg_record"
        Me.lg_record.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_record.Name = "lg_record"
        Me.lg_record.NTSRepositoryComboBox = Nothing
        Me.lg_record.NTSRepositoryItemCheck = Nothing
        Me.lg_record.NTSRepositoryItemMemo = Nothing
        Me.lg_record.NTSRepositoryItemText = Nothing
        Me.lg_record.OptionsColumn.AllowEdit = False
        Me.lg_record.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_record.Visible = True
        Me.lg_record.VisibleIndex = 3
        '
        'lg_operazione
        '
        Me.lg_operazione.AppearanceCell.Options.UseBackColor = True
        Me.lg_operazione.AppearanceCell.Options.UseTextOptions = True
        Me.lg_operazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_operazione.Caption = "Operazione"
        Me.lg_operazione.Enabled = True
        Me.lg_operazione.FieldName = "lg_operazione"
        Me.lg_operazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_operazione.Name = "lg_operazione"
        Me.lg_operazione.NTSRepositoryComboBox = Nothing
        Me.lg_operazione.NTSRepositoryItemCheck = Nothing
        Me.lg_operazione.NTSRepositoryItemMemo = Nothing
        Me.lg_operazione.NTSRepositoryItemText = Nothing
        Me.lg_operazione.OptionsColumn.AllowEdit = False
        Me.lg_operazione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_operazione.Visible = True
        Me.lg_operazione.VisibleIndex = 4
        Me.lg_operazione.Width = 91
        '
        'lg_tipo
        '
        Me.lg_tipo.AppearanceCell.Options.UseBackColor = True
        Me.lg_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.lg_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_tipo.Caption = "Tipo"
        Me.lg_tipo.ColumnEdit = Me.RepositoryItemCheckEditTipo
        Me.lg_tipo.Enabled = True
        Me.lg_tipo.FieldName = "lg_tipo"
        Me.lg_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_tipo.ImageAlignment = System.Drawing.StringAlignment.Center
        Me.lg_tipo.Name = "lg_tipo"
        Me.lg_tipo.NTSRepositoryComboBox = Nothing
        Me.lg_tipo.NTSRepositoryItemCheck = Nothing
        Me.lg_tipo.NTSRepositoryItemMemo = Nothing
        Me.lg_tipo.NTSRepositoryItemText = Nothing
        Me.lg_tipo.OptionsColumn.AllowEdit = False
        Me.lg_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_tipo.Visible = True
        Me.lg_tipo.VisibleIndex = 5
        Me.lg_tipo.Width = 103
        '
        'RepositoryItemCheckEditTipo
        '
        Me.RepositoryItemCheckEditTipo.AutoHeight = False
        Me.RepositoryItemCheckEditTipo.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEditTipo.Name = "RepositoryItemCheckEditTipo"
        Me.RepositoryItemCheckEditTipo.PictureChecked = CType(resources.GetObject("RepositoryItemCheckEditTipo.PictureChecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEditTipo.PictureGrayed = CType(resources.GetObject("RepositoryItemCheckEditTipo.PictureGrayed"), System.Drawing.Image)
        Me.RepositoryItemCheckEditTipo.PictureUnchecked = CType(resources.GetObject("RepositoryItemCheckEditTipo.PictureUnchecked"), System.Drawing.Image)
        Me.RepositoryItemCheckEditTipo.ValueChecked = "I"
        Me.RepositoryItemCheckEditTipo.ValueGrayed = "W"
        Me.RepositoryItemCheckEditTipo.ValueUnchecked = "E"
        '
        'lg_descrizione
        '
        Me.lg_descrizione.AppearanceCell.Options.UseBackColor = True
        Me.lg_descrizione.AppearanceCell.Options.UseTextOptions = True
        Me.lg_descrizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lg_descrizione.Caption = "Descrizione"
        Me.lg_descrizione.ColumnEdit = Me.RepositoryItemMemoEditDescrizione
        Me.lg_descrizione.Enabled = True
        Me.lg_descrizione.FieldName = "lg_descrizione"
        Me.lg_descrizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.lg_descrizione.Name = "lg_descrizione"
        Me.lg_descrizione.NTSRepositoryComboBox = Nothing
        Me.lg_descrizione.NTSRepositoryItemCheck = Nothing
        Me.lg_descrizione.NTSRepositoryItemMemo = Nothing
        Me.lg_descrizione.NTSRepositoryItemText = Nothing
        Me.lg_descrizione.OptionsColumn.AllowEdit = False
        Me.lg_descrizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.lg_descrizione.Visible = True
        Me.lg_descrizione.VisibleIndex = 6
        Me.lg_descrizione.Width = 476
        '
        'RepositoryItemMemoEditDescrizione
        '
        Me.RepositoryItemMemoEditDescrizione.Name = "RepositoryItemMemoEditDescrizione"
        '
        'ofDialog
        '
        Me.ofDialog.FileName = "OpenFileDialog1"
        '
        'FRMQQREMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1131, 667)
        Me.Controls.Add(Me.pnGen)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMQQREMF"
        Me.Text = "REGISTRAZIONE MASSIVA FATTURE PASSIVE"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGen.ResumeLayout(False)
        CType(Me.pnLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLog.ResumeLayout(False)
        CType(Me.pnBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBar.ResumeLayout(False)
        CType(Me.prgBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edRiferimenti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAOra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaOra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEditDescrizione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents NtsGrid1 As SytaVan.NTSGrid
    Public WithEvents NtsGridView1 As SytaVan.NTSGridView

    Public WithEvents NtsGridColumn1 As SytaVan.NTSGridColumn
    Public WithEvents NtsGridColumn2 As SytaVan.NTSGridColumn
    Public WithEvents NtsGridColumn3 As SytaVan.NTSGridColumn
    Public WithEvents NtsGridColumn4 As SytaVan.NTSGridColumn
    Public WithEvents NtsGridColumn5 As SytaVan.NTSGridColumn
    Public WithEvents NtsGridColumn6 As SytaVan.NTSGridColumn
    Public WithEvents pnLog As SytaVan.NTSPanel
    Public WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCaricaLog As SytaVan.NTSButton
    Public WithEvents NtsLabel17 As SytaVan.NTSLabel
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents NtsLabel18 As SytaVan.NTSLabel
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents grLog As SytaVan.NTSGrid
    Public WithEvents grvLog As SytaVan.NTSGridView
    Public WithEvents lg_data As SytaVan.NTSGridColumn
    Public WithEvents lg_ora As SytaVan.NTSGridColumn
    Public WithEvents lg_record As SytaVan.NTSGridColumn
    Public WithEvents lg_operazione As SytaVan.NTSGridColumn
    Public WithEvents lg_tipo As SytaVan.NTSGridColumn
    Public WithEvents RepositoryItemCheckEditTipo As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Public WithEvents lg_descrizione As SytaVan.NTSGridColumn
    Public WithEvents NtsLabel2 As SytaVan.NTSLabel
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents ckOttimistico As SytaVan.NTSCheckBox
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents pg_listino As SytaVan.NTSGridColumn
    Public WithEvents pg_posizione As SytaVan.NTSGridColumn
    Public WithEvents pg_gruppo As SytaVan.NTSGridColumn
    Public WithEvents codditt As SytaVan.NTSGridColumn
End Class
