namespace RegistrazioneBF
{
    using Telerik.WinControls.UI;

    // ReSharper disable UnusedMember.Global
    partial class Frm_Registrazione
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Libera le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Registrazione));
            this.cmdCercaFile = new Telerik.WinControls.UI.RadButton();
            this.edFileLicenza = new Telerik.WinControls.UI.RadTextBox();
            this.lblFileLicenza = new Telerik.WinControls.UI.RadLabel();
            this.edNomeComputer = new Telerik.WinControls.UI.RadTextBox();
            this.lblNomeComputer = new Telerik.WinControls.UI.RadLabel();
            this.edIdMacchina = new Telerik.WinControls.UI.RadTextBox();
            this.lblIdMacchina = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnInfoLicenza = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCercaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edFileLicenza)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFileLicenza)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNomeComputer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeComputer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // cmdCercaFile
            // 
            this.cmdCercaFile.Image = ((System.Drawing.Image)(resources.GetObject("cmdCercaFile.Image")));
            this.cmdCercaFile.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.cmdCercaFile.Location = new System.Drawing.Point(467, 86);
            this.cmdCercaFile.Name = "cmdCercaFile";
            this.cmdCercaFile.Size = new System.Drawing.Size(24, 24);
            this.cmdCercaFile.TabIndex = 24;
            this.cmdCercaFile.ThemeName = "ThemeBF";
            this.cmdCercaFile.Click += new System.EventHandler(this.CmdCercaFile_Click);
            // 
            // edFileLicenza
            // 
            this.edFileLicenza.ForeColor = System.Drawing.Color.Transparent;
            this.edFileLicenza.Location = new System.Drawing.Point(123, 88);
            this.edFileLicenza.Name = "edFileLicenza";
            this.edFileLicenza.Size = new System.Drawing.Size(338, 20);
            this.edFileLicenza.TabIndex = 23;
            this.edFileLicenza.TabStop = false;
            this.edFileLicenza.ThemeName = "ThemeBF";
            // 
            // lblFileLicenza
            // 
            this.lblFileLicenza.Location = new System.Drawing.Point(10, 92);
            this.lblFileLicenza.Name = "lblFileLicenza";
            this.lblFileLicenza.Size = new System.Drawing.Size(107, 16);
            this.lblFileLicenza.TabIndex = 22;
            this.lblFileLicenza.Text = "File Licenza ( *. dat)";
            this.lblFileLicenza.ThemeName = "ThemeBF";
            // 
            // edNomeComputer
            // 
            this.edNomeComputer.Enabled = false;
            this.edNomeComputer.ForeColor = System.Drawing.Color.Transparent;
            this.edNomeComputer.Location = new System.Drawing.Point(123, 62);
            this.edNomeComputer.Name = "edNomeComputer";
            this.edNomeComputer.Size = new System.Drawing.Size(338, 20);
            this.edNomeComputer.TabIndex = 26;
            this.edNomeComputer.TabStop = false;
            this.edNomeComputer.ThemeName = "ThemeBF";
            // 
            // lblNomeComputer
            // 
            this.lblNomeComputer.Location = new System.Drawing.Point(10, 66);
            this.lblNomeComputer.Name = "lblNomeComputer";
            this.lblNomeComputer.Size = new System.Drawing.Size(89, 16);
            this.lblNomeComputer.TabIndex = 25;
            this.lblNomeComputer.Text = "Nome Computer";
            this.lblNomeComputer.ThemeName = "ThemeBF";
            // 
            // edIdMacchina
            // 
            this.edIdMacchina.Enabled = false;
            this.edIdMacchina.ForeColor = System.Drawing.Color.Transparent;
            this.edIdMacchina.Location = new System.Drawing.Point(123, 36);
            this.edIdMacchina.Name = "edIdMacchina";
            this.edIdMacchina.Size = new System.Drawing.Size(338, 20);
            this.edIdMacchina.TabIndex = 28;
            this.edIdMacchina.TabStop = false;
            this.edIdMacchina.ThemeName = "ThemeBF";
            // 
            // lblIdMacchina
            // 
            this.lblIdMacchina.Location = new System.Drawing.Point(10, 40);
            this.lblIdMacchina.Name = "lblIdMacchina";
            this.lblIdMacchina.Size = new System.Drawing.Size(69, 16);
            this.lblIdMacchina.TabIndex = 27;
            this.lblIdMacchina.Text = "ID macchina";
            this.lblIdMacchina.ThemeName = "ThemeBF";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci,
            this.btnInfoLicenza});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(522, 27);
            this.radMenuMetadato.TabIndex = 29;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Attiva Licenza";
            this.btnElabora.AccessibleName = "Attiva Licenza";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Attiva Licenza";
            this.btnElabora.Text = "Attiva Licenza";
            this.btnElabora.ToolTipText = "Attiva Licenza";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.BtnElabora_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // btnInfoLicenza
            // 
            this.btnInfoLicenza.AccessibleDescription = "INFO LICENZA";
            this.btnInfoLicenza.AccessibleName = "INFO LICENZA";
            this.btnInfoLicenza.Class = "";
            this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
            this.btnInfoLicenza.Name = "btnInfoLicenza";
            this.btnInfoLicenza.Tag = "Info Licenza";
            this.btnInfoLicenza.Text = "Info Licenza";
            this.btnInfoLicenza.ToolTipText = "Info Licenza";
            this.btnInfoLicenza.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnInfoLicenza.Click += new System.EventHandler(this.BtnInfoLicenza_Click);
            // 
            // Frm_Registrazione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(522, 136);
            this.Controls.Add(this.radMenuMetadato);
            this.Controls.Add(this.edIdMacchina);
            this.Controls.Add(this.lblIdMacchina);
            this.Controls.Add(this.edNomeComputer);
            this.Controls.Add(this.lblNomeComputer);
            this.Controls.Add(this.cmdCercaFile);
            this.Controls.Add(this.edFileLicenza);
            this.Controls.Add(this.lblFileLicenza);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "Frm_Registrazione";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "REGISTRAZIONE";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_Registrazione_FormClosing);
            this.Load += new System.EventHandler(this.Frm_Registrazione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.cmdCercaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edFileLicenza)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFileLicenza)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNomeComputer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeComputer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private RadButton cmdCercaFile;
        private RadTextBox edFileLicenza;
        private RadLabel lblFileLicenza;
        private RadTextBox edNomeComputer;
        private RadLabel lblNomeComputer;
        private RadTextBox edIdMacchina;
        private RadLabel lblIdMacchina;
        private RadMenu radMenuMetadato;
        private RadMenuItem btnElabora;
        private RadMenuItem btnEsci;
        private RadMenuItem btnInfoLicenza;
    }
}
