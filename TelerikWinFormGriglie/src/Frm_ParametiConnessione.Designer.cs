namespace TelerikWinFormGriglie
{
    partial class Frm_ParametiConnessione
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametiConnessione));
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
            this.radMenu.Size = new System.Drawing.Size(514, 27);
            this.radMenu.TabIndex = 27;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA ";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.pnlParametri.Location = new System.Drawing.Point(0, 27);
            this.pnlParametri.Name = "pnlParametri";
            this.pnlParametri.Size = new System.Drawing.Size(514, 190);
            this.pnlParametri.TabIndex = 26;
            this.pnlParametri.ThemeName = "ThemeBF";
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.DropDownAnimationEnabled = true;
            this.cmbTipoDB.Location = new System.Drawing.Point(99, 63);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.ShowImageInEditorArea = true;
            this.cmbTipoDB.Size = new System.Drawing.Size(202, 16);
            this.cmbTipoDB.TabIndex = 5;
            this.cmbTipoDB.ThemeName = "ThemeBF";
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDB_SelectedIndexChanged);
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.BackColor = System.Drawing.Color.White;
            this.txtPASSWORD.ForeColor = System.Drawing.Color.Black;
            this.txtPASSWORD.Location = new System.Drawing.Point(99, 111);
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(138, 162, 100, 20);
            this.txtPASSWORD.RootElement.StretchVertically = true;
            this.txtPASSWORD.Size = new System.Drawing.Size(202, 25);
            this.txtPASSWORD.TabIndex = 9;
            this.txtPASSWORD.TabStop = false;
            this.txtPASSWORD.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 63);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(81, 16);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Autenticazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.Location = new System.Drawing.Point(12, 117);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(56, 16);
            this.lblPASSWORD.TabIndex = 8;
            this.lblPASSWORD.Text = "Password";
            this.lblPASSWORD.ThemeName = "ThemeBF";
            // 
            // txtUTENTE
            // 
            this.txtUTENTE.AutoSize = true;
            this.txtUTENTE.Location = new System.Drawing.Point(99, 87);
            this.txtUTENTE.MaxLength = 0;
            this.txtUTENTE.Name = "txtUTENTE";
            this.txtUTENTE.Size = new System.Drawing.Size(202, 18);
            this.txtUTENTE.TabIndex = 7;
            this.txtUTENTE.TabStop = false;
            this.txtUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtUTENTE.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 89);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(40, 16);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Utente";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.AutoSize = true;
            this.txtDATABASE.Location = new System.Drawing.Point(99, 37);
            this.txtDATABASE.MaxLength = 0;
            this.txtDATABASE.Name = "txtDATABASE";
            this.txtDATABASE.Size = new System.Drawing.Size(403, 18);
            this.txtDATABASE.TabIndex = 3;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtDATABASE.ThemeName = "ThemeBF";
            // 
            // txtServer
            // 
            this.txtServer.AutoSize = true;
            this.txtServer.Location = new System.Drawing.Point(99, 13);
            this.txtServer.MaxLength = 0;
            this.txtServer.Name = "txtServer";
            this.txtServer.Size = new System.Drawing.Size(403, 18);
            this.txtServer.TabIndex = 1;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtServer.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 37);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(55, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Database";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(12, 13);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(40, 16);
            this.radLabel10.TabIndex = 0;
            this.radLabel10.Text = "Server";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // Frm_ParametiConnessione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(514, 217);
            this.Controls.Add(this.pnlParametri);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "Frm_ParametiConnessione";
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

        #endregion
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
