<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMHHERRORI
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

    Friend WithEvents cmdChiudi As SytaVan.NTSButton
    Friend WithEvents pnIcon As SytaVan.NTSPanel
    Friend WithEvents pnErrorIcon As SytaVan.NTSPanel
    Friend WithEvents edMessage As SytaVan.NTSMemoBox
    Friend WithEvents picError As SytaVan.NTSPictureBox
    Friend WithEvents pnMessage As SytaVan.NTSPanel
    Public WithEvents lbCopia As System.Windows.Forms.LinkLabel
    Public WithEvents lbStampa As System.Windows.Forms.LinkLabel
    Public WithEvents printPreview As System.Windows.Forms.PrintPreviewControl
    Public WithEvents simplePrintDoc As System.Drawing.Printing.PrintDocument

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHHERRORI))
        Me.cmdChiudi = New SytaVan.NTSButton()
        Me.pnIcon = New SytaVan.NTSPanel()
        Me.pnErrorIcon = New SytaVan.NTSPanel()
        Me.picError = New SytaVan.NTSPictureBox()
        Me.edMessage = New SytaVan.NTSMemoBox()
        Me.pnMessage = New SytaVan.NTSPanel()
        Me.lbCopia = New System.Windows.Forms.LinkLabel()
        Me.lbStampa = New System.Windows.Forms.LinkLabel()
        Me.printPreview = New System.Windows.Forms.PrintPreviewControl()
        Me.simplePrintDoc = New System.Drawing.Printing.PrintDocument()
        CType(Me.pnIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnIcon.SuspendLayout()
        CType(Me.pnErrorIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnErrorIcon.SuspendLayout()
        CType(Me.picError.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edMessage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdChiudi
        '
        Me.cmdChiudi.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.cmdChiudi.Appearance.Options.UseFont = True
        Me.cmdChiudi.ImageText = ""
        Me.cmdChiudi.Location = New System.Drawing.Point(632, 412)
        Me.cmdChiudi.Name = "cmdChiudi"
        Me.cmdChiudi.Size = New System.Drawing.Size(175, 43)
        Me.cmdChiudi.TabIndex = 1
        Me.cmdChiudi.Text = "Chiudi"
        '
        'pnIcon
        '
        Me.pnIcon.AllowDrop = True
        Me.pnIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnIcon.Appearance.Options.UseBackColor = True
        Me.pnIcon.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnIcon.Controls.Add(Me.pnErrorIcon)
        Me.pnIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnIcon.Location = New System.Drawing.Point(0, 0)
        Me.pnIcon.Name = "pnIcon"
        Me.pnIcon.Size = New System.Drawing.Size(53, 465)
        Me.pnIcon.TabIndex = 2
        Me.pnIcon.Text = "NtsPanel1"
        '
        'pnErrorIcon
        '
        Me.pnErrorIcon.AllowDrop = True
        Me.pnErrorIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnErrorIcon.Appearance.Options.UseBackColor = True
        Me.pnErrorIcon.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnErrorIcon.Controls.Add(Me.picError)
        Me.pnErrorIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnErrorIcon.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnErrorIcon.Location = New System.Drawing.Point(0, 0)
        Me.pnErrorIcon.Name = "pnErrorIcon"
        Me.pnErrorIcon.Size = New System.Drawing.Size(53, 47)
        Me.pnErrorIcon.TabIndex = 0
        Me.pnErrorIcon.Text = "NtsPanel1"
        '
        'picError
        '
        Me.picError.AllowDrop = True
        Me.picError.Cursor = System.Windows.Forms.Cursors.Default
        Me.picError.EditValue = CType(resources.GetObject("picError.EditValue"), Object)
        Me.picError.Location = New System.Drawing.Point(3, 3)
        Me.picError.Name = "picError"
        Me.picError.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picError.Properties.Appearance.Options.UseBackColor = True
        Me.picError.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picError.Properties.ShowMenu = False
        Me.picError.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.picError.Size = New System.Drawing.Size(45, 40)
        Me.picError.TabIndex = 0
        '
        'edMessage
        '
        Me.edMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.edMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edMessage.Location = New System.Drawing.Point(0, 0)
        Me.edMessage.Name = "edMessage"
        Me.edMessage.NTSDbField = ""
        Me.edMessage.Properties.ReadOnly = True
        Me.edMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edMessage.Size = New System.Drawing.Size(754, 406)
        Me.edMessage.TabIndex = 3
        '
        'pnMessage
        '
        Me.pnMessage.AllowDrop = True
        Me.pnMessage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMessage.Appearance.Options.UseBackColor = True
        Me.pnMessage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMessage.Controls.Add(Me.edMessage)
        Me.pnMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnMessage.Location = New System.Drawing.Point(53, 0)
        Me.pnMessage.Name = "pnMessage"
        Me.pnMessage.Size = New System.Drawing.Size(754, 406)
        Me.pnMessage.TabIndex = 4
        Me.pnMessage.Text = "NtsPanel1"
        '
        'lbCopia
        '
        Me.lbCopia.AutoSize = True
        Me.lbCopia.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lbCopia.Location = New System.Drawing.Point(142, 426)
        Me.lbCopia.Name = "lbCopia"
        Me.lbCopia.Size = New System.Drawing.Size(123, 17)
        Me.lbCopia.TabIndex = 8
        Me.lbCopia.TabStop = True
        Me.lbCopia.Text = "Copia negli appunti"
        '
        'lbStampa
        '
        Me.lbStampa.AutoSize = True
        Me.lbStampa.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lbStampa.Location = New System.Drawing.Point(59, 426)
        Me.lbStampa.Name = "lbStampa"
        Me.lbStampa.Size = New System.Drawing.Size(55, 17)
        Me.lbStampa.TabIndex = 7
        Me.lbStampa.TabStop = True
        Me.lbStampa.Text = "Stampa"
        '
        'printPreview
        '
        Me.printPreview.AutoZoom = False
        Me.printPreview.Document = Me.simplePrintDoc
        Me.printPreview.Location = New System.Drawing.Point(554, 424)
        Me.printPreview.Name = "printPreview"
        Me.printPreview.Size = New System.Drawing.Size(57, 29)
        Me.printPreview.TabIndex = 9
        Me.printPreview.UseAntiAlias = True
        Me.printPreview.Visible = False
        '
        'FRMHHERRORI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(807, 465)
        Me.Controls.Add(Me.printPreview)
        Me.Controls.Add(Me.lbCopia)
        Me.Controls.Add(Me.lbStampa)
        Me.Controls.Add(Me.pnMessage)
        Me.Controls.Add(Me.pnIcon)
        Me.Controls.Add(Me.cmdChiudi)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMHHERRORI"
        Me.Text = " "
        CType(Me.pnIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIcon.ResumeLayout(False)
        CType(Me.pnErrorIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnErrorIcon.ResumeLayout(False)
        CType(Me.picError.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edMessage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMessage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
