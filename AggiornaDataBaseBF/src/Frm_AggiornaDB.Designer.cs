namespace AggiornaDataBaseBF
{
    partial class Frm_AggiornaDB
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AggiornaDB));
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiornaCategorie = new Telerik.WinControls.UI.RadMenuItem();
            this.btnConvertiNvarchar = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRiversaIndiciLotti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiornaScadenzaCertificati = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiornaPassword = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.chkSimulazione = new Telerik.WinControls.UI.RadCheckBox();
            this.txtPASSWORD = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbTipoDB = new Telerik.WinControls.UI.RadDropDownList();
            this.prBarCategorie = new Telerik.WinControls.UI.RadProgressBar();
            this.prBarFile = new Telerik.WinControls.UI.RadProgressBar();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSimulazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel3.Location = new System.Drawing.Point(12, 96);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(81, 16);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Autenticazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.AutoSize = true;
            this.txtDATABASE.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtDATABASE.Location = new System.Drawing.Point(103, 70);
            this.txtDATABASE.MaxLength = 0;
            this.txtDATABASE.Name = "txtDATABASE";
            this.txtDATABASE.RootElement.ControlBounds = new System.Drawing.Rectangle(103, 70, 100, 20);
            this.txtDATABASE.RootElement.StretchVertically = true;
            this.txtDATABASE.Size = new System.Drawing.Size(386, 20);
            this.txtDATABASE.TabIndex = 3;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtDATABASE.ThemeName = "ThemeBF";
            // 
            // txtServer
            // 
            this.txtServer.AutoSize = true;
            this.txtServer.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtServer.Location = new System.Drawing.Point(103, 44);
            this.txtServer.MaxLength = 0;
            this.txtServer.Name = "txtServer";
            this.txtServer.RootElement.ControlBounds = new System.Drawing.Rectangle(103, 44, 100, 20);
            this.txtServer.RootElement.StretchVertically = true;
            this.txtServer.Size = new System.Drawing.Size(386, 20);
            this.txtServer.TabIndex = 1;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtServer.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel1.Location = new System.Drawing.Point(13, 70);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(55, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Database";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel10.Location = new System.Drawing.Point(13, 44);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(40, 16);
            this.radLabel10.TabIndex = 0;
            this.radLabel10.Text = "Server";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnAggiornaCategorie,
            this.btnConvertiNvarchar,
            this.btnRiversaIndiciLotti,
            this.btnAggiornaScadenzaCertificati,
            this.btnAggiornaPassword,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(502, 27);
            this.radMenu.TabIndex = 53;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Aggiorna Database";
            this.btnSalva.AccessibleName = "Aggiorna Database";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Aggiorna Database";
            this.btnSalva.Text = "Aggiorna Database";
            this.btnSalva.ToolTipText = "Aggiorna il database";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnAggiornaCategorie
            // 
            this.btnAggiornaCategorie.AccessibleDescription = "Aggiorna Categorie";
            this.btnAggiornaCategorie.AccessibleName = "Aggiorna Categorie ";
            this.btnAggiornaCategorie.Class = "";
            this.btnAggiornaCategorie.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAggiornaCategorie.Enabled = false;
            this.btnAggiornaCategorie.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaCategorie.Image")));
            this.btnAggiornaCategorie.Name = "btnAggiornaCategorie";
            this.btnAggiornaCategorie.Tag = "Aggiorna Categorie";
            this.btnAggiornaCategorie.Text = "Aggiorna Categorie";
            this.btnAggiornaCategorie.ToolTipText = "Aggiorna le Categorie e le Tabelle di Base";
            this.btnAggiornaCategorie.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaCategorie.Click += new System.EventHandler(this.btnAggiornaCategorie_Click);
            // 
            // btnConvertiNvarchar
            // 
            this.btnConvertiNvarchar.AccessibleDescription = "ConvertiNvarchar";
            this.btnConvertiNvarchar.AccessibleName = "ConvertiNvarchar";
            this.btnConvertiNvarchar.Class = "";
            this.btnConvertiNvarchar.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnConvertiNvarchar.Enabled = false;
            this.btnConvertiNvarchar.Image = ((System.Drawing.Image)(resources.GetObject("btnConvertiNvarchar.Image")));
            this.btnConvertiNvarchar.Name = "btnConvertiNvarchar";
            this.btnConvertiNvarchar.Tag = "ConvertiNvarchar";
            this.btnConvertiNvarchar.Text = "ConvertiNvarchar";
            this.btnConvertiNvarchar.ToolTipText = "Converti tipi database Varchar in Nvarchar";
            this.btnConvertiNvarchar.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnConvertiNvarchar.Click += new System.EventHandler(this.btnConvertiNvarchar_Click);
            // 
            // btnRiversaIndiciLotti
            // 
            this.btnRiversaIndiciLotti.AccessibleDescription = "Riversa Indici Lotti";
            this.btnRiversaIndiciLotti.AccessibleName = "Riversa Indici Lotti";
            this.btnRiversaIndiciLotti.Class = "";
            this.btnRiversaIndiciLotti.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRiversaIndiciLotti.Enabled = false;
            this.btnRiversaIndiciLotti.Image = ((System.Drawing.Image)(resources.GetObject("btnRiversaIndiciLotti.Image")));
            this.btnRiversaIndiciLotti.Name = "btnRiversaIndiciLotti";
            this.btnRiversaIndiciLotti.Tag = "Riversa Indici Lotti";
            this.btnRiversaIndiciLotti.Text = "Riversa Indici Lotti";
            this.btnRiversaIndiciLotti.ToolTipText = "Riversa Indici Lotti";
            this.btnRiversaIndiciLotti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRiversaIndiciLotti.Click += new System.EventHandler(this.btnRiversaIndiciLotti_Click);
            // 
            // btnAggiornaScadenzaCertificati
            // 
            this.btnAggiornaScadenzaCertificati.AccessibleDescription = "Aggiorna Scadenza Certificati";
            this.btnAggiornaScadenzaCertificati.AccessibleName = "Aggiorna Scadenza Certificati";
            this.btnAggiornaScadenzaCertificati.Class = "";
            this.btnAggiornaScadenzaCertificati.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAggiornaScadenzaCertificati.Enabled = false;
            this.btnAggiornaScadenzaCertificati.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaScadenzaCertificati.Image")));
            this.btnAggiornaScadenzaCertificati.Name = "btnAggiornaScadenzaCertificati";
            this.btnAggiornaScadenzaCertificati.Tag = "Aggiorna Scadenza Certificati";
            this.btnAggiornaScadenzaCertificati.Text = "Aggiorna Scadenza Certificati";
            this.btnAggiornaScadenzaCertificati.ToolTipText = "Aggiorna Scadenza Certificati";
            this.btnAggiornaScadenzaCertificati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaScadenzaCertificati.Click += new System.EventHandler(this.btnAggiornaScadenzaCertificati_Click);
            // 
            // btnAggiornaPassword
            // 
            this.btnAggiornaPassword.AccessibleDescription = "Aggiorna password";
            this.btnAggiornaPassword.AccessibleName = "Aggiorna password";
            this.btnAggiornaPassword.Class = "";
            this.btnAggiornaPassword.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAggiornaPassword.Enabled = false;
            this.btnAggiornaPassword.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaPassword.Image")));
            this.btnAggiornaPassword.Name = "btnAggiornaPassword";
            this.btnAggiornaPassword.Tag = "Aggiorna password";
            this.btnAggiornaPassword.Text = "Cripta password";
            this.btnAggiornaPassword.ToolTipText = "Aggiorna password";
            this.btnAggiornaPassword.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaPassword.Click += new System.EventHandler(this.btnAggiornaPassword_Click);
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
            // chkSimulazione
            // 
            this.chkSimulazione.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkSimulazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkSimulazione.Location = new System.Drawing.Point(103, 177);
            this.chkSimulazione.Name = "chkSimulazione";
            this.chkSimulazione.RootElement.ControlBounds = new System.Drawing.Rectangle(103, 177, 100, 18);
            this.chkSimulazione.RootElement.StretchHorizontally = true;
            this.chkSimulazione.RootElement.StretchVertically = true;
            this.chkSimulazione.Size = new System.Drawing.Size(192, 18);
            this.chkSimulazione.TabIndex = 10;
            this.chkSimulazione.Text = "&Simula aggiornamento database";
            this.chkSimulazione.ThemeName = "ThemeBF";
            this.chkSimulazione.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkSimulazione_ToggleStateChanged);
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.AutoSize = true;
            this.txtPASSWORD.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtPASSWORD.Location = new System.Drawing.Point(103, 144);
            this.txtPASSWORD.MaxLength = 0;
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(103, 144, 100, 20);
            this.txtPASSWORD.RootElement.StretchVertically = true;
            this.txtPASSWORD.Size = new System.Drawing.Size(192, 27);
            this.txtPASSWORD.TabIndex = 9;
            this.txtPASSWORD.TabStop = false;
            this.txtPASSWORD.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtPASSWORD.ThemeName = "ThemeBF";
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblPASSWORD.Location = new System.Drawing.Point(13, 146);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(56, 16);
            this.lblPASSWORD.TabIndex = 8;
            this.lblPASSWORD.Text = "Password";
            this.lblPASSWORD.ThemeName = "ThemeBF";
            // 
            // txtUTENTE
            // 
            this.txtUTENTE.AutoSize = true;
            this.txtUTENTE.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtUTENTE.Location = new System.Drawing.Point(103, 118);
            this.txtUTENTE.MaxLength = 0;
            this.txtUTENTE.Name = "txtUTENTE";
            this.txtUTENTE.RootElement.ControlBounds = new System.Drawing.Rectangle(103, 118, 100, 20);
            this.txtUTENTE.RootElement.StretchVertically = true;
            this.txtUTENTE.Size = new System.Drawing.Size(192, 20);
            this.txtUTENTE.TabIndex = 7;
            this.txtUTENTE.TabStop = false;
            this.txtUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtUTENTE.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel2.Location = new System.Drawing.Point(13, 122);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(40, 16);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Utente";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbTipoDB.DropDownAnimationEnabled = true;
            this.cmbTipoDB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbTipoDB.Location = new System.Drawing.Point(103, 96);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.RootElement.ControlBounds = new System.Drawing.Rectangle(103, 96, 106, 20);
            this.cmbTipoDB.RootElement.StretchVertically = true;
            this.cmbTipoDB.ShowImageInEditorArea = true;
            this.cmbTipoDB.Size = new System.Drawing.Size(192, 16);
            this.cmbTipoDB.TabIndex = 5;
            this.cmbTipoDB.ThemeName = "ThemeBF";
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDB_SelectedIndexChanged);
            // 
            // prBarCategorie
            // 
            this.prBarCategorie.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.prBarCategorie.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarCategorie.Dash = true;
            this.prBarCategorie.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.prBarCategorie.ImageIndex = -1;
            this.prBarCategorie.ImageKey = "";
            this.prBarCategorie.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarCategorie.Location = new System.Drawing.Point(12, 201);
            this.prBarCategorie.Name = "prBarCategorie";
            this.prBarCategorie.SeparatorColor1 = System.Drawing.Color.White;
            this.prBarCategorie.SeparatorColor2 = System.Drawing.Color.White;
            this.prBarCategorie.SeparatorColor3 = System.Drawing.Color.White;
            this.prBarCategorie.SeparatorColor4 = System.Drawing.Color.White;
            this.prBarCategorie.SeparatorWidth = 0;
            this.prBarCategorie.ShowProgressIndicators = true;
            this.prBarCategorie.Size = new System.Drawing.Size(477, 23);
            this.prBarCategorie.Step = 1;
            this.prBarCategorie.StepWidth = 13;
            this.prBarCategorie.SweepAngle = 120;
            this.prBarCategorie.TabIndex = 55;
            this.prBarCategorie.Text = "0";
            // 
            // prBarFile
            // 
            this.prBarFile.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.prBarFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.prBarFile.ImageIndex = -1;
            this.prBarFile.ImageKey = "";
            this.prBarFile.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarFile.ImageScalingSize = new System.Drawing.Size(0, 0);
            this.prBarFile.Location = new System.Drawing.Point(12, 230);
            this.prBarFile.Name = "prBarFile";
            this.prBarFile.SeparatorColor1 = System.Drawing.Color.White;
            this.prBarFile.SeparatorColor2 = System.Drawing.Color.White;
            this.prBarFile.SeparatorColor3 = System.Drawing.Color.White;
            this.prBarFile.SeparatorColor4 = System.Drawing.Color.White;
            this.prBarFile.SeparatorWidth = 0;
            this.prBarFile.ShowProgressIndicators = true;
            this.prBarFile.Size = new System.Drawing.Size(477, 23);
            this.prBarFile.Step = 1;
            this.prBarFile.StepWidth = 13;
            this.prBarFile.SweepAngle = 120;
            this.prBarFile.TabIndex = 55;
            this.prBarFile.Text = "0";
            // 
            // Frm_AggiornaDB
            // 
            this.ClientSize = new System.Drawing.Size(502, 283);
            this.Controls.Add(this.prBarFile);
            this.Controls.Add(this.prBarCategorie);
            this.Controls.Add(this.cmbTipoDB);
            this.Controls.Add(this.txtPASSWORD);
            this.Controls.Add(this.lblPASSWORD);
            this.Controls.Add(this.txtUTENTE);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.chkSimulazione);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.txtDATABASE);
            this.Controls.Add(this.txtServer);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.radLabel10);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "Frm_AggiornaDB";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "AGGIORNAMENTO DATABASE";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_AggiornaDB_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_AggiornaDB_FormClosed);
            this.Load += new System.EventHandler(this.Frm_AggiornaDB_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSimulazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadMaskedEditBox txtDATABASE;
        private Telerik.WinControls.UI.RadMaskedEditBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaCategorie;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem btnConvertiNvarchar;
        private Telerik.WinControls.UI.RadCheckBox chkSimulazione;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPASSWORD;
        private Telerik.WinControls.UI.RadLabel lblPASSWORD;
        private Telerik.WinControls.UI.RadMaskedEditBox txtUTENTE;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbTipoDB;
        private Telerik.WinControls.UI.RadMenuItem btnRiversaIndiciLotti;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaScadenzaCertificati;
        private Telerik.WinControls.UI.RadProgressBar prBarCategorie;
        private Telerik.WinControls.UI.RadProgressBar prBarFile;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaPassword;
    }
}
