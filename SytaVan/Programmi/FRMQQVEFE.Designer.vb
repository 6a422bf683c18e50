Partial Class FRMQQVEFE
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQVEFE))
        Me.NtsBarManager1 = New NTSBarManager
        Me.NtsBar1 = New NTSBar
        Me.tlbGuida = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnGridCastellettoIva = New NTSPanel
        Me.grdIva = New DevExpress.XtraGrid.GridControl
        Me.grvIva = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
        Me.RiepilogoIva = New DevExpress.XtraGrid.Views.BandedGrid.GridBand
        Me.hh_aliquotaiva = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Me.XML = New DevExpress.XtraGrid.Views.BandedGrid.GridBand
        Me.hh_xmlimponibile = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Me.hh_xmliva = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Me.BUS = New DevExpress.XtraGrid.Views.BandedGrid.GridBand
        Me.hh_busimponibile = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Me.hh_busiva = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
        Me.NtsPanel1 = New NTSPanel
        Me.grdTestata = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.BandedGridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGridCastellettoIva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGridCastellettoIva.SuspendLayout()
        CType(Me.grdIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.grdTestata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 76
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(436, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(436, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(436, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'pnGridCastellettoIva
        '
        Me.pnGridCastellettoIva.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGridCastellettoIva.Appearance.Options.UseBackColor = True
        Me.pnGridCastellettoIva.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGridCastellettoIva.Controls.Add(Me.grdIva)
        Me.pnGridCastellettoIva.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnGridCastellettoIva.Location = New System.Drawing.Point(0, 35)
        Me.pnGridCastellettoIva.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGridCastellettoIva.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGridCastellettoIva.Name = "pnGridCastellettoIva"
        Me.pnGridCastellettoIva.Size = New System.Drawing.Size(436, 228)
        '
        'grdIva
        '
        Me.grdIva.Location = New System.Drawing.Point(3, 6)
        Me.grdIva.MainView = Me.grvIva
        Me.grdIva.MenuManager = Me.NtsBarManager1
        Me.grdIva.Name = "grdIva"
        Me.grdIva.Size = New System.Drawing.Size(428, 216)
        Me.grdIva.TabIndex = 6
        Me.grdIva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvIva})
        '
        'grvIva
        '
        Me.grvIva.Appearance.BandPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grvIva.Appearance.BandPanel.Options.UseFont = True
        Me.grvIva.Appearance.FooterPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grvIva.Appearance.FooterPanel.Options.UseFont = True
        Me.grvIva.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grvIva.Appearance.HeaderPanel.Options.UseFont = True
        Me.grvIva.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.RiepilogoIva, Me.XML, Me.BUS})
        Me.grvIva.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.hh_aliquotaiva, Me.hh_xmlimponibile, Me.hh_xmliva, Me.hh_busimponibile, Me.hh_busiva})
        Me.grvIva.FooterPanelHeight = 30
        Me.grvIva.GridControl = Me.grdIva
        Me.grvIva.Name = "grvIva"
        Me.grvIva.OptionsView.ShowFooter = True
        Me.grvIva.OptionsView.ShowGroupPanel = False
        '
        'RiepilogoIva
        '
        Me.RiepilogoIva.AppearanceHeader.Options.UseTextOptions = True
        Me.RiepilogoIva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RiepilogoIva.Caption = "Riep.IVA"
        Me.RiepilogoIva.Columns.Add(Me.hh_aliquotaiva)
        Me.RiepilogoIva.Name = "RiepilogoIva"
        Me.RiepilogoIva.VisibleIndex = 0
        Me.RiepilogoIva.Width = 144
        '
        'hh_aliquotaiva
        '
        Me.hh_aliquotaiva.AppearanceCell.Options.UseTextOptions = True
        Me.hh_aliquotaiva.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.hh_aliquotaiva.AppearanceHeader.Options.UseTextOptions = True
        Me.hh_aliquotaiva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.hh_aliquotaiva.Caption = "Aliquota"
        Me.hh_aliquotaiva.FieldName = "hh_aliquotaiva"
        Me.hh_aliquotaiva.Name = "hh_aliquotaiva"
        Me.hh_aliquotaiva.OptionsColumn.AllowEdit = False
        Me.hh_aliquotaiva.OptionsColumn.ReadOnly = True
        Me.hh_aliquotaiva.Visible = True
        Me.hh_aliquotaiva.Width = 144
        '
        'XML
        '
        Me.XML.AppearanceHeader.Options.UseTextOptions = True
        Me.XML.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.XML.Caption = "XML"
        Me.XML.Columns.Add(Me.hh_xmlimponibile)
        Me.XML.Columns.Add(Me.hh_xmliva)
        Me.XML.Name = "XML"
        Me.XML.VisibleIndex = 1
        Me.XML.Width = 216
        '
        'hh_xmlimponibile
        '
        Me.hh_xmlimponibile.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xmlimponibile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_xmlimponibile.AppearanceHeader.Options.UseTextOptions = True
        Me.hh_xmlimponibile.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_xmlimponibile.Caption = "Imponibile"
        Me.hh_xmlimponibile.FieldName = "hh_xmlimponibile"
        Me.hh_xmlimponibile.Name = "hh_xmlimponibile"
        Me.hh_xmlimponibile.OptionsColumn.AllowEdit = False
        Me.hh_xmlimponibile.OptionsColumn.ReadOnly = True
        Me.hh_xmlimponibile.Visible = True
        Me.hh_xmlimponibile.Width = 106
        '
        'hh_xmliva
        '
        Me.hh_xmliva.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xmliva.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_xmliva.AppearanceHeader.Options.UseTextOptions = True
        Me.hh_xmliva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_xmliva.Caption = "Iva"
        Me.hh_xmliva.FieldName = "hh_xmliva"
        Me.hh_xmliva.Name = "hh_xmliva"
        Me.hh_xmliva.OptionsColumn.AllowEdit = False
        Me.hh_xmliva.OptionsColumn.ReadOnly = True
        Me.hh_xmliva.Visible = True
        Me.hh_xmliva.Width = 110
        '
        'BUS
        '
        Me.BUS.AppearanceHeader.Options.UseTextOptions = True
        Me.BUS.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BUS.Caption = "BUS"
        Me.BUS.Columns.Add(Me.hh_busimponibile)
        Me.BUS.Columns.Add(Me.hh_busiva)
        Me.BUS.Name = "BUS"
        Me.BUS.VisibleIndex = 2
        Me.BUS.Width = 217
        '
        'hh_busimponibile
        '
        Me.hh_busimponibile.AppearanceCell.Options.UseTextOptions = True
        Me.hh_busimponibile.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_busimponibile.AppearanceHeader.Options.UseTextOptions = True
        Me.hh_busimponibile.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_busimponibile.Caption = "Imponibile"
        Me.hh_busimponibile.FieldName = "hh_busimponibile"
        Me.hh_busimponibile.Name = "hh_busimponibile"
        Me.hh_busimponibile.OptionsColumn.AllowEdit = False
        Me.hh_busimponibile.OptionsColumn.ReadOnly = True
        Me.hh_busimponibile.Visible = True
        Me.hh_busimponibile.Width = 107
        '
        'hh_busiva
        '
        Me.hh_busiva.AppearanceCell.Options.UseTextOptions = True
        Me.hh_busiva.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_busiva.AppearanceHeader.Options.UseTextOptions = True
        Me.hh_busiva.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.hh_busiva.Caption = "Iva"
        Me.hh_busiva.FieldName = "hh_busiva"
        Me.hh_busiva.Name = "hh_busiva"
        Me.hh_busiva.OptionsColumn.AllowEdit = False
        Me.hh_busiva.OptionsColumn.ReadOnly = True
        Me.hh_busiva.Visible = True
        Me.hh_busiva.Width = 110
        '
        'NtsPanel1
        '
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.grdTestata)
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 263)
        Me.NtsPanel1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.NtsPanel1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.Size = New System.Drawing.Size(436, 124)
        '
        'grdTestata
        '
        Me.grdTestata.Location = New System.Drawing.Point(3, 7)
        Me.grdTestata.MainView = Me.GridView1
        Me.grdTestata.MenuManager = Me.NtsBarManager1
        Me.grdTestata.Name = "grdTestata"
        Me.grdTestata.Size = New System.Drawing.Size(428, 98)
        Me.grdTestata.TabIndex = 6
        Me.grdTestata.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedRow.Options.UseTextOptions = True
        Me.GridView1.Appearance.FocusedRow.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView1.Appearance.FooterPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GridView1.Appearance.FooterPanel.Options.UseFont = True
        Me.GridView1.Appearance.GroupRow.Options.UseTextOptions = True
        Me.GridView1.Appearance.GroupRow.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridView1.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.BandedGridColumn1, Me.GridColumn1, Me.GridColumn2})
        Me.GridView1.FooterPanelHeight = 30
        Me.GridView1.GridControl = Me.grdTestata
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'BandedGridColumn1
        '
        Me.BandedGridColumn1.AppearanceCell.Options.UseTextOptions = True
        Me.BandedGridColumn1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BandedGridColumn1.AppearanceHeader.Options.UseTextOptions = True
        Me.BandedGridColumn1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BandedGridColumn1.Caption = "Dati Doc."
        Me.BandedGridColumn1.FieldName = "hh_dato"
        Me.BandedGridColumn1.Name = "BandedGridColumn1"
        Me.BandedGridColumn1.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn1.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn1.Visible = True
        Me.BandedGridColumn1.VisibleIndex = 0
        Me.BandedGridColumn1.Width = 97
        '
        'GridColumn1
        '
        Me.GridColumn1.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn1.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn1.Caption = "XML"
        Me.GridColumn1.FieldName = "hh_xmldato"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 1
        Me.GridColumn1.Width = 150
        '
        'GridColumn2
        '
        Me.GridColumn2.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn2.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn2.Caption = "BUS"
        Me.GridColumn2.FieldName = "hh_busdato"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 2
        Me.GridColumn2.Width = 150
        '
        'FRMQQVEFE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(436, 511)
        Me.Controls.Add(Me.NtsPanel1)
        Me.Controls.Add(Me.pnGridCastellettoIva)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpContext = ""
        Me.Name = "FRMQQVEFE"
        Me.Text = "CONSOLLE FATTURE ELETTRONICHE PASSIVE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGridCastellettoIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGridCastellettoIva.ResumeLayout(False)
        CType(Me.grdIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.grdTestata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Private WithEvents NtsBarManager1 As NTSBarManager
    Private WithEvents NtsBar1 As NTSBar
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents tlbGuida As NTSBarButtonItem
    Private WithEvents tlbEsci As NTSBarButtonItem
    Private WithEvents tlbZoom As NTSBarButtonItem
    Private WithEvents pnGridCastellettoIva As NTSPanel
    Friend WithEvents grdIva As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvIva As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents RiepilogoIva As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents hh_aliquotaiva As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents XML As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents hh_xmlimponibile As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents hh_xmliva As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents BUS As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents hh_busimponibile As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents hh_busiva As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents NtsPanel1 As NTSPanel
    Friend WithEvents grdTestata As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BandedGridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
End Class
