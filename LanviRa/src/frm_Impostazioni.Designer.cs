namespace LanviRa
{
    partial class frm_Impostazioni
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_Impostazioni));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnChiudi = new Telerik.WinControls.UI.RadMenuItem();
            this.txtPathSorgenti = new Telerik.WinControls.UI.RadTextBox();
            this.lblIdMacchina = new Telerik.WinControls.UI.RadLabel();
            this.btnSelezionaPathSorgenti = new Telerik.WinControls.UI.RadButton();
            this.btnSelezionaFileXml = new Telerik.WinControls.UI.RadButton();
            this.txtPathFileMappatura = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            this.radWaitingBar1 = new Telerik.WinControls.UI.RadWaitingBar();
            this.optScartaSeNomeFileEsistente = new System.Windows.Forms.RadioButton();
            this.optArchivia = new System.Windows.Forms.RadioButton();
            this.chkMantieniFile = new Telerik.WinControls.UI.RadCheckBox();
            this.optAggiorna = new System.Windows.Forms.RadioButton();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathSorgenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaPathSorgenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFileXml)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileMappatura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radWaitingBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMantieniFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            // 
            // 
            // 
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(592, 27);
            this.radMenu.TabIndex = 30;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Text = "radMenuItem1";
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "";
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // txtPathSorgenti
            // 
            this.txtPathSorgenti.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathSorgenti.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtPathSorgenti.ForeColor = System.Drawing.Color.Transparent;
            this.txtPathSorgenti.Location = new System.Drawing.Point(42, 63);
            this.txtPathSorgenti.Name = "txtPathSorgenti";
            // 
            // 
            // 
            this.txtPathSorgenti.RootElement.ControlBounds = new System.Drawing.Rectangle(42, 63, 100, 20);
            this.txtPathSorgenti.RootElement.StretchVertically = true;
            this.txtPathSorgenti.Size = new System.Drawing.Size(538, 20);
            this.txtPathSorgenti.TabIndex = 3;
            this.txtPathSorgenti.TabStop = false;
            this.txtPathSorgenti.ThemeName = "ThemeBF";
            // 
            // lblIdMacchina
            // 
            this.lblIdMacchina.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblIdMacchina.Location = new System.Drawing.Point(12, 37);
            this.lblIdMacchina.Name = "lblIdMacchina";
            this.lblIdMacchina.Size = new System.Drawing.Size(73, 16);
            this.lblIdMacchina.TabIndex = 1;
            this.lblIdMacchina.Text = "Path sorgenti";
            this.lblIdMacchina.ThemeName = "ThemeBF";
            // 
            // btnSelezionaPathSorgenti
            // 
            this.btnSelezionaPathSorgenti.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnSelezionaPathSorgenti.Image = ((System.Drawing.Image)(resources.GetObject("btnSelezionaPathSorgenti.Image")));
            this.btnSelezionaPathSorgenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaPathSorgenti.Location = new System.Drawing.Point(12, 59);
            this.btnSelezionaPathSorgenti.Name = "btnSelezionaPathSorgenti";
            // 
            // 
            // 
            this.btnSelezionaPathSorgenti.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 59, 130, 24);
            this.btnSelezionaPathSorgenti.Size = new System.Drawing.Size(24, 24);
            this.btnSelezionaPathSorgenti.TabIndex = 2;
            this.btnSelezionaPathSorgenti.ThemeName = "ThemeBF";
            this.btnSelezionaPathSorgenti.Click += new System.EventHandler(this.btnSelezionaPathSorgenti_Click);
            // 
            // btnSelezionaFileXml
            // 
            this.btnSelezionaFileXml.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnSelezionaFileXml.Image = ((System.Drawing.Image)(resources.GetObject("btnSelezionaFileXml.Image")));
            this.btnSelezionaFileXml.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaFileXml.Location = new System.Drawing.Point(12, 120);
            this.btnSelezionaFileXml.Name = "btnSelezionaFileXml";
            // 
            // 
            // 
            this.btnSelezionaFileXml.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 120, 130, 24);
            this.btnSelezionaFileXml.Size = new System.Drawing.Size(24, 24);
            this.btnSelezionaFileXml.TabIndex = 5;
            this.btnSelezionaFileXml.ThemeName = "ThemeBF";
            this.btnSelezionaFileXml.Click += new System.EventHandler(this.btnSelezionaFileXml_Click);
            // 
            // txtPathFileMappatura
            // 
            this.txtPathFileMappatura.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathFileMappatura.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtPathFileMappatura.ForeColor = System.Drawing.Color.Transparent;
            this.txtPathFileMappatura.Location = new System.Drawing.Point(42, 124);
            this.txtPathFileMappatura.Name = "txtPathFileMappatura";
            // 
            // 
            // 
            this.txtPathFileMappatura.RootElement.ControlBounds = new System.Drawing.Rectangle(42, 124, 100, 20);
            this.txtPathFileMappatura.RootElement.StretchVertically = true;
            this.txtPathFileMappatura.Size = new System.Drawing.Size(538, 20);
            this.txtPathFileMappatura.TabIndex = 6;
            this.txtPathFileMappatura.TabStop = false;
            this.txtPathFileMappatura.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel1.Location = new System.Drawing.Point(12, 98);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(104, 16);
            this.radLabel1.TabIndex = 4;
            this.radLabel1.Text = "Path file mappatura";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel2.Location = new System.Drawing.Point(12, 161);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(55, 16);
            this.radLabel2.TabIndex = 7;
            this.radLabel2.Text = "Categoria";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // cmbCategoria
            // 
            this.cmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbCategoria.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbCategoria.DropDownAnimationEnabled = true;
            this.cmbCategoria.Location = new System.Drawing.Point(73, 161);
            this.cmbCategoria.Name = "cmbCategoria";
            // 
            // 
            // 
            this.cmbCategoria.RootElement.ControlBounds = new System.Drawing.Rectangle(73, 161, 106, 20);
            this.cmbCategoria.RootElement.StretchVertically = true;
            this.cmbCategoria.ShowImageInEditorArea = true;
            this.cmbCategoria.Size = new System.Drawing.Size(338, 16);
            this.cmbCategoria.TabIndex = 8;
            this.cmbCategoria.ThemeName = "ThemeBF";
            // 
            // radWaitingBar1
            // 
            this.radWaitingBar1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radWaitingBar1.Location = new System.Drawing.Point(0, 0);
            this.radWaitingBar1.Name = "radWaitingBar1";
            // 
            // 
            // 
            this.radWaitingBar1.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 150, 30);
            this.radWaitingBar1.Size = new System.Drawing.Size(150, 30);
            this.radWaitingBar1.TabIndex = 0;
            this.radWaitingBar1.WaitingIndicatorSize = new System.Drawing.Size(50, 30);
            // 
            // optScartaSeNomeFileEsistente
            // 
            this.optScartaSeNomeFileEsistente.AutoSize = true;
            this.optScartaSeNomeFileEsistente.Checked = true;
            this.optScartaSeNomeFileEsistente.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optScartaSeNomeFileEsistente.Location = new System.Drawing.Point(12, 230);
            this.optScartaSeNomeFileEsistente.Name = "optScartaSeNomeFileEsistente";
            this.optScartaSeNomeFileEsistente.Size = new System.Drawing.Size(160, 17);
            this.optScartaSeNomeFileEsistente.TabIndex = 10;
            this.optScartaSeNomeFileEsistente.TabStop = true;
            this.optScartaSeNomeFileEsistente.Text = "Scarta se nome file esistente";
            this.optScartaSeNomeFileEsistente.UseVisualStyleBackColor = true;
            // 
            // optArchivia
            // 
            this.optArchivia.AutoSize = true;
            this.optArchivia.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optArchivia.Location = new System.Drawing.Point(178, 230);
            this.optArchivia.Name = "optArchivia";
            this.optArchivia.Size = new System.Drawing.Size(63, 17);
            this.optArchivia.TabIndex = 11;
            this.optArchivia.Text = "Archivia";
            this.optArchivia.UseVisualStyleBackColor = true;
            // 
            // chkMantieniFile
            // 
            this.chkMantieniFile.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.chkMantieniFile.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkMantieniFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.chkMantieniFile.Location = new System.Drawing.Point(12, 199);
            this.chkMantieniFile.Name = "chkMantieniFile";
            // 
            // 
            // 
            this.chkMantieniFile.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 199, 100, 18);
            this.chkMantieniFile.RootElement.StretchHorizontally = true;
            this.chkMantieniFile.RootElement.StretchVertically = true;
            this.chkMantieniFile.Size = new System.Drawing.Size(81, 16);
            this.chkMantieniFile.TabIndex = 9;
            this.chkMantieniFile.Text = "Mantieni file";
            // 
            // optAggiorna
            // 
            this.optAggiorna.AutoSize = true;
            this.optAggiorna.BackColor = System.Drawing.Color.Transparent;
            this.optAggiorna.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optAggiorna.Location = new System.Drawing.Point(247, 230);
            this.optAggiorna.Name = "optAggiorna";
            this.optAggiorna.Size = new System.Drawing.Size(67, 17);
            this.optAggiorna.TabIndex = 12;
            this.optAggiorna.Text = "Aggiorna";
            this.optAggiorna.UseVisualStyleBackColor = false;
            // 
            // frm_Impostazioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 286);
            this.Controls.Add(this.optAggiorna);
            this.Controls.Add(this.optArchivia);
            this.Controls.Add(this.optScartaSeNomeFileEsistente);
            this.Controls.Add(this.cmbCategoria);
            this.Controls.Add(this.chkMantieniFile);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.btnSelezionaFileXml);
            this.Controls.Add(this.txtPathFileMappatura);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.btnSelezionaPathSorgenti);
            this.Controls.Add(this.txtPathSorgenti);
            this.Controls.Add(this.lblIdMacchina);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_Impostazioni";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ARCHIVIAZIONE DA FILE SYSTEM";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_Impostazioni_FormClosed);
            this.Load += new System.EventHandler(this.frm_Impostazioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathSorgenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaPathSorgenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFileXml)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFileMappatura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radWaitingBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMantieniFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadTextBox txtPathSorgenti;
        private Telerik.WinControls.UI.RadLabel lblIdMacchina;        
        private Telerik.WinControls.UI.RadButton btnSelezionaPathSorgenti;
        private Telerik.WinControls.UI.RadButton btnSelezionaFileXml;
        private Telerik.WinControls.UI.RadTextBox txtPathFileMappatura;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private Telerik.WinControls.UI.RadWaitingBar radWaitingBar1;
        private System.Windows.Forms.RadioButton optScartaSeNomeFileEsistente;
        private System.Windows.Forms.RadioButton optArchivia;
        private Telerik.WinControls.UI.RadCheckBox chkMantieniFile;
        private System.Windows.Forms.RadioButton optAggiorna;
    }
}
