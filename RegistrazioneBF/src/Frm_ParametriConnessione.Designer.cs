namespace RegistrazioneBF
{
    partial class Frm_ParametriConnessione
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

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriConnessione));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.pnlParametri = new Telerik.WinControls.UI.RadPanel();
            this.cmbTipoDB = new Telerik.WinControls.UI.RadDropDownList();
            this.txtPASSWORD = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).BeginInit();
            this.pnlParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.radMenuItem1,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(505, 27);
            this.radMenu.TabIndex = 27;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA ";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "RIPRISTINA";
            this.btnRipristina.AccessibleName = "RIPRISTINA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "radTest";
            this.radMenuItem1.AccessibleName = "radTest";
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Tag = "Test Connessione";
            this.radMenuItem1.Text = "Test Connessione";
            this.radMenuItem1.ToolTipText = "Test Connessione";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem1.Click += new System.EventHandler(this.radMenuItem1_Click);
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
            // pnlParametri
            // 
            this.pnlParametri.Controls.Add(this.cmbTipoDB);
            this.pnlParametri.Controls.Add(this.txtPASSWORD);
            this.pnlParametri.Controls.Add(this.radLabel3);
            this.pnlParametri.Controls.Add(this.lblPASSWORD);
            this.pnlParametri.Controls.Add(this.txtUTENTE);
            this.pnlParametri.Controls.Add(this.radLabel2);
            this.pnlParametri.Controls.Add(this.txtDATABASE);
            this.pnlParametri.Controls.Add(this.txtServer);
            this.pnlParametri.Controls.Add(this.radLabel1);
            this.pnlParametri.Controls.Add(this.radLabel10);
            this.pnlParametri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlParametri.Location = new System.Drawing.Point(0, 0);
            this.pnlParametri.Name = "pnlParametri";
            this.pnlParametri.Size = new System.Drawing.Size(505, 217);
            this.pnlParametri.TabIndex = 26;
            this.pnlParametri.ThemeName = "ThemeBF";
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.DropDownAnimationEnabled = true;
            this.cmbTipoDB.Location = new System.Drawing.Point(102, 94);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.ShowImageInEditorArea = true;
            this.cmbTipoDB.Size = new System.Drawing.Size(193, 16);
            this.cmbTipoDB.TabIndex = 29;
            this.cmbTipoDB.ThemeName = "ThemeBF";
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDB_SelectedIndexChanged);
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.BackColor = System.Drawing.Color.White;
            this.txtPASSWORD.ForeColor = System.Drawing.Color.Black;
            this.txtPASSWORD.Location = new System.Drawing.Point(102, 142);
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 142, 100, 20);
            this.txtPASSWORD.RootElement.StretchVertically = true;
            this.txtPASSWORD.Size = new System.Drawing.Size(193, 24);
            this.txtPASSWORD.TabIndex = 31;
            this.txtPASSWORD.TabStop = false;
            this.txtPASSWORD.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 94);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(81, 16);
            this.radLabel3.TabIndex = 34;
            this.radLabel3.Text = "Autenticazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.Location = new System.Drawing.Point(12, 148);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(56, 16);
            this.lblPASSWORD.TabIndex = 32;
            this.lblPASSWORD.Text = "Password";
            this.lblPASSWORD.ThemeName = "ThemeBF";
            // 
            // txtUTENTE
            // 
            this.txtUTENTE.AutoSize = true;
            this.txtUTENTE.Location = new System.Drawing.Point(102, 118);
            this.txtUTENTE.MaxLength = 0;
            this.txtUTENTE.Name = "txtUTENTE";
            this.txtUTENTE.Size = new System.Drawing.Size(193, 18);
            this.txtUTENTE.TabIndex = 30;
            this.txtUTENTE.TabStop = false;
            this.txtUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtUTENTE.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 120);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(40, 16);
            this.radLabel2.TabIndex = 30;
            this.radLabel2.Text = "Utente";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.AutoSize = true;
            this.txtDATABASE.Location = new System.Drawing.Point(102, 66);
            this.txtDATABASE.MaxLength = 0;
            this.txtDATABASE.Name = "txtDATABASE";
            this.txtDATABASE.Size = new System.Drawing.Size(391, 18);
            this.txtDATABASE.TabIndex = 28;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtDATABASE.ThemeName = "ThemeBF";
            // 
            // txtServer
            // 
            this.txtServer.AutoSize = true;
            this.txtServer.Location = new System.Drawing.Point(102, 42);
            this.txtServer.MaxLength = 0;
            this.txtServer.Name = "txtServer";
            this.txtServer.Size = new System.Drawing.Size(391, 18);
            this.txtServer.TabIndex = 27;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtServer.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 68);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(55, 16);
            this.radLabel1.TabIndex = 28;
            this.radLabel1.Text = "Database";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(12, 42);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(40, 16);
            this.radLabel10.TabIndex = 9;
            this.radLabel10.Text = "Server";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // Frm_ParametriConnessione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(505, 217);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.pnlParametri);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "Frm_ParametriConnessione";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "PARAMETRI CONNESSIONE";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.Frm_ParametiConnessione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).EndInit();
            this.pnlParametri.ResumeLayout(false);
            this.pnlParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel pnlParametri;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel lblPASSWORD;
        private Telerik.WinControls.UI.RadMaskedEditBox txtUTENTE;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMaskedEditBox txtDATABASE;
        private Telerik.WinControls.UI.RadMaskedEditBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadTextBox txtPASSWORD;
        private Telerik.WinControls.UI.RadDropDownList cmbTipoDB;
    }
}
