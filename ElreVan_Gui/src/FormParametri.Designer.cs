using System.IO;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using System.ServiceProcess;
using System.Security.Cryptography;

namespace VELTADEX.Gui
{
    partial class FormParametri
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private IContainer components = null;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormParametri));
            this.RadPageView = new Telerik.WinControls.UI.RadPageView();
            this.PageViewLogin = new Telerik.WinControls.UI.RadPageViewPage();
            this.TxtUsername = new Telerik.WinControls.UI.RadTextBox();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.BtnScaricaFepaMancanti = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraNotificheFattureEmesse = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraFattureEmesse = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraFattureRicevuteScartate = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraFattureRicevute = new Telerik.WinControls.UI.RadButton();
            this.BtnVerificaEnviroment = new Telerik.WinControls.UI.RadButton();
            this.TxtDittaBusinessFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.BtnVerificaCredenziali = new Telerik.WinControls.UI.RadButton();
            this.TxtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.PageViewParametri = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.ChkFirmaFattElettrEmesse = new Telerik.WinControls.UI.RadCheckBox();
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel13 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.TxtIntervalloMinFattureEme = new Telerik.WinControls.UI.RadSpinEditor();
            this.CboProviderInvioFeEmesse = new Telerik.WinControls.UI.RadDropDownList();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.ChkArchiviaInBusinessFile = new Telerik.WinControls.UI.RadCheckBox();
            this.TxtIntervalloMinFattureRic = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel12 = new Telerik.WinControls.UI.RadLabel();
            this.TxtNumCampoNumeroProtocollo = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.TxtNumCampoAnnoProtocollo = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.TxtIDCatFeRicevute = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.TxtPathCartellaLavoro = new Telerik.WinControls.UI.RadBrowseEditor();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.PageViewServizio = new Telerik.WinControls.UI.RadPageViewPage();
            this.LabelStatoServizio = new Telerik.WinControls.UI.RadLabel();
            this.BtnAvviaServizio = new Telerik.WinControls.UI.RadButton();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.BtnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.BtnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.TxtIntervalloRitSecInvioFattureEme = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.RadPageView)).BeginInit();
            this.RadPageView.SuspendLayout();
            this.PageViewLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtUsername)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.BtnScaricaFepaMancanti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraNotificheFattureEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevuteScartate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviroment)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtDittaBusinessFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaCredenziali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            this.PageViewParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ChkFirmaFattElettrEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureEme)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.CboProviderInvioFeEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ChkArchiviaInBusinessFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureRic)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoNumeroProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoAnnoProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIDCatFeRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPathCartellaLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            this.PageViewServizio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LabelStatoServizio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAvviaServizio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloRitSecInvioFattureEme)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // RadPageView
            // 
            this.RadPageView.Controls.Add(this.PageViewLogin);
            this.RadPageView.Controls.Add(this.PageViewParametri);
            this.RadPageView.Controls.Add(this.PageViewServizio);
            this.RadPageView.Location = new System.Drawing.Point(0, 27);
            this.RadPageView.Name = "RadPageView";
            this.RadPageView.SelectedPage = this.PageViewParametri;
            this.RadPageView.Size = new System.Drawing.Size(592, 597);
            this.RadPageView.TabIndex = 0;
            this.RadPageView.Text = "radPageView1";
            this.RadPageView.ThemeName = "ThemeBF";
            this.RadPageView.ViewMode = Telerik.WinControls.UI.PageViewMode.Backstage;
            // 
            // PageViewLogin
            // 
            this.PageViewLogin.Controls.Add(this.TxtUsername);
            this.PageViewLogin.Controls.Add(this.radGroupBox3);
            this.PageViewLogin.Controls.Add(this.BtnVerificaEnviroment);
            this.PageViewLogin.Controls.Add(this.TxtDittaBusinessFile);
            this.PageViewLogin.Controls.Add(this.radLabel6);
            this.PageViewLogin.Controls.Add(this.BtnVerificaCredenziali);
            this.PageViewLogin.Controls.Add(this.TxtPassword);
            this.PageViewLogin.Controls.Add(this.radLabel2);
            this.PageViewLogin.Controls.Add(this.radLabel1);
            this.PageViewLogin.Location = new System.Drawing.Point(205, 5);
            this.PageViewLogin.Name = "PageViewLogin";
            this.PageViewLogin.Size = new System.Drawing.Size(382, 587);
            this.PageViewLogin.Text = "Parametri Business File";
            // 
            // TxtUsername
            // 
            this.TxtUsername.Location = new System.Drawing.Point(115, 3);
            this.TxtUsername.Name = "TxtUsername";
            this.TxtUsername.Size = new System.Drawing.Size(260, 20);
            this.TxtUsername.TabIndex = 2;
            this.TxtUsername.TabStop = false;
            this.TxtUsername.Text = "TxtUsername";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.BtnScaricaFepaMancanti);
            this.radGroupBox3.Controls.Add(this.BtnElaboraNotificheFattureEmesse);
            this.radGroupBox3.Controls.Add(this.BtnElaboraFattureEmesse);
            this.radGroupBox3.Controls.Add(this.BtnElaboraFattureRicevuteScartate);
            this.radGroupBox3.Controls.Add(this.BtnElaboraFattureRicevute);
            this.radGroupBox3.FooterImageIndex = -1;
            this.radGroupBox3.FooterImageKey = "";
            this.radGroupBox3.HeaderImageIndex = -1;
            this.radGroupBox3.HeaderImageKey = "";
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox3.HeaderText = "Procedure Manuali";
            this.radGroupBox3.Location = new System.Drawing.Point(0, 150);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox3.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox3.Size = new System.Drawing.Size(375, 200);
            this.radGroupBox3.TabIndex = 15;
            this.radGroupBox3.Text = "Procedure Manuali";
            // 
            // BtnScaricaFepaMancanti
            // 
            this.BtnScaricaFepaMancanti.Location = new System.Drawing.Point(16, 122);
            this.BtnScaricaFepaMancanti.Name = "BtnScaricaFepaMancanti";
            this.BtnScaricaFepaMancanti.Size = new System.Drawing.Size(344, 24);
            this.BtnScaricaFepaMancanti.TabIndex = 19;
            this.BtnScaricaFepaMancanti.Text = "Elabora Fatture Ricevute &Mancanti";
            // 
            // BtnElaboraNotificheFattureEmesse
            // 
            this.BtnElaboraNotificheFattureEmesse.Location = new System.Drawing.Point(16, 62);
            this.BtnElaboraNotificheFattureEmesse.Name = "BtnElaboraNotificheFattureEmesse";
            this.BtnElaboraNotificheFattureEmesse.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraNotificheFattureEmesse.TabIndex = 17;
            this.BtnElaboraNotificheFattureEmesse.Text = "Elabora &Stato Fatture Emesse";
            // 
            // BtnElaboraFattureEmesse
            // 
            this.BtnElaboraFattureEmesse.Location = new System.Drawing.Point(16, 32);
            this.BtnElaboraFattureEmesse.Name = "BtnElaboraFattureEmesse";
            this.BtnElaboraFattureEmesse.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraFattureEmesse.TabIndex = 15;
            this.BtnElaboraFattureEmesse.Text = "Elabora Fatture &Emesse";
            // 
            // BtnElaboraFattureRicevuteScartate
            // 
            this.BtnElaboraFattureRicevuteScartate.Location = new System.Drawing.Point(16, 152);
            this.BtnElaboraFattureRicevuteScartate.Name = "BtnElaboraFattureRicevuteScartate";
            this.BtnElaboraFattureRicevuteScartate.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraFattureRicevuteScartate.TabIndex = 20;
            this.BtnElaboraFattureRicevuteScartate.Text = "Elabora Fatture Ricevute Scartate da &Business File";
            // 
            // BtnElaboraFattureRicevute
            // 
            this.BtnElaboraFattureRicevute.Location = new System.Drawing.Point(16, 92);
            this.BtnElaboraFattureRicevute.Name = "BtnElaboraFattureRicevute";
            this.BtnElaboraFattureRicevute.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraFattureRicevute.TabIndex = 18;
            this.BtnElaboraFattureRicevute.Text = "Elabora Fatture &Ricevute";
            // 
            // BtnVerificaEnviroment
            // 
            this.BtnVerificaEnviroment.Location = new System.Drawing.Point(0, 111);
            this.BtnVerificaEnviroment.Name = "BtnVerificaEnviroment";
            this.BtnVerificaEnviroment.Size = new System.Drawing.Size(375, 24);
            this.BtnVerificaEnviroment.TabIndex = 9;
            this.BtnVerificaEnviroment.Text = "V&erifica configurazione Ambiente";
            // 
            // TxtDittaBusinessFile
            // 
            this.TxtDittaBusinessFile.Location = new System.Drawing.Point(115, 55);
            this.TxtDittaBusinessFile.Name = "TxtDittaBusinessFile";
            this.TxtDittaBusinessFile.Size = new System.Drawing.Size(260, 20);
            this.TxtDittaBusinessFile.TabIndex = 6;
            this.TxtDittaBusinessFile.TabStop = false;
            this.TxtDittaBusinessFile.Text = "TxtDittaBusinessFile";
            // 
            // radLabel6
            // 
            this.radLabel6.CausesValidation = false;
            this.radLabel6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel6.Location = new System.Drawing.Point(3, 59);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.RootElement.CausesValidation = false;
            this.radLabel6.Size = new System.Drawing.Size(100, 16);
            this.radLabel6.TabIndex = 5;
            this.radLabel6.Text = "Ditta Business File";
            // 
            // BtnVerificaCredenziali
            // 
            this.BtnVerificaCredenziali.Location = new System.Drawing.Point(0, 81);
            this.BtnVerificaCredenziali.Name = "BtnVerificaCredenziali";
            this.BtnVerificaCredenziali.Size = new System.Drawing.Size(375, 24);
            this.BtnVerificaCredenziali.TabIndex = 7;
            this.BtnVerificaCredenziali.Text = "&Verifica credenziali di Accesso";
            // 
            // TxtPassword
            // 
            this.TxtPassword.Location = new System.Drawing.Point(115, 29);
            this.TxtPassword.Name = "TxtPassword";
            this.TxtPassword.PasswordChar = '*';
            this.TxtPassword.Size = new System.Drawing.Size(260, 20);
            this.TxtPassword.TabIndex = 4;
            this.TxtPassword.TabStop = false;
            this.TxtPassword.Text = "TxtPassword";
            // 
            // radLabel2
            // 
            this.radLabel2.CausesValidation = false;
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel2.Location = new System.Drawing.Point(3, 33);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.RootElement.CausesValidation = false;
            this.radLabel2.Size = new System.Drawing.Size(56, 16);
            this.radLabel2.TabIndex = 3;
            this.radLabel2.Text = "Password";
            // 
            // radLabel1
            // 
            this.radLabel1.CausesValidation = false;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel1.Location = new System.Drawing.Point(3, 7);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.RootElement.CausesValidation = false;
            this.radLabel1.Size = new System.Drawing.Size(58, 16);
            this.radLabel1.TabIndex = 1;
            this.radLabel1.Text = "Username";
            // 
            // PageViewParametri
            // 
            this.PageViewParametri.Controls.Add(this.radGroupBox2);
            this.PageViewParametri.Controls.Add(this.CboProviderInvioFeEmesse);
            this.PageViewParametri.Controls.Add(this.radGroupBox1);
            this.PageViewParametri.Controls.Add(this.radLabel9);
            this.PageViewParametri.Controls.Add(this.TxtPathCartellaLavoro);
            this.PageViewParametri.Controls.Add(this.radLabel3);
            this.PageViewParametri.Location = new System.Drawing.Point(205, 5);
            this.PageViewParametri.Name = "PageViewParametri";
            this.PageViewParametri.Size = new System.Drawing.Size(382, 587);
            this.PageViewParametri.Text = "Parametri FE Gateway";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.TxtIntervalloRitSecInvioFattureEme);
            this.radGroupBox2.Controls.Add(this.radLabel7);
            this.radGroupBox2.Controls.Add(this.ChkFirmaFattElettrEmesse);
            this.radGroupBox2.Controls.Add(this.TxtNumeroGiorniIndieFattureSdiPecEmesse);
            this.radGroupBox2.Controls.Add(this.radLabel13);
            this.radGroupBox2.Controls.Add(this.radLabel4);
            this.radGroupBox2.Controls.Add(this.TxtIntervalloMinFattureEme);
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Conf. Fatture Elettroniche Emesse";
            this.radGroupBox2.Location = new System.Drawing.Point(3, 109);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(371, 209);
            this.radGroupBox2.TabIndex = 9;
            this.radGroupBox2.Text = "Conf. Fatture Elettroniche Emesse";
            // 
            // ChkFirmaFattElettrEmesse
            // 
            this.ChkFirmaFattElettrEmesse.Location = new System.Drawing.Point(21, 177);
            this.ChkFirmaFattElettrEmesse.Name = "ChkFirmaFattElettrEmesse";
            this.ChkFirmaFattElettrEmesse.Size = new System.Drawing.Size(232, 16);
            this.ChkFirmaFattElettrEmesse.TabIndex = 14;
            this.ChkFirmaFattElettrEmesse.Text = "&Firma tutte le Fatture Elettroniche Emesse";
            // 
            // TxtNumeroGiorniIndieFattureSdiPecEmesse
            // 
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Location = new System.Drawing.Point(21, 98);
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Name = "TxtNumeroGiorniIndieFattureSdiPecEmesse";
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.ShowBorder = true;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Size = new System.Drawing.Size(100, 18);
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.TabIndex = 11;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.TabStop = false;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Value = new decimal(new int[] {
            60,
            0,
            0,
            0});
            // 
            // radLabel13
            // 
            this.radLabel13.CausesValidation = false;
            this.radLabel13.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel13.Location = new System.Drawing.Point(21, 76);
            this.radLabel13.Name = "radLabel13";
            this.radLabel13.RootElement.CausesValidation = false;
            this.radLabel13.Size = new System.Drawing.Size(268, 16);
            this.radLabel13.TabIndex = 10;
            this.radLabel13.Text = "Numero (gg.) indietro per controllo Notifiche Sdi/Pec";
            // 
            // radLabel4
            // 
            this.radLabel4.CausesValidation = false;
            this.radLabel4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel4.Location = new System.Drawing.Point(21, 30);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.RootElement.CausesValidation = false;
            this.radLabel4.Size = new System.Drawing.Size(248, 16);
            this.radLabel4.TabIndex = 5;
            this.radLabel4.Text = "Intervallo minuti controllo Fatture (0=disabilitato)";
            // 
            // TxtIntervalloMinFattureEme
            // 
            this.TxtIntervalloMinFattureEme.Location = new System.Drawing.Point(21, 52);
            this.TxtIntervalloMinFattureEme.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtIntervalloMinFattureEme.Name = "TxtIntervalloMinFattureEme";
            this.TxtIntervalloMinFattureEme.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloMinFattureEme.ShowBorder = true;
            this.TxtIntervalloMinFattureEme.Size = new System.Drawing.Size(100, 18);
            this.TxtIntervalloMinFattureEme.TabIndex = 6;
            this.TxtIntervalloMinFattureEme.TabStop = false;
            this.TxtIntervalloMinFattureEme.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtIntervalloMinFattureEme.Value = new decimal(new int[] {
            30,
            0,
            0,
            0});
            // 
            // CboProviderInvioFeEmesse
            // 
            this.CboProviderInvioFeEmesse.DropDownAnimationEnabled = true;
            this.CboProviderInvioFeEmesse.Location = new System.Drawing.Point(6, 77);
            this.CboProviderInvioFeEmesse.Name = "CboProviderInvioFeEmesse";
            this.CboProviderInvioFeEmesse.ShowImageInEditorArea = true;
            this.CboProviderInvioFeEmesse.Size = new System.Drawing.Size(106, 16);
            this.CboProviderInvioFeEmesse.TabIndex = 8;
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.ChkArchiviaInBusinessFile);
            this.radGroupBox1.Controls.Add(this.TxtIntervalloMinFattureRic);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.TxtNumeroGiorniIndieFattureSdiPecRicevute);
            this.radGroupBox1.Controls.Add(this.radLabel12);
            this.radGroupBox1.Controls.Add(this.TxtNumCampoNumeroProtocollo);
            this.radGroupBox1.Controls.Add(this.radLabel11);
            this.radGroupBox1.Controls.Add(this.TxtNumCampoAnnoProtocollo);
            this.radGroupBox1.Controls.Add(this.radLabel10);
            this.radGroupBox1.Controls.Add(this.TxtIDCatFeRicevute);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Conf. Fatture Elettroniche Ricevute";
            this.radGroupBox1.Location = new System.Drawing.Point(3, 324);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(372, 259);
            this.radGroupBox1.TabIndex = 13;
            this.radGroupBox1.Text = "Conf. Fatture Elettroniche Ricevute";
            // 
            // ChkArchiviaInBusinessFile
            // 
            this.ChkArchiviaInBusinessFile.Location = new System.Drawing.Point(21, 223);
            this.ChkArchiviaInBusinessFile.Name = "ChkArchiviaInBusinessFile";
            this.ChkArchiviaInBusinessFile.Size = new System.Drawing.Size(292, 16);
            this.ChkArchiviaInBusinessFile.TabIndex = 24;
            this.ChkArchiviaInBusinessFile.Text = "&Archivia Fatture Elettroniche Ricevute in Business File";
            // 
            // TxtIntervalloMinFattureRic
            // 
            this.TxtIntervalloMinFattureRic.Location = new System.Drawing.Point(21, 52);
            this.TxtIntervalloMinFattureRic.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtIntervalloMinFattureRic.Name = "TxtIntervalloMinFattureRic";
            this.TxtIntervalloMinFattureRic.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloMinFattureRic.ShowBorder = true;
            this.TxtIntervalloMinFattureRic.Size = new System.Drawing.Size(100, 18);
            this.TxtIntervalloMinFattureRic.TabIndex = 15;
            this.TxtIntervalloMinFattureRic.TabStop = false;
            this.TxtIntervalloMinFattureRic.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtIntervalloMinFattureRic.Value = new decimal(new int[] {
            30,
            0,
            0,
            0});
            // 
            // radLabel5
            // 
            this.radLabel5.CausesValidation = false;
            this.radLabel5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel5.Location = new System.Drawing.Point(21, 30);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.RootElement.CausesValidation = false;
            this.radLabel5.Size = new System.Drawing.Size(248, 16);
            this.radLabel5.TabIndex = 14;
            this.radLabel5.Text = "Intervallo minuti controllo Fatture (0=disabilitato)";
            // 
            // TxtNumeroGiorniIndieFattureSdiPecRicevute
            // 
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Location = new System.Drawing.Point(21, 98);
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Name = "TxtNumeroGiorniIndieFattureSdiPecRicevute";
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.ShowBorder = true;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Size = new System.Drawing.Size(100, 18);
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.TabIndex = 17;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.TabStop = false;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Value = new decimal(new int[] {
            60,
            0,
            0,
            0});
            // 
            // radLabel12
            // 
            this.radLabel12.CausesValidation = false;
            this.radLabel12.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel12.Location = new System.Drawing.Point(21, 76);
            this.radLabel12.Name = "radLabel12";
            this.radLabel12.RootElement.CausesValidation = false;
            this.radLabel12.Size = new System.Drawing.Size(259, 16);
            this.radLabel12.TabIndex = 16;
            this.radLabel12.Text = "Numero (gg.) indietro per controllo Fatture Sdi/Pec";
            // 
            // TxtNumCampoNumeroProtocollo
            // 
            this.TxtNumCampoNumeroProtocollo.Location = new System.Drawing.Point(187, 190);
            this.TxtNumCampoNumeroProtocollo.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtNumCampoNumeroProtocollo.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.TxtNumCampoNumeroProtocollo.Name = "TxtNumCampoNumeroProtocollo";
            this.TxtNumCampoNumeroProtocollo.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumCampoNumeroProtocollo.ShowBorder = true;
            this.TxtNumCampoNumeroProtocollo.Size = new System.Drawing.Size(100, 18);
            this.TxtNumCampoNumeroProtocollo.TabIndex = 23;
            this.TxtNumCampoNumeroProtocollo.TabStop = false;
            this.TxtNumCampoNumeroProtocollo.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumCampoNumeroProtocollo.Value = new decimal(new int[] {
            54,
            0,
            0,
            0});
            // 
            // radLabel11
            // 
            this.radLabel11.CausesValidation = false;
            this.radLabel11.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel11.Location = new System.Drawing.Point(187, 168);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.RootElement.CausesValidation = false;
            this.radLabel11.Size = new System.Drawing.Size(168, 16);
            this.radLabel11.TabIndex = 22;
            this.radLabel11.Text = "\'NumCampo\' Numero Protocollo";
            // 
            // TxtNumCampoAnnoProtocollo
            // 
            this.TxtNumCampoAnnoProtocollo.Location = new System.Drawing.Point(21, 190);
            this.TxtNumCampoAnnoProtocollo.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtNumCampoAnnoProtocollo.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.TxtNumCampoAnnoProtocollo.Name = "TxtNumCampoAnnoProtocollo";
            this.TxtNumCampoAnnoProtocollo.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumCampoAnnoProtocollo.ShowBorder = true;
            this.TxtNumCampoAnnoProtocollo.Size = new System.Drawing.Size(100, 18);
            this.TxtNumCampoAnnoProtocollo.TabIndex = 21;
            this.TxtNumCampoAnnoProtocollo.TabStop = false;
            this.TxtNumCampoAnnoProtocollo.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumCampoAnnoProtocollo.Value = new decimal(new int[] {
            53,
            0,
            0,
            0});
            // 
            // radLabel10
            // 
            this.radLabel10.CausesValidation = false;
            this.radLabel10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel10.Location = new System.Drawing.Point(21, 168);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.RootElement.CausesValidation = false;
            this.radLabel10.Size = new System.Drawing.Size(154, 16);
            this.radLabel10.TabIndex = 20;
            this.radLabel10.Text = "\'NumCampo\' Anno Protocollo";
            // 
            // TxtIDCatFeRicevute
            // 
            this.TxtIDCatFeRicevute.Location = new System.Drawing.Point(21, 144);
            this.TxtIDCatFeRicevute.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.TxtIDCatFeRicevute.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.TxtIDCatFeRicevute.Name = "TxtIDCatFeRicevute";
            this.TxtIDCatFeRicevute.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIDCatFeRicevute.ShowBorder = true;
            this.TxtIDCatFeRicevute.Size = new System.Drawing.Size(100, 18);
            this.TxtIDCatFeRicevute.TabIndex = 19;
            this.TxtIDCatFeRicevute.TabStop = false;
            this.TxtIDCatFeRicevute.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtIDCatFeRicevute.Value = new decimal(new int[] {
            61,
            0,
            0,
            0});
            // 
            // radLabel8
            // 
            this.radLabel8.CausesValidation = false;
            this.radLabel8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel8.Location = new System.Drawing.Point(21, 122);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.RootElement.CausesValidation = false;
            this.radLabel8.Size = new System.Drawing.Size(94, 16);
            this.radLabel8.TabIndex = 18;
            this.radLabel8.Text = "Codice Categoria";
            // 
            // radLabel9
            // 
            this.radLabel9.CausesValidation = false;
            this.radLabel9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel9.Location = new System.Drawing.Point(3, 55);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.RootElement.CausesValidation = false;
            this.radLabel9.Size = new System.Drawing.Size(150, 16);
            this.radLabel9.TabIndex = 7;
            this.radLabel9.Text = "Provider Fatture Elettroniche";
            // 
            // TxtPathCartellaLavoro
            // 
            this.TxtPathCartellaLavoro.Location = new System.Drawing.Point(3, 29);
            this.TxtPathCartellaLavoro.Name = "TxtPathCartellaLavoro";
            this.TxtPathCartellaLavoro.Size = new System.Drawing.Size(372, 20);
            this.TxtPathCartellaLavoro.TabIndex = 4;
            this.TxtPathCartellaLavoro.Text = "TxtPathCartellaLavoro";
            // 
            // radLabel3
            // 
            this.radLabel3.CausesValidation = false;
            this.radLabel3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel3.Location = new System.Drawing.Point(3, 7);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.RootElement.CausesValidation = false;
            this.radLabel3.Size = new System.Drawing.Size(109, 16);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Path Cartella Lavoro";
            // 
            // PageViewServizio
            // 
            this.PageViewServizio.Controls.Add(this.LabelStatoServizio);
            this.PageViewServizio.Controls.Add(this.BtnAvviaServizio);
            this.PageViewServizio.Location = new System.Drawing.Point(205, 5);
            this.PageViewServizio.Name = "PageViewServizio";
            this.PageViewServizio.Size = new System.Drawing.Size(382, 587);
            this.PageViewServizio.Text = "Servizio";
            // 
            // LabelStatoServizio
            // 
            this.LabelStatoServizio.CausesValidation = false;
            this.LabelStatoServizio.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.LabelStatoServizio.Location = new System.Drawing.Point(3, 7);
            this.LabelStatoServizio.Name = "LabelStatoServizio";
            this.LabelStatoServizio.RootElement.CausesValidation = false;
            this.LabelStatoServizio.Size = new System.Drawing.Size(161, 16);
            this.LabelStatoServizio.TabIndex = 4;
            this.LabelStatoServizio.Text = "Stato del servizio : Non avviato";
            // 
            // BtnAvviaServizio
            // 
            this.BtnAvviaServizio.Location = new System.Drawing.Point(3, 29);
            this.BtnAvviaServizio.Name = "BtnAvviaServizio";
            this.BtnAvviaServizio.Size = new System.Drawing.Size(200, 24);
            this.BtnAvviaServizio.TabIndex = 0;
            this.BtnAvviaServizio.Text = "A&vvia il servizio";
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "Salva i parametri";
            this.radMenuItem1.AccessibleName = "Salva i parametri";
            this.radMenuItem1.Class = "";
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Tag = "Salva";
            this.radMenuItem1.Text = "Salva";
            this.radMenuItem1.ToolTipText = "Salva i parametri";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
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
            this.radMenu.TabIndex = 55;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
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
            // TxtIntervalloRitSecInvioFattureEme
            // 
            this.TxtIntervalloRitSecInvioFattureEme.Location = new System.Drawing.Point(21, 144);
            this.TxtIntervalloRitSecInvioFattureEme.Maximum = new decimal(new int[] {
            99,
            0,
            0,
            0});
            this.TxtIntervalloRitSecInvioFattureEme.Name = "TxtIntervalloRitSecInvioFattureEme";
            this.TxtIntervalloRitSecInvioFattureEme.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloRitSecInvioFattureEme.ShowBorder = true;
            this.TxtIntervalloRitSecInvioFattureEme.Size = new System.Drawing.Size(100, 18);
            this.TxtIntervalloRitSecInvioFattureEme.TabIndex = 13;
            this.TxtIntervalloRitSecInvioFattureEme.TabStop = false;
            this.TxtIntervalloRitSecInvioFattureEme.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel7
            // 
            this.radLabel7.CausesValidation = false;
            this.radLabel7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel7.Location = new System.Drawing.Point(21, 122);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.RootElement.CausesValidation = false;
            this.radLabel7.Size = new System.Drawing.Size(272, 16);
            this.radLabel7.TabIndex = 12;
            this.radLabel7.Text = "Intervallo secondi ritardo invio Fatture (0=disabilitato)";
            // 
            // FormParametri
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 636);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.RadPageView);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(600, 670);
            this.Name = "FormParametri";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "FE GATEWAY";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.RadPageView)).EndInit();
            this.RadPageView.ResumeLayout(false);
            this.PageViewLogin.ResumeLayout(false);
            this.PageViewLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtUsername)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.BtnScaricaFepaMancanti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraNotificheFattureEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevuteScartate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviroment)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtDittaBusinessFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaCredenziali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            this.PageViewParametri.ResumeLayout(false);
            this.PageViewParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ChkFirmaFattElettrEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureEme)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.CboProviderInvioFeEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ChkArchiviaInBusinessFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureRic)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoNumeroProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoAnnoProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIDCatFeRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPathCartellaLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            this.PageViewServizio.ResumeLayout(false);
            this.PageViewServizio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LabelStatoServizio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAvviaServizio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloRitSecInvioFattureEme)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private RadTextBox TxtPassword;
        private RadLabel radLabel2;
        private RadPageViewPage PageViewLogin;
        private RadTextBox TxtUsername;
        private RadLabel radLabel1;
        private RadButton BtnVerificaCredenziali;
        private RadPageViewPage PageViewParametri;
        private RadLabel radLabel4;
        private RadSpinEditor TxtIntervalloMinFattureEme;
        private RadLabel radLabel3;
        private RadBrowseEditor TxtPathCartellaLavoro;
        private RadPageView RadPageView;
        private RadPageViewPage PageViewServizio;
        private RadButton BtnAvviaServizio;
        private RadLabel LabelStatoServizio;
        private RadTextBox TxtDittaBusinessFile;
        private RadLabel radLabel6;
        private RadButton BtnVerificaEnviroment;
        private RadGroupBox radGroupBox1;
        private RadSpinEditor TxtNumCampoAnnoProtocollo;
        private RadLabel radLabel10;
        private RadSpinEditor TxtIDCatFeRicevute;
        private RadLabel radLabel8;
        private RadGroupBox radGroupBox2;
        private RadSpinEditor TxtNumCampoNumeroProtocollo;
        private RadLabel radLabel11;
        private RadSpinEditor TxtNumeroGiorniIndieFattureSdiPecRicevute;
        private RadLabel radLabel12;
        private RadSpinEditor TxtNumeroGiorniIndieFattureSdiPecEmesse;
        private RadLabel radLabel13;
        private RadLabel radLabel9;
        private RadDropDownList CboProviderInvioFeEmesse;
        private RadCheckBox ChkFirmaFattElettrEmesse;
        private RadGroupBox radGroupBox3;
        private RadButton BtnElaboraNotificheFattureEmesse;
        private RadButton BtnElaboraFattureEmesse;
        private RadButton BtnElaboraFattureRicevuteScartate;
        private RadButton BtnElaboraFattureRicevute;
        private RadMenuItem radMenuItem1;
        private RadMenu radMenu;
        private RadMenuItem BtnSalva;
        private RadMenuItem BtnEsci;
        private RadSpinEditor TxtIntervalloMinFattureRic;
        private RadLabel radLabel5;
        private RadCheckBox ChkArchiviaInBusinessFile;
        private RadButton BtnScaricaFepaMancanti;
        private RadSpinEditor TxtIntervalloRitSecInvioFattureEme;
        private RadLabel radLabel7;
    }
}
