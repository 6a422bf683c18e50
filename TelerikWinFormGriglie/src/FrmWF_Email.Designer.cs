namespace TelerikWinFormGriglie
{
    partial class FrmWF_Email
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_Email));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAnnulla = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.ddlTipolgiaEmail = new Telerik.WinControls.UI.RadDropDownList();
            this.clsWFEmailCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            this.ddlElencoCampi = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtTestEmail = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtOggetto = new Telerik.WinControls.UI.RadTextBox();
            this.txtNuovo = new Telerik.WinControls.UI.RadTextBox();
            this.btnCategorie = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipolgiaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFEmailCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlElencoCampi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNuovo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovo,
            this.btnAnnulla,
            this.btnElimina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(543, 27);
            this.radMenu.TabIndex = 7;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovo
            // 
            this.btnNuovo.AccessibleDescription = "Nuovo";
            this.btnNuovo.AccessibleName = "Nuovo";
            this.btnNuovo.Class = "";
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovo.Image = global::TelerikWinFormGriglie.Properties.Resources.NuovaRiga_rollOver_;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Tag = "Salva ed esci";
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.ToolTipText = "Nuovo";
            this.btnNuovo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnAnnulla.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnAnnulla.Class = "";
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Ripristina";
            this.btnAnnulla.ToolTipText = "Ripristina";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "Elimina";
            this.btnElimina.AccessibleName = "Elimina";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // ddlTipolgiaEmail
            // 
            this.ddlTipolgiaEmail.AutoCompleteDisplayMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.AutoCompleteValueMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.DataSource = this.clsWFEmailCollectionBindingSource;
            this.ddlTipolgiaEmail.DisplayMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.DropDownAnimationEnabled = true;
            this.ddlTipolgiaEmail.Location = new System.Drawing.Point(113, 46);
            this.ddlTipolgiaEmail.Name = "ddlTipolgiaEmail";
            this.ddlTipolgiaEmail.ShowImageInEditorArea = true;
            this.ddlTipolgiaEmail.Size = new System.Drawing.Size(355, 16);
            this.ddlTipolgiaEmail.TabIndex = 30;
            this.ddlTipolgiaEmail.ThemeName = "ThemeBF";
            this.ddlTipolgiaEmail.ValueMember = "wfe_CodiceEmail";
            this.ddlTipolgiaEmail.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTipolgiaEmail_SelectedIndexChanged);
            // 
            // lblCodice
            // 
            this.lblCodice.BackColor = System.Drawing.Color.Transparent;
            this.lblCodice.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.lblCodice.Location = new System.Drawing.Point(12, 46);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(41, 16);
            this.lblCodice.TabIndex = 29;
            this.lblCodice.Text = "Codice";
            this.lblCodice.ThemeName = "ThemeBF";
            // 
            // ddlElencoCampi
            // 
            this.ddlElencoCampi.DropDownAnimationEnabled = true;
            this.ddlElencoCampi.Location = new System.Drawing.Point(113, 68);
            this.ddlElencoCampi.Name = "ddlElencoCampi";
            this.ddlElencoCampi.ShowImageInEditorArea = true;
            this.ddlElencoCampi.Size = new System.Drawing.Size(355, 16);
            this.ddlElencoCampi.TabIndex = 32;
            this.ddlElencoCampi.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel1.Location = new System.Drawing.Point(12, 68);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(91, 16);
            this.radLabel1.TabIndex = 31;
            this.radLabel1.Text = "Campi utilizzabili";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel2.Location = new System.Drawing.Point(12, 90);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(46, 16);
            this.radLabel2.TabIndex = 34;
            this.radLabel2.Text = "Oggetto";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtTestEmail
            // 
            this.txtTestEmail.Location = new System.Drawing.Point(114, 116);
            this.txtTestEmail.MaxLength = 10000;
            this.txtTestEmail.Multiline = true;
            this.txtTestEmail.Name = "txtTestEmail";
            this.txtTestEmail.RootElement.StretchVertically = true;
            this.txtTestEmail.Size = new System.Drawing.Size(356, 75);
            this.txtTestEmail.TabIndex = 36;
            this.txtTestEmail.TabStop = false;
            this.txtTestEmail.ThemeName = "ThemeBF";
            this.txtTestEmail.Leave += new System.EventHandler(this.txtTestEmail_Leave);
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel3.Location = new System.Drawing.Point(12, 116);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(62, 16);
            this.radLabel3.TabIndex = 33;
            this.radLabel3.Text = "Test e-mail";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // txtOggetto
            // 
            this.txtOggetto.Location = new System.Drawing.Point(114, 90);
            this.txtOggetto.MaxLength = 255;
            this.txtOggetto.Name = "txtOggetto";
            this.txtOggetto.Size = new System.Drawing.Size(356, 20);
            this.txtOggetto.TabIndex = 35;
            this.txtOggetto.TabStop = false;
            this.txtOggetto.ThemeName = "ThemeBF";
            this.txtOggetto.Leave += new System.EventHandler(this.txtOggetto_Leave);
            // 
            // txtNuovo
            // 
            this.txtNuovo.Location = new System.Drawing.Point(114, 42);
            this.txtNuovo.MaxLength = 10;
            this.txtNuovo.Name = "txtNuovo";
            this.txtNuovo.Size = new System.Drawing.Size(356, 20);
            this.txtNuovo.TabIndex = 37;
            this.txtNuovo.TabStop = false;
            this.txtNuovo.ThemeName = "ThemeBF";
            this.txtNuovo.Visible = false;
            // 
            // btnCategorie
            // 
            this.btnCategorie.Location = new System.Drawing.Point(474, 68);
            this.btnCategorie.Name = "btnCategorie";
            this.btnCategorie.Size = new System.Drawing.Size(20, 20);
            this.btnCategorie.TabIndex = 38;
            this.btnCategorie.Tag = "Base";
            this.btnCategorie.Text = "+";
            this.btnCategorie.Click += new System.EventHandler(this.btnCategorie_Click);
            // 
            // FrmWF_Email
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(543, 270);
            this.Controls.Add(this.btnCategorie);
            this.Controls.Add(this.txtNuovo);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.txtTestEmail);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.txtOggetto);
            this.Controls.Add(this.ddlElencoCampi);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.ddlTipolgiaEmail);
            this.Controls.Add(this.lblCodice);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FrmWF_Email";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Tipologia E-mail";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_Email_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_Email_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipolgiaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFEmailCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlElencoCampi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNuovo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnNuovo;
        private Telerik.WinControls.UI.RadMenuItem btnAnnulla;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList ddlTipolgiaEmail;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Telerik.WinControls.UI.RadDropDownList ddlElencoCampi;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtTestEmail;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtOggetto;
        private Telerik.WinControls.UI.RadTextBox txtNuovo;
        private System.Windows.Forms.BindingSource clsWFEmailCollectionBindingSource;
        private Telerik.WinControls.UI.RadButton btnCategorie;
    }
}
