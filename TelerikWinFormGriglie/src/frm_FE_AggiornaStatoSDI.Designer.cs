namespace TelerikWinFormGriglie
{
    partial class frm_FE_AggiornaStatoSDI
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_AggiornaStatoSDI));
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.AbilitaFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.DisabilitaFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.dropStatoSDI = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.btnAggiornaStato = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dropStatoSDI)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "radMenuItem1";
            this.radMenuItem1.AccessibleName = "radMenuItem1";
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "radMenuItem2";
            this.radMenuItem2.AccessibleName = "radMenuItem2";
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // AbilitaFiltri
            // 
            this.AbilitaFiltri.AccessibleDescription = "AbilitaFiltri";
            this.AbilitaFiltri.AccessibleName = "AbilitaFiltri";
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            this.AbilitaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // DisabilitaFiltri
            // 
            this.DisabilitaFiltri.AccessibleDescription = "DisabilitaFiltri";
            this.DisabilitaFiltri.AccessibleName = "DisabilitaFiltri";
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            this.DisabilitaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.dropStatoSDI);
            this.radPanel.Controls.Add(this.radLabel1);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(436, 118);
            this.radPanel.TabIndex = 1;
            // 
            // dropStatoSDI
            // 
            this.dropStatoSDI.DropDownAnimationEnabled = true;
            this.dropStatoSDI.Location = new System.Drawing.Point(180, 14);
            this.dropStatoSDI.Name = "dropStatoSDI";
            this.dropStatoSDI.ShowImageInEditorArea = true;
            this.dropStatoSDI.Size = new System.Drawing.Size(230, 16);
            this.dropStatoSDI.TabIndex = 1;
            this.dropStatoSDI.Text = "Stato SDI";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 14);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(162, 16);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Seleziona lo Stato da applicare";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // btnAggiornaStato
            // 
            this.btnAggiornaStato.AccessibleDescription = "Aggiorna stato";
            this.btnAggiornaStato.AccessibleName = "Aggiorna stato";
            this.btnAggiornaStato.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAggiornaStato.Image = global::TelerikWinFormGriglie.Properties.Resources.AllineaDatiGestionale_rollOver_;
            this.btnAggiornaStato.Name = "btnAggiornaStato";
            this.btnAggiornaStato.Tag = "Aggiorna Stato";
            this.btnAggiornaStato.Text = "Aggiorna Stato";
            this.btnAggiornaStato.ToolTipText = "Aggiorna Stato";
            this.btnAggiornaStato.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaStato.Click += new System.EventHandler(this.btnAggiornaStato_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "Esci";
            this.btnEsci.AccessibleName = "Esci";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAggiornaStato,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(436, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // frm_FE_AggiornaStatoSDI
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(436, 145);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frm_FE_AggiornaStatoSDI";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "AGGIORNA STATO FATTURA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_AggiornaStatoSDI_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_AggiornaStatoSDI_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dropStatoSDI)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenuItem btnAggiornaStato;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem AbilitaFiltri;
        private Telerik.WinControls.UI.RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList dropStatoSDI;
    }
}
