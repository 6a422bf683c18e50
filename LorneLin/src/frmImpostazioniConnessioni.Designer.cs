namespace LorneLin
{
    partial class frmImpostazioniConnessioni
    {
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadWizard wzdIntegrazioneBus;
        private System.Windows.Forms.Panel panel2;
        private Telerik.WinControls.UI.WizardPage wzdPageImpostazioniconnessione;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadGridView grdDatabase;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadTextBox txtUserName;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtDataBase;
        private Telerik.WinControls.UI.RadDropDownList ddltipoAutenticazione;
        private Telerik.WinControls.UI.RadTextBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtCodice;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlTipoConnesssione;
        private Telerik.WinControls.UI.RadLabel lblPathAgg;
        private Telerik.WinControls.UI.RadLabel lblPathRpt;
        private Telerik.WinControls.UI.RadButton btnTestConnessione;
        private Telerik.WinControls.UI.RadButton btnCancella;
        private Telerik.WinControls.UI.RadButton btnIntegrazionidisponibili;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadTextBox txtDescrizione;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadButton btnFiltraAgg;
        private Telerik.WinControls.UI.RadButton btnFiltraRpt;
        private Telerik.WinControls.UI.RadTextBox txtPathAgg;
        private Telerik.WinControls.UI.RadTextBox txtPathRpt;
        private System.Windows.Forms.Panel panel1;
        private Telerik.WinControls.UI.WizardPage wzdPageVerificaIntegarazioni;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadGridView grdCompatibilita;
        private Telerik.WinControls.UI.RadLabel lblAnomalie;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadLabel lblNonProcedere;
        private Telerik.WinControls.UI.RadButton btnImportConnessioniPersonalizzate;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private System.Windows.Forms.Panel panel3;
        private Telerik.WinControls.UI.WizardPage wzpTermina;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer3;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private System.Windows.Forms.DataGridView grdElencoIntegrazioni;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.RadButton btnViewLog;
        private Telerik.WinControls.UI.RadButton btnAttivaintegrazione;
        private Telerik.WinControls.UI.RadGroupBox gbPath;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadGroupBox gbGestione;
        private Telerik.WinControls.UI.RadGroupBox gbMenuFE;
        private Telerik.WinControls.UI.RadTextBox txtPosizioneMenuFE;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        private Telerik.WinControls.UI.RadLabel lblIntegrazioniAttive;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadButton btnNuovo;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private System.Windows.Forms.DataGridViewTextBoxColumn DescrizioneFase;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadCheckBox chkSBC;

        // InitializeComponent written from the controls and handlers the form's code uses (the designer's own is not in the repo):
        // a wizard of three pages, the connections, the check of the integrations and the update.
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniConnessioni));
            this.wzdIntegrazioneBus = new Telerik.WinControls.UI.RadWizard();
            this.wzdPageImpostazioniconnessione = new Telerik.WinControls.UI.WizardPage();
            this.wzdPageVerificaIntegarazioni = new Telerik.WinControls.UI.WizardPage();
            this.wzpTermina = new Telerik.WinControls.UI.WizardPage();
            this.panel2 = new System.Windows.Forms.Panel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.grdDatabase = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.gbGestione = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTipoConnesssione = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtCodice = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.txtDescrizione = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtServer = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtDataBase = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.ddltipoAutenticazione = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.txtUserName = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.chkSBC = new Telerik.WinControls.UI.RadCheckBox();
            this.gbPath = new Telerik.WinControls.UI.RadGroupBox();
            this.lblPathAgg = new Telerik.WinControls.UI.RadLabel();
            this.txtPathAgg = new Telerik.WinControls.UI.RadTextBox();
            this.btnFiltraAgg = new Telerik.WinControls.UI.RadButton();
            this.lblPathRpt = new Telerik.WinControls.UI.RadLabel();
            this.txtPathRpt = new Telerik.WinControls.UI.RadTextBox();
            this.btnFiltraRpt = new Telerik.WinControls.UI.RadButton();
            this.gbMenuFE = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.txtPosizioneMenuFE = new Telerik.WinControls.UI.RadTextBox();
            this.btnNuovo = new Telerik.WinControls.UI.RadButton();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnCancella = new Telerik.WinControls.UI.RadButton();
            this.btnTestConnessione = new Telerik.WinControls.UI.RadButton();
            this.btnImportConnessioniPersonalizzate = new Telerik.WinControls.UI.RadButton();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.grdCompatibilita = new Telerik.WinControls.UI.RadGridView();
            this.lblAnomalie = new Telerik.WinControls.UI.RadLabel();
            this.lblNonProcedere = new Telerik.WinControls.UI.RadLabel();
            this.lblIntegrazioniAttive = new Telerik.WinControls.UI.RadLabel();
            this.btnIntegrazionidisponibili = new Telerik.WinControls.UI.RadButton();
            this.btnAttivaintegrazione = new Telerik.WinControls.UI.RadButton();
            this.radSplitContainer3 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.grdElencoIntegrazioni = new System.Windows.Forms.DataGridView();
            this.DescrizioneFase = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.splitPanel6 = new Telerik.WinControls.UI.SplitPanel();
            this.btnViewLog = new Telerik.WinControls.UI.RadButton();
            this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            ((System.ComponentModel.ISupportInitialize)(this.wzdIntegrazioneBus)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCompatibilita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoIntegrazioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // wzdIntegrazioneBus: each page shows its panel
            // 
            this.wzdPageImpostazioniconnessione.ContentArea = this.panel2;
            this.wzdPageImpostazioniconnessione.Name = "wzdPageImpostazioniconnessione";
            this.wzdPageImpostazioniconnessione.Text = "Impostazioni connessioni";
            this.wzdPageVerificaIntegarazioni.ContentArea = this.panel1;
            this.wzdPageVerificaIntegarazioni.Name = "wzdPageVerificaIntegarazioni";
            this.wzdPageVerificaIntegarazioni.Text = "Verifica integrazioni";
            this.wzpTermina.ContentArea = this.panel3;
            this.wzpTermina.Name = "wzpTermina";
            this.wzpTermina.Text = "Aggiornamento integrazione";
            this.wzdIntegrazioneBus.Dock = System.Windows.Forms.DockStyle.Fill;
            this.wzdIntegrazioneBus.Location = new System.Drawing.Point(0, 0);
            this.wzdIntegrazioneBus.Name = "wzdIntegrazioneBus";
            this.wzdIntegrazioneBus.Pages.AddRange(new Telerik.WinControls.UI.WizardPage[] {
            this.wzdPageImpostazioniconnessione,
            this.wzdPageVerificaIntegarazioni,
            this.wzpTermina});
            this.wzdIntegrazioneBus.Size = new System.Drawing.Size(820, 560);
            this.wzdIntegrazioneBus.TabIndex = 0;
            this.wzdIntegrazioneBus.ThemeName = "ThemeBF";
            this.wzdIntegrazioneBus.Next += new Telerik.WinControls.UI.WizardCancelEventHandler(this.wzdIntegrazioneBus_Next);
            this.wzdIntegrazioneBus.Previous += new Telerik.WinControls.UI.WizardCancelEventHandler(this.wzdIntegrazioneBus_Previous);
            this.wzdIntegrazioneBus.Finish += new System.EventHandler(this.wzdIntegrazioneBus_Finish);
            this.wzdIntegrazioneBus.Cancel += new System.EventHandler(this.wzdIntegrazioneBus_Cancel);
            this.wzdIntegrazioneBus.SelectedPageChanged += new Telerik.WinControls.UI.SelectedPageChangedEventHandler(this.wzdIntegrazioneBus_SelectedPageChanged);
            // 
            // panel2: the connections
            // 
            this.panel2.Controls.Add(this.radSplitContainer1);
            this.panel2.Name = "panel2";
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.grdDatabase);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.Size = new System.Drawing.Size(820, 170);
            // 
            // grdDatabase
            // 
            this.grdDatabase.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDatabase.MasterTemplate.AllowAddNewRow = false;
            this.grdDatabase.MasterTemplate.AllowDeleteRow = false;
            this.grdDatabase.MasterTemplate.AllowEditRow = false;
            this.grdDatabase.Name = "grdDatabase";
            this.grdDatabase.ReadOnly = true;
            this.grdDatabase.TabIndex = 0;
            this.grdDatabase.ThemeName = "ThemeBF";
            this.grdDatabase.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdDatabase_RowValidating);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.gbGestione);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.Size = new System.Drawing.Size(820, 300);
            // 
            // gbGestione
            // 
            this.gbGestione.Controls.Add(this.radLabel1);
            this.gbGestione.Controls.Add(this.ddlTipoConnesssione);
            this.gbGestione.Controls.Add(this.radLabel2);
            this.gbGestione.Controls.Add(this.txtCodice);
            this.gbGestione.Controls.Add(this.radLabel10);
            this.gbGestione.Controls.Add(this.txtDescrizione);
            this.gbGestione.Controls.Add(this.radLabel3);
            this.gbGestione.Controls.Add(this.txtServer);
            this.gbGestione.Controls.Add(this.radLabel4);
            this.gbGestione.Controls.Add(this.txtDataBase);
            this.gbGestione.Controls.Add(this.radLabel5);
            this.gbGestione.Controls.Add(this.ddltipoAutenticazione);
            this.gbGestione.Controls.Add(this.radLabel6);
            this.gbGestione.Controls.Add(this.txtUserName);
            this.gbGestione.Controls.Add(this.radLabel9);
            this.gbGestione.Controls.Add(this.txtPassword);
            this.gbGestione.Controls.Add(this.chkSBC);
            this.gbGestione.Controls.Add(this.gbPath);
            this.gbGestione.Controls.Add(this.gbMenuFE);
            this.gbGestione.Controls.Add(this.btnNuovo);
            this.gbGestione.Controls.Add(this.btnConferma);
            this.gbGestione.Controls.Add(this.btnAnnulla);
            this.gbGestione.Controls.Add(this.btnCancella);
            this.gbGestione.Controls.Add(this.btnTestConnessione);
            this.gbGestione.Controls.Add(this.btnImportConnessioniPersonalizzate);
            this.gbGestione.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbGestione.HeaderText = "Inserimento connessione";
            this.gbGestione.Name = "gbGestione";
            this.gbGestione.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 24);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(110, 18);
            this.radLabel1.Text = "Tipo connessione";
            // 
            // ddlTipoConnesssione
            // 
            this.ddlTipoConnesssione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTipoConnesssione.Location = new System.Drawing.Point(130, 22);
            this.ddlTipoConnesssione.Name = "ddlTipoConnesssione";
            this.ddlTipoConnesssione.Size = new System.Drawing.Size(150, 20);
            this.ddlTipoConnesssione.TabIndex = 1;
            this.ddlTipoConnesssione.ThemeName = "ThemeBF";
            this.ddlTipoConnesssione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTipoConnessione_SelectedIndexChanged);
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(12, 50);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(110, 18);
            this.radLabel2.Text = "Codice";
            // 
            // txtCodice
            // 
            this.txtCodice.Location = new System.Drawing.Point(130, 48);
            this.txtCodice.Name = "txtCodice";
            this.txtCodice.Size = new System.Drawing.Size(150, 20);
            this.txtCodice.TabIndex = 2;
            this.txtCodice.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.BackColor = System.Drawing.Color.Transparent;
            this.radLabel10.Location = new System.Drawing.Point(12, 76);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(110, 18);
            this.radLabel10.Text = "Descrizione";
            // 
            // txtDescrizione
            // 
            this.txtDescrizione.Location = new System.Drawing.Point(130, 74);
            this.txtDescrizione.Name = "txtDescrizione";
            this.txtDescrizione.Size = new System.Drawing.Size(250, 20);
            this.txtDescrizione.TabIndex = 3;
            this.txtDescrizione.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 102);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(110, 18);
            this.radLabel3.Text = "Server";
            // 
            // txtServer
            // 
            this.txtServer.Location = new System.Drawing.Point(130, 100);
            this.txtServer.Name = "txtServer";
            this.txtServer.Size = new System.Drawing.Size(250, 20);
            this.txtServer.TabIndex = 4;
            this.txtServer.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.BackColor = System.Drawing.Color.Transparent;
            this.radLabel4.Location = new System.Drawing.Point(12, 128);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(110, 18);
            this.radLabel4.Text = "Database";
            // 
            // txtDataBase
            // 
            this.txtDataBase.Location = new System.Drawing.Point(130, 126);
            this.txtDataBase.Name = "txtDataBase";
            this.txtDataBase.Size = new System.Drawing.Size(250, 20);
            this.txtDataBase.TabIndex = 5;
            this.txtDataBase.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.BackColor = System.Drawing.Color.Transparent;
            this.radLabel5.Location = new System.Drawing.Point(12, 154);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(110, 18);
            this.radLabel5.Text = "Autenticazione";
            // 
            // ddltipoAutenticazione
            // 
            this.ddltipoAutenticazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddltipoAutenticazione.Location = new System.Drawing.Point(130, 152);
            this.ddltipoAutenticazione.Name = "ddltipoAutenticazione";
            this.ddltipoAutenticazione.Size = new System.Drawing.Size(150, 20);
            this.ddltipoAutenticazione.TabIndex = 6;
            this.ddltipoAutenticazione.ThemeName = "ThemeBF";
            this.ddltipoAutenticazione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddltipoAutenticazione_SelectedIndexChanged);
            // 
            // radLabel6
            // 
            this.radLabel6.BackColor = System.Drawing.Color.Transparent;
            this.radLabel6.Location = new System.Drawing.Point(12, 180);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(110, 18);
            this.radLabel6.Text = "Utente";
            // 
            // txtUserName
            // 
            this.txtUserName.Location = new System.Drawing.Point(130, 178);
            this.txtUserName.Name = "txtUserName";
            this.txtUserName.Size = new System.Drawing.Size(150, 20);
            this.txtUserName.TabIndex = 7;
            this.txtUserName.ThemeName = "ThemeBF";
            // 
            // radLabel9
            // 
            this.radLabel9.BackColor = System.Drawing.Color.Transparent;
            this.radLabel9.Location = new System.Drawing.Point(12, 206);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(110, 18);
            this.radLabel9.Text = "Password";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(130, 204);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.Size = new System.Drawing.Size(150, 20);
            this.txtPassword.TabIndex = 8;
            this.txtPassword.ThemeName = "ThemeBF";
            this.txtPassword.PasswordChar = '*';
            // 
            // chkSBC
            // 
            this.chkSBC.BackColor = System.Drawing.Color.Transparent;
            this.chkSBC.Location = new System.Drawing.Point(130, 232);
            this.chkSBC.Name = "chkSBC";
            this.chkSBC.Size = new System.Drawing.Size(150, 18);
            this.chkSBC.TabIndex = 9;
            this.chkSBC.Text = "SBC";
            this.chkSBC.ThemeName = "ThemeBF";
            // 
            // gbPath
            // 
            this.gbPath.Controls.Add(this.lblPathAgg);
            this.gbPath.Controls.Add(this.txtPathAgg);
            this.gbPath.Controls.Add(this.btnFiltraAgg);
            this.gbPath.Controls.Add(this.lblPathRpt);
            this.gbPath.Controls.Add(this.txtPathRpt);
            this.gbPath.Controls.Add(this.btnFiltraRpt);
            this.gbPath.HeaderText = "Percorsi";
            this.gbPath.Location = new System.Drawing.Point(400, 16);
            this.gbPath.Name = "gbPath";
            this.gbPath.Size = new System.Drawing.Size(400, 80);
            this.gbPath.ThemeName = "ThemeBF";
            // 
            // lblPathAgg
            // 
            this.lblPathAgg.BackColor = System.Drawing.Color.Transparent;
            this.lblPathAgg.Location = new System.Drawing.Point(8, 22);
            this.lblPathAgg.Name = "lblPathAgg";
            this.lblPathAgg.Size = new System.Drawing.Size(90, 18);
            this.lblPathAgg.Text = "Aggiornamento";
            // 
            // txtPathAgg
            // 
            this.txtPathAgg.Location = new System.Drawing.Point(100, 20);
            this.txtPathAgg.Name = "txtPathAgg";
            this.txtPathAgg.Size = new System.Drawing.Size(250, 20);
            this.txtPathAgg.TabIndex = 10;
            this.txtPathAgg.ThemeName = "ThemeBF";
            // 
            // btnFiltraAgg
            // 
            this.btnFiltraAgg.Location = new System.Drawing.Point(356, 18);
            this.btnFiltraAgg.Name = "btnFiltraAgg";
            this.btnFiltraAgg.Size = new System.Drawing.Size(30, 24);
            this.btnFiltraAgg.TabIndex = 11;
            this.btnFiltraAgg.Text = "...";
            this.btnFiltraAgg.ThemeName = "ThemeBF";
            this.btnFiltraAgg.Click += new System.EventHandler(this.btnFiltraAgg_Click);
            // 
            // lblPathRpt
            // 
            this.lblPathRpt.BackColor = System.Drawing.Color.Transparent;
            this.lblPathRpt.Location = new System.Drawing.Point(8, 48);
            this.lblPathRpt.Name = "lblPathRpt";
            this.lblPathRpt.Size = new System.Drawing.Size(90, 18);
            this.lblPathRpt.Text = "Report";
            // 
            // txtPathRpt
            // 
            this.txtPathRpt.Location = new System.Drawing.Point(100, 46);
            this.txtPathRpt.Name = "txtPathRpt";
            this.txtPathRpt.Size = new System.Drawing.Size(250, 20);
            this.txtPathRpt.TabIndex = 12;
            this.txtPathRpt.ThemeName = "ThemeBF";
            // 
            // btnFiltraRpt
            // 
            this.btnFiltraRpt.Location = new System.Drawing.Point(356, 44);
            this.btnFiltraRpt.Name = "btnFiltraRpt";
            this.btnFiltraRpt.Size = new System.Drawing.Size(30, 24);
            this.btnFiltraRpt.TabIndex = 13;
            this.btnFiltraRpt.Text = "...";
            this.btnFiltraRpt.ThemeName = "ThemeBF";
            this.btnFiltraRpt.Click += new System.EventHandler(this.btnFiltraRpt_Click);
            // 
            // gbMenuFE
            // 
            this.gbMenuFE.Controls.Add(this.radLabel8);
            this.gbMenuFE.Controls.Add(this.txtPosizioneMenuFE);
            this.gbMenuFE.HeaderText = "Menu fatturazione elettronica";
            this.gbMenuFE.Location = new System.Drawing.Point(400, 104);
            this.gbMenuFE.Name = "gbMenuFE";
            this.gbMenuFE.Size = new System.Drawing.Size(400, 52);
            this.gbMenuFE.ThemeName = "ThemeBF";
            // 
            // radLabel8
            // 
            this.radLabel8.BackColor = System.Drawing.Color.Transparent;
            this.radLabel8.Location = new System.Drawing.Point(8, 22);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(90, 18);
            this.radLabel8.Text = "Posizione";
            // 
            // txtPosizioneMenuFE
            // 
            this.txtPosizioneMenuFE.Location = new System.Drawing.Point(100, 20);
            this.txtPosizioneMenuFE.Name = "txtPosizioneMenuFE";
            this.txtPosizioneMenuFE.Size = new System.Drawing.Size(250, 20);
            this.txtPosizioneMenuFE.TabIndex = 14;
            this.txtPosizioneMenuFE.ThemeName = "ThemeBF";
            // 
            // btnNuovo
            // 
            this.btnNuovo.Location = new System.Drawing.Point(400, 170);
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Size = new System.Drawing.Size(90, 24);
            this.btnNuovo.TabIndex = 15;
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.ThemeName = "ThemeBF";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(496, 170);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(90, 24);
            this.btnConferma.TabIndex = 16;
            this.btnConferma.Text = "Conferma";
            this.btnConferma.ThemeName = "ThemeBF";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(592, 170);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 17;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.ThemeName = "ThemeBF";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnCancella
            // 
            this.btnCancella.Location = new System.Drawing.Point(688, 170);
            this.btnCancella.Name = "btnCancella";
            this.btnCancella.Size = new System.Drawing.Size(90, 24);
            this.btnCancella.TabIndex = 18;
            this.btnCancella.Text = "Elimina";
            this.btnCancella.ThemeName = "ThemeBF";
            this.btnCancella.Click += new System.EventHandler(this.btnCancella_Click);
            // 
            // btnTestConnessione
            // 
            this.btnTestConnessione.Location = new System.Drawing.Point(400, 202);
            this.btnTestConnessione.Name = "btnTestConnessione";
            this.btnTestConnessione.Size = new System.Drawing.Size(186, 24);
            this.btnTestConnessione.TabIndex = 19;
            this.btnTestConnessione.Text = "Test connessione";
            this.btnTestConnessione.ThemeName = "ThemeBF";
            this.btnTestConnessione.Click += new System.EventHandler(this.btnTestConnessione_Click);
            // 
            // btnImportConnessioniPersonalizzate
            // 
            this.btnImportConnessioniPersonalizzate.Location = new System.Drawing.Point(592, 202);
            this.btnImportConnessioniPersonalizzate.Name = "btnImportConnessioniPersonalizzate";
            this.btnImportConnessioniPersonalizzate.Size = new System.Drawing.Size(186, 24);
            this.btnImportConnessioniPersonalizzate.TabIndex = 20;
            this.btnImportConnessioniPersonalizzate.Text = "Importa integrazioni personalizzate";
            this.btnImportConnessioniPersonalizzate.ThemeName = "ThemeBF";
            this.btnImportConnessioniPersonalizzate.Click += new System.EventHandler(this.btnImportConnessioniPersonalizzate_Click);
            // 
            // panel1: the check of the integrations
            // 
            this.panel1.Controls.Add(this.radSplitContainer2);
            this.panel1.Name = "panel1";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grdCompatibilita);
            this.splitPanel3.Controls.Add(this.radLabel7);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.Size = new System.Drawing.Size(820, 330);
            // 
            // radLabel7
            // 
            this.radLabel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(820, 20);
            this.radLabel7.Text = "Compatibilità delle integrazioni";
            // 
            // grdCompatibilita
            // 
            this.grdCompatibilita.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCompatibilita.MasterTemplate.AllowAddNewRow = false;
            this.grdCompatibilita.MasterTemplate.AllowDeleteRow = false;
            this.grdCompatibilita.MasterTemplate.AllowEditRow = false;
            this.grdCompatibilita.Name = "grdCompatibilita";
            this.grdCompatibilita.ReadOnly = true;
            this.grdCompatibilita.ThemeName = "ThemeBF";
            this.grdCompatibilita.RowFormatting += new Telerik.WinControls.UI.RowFormattingEventHandler(this.grdCompatibilita_RowFormatting);
            this.grdCompatibilita.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdCompatibilita_CellFormatting);
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.lblAnomalie);
            this.splitPanel4.Controls.Add(this.lblNonProcedere);
            this.splitPanel4.Controls.Add(this.lblIntegrazioniAttive);
            this.splitPanel4.Controls.Add(this.btnIntegrazionidisponibili);
            this.splitPanel4.Controls.Add(this.btnAttivaintegrazione);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.Size = new System.Drawing.Size(820, 140);
            // 
            // lblAnomalie
            // 
            this.lblAnomalie.ForeColor = System.Drawing.Color.Red;
            this.lblAnomalie.Location = new System.Drawing.Point(12, 8);
            this.lblAnomalie.Name = "lblAnomalie";
            this.lblAnomalie.Size = new System.Drawing.Size(790, 36);
            this.lblAnomalie.Text = "";
            // 
            // lblNonProcedere
            // 
            this.lblNonProcedere.ForeColor = System.Drawing.Color.Red;
            this.lblNonProcedere.Location = new System.Drawing.Point(12, 48);
            this.lblNonProcedere.Name = "lblNonProcedere";
            this.lblNonProcedere.Size = new System.Drawing.Size(790, 18);
            this.lblNonProcedere.Text = "Non è possibile procedere con l'aggiornamento dell'integrazione";
            this.lblNonProcedere.Visible = false;
            // 
            // lblIntegrazioniAttive
            // 
            this.lblIntegrazioniAttive.Location = new System.Drawing.Point(12, 72);
            this.lblIntegrazioniAttive.Name = "lblIntegrazioniAttive";
            this.lblIntegrazioniAttive.Size = new System.Drawing.Size(790, 18);
            this.lblIntegrazioniAttive.Text = "";
            // 
            // btnIntegrazionidisponibili
            // 
            this.btnIntegrazionidisponibili.Location = new System.Drawing.Point(12, 98);
            this.btnIntegrazionidisponibili.Name = "btnIntegrazionidisponibili";
            this.btnIntegrazionidisponibili.Size = new System.Drawing.Size(180, 24);
            this.btnIntegrazionidisponibili.TabIndex = 1;
            this.btnIntegrazionidisponibili.Text = "Integrazioni disponibili";
            this.btnIntegrazionidisponibili.ThemeName = "ThemeBF";
            this.btnIntegrazionidisponibili.Click += new System.EventHandler(this.btnIntegrazionidisponibili_Click);
            // 
            // btnAttivaintegrazione
            // 
            this.btnAttivaintegrazione.Location = new System.Drawing.Point(200, 98);
            this.btnAttivaintegrazione.Name = "btnAttivaintegrazione";
            this.btnAttivaintegrazione.Size = new System.Drawing.Size(180, 24);
            this.btnAttivaintegrazione.TabIndex = 2;
            this.btnAttivaintegrazione.Text = "Attiva integrazione";
            this.btnAttivaintegrazione.ThemeName = "ThemeBF";
            this.btnAttivaintegrazione.Click += new System.EventHandler(this.btnAttivaintegrazione_Click);
            // 
            // panel3: the update
            // 
            this.panel3.Controls.Add(this.radSplitContainer3);
            this.panel3.Name = "panel3";
            // 
            // radSplitContainer3
            // 
            this.radSplitContainer3.Controls.Add(this.splitPanel5);
            this.radSplitContainer3.Controls.Add(this.splitPanel6);
            this.radSplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer3.Name = "radSplitContainer3";
            this.radSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer3.ThemeName = "ThemeBF";
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.grdElencoIntegrazioni);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.Size = new System.Drawing.Size(820, 420);
            // 
            // grdElencoIntegrazioni
            // 
            this.grdElencoIntegrazioni.AllowUserToAddRows = false;
            this.grdElencoIntegrazioni.AllowUserToDeleteRows = false;
            this.grdElencoIntegrazioni.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.grdElencoIntegrazioni.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.DescrizioneFase});
            this.grdElencoIntegrazioni.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdElencoIntegrazioni.Name = "grdElencoIntegrazioni";
            this.grdElencoIntegrazioni.ReadOnly = true;
            this.grdElencoIntegrazioni.RowHeadersVisible = false;
            // 
            // DescrizioneFase
            // 
            this.DescrizioneFase.DataPropertyName = "DescrizioneFase";
            this.DescrizioneFase.HeaderText = "Fase";
            this.DescrizioneFase.Name = "DescrizioneFase";
            this.DescrizioneFase.ReadOnly = true;
            // 
            // splitPanel6
            // 
            this.splitPanel6.Controls.Add(this.btnViewLog);
            this.splitPanel6.Name = "splitPanel6";
            this.splitPanel6.Size = new System.Drawing.Size(820, 50);
            // 
            // btnViewLog
            // 
            this.btnViewLog.Location = new System.Drawing.Point(12, 12);
            this.btnViewLog.Name = "btnViewLog";
            this.btnViewLog.Size = new System.Drawing.Size(180, 24);
            this.btnViewLog.TabIndex = 1;
            this.btnViewLog.Text = "Visualizza log";
            this.btnViewLog.ThemeName = "ThemeBF";
            this.btnViewLog.Click += new System.EventHandler(this.btnViewLog_Click);
            // 
            // frmImpostazioniConnessioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(820, 560);
            this.Controls.Add(this.wzdIntegrazioneBus);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmImpostazioniConnessioni";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Integrazione Business - Business File";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostazioniConnessioni_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioniConnessioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoIntegrazioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCompatibilita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.wzdIntegrazioneBus)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
