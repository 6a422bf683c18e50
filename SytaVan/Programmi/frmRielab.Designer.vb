Imports SytaVan.CLN__STD
Partial Class FRMRIELAB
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
    Friend WithEvents cmdEsci As SytaVan.NTSButton
    Friend WithEvents cmdConferma As SytaVan.NTSButton
    Friend WithEvents ckDatiBollo As SytaVan.NTSCheckBox
    Friend WithEvents ckDatiCig As SytaVan.NTSCheckBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMRIELAB))
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.ckDatiCig = New SytaVan.NTSCheckBox()
        Me.ckDatiBollo = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDatiCig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDatiBollo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(12, 62)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(104, 25)
        Me.cmdEsci.Text = "Annulla"
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(204, 62)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(104, 25)
        Me.cmdConferma.Text = "Conferma"
        '
        'ckDatiCig
        '
        Me.ckDatiCig.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDatiCig.Location = New System.Drawing.Point(12, 12)
        Me.ckDatiCig.Name = "ckDatiCig"
        Me.ckDatiCig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDatiCig.Properties.Appearance.Options.UseBackColor = True
        Me.ckDatiCig.Properties.Caption = "Rielaborazione dati CIG e CUP (cancella e ri-alimenta)"
        Me.ckDatiCig.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ckDatiCig.Properties.PictureChecked = CType(resources.GetObject("ckDatiCig.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckDatiCig.Properties.PictureUnchecked = CType(resources.GetObject("ckDatiCig.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckDatiCig.Size = New System.Drawing.Size(321, 24)
        Me.ckDatiCig.ToolTip = "Con la spunta il sistema cancella gli eventuali dati CIG - CUP, inseriti manualme" & _
    "nte nell'apposita griglia."
        '
        'ckDatiBollo
        '
        Me.ckDatiBollo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDatiBollo.Location = New System.Drawing.Point(12, 37)
        Me.ckDatiBollo.Name = "ckDatiBollo"
        Me.ckDatiBollo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDatiBollo.Properties.Appearance.Options.UseBackColor = True
        Me.ckDatiBollo.Properties.Caption = "Rielaborazione dati bollo (cancella e ri-alimenta)"
        Me.ckDatiBollo.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.ckDatiBollo.Properties.PictureChecked = CType(resources.GetObject("ckDatiBollo.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckDatiBollo.Properties.PictureUnchecked = CType(resources.GetObject("ckDatiBollo.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckDatiBollo.Size = New System.Drawing.Size(312, 24)
        Me.ckDatiBollo.ToolTip = "Con la spunta il sistema cancella l'eventuale IMPORTO BOLLO, inserito manualmente" & _
    " nell'apposita griglia."
        '
        'FRMRIELAB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(322, 99)
        Me.Controls.Add(Me.ckDatiBollo)
        Me.Controls.Add(Me.ckDatiCig)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.cmdConferma)
        Me.Name = "FRMRIELAB"
        Me.Text = "AGGIORNAMENTO DATI FATTURA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDatiCig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDatiBollo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
