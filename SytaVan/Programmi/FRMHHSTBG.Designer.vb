Partial Class FRMHHSTBG
    Inherits FRM__CHIL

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

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents NtsBar1 As SytaVan.NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tlbGuida As NTSBarButtonItem
    Friend WithEvents tlbEsci As NTSBarButtonItem
    Friend WithEvents cmdConferma As NTSButton
    Friend WithEvents edNumBarcodeDaStampare As NTSTextBoxNum
    Friend WithEvents NtsLabel1 As NTSLabel
    Friend WithEvents cmdEsci As NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHHSTBG))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.edNumBarcodeDaStampare = New SytaVan.NTSTextBoxNum()
        Me.cmdEsci = New SytaVan.NTSButton()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNumBarcodeDaStampare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.MaxItemId = 56
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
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
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(15, 89)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(92, 30)
        Me.cmdConferma.TabIndex = 4
        Me.cmdConferma.Text = "Conferma"
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(12, 49)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(113, 16)
        Me.NtsLabel1.TabIndex = 5
        Me.NtsLabel1.Text = "Barcode da stampare"
        Me.NtsLabel1.UseMnemonic = False
        '
        'edNumBarcodeDaStampare
        '
        Me.edNumBarcodeDaStampare.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNumBarcodeDaStampare.EditValue = "1"
        Me.edNumBarcodeDaStampare.Location = New System.Drawing.Point(131, 45)
        Me.edNumBarcodeDaStampare.Name = "edNumBarcodeDaStampare"
        Me.edNumBarcodeDaStampare.NTSDbField = ""
        Me.edNumBarcodeDaStampare.NTSFormat = "0"
        Me.edNumBarcodeDaStampare.NTSForzaVisZoom = False
        Me.edNumBarcodeDaStampare.NTSOldValue = "1"
        Me.edNumBarcodeDaStampare.Properties.Appearance.Options.UseTextOptions = True
        Me.edNumBarcodeDaStampare.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edNumBarcodeDaStampare.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNumBarcodeDaStampare.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNumBarcodeDaStampare.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton([DevExpress].XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edNumBarcodeDaStampare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNumBarcodeDaStampare.Size = New System.Drawing.Size(100, 20)
        Me.edNumBarcodeDaStampare.TabIndex = 6
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(139, 89)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(92, 30)
        Me.cmdEsci.TabIndex = 7
        Me.cmdEsci.Text = "Esci"
        '
        'FRMHHSTBG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(258, 139)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.edNumBarcodeDaStampare)
        Me.Controls.Add(Me.NtsLabel1)
        Me.Controls.Add(Me.cmdConferma)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpContext = ""
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMHHSTBG"
        Me.Text = "STAMPA BARCODE GENERICI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumBarcodeDaStampare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
