namespace TelerikWinFormGriglie
{
    partial class frm_FE_CambioDittaImpInf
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_CambioDittaImpInf));
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.ddlDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(667, 27);
            this.radMenuMetadato.TabIndex = 39;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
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
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // ddlDitta
            // 
            this.ddlDitta.DropDownAnimationEnabled = true;
            this.ddlDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDitta.Location = new System.Drawing.Point(154, 48);
            this.ddlDitta.Name = "ddlDitta";
            this.ddlDitta.ShowImageInEditorArea = true;
            this.ddlDitta.Size = new System.Drawing.Size(438, 16);
            this.ddlDitta.TabIndex = 41;
            this.ddlDitta.ThemeName = "ThemeBF";
            // 
            // lblCodice
            // 
            this.lblCodice.BackColor = System.Drawing.Color.Transparent;
            this.lblCodice.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.lblCodice.Location = new System.Drawing.Point(12, 48);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(136, 16);
            this.lblCodice.TabIndex = 40;
            this.lblCodice.Text = "Ditta Impronta informatica";
            this.lblCodice.ThemeName = "ThemeBF";
            // 
            // frm_FE_CambioDittaImpInf
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(667, 147);
            this.Controls.Add(this.ddlDitta);
            this.Controls.Add(this.lblCodice);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frm_FE_CambioDittaImpInf";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "CAMBIO DITTA IMPRONTA INFORMATICA";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_FE_CambioDittaImpInf_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList ddlDitta;
        private Telerik.WinControls.UI.RadLabel lblCodice;
    }
}
