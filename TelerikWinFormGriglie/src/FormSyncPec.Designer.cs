namespace TelerikWinFormGriglie
{
    partial class FormSyncPec
    {
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadMenuItem BtnEsci;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadMenuItem BtnElabora;
        private Telerik.WinControls.UI.RadMenuItem BtnTestConnessioneImap;
        private Telerik.WinControls.UI.RadRadioButton opSpostaEmail;
        private Telerik.WinControls.UI.RadRadioButton opEliminaEmail;
        private Telerik.WinControls.UI.RadStatusStrip StatusStrip;
        private Telerik.WinControls.UI.RadLabelElement LblStatusStripMessage;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadRadioButton OpPecFatturePassive;
        private Telerik.WinControls.UI.RadRadioButton OpPecFattureAttive;
        private Telerik.WinControls.UI.RadLabel LblNomeCartellaImap;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem BtnPregressoFePassive;
        private Telerik.WinControls.UI.RadButton BtnAnnulla;

        /// <summary>
        /// Rilascia le risorse utilizzate
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormSyncPec));
            this.BtnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.LblNomeCartellaImap = new Telerik.WinControls.UI.RadLabel();
            this.opSpostaEmail = new Telerik.WinControls.UI.RadRadioButton();
            this.opEliminaEmail = new Telerik.WinControls.UI.RadRadioButton();
            this.BtnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.BtnTestConnessioneImap = new Telerik.WinControls.UI.RadMenuItem();
            this.StatusStrip = new Telerik.WinControls.UI.RadStatusStrip();
            this.LblStatusStripMessage = new Telerik.WinControls.UI.RadLabelElement();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.OpPecFatturePassive = new Telerik.WinControls.UI.RadRadioButton();
            this.OpPecFattureAttive = new Telerik.WinControls.UI.RadRadioButton();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.BtnPregressoFePassive = new Telerik.WinControls.UI.RadMenuItem();
            this.BtnAnnulla = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LblNomeCartellaImap)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opSpostaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opEliminaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.StatusStrip)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFatturePassive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFattureAttive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // BtnEsci
            // 
            this.BtnEsci.AccessibleDescription = "Esci e riduci nella barra";
            this.BtnEsci.AccessibleName = "Esci e riduci nella barra";
            this.BtnEsci.Class = "";
            this.BtnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.BtnEsci.Image = ((System.Drawing.Image)(resources.GetObject("BtnEsci.Image")));
            this.BtnEsci.Name = "BtnEsci";
            this.BtnEsci.Tag = "Esci";
            this.BtnEsci.Text = "Esci";
            this.BtnEsci.ToolTipText = "Esci";
            this.BtnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.LblNomeCartellaImap);
            this.radGroupBox1.Controls.Add(this.opSpostaEmail);
            this.radGroupBox1.Controls.Add(this.opEliminaEmail);
            this.radGroupBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Operazioni su notifiche";
            this.radGroupBox1.Location = new System.Drawing.Point(251, 46);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(329, 103);
            this.radGroupBox1.TabIndex = 3;
            this.radGroupBox1.Text = "Operazioni su notifiche";
            // 
            // LblNomeCartellaImap
            // 
            this.LblNomeCartellaImap.AutoSize = false;
            this.LblNomeCartellaImap.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.LblNomeCartellaImap.Location = new System.Drawing.Point(180, 56);
            this.LblNomeCartellaImap.Name = "LblNomeCartellaImap";
            this.LblNomeCartellaImap.Size = new System.Drawing.Size(135, 16);
            this.LblNomeCartellaImap.TabIndex = 6;
            this.LblNomeCartellaImap.Text = DACONFIGURARE;
            // 
            // opSpostaEmail
            // 
            this.opSpostaEmail.AutoSize = true;
            this.opSpostaEmail.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.opSpostaEmail.Location = new System.Drawing.Point(19, 56);
            this.opSpostaEmail.Name = "opSpostaEmail";
            this.opSpostaEmail.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 56, 110, 18);
            this.opSpostaEmail.Size = new System.Drawing.Size(155, 16);
            this.opSpostaEmail.TabIndex = 5;
            this.opSpostaEmail.Text = "Sposta notifiche in cartella:";
            // 
            // opEliminaEmail
            // 
            this.opEliminaEmail.AutoSize = true;
            this.opEliminaEmail.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.opEliminaEmail.Location = new System.Drawing.Point(19, 30);
            this.opEliminaEmail.Name = "opEliminaEmail";
            this.opEliminaEmail.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 30, 110, 18);
            this.opEliminaEmail.Size = new System.Drawing.Size(250, 16);
            this.opEliminaEmail.TabIndex = 4;
            this.opEliminaEmail.Text = "Elimina notifiche da server (sposta in Cestino)";
            // 
            // BtnElabora
            // 
            this.BtnElabora.AccessibleDescription = "Sincronizza Pec";
            this.BtnElabora.AccessibleName = "Sincronizza Pec";
            this.BtnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.BtnElabora.Image = ((System.Drawing.Image)(resources.GetObject("BtnElabora.Image")));
            this.BtnElabora.Name = "BtnElabora";
            this.BtnElabora.PopupDirection = Telerik.WinControls.UI.RadDirection.Right;
            this.BtnElabora.Text = "";
            this.BtnElabora.ToolTipText = "Avvia sincronizzazione delle Notifiche";
            this.BtnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // BtnTestConnessioneImap
            // 
            this.BtnTestConnessioneImap.AccessibleDescription = "Test connessione Imap";
            this.BtnTestConnessioneImap.AccessibleName = "Test connessione Imap";
            this.BtnTestConnessioneImap.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.BtnTestConnessioneImap.Image = ((System.Drawing.Image)(resources.GetObject("BtnTestConnessioneImap.Image")));
            this.BtnTestConnessioneImap.Name = "BtnTestConnessioneImap";
            this.BtnTestConnessioneImap.Text = "";
            this.BtnTestConnessioneImap.ToolTipText = "Verifica connessione a server Imap";
            this.BtnTestConnessioneImap.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // StatusStrip
            // 
            this.StatusStrip.AutoSize = true;
            this.StatusStrip.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.LblStatusStripMessage});
            this.StatusStrip.LayoutStyle = Telerik.WinControls.UI.RadStatusBarLayoutStyle.Stack;
            this.StatusStrip.Location = new System.Drawing.Point(0, 239);
            this.StatusStrip.Name = "StatusStrip";
            this.StatusStrip.Size = new System.Drawing.Size(590, 26);
            this.StatusStrip.TabIndex = 57;
            this.StatusStrip.Text = "radStatusStrip1";
            // 
            // LblStatusStripMessage
            // 
            this.LblStatusStripMessage.AccessibleDescription = "Stato: nessuno";
            this.LblStatusStripMessage.AccessibleName = "Stato: nessuno";
            this.LblStatusStripMessage.AutoSize = true;
            this.LblStatusStripMessage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.LblStatusStripMessage.Name = "LblStatusStripMessage";
            this.StatusStrip.SetSpring(this.LblStatusStripMessage, false);
            this.LblStatusStripMessage.Text = "Stato: nessuno";
            this.LblStatusStripMessage.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.LblStatusStripMessage.TextWrap = true;
            this.LblStatusStripMessage.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.OpPecFatturePassive);
            this.radGroupBox2.Controls.Add(this.OpPecFattureAttive);
            this.radGroupBox2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Tipo elaborazione";
            this.radGroupBox2.Location = new System.Drawing.Point(12, 46);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(233, 103);
            this.radGroupBox2.TabIndex = 0;
            this.radGroupBox2.Text = "Tipo elaborazione";
            // 
            // OpPecFatturePassive
            // 
            this.OpPecFatturePassive.AutoSize = true;
            this.OpPecFatturePassive.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.OpPecFatturePassive.Location = new System.Drawing.Point(19, 56);
            this.OpPecFatturePassive.Name = "OpPecFatturePassive";
            this.OpPecFatturePassive.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 56, 110, 18);
            this.OpPecFatturePassive.Size = new System.Drawing.Size(146, 16);
            this.OpPecFatturePassive.TabIndex = 2;
            this.OpPecFatturePassive.Text = "Notifiche Fatture Passive";
            // 
            // OpPecFattureAttive
            // 
            this.OpPecFattureAttive.AutoSize = true;
            this.OpPecFattureAttive.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.OpPecFattureAttive.Location = new System.Drawing.Point(19, 30);
            this.OpPecFattureAttive.Name = "OpPecFattureAttive";
            this.OpPecFattureAttive.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 30, 110, 18);
            this.OpPecFattureAttive.Size = new System.Drawing.Size(135, 16);
            this.OpPecFattureAttive.TabIndex = 1;
            this.OpPecFattureAttive.Text = "Notifiche Fatture Attive";
            // 
            // radMenu
            // 
            this.radMenu.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radMenu.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.BtnTestConnessioneImap,
            this.BtnElabora,
            this.BtnPregressoFePassive,
            this.BtnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(590, 27);
            this.radMenu.TabIndex = 54;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // BtnPregressoFePassive
            // 
            this.BtnPregressoFePassive.AccessibleDescription = "Elabora pregresso FE Passive";
            this.BtnPregressoFePassive.AccessibleName = "Elabora pregresso FE Passive";
            this.BtnPregressoFePassive.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.BtnPregressoFePassive.Image = ((System.Drawing.Image)(resources.GetObject("BtnPregressoFePassive.Image")));
            this.BtnPregressoFePassive.Name = "BtnPregressoFePassive";
            this.BtnPregressoFePassive.Text = "";
            this.BtnPregressoFePassive.ToolTipText = "Importazione e archiviazione (una tantum) delle Fatture Elettroniche Passive";
            this.BtnPregressoFePassive.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // BtnAnnulla
            // 
            this.BtnAnnulla.Location = new System.Drawing.Point(467, 199);
            this.BtnAnnulla.Name = "BtnAnnulla";
            this.BtnAnnulla.Size = new System.Drawing.Size(111, 24);
            this.BtnAnnulla.TabIndex = 7;
            this.BtnAnnulla.Text = "&Cancel";
            // 
            // FormSyncPec
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(590, 265);
            this.Controls.Add(this.BtnAnnulla);
            this.Controls.Add(this.radGroupBox2);
            this.Controls.Add(this.StatusStrip);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.radGroupBox1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FormSyncPec";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SINCRONIZZA NOTIFICHE";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LblNomeCartellaImap)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opSpostaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opEliminaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.StatusStrip)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFatturePassive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFattureAttive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
