namespace VELTADEX.Gui
{
    partial class FormParametri
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormParametri));
            this.RadPageView = new Telerik.WinControls.UI.RadPageView();
            this.PageViewLogin = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.BtnForzaScaricoUltimoSetup = new Telerik.WinControls.UI.RadButton();
            this.BtnVerificaEnviromentOnline = new Telerik.WinControls.UI.RadButton();
            this.BtnVerificaEnviroment = new Telerik.WinControls.UI.RadButton();
            this.BtnVerificaAggiornamenti = new Telerik.WinControls.UI.RadButton();
            this.PageViewParametri = new Telerik.WinControls.UI.RadPageViewPage();
            this.chkAbilitaInstallCompAuto = new Telerik.WinControls.UI.RadCheckBox();
            this.chkAbilitaLog = new Telerik.WinControls.UI.RadCheckBox();
            this.TxtIntervalloMinAgg = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.BtnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.BtnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.RadPageView)).BeginInit();
            this.RadPageView.SuspendLayout();
            this.PageViewLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.BtnForzaScaricoUltimoSetup)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviromentOnline)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviroment)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaAggiornamenti)).BeginInit();
            this.PageViewParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaInstallCompAuto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinAgg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // RadPageView
            // 
            this.RadPageView.Controls.Add(this.PageViewLogin);
            this.RadPageView.Controls.Add(this.PageViewParametri);
            this.RadPageView.Location = new System.Drawing.Point(0, 27);
            this.RadPageView.Name = "RadPageView";
            this.RadPageView.SelectedPage = this.PageViewLogin;
            this.RadPageView.Size = new System.Drawing.Size(589, 314);
            this.RadPageView.TabIndex = 0;
            this.RadPageView.Text = "radPageView1";
            this.RadPageView.ThemeName = "ThemeBF";
            this.RadPageView.ViewMode = Telerik.WinControls.UI.PageViewMode.Backstage;
            // 
            // PageViewLogin
            // 
            this.PageViewLogin.Controls.Add(this.radGroupBox1);
            this.PageViewLogin.Location = new System.Drawing.Point(205, 5);
            this.PageViewLogin.Name = "PageViewLogin";
            this.PageViewLogin.Size = new System.Drawing.Size(379, 304);
            this.PageViewLogin.Text = "Parametri Business File";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.BtnForzaScaricoUltimoSetup);
            this.radGroupBox1.Controls.Add(this.BtnVerificaEnviromentOnline);
            this.radGroupBox1.Controls.Add(this.BtnVerificaEnviroment);
            this.radGroupBox1.Controls.Add(this.BtnVerificaAggiornamenti);
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Procedure Manuali";
            this.radGroupBox1.Location = new System.Drawing.Point(3, 3);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(346, 172);
            this.radGroupBox1.TabIndex = 19;
            this.radGroupBox1.Text = "Procedure Manuali";
            // 
            // BtnForzaScaricoUltimoSetup
            // 
            this.BtnForzaScaricoUltimoSetup.Location = new System.Drawing.Point(16, 127);
            this.BtnForzaScaricoUltimoSetup.Name = "BtnForzaScaricoUltimoSetup";
            this.BtnForzaScaricoUltimoSetup.Size = new System.Drawing.Size(308, 24);
            this.BtnForzaScaricoUltimoSetup.TabIndex = 22;
            this.BtnForzaScaricoUltimoSetup.Text = "&Scarica setup della versione corrente (Master) ";
            // 
            // BtnVerificaEnviromentOnline
            // 
            this.BtnVerificaEnviromentOnline.Location = new System.Drawing.Point(16, 67);
            this.BtnVerificaEnviromentOnline.Name = "BtnVerificaEnviromentOnline";
            this.BtnVerificaEnviromentOnline.Size = new System.Drawing.Size(308, 24);
            this.BtnVerificaEnviromentOnline.TabIndex = 20;
            this.BtnVerificaEnviromentOnline.Text = "Verifica configurazione Ambiente &Online";
            // 
            // BtnVerificaEnviroment
            // 
            this.BtnVerificaEnviroment.Location = new System.Drawing.Point(16, 37);
            this.BtnVerificaEnviroment.Name = "BtnVerificaEnviroment";
            this.BtnVerificaEnviroment.Size = new System.Drawing.Size(308, 24);
            this.BtnVerificaEnviroment.TabIndex = 19;
            this.BtnVerificaEnviroment.Text = "Verifica configurazione Ambiente &Locale";
            // 
            // BtnVerificaAggiornamenti
            // 
            this.BtnVerificaAggiornamenti.Location = new System.Drawing.Point(16, 97);
            this.BtnVerificaAggiornamenti.Name = "BtnVerificaAggiornamenti";
            this.BtnVerificaAggiornamenti.Size = new System.Drawing.Size(308, 24);
            this.BtnVerificaAggiornamenti.TabIndex = 21;
            this.BtnVerificaAggiornamenti.Text = "&Controllo Aggiornamenti";
            // 
            // PageViewParametri
            // 
            this.PageViewParametri.Controls.Add(this.chkAbilitaInstallCompAuto);
            this.PageViewParametri.Controls.Add(this.chkAbilitaLog);
            this.PageViewParametri.Controls.Add(this.TxtIntervalloMinAgg);
            this.PageViewParametri.Controls.Add(this.radLabel4);
            this.PageViewParametri.Location = new System.Drawing.Point(205, 5);
            this.PageViewParametri.Name = "PageViewParametri";
            this.PageViewParametri.Size = new System.Drawing.Size(379, 304);
            this.PageViewParametri.Text = "Parametri BF Live";
            // 
            // chkAbilitaInstallCompAuto
            // 
            this.chkAbilitaInstallCompAuto.Location = new System.Drawing.Point(3, 84);
            this.chkAbilitaInstallCompAuto.Name = "chkAbilitaInstallCompAuto";
            this.chkAbilitaInstallCompAuto.Size = new System.Drawing.Size(234, 16);
            this.chkAbilitaInstallCompAuto.TabIndex = 8;
            this.chkAbilitaInstallCompAuto.Text = "Abilita installazione &Silente dei componenti";
            // 
            // chkAbilitaLog
            // 
            this.chkAbilitaLog.Location = new System.Drawing.Point(3, 62);
            this.chkAbilitaLog.Name = "chkAbilitaLog";
            this.chkAbilitaLog.Size = new System.Drawing.Size(77, 16);
            this.chkAbilitaLog.TabIndex = 7;
            this.chkAbilitaLog.Text = "Abilita il &log";
            // 
            // TxtIntervalloMinAgg
            // 
            this.TxtIntervalloMinAgg.Location = new System.Drawing.Point(3, 29);
            this.TxtIntervalloMinAgg.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtIntervalloMinAgg.Name = "TxtIntervalloMinAgg";
            this.TxtIntervalloMinAgg.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloMinAgg.ShowBorder = true;
            this.TxtIntervalloMinAgg.Size = new System.Drawing.Size(100, 18);
            this.TxtIntervalloMinAgg.TabIndex = 6;
            this.TxtIntervalloMinAgg.TabStop = false;
            this.TxtIntervalloMinAgg.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel4
            // 
            this.radLabel4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel4.Location = new System.Drawing.Point(3, 7);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(316, 16);
            this.radLabel4.TabIndex = 5;
            this.radLabel4.Text = "Intervallo in minuti per controllo Aggiornamenti (0=disabilitato)";
            // 
            // BtnSalva
            // 
            this.BtnSalva.AccessibleDescription = "Salva i parametri";
            this.BtnSalva.AccessibleName = "Salva i parametri";
            this.BtnSalva.Class = "";
            this.BtnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.BtnSalva.Image = ((System.Drawing.Image)(resources.GetObject("BtnSalva.Image")));
            this.BtnSalva.Name = "BtnSalva";
            this.BtnSalva.Tag = "Salva";
            this.BtnSalva.Text = "Salva";
            this.BtnSalva.ToolTipText = "Salva i parametri";
            this.BtnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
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
            // radMenu
            // 
            this.radMenu.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radMenu.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.BtnSalva,
            this.BtnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(592, 27);
            this.radMenu.TabIndex = 54;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // FormParametri
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 366);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.RadPageView);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(600, 400);
            this.Name = "FormParametri";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "BF LIVE";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.RadPageView)).EndInit();
            this.RadPageView.ResumeLayout(false);
            this.PageViewLogin.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.BtnForzaScaricoUltimoSetup)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviromentOnline)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviroment)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaAggiornamenti)).EndInit();
            this.PageViewParametri.ResumeLayout(false);
            this.PageViewParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaInstallCompAuto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinAgg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadPageView RadPageView;
        private Telerik.WinControls.UI.RadPageViewPage PageViewLogin;
        private Telerik.WinControls.UI.RadPageViewPage PageViewParametri;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadSpinEditor TxtIntervalloMinAgg;
        private Telerik.WinControls.UI.RadMenuItem BtnSalva;
        private Telerik.WinControls.UI.RadMenuItem BtnEsci;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadButton BtnVerificaEnviroment;
        private Telerik.WinControls.UI.RadButton BtnVerificaAggiornamenti;
        private Telerik.WinControls.UI.RadCheckBox chkAbilitaLog;
        private Telerik.WinControls.UI.RadButton BtnVerificaEnviromentOnline;
        private Telerik.WinControls.UI.RadCheckBox chkAbilitaInstallCompAuto;
        private Telerik.WinControls.UI.RadButton BtnForzaScaricoUltimoSetup;
    }
}
