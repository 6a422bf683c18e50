Partial Class FRMQQVIBF
    Inherits SytaVan.FRM__CHIL

    Public WithEvents pnAttributes As NTSPanel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbFiltro As NTSBarButtonItem
    Public WithEvents tlbFiltroAnnulla As NTSBarButtonItem
    Public WithEvents tlbScaricaFile As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents pnFill As New NTSPanel
    Public WithEvents pnUp As NTSPanel
    Public WithEvents lbCategoria As NTSLabel
    Public WithEvents cbCategoria As NTSComboBox
    Public WithEvents pnCenter As NTSPanel
    Public WithEvents tbGenerale As NTSTabControl
    Public WithEvents tbpAnteprima As NTSTabPage
    Public WithEvents tbpDatiDocumento As NTSTabPage
    Public WithEvents pnThumbnail As NTSPanel
    Public WithEvents lbIconDoc_AssFasc As NTSLabel
    Public WithEvents lbIconDoc_AssLotto As NTSLabel
    Public WithEvents lbIconDoc_Firmato As NTSLabel
    Public WithEvents lbIconDoc_FattElett As NTSLabel
    Public WithEvents lbIconDoc_AssocMultipla As NTSLabel
    Public WithEvents picAnteprima As NTSPictureBox
    Public WithEvents pnlToolbarPdf As NTSPanel
    Public WithEvents cmdUltimaPag As NTSButton
    Public WithEvents cmdPrimaPag As NTSButton
    Public WithEvents cmdPaginaSucc As NTSButton
    Public WithEvents cmdPaginaPrec As NTSButton
    Public WithEvents lbPagPdfVisualizzata As NTSLabel
    Public WithEvents pnToolbarAnteprima As NTSPanel
    Public WithEvents edNumeroDoc As NTSTextBoxNum
    Public WithEvents cmdUltimoDoc As NTSButton
    Public WithEvents cmdPrimoDoc As NTSButton
    Public WithEvents lbNumMassDoc As NTSLabel
    Public WithEvents cmdSuccDoc As NTSButton
    Public WithEvents cmdPrecDoc As NTSButton
    Public WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Public WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Public WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Public WithEvents NtsBarButtonItem1 As NTSBarButtonItem
    Public WithEvents NtsBarButtonItem2 As NTSBarButtonItem

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQVIBF))
        Me.NtsBarManager1 = New NTSBarManager
        Me.tlbMain = New NTSBar
        Me.tlbScaricaFile = New NTSBarButtonItem
        Me.tlbFiltro = New NTSBarButtonItem
        Me.tlbFiltroAnnulla = New NTSBarButtonItem
        Me.tlbEsci = New NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.pnFill = New NTSPanel
        Me.pnCenter = New NTSPanel
        Me.tbGenerale = New NTSTabControl
        Me.tbpAnteprima = New NTSTabPage
        Me.pnThumbnail = New NTSPanel
        Me.picAnteprima = New NTSPictureBox
        Me.pnlToolbarPdf = New NTSPanel
        Me.lbPagPdfVisualizzata = New NTSLabel
        Me.cmdUltimaPag = New NTSButton
        Me.cmdPrimaPag = New NTSButton
        Me.cmdPaginaSucc = New NTSButton
        Me.cmdPaginaPrec = New NTSButton
        Me.tbpDatiDocumento = New NTSTabPage
        Me.pnAttributes = New NTSPanel
        Me.pnToolbarAnteprima = New NTSPanel
        Me.edNumeroDoc = New NTSTextBoxNum
        Me.cmdUltimoDoc = New NTSButton
        Me.cmdPrimoDoc = New NTSButton
        Me.lbNumMassDoc = New NTSLabel
        Me.cmdSuccDoc = New NTSButton
        Me.cmdPrecDoc = New NTSButton
        Me.pnUp = New NTSPanel
        Me.lbIconDoc_AssFasc = New NTSLabel
        Me.lbIconDoc_AssocMultipla = New NTSLabel
        Me.lbCategoria = New NTSLabel
        Me.lbIconDoc_Firmato = New NTSLabel
        Me.cbCategoria = New NTSComboBox
        Me.lbIconDoc_FattElett = New NTSLabel
        Me.lbIconDoc_AssLotto = New NTSLabel
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.NtsBarButtonItem1 = New NTSBarButtonItem
        Me.NtsBarButtonItem2 = New NTSBarButtonItem
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.pnCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCenter.SuspendLayout()
        CType(Me.tbGenerale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbGenerale.SuspendLayout()
        Me.tbpAnteprima.SuspendLayout()
        CType(Me.pnThumbnail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnThumbnail.SuspendLayout()
        CType(Me.picAnteprima.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlToolbarPdf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlToolbarPdf.SuspendLayout()
        Me.tbpDatiDocumento.SuspendLayout()
        CType(Me.pnAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnToolbarAnteprima, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnToolbarAnteprima.SuspendLayout()
        CType(Me.edNumeroDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnUp.SuspendLayout()
        CType(Me.cbCategoria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbScaricaFile, Me.tlbFiltro, Me.tlbFiltroAnnulla, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 24
        Me.NtsBarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbScaricaFile, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbFiltro, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbFiltroAnnulla, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tlbEsci, DevExpress.XtraBars.BarItemPaintStyle.Standard)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbScaricaFile
        '
        Me.tlbScaricaFile.Caption = "Apri documento"
        Me.tlbScaricaFile.Glyph = CType(resources.GetObject("tlbScaricaFile.Glyph"), System.Drawing.Image)
        Me.tlbScaricaFile.GlyphPath = ""
        Me.tlbScaricaFile.Id = 12
        Me.tlbScaricaFile.Name = "tlbScaricaFile"
        Me.tlbScaricaFile.Visible = True
        '
        'tlbFiltro
        '
        Me.tlbFiltro.Caption = "Filtro documenti"
        Me.tlbFiltro.Glyph = CType(resources.GetObject("tlbFiltro.Glyph"), System.Drawing.Image)
        Me.tlbFiltro.GlyphPath = ""
        Me.tlbFiltro.Id = 12
        Me.tlbFiltro.Name = "tlbFiltro"
        Me.tlbFiltro.Visible = True
        '
        'tlbFiltroAnnulla
        '
        Me.tlbFiltroAnnulla.Caption = "Annulla filtro documenti"
        Me.tlbFiltroAnnulla.Glyph = CType(resources.GetObject("tlbFiltroAnnulla.Glyph"), System.Drawing.Image)
        Me.tlbFiltroAnnulla.GlyphPath = ""
        Me.tlbFiltroAnnulla.Id = 12
        Me.tlbFiltroAnnulla.Name = "tlbFiltroAnnulla"
        Me.tlbFiltroAnnulla.Visible = True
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
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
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
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.pnCenter)
        Me.pnFill.Controls.Add(Me.pnUp)
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.FreeLayout = False
        Me.pnFill.Location = New System.Drawing.Point(0, 35)
        Me.pnFill.Manager = Nothing
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSAutoScroll = False
        Me.pnFill.Size = New System.Drawing.Size(684, 476)
        Me.pnFill.TabIndex = 5
        '
        'pnCenter
        '
        Me.pnCenter.AllowDrop = True
        Me.pnCenter.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCenter.Appearance.Options.UseBackColor = True
        Me.pnCenter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCenter.Controls.Add(Me.tbGenerale)
        Me.pnCenter.Controls.Add(Me.pnToolbarAnteprima)
        Me.pnCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCenter.FreeLayout = False
        Me.pnCenter.Location = New System.Drawing.Point(0, 32)
        Me.pnCenter.Manager = Nothing
        Me.pnCenter.Name = "pnCenter"
        Me.pnCenter.NTSAutoScroll = False
        Me.pnCenter.Size = New System.Drawing.Size(684, 444)
        Me.pnCenter.TabIndex = 6
        '
        'tbGenerale
        '
        Me.tbGenerale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbGenerale.Location = New System.Drawing.Point(0, 32)
        Me.tbGenerale.Name = "tbGenerale"
        Me.tbGenerale.SelectedTabPage = Me.tbpAnteprima
        Me.tbGenerale.Size = New System.Drawing.Size(684, 412)
        Me.tbGenerale.TabIndex = 0
        Me.tbGenerale.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpAnteprima, Me.tbpDatiDocumento})
        '
        'tbpAnteprima
        '
        Me.tbpAnteprima.AllowDrop = True
        Me.tbpAnteprima.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpAnteprima.Appearance.Header.Options.UseFont = True
        Me.tbpAnteprima.Controls.Add(Me.pnThumbnail)
        Me.tbpAnteprima.Controls.Add(Me.pnlToolbarPdf)
        Me.tbpAnteprima.Enable = True
        Me.tbpAnteprima.Name = "tbpAnteprima"
        Me.tbpAnteprima.Size = New System.Drawing.Size(678, 381)
        Me.tbpAnteprima.Text = "Anteprima"
        '
        'pnThumbnail
        '
        Me.pnThumbnail.AllowDrop = True
        Me.pnThumbnail.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnThumbnail.Appearance.Options.UseBackColor = True
        Me.pnThumbnail.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnThumbnail.Controls.Add(Me.picAnteprima)
        Me.pnThumbnail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnThumbnail.FreeLayout = False
        Me.pnThumbnail.Location = New System.Drawing.Point(0, 32)
        Me.pnThumbnail.Manager = Nothing
        Me.pnThumbnail.Name = "pnThumbnail"
        Me.pnThumbnail.NTSAutoScroll = False
        Me.pnThumbnail.Size = New System.Drawing.Size(678, 349)
        Me.pnThumbnail.TabIndex = 2
        '
        'picAnteprima
        '
        Me.picAnteprima.AllowDrop = True
        Me.picAnteprima.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAnteprima.Location = New System.Drawing.Point(0, 0)
        Me.picAnteprima.Name = "picAnteprima"
        Me.picAnteprima.NTSEdit = False
        Me.picAnteprima.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picAnteprima.Properties.Appearance.Options.UseBackColor = True
        Me.picAnteprima.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picAnteprima.Properties.ShowMenu = False
        Me.picAnteprima.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.picAnteprima.Size = New System.Drawing.Size(675, 357)
        Me.picAnteprima.TabIndex = 0
        '
        'pnlToolbarPdf
        '
        Me.pnlToolbarPdf.AllowDrop = True
        Me.pnlToolbarPdf.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlToolbarPdf.Appearance.Options.UseBackColor = True
        Me.pnlToolbarPdf.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlToolbarPdf.Controls.Add(Me.lbPagPdfVisualizzata)
        Me.pnlToolbarPdf.Controls.Add(Me.cmdUltimaPag)
        Me.pnlToolbarPdf.Controls.Add(Me.cmdPrimaPag)
        Me.pnlToolbarPdf.Controls.Add(Me.cmdPaginaSucc)
        Me.pnlToolbarPdf.Controls.Add(Me.cmdPaginaPrec)
        Me.pnlToolbarPdf.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlToolbarPdf.FreeLayout = False
        Me.pnlToolbarPdf.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolbarPdf.Manager = Nothing
        Me.pnlToolbarPdf.Name = "pnlToolbarPdf"
        Me.pnlToolbarPdf.NTSAutoScroll = False
        Me.pnlToolbarPdf.Size = New System.Drawing.Size(678, 32)
        Me.pnlToolbarPdf.TabIndex = 4
        Me.pnlToolbarPdf.Visible = False
        '
        'lbPagPdfVisualizzata
        '
        Me.lbPagPdfVisualizzata.BackColor = System.Drawing.Color.Transparent
        Me.lbPagPdfVisualizzata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbPagPdfVisualizzata.Location = New System.Drawing.Point(63, 11)
        Me.lbPagPdfVisualizzata.Name = "lbPagPdfVisualizzata"
        Me.lbPagPdfVisualizzata.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbPagPdfVisualizzata.Size = New System.Drawing.Size(65, 13)
        Me.lbPagPdfVisualizzata.TabIndex = 11
        Me.lbPagPdfVisualizzata.Text = "0 di 0"
        Me.lbPagPdfVisualizzata.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbPagPdfVisualizzata.Tooltip = ""
        Me.lbPagPdfVisualizzata.UseMnemonic = False
        '
        'cmdUltimaPag
        '
        Me.cmdUltimaPag.ImageText = ""
        Me.cmdUltimaPag.Location = New System.Drawing.Point(163, 6)
        Me.cmdUltimaPag.Name = "cmdUltimaPag"
        Me.cmdUltimaPag.Size = New System.Drawing.Size(23, 23)
        Me.cmdUltimaPag.TabIndex = 10
        Me.cmdUltimaPag.Text = "»"
        Me.cmdUltimaPag.ToolTip = "Ultimo documento"
        '
        'cmdPrimaPag
        '
        Me.cmdPrimaPag.ImageText = ""
        Me.cmdPrimaPag.Location = New System.Drawing.Point(4, 6)
        Me.cmdPrimaPag.Name = "cmdPrimaPag"
        Me.cmdPrimaPag.Size = New System.Drawing.Size(23, 23)
        Me.cmdPrimaPag.TabIndex = 7
        Me.cmdPrimaPag.Text = "«"
        Me.cmdPrimaPag.ToolTip = "Primo documento"
        '
        'cmdPaginaSucc
        '
        Me.cmdPaginaSucc.ImageText = ""
        Me.cmdPaginaSucc.Location = New System.Drawing.Point(134, 6)
        Me.cmdPaginaSucc.Name = "cmdPaginaSucc"
        Me.cmdPaginaSucc.Size = New System.Drawing.Size(23, 23)
        Me.cmdPaginaSucc.TabIndex = 9
        Me.cmdPaginaSucc.Text = "›"
        Me.cmdPaginaSucc.ToolTip = "Documento successivo"
        '
        'cmdPaginaPrec
        '
        Me.cmdPaginaPrec.ImageText = ""
        Me.cmdPaginaPrec.Location = New System.Drawing.Point(33, 6)
        Me.cmdPaginaPrec.Name = "cmdPaginaPrec"
        Me.cmdPaginaPrec.Size = New System.Drawing.Size(23, 23)
        Me.cmdPaginaPrec.TabIndex = 8
        Me.cmdPaginaPrec.Text = "‹"
        Me.cmdPaginaPrec.ToolTip = "Documento precedente"
        '
        'tbpDatiDocumento
        '
        Me.tbpDatiDocumento.AllowDrop = True
        Me.tbpDatiDocumento.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tbpDatiDocumento.Appearance.Header.Options.UseFont = True
        Me.tbpDatiDocumento.Controls.Add(Me.pnAttributes)
        Me.tbpDatiDocumento.Enable = True
        Me.tbpDatiDocumento.Name = "tbpDatiDocumento"
        Me.tbpDatiDocumento.Size = New System.Drawing.Size(678, 380)
        Me.tbpDatiDocumento.Text = "Dati documento"
        '
        'pnAttributes
        '
        Me.pnAttributes.AllowDrop = True
        Me.pnAttributes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAttributes.Appearance.Options.UseBackColor = True
        Me.pnAttributes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAttributes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAttributes.FreeLayout = False
        Me.pnAttributes.Location = New System.Drawing.Point(0, 0)
        Me.pnAttributes.Manager = Nothing
        Me.pnAttributes.Name = "pnAttributes"
        Me.pnAttributes.NTSAutoScroll = False
        Me.pnAttributes.Size = New System.Drawing.Size(678, 380)
        Me.pnAttributes.TabIndex = 0
        '
        'pnToolbarAnteprima
        '
        Me.pnToolbarAnteprima.AllowDrop = True
        Me.pnToolbarAnteprima.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnToolbarAnteprima.Appearance.Options.UseBackColor = True
        Me.pnToolbarAnteprima.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnToolbarAnteprima.Controls.Add(Me.edNumeroDoc)
        Me.pnToolbarAnteprima.Controls.Add(Me.cmdUltimoDoc)
        Me.pnToolbarAnteprima.Controls.Add(Me.cmdPrimoDoc)
        Me.pnToolbarAnteprima.Controls.Add(Me.lbNumMassDoc)
        Me.pnToolbarAnteprima.Controls.Add(Me.cmdSuccDoc)
        Me.pnToolbarAnteprima.Controls.Add(Me.cmdPrecDoc)
        Me.pnToolbarAnteprima.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnToolbarAnteprima.FreeLayout = False
        Me.pnToolbarAnteprima.Location = New System.Drawing.Point(0, 0)
        Me.pnToolbarAnteprima.Manager = Nothing
        Me.pnToolbarAnteprima.Name = "pnToolbarAnteprima"
        Me.pnToolbarAnteprima.NTSAutoScroll = False
        Me.pnToolbarAnteprima.Size = New System.Drawing.Size(684, 32)
        Me.pnToolbarAnteprima.TabIndex = 2
        '
        'edNumeroDoc
        '
        Me.edNumeroDoc.EditValue = "0"
        Me.edNumeroDoc.Location = New System.Drawing.Point(116, 4)
        Me.edNumeroDoc.Name = "edNumeroDoc"
        Me.edNumeroDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumeroDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.edNumeroDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumeroDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumeroDoc.Properties.AutoHeight = False
        Me.edNumeroDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNumeroDoc.Properties.MaxLength = 65536
        Me.edNumeroDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumeroDoc.Size = New System.Drawing.Size(84, 20)
        Me.edNumeroDoc.TabIndex = 7
        Me.edNumeroDoc.ToolTip = "Numero documento"
        '
        'cmdUltimoDoc
        '
        Me.cmdUltimoDoc.ImageText = ""
        Me.cmdUltimoDoc.Location = New System.Drawing.Point(88, 4)
        Me.cmdUltimoDoc.Name = "cmdUltimoDoc"
        Me.cmdUltimoDoc.Size = New System.Drawing.Size(24, 26)
        Me.cmdUltimoDoc.TabIndex = 6
        Me.cmdUltimoDoc.Text = "»"
        Me.cmdUltimoDoc.ToolTip = "Ultimo documento"
        '
        'cmdPrimoDoc
        '
        Me.cmdPrimoDoc.ImageText = ""
        Me.cmdPrimoDoc.Location = New System.Drawing.Point(4, 4)
        Me.cmdPrimoDoc.Name = "cmdPrimoDoc"
        Me.cmdPrimoDoc.Size = New System.Drawing.Size(24, 26)
        Me.cmdPrimoDoc.TabIndex = 3
        Me.cmdPrimoDoc.Text = "«"
        Me.cmdPrimoDoc.ToolTip = "Primo documento"
        '
        'lbNumMassDoc
        '
        Me.lbNumMassDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbNumMassDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbNumMassDoc.Location = New System.Drawing.Point(204, 4)
        Me.lbNumMassDoc.Name = "lbNumMassDoc"
        Me.lbNumMassDoc.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbNumMassDoc.Size = New System.Drawing.Size(44, 20)
        Me.lbNumMassDoc.TabIndex = 8
        Me.lbNumMassDoc.Text = "/ 0"
        Me.lbNumMassDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbNumMassDoc.Tooltip = ""
        Me.lbNumMassDoc.UseMnemonic = False
        '
        'cmdSuccDoc
        '
        Me.cmdSuccDoc.ImageText = ""
        Me.cmdSuccDoc.Location = New System.Drawing.Point(60, 4)
        Me.cmdSuccDoc.Name = "cmdSuccDoc"
        Me.cmdSuccDoc.Size = New System.Drawing.Size(24, 26)
        Me.cmdSuccDoc.TabIndex = 5
        Me.cmdSuccDoc.Text = "›"
        Me.cmdSuccDoc.ToolTip = "Documento successivo"
        '
        'cmdPrecDoc
        '
        Me.cmdPrecDoc.ImageText = ""
        Me.cmdPrecDoc.Location = New System.Drawing.Point(32, 4)
        Me.cmdPrecDoc.Name = "cmdPrecDoc"
        Me.cmdPrecDoc.Size = New System.Drawing.Size(24, 26)
        Me.cmdPrecDoc.TabIndex = 4
        Me.cmdPrecDoc.Text = "‹"
        Me.cmdPrecDoc.ToolTip = "Documento precedente"
        '
        'pnUp
        '
        Me.pnUp.AllowDrop = True
        Me.pnUp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnUp.Appearance.Options.UseBackColor = True
        Me.pnUp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnUp.Controls.Add(Me.lbIconDoc_AssFasc)
        Me.pnUp.Controls.Add(Me.lbIconDoc_AssocMultipla)
        Me.pnUp.Controls.Add(Me.lbCategoria)
        Me.pnUp.Controls.Add(Me.lbIconDoc_Firmato)
        Me.pnUp.Controls.Add(Me.cbCategoria)
        Me.pnUp.Controls.Add(Me.lbIconDoc_FattElett)
        Me.pnUp.Controls.Add(Me.lbIconDoc_AssLotto)
        Me.pnUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnUp.FreeLayout = False
        Me.pnUp.Location = New System.Drawing.Point(0, 0)
        Me.pnUp.Manager = Nothing
        Me.pnUp.Name = "pnUp"
        Me.pnUp.NTSAutoScroll = False
        Me.pnUp.Size = New System.Drawing.Size(684, 32)
        Me.pnUp.TabIndex = 5
        '
        'lbIconDoc_AssFasc
        '
        Me.lbIconDoc_AssFasc.BackColor = System.Drawing.Color.Transparent
        Me.lbIconDoc_AssFasc.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbIconDoc_AssFasc.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbIconDoc_AssFasc.Location = New System.Drawing.Point(361, 13)
        Me.lbIconDoc_AssFasc.Name = "lbIconDoc_AssFasc"
        Me.lbIconDoc_AssFasc.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbIconDoc_AssFasc.Size = New System.Drawing.Size(50, 13)
        Me.lbIconDoc_AssFasc.TabIndex = 10
        Me.lbIconDoc_AssFasc.Text = "Fascicolo"
        Me.lbIconDoc_AssFasc.Tooltip = "Documento Associato ad un Fascicolo"
        Me.lbIconDoc_AssFasc.UseMnemonic = False
        '
        'lbIconDoc_AssocMultipla
        '
        Me.lbIconDoc_AssocMultipla.BackColor = System.Drawing.Color.Transparent
        Me.lbIconDoc_AssocMultipla.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbIconDoc_AssocMultipla.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbIconDoc_AssocMultipla.Location = New System.Drawing.Point(590, 13)
        Me.lbIconDoc_AssocMultipla.Name = "lbIconDoc_AssocMultipla"
        Me.lbIconDoc_AssocMultipla.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbIconDoc_AssocMultipla.Size = New System.Drawing.Size(64, 13)
        Me.lbIconDoc_AssocMultipla.TabIndex = 14
        Me.lbIconDoc_AssocMultipla.Text = "Ass.Multipla"
        Me.lbIconDoc_AssocMultipla.Tooltip = "Documento con Associazione Multipla"
        Me.lbIconDoc_AssocMultipla.UseMnemonic = False
        '
        'lbCategoria
        '
        Me.lbCategoria.BackColor = System.Drawing.Color.Transparent
        Me.lbCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbCategoria.Location = New System.Drawing.Point(12, 9)
        Me.lbCategoria.Name = "lbCategoria"
        Me.lbCategoria.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbCategoria.Size = New System.Drawing.Size(54, 13)
        Me.lbCategoria.TabIndex = 1
        Me.lbCategoria.Text = "Categoria"
        Me.lbCategoria.Tooltip = ""
        Me.lbCategoria.UseMnemonic = False
        '
        'lbIconDoc_Firmato
        '
        Me.lbIconDoc_Firmato.BackColor = System.Drawing.Color.Transparent
        Me.lbIconDoc_Firmato.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbIconDoc_Firmato.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbIconDoc_Firmato.Location = New System.Drawing.Point(518, 13)
        Me.lbIconDoc_Firmato.Name = "lbIconDoc_Firmato"
        Me.lbIconDoc_Firmato.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbIconDoc_Firmato.Size = New System.Drawing.Size(66, 13)
        Me.lbIconDoc_Firmato.TabIndex = 13
        Me.lbIconDoc_Firmato.Text = "Firm.Digitale"
        Me.lbIconDoc_Firmato.Tooltip = "Documento Firmato digitalmente"
        Me.lbIconDoc_Firmato.UseMnemonic = False
        '
        'cbCategoria
        '
        Me.cbCategoria.DataSource = Nothing
        Me.cbCategoria.DisplayMember = ""
        Me.cbCategoria.Location = New System.Drawing.Point(72, 6)
        Me.cbCategoria.Name = "cbCategoria"
        Me.cbCategoria.Properties.AutoHeight = False
        Me.cbCategoria.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCategoria.Properties.DropDownRows = 30
        Me.cbCategoria.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbCategoria.SelectedValue = ""
        Me.cbCategoria.Size = New System.Drawing.Size(250, 20)
        Me.cbCategoria.TabIndex = 2
        Me.cbCategoria.ValueMember = ""
        '
        'lbIconDoc_FattElett
        '
        Me.lbIconDoc_FattElett.BackColor = System.Drawing.Color.Transparent
        Me.lbIconDoc_FattElett.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbIconDoc_FattElett.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbIconDoc_FattElett.Location = New System.Drawing.Point(455, 13)
        Me.lbIconDoc_FattElett.Name = "lbIconDoc_FattElett"
        Me.lbIconDoc_FattElett.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbIconDoc_FattElett.Size = New System.Drawing.Size(57, 13)
        Me.lbIconDoc_FattElett.TabIndex = 12
        Me.lbIconDoc_FattElett.Text = "Fatt.Elett."
        Me.lbIconDoc_FattElett.Tooltip = "Documento proveniente da Fatturazione Elettronica"
        Me.lbIconDoc_FattElett.UseMnemonic = False
        '
        'lbIconDoc_AssLotto
        '
        Me.lbIconDoc_AssLotto.BackColor = System.Drawing.Color.Transparent
        Me.lbIconDoc_AssLotto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbIconDoc_AssLotto.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbIconDoc_AssLotto.Location = New System.Drawing.Point(417, 13)
        Me.lbIconDoc_AssLotto.Name = "lbIconDoc_AssLotto"
        Me.lbIconDoc_AssLotto.NTSBordeStyle = NTSLabel.NTSBorderStyle.None
        Me.lbIconDoc_AssLotto.Size = New System.Drawing.Size(32, 13)
        Me.lbIconDoc_AssLotto.TabIndex = 11
        Me.lbIconDoc_AssLotto.Text = "Lotto"
        Me.lbIconDoc_AssLotto.Tooltip = "Documento Associato ad un Lotto"
        Me.lbIconDoc_AssLotto.UseMnemonic = False
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 21
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 22
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'NtsBarButtonItem1
        '
        Me.NtsBarButtonItem1.Caption = "Filtra"
        Me.NtsBarButtonItem1.GlyphPath = ""
        Me.NtsBarButtonItem1.Id = 12
        Me.NtsBarButtonItem1.Name = "NtsBarButtonItem1"
        Me.NtsBarButtonItem1.Visible = True
        '
        'NtsBarButtonItem2
        '
        Me.NtsBarButtonItem2.Caption = "Filtra"
        Me.NtsBarButtonItem2.GlyphPath = ""
        Me.NtsBarButtonItem2.Id = 12
        Me.NtsBarButtonItem2.Name = "NtsBarButtonItem2"
        Me.NtsBarButtonItem2.Visible = True
        '
        'FRMQQVIBF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.pnFill)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.Name = "FRMQQVIBF"
        Me.Text = "BUSINESS FILE - VISUALIZZATORE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.pnCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCenter.ResumeLayout(False)
        CType(Me.tbGenerale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbGenerale.ResumeLayout(False)
        Me.tbpAnteprima.ResumeLayout(False)
        CType(Me.pnThumbnail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnThumbnail.ResumeLayout(False)
        CType(Me.picAnteprima.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlToolbarPdf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlToolbarPdf.ResumeLayout(False)
        Me.tbpDatiDocumento.ResumeLayout(False)
        CType(Me.pnAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnToolbarAnteprima, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnToolbarAnteprima.ResumeLayout(False)
        CType(Me.edNumeroDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnUp.ResumeLayout(False)
        CType(Me.cbCategoria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
