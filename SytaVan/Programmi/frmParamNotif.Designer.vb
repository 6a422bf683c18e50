Partial Class FRMPARAMNOTIF
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IComponent

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMPARAMNOTIF))
        Me.lbDataInizioScarico = New SytaVan.NTSLabel()
        Me.ckMantieniNotifiche = New SytaVan.NTSCheckBox()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        Me.cmdLeggiNotifiche = New SytaVan.NTSButton()
        Me.edDataInizioScarico = New SytaVan.NTSTextBoxData()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckMantieniNotifiche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizioScarico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbDataInizioScarico
        '
        Me.lbDataInizioScarico.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizioScarico.Location = New System.Drawing.Point(12, 9)
        Me.lbDataInizioScarico.Name = "lbDataInizioScarico"
        Me.lbDataInizioScarico.Size = New System.Drawing.Size(132, 17)
        Me.lbDataInizioScarico.Text = "Data inizio scarico"
        Me.lbDataInizioScarico.UseMnemonic = False
        '
        'ckMantieniNotifiche
        '
        Me.ckMantieniNotifiche.Location = New System.Drawing.Point(15, 37)
        Me.ckMantieniNotifiche.Name = "ckMantieniNotifiche"
        Me.ckMantieniNotifiche.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckMantieniNotifiche.Properties.Appearance.Options.UseBackColor = True
        Me.ckMantieniNotifiche.Properties.AutoHeight = False
        Me.ckMantieniNotifiche.Properties.Caption = "Mantieni notifiche"
        Me.ckMantieniNotifiche.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ckMantieniNotifiche.Properties.PictureChecked = CType(resources.GetObject("ckMantieniNotifiche.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckMantieniNotifiche.Properties.PictureUnchecked = CType(resources.GetObject("ckMantieniNotifiche.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckMantieniNotifiche.Size = New System.Drawing.Size(260, 18)
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(15, 64)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(92, 34)
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdLeggiNotifiche
        '
        Me.cmdLeggiNotifiche.Location = New System.Drawing.Point(182, 64)
        Me.cmdLeggiNotifiche.Name = "cmdLeggiNotifiche"
        Me.cmdLeggiNotifiche.Size = New System.Drawing.Size(92, 34)
        Me.cmdLeggiNotifiche.Text = "Leggi notifiche"
        '
        'edDataInizioScarico
        '
        Me.edDataInizioScarico.Location = New System.Drawing.Point(165, 9)
        Me.edDataInizioScarico.Name = "edDataInizioScarico"
        Me.edDataInizioScarico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizioScarico.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizioScarico.Properties.AutoHeight = False
        Me.edDataInizioScarico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizioScarico.Properties.MaxLength = 65536
        Me.edDataInizioScarico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizioScarico.Size = New System.Drawing.Size(110, 20)
        '
        'FRMPARAMNOTIF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(292, 111)
        Me.Controls.Add(Me.edDataInizioScarico)
        Me.Controls.Add(Me.cmdLeggiNotifiche)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.ckMantieniNotifiche)
        Me.Controls.Add(Me.lbDataInizioScarico)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMPARAMNOTIF"
        Me.Text = "PARAMETRI LETTURA NOTIFICHE SDI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckMantieniNotifiche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizioScarico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbDataInizioScarico As NTSLabel
    Friend WithEvents ckMantieniNotifiche As NTSCheckBox
    Friend WithEvents cmdAnnulla As NTSButton
    Friend WithEvents cmdLeggiNotifiche As NTSButton
    Friend WithEvents edDataInizioScarico As NTSTextBoxData
End Class
