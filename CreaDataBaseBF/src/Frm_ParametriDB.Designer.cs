namespace CreaDataBaseBF
{
    partial class Frm_ParametriDB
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriDB));
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtPASSWORD = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.cmbTipoDB = new Telerik.WinControls.UI.RadDropDownList();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.BtnCartelleLocali = new Telerik.WinControls.UI.RadButton();
            this.TxtCartelleLocali = new Telerik.WinControls.UI.RadTextBox();
            this.BtnCartellaAggiornamenti = new Telerik.WinControls.UI.RadButton();
            this.TxtCartellaAggiornamenti = new Telerik.WinControls.UI.RadTextBox();
            this.BtnCartellaIndicizzati = new Telerik.WinControls.UI.RadButton();
            this.TxtCartellaIndicizzati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartelleLocali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartelleLocali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaIndicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaIndicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel3.Location = new System.Drawing.Point(12, 91);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(81, 16);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Autenticazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.AutoSize = true;
            this.txtPASSWORD.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtPASSWORD.Location = new System.Drawing.Point(102, 139);
            this.txtPASSWORD.MaxLength = 0;
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 139, 100, 20);
            this.txtPASSWORD.RootElement.StretchVertically = true;
            this.txtPASSWORD.Size = new System.Drawing.Size(192, 20);
            this.txtPASSWORD.TabIndex = 9;
            this.txtPASSWORD.TabStop = false;
            this.txtPASSWORD.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtPASSWORD.ThemeName = "ThemeBF";
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblPASSWORD.Location = new System.Drawing.Point(12, 143);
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
            this.txtUTENTE.Location = new System.Drawing.Point(102, 113);
            this.txtUTENTE.MaxLength = 0;
            this.txtUTENTE.Name = "txtUTENTE";
            this.txtUTENTE.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 113, 100, 20);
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
            this.radLabel2.Location = new System.Drawing.Point(12, 117);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(40, 16);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Utente";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.AutoSize = true;
            this.txtDATABASE.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtDATABASE.Location = new System.Drawing.Point(102, 65);
            this.txtDATABASE.MaxLength = 0;
            this.txtDATABASE.Name = "txtDATABASE";
            this.txtDATABASE.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 65, 100, 20);
            this.txtDATABASE.RootElement.StretchVertically = true;
            this.txtDATABASE.Size = new System.Drawing.Size(388, 20);
            this.txtDATABASE.TabIndex = 3;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtDATABASE.ThemeName = "ThemeBF";
            // 
            // txtServer
            // 
            this.txtServer.AutoSize = true;
            this.txtServer.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtServer.Location = new System.Drawing.Point(102, 39);
            this.txtServer.MaxLength = 0;
            this.txtServer.Name = "txtServer";
            this.txtServer.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 39, 100, 20);
            this.txtServer.RootElement.StretchVertically = true;
            this.txtServer.Size = new System.Drawing.Size(388, 20);
            this.txtServer.TabIndex = 1;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtServer.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel1.Location = new System.Drawing.Point(13, 65);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(55, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Database";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel10.Location = new System.Drawing.Point(13, 39);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(40, 16);
            this.radLabel10.TabIndex = 0;
            this.radLabel10.Text = "Server";
            this.radLabel10.ThemeName = "ThemeBF";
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
            this.btnSalva.ToolTipText = "Salva e Crea nuovo database";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.BtnSalva_Click);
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
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbTipoDB.DropDownAnimationEnabled = true;
            this.cmbTipoDB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbTipoDB.Location = new System.Drawing.Point(102, 91);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 91, 106, 20);
            this.cmbTipoDB.RootElement.StretchVertically = true;
            this.cmbTipoDB.ShowImageInEditorArea = true;
            this.cmbTipoDB.Size = new System.Drawing.Size(192, 16);
            this.cmbTipoDB.TabIndex = 5;
            this.cmbTipoDB.ThemeName = "ThemeBF";
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.CmbTipoDB_SelectedIndexChanged);
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.radLabel9);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.radLabel7);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.Controls.Add(this.radLabel6);
            this.radGroupBox1.Controls.Add(this.BtnCartelleLocali);
            this.radGroupBox1.Controls.Add(this.TxtCartelleLocali);
            this.radGroupBox1.Controls.Add(this.BtnCartellaAggiornamenti);
            this.radGroupBox1.Controls.Add(this.TxtCartellaAggiornamenti);
            this.radGroupBox1.Controls.Add(this.BtnCartellaIndicizzati);
            this.radGroupBox1.Controls.Add(this.TxtCartellaIndicizzati);
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Configurazione percorsi Cartelle";
            this.radGroupBox1.Location = new System.Drawing.Point(12, 179);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(478, 347);
            this.radGroupBox1.TabIndex = 47;
            this.radGroupBox1.Text = "Configurazione percorsi Cartelle";
            // 
            // radLabel9
            // 
            this.radLabel9.AutoSize = false;
            this.radLabel9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Italic);
            this.radLabel9.Location = new System.Drawing.Point(12, 279);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.RootElement.AutoSize = true;
            this.radLabel9.Size = new System.Drawing.Size(419, 46);
            this.radLabel9.TabIndex = 37;
            this.radLabel9.Text = "Percorso principale contenente le cartelle utilizzate dal programma per elaborare i documenti";
            this.radLabel9.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.AutoSize = false;
            this.radLabel5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Italic);
            this.radLabel5.Location = new System.Drawing.Point(12, 79);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.RootElement.AutoSize = true;
            this.radLabel5.Size = new System.Drawing.Size(419, 46);
            this.radLabel5.TabIndex = 36;
            this.radLabel5.Text = resources.GetString("radLabel5.Text");
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.AutoSize = false;
            this.radLabel7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Italic);
            this.radLabel7.Location = new System.Drawing.Point(12, 179);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.RootElement.AutoSize = true;
            this.radLabel7.Size = new System.Drawing.Size(419, 46);
            this.radLabel7.TabIndex = 35;
            this.radLabel7.Text = resources.GetString("radLabel7.Text");
            this.radLabel7.ThemeName = "ThemeBF";
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(12, 131);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(152, 16);
            this.radLabel8.TabIndex = 33;
            this.radLabel8.Text = "Cartella degli Aggiornamenti:";
            this.radLabel8.ThemeName = "ThemeBF";
            // 
            // radLabel6
            // 
            this.radLabel6.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel6.Location = new System.Drawing.Point(12, 231);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(130, 16);
            this.radLabel6.TabIndex = 25;
            this.radLabel6.Text = "Percorso cartelle Locali: ";
            this.radLabel6.ThemeName = "ThemeBF";
            // 
            // BtnCartelleLocali
            // 
            this.BtnCartelleLocali.Image = ((System.Drawing.Image)(resources.GetObject("BtnCartelleLocali.Image")));
            this.BtnCartelleLocali.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnCartelleLocali.Location = new System.Drawing.Point(442, 251);
            this.BtnCartelleLocali.Name = "BtnCartelleLocali";
            this.BtnCartelleLocali.Size = new System.Drawing.Size(24, 24);
            this.BtnCartelleLocali.TabIndex = 26;
            this.BtnCartelleLocali.ThemeName = "ThemeBF";
            this.BtnCartelleLocali.Click += new System.EventHandler(this.BtnCartelleLocali_Click);
            // 
            // TxtCartelleLocali
            // 
            this.TxtCartelleLocali.Location = new System.Drawing.Point(12, 253);
            this.TxtCartelleLocali.Name = "TxtCartelleLocali";
            this.TxtCartelleLocali.Size = new System.Drawing.Size(424, 20);
            this.TxtCartelleLocali.TabIndex = 27;
            this.TxtCartelleLocali.TabStop = false;
            this.TxtCartelleLocali.ThemeName = "ThemeBF";
            // 
            // BtnCartellaAggiornamenti
            // 
            this.BtnCartellaAggiornamenti.Image = ((System.Drawing.Image)(resources.GetObject("BtnCartellaAggiornamenti.Image")));
            this.BtnCartellaAggiornamenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnCartellaAggiornamenti.Location = new System.Drawing.Point(442, 151);
            this.BtnCartellaAggiornamenti.Name = "BtnCartellaAggiornamenti";
            this.BtnCartellaAggiornamenti.Size = new System.Drawing.Size(24, 24);
            this.BtnCartellaAggiornamenti.TabIndex = 23;
            this.BtnCartellaAggiornamenti.ThemeName = "ThemeBF";
            this.BtnCartellaAggiornamenti.Click += new System.EventHandler(this.BtnCartellaAggiornamenti_Click);
            // 
            // TxtCartellaAggiornamenti
            // 
            this.TxtCartellaAggiornamenti.Location = new System.Drawing.Point(12, 153);
            this.TxtCartellaAggiornamenti.Name = "TxtCartellaAggiornamenti";
            this.TxtCartellaAggiornamenti.Size = new System.Drawing.Size(424, 20);
            this.TxtCartellaAggiornamenti.TabIndex = 24;
            this.TxtCartellaAggiornamenti.TabStop = false;
            this.TxtCartellaAggiornamenti.ThemeName = "ThemeBF";
            // 
            // BtnCartellaIndicizzati
            // 
            this.BtnCartellaIndicizzati.Image = ((System.Drawing.Image)(resources.GetObject("BtnCartellaIndicizzati.Image")));
            this.BtnCartellaIndicizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnCartellaIndicizzati.Location = new System.Drawing.Point(442, 51);
            this.BtnCartellaIndicizzati.Name = "BtnCartellaIndicizzati";
            this.BtnCartellaIndicizzati.Size = new System.Drawing.Size(24, 24);
            this.BtnCartellaIndicizzati.TabIndex = 20;
            this.BtnCartellaIndicizzati.ThemeName = "ThemeBF";
            this.BtnCartellaIndicizzati.Click += new System.EventHandler(this.BtnCartellaIndicizzati_Click);
            // 
            // TxtCartellaIndicizzati
            // 
            this.TxtCartellaIndicizzati.Location = new System.Drawing.Point(12, 53);
            this.TxtCartellaIndicizzati.Name = "TxtCartellaIndicizzati";
            this.TxtCartellaIndicizzati.Size = new System.Drawing.Size(424, 20);
            this.TxtCartellaIndicizzati.TabIndex = 21;
            this.TxtCartellaIndicizzati.TabStop = false;
            this.TxtCartellaIndicizzati.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel4.Location = new System.Drawing.Point(12, 31);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(119, 16);
            this.radLabel4.TabIndex = 19;
            this.radLabel4.Text = "Cartella file Indicizzati:";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(502, 27);
            this.radMenu.TabIndex = 46;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // Frm_ParametriDB
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(502, 536);
            this.Controls.Add(this.radGroupBox1);
            this.Controls.Add(this.cmbTipoDB);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.txtPASSWORD);
            this.Controls.Add(this.lblPASSWORD);
            this.Controls.Add(this.txtUTENTE);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.txtDATABASE);
            this.Controls.Add(this.txtServer);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.radLabel10);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MaximumSize = new System.Drawing.Size(510, 570);
            this.MinimumSize = new System.Drawing.Size(510, 570);
            this.Name = "Frm_ParametriDB";
            this.RootElement.ApplyShapeToControl = true;
            this.RootElement.MaxSize = new System.Drawing.Size(510, 570);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "CREAZIONE DATABASE";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_ParametriDB_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ParametriDB_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ParametriDB_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartelleLocali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartelleLocali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnCartellaIndicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtCartellaIndicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPASSWORD;
        private Telerik.WinControls.UI.RadLabel lblPASSWORD;
        private Telerik.WinControls.UI.RadMaskedEditBox txtUTENTE;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMaskedEditBox txtDATABASE;
        private Telerik.WinControls.UI.RadMaskedEditBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList cmbTipoDB;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton BtnCartelleLocali;
        private Telerik.WinControls.UI.RadTextBox TxtCartelleLocali;
        private Telerik.WinControls.UI.RadButton BtnCartellaAggiornamenti;
        private Telerik.WinControls.UI.RadTextBox TxtCartellaAggiornamenti;
        private Telerik.WinControls.UI.RadButton BtnCartellaIndicizzati;
        private Telerik.WinControls.UI.RadTextBox TxtCartellaIndicizzati;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadMenu radMenu;
    }
}
