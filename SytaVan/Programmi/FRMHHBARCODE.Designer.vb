Partial Class FRMHHBARCODE
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose dalla classe di base per pulire l'elenco dei componenti.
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

    Public Overridable Sub InitializeComponent()
        Me.NtsLabel1 = New SytaVan.NTSLabel
        Me.edBarcode = New SytaVan.NTSTextBoxStr
        Me.cmdOk = New SytaVan.NTSButton
        Me.cmdEsci = New NTSButton
        Me.ckMantieniFile = New NTSCheckBox
        CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMantieniFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'NtsLabel1
        '
        Me.NtsLabel1.AutoSize = True
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(12, 9)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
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
        Me.edBarcode.NTSDbField = ""
        Me.edBarcode.NTSForzaVisZoom = False
        Me.edBarcode.NTSOldValue = ""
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
        Me.cmdOk.Location = New System.Drawing.Point(15, 57)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(91, 30)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "Conferma"
        '
        'cmdEsci
        '
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(262, 57)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(91, 30)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.Text = "Esci"
        '
        'ckMantieniFile
        '
        Me.ckMantieniFile.Location = New System.Drawing.Point(267, 32)
        Me.ckMantieniFile.Name = "ckMantieniFile"
        Me.ckMantieniFile.NTSCheckValue = "S"
        Me.ckMantieniFile.NTSUnCheckValue = "N"
        Me.ckMantieniFile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMantieniFile.Properties.Appearance.Options.UseBackColor = True
        Me.ckMantieniFile.Properties.AutoHeight = False
        Me.ckMantieniFile.Properties.Caption = "Mantieni file"
        Me.ckMantieniFile.Size = New System.Drawing.Size(86, 14)
        Me.ckMantieniFile.TabIndex = 5
        '
        'FRMHHBARCODE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(360, 91)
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
        CType(Me.edBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMantieniFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
