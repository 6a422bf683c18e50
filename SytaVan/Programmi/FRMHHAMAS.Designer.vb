Partial Class FRMHHAMAS
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)

    End Sub
    Friend WithEvents cmbOggetto As NTSComboBox
    Friend WithEvents pbStato As System.Windows.Forms.ProgressBar

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Private WithEvents NtsBarManager1 As NTSBarManager
    Private WithEvents NtsBar1 As NTSBar
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents tlbElabora As NTSBarButtonItem
    Private WithEvents tlbGuida As NTSBarButtonItem
    Private WithEvents tlbEsci As NTSBarButtonItem
    Private WithEvents NtsGroupBox1 As NTSGroupBox
    Friend WithEvents flDatiPrincipali As NTSFlowLayoutPanel
    Private WithEvents NtsGroupBox2 As NTSGroupBox
    Friend WithEvents edDaDataUltimoAggiornamento As NTSTextBoxData
    Friend WithEvents NtsLabel8 As NTSLabel
    Friend WithEvents edANumero As NTSTextBoxNum
    Friend WithEvents edDaNumero As NTSTextBoxNum
    Friend WithEvents edASerie As NTSTextBoxStr
    Friend WithEvents edDaSerie As NTSTextBoxStr
    Friend WithEvents edAData As NTSTextBoxData
    Friend WithEvents edDaData As NTSTextBoxData
    Friend WithEvents cmbTipo As NTSComboBox
    Friend WithEvents NtsLabel6 As NTSLabel
    Friend WithEvents NtsLabel7 As NTSLabel
    Friend WithEvents NtsLabel4 As NTSLabel
    Friend WithEvents NtsLabel5 As NTSLabel
    Friend WithEvents NtsLabel3 As NTSLabel
    Friend WithEvents NtsLabel2 As NTSLabel
    Friend WithEvents NtsLabel1 As NTSLabel

    Public Overridable Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHHAMAS))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbElabora = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.NtsGroupBox1 = New SytaVan.NTSGroupBox()
        Me.cmbOggetto = New SytaVan.NTSComboBox()
        Me.pbStato = New System.Windows.Forms.ProgressBar()
        Me.flDatiPrincipali = New SytaVan.NTSFlowLayoutPanel()
        Me.NtsGroupBox2 = New SytaVan.NTSGroupBox()
        Me.edDaDataUltimoAggiornamento = New SytaVan.NTSTextBoxData()
        Me.NtsLabel8 = New SytaVan.NTSLabel()
        Me.edANumero = New SytaVan.NTSTextBoxNum()
        Me.edDaNumero = New SytaVan.NTSTextBoxNum()
        Me.edASerie = New SytaVan.NTSTextBoxStr()
        Me.edDaSerie = New SytaVan.NTSTextBoxStr()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.cmbTipo = New SytaVan.NTSComboBox()
        Me.NtsLabel6 = New SytaVan.NTSLabel()
        Me.NtsLabel7 = New SytaVan.NTSLabel()
        Me.NtsLabel4 = New SytaVan.NTSLabel()
        Me.NtsLabel5 = New SytaVan.NTSLabel()
        Me.NtsLabel3 = New SytaVan.NTSLabel()
        Me.NtsLabel2 = New SytaVan.NTSLabel()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox1.SuspendLayout()
        CType(Me.cmbOggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flDatiPrincipali.SuspendLayout()
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox2.SuspendLayout()
        CType(Me.edDaDataUltimoAggiornamento.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbElabora, Me.tlbGuida, Me.tlbEsci})
        Me.NtsBarManager1.MaxItemId = 57
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Glyph = CType(resources.GetObject("tlbElabora.Glyph"), System.Drawing.Image)
        Me.tlbElabora.GlyphPath = ""
        Me.tlbElabora.Id = 54
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 55
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 56
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(431, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 301)
        Me.barDockControlBottom.Size = New System.Drawing.Size(431, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 266)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(431, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 266)
        '
        'NtsGroupBox1
        '
        Me.NtsGroupBox1.AllowDrop = True
        Me.NtsGroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox1.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox1.Controls.Add(Me.cmbOggetto)
        Me.NtsGroupBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.NtsGroupBox1.Name = "NtsGroupBox1"
        Me.NtsGroupBox1.Size = New System.Drawing.Size(424, 68)
        Me.NtsGroupBox1.TabIndex = 4
        Me.NtsGroupBox1.Text = "OGGETTO"
        Me.NtsGroupBox1.Tile = False
        Me.NtsGroupBox1.TileIndex = -1
        '
        'cmbOggetto
        '
        Me.cmbOggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOggetto.DataSource = Nothing
        Me.cmbOggetto.DisplayMember = ""
        Me.cmbOggetto.Location = New System.Drawing.Point(5, 33)
        Me.cmbOggetto.Name = "cmbOggetto"
        Me.cmbOggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOggetto.Properties.DropDownRows = 30
        Me.cmbOggetto.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOggetto.SelectedValue = ""
        Me.cmbOggetto.Size = New System.Drawing.Size(391, 20)
        Me.cmbOggetto.TabIndex = 0
        Me.cmbOggetto.ValueMember = ""
        '
        'pbStato
        '
        Me.pbStato.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbStato.Location = New System.Drawing.Point(0, 278)
        Me.pbStato.Name = "pbStato"
        Me.pbStato.Size = New System.Drawing.Size(431, 23)
        Me.pbStato.TabIndex = 6
        '
        'flDatiPrincipali
        '
        Me.flDatiPrincipali.AllowDrop = True
        Me.flDatiPrincipali.AutoScroll = True
        Me.flDatiPrincipali.Controls.Add(Me.NtsGroupBox1)
        Me.flDatiPrincipali.Controls.Add(Me.NtsGroupBox2)
        Me.flDatiPrincipali.Dock = System.Windows.Forms.DockStyle.Top
        Me.flDatiPrincipali.Location = New System.Drawing.Point(0, 35)
        Me.flDatiPrincipali.Name = "flDatiPrincipali"
        Me.flDatiPrincipali.Size = New System.Drawing.Size(431, 236)
        Me.flDatiPrincipali.TabIndex = 11
        '
        'NtsGroupBox2
        '
        Me.NtsGroupBox2.AllowDrop = True
        Me.NtsGroupBox2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox2.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox2.Controls.Add(Me.edDaDataUltimoAggiornamento)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel8)
        Me.NtsGroupBox2.Controls.Add(Me.edANumero)
        Me.NtsGroupBox2.Controls.Add(Me.edDaNumero)
        Me.NtsGroupBox2.Controls.Add(Me.edASerie)
        Me.NtsGroupBox2.Controls.Add(Me.edDaSerie)
        Me.NtsGroupBox2.Controls.Add(Me.edAData)
        Me.NtsGroupBox2.Controls.Add(Me.edDaData)
        Me.NtsGroupBox2.Controls.Add(Me.cmbTipo)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel6)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel7)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel4)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel5)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel3)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel2)
        Me.NtsGroupBox2.Controls.Add(Me.NtsLabel1)
        Me.NtsGroupBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.NtsGroupBox2.Location = New System.Drawing.Point(4, 80)
        Me.NtsGroupBox2.Name = "NtsGroupBox2"
        Me.NtsGroupBox2.Size = New System.Drawing.Size(424, 150)
        Me.NtsGroupBox2.TabIndex = 5
        Me.NtsGroupBox2.Text = "FILTRI"
        Me.NtsGroupBox2.Tile = False
        Me.NtsGroupBox2.TileIndex = -1
        '
        'edDaDataUltimoAggiornamento
        '
        Me.edDaDataUltimoAggiornamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaDataUltimoAggiornamento.EditValue = "01/01/1900"
        Me.edDaDataUltimoAggiornamento.Location = New System.Drawing.Point(96, 120)
        Me.edDaDataUltimoAggiornamento.Name = "edDaDataUltimoAggiornamento"
        Me.edDaDataUltimoAggiornamento.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaDataUltimoAggiornamento.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaDataUltimoAggiornamento.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaDataUltimoAggiornamento.Properties.MaxLength = 65536
        Me.edDaDataUltimoAggiornamento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaDataUltimoAggiornamento.Size = New System.Drawing.Size(100, 20)
        Me.edDaDataUltimoAggiornamento.TabIndex = 15
        '
        'NtsLabel8
        '
        Me.NtsLabel8.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel8.Location = New System.Drawing.Point(4, 120)
        Me.NtsLabel8.Name = "NtsLabel8"
        Me.NtsLabel8.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel8.Size = New System.Drawing.Size(88, 20)
        Me.NtsLabel8.TabIndex = 14
        Me.NtsLabel8.Text = "Da data ultimo:"
        Me.NtsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel8.Tooltip = ""
        Me.NtsLabel8.UseMnemonic = False
        '
        'edANumero
        '
        Me.edANumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edANumero.EditValue = "999999999"
        Me.edANumero.Location = New System.Drawing.Point(316, 96)
        Me.edANumero.Name = "edANumero"
        Me.edANumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edANumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edANumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edANumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edANumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edANumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edANumero.Size = New System.Drawing.Size(100, 20)
        Me.edANumero.TabIndex = 13
        '
        'edDaNumero
        '
        Me.edDaNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaNumero.EditValue = "0"
        Me.edDaNumero.Location = New System.Drawing.Point(96, 96)
        Me.edDaNumero.Name = "edDaNumero"
        Me.edDaNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaNumero.Properties.MaxLength = 65536
        Me.edDaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaNumero.Size = New System.Drawing.Size(100, 20)
        Me.edDaNumero.TabIndex = 12
        '
        'edASerie
        '
        Me.edASerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edASerie.EditValue = "Z"
        Me.edASerie.Location = New System.Drawing.Point(368, 72)
        Me.edASerie.Name = "edASerie"
        Me.edASerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edASerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edASerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edASerie.Properties.MaxLength = 65536
        Me.edASerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edASerie.Size = New System.Drawing.Size(48, 20)
        Me.edASerie.TabIndex = 11
        '
        'edDaSerie
        '
        Me.edDaSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaSerie.EditValue = " "
        Me.edDaSerie.Location = New System.Drawing.Point(96, 72)
        Me.edDaSerie.Name = "edDaSerie"
        Me.edDaSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaSerie.Properties.MaxLength = 65536
        Me.edDaSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaSerie.Size = New System.Drawing.Size(48, 20)
        Me.edDaSerie.TabIndex = 10
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(316, 48)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(100, 20)
        Me.edAData.TabIndex = 9
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(96, 48)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(100, 20)
        Me.edDaData.TabIndex = 8
        '
        'cmbTipo
        '
        Me.cmbTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipo.DataSource = Nothing
        Me.cmbTipo.DisplayMember = ""
        Me.cmbTipo.Location = New System.Drawing.Point(96, 24)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipo.Properties.DropDownRows = 30
        Me.cmbTipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTipo.SelectedValue = ""
        Me.cmbTipo.Size = New System.Drawing.Size(320, 20)
        Me.cmbTipo.TabIndex = 7
        Me.cmbTipo.ValueMember = ""
        '
        'NtsLabel6
        '
        Me.NtsLabel6.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel6.Location = New System.Drawing.Point(220, 96)
        Me.NtsLabel6.Name = "NtsLabel6"
        Me.NtsLabel6.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel6.Size = New System.Drawing.Size(64, 20)
        Me.NtsLabel6.TabIndex = 6
        Me.NtsLabel6.Text = "A numero:"
        Me.NtsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel6.Tooltip = ""
        Me.NtsLabel6.UseMnemonic = False
        '
        'NtsLabel7
        '
        Me.NtsLabel7.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel7.Location = New System.Drawing.Point(4, 96)
        Me.NtsLabel7.Name = "NtsLabel7"
        Me.NtsLabel7.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel7.Size = New System.Drawing.Size(84, 20)
        Me.NtsLabel7.TabIndex = 5
        Me.NtsLabel7.Text = "Da numero:"
        Me.NtsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel7.Tooltip = ""
        Me.NtsLabel7.UseMnemonic = False
        '
        'NtsLabel4
        '
        Me.NtsLabel4.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel4.Location = New System.Drawing.Point(220, 72)
        Me.NtsLabel4.Name = "NtsLabel4"
        Me.NtsLabel4.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel4.Size = New System.Drawing.Size(56, 20)
        Me.NtsLabel4.TabIndex = 4
        Me.NtsLabel4.Text = "A serie:"
        Me.NtsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel4.Tooltip = ""
        Me.NtsLabel4.UseMnemonic = False
        '
        'NtsLabel5
        '
        Me.NtsLabel5.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel5.Location = New System.Drawing.Point(4, 72)
        Me.NtsLabel5.Name = "NtsLabel5"
        Me.NtsLabel5.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel5.Size = New System.Drawing.Size(84, 20)
        Me.NtsLabel5.TabIndex = 3
        Me.NtsLabel5.Text = "Da serie:"
        Me.NtsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel5.Tooltip = ""
        Me.NtsLabel5.UseMnemonic = False
        '
        'NtsLabel3
        '
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(220, 48)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel3.Size = New System.Drawing.Size(56, 20)
        Me.NtsLabel3.TabIndex = 2
        Me.NtsLabel3.Text = "A data:"
        Me.NtsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel3.Tooltip = ""
        Me.NtsLabel3.UseMnemonic = False
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(4, 48)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel2.Size = New System.Drawing.Size(84, 20)
        Me.NtsLabel2.TabIndex = 1
        Me.NtsLabel2.Text = "Da data:"
        Me.NtsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel2.Tooltip = ""
        Me.NtsLabel2.UseMnemonic = False
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 24)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.None
        Me.NtsLabel1.Size = New System.Drawing.Size(84, 20)
        Me.NtsLabel1.TabIndex = 0
        Me.NtsLabel1.Text = "Tipo:"
        Me.NtsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'FRMHHAMAS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(431, 301)
        Me.Controls.Add(Me.flDatiPrincipali)
        Me.Controls.Add(Me.pbStato)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpContext = ""
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMHHAMAS"
        Me.Text = "ARCHIVIAZIONE MASSIVA IN BUSINESS FILE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox1.ResumeLayout(False)
        CType(Me.cmbOggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flDatiPrincipali.ResumeLayout(False)
        CType(Me.NtsGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox2.ResumeLayout(False)
        CType(Me.edDaDataUltimoAggiornamento.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
