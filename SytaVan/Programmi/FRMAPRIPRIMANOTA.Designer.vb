Partial Public Class FRMAPRIPRIMANOTA

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IComponent

    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents lbDaData As SytaVan.NTSLabel
    Public WithEvents edCausaleRegistrazione As SytaVan.NTSTextBoxNum
    Public WithEvents lbDataRegistrazione As SytaVan.NTSLabel
    Public WithEvents edDataRegistrazione As SytaVan.NTSTextBoxData

    Public Overridable Sub InitializeComponent()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.lbDaData = New SytaVan.NTSLabel()
        Me.edCausaleRegistrazione = New SytaVan.NTSTextBoxNum()
        Me.lbDataRegistrazione = New SytaVan.NTSLabel()
        Me.edDataRegistrazione = New SytaVan.NTSTextBoxData()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCausaleRegistrazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataRegistrazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdConferma
        '
        Me.cmdConferma.ImagePath = ""
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(102, 83)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(120, 26)
        Me.cmdConferma.TabIndex = 18
        Me.cmdConferma.Text = "Conferma"
        '
        'lbDaData
        '
        Me.lbDaData.AutoSize = True
        Me.lbDaData.BackColor = System.Drawing.Color.Transparent
        Me.lbDaData.Location = New System.Drawing.Point(9, 22)
        Me.lbDaData.Name = "lbDaData"
        Me.lbDaData.NTSDbField = ""
        Me.lbDaData.Size = New System.Drawing.Size(110, 13)
        Me.lbDaData.TabIndex = 20
        Me.lbDaData.Text = "Causale registrazione"
        Me.lbDaData.Tooltip = ""
        Me.lbDaData.UseMnemonic = False
        '
        'edCausaleRegistrazione
        '
        Me.edCausaleRegistrazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCausaleRegistrazione.Location = New System.Drawing.Point(142, 19)
        Me.edCausaleRegistrazione.Name = "edCausaleRegistrazione"
        Me.edCausaleRegistrazione.NTSDbField = ""
        Me.edCausaleRegistrazione.NTSFormat = "0"
        Me.edCausaleRegistrazione.NTSForzaVisZoom = False
        Me.edCausaleRegistrazione.NTSOldValue = ""
        Me.edCausaleRegistrazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCausaleRegistrazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCausaleRegistrazione.Properties.AutoHeight = False
        Me.edCausaleRegistrazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCausaleRegistrazione.Properties.MaxLength = 65536
        Me.edCausaleRegistrazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCausaleRegistrazione.Size = New System.Drawing.Size(80, 20)
        Me.edCausaleRegistrazione.TabIndex = 21
        '
        'lbDataRegistrazione
        '
        Me.lbDataRegistrazione.AutoSize = True
        Me.lbDataRegistrazione.BackColor = System.Drawing.Color.Transparent
        Me.lbDataRegistrazione.Location = New System.Drawing.Point(9, 51)
        Me.lbDataRegistrazione.Name = "lbDataRegistrazione"
        Me.lbDataRegistrazione.NTSDbField = ""
        Me.lbDataRegistrazione.Size = New System.Drawing.Size(95, 13)
        Me.lbDataRegistrazione.TabIndex = 22
        Me.lbDataRegistrazione.Text = "Data registrazione"
        Me.lbDataRegistrazione.Tooltip = ""
        Me.lbDataRegistrazione.UseMnemonic = False
        '
        'edDataRegistrazione
        '
        Me.edDataRegistrazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataRegistrazione.EditValue = "01/01/1900"
        Me.edDataRegistrazione.Location = New System.Drawing.Point(142, 48)
        Me.edDataRegistrazione.Name = "edDataRegistrazione"
        Me.edDataRegistrazione.NTSDbField = ""
        Me.edDataRegistrazione.NTSForzaVisZoom = False
        Me.edDataRegistrazione.NTSOldValue = ""
        Me.edDataRegistrazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataRegistrazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataRegistrazione.Properties.AutoHeight = False
        Me.edDataRegistrazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataRegistrazione.Properties.MaxLength = 65536
        Me.edDataRegistrazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataRegistrazione.Size = New System.Drawing.Size(80, 20)
        Me.edDataRegistrazione.TabIndex = 23
        '
        'FRMAPRIPRIMANOTA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(244, 135)
        Me.AutoSize = True
        Me.Controls.Add(Me.edDataRegistrazione)
        Me.Controls.Add(Me.lbDataRegistrazione)
        Me.Controls.Add(Me.edCausaleRegistrazione)
        Me.Controls.Add(Me.lbDaData)
        Me.Controls.Add(Me.cmdConferma)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMAPRIPRIMANOTA"
        Me.Text = "DATI CREAZIONE PRIMA NOTA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCausaleRegistrazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataRegistrazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
