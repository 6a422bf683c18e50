Imports System.ComponentModel

Partial Class FRMQQCLIU
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    Friend WithEvents edDaConto As SytaVan.NTSTextBoxNum
    Friend WithEvents lbConto As SytaVan.NTSLabel
    Friend WithEvents cmbTipoCliente As SytaVan.NTSComboBox
    Friend WithEvents lbTipologia As SytaVan.NTSLabel
    Friend WithEvents edAConto As SytaVan.NTSTextBoxNum
    Friend WithEvents cmdRicerca As SytaVan.NTSButton
    Friend WithEvents cmdReset As SytaVan.NTSButton
    Friend WithEvents NtsPanel1 As SytaVan.NTSPanel
    Friend WithEvents cmbStato As SytaVan.NTSComboBox
    Friend WithEvents NtsLabel1 As SytaVan.NTSLabel
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NtsBarMenuItem1 As SytaVan.NTSBarMenuItem
    Public WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents grCliu As SytaVan.NTSGrid
    Public WithEvents grvCliu As SytaVan.NTSGridView
    Public WithEvents hh_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents hh_destdiv As SytaVan.NTSGridColumn
    Public WithEvents hh_coddest As SytaVan.NTSGridColumn
    Public WithEvents hh_invioallegati As SytaVan.NTSGridColumn
    Public WithEvents hh_rifammne As SytaVan.NTSGridColumn
    Public WithEvents hh_note As SytaVan.NTSGridColumn
    Public WithEvents xx_destdiv As SytaVan.NTSGridColumn
    Public WithEvents hh_tipo As SytaVan.NTSGridColumn
    Public WithEvents hh_norecapiti As SytaVan.NTSGridColumn
    Public WithEvents hh_pec_privato As SytaVan.NTSGridColumn
    Public WithEvents hh_stato As SytaVan.NTSGridColumn
    Public WithEvents xx_codfis As SytaVan.NTSGridColumn
    Public WithEvents xx_pariva As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbParametri As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAttivaTutti As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDisattTutti As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSetNoRecapForAllNoCong As SytaVan.NTSBarMenuItem
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbImporta As SytaVan.NTSBarButtonItem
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
    Private WithEvents tlbFE As New SytaVan.NTSBarButtonItem()
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'Editor del codice.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public Overridable Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQCLIU))
        Dim StyleFormatCondition1 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition()
        Me.hh_stato = New SytaVan.NTSGridColumn()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbImporta = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbParametri = New SytaVan.NTSBarMenuItem()
        Me.tlbAttivaTutti = New SytaVan.NTSBarMenuItem()
        Me.tlbDisattTutti = New SytaVan.NTSBarMenuItem()
        Me.tlbSetNoRecapForAllNoCong = New SytaVan.NTSBarMenuItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.edDaConto = New SytaVan.NTSTextBoxNum()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.cmdRicerca = New SytaVan.NTSButton()
        Me.cmbTipoCliente = New SytaVan.NTSComboBox()
        Me.lbTipologia = New SytaVan.NTSLabel()
        Me.edAConto = New SytaVan.NTSTextBoxNum()
        Me.cmdReset = New SytaVan.NTSButton()
        Me.NtsPanel1 = New SytaVan.NTSPanel()
        Me.cmbStato = New SytaVan.NTSComboBox()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.grCliu = New SytaVan.NTSGrid()
        Me.grvCliu = New SytaVan.NTSGridView()
        Me.hh_conto = New SytaVan.NTSGridColumn()
        Me.xx_conto = New SytaVan.NTSGridColumn()
        Me.hh_destdiv = New SytaVan.NTSGridColumn()
        Me.xx_destdiv = New SytaVan.NTSGridColumn()
        Me.hh_coddest = New SytaVan.NTSGridColumn()
        Me.xx_codfis = New SytaVan.NTSGridColumn()
        Me.xx_pariva = New SytaVan.NTSGridColumn()
        Me.hh_tipo = New SytaVan.NTSGridColumn()
        Me.hh_norecapiti = New SytaVan.NTSGridColumn()
        Me.hh_pec_privato = New SytaVan.NTSGridColumn()
        Me.hh_invioallegati = New SytaVan.NTSGridColumn()
        Me.hh_rifammne = New SytaVan.NTSGridColumn()
        Me.hh_note = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTipoCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grCliu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCliu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'hh_stato
        '
        Me.hh_stato.AppearanceCell.Options.UseBackColor = True
        Me.hh_stato.AppearanceCell.Options.UseTextOptions = True
        Me.hh_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_stato.Caption = "Stato"
        Me.hh_stato.Enabled = True
        Me.hh_stato.FieldName = "hh_stato"
        Me.hh_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_stato.Name = "hh_stato"
        Me.hh_stato.NTSRepositoryComboBox = Nothing
        Me.hh_stato.NTSRepositoryItemCheck = Nothing
        Me.hh_stato.NTSRepositoryItemMemo = Nothing
        Me.hh_stato.NTSRepositoryItemText = Nothing
        Me.hh_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_stato.OptionsFilter.AllowFilter = False
        Me.hh_stato.Visible = True
        Me.hh_stato.VisibleIndex = 12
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbImporta, Me.tlbNuovo, Me.tlbSalva, Me.tlbCancella, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbStrumenti, Me.BarButtonItem1, Me.tlbParametri, Me.tlbAttivaTutti, Me.tlbDisattTutti, Me.tlbSetNoRecapForAllNoCong})
        Me.NtsBarManager1.MaxItemId = 28
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImporta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'tlbImporta
        '
        Me.tlbImporta.Caption = "Importa dati da anagrafica"
        Me.tlbImporta.Glyph = CType(resources.GetObject("tlbImporta.Glyph"), System.Drawing.Image)
        Me.tlbImporta.Id = 0
        Me.tlbImporta.Name = "tlbImporta"
        Me.tlbImporta.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 19
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbParametri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAttivaTutti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDisattTutti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSetNoRecapForAllNoCong)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbParametri
        '
        Me.tlbParametri.Caption = "Parametri"
        Me.tlbParametri.Id = 23
        Me.tlbParametri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.tlbParametri.Name = "tlbParametri"
        Me.tlbParametri.NTSIsCheckBox = False
        Me.tlbParametri.Visible = True
        '
        'tlbAttivaTutti
        '
        Me.tlbAttivaTutti.Caption = "Attiva tutti i 'Privati'"
        Me.tlbAttivaTutti.Id = 24
        Me.tlbAttivaTutti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys))
        Me.tlbAttivaTutti.Name = "tlbAttivaTutti"
        Me.tlbAttivaTutti.NTSIsCheckBox = False
        Me.tlbAttivaTutti.Visible = True
        '
        'tlbDisattTutti
        '
        Me.tlbDisattTutti.Caption = "Disattiva tutti i 'Privati'"
        Me.tlbDisattTutti.Id = 25
        Me.tlbDisattTutti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.tlbDisattTutti.Name = "tlbDisattTutti"
        Me.tlbDisattTutti.NTSIsCheckBox = False
        Me.tlbDisattTutti.Visible = True
        '
        'tlbSetNoRecapForAllNoCong
        '
        Me.tlbSetNoRecapForAllNoCong.Caption = "Abilita 'No Recapiti' per tutti i 'Privati' non congrui "
        Me.tlbSetNoRecapForAllNoCong.Id = 25
        Me.tlbSetNoRecapForAllNoCong.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbSetNoRecapForAllNoCong.Name = "tlbSetNoRecapForAllNoCong"
        Me.tlbSetNoRecapForAllNoCong.NTSIsCheckBox = False
        Me.tlbSetNoRecapForAllNoCong.Visible = True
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
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.NtsBarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(948, 30)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 442)
        Me.barDockControlBottom.Manager = Me.NtsBarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(948, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 30)
        Me.barDockControlLeft.Manager = Me.NtsBarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 412)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(948, 30)
        Me.barDockControlRight.Manager = Me.NtsBarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 412)
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 21
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'edDaConto
        '
        Me.edDaConto.EditValue = "0"
        Me.edDaConto.Location = New System.Drawing.Point(113, 10)
        Me.edDaConto.Name = "edDaConto"
        Me.edDaConto.NTSDbField = ""
        Me.edDaConto.NTSFormat = "0"
        Me.edDaConto.NTSForzaVisZoom = False
        Me.edDaConto.NTSOldValue = ""
        Me.edDaConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
        Me.edDaConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaConto.Properties.AutoHeight = False
        Me.edDaConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaConto.Properties.MaxLength = 65536
        Me.edDaConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaConto.Size = New System.Drawing.Size(100, 21)
        Me.edDaConto.TabIndex = 1
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 15)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(103, 13)
        Me.lbConto.TabIndex = 0
        Me.lbConto.Text = "Conto cliente (da-a)"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'cmdRicerca
        '
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(756, 8)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.NTSContextMenu = Nothing
        Me.cmdRicerca.Size = New System.Drawing.Size(75, 23)
        Me.cmdRicerca.TabIndex = 5
        Me.cmdRicerca.Text = "Filtra"
        '
        'cmbTipoCliente
        '
        Me.cmbTipoCliente.DataSource = Nothing
        Me.cmbTipoCliente.DisplayMember = ""
        Me.cmbTipoCliente.Location = New System.Drawing.Point(408, 12)
        Me.cmbTipoCliente.Name = "cmbTipoCliente"
        Me.cmbTipoCliente.NTSDbField = ""
        Me.cmbTipoCliente.Properties.AutoHeight = False
        Me.cmbTipoCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbTipoCliente.Properties.DropDownRows = 30
        Me.cmbTipoCliente.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTipoCliente.SelectedValue = ""
        Me.cmbTipoCliente.Size = New System.Drawing.Size(100, 20)
        Me.cmbTipoCliente.TabIndex = 4
        Me.cmbTipoCliente.ValueMember = ""
        '
        'lbTipologia
        '
        Me.lbTipologia.AutoSize = True
        Me.lbTipologia.BackColor = System.Drawing.Color.Transparent
        Me.lbTipologia.Location = New System.Drawing.Point(341, 15)
        Me.lbTipologia.Name = "lbTipologia"
        Me.lbTipologia.NTSDbField = ""
        Me.lbTipologia.Size = New System.Drawing.Size(61, 13)
        Me.lbTipologia.TabIndex = 3
        Me.lbTipologia.Text = "Tipo cliente"
        Me.lbTipologia.Tooltip = ""
        Me.lbTipologia.UseMnemonic = False
        '
        'edAConto
        '
        Me.edAConto.EditValue = "0"
        Me.edAConto.Location = New System.Drawing.Point(219, 10)
        Me.edAConto.Name = "edAConto"
        Me.edAConto.NTSDbField = ""
        Me.edAConto.NTSFormat = "0"
        Me.edAConto.NTSForzaVisZoom = False
        Me.edAConto.NTSOldValue = ""
        Me.edAConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
        Me.edAConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAConto.Properties.AutoHeight = False
        Me.edAConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAConto.Properties.MaxLength = 65536
        Me.edAConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAConto.Size = New System.Drawing.Size(100, 21)
        Me.edAConto.TabIndex = 2
        '
        'cmdReset
        '
        Me.cmdReset.ImageText = ""
        Me.cmdReset.Location = New System.Drawing.Point(838, 8)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.NTSContextMenu = Nothing
        Me.cmdReset.Size = New System.Drawing.Size(75, 23)
        Me.cmdReset.TabIndex = 6
        Me.cmdReset.Text = "Reset"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.AllowDrop = True
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.cmbStato)
        Me.NtsPanel1.Controls.Add(Me.NtsLabel1)
        Me.NtsPanel1.Controls.Add(Me.edDaConto)
        Me.NtsPanel1.Controls.Add(Me.cmdReset)
        Me.NtsPanel1.Controls.Add(Me.lbConto)
        Me.NtsPanel1.Controls.Add(Me.cmdRicerca)
        Me.NtsPanel1.Controls.Add(Me.edAConto)
        Me.NtsPanel1.Controls.Add(Me.cmbTipoCliente)
        Me.NtsPanel1.Controls.Add(Me.lbTipologia)
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 30)
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.NTSActiveTrasparency = True
        Me.NtsPanel1.Size = New System.Drawing.Size(948, 43)
        Me.NtsPanel1.TabIndex = 7
        Me.NtsPanel1.Text = "NtsPanel1"
        '
        'cmbStato
        '
        Me.cmbStato.DataSource = Nothing
        Me.cmbStato.DisplayMember = ""
        Me.cmbStato.Location = New System.Drawing.Point(574, 12)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.NTSDbField = ""
        Me.cmbStato.Properties.AutoHeight = False
        Me.cmbStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbStato.Properties.DropDownRows = 30
        Me.cmbStato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStato.SelectedValue = ""
        Me.cmbStato.Size = New System.Drawing.Size(100, 20)
        Me.cmbStato.TabIndex = 8
        Me.cmbStato.ValueMember = ""
        '
        'NtsLabel1
        '
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(535, 15)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(33, 13)
        Me.NtsLabel1.TabIndex = 7
        Me.NtsLabel1.Text = "Stato"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'grCliu
        '
        Me.grCliu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCliu.EmbeddedNavigator.Name = ""
        Me.grCliu.Location = New System.Drawing.Point(0, 73)
        Me.grCliu.MainView = Me.grvCliu
        Me.grCliu.Name = "grCliu"
        Me.grCliu.Size = New System.Drawing.Size(948, 369)
        Me.grCliu.TabIndex = 8
        Me.grCliu.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCliu})
        '
        'grvCliu
        '
        Me.grvCliu.ActiveFilterEnabled = False
        Me.grvCliu.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.hh_conto, Me.xx_conto, Me.hh_destdiv, Me.xx_destdiv, Me.hh_coddest, Me.xx_codfis, Me.xx_pariva, Me.hh_tipo, Me.hh_norecapiti, Me.hh_pec_privato, Me.hh_invioallegati, Me.hh_rifammne, Me.hh_stato, Me.hh_note})
        Me.grvCliu.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCliu.Enabled = True
        StyleFormatCondition1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        StyleFormatCondition1.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        StyleFormatCondition1.Appearance.Options.UseFont = True
        StyleFormatCondition1.Appearance.Options.UseForeColor = True
        StyleFormatCondition1.Column = Me.hh_stato
        StyleFormatCondition1.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        StyleFormatCondition1.Value1 = "C"
        Me.grvCliu.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {StyleFormatCondition1})
        Me.grvCliu.GridControl = Me.grCliu
        Me.grvCliu.MinRowHeight = 14
        Me.grvCliu.Name = "grvCliu"
        Me.grvCliu.NTSAllowDelete = True
        Me.grvCliu.NTSAllowInsert = True
        Me.grvCliu.NTSAllowUpdate = True
        Me.grvCliu.NTSForceShowGroupPanel = -9
        Me.grvCliu.NTSMenuContext = Nothing
        Me.grvCliu.OptionsCustomization.AllowRowSizing = True
        Me.grvCliu.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCliu.OptionsNavigation.UseTabKey = False
        Me.grvCliu.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCliu.OptionsView.ColumnAutoWidth = False
        Me.grvCliu.OptionsView.EnableAppearanceEvenRow = True
        Me.grvCliu.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCliu.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCliu.OptionsView.ShowGroupPanel = False
        Me.grvCliu.RowHeight = 16
        '
        'hh_conto
        '
        Me.hh_conto.AppearanceCell.Options.UseBackColor = True
        Me.hh_conto.AppearanceCell.Options.UseTextOptions = True
        Me.hh_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_conto.Caption = "Conto"
        Me.hh_conto.Enabled = True
        Me.hh_conto.FieldName = "hh_conto"
        Me.hh_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_conto.Name = "hh_conto"
        Me.hh_conto.NTSRepositoryComboBox = Nothing
        Me.hh_conto.NTSRepositoryItemCheck = Nothing
        Me.hh_conto.NTSRepositoryItemMemo = Nothing
        Me.hh_conto.NTSRepositoryItemText = Nothing
        Me.hh_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_conto.OptionsFilter.AllowFilter = False
        Me.hh_conto.Visible = True
        Me.hh_conto.VisibleIndex = 0
        Me.hh_conto.Width = 100
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_conto.Caption = "Rag.Sociale"
        Me.xx_conto.Enabled = False
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.NTSRepositoryComboBox = Nothing
        Me.xx_conto.NTSRepositoryItemCheck = Nothing
        Me.xx_conto.NTSRepositoryItemMemo = Nothing
        Me.xx_conto.NTSRepositoryItemText = Nothing
        Me.xx_conto.OptionsColumn.AllowEdit = False
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsColumn.ReadOnly = True
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 1
        Me.xx_conto.Width = 100
        '
        'hh_destdiv
        '
        Me.hh_destdiv.AppearanceCell.Options.UseBackColor = True
        Me.hh_destdiv.AppearanceCell.Options.UseTextOptions = True
        Me.hh_destdiv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_destdiv.Caption = "Destinaz."
        Me.hh_destdiv.Enabled = True
        Me.hh_destdiv.FieldName = "hh_destdiv"
        Me.hh_destdiv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_destdiv.Name = "hh_destdiv"
        Me.hh_destdiv.NTSRepositoryComboBox = Nothing
        Me.hh_destdiv.NTSRepositoryItemCheck = Nothing
        Me.hh_destdiv.NTSRepositoryItemMemo = Nothing
        Me.hh_destdiv.NTSRepositoryItemText = Nothing
        Me.hh_destdiv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_destdiv.OptionsFilter.AllowFilter = False
        Me.hh_destdiv.Visible = True
        Me.hh_destdiv.VisibleIndex = 2
        '
        'xx_destdiv
        '
        Me.xx_destdiv.AppearanceCell.Options.UseBackColor = True
        Me.xx_destdiv.AppearanceCell.Options.UseTextOptions = True
        Me.xx_destdiv.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_destdiv.Caption = "Descr.Destinaz."
        Me.xx_destdiv.Enabled = False
        Me.xx_destdiv.FieldName = "xx_destdiv"
        Me.xx_destdiv.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_destdiv.Name = "xx_destdiv"
        Me.xx_destdiv.NTSRepositoryComboBox = Nothing
        Me.xx_destdiv.NTSRepositoryItemCheck = Nothing
        Me.xx_destdiv.NTSRepositoryItemMemo = Nothing
        Me.xx_destdiv.NTSRepositoryItemText = Nothing
        Me.xx_destdiv.OptionsColumn.AllowEdit = False
        Me.xx_destdiv.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_destdiv.OptionsColumn.ReadOnly = True
        Me.xx_destdiv.OptionsFilter.AllowFilter = False
        Me.xx_destdiv.Visible = True
        Me.xx_destdiv.VisibleIndex = 3
        Me.xx_destdiv.Width = 100
        '
        'hh_coddest
        '
        Me.hh_coddest.AppearanceCell.Options.UseBackColor = True
        Me.hh_coddest.AppearanceCell.Options.UseTextOptions = True
        Me.hh_coddest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_coddest.Caption = "Cod.Destinatario"
        Me.hh_coddest.Enabled = True
        Me.hh_coddest.FieldName = "hh_coddest"
        Me.hh_coddest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_coddest.Name = "hh_coddest"
        Me.hh_coddest.NTSRepositoryComboBox = Nothing
        Me.hh_coddest.NTSRepositoryItemCheck = Nothing
        Me.hh_coddest.NTSRepositoryItemMemo = Nothing
        Me.hh_coddest.NTSRepositoryItemText = Nothing
        Me.hh_coddest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_coddest.OptionsFilter.AllowFilter = False
        Me.hh_coddest.Visible = True
        Me.hh_coddest.VisibleIndex = 4
        Me.hh_coddest.Width = 100
        '
        'xx_codfis
        '
        Me.xx_codfis.AppearanceCell.Options.UseBackColor = True
        Me.xx_codfis.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codfis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codfis.Caption = "Codice fiscale"
        Me.xx_codfis.Enabled = False
        Me.xx_codfis.FieldName = "xx_codfis"
        Me.xx_codfis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codfis.Name = "xx_codfis"
        Me.xx_codfis.NTSRepositoryComboBox = Nothing
        Me.xx_codfis.NTSRepositoryItemCheck = Nothing
        Me.xx_codfis.NTSRepositoryItemMemo = Nothing
        Me.xx_codfis.NTSRepositoryItemText = Nothing
        Me.xx_codfis.OptionsColumn.AllowEdit = False
        Me.xx_codfis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codfis.OptionsColumn.ReadOnly = True
        Me.xx_codfis.OptionsFilter.AllowFilter = False
        Me.xx_codfis.Visible = True
        Me.xx_codfis.VisibleIndex = 5
        '
        'xx_pariva
        '
        Me.xx_pariva.AppearanceCell.Options.UseBackColor = True
        Me.xx_pariva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_pariva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_pariva.Caption = "Partita Iva"
        Me.xx_pariva.Enabled = False
        Me.xx_pariva.FieldName = "xx_pariva"
        Me.xx_pariva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_pariva.Name = "xx_pariva"
        Me.xx_pariva.NTSRepositoryComboBox = Nothing
        Me.xx_pariva.NTSRepositoryItemCheck = Nothing
        Me.xx_pariva.NTSRepositoryItemMemo = Nothing
        Me.xx_pariva.NTSRepositoryItemText = Nothing
        Me.xx_pariva.OptionsColumn.AllowEdit = False
        Me.xx_pariva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_pariva.OptionsColumn.ReadOnly = True
        Me.xx_pariva.OptionsFilter.AllowFilter = False
        Me.xx_pariva.Visible = True
        Me.xx_pariva.VisibleIndex = 6
        '
        'hh_tipo
        '
        Me.hh_tipo.AppearanceCell.Options.UseBackColor = True
        Me.hh_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.hh_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_tipo.Caption = "Tipo cliente"
        Me.hh_tipo.Enabled = True
        Me.hh_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_tipo.Name = "hh_tipo"
        Me.hh_tipo.NTSRepositoryComboBox = Nothing
        Me.hh_tipo.NTSRepositoryItemCheck = Nothing
        Me.hh_tipo.NTSRepositoryItemMemo = Nothing
        Me.hh_tipo.NTSRepositoryItemText = Nothing
        Me.hh_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_tipo.OptionsFilter.AllowFilter = False
        Me.hh_tipo.Visible = True
        Me.hh_tipo.VisibleIndex = 7
        '
        'hh_norecapiti
        '
        Me.hh_norecapiti.AppearanceCell.Options.UseBackColor = True
        Me.hh_norecapiti.AppearanceCell.Options.UseTextOptions = True
        Me.hh_norecapiti.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_norecapiti.Caption = "No recapiti"
        Me.hh_norecapiti.Enabled = True
        Me.hh_norecapiti.FieldName = "hh_norecapiti"
        Me.hh_norecapiti.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_norecapiti.Name = "hh_norecapiti"
        Me.hh_norecapiti.NTSRepositoryComboBox = Nothing
        Me.hh_norecapiti.NTSRepositoryItemCheck = Nothing
        Me.hh_norecapiti.NTSRepositoryItemMemo = Nothing
        Me.hh_norecapiti.NTSRepositoryItemText = Nothing
        Me.hh_norecapiti.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_norecapiti.OptionsFilter.AllowFilter = False
        Me.hh_norecapiti.Visible = True
        Me.hh_norecapiti.VisibleIndex = 8
        '
        'hh_pec_privato
        '
        Me.hh_pec_privato.AppearanceCell.Options.UseBackColor = True
        Me.hh_pec_privato.AppearanceCell.Options.UseTextOptions = True
        Me.hh_pec_privato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_pec_privato.Caption = "PEC fatturaz. privati"
        Me.hh_pec_privato.Enabled = True
        Me.hh_pec_privato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_pec_privato.Name = "hh_pec_privato"
        Me.hh_pec_privato.NTSRepositoryComboBox = Nothing
        Me.hh_pec_privato.NTSRepositoryItemCheck = Nothing
        Me.hh_pec_privato.NTSRepositoryItemMemo = Nothing
        Me.hh_pec_privato.NTSRepositoryItemText = Nothing
        Me.hh_pec_privato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_pec_privato.OptionsFilter.AllowFilter = False
        Me.hh_pec_privato.Visible = True
        Me.hh_pec_privato.VisibleIndex = 9
        Me.hh_pec_privato.Width = 111
        '
        'hh_invioallegati
        '
        Me.hh_invioallegati.AppearanceCell.Options.UseBackColor = True
        Me.hh_invioallegati.AppearanceCell.Options.UseTextOptions = True
        Me.hh_invioallegati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_invioallegati.Caption = "Invio_Allegati"
        Me.hh_invioallegati.Enabled = True
        Me.hh_invioallegati.FieldName = "hh_invioallegati"
        Me.hh_invioallegati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_invioallegati.Name = "hh_invioallegati"
        Me.hh_invioallegati.NTSRepositoryComboBox = Nothing
        Me.hh_invioallegati.NTSRepositoryItemCheck = Nothing
        Me.hh_invioallegati.NTSRepositoryItemMemo = Nothing
        Me.hh_invioallegati.NTSRepositoryItemText = Nothing
        Me.hh_invioallegati.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_invioallegati.OptionsFilter.AllowFilter = False
        Me.hh_invioallegati.Visible = True
        Me.hh_invioallegati.VisibleIndex = 10
        '
        'hh_rifammne
        '
        Me.hh_rifammne.AppearanceCell.Options.UseBackColor = True
        Me.hh_rifammne.AppearanceCell.Options.UseTextOptions = True
        Me.hh_rifammne.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_rifammne.Caption = "Rif.Amministrazione"
        Me.hh_rifammne.Enabled = True
        Me.hh_rifammne.FieldName = "hh_rifammne"
        Me.hh_rifammne.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_rifammne.Name = "hh_rifammne"
        Me.hh_rifammne.NTSRepositoryComboBox = Nothing
        Me.hh_rifammne.NTSRepositoryItemCheck = Nothing
        Me.hh_rifammne.NTSRepositoryItemMemo = Nothing
        Me.hh_rifammne.NTSRepositoryItemText = Nothing
        Me.hh_rifammne.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_rifammne.OptionsFilter.AllowFilter = False
        Me.hh_rifammne.Visible = True
        Me.hh_rifammne.VisibleIndex = 11
        Me.hh_rifammne.Width = 150
        '
        'hh_note
        '
        Me.hh_note.AppearanceCell.Options.UseBackColor = True
        Me.hh_note.AppearanceCell.Options.UseTextOptions = True
        Me.hh_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_note.Caption = "Note"
        Me.hh_note.Enabled = True
        Me.hh_note.FieldName = "hh_note"
        Me.hh_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_note.Name = "hh_note"
        Me.hh_note.NTSRepositoryComboBox = Nothing
        Me.hh_note.NTSRepositoryItemCheck = Nothing
        Me.hh_note.NTSRepositoryItemMemo = Nothing
        Me.hh_note.NTSRepositoryItemText = Nothing
        Me.hh_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.hh_note.OptionsFilter.AllowFilter = False
        Me.hh_note.Visible = True
        Me.hh_note.VisibleIndex = 13
        '
        'FRMQQCLIU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(948, 442)
        Me.Controls.Add(Me.grCliu)
        Me.Controls.Add(Me.NtsPanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMQQCLIU"
        Me.Text = "DATI ANAGRAFICI FATTURAZIONE ELETTRONICA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTipoCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        Me.NtsPanel1.PerformLayout()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grCliu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCliu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
