Partial Class FRMIMPDOCEASY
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
    Private components As System.ComponentModel.IComponent

    Public WithEvents ckInvioNotificheADocEasy As NTSCheckBox
    Public WithEvents ckImportaFattureDocEasy As NTSCheckBox
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents flParametri As NTSFlowLayoutPanel
    Public WithEvents ckLeggiNotificheDocEasy As NTSCheckBox
    Public WithEvents pnParametri As NTSPanel
    Public WithEvents edAcqSingoloID As NTSTextBoxNum
    Public WithEvents pnImportType As NTSPanel
    Public WithEvents rbAcqSingoloID As NTSRadioButton
    Public WithEvents rbAcqStartID As NTSRadioButton
    Public WithEvents edAcqStartID As NTSTextBoxNum
    Friend WithEvents rbAcqNewDoc As NTSRadioButton

#Region " Codice generato da Progettazione Windows Form "

    'NOTA : la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata usando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMIMPDOCEASY))
        Me.flParametri = New SytaVan.NTSFlowLayoutPanel()
        Me.ckLeggiNotificheDocEasy = New SytaVan.NTSCheckBox()
        Me.ckInvioNotificheADocEasy = New SytaVan.NTSCheckBox()
        Me.ckImportaFattureDocEasy = New SytaVan.NTSCheckBox()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.pnParametri = New SytaVan.NTSPanel()
        Me.pnImportType = New SytaVan.NTSPanel()
        Me.edAcqStartID = New SytaVan.NTSTextBoxNum()
        Me.edAcqSingoloID = New SytaVan.NTSTextBoxNum()
        Me.rbAcqNewDoc = New SytaVan.NTSRadioButton()
        Me.rbAcqSingoloID = New SytaVan.NTSRadioButton()
        Me.rbAcqStartID = New SytaVan.NTSRadioButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckLeggiNotificheDocEasy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckInvioNotificheADocEasy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckImportaFattureDocEasy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnParametri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnParametri.SuspendLayout()
        CType(Me.pnImportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnImportType.SuspendLayout()
        CType(Me.edAcqStartID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAcqNewDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbAcqStartID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flParametri
        '
        Me.flParametri.AllowDrop = True
        Me.flParametri.AutoScroll = True
        Me.flParametri.Location = New System.Drawing.Point(4, 4)
        Me.flParametri.Name = "flParametri"
        Me.flParametri.Size = New System.Drawing.Size(424, 140)
        Me.flParametri.TabIndex = 18
        '
        'ckLeggiNotificheDocEasy
        '
        Me.ckLeggiNotificheDocEasy.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckLeggiNotificheDocEasy.EditValue = True
        Me.ckLeggiNotificheDocEasy.Location = New System.Drawing.Point(276, 28)
        Me.ckLeggiNotificheDocEasy.Name = "ckLeggiNotificheDocEasy"
        Me.ckLeggiNotificheDocEasy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckLeggiNotificheDocEasy.Properties.Appearance.Options.UseBackColor = True
        Me.ckLeggiNotificheDocEasy.Properties.AutoHeight = False
        Me.ckLeggiNotificheDocEasy.Properties.Caption = "Importa notifiche Doc Easy"
        Me.ckLeggiNotificheDocEasy.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckLeggiNotificheDocEasy.Properties.PictureChecked = CType(resources.GetObject("ckLeggiNotificheDocEasy.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckLeggiNotificheDocEasy.Properties.PictureUnchecked = CType(resources.GetObject("ckLeggiNotificheDocEasy.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckLeggiNotificheDocEasy.Size = New System.Drawing.Size(184, 20)
        Me.ckLeggiNotificheDocEasy.Visible = False
        '
        'ckInvioNotificheADocEasy
        '
        Me.ckInvioNotificheADocEasy.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckInvioNotificheADocEasy.EditValue = True
        Me.ckInvioNotificheADocEasy.Location = New System.Drawing.Point(276, 4)
        Me.ckInvioNotificheADocEasy.Name = "ckInvioNotificheADocEasy"
        Me.ckInvioNotificheADocEasy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckInvioNotificheADocEasy.Properties.Appearance.Options.UseBackColor = True
        Me.ckInvioNotificheADocEasy.Properties.AutoHeight = False
        Me.ckInvioNotificheADocEasy.Properties.Caption = "Invia notifiche esiti a Doc Easy (accettazione/rifiuto)"
        Me.ckInvioNotificheADocEasy.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckInvioNotificheADocEasy.Properties.PictureChecked = CType(resources.GetObject("ckInvioNotificheADocEasy.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckInvioNotificheADocEasy.Properties.PictureUnchecked = CType(resources.GetObject("ckInvioNotificheADocEasy.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckInvioNotificheADocEasy.Size = New System.Drawing.Size(316, 20)
        '
        'ckImportaFattureDocEasy
        '
        Me.ckImportaFattureDocEasy.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckImportaFattureDocEasy.EditValue = True
        Me.ckImportaFattureDocEasy.Location = New System.Drawing.Point(4, 4)
        Me.ckImportaFattureDocEasy.Name = "ckImportaFattureDocEasy"
        Me.ckImportaFattureDocEasy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckImportaFattureDocEasy.Properties.Appearance.Options.UseBackColor = True
        Me.ckImportaFattureDocEasy.Properties.AutoHeight = False
        Me.ckImportaFattureDocEasy.Properties.Caption = "Importa ""documenti ricevuti"" da Doc Easy"
        Me.ckImportaFattureDocEasy.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.ckImportaFattureDocEasy.Properties.PictureChecked = CType(resources.GetObject("ckImportaFattureDocEasy.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckImportaFattureDocEasy.Properties.PictureUnchecked = CType(resources.GetObject("ckImportaFattureDocEasy.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckImportaFattureDocEasy.Size = New System.Drawing.Size(264, 20)
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(4, 148)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(164, 40)
        Me.cmdEsci.Text = "Esci"
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(428, 148)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(164, 40)
        Me.cmdConferma.Text = "Elabora"
        '
        'pnParametri
        '
        Me.pnParametri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnParametri.Controls.Add(Me.pnImportType)
        Me.pnParametri.Controls.Add(Me.cmdEsci)
        Me.pnParametri.Controls.Add(Me.ckLeggiNotificheDocEasy)
        Me.pnParametri.Controls.Add(Me.cmdConferma)
        Me.pnParametri.Controls.Add(Me.ckImportaFattureDocEasy)
        Me.pnParametri.Controls.Add(Me.ckInvioNotificheADocEasy)
        Me.pnParametri.Location = New System.Drawing.Point(4, 12)
        Me.pnParametri.Name = "pnParametri"
        Me.pnParametri.Size = New System.Drawing.Size(604, 204)
        '
        'pnImportType
        '
        Me.pnImportType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnImportType.Controls.Add(Me.edAcqStartID)
        Me.pnImportType.Controls.Add(Me.edAcqSingoloID)
        Me.pnImportType.Controls.Add(Me.rbAcqNewDoc)
        Me.pnImportType.Controls.Add(Me.rbAcqSingoloID)
        Me.pnImportType.Controls.Add(Me.rbAcqStartID)
        Me.pnImportType.Location = New System.Drawing.Point(4, 56)
        Me.pnImportType.Name = "pnImportType"
        Me.pnImportType.Size = New System.Drawing.Size(588, 84)
        '
        'edAcqStartID
        '
        Me.edAcqStartID.EditValue = ""
        Me.edAcqStartID.Location = New System.Drawing.Point(340, 28)
        Me.edAcqStartID.Name = "edAcqStartID"
        Me.edAcqStartID.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAcqStartID.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAcqStartID.Properties.AutoHeight = False
        Me.edAcqStartID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAcqStartID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAcqStartID.Size = New System.Drawing.Size(84, 20)
        '
        'edAcqSingoloID
        '
        Me.edAcqSingoloID.EditValue = ""
        Me.edAcqSingoloID.Location = New System.Drawing.Point(340, 52)
        Me.edAcqSingoloID.Name = "edAcqSingoloID"
        Me.edAcqSingoloID.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAcqSingoloID.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAcqSingoloID.Properties.AutoHeight = False
        Me.edAcqSingoloID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAcqSingoloID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAcqSingoloID.Size = New System.Drawing.Size(84, 20)
        '
        'rbAcqNewDoc
        '
        Me.rbAcqNewDoc.EditValue = True
        Me.rbAcqNewDoc.Location = New System.Drawing.Point(4, 4)
        Me.rbAcqNewDoc.Name = "rbAcqNewDoc"
        Me.rbAcqNewDoc.NTSPictureChecked = ""
        Me.rbAcqNewDoc.NTSPictureUnchecked = ""
        Me.rbAcqNewDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAcqNewDoc.Properties.Appearance.Options.UseBackColor = True
        Me.rbAcqNewDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.rbAcqNewDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.rbAcqNewDoc.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rbAcqNewDoc.Properties.AutoHeight = False
        Me.rbAcqNewDoc.Properties.Caption = "Importa i nuovi documenti "
        Me.rbAcqNewDoc.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.rbAcqNewDoc.Properties.PictureChecked = CType(resources.GetObject("rbAcqNewDoc.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAcqNewDoc.Properties.PictureUnchecked = CType(resources.GetObject("rbAcqNewDoc.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAcqNewDoc.Size = New System.Drawing.Size(312, 20)
        '
        'rbAcqSingoloID
        '
        Me.rbAcqSingoloID.Location = New System.Drawing.Point(4, 52)
        Me.rbAcqSingoloID.Name = "rbAcqSingoloID"
        Me.rbAcqSingoloID.NTSPictureChecked = ""
        Me.rbAcqSingoloID.NTSPictureUnchecked = ""
        Me.rbAcqSingoloID.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAcqSingoloID.Properties.Appearance.Options.UseBackColor = True
        Me.rbAcqSingoloID.Properties.Appearance.Options.UseTextOptions = True
        Me.rbAcqSingoloID.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.rbAcqSingoloID.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rbAcqSingoloID.Properties.AutoHeight = False
        Me.rbAcqSingoloID.Properties.Caption = "Recupero singolo documento con ID :"
        Me.rbAcqSingoloID.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.rbAcqSingoloID.Properties.PictureChecked = CType(resources.GetObject("rbAcqSingoloID.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAcqSingoloID.Properties.PictureUnchecked = CType(resources.GetObject("rbAcqSingoloID.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAcqSingoloID.Size = New System.Drawing.Size(332, 20)
        '
        'rbAcqStartID
        '
        Me.rbAcqStartID.Location = New System.Drawing.Point(4, 28)
        Me.rbAcqStartID.Name = "rbAcqStartID"
        Me.rbAcqStartID.NTSPictureChecked = ""
        Me.rbAcqStartID.NTSPictureUnchecked = ""
        Me.rbAcqStartID.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbAcqStartID.Properties.Appearance.Options.UseBackColor = True
        Me.rbAcqStartID.Properties.Appearance.Options.UseTextOptions = True
        Me.rbAcqStartID.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.rbAcqStartID.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rbAcqStartID.Properties.AutoHeight = False
        Me.rbAcqStartID.Properties.Caption = "Controllo e allineamento documenti presenti in DocEasy"
        Me.rbAcqStartID.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.rbAcqStartID.Properties.PictureChecked = CType(resources.GetObject("rbAcqStartID.Properties.PictureChecked"), System.Drawing.Image)
        Me.rbAcqStartID.Properties.PictureUnchecked = CType(resources.GetObject("rbAcqStartID.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.rbAcqStartID.Size = New System.Drawing.Size(332, 20)
        '
        'FRMIMPDOCEASY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(622, 226)
        Me.Controls.Add(Me.pnParametri)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMIMPDOCEASY"
        Me.Text = "IMPORTAZIONE FATTURE ELETTR. E NOTIFICHE PASSIVE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckLeggiNotificheDocEasy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckInvioNotificheADocEasy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckImportaFattureDocEasy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnParametri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnParametri.ResumeLayout(False)
        CType(Me.pnImportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnImportType.ResumeLayout(False)
        CType(Me.edAcqStartID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAcqNewDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAcqSingoloID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbAcqStartID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
