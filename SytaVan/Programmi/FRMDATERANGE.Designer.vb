Partial Class FRMDATERANGE
    Inherits FRM__CHIL

    Private components As System.ComponentModel.IComponent
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents edDaData As NTSTextBoxData
    Public WithEvents lbAData As NTSLabel
    Public WithEvents lbDaData As NTSLabel
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents ckImportaFatture As NTSCheckBox
    Public WithEvents ckLeggiNotifiche As NTSCheckBox
    Public WithEvents ckInvioNotificheASdi As NTSCheckBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDATERANGE))
        Me.cmdConferma = New NTSButton()
        Me.edAData = New NTSTextBoxData()
        Me.edDaData = New NTSTextBoxData()
        Me.lbAData = New NTSLabel()
        Me.lbDaData = New NTSLabel()
        Me.cmdEsci = New NTSButton()
        Me.ckImportaFatture = New NTSCheckBox()
        Me.ckLeggiNotifiche = New NTSCheckBox()
        Me.ckInvioNotificheASdi = New NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImportaFatture.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckLeggiNotifiche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckInvioNotificheASdi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(4, 84)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(164, 40)
        Me.cmdConferma.Text = "Elabora"
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.Location = New System.Drawing.Point(352, 4)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(144, 20)
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.Location = New System.Drawing.Point(63, 5)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(137, 20)
        '
        'lbAData
        '
        Me.lbAData.BackColor = System.Drawing.Color.Transparent
        Me.lbAData.Location = New System.Drawing.Point(296, 4)
        Me.lbAData.Name = "lbAData"
        Me.lbAData.Size = New System.Drawing.Size(48, 20)
        Me.lbAData.Text = "A data"
        '
        'lbDaData
        '
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(4, 4)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.Size = New System.Drawing.Size(52, 20)
        Me.lbDaData.Text = "Da data"
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(332, 84)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(164, 40)
        Me.cmdEsci.Text = "Esci"
        '
        'ckImportaFatture
        '
        Me.ckImportaFatture.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImportaFatture.EditValue = True
        Me.ckImportaFatture.Location = New System.Drawing.Point(4, 28)
        Me.ckImportaFatture.Name = "ckImportaFatture"
        Me.ckImportaFatture.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImportaFatture.Properties.Appearance.Options.UseBackColor = True
        Me.ckImportaFatture.Properties.AutoHeight = False
        Me.ckImportaFatture.Properties.Caption = "Importa fatture passive elettroniche da PEC"
        Me.ckImportaFatture.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckImportaFatture.Properties.PictureChecked = CType(resources.GetObject("ckImportaFatture.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckImportaFatture.Properties.PictureUnchecked = CType(resources.GetObject("ckImportaFatture.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckImportaFatture.Size = New System.Drawing.Size(272, 20)
        '
        'ckLeggiNotifiche
        '
        Me.ckLeggiNotifiche.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckLeggiNotifiche.EditValue = True
        Me.ckLeggiNotifiche.Location = New System.Drawing.Point(296, 28)
        Me.ckLeggiNotifiche.Name = "ckLeggiNotifiche"
        Me.ckLeggiNotifiche.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLeggiNotifiche.Properties.Appearance.Options.UseBackColor = True
        Me.ckLeggiNotifiche.Properties.AutoHeight = False
        Me.ckLeggiNotifiche.Properties.Caption = "Scarica notifiche PEC e SDI"
        Me.ckLeggiNotifiche.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckLeggiNotifiche.Properties.PictureChecked = CType(resources.GetObject("ckLeggiNotifiche.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckLeggiNotifiche.Properties.PictureUnchecked = CType(resources.GetObject("ckLeggiNotifiche.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckLeggiNotifiche.Size = New System.Drawing.Size(200, 20)
        '
        'ckInvioNotificheASdi
        '
        Me.ckInvioNotificheASdi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckInvioNotificheASdi.EditValue = True
        Me.ckInvioNotificheASdi.Location = New System.Drawing.Point(4, 52)
        Me.ckInvioNotificheASdi.Name = "ckInvioNotificheASdi"
        Me.ckInvioNotificheASdi.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInvioNotificheASdi.Properties.Appearance.Options.UseBackColor = True
        Me.ckInvioNotificheASdi.Properties.AutoHeight = False
        Me.ckInvioNotificheASdi.Properties.Caption = "Genera ed invia notifiche esiti a SDI (accettazione/rifiuto)"
        Me.ckInvioNotificheASdi.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckInvioNotificheASdi.Properties.PictureChecked = CType(resources.GetObject("ckInvioNotificheASdi.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckInvioNotificheASdi.Properties.PictureUnchecked = CType(resources.GetObject("ckInvioNotificheASdi.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckInvioNotificheASdi.Size = New System.Drawing.Size(492, 20)
        '
        'FRMDATERANGE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(515, 136)
        Me.Controls.Add(Me.ckInvioNotificheASdi)
        Me.Controls.Add(Me.ckLeggiNotifiche)
        Me.Controls.Add(Me.ckImportaFatture)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.cmdConferma)
        Me.Controls.Add(Me.edAData)
        Me.Controls.Add(Me.edDaData)
        Me.Controls.Add(Me.lbAData)
        Me.Controls.Add(Me.lbDaData)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMDATERANGE"
        Me.Text = "RANGE DATE LETTURA FATTURE ELETTR. E NOTIFICHE PASSIVE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImportaFatture.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckLeggiNotifiche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckInvioNotificheASdi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
