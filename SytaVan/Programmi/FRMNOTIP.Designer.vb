Partial Class FRMNOTIP
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMNOTIP))
        Me.edNotifica = New SytaVan.NTSMemoBox()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.grNotifiche = New SytaVan.NTSGrid()
        Me.grvNotifiche = New SytaVan.NTSGridView()
        Me.fnp_tipo = New SytaVan.NTSGridColumn()
        Me.fnp_dataArrivoMail = New SytaVan.NTSGridColumn()
        Me.fnp_tipoPec = New SytaVan.NTSGridColumn()
        Me.fnp_tipoSDI = New SytaVan.NTSGridColumn()
        Me.fnp_errori = New SytaVan.NTSGridColumn()
        Me.fnp_uIdNotifica = New SytaVan.NTSGridColumn()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbExport = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNotifica.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grNotifiche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvNotifiche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'edNotifica
        '
        Me.edNotifica.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNotifica.Dock = System.Windows.Forms.DockStyle.Top
        Me.edNotifica.Location = New System.Drawing.Point(0, 24)
        Me.edNotifica.Name = "edNotifica"
        Me.edNotifica.NTSDbField = ""
        Me.edNotifica.Properties.ReadOnly = True
        Me.edNotifica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNotifica.Size = New System.Drawing.Size(664, 88)
        Me.edNotifica.TabIndex = 1
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grNotifiche)
        Me.pnGriglia.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 112)
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSActiveTrasparency = True
        Me.pnGriglia.Size = New System.Drawing.Size(664, 210)
        Me.pnGriglia.TabIndex = 2
        Me.pnGriglia.Text = "NtsPanel1"
        '
        'grNotifiche
        '
        Me.grNotifiche.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grNotifiche.EmbeddedNavigator
        '
        Me.grNotifiche.EmbeddedNavigator.Name = ""
        Me.grNotifiche.Location = New System.Drawing.Point(0, 0)
        Me.grNotifiche.MainView = Me.grvNotifiche
        Me.grNotifiche.Name = "grNotifiche"
        Me.grNotifiche.Size = New System.Drawing.Size(664, 210)
        Me.grNotifiche.TabIndex = 0
        Me.grNotifiche.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvNotifiche})
        '
        'grvNotifiche
        '
        Me.grvNotifiche.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.fnp_tipo, Me.fnp_dataArrivoMail, Me.fnp_tipoPec, Me.fnp_tipoSDI, Me.fnp_errori, Me.fnp_uIdNotifica})
        Me.grvNotifiche.Enabled = True
        Me.grvNotifiche.GridControl = Me.grNotifiche
        Me.grvNotifiche.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" &
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvNotifiche.MinRowHeight = 14
        Me.grvNotifiche.Name = "grvNotifiche"
        Me.grvNotifiche.NTSAllowDelete = False
        Me.grvNotifiche.NTSAllowInsert = False
        Me.grvNotifiche.NTSAllowUpdate = False
        Me.grvNotifiche.NTSMenuContext = Nothing
        Me.grvNotifiche.OptionsCustomization.AllowRowSizing = True
        Me.grvNotifiche.OptionsFilter.AllowFilterEditor = False
        Me.grvNotifiche.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvNotifiche.OptionsNavigation.UseTabKey = False
        Me.grvNotifiche.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvNotifiche.OptionsView.ColumnAutoWidth = False
        Me.grvNotifiche.OptionsView.ShowGroupPanel = False
        Me.grvNotifiche.RowHeight = 14
        '
        'fnp_tipo
        '
        Me.fnp_tipo.AppearanceCell.Options.UseBackColor = True
        Me.fnp_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.fnp_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.fnp_tipo.Caption = "Tipo notifica"
        Me.fnp_tipo.Enabled = False
        Me.fnp_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.fnp_tipo.Name = "fnp_tipo"
        Me.fnp_tipo.NTSRepositoryComboBox = Nothing
        Me.fnp_tipo.NTSRepositoryItemCheck = Nothing
        Me.fnp_tipo.NTSRepositoryItemMemo = Nothing
        Me.fnp_tipo.NTSRepositoryItemText = Nothing
        Me.fnp_tipo.OptionsColumn.AllowEdit = False
        Me.fnp_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.fnp_tipo.OptionsColumn.ReadOnly = True
        Me.fnp_tipo.Visible = True
        Me.fnp_tipo.VisibleIndex = 0
        '
        'fnp_dataArrivoMail
        '
        Me.fnp_dataArrivoMail.AppearanceCell.Options.UseBackColor = True
        Me.fnp_dataArrivoMail.AppearanceCell.Options.UseTextOptions = True
        Me.fnp_dataArrivoMail.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.fnp_dataArrivoMail.Caption = "Data arrivo email"
        Me.fnp_dataArrivoMail.Enabled = False
        Me.fnp_dataArrivoMail.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.fnp_dataArrivoMail.Name = "fnp_dataArrivoMail"
        Me.fnp_dataArrivoMail.NTSRepositoryComboBox = Nothing
        Me.fnp_dataArrivoMail.NTSRepositoryItemCheck = Nothing
        Me.fnp_dataArrivoMail.NTSRepositoryItemMemo = Nothing
        Me.fnp_dataArrivoMail.NTSRepositoryItemText = Nothing
        Me.fnp_dataArrivoMail.OptionsColumn.AllowEdit = False
        Me.fnp_dataArrivoMail.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.fnp_dataArrivoMail.OptionsColumn.ReadOnly = True
        Me.fnp_dataArrivoMail.Visible = True
        Me.fnp_dataArrivoMail.VisibleIndex = 1
        '
        'fnp_tipoPec
        '
        Me.fnp_tipoPec.AppearanceCell.Options.UseBackColor = True
        Me.fnp_tipoPec.AppearanceCell.Options.UseTextOptions = True
        Me.fnp_tipoPec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.fnp_tipoPec.Caption = "Tipo notifica PEC"
        Me.fnp_tipoPec.Enabled = False
        Me.fnp_tipoPec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.fnp_tipoPec.Name = "fnp_tipoPec"
        Me.fnp_tipoPec.NTSRepositoryComboBox = Nothing
        Me.fnp_tipoPec.NTSRepositoryItemCheck = Nothing
        Me.fnp_tipoPec.NTSRepositoryItemMemo = Nothing
        Me.fnp_tipoPec.NTSRepositoryItemText = Nothing
        Me.fnp_tipoPec.OptionsColumn.AllowEdit = False
        Me.fnp_tipoPec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.fnp_tipoPec.OptionsColumn.ReadOnly = True
        Me.fnp_tipoPec.Visible = True
        Me.fnp_tipoPec.VisibleIndex = 2
        '
        'fnp_tipoSDI
        '
        Me.fnp_tipoSDI.AppearanceCell.Options.UseBackColor = True
        Me.fnp_tipoSDI.AppearanceCell.Options.UseTextOptions = True
        Me.fnp_tipoSDI.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.fnp_tipoSDI.Caption = "Tipo notifica SDI"
        Me.fnp_tipoSDI.Enabled = False
        Me.fnp_tipoSDI.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.fnp_tipoSDI.Name = "fnp_tipoSDI"
        Me.fnp_tipoSDI.NTSRepositoryComboBox = Nothing
        Me.fnp_tipoSDI.NTSRepositoryItemCheck = Nothing
        Me.fnp_tipoSDI.NTSRepositoryItemMemo = Nothing
        Me.fnp_tipoSDI.NTSRepositoryItemText = Nothing
        Me.fnp_tipoSDI.OptionsColumn.AllowEdit = False
        Me.fnp_tipoSDI.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.fnp_tipoSDI.OptionsColumn.ReadOnly = True
        Me.fnp_tipoSDI.Visible = True
        Me.fnp_tipoSDI.VisibleIndex = 3
        '
        'fnp_errori
        '
        Me.fnp_errori.AppearanceCell.Options.UseBackColor = True
        Me.fnp_errori.AppearanceCell.Options.UseTextOptions = True
        Me.fnp_errori.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.fnp_errori.Caption = "Errori SDI"
        Me.fnp_errori.Enabled = False
        Me.fnp_errori.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.fnp_errori.Name = "fnp_errori"
        Me.fnp_errori.NTSRepositoryComboBox = Nothing
        Me.fnp_errori.NTSRepositoryItemCheck = Nothing
        Me.fnp_errori.NTSRepositoryItemMemo = Nothing
        Me.fnp_errori.NTSRepositoryItemText = Nothing
        Me.fnp_errori.OptionsColumn.AllowEdit = False
        Me.fnp_errori.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.fnp_errori.OptionsColumn.ReadOnly = True
        Me.fnp_errori.Visible = True
        Me.fnp_errori.VisibleIndex = 4
        '
        'fnp_uIdNotifica
        '
        Me.fnp_uIdNotifica.AppearanceCell.Options.UseBackColor = True
        Me.fnp_uIdNotifica.AppearanceCell.Options.UseTextOptions = True
        Me.fnp_uIdNotifica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.fnp_uIdNotifica.Caption = "UID messaggio notifica"
        Me.fnp_uIdNotifica.Enabled = False
        Me.fnp_uIdNotifica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.fnp_uIdNotifica.Name = "fnp_uIdNotifica"
        Me.fnp_uIdNotifica.NTSRepositoryComboBox = Nothing
        Me.fnp_uIdNotifica.NTSRepositoryItemCheck = Nothing
        Me.fnp_uIdNotifica.NTSRepositoryItemMemo = Nothing
        Me.fnp_uIdNotifica.NTSRepositoryItemText = Nothing
        Me.fnp_uIdNotifica.OptionsColumn.AllowEdit = False
        Me.fnp_uIdNotifica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.fnp_uIdNotifica.OptionsColumn.ReadOnly = True
        Me.fnp_uIdNotifica.Visible = True
        Me.fnp_uIdNotifica.VisibleIndex = 5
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbExport, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 3
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbExport), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbExport
        '
        Me.tlbExport.Caption = "Esporta"
        Me.tlbExport.Glyph = CType(resources.GetObject("tlbExport.Glyph"), System.Drawing.Image)
        Me.tlbExport.GlyphPath = ""
        Me.tlbExport.Id = 0
        Me.tlbExport.Name = "tlbExport"
        Me.tlbExport.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 1
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 2
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'FRMNOTIP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(664, 322)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.edNotifica)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMNOTIP"
        Me.Text = "DETTAGLIO NOTIFICHE SDI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNotifica.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grNotifiche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvNotifiche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents edNotifica As SytaVan.NTSMemoBox
    Public WithEvents pnGriglia As SytaVan.NTSPanel
    Public WithEvents grNotifiche As SytaVan.NTSGrid
    Public WithEvents grvNotifiche As SytaVan.NTSGridView
    Public WithEvents fnp_tipo As SytaVan.NTSGridColumn
    Public WithEvents fnp_dataArrivoMail As SytaVan.NTSGridColumn
    Public WithEvents fnp_tipoPec As SytaVan.NTSGridColumn
    Public WithEvents fnp_tipoSDI As SytaVan.NTSGridColumn
    Public WithEvents fnp_errori As SytaVan.NTSGridColumn
    Public WithEvents fnp_uIdNotifica As SytaVan.NTSGridColumn
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents NtsBar1 As SytaVan.NTSBar
    Public WithEvents tlbExport As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem

End Class
