namespace TelerikWinFormGriglie
{
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    using Telerik.WinControls;
    using Telerik.WinControls.Enumerations;
    using Telerik.WinControls.UI;
    using Telerik.WinControls.UI.Docking;
    using Telerik.WinControls.UI.Localization;

    partial class frm_ImpostazioniGDPR
    {
        private IContainer components;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        private RadMenu radMenuMetadato;
        private RadMenuItem btnSalva;
        private RadMenuItem btnEsci;
        private RadPageView pgViewParametri;
        private RadPageViewPage radPageViewPage1;
        private RadGroupBox grpOpzioni;
        private RadCheckBox chkModuloGDPR;
        private RadGroupBox grpImpostazioni;
        private RadMaskedEditBox txtGiorniMaxNoLogin;
        private RadLabel radLabel3;
        private RadMaskedEditBox txtNumeroPasswordUsate;
        private RadLabel radLabel2;
        private RadMaskedEditBox txtGiorniScadenzaPassword;
        private RadLabel radLabel1;
        private RadMaskedEditBox txtLunghezzaMinimaPassword;
        private RadLabel radLabel8;
        private RadCheckBox chkPasswordStrong;
        private RadLabel radLabel20;
        private RadDropDownList cmbTipologiaLogAccessi;
        private RadPageViewPage radPageViewPage2;
        private RadSplitContainer radSplitContainer2;
        private SplitPanel splitPanel3;
        private RadLabel radLabel4;
        private RadDropDownList cmbGruppi;
        private SplitPanel splitPanel4;
        private RadGridView grdCategorie;
        private RadButton btnReset;
        private RadPageViewPage pageImpostaCategoriaDocumenti;
        private RadGridView grdDocumentiCriptati;
        private RadMenuItem btnCriptoDescripto;
        private RadMenuItem btnDecryp;
        private RadMenuItem btnVerificaCategoria;
        private RadProgressBar prBarElaborazione;
        private RadSplitContainer radSplitContainer3;
        private SplitPanel splitPanel5;
        private SplitPanel splitPanel6;
        private RadTextBox txtDescrizionePassStrong;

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
            ComponentResourceManager resources =
                new global::System.ComponentModel.ComponentResourceManager(typeof(frm_ImpostazioniGDPR));
            GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn6 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn7 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn8 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn9 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewCheckBoxColumn gridViewCheckBoxColumn10 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCriptoDescripto = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDecryp = new Telerik.WinControls.UI.RadMenuItem();
            this.btnVerificaCategoria = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.pgViewParametri = new Telerik.WinControls.UI.RadPageView();
            this.radPageViewPage1 = new Telerik.WinControls.UI.RadPageViewPage();
            this.grpOpzioni = new Telerik.WinControls.UI.RadGroupBox();
            this.grpImpostazioni = new Telerik.WinControls.UI.RadGroupBox();
            this.txtDescrizionePassStrong = new Telerik.WinControls.UI.RadTextBox();
            this.btnReset = new Telerik.WinControls.UI.RadButton();
            this.radLabel20 = new Telerik.WinControls.UI.RadLabel();
            this.cmbTipologiaLogAccessi = new Telerik.WinControls.UI.RadDropDownList();
            this.txtGiorniMaxNoLogin = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroPasswordUsate = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtGiorniScadenzaPassword = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtLunghezzaMinimaPassword = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.chkPasswordStrong = new Telerik.WinControls.UI.RadCheckBox();
            this.chkModuloGDPR = new Telerik.WinControls.UI.RadCheckBox();
            this.radPageViewPage2 = new Telerik.WinControls.UI.RadPageViewPage();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.cmbGruppi = new Telerik.WinControls.UI.RadDropDownList();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCategorie = new Telerik.WinControls.UI.RadGridView();
            this.pageImpostaCategoriaDocumenti = new Telerik.WinControls.UI.RadPageViewPage();
            this.radSplitContainer3 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.grdDocumentiCriptati = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel6 = new Telerik.WinControls.UI.SplitPanel();
            this.prBarElaborazione = new Telerik.WinControls.UI.RadProgressBar();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pgViewParametri)).BeginInit();
            this.pgViewParametri.SuspendLayout();
            this.radPageViewPage1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).BeginInit();
            this.grpOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioni)).BeginInit();
            this.grpImpostazioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizionePassStrong)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReset)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel20)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipologiaLogAccessi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGiorniMaxNoLogin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroPasswordUsate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGiorniScadenzaPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLunghezzaMinimaPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkPasswordStrong)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkModuloGDPR)).BeginInit();
            this.radPageViewPage2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).BeginInit();
            this.pageImpostaCategoriaDocumenti.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).BeginInit();
            this.radSplitContainer3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).BeginInit();
            this.splitPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            //
            // radSplitContainer1
            //
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(772, 614);
            this.radSplitContainer1.TabIndex = 36;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            //
            // splitPanel1
            //
            this.splitPanel1.Controls.Add(this.radMenuMetadato);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(772, 25);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            //
            // radMenuMetadato
            //
            this.radMenuMetadato.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnCriptoDescripto,
            this.btnDecryp,
            this.btnVerificaCategoria,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(772, 27);
            this.radMenuMetadato.TabIndex = 24;
            this.radMenuMetadato.Text = "MENU";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            //
            // btnSalva
            //
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA ";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            //
            // btnCriptoDescripto
            //
            this.btnCriptoDescripto.AccessibleDescription = "Cripto/Descripto";
            this.btnCriptoDescripto.AccessibleName = "Cripto/Descripto";
            this.btnCriptoDescripto.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCriptoDescripto.Enabled = false;
            this.btnCriptoDescripto.Image = global::TelerikWinFormGriglie.Properties.Resources.RicaricaFiles_rollOver_;
            this.btnCriptoDescripto.Name = "btnCriptoDescripto";
            this.btnCriptoDescripto.Text = "Cripto";
            this.btnCriptoDescripto.ToolTipText = "Cripta documenti categorie sensibili";
            this.btnCriptoDescripto.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCriptoDescripto.Click += new System.EventHandler(this.btnCriptoDescripto_Click);
            //
            // btnDecryp
            //
            this.btnDecryp.AccessibleDescription = "Decripto";
            this.btnDecryp.AccessibleName = "Decripto";
            this.btnDecryp.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDecryp.Image = global::TelerikWinFormGriglie.Properties.Resources.ControllaTutteLeAssociazioni_rollOver_;
            this.btnDecryp.Name = "btnDecryp";
            this.btnDecryp.Text = "Decripto";
            this.btnDecryp.ToolTipText = "Decripta documenti categorie sensibili";
            this.btnDecryp.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDecryp.Click += new System.EventHandler(this.btnDecryp_Click);
            //
            // btnVerificaCategoria
            //
            this.btnVerificaCategoria.AccessibleDescription = "VerificaCategoria";
            this.btnVerificaCategoria.AccessibleName = "VerificaCategoria";
            this.btnVerificaCategoria.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnVerificaCategoria.Enabled = false;
            this.btnVerificaCategoria.Image = global::TelerikWinFormGriglie.Properties.Resources.DuplicaImpostazioniTuttiGliOggettiTraAziende__rollOver_;
            this.btnVerificaCategoria.Name = "btnVerificaCategoria";
            this.btnVerificaCategoria.Text = "VerificaCategoria";
            this.btnVerificaCategoria.ToolTipText = "Verifica Categoria";
            this.btnVerificaCategoria.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVerificaCategoria.Click += new System.EventHandler(this.btnVerificaCategoria_Click);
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
            // splitPanel2
            //
            this.splitPanel2.Controls.Add(this.pgViewParametri);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(772, 586);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            //
            // pgViewParametri
            //
            this.pgViewParametri.Controls.Add(this.radPageViewPage1);
            this.pgViewParametri.Controls.Add(this.radPageViewPage2);
            this.pgViewParametri.Controls.Add(this.pageImpostaCategoriaDocumenti);
            this.pgViewParametri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgViewParametri.Location = new System.Drawing.Point(0, 0);
            this.pgViewParametri.Name = "pgViewParametri";
            this.pgViewParametri.SelectedPage = this.radPageViewPage1;
            this.pgViewParametri.Size = new System.Drawing.Size(772, 586);
            this.pgViewParametri.TabIndex = 33;
            this.pgViewParametri.Text = "PARAMETRI COMUNI";
            this.pgViewParametri.ThemeName = "ThemeBF";
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.pgViewParametri.GetChildAt(0))).StripButtons = ~Telerik.WinControls.UI.StripViewButtons.None;
            this.pgViewParametri.SelectedPageChanged += new System.EventHandler(this.pgViewParametri_SelectedPageChanged);
            //
            // radPageViewPage1
            //
            this.radPageViewPage1.Controls.Add(this.grpOpzioni);
            this.radPageViewPage1.Location = new System.Drawing.Point(12, 38);
            this.radPageViewPage1.Name = "radPageViewPage1";
            this.radPageViewPage1.Size = new System.Drawing.Size(748, 536);
            this.radPageViewPage1.Text = "OPZIONI GENERALI";
            //
            // grpOpzioni
            //
            this.grpOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpOpzioni.Controls.Add(this.grpImpostazioni);
            this.grpOpzioni.Controls.Add(this.chkModuloGDPR);
            this.grpOpzioni.FooterImageIndex = -1;
            this.grpOpzioni.FooterImageKey = "";
            this.grpOpzioni.HeaderImageIndex = -1;
            this.grpOpzioni.HeaderImageKey = "";
            this.grpOpzioni.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grpOpzioni.HeaderText = "Privacy e GDPR";
            this.grpOpzioni.Location = new System.Drawing.Point(3, 3);
            this.grpOpzioni.MinimumSize = new System.Drawing.Size(560, 0);
            this.grpOpzioni.Name = "grpOpzioni";
            this.grpOpzioni.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpOpzioni.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.grpOpzioni.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpOpzioni.Size = new System.Drawing.Size(731, 462);
            this.grpOpzioni.TabIndex = 25;
            this.grpOpzioni.Text = "Privacy e GDPR";
            this.grpOpzioni.ThemeName = "ThemeBF";
            this.grpOpzioni.Click += new System.EventHandler(this.grpOpzioni_Click);
            //
            // grpImpostazioni
            //
            this.grpImpostazioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpImpostazioni.Controls.Add(this.txtDescrizionePassStrong);
            this.grpImpostazioni.Controls.Add(this.btnReset);
            this.grpImpostazioni.Controls.Add(this.radLabel20);
            this.grpImpostazioni.Controls.Add(this.cmbTipologiaLogAccessi);
            this.grpImpostazioni.Controls.Add(this.txtGiorniMaxNoLogin);
            this.grpImpostazioni.Controls.Add(this.radLabel3);
            this.grpImpostazioni.Controls.Add(this.txtNumeroPasswordUsate);
            this.grpImpostazioni.Controls.Add(this.radLabel2);
            this.grpImpostazioni.Controls.Add(this.txtGiorniScadenzaPassword);
            this.grpImpostazioni.Controls.Add(this.radLabel1);
            this.grpImpostazioni.Controls.Add(this.txtLunghezzaMinimaPassword);
            this.grpImpostazioni.Controls.Add(this.radLabel8);
            this.grpImpostazioni.Controls.Add(this.chkPasswordStrong);
            this.grpImpostazioni.Enabled = false;
            this.grpImpostazioni.FooterImageIndex = -1;
            this.grpImpostazioni.FooterImageKey = "";
            this.grpImpostazioni.HeaderImageIndex = -1;
            this.grpImpostazioni.HeaderImageKey = "";
            this.grpImpostazioni.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grpImpostazioni.HeaderText = "";
            this.grpImpostazioni.Location = new System.Drawing.Point(10, 70);
            this.grpImpostazioni.MinimumSize = new System.Drawing.Size(560, 0);
            this.grpImpostazioni.Name = "grpImpostazioni";
            this.grpImpostazioni.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpImpostazioni.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.grpImpostazioni.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpImpostazioni.Size = new System.Drawing.Size(716, 211);
            this.grpImpostazioni.TabIndex = 52;
            this.grpImpostazioni.ThemeName = "ThemeBF";
            //
            // txtDescrizionePassStrong
            //
            this.txtDescrizionePassStrong.Enabled = false;
            this.txtDescrizionePassStrong.Location = new System.Drawing.Point(406, 21);
            this.txtDescrizionePassStrong.Multiline = true;
            this.txtDescrizionePassStrong.Name = "txtDescrizionePassStrong";
            this.txtDescrizionePassStrong.RootElement.StretchVertically = true;
            this.txtDescrizionePassStrong.Size = new System.Drawing.Size(305, 143);
            this.txtDescrizionePassStrong.TabIndex = 64;
            this.txtDescrizionePassStrong.TabStop = false;
            //
            // btnReset
            //
            this.btnReset.Location = new System.Drawing.Point(555, 170);
            this.btnReset.Name = "btnReset";
            this.btnReset.Size = new System.Drawing.Size(130, 24);
            this.btnReset.TabIndex = 63;
            this.btnReset.Text = "Reset valori iniziali";
            this.btnReset.Click += new System.EventHandler(this.btnReset_Click);
            //
            // radLabel20
            //
            this.radLabel20.AutoSize = false;
            this.radLabel20.Location = new System.Drawing.Point(9, 161);
            this.radLabel20.Name = "radLabel20";
            this.radLabel20.Size = new System.Drawing.Size(138, 16);
            this.radLabel20.TabIndex = 61;
            this.radLabel20.Text = "Log accessi abilitato per :";
            //
            // cmbTipologiaLogAccessi
            //
            this.cmbTipologiaLogAccessi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipologiaLogAccessi.AutoSize = false;
            this.cmbTipologiaLogAccessi.DropDownAnimationEnabled = true;
            this.cmbTipologiaLogAccessi.Location = new System.Drawing.Point(216, 161);
            this.cmbTipologiaLogAccessi.Name = "cmbTipologiaLogAccessi";
            this.cmbTipologiaLogAccessi.ShowImageInEditorArea = true;
            this.cmbTipologiaLogAccessi.Size = new System.Drawing.Size(184, 16);
            this.cmbTipologiaLogAccessi.TabIndex = 62;
            this.cmbTipologiaLogAccessi.ThemeName = "ThemeBF";
            this.cmbTipologiaLogAccessi.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipologiaLogAccessi_SelectedIndexChanged);
            //
            // txtGiorniMaxNoLogin
            //
            this.txtGiorniMaxNoLogin.AutoSize = true;
            this.txtGiorniMaxNoLogin.Location = new System.Drawing.Point(216, 126);
            this.txtGiorniMaxNoLogin.MaxLength = 8;
            this.txtGiorniMaxNoLogin.Name = "txtGiorniMaxNoLogin";
            this.txtGiorniMaxNoLogin.Size = new System.Drawing.Size(184, 18);
            this.txtGiorniMaxNoLogin.TabIndex = 60;
            this.txtGiorniMaxNoLogin.TabStop = false;
            this.txtGiorniMaxNoLogin.ThemeName = "ThemeBF";
            this.txtGiorniMaxNoLogin.TextChanged += new System.EventHandler(this.txtGiorniMaxNoLogin_TextChanged);
            //
            // radLabel3
            //
            this.radLabel3.AutoSize = false;
            this.radLabel3.Location = new System.Drawing.Point(9, 124);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(189, 18);
            this.radLabel3.TabIndex = 59;
            this.radLabel3.Text = "Max num. giorni senza accedere";
            this.radLabel3.ThemeName = "ThemeBF";
            //
            // txtNumeroPasswordUsate
            //
            this.txtNumeroPasswordUsate.AutoSize = true;
            this.txtNumeroPasswordUsate.Location = new System.Drawing.Point(216, 104);
            this.txtNumeroPasswordUsate.MaxLength = 8;
            this.txtNumeroPasswordUsate.Name = "txtNumeroPasswordUsate";
            this.txtNumeroPasswordUsate.Size = new System.Drawing.Size(184, 18);
            this.txtNumeroPasswordUsate.TabIndex = 58;
            this.txtNumeroPasswordUsate.TabStop = false;
            this.txtNumeroPasswordUsate.ThemeName = "ThemeBF";
            this.txtNumeroPasswordUsate.TextChanged += new System.EventHandler(this.txtNumeroPasswordUsate_TextChanged);
            //
            // radLabel2
            //
            this.radLabel2.AutoSize = false;
            this.radLabel2.Location = new System.Drawing.Point(9, 102);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(215, 16);
            this.radLabel2.TabIndex = 57;
            this.radLabel2.Text = "Blocco su riutilizzo ultime (n) password";
            this.radLabel2.ThemeName = "ThemeBF";
            //
            // txtGiorniScadenzaPassword
            //
            this.txtGiorniScadenzaPassword.AutoSize = true;
            this.txtGiorniScadenzaPassword.Location = new System.Drawing.Point(216, 82);
            this.txtGiorniScadenzaPassword.MaxLength = 8;
            this.txtGiorniScadenzaPassword.Name = "txtGiorniScadenzaPassword";
            this.txtGiorniScadenzaPassword.Size = new System.Drawing.Size(184, 18);
            this.txtGiorniScadenzaPassword.TabIndex = 56;
            this.txtGiorniScadenzaPassword.TabStop = false;
            this.txtGiorniScadenzaPassword.ThemeName = "ThemeBF";
            this.txtGiorniScadenzaPassword.TextChanged += new System.EventHandler(this.txtGiorniScadenzaPassword_TextChanged);
            //
            // radLabel1
            //
            this.radLabel1.AutoSize = false;
            this.radLabel1.Location = new System.Drawing.Point(9, 80);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(148, 16);
            this.radLabel1.TabIndex = 55;
            this.radLabel1.Text = "Giorni scadenza password ";
            this.radLabel1.ThemeName = "ThemeBF";
            //
            // txtLunghezzaMinimaPassword
            //
            this.txtLunghezzaMinimaPassword.AutoSize = true;
            this.txtLunghezzaMinimaPassword.Location = new System.Drawing.Point(216, 58);
            this.txtLunghezzaMinimaPassword.MaxLength = 8;
            this.txtLunghezzaMinimaPassword.Name = "txtLunghezzaMinimaPassword";
            this.txtLunghezzaMinimaPassword.Size = new System.Drawing.Size(184, 18);
            this.txtLunghezzaMinimaPassword.TabIndex = 54;
            this.txtLunghezzaMinimaPassword.TabStop = false;
            this.txtLunghezzaMinimaPassword.ThemeName = "ThemeBF";
            this.txtLunghezzaMinimaPassword.TextChanged += new System.EventHandler(this.txtLunghezzaMinimaPassword_TextChanged);
            //
            // radLabel8
            //
            this.radLabel8.AutoSize = false;
            this.radLabel8.Location = new System.Drawing.Point(9, 58);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(189, 16);
            this.radLabel8.TabIndex = 53;
            this.radLabel8.Text = "Num. caratteri  minimi password";
            this.radLabel8.ThemeName = "ThemeBF";
            //
            // chkPasswordStrong
            //
            this.chkPasswordStrong.AutoSize = false;
            this.chkPasswordStrong.Location = new System.Drawing.Point(9, 21);
            this.chkPasswordStrong.Name = "chkPasswordStrong";
            this.chkPasswordStrong.Size = new System.Drawing.Size(391, 21);
            this.chkPasswordStrong.TabIndex = 52;
            this.chkPasswordStrong.Text = "Attivazione criteri sicurezza avanzati su password";
            this.chkPasswordStrong.ToggleStateChanged += new StateChangedEventHandler(this.chkPasswordStrong_ToggleStateChanged);
            //
            // chkModuloGDPR
            //
            this.chkModuloGDPR.AutoSize = false;
            this.chkModuloGDPR.Location = new System.Drawing.Point(19, 43);
            this.chkModuloGDPR.Name = "chkModuloGDPR";
            this.chkModuloGDPR.Size = new System.Drawing.Size(265, 21);
            this.chkModuloGDPR.TabIndex = 42;
            this.chkModuloGDPR.Text = "Attivazione modulo Privacy e GDPR ";
            this.chkModuloGDPR.ToggleStateChanged += new StateChangedEventHandler(this.chkModuloGDPR_ToggleStateChanged);
            //
            // radPageViewPage2
            //
            this.radPageViewPage2.Controls.Add(this.radSplitContainer2);
            this.radPageViewPage2.Location = new System.Drawing.Point(12, 38);
            this.radPageViewPage2.Name = "radPageViewPage2";
            this.radPageViewPage2.Size = new System.Drawing.Size(748, 536);
            this.radPageViewPage2.Text = "IMPOSTAZIONI LOG AZIONI";
            //
            // radSplitContainer2
            //
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(748, 536);
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            //
            // splitPanel3
            //
            this.splitPanel3.Controls.Add(this.radLabel4);
            this.splitPanel3.Controls.Add(this.cmbGruppi);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(748, 35);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2672956F);
            this.splitPanel3.SizeInfo.MaximumSize = new System.Drawing.Size(0, 35);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            //
            // radLabel4
            //
            this.radLabel4.AutoSize = false;
            this.radLabel4.Location = new System.Drawing.Point(13, 14);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(138, 16);
            this.radLabel4.TabIndex = 63;
            this.radLabel4.Text = "Gruppo";
            //
            // cmbGruppi
            //
            this.cmbGruppi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppi.AutoSize = false;
            this.cmbGruppi.DropDownAnimationEnabled = true;
            this.cmbGruppi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbGruppi.Location = new System.Drawing.Point(166, 14);
            this.cmbGruppi.Name = "cmbGruppi";
            this.cmbGruppi.ShowImageInEditorArea = true;
            this.cmbGruppi.Size = new System.Drawing.Size(228, 16);
            this.cmbGruppi.TabIndex = 64;
            this.cmbGruppi.ThemeName = "ThemeBF";
            this.cmbGruppi.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbGruppi_SelectedIndexChanged);
            //
            // splitPanel4
            //
            this.splitPanel4.Controls.Add(this.grdCategorie);
            this.splitPanel4.Location = new System.Drawing.Point(0, 38);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(748, 498);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3610063F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 120);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            //
            // grdCategorie
            //
            this.grdCategorie.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCategorie.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdCategorie.MasterTemplate.AllowAddNewRow = false;
            gridViewTextBoxColumn1.FieldName = "DescrizioneCategoria";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Categoria";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "DescrizioneCategoria";
            gridViewTextBoxColumn1.Width = 250;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "CodiceCategoria";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "CodiceCategoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "CodiceCategoria";
            gridViewTextBoxColumn2.FieldName = "CodiceGruppo";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "CodiceGruppo";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.IsVisible = false;
            gridViewTextBoxColumn2.Name = "CodiceGruppo";
            gridViewCheckBoxColumn1.FieldName = "EventoInserimento";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "Inserimento";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "EventoInserimento";
            gridViewCheckBoxColumn2.FieldName = "EventoVisualizzazione";
            gridViewCheckBoxColumn2.FormatString = "";
            gridViewCheckBoxColumn2.HeaderText = "Visualizzazione";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "EventoVisualizzazione";
            gridViewCheckBoxColumn3.FieldName = "EventoModifica";
            gridViewCheckBoxColumn3.FormatString = "";
            gridViewCheckBoxColumn3.HeaderText = "Modifica";
            gridViewCheckBoxColumn3.IsAutoGenerated = true;
            gridViewCheckBoxColumn3.Name = "EventoModifica";
            gridViewCheckBoxColumn4.FieldName = "EventoCancellazione";
            gridViewCheckBoxColumn4.FormatString = "";
            gridViewCheckBoxColumn4.HeaderText = "Cancellazione";
            gridViewCheckBoxColumn4.IsAutoGenerated = true;
            gridViewCheckBoxColumn4.Name = "EventoCancellazione";
            gridViewCheckBoxColumn5.FieldName = "EventoExport";
            gridViewCheckBoxColumn5.FormatString = "";
            gridViewCheckBoxColumn5.HeaderText = "Export";
            gridViewCheckBoxColumn5.IsAutoGenerated = true;
            gridViewCheckBoxColumn5.Name = "EventoExport";
            gridViewCheckBoxColumn6.FieldName = "EventoStampa";
            gridViewCheckBoxColumn6.FormatString = "";
            gridViewCheckBoxColumn6.HeaderText = "Stampa";
            gridViewCheckBoxColumn6.IsAutoGenerated = true;
            gridViewCheckBoxColumn6.Name = "EventoStampa";
            this.grdCategorie.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn2,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewCheckBoxColumn3,
            gridViewCheckBoxColumn4,
            gridViewCheckBoxColumn5,
            gridViewCheckBoxColumn6});
            this.grdCategorie.Name = "grdCategorie";
            this.grdCategorie.Size = new System.Drawing.Size(748, 498);
            this.grdCategorie.TabIndex = 0;
            this.grdCategorie.Text = "radGridView1";
            this.grdCategorie.CellBeginEdit += new GridViewCellCancelEventHandler(this.grdCategorie_CellBeginEdit);
            this.grdCategorie.CellEndEdit += new GridViewCellEventHandler(this.grdCategorie_CellEndEdit);
            //
            // pageImpostaCategoriaDocumenti
            //
            this.pageImpostaCategoriaDocumenti.Controls.Add(this.radSplitContainer3);
            this.pageImpostaCategoriaDocumenti.Location = new System.Drawing.Point(12, 38);
            this.pageImpostaCategoriaDocumenti.Name = "pageImpostaCategoriaDocumenti";
            this.pageImpostaCategoriaDocumenti.Size = new System.Drawing.Size(748, 536);
            this.pageImpostaCategoriaDocumenti.Text = "IMPOSTAZIONI CRIPTAGGIO";
            //
            // radSplitContainer3
            //
            this.radSplitContainer3.Controls.Add(this.splitPanel5);
            this.radSplitContainer3.Controls.Add(this.splitPanel6);
            this.radSplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer3.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer3.Name = "radSplitContainer3";
            this.radSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer3.Size = new System.Drawing.Size(748, 536);
            this.radSplitContainer3.TabIndex = 284;
            this.radSplitContainer3.TabStop = false;
            this.radSplitContainer3.Text = "radSplitContainer3";
            //
            // splitPanel5
            //
            this.splitPanel5.Controls.Add(this.grdDocumentiCriptati);
            this.splitPanel5.Location = new System.Drawing.Point(0, 0);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(748, 503);
            this.splitPanel5.TabIndex = 0;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            //
            // grdDocumentiCriptati
            //
            this.grdDocumentiCriptati.BackColor = System.Drawing.Color.White;
            this.grdDocumentiCriptati.Cursor = System.Windows.Forms.Cursors.Default;
            this.grdDocumentiCriptati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDocumentiCriptati.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.grdDocumentiCriptati.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(39)))), ((int)(((byte)(45)))), ((int)(((byte)(52)))));
            this.grdDocumentiCriptati.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.grdDocumentiCriptati.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdDocumentiCriptati.MasterTemplate.AllowAddNewRow = false;
            gridViewDecimalColumn2.DataType = typeof(int?);
            gridViewDecimalColumn2.EnableExpressionEditor = false;
            gridViewDecimalColumn2.FieldName = "Codice";
            gridViewDecimalColumn2.HeaderText = "Codice Categoria";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Codice";
            gridViewDecimalColumn2.ReadOnly = true;
            gridViewTextBoxColumn3.EnableExpressionEditor = false;
            gridViewTextBoxColumn3.FieldName = "Descrizione";
            gridViewTextBoxColumn3.HeaderText = "Descrizione";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "Descrizione";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 250;
            gridViewDecimalColumn3.DataType = typeof(int?);
            gridViewDecimalColumn3.EnableExpressionEditor = false;
            gridViewDecimalColumn3.FieldName = "CartellaCorrente";
            gridViewDecimalColumn3.HeaderText = "CartellaCorrente";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "CartellaCorrente";
            gridViewDecimalColumn4.DataType = typeof(int?);
            gridViewDecimalColumn4.EnableExpressionEditor = false;
            gridViewDecimalColumn4.FieldName = "ProgressivoFile";
            gridViewDecimalColumn4.HeaderText = "ProgressivoFile";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.IsVisible = false;
            gridViewDecimalColumn4.Name = "ProgressivoFile";
            gridViewCheckBoxColumn7.EnableExpressionEditor = false;
            gridViewCheckBoxColumn7.FieldName = "Versioning";
            gridViewCheckBoxColumn7.HeaderText = "Categoria con Revisioni";
            gridViewCheckBoxColumn7.IsAutoGenerated = true;
            gridViewCheckBoxColumn7.MinWidth = 20;
            gridViewCheckBoxColumn7.Name = "Versioning";
            gridViewCheckBoxColumn7.ReadOnly = true;
            gridViewCheckBoxColumn7.Width = 100;
            gridViewCheckBoxColumn8.EnableExpressionEditor = false;
            gridViewCheckBoxColumn8.FieldName = "Selected";
            gridViewCheckBoxColumn8.HeaderText = "Selected";
            gridViewCheckBoxColumn8.IsAutoGenerated = true;
            gridViewCheckBoxColumn8.IsVisible = false;
            gridViewCheckBoxColumn8.MinWidth = 20;
            gridViewCheckBoxColumn8.Name = "Selected";
            gridViewTextBoxColumn4.EnableExpressionEditor = false;
            gridViewTextBoxColumn4.FieldName = "TipoProtocollo";
            gridViewTextBoxColumn4.HeaderText = "TipoProtocollo";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "TipoProtocollo";
            gridViewTextBoxColumn5.EnableExpressionEditor = false;
            gridViewTextBoxColumn5.FieldName = "SerieProtocollo";
            gridViewTextBoxColumn5.HeaderText = "SerieProtocollo";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "SerieProtocollo";
            gridViewCheckBoxColumn9.EnableExpressionEditor = false;
            gridViewCheckBoxColumn9.FieldName = "AmmettiCambioProtocollo";
            gridViewCheckBoxColumn9.HeaderText = "AmmettiCambioProtocollo";
            gridViewCheckBoxColumn9.IsAutoGenerated = true;
            gridViewCheckBoxColumn9.IsVisible = false;
            gridViewCheckBoxColumn9.MinWidth = 20;
            gridViewCheckBoxColumn9.Name = "AmmettiCambioProtocollo";
            gridViewCheckBoxColumn10.EnableExpressionEditor = false;
            gridViewCheckBoxColumn10.FieldName = "DocumentiCriptati";
            gridViewCheckBoxColumn10.HeaderText = "Documenti criptati";
            gridViewCheckBoxColumn10.IsAutoGenerated = true;
            gridViewCheckBoxColumn10.MinWidth = 20;
            gridViewCheckBoxColumn10.Name = "DocumentiCriptati";
            gridViewCheckBoxColumn10.Width = 200;
            gridViewDecimalColumn5.DataType = typeof(int);
            gridViewDecimalColumn5.EnableExpressionEditor = false;
            gridViewDecimalColumn5.FieldName = "NumeroMesiValiditaDocumenti";
            gridViewDecimalColumn5.HeaderText = "N. mesi validita documenti";
            gridViewDecimalColumn5.IsAutoGenerated = true;
            gridViewDecimalColumn5.Name = "NumeroMesiValiditaDocumenti";
            gridViewDecimalColumn5.Width = 200;
            this.grdDocumentiCriptati.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn2,
            gridViewTextBoxColumn3,
            gridViewDecimalColumn3,
            gridViewDecimalColumn4,
            gridViewCheckBoxColumn7,
            gridViewCheckBoxColumn8,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewCheckBoxColumn9,
            gridViewCheckBoxColumn10,
            gridViewDecimalColumn5});
            this.grdDocumentiCriptati.Name = "grdDocumentiCriptati";
            // 
            // 
            // 
            this.grdDocumentiCriptati.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.grdDocumentiCriptati.Size = new System.Drawing.Size(748, 503);
            this.grdDocumentiCriptati.TabIndex = 1;
            this.grdDocumentiCriptati.Text = "radGridView1";
            this.grdDocumentiCriptati.CellEndEdit += new GridViewCellEventHandler(this.grdDocumentiCriptati_CellEndEdit);
            //
            // splitPanel6
            //
            this.splitPanel6.Controls.Add(this.prBarElaborazione);
            this.splitPanel6.Location = new System.Drawing.Point(0, 506);
            this.splitPanel6.Name = "splitPanel6";
            this.splitPanel6.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel6.Size = new System.Drawing.Size(748, 30);
            this.splitPanel6.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel6.TabIndex = 1;
            this.splitPanel6.TabStop = false;
            this.splitPanel6.Text = "splitPanel6";
            //
            // prBarElaborazione
            //
            this.prBarElaborazione.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.prBarElaborazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarElaborazione.Dock = System.Windows.Forms.DockStyle.Fill;
            this.prBarElaborazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.prBarElaborazione.ImageIndex = -1;
            this.prBarElaborazione.ImageKey = "";
            this.prBarElaborazione.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarElaborazione.ImageScalingSize = new System.Drawing.Size(0, 0);
            this.prBarElaborazione.Location = new System.Drawing.Point(0, 0);
            this.prBarElaborazione.Name = "prBarElaborazione";
            this.prBarElaborazione.SeparatorColor1 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor2 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor3 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor4 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorWidth = 0;
            this.prBarElaborazione.ShowProgressIndicators = true;
            this.prBarElaborazione.Size = new System.Drawing.Size(748, 30);
            this.prBarElaborazione.Step = 1;
            this.prBarElaborazione.StepWidth = 13;
            this.prBarElaborazione.SweepAngle = 120;
            this.prBarElaborazione.TabIndex = 283;
            this.prBarElaborazione.Text = " ";
            //
            // frm_ImpostazioniGDPR
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(772, 614);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = NomeClasse;
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Privacy e GDPR";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_ImpostazioniGDPR_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ImpostazioniGDPR_FormClosed);

            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pgViewParametri)).EndInit();
            this.pgViewParametri.ResumeLayout(false);
            this.radPageViewPage1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).EndInit();
            this.grpOpzioni.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioni)).EndInit();
            this.grpImpostazioni.ResumeLayout(false);
            this.grpImpostazioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizionePassStrong)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReset)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel20)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipologiaLogAccessi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGiorniMaxNoLogin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroPasswordUsate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGiorniScadenzaPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLunghezzaMinimaPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkPasswordStrong)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkModuloGDPR)).EndInit();
            this.radPageViewPage2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).EndInit();
            this.pageImpostaCategoriaDocumenti.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).EndInit();
            this.radSplitContainer3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDocumentiCriptati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).EndInit();
            this.splitPanel6.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
