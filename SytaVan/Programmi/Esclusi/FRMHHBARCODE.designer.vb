Partial Class FRMHHBARCODE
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

    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents edBarcode As SytaVan.NTSTextBoxStr
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents ckMantieniFile As SytaVan.NTSCheckBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHHBARCODE))
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.edBarcode = New SytaVan.NTSTextBoxStr()
        Me.cmdOk = New SytaVan.NTSButton()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.ckMantieniFile = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMantieniFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(12, 9)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Standard
        Me.NtsLabel1.Size = New System.Drawing.Size(94, 13)
        Me.NtsLabel1.TabIndex = 0
        Me.NtsLabel1.Text = "Barcode generico:"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'edBarcode
        '
        Me.edBarcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.edBarcode.Location = New System.Drawing.Point(112, 6)
        Me.edBarcode.Name = "edBarcode"
        Me.edBarcode.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBarcode.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBarcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBarcode.Properties.MaxLength = 65536
        Me.edBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBarcode.Size = New System.Drawing.Size(241, 20)
        Me.edBarcode.TabIndex = 1
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(4, 84)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(92, 40)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "Conferma"
        '
        'cmdEsci
        '
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(260, 84)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(92, 40)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.Text = "Esci"
        '
        'ckMantieniFile
        '
        Me.ckMantieniFile.Location = New System.Drawing.Point(248, 28)
        Me.ckMantieniFile.Name = "ckMantieniFile"
        Me.ckMantieniFile.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Standard
        Me.ckMantieniFile.NTSPictureChecked = ""
        Me.ckMantieniFile.NTSPictureUnchecked = ""
        Me.ckMantieniFile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMantieniFile.Properties.Appearance.Options.UseBackColor = True
        Me.ckMantieniFile.Properties.AutoHeight = False
        Me.ckMantieniFile.Properties.Caption = "Mantieni file"
        Me.ckMantieniFile.Properties.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.ckMantieniFile.Properties.PictureChecked = CType(resources.GetObject("ckMantieniFile.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckMantieniFile.Properties.PictureUnchecked = CType(resources.GetObject("ckMantieniFile.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckMantieniFile.Size = New System.Drawing.Size(104, 44)
        Me.ckMantieniFile.TabIndex = 5
        '
        'FRMHHBARCODE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(360, 128)
        Me.Controls.Add(Me.ckMantieniFile)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.edBarcode)
        Me.Controls.Add(Me.NtsLabel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpContext = ""
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMHHBARCODE"
        Me.Text = "ASSOCIAZIONE BARCODE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMantieniFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
