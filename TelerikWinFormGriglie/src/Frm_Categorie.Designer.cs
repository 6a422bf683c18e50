namespace TelerikWinFormGriglie
{
    partial class Frm_Categorie
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Designer generated code

        /// <summary>
        ///     Required method for Designer support - do not modify
        ///     the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Categorie));
            Telerik.WinControls.Data.SortDescriptor sortDescriptor1 = new Telerik.WinControls.Data.SortDescriptor();
            this.radCommandBar = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElementMenu = new Telerik.WinControls.UI.CommandBarRowElement();
            this.cmdBarGenerale = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNuovaCategoria = new Telerik.WinControls.UI.CommandBarButton();
            this.btnModificaCategoria = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarRiga = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarDiritti = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnDiritti_Gruppo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDiritti_Ditta = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisibilitaUtente = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRegolaNomeFile = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDuplicazioneCategoria = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarModifica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaModifica = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaCategoria = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarNuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btn_SalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btn_SalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnMappaturaBarcode = new Telerik.WinControls.UI.CommandBarButton();
            this.btnGestioneCampiTabellaBase = new Telerik.WinControls.UI.CommandBarButton();
            this.btnGestioneCampiPersonalizzati = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAssociazioneTabBase = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarGrafica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.radSplitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlTesta = new Telerik.WinControls.UI.RadPanel();
            this.gbProtocollo = new Telerik.WinControls.UI.RadGroupBox();
            this.chkAbilitaModificaProtocollo = new Telerik.WinControls.UI.RadCheckBox();
            this.txtSerieProtocollo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlCategoriaTipo = new Telerik.WinControls.UI.RadDropDownList();
            this.chkRinomina = new Telerik.WinControls.UI.RadCheckBox();
            this.chkVersion = new Telerik.WinControls.UI.RadCheckBox();
            this.txtCodiceCategoria = new Telerik.WinControls.UI.RadTextBox();
            this.txtRinomina = new Telerik.WinControls.UI.RadTextBox();
            this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCampoCorrente = new Telerik.WinControls.UI.RadLabel();
            this.btnSpostaGiu = new Telerik.WinControls.UI.RadButton();
            this.btnSpostaSu = new Telerik.WinControls.UI.RadButton();
            this.txtNomeCategoria = new Telerik.WinControls.UI.RadTextBox();
            this.lblNuovaCategoria = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlGriglia = new Telerik.WinControls.UI.RadPanel();
            this.grdCategoria = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).BeginInit();
            this.radSplitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).BeginInit();
            this.pnlTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbProtocollo)).BeginInit();
            this.gbProtocollo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaModificaProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerieProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRinomina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVersion)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRinomina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCampoCorrente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaGiu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaSu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).BeginInit();
            this.pnlGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radCommandBar
            // 
            this.radCommandBar.AutoSize = true;
            this.radCommandBar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radCommandBar.Location = new System.Drawing.Point(0, 0);
            this.radCommandBar.Name = "radCommandBar";
            this.radCommandBar.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElementMenu,
            this.commandBarRowElementMenu});
            this.radCommandBar.Size = new System.Drawing.Size(998, 33);
            this.radCommandBar.TabIndex = 14;
            this.radCommandBar.ThemeName = "ThemeBF";
            // 
            // commandBarRowElementMenu
            // 
            this.commandBarRowElementMenu.DisplayName = null;
            this.commandBarRowElementMenu.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElementMenu.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.cmdBarGenerale,
            this.cmdBarRiga,
            this.cmdBarDiritti,
            this.cmdBarModifica,
            this.cmdBarNuova,
            this.commandBarStripElement1,
            this.cmdBarGrafica});
            this.commandBarRowElementMenu.Text = "";
            // 
            // cmdBarGenerale
            // 
            this.cmdBarGenerale.DisplayName = "commandBarStripElement2";
            this.cmdBarGenerale.FloatingForm = null;
            this.cmdBarGenerale.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNuovaCategoria,
            this.btnModificaCategoria});
            this.cmdBarGenerale.Name = "commandBarStripElement2";
            this.cmdBarGenerale.Text = "";
            // 
            // btnNuovaCategoria
            // 
            this.btnNuovaCategoria.AccessibleDescription = "NUOVA CATEGORIA";
            this.btnNuovaCategoria.AccessibleName = "NUOVA CATEGORIA";
            this.btnNuovaCategoria.DisplayName = "NUOVA TABELLA BASE";
            this.btnNuovaCategoria.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaCategoria.Image")));
            this.btnNuovaCategoria.Name = "btnNuovaCategoria";
            this.btnNuovaCategoria.Tag = "Nuova categoria";
            this.btnNuovaCategoria.Text = "Nuova categoria";
            this.btnNuovaCategoria.ToolTipText = "Nuova categoria";
            this.btnNuovaCategoria.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaCategoria.Click += new System.EventHandler(this.btnNuovaCategoria_Click);
            // 
            // btnModificaCategoria
            // 
            this.btnModificaCategoria.AccessibleDescription = "MODIFICA CATEGORIA";
            this.btnModificaCategoria.AccessibleName = "MODIFICA CATEGORIA";
            this.btnModificaCategoria.DisplayName = "MODIFICA CATEGORIA";
            this.btnModificaCategoria.Image = ((System.Drawing.Image)(resources.GetObject("btnModificaCategoria.Image")));
            this.btnModificaCategoria.Name = "btnModificaCategoria";
            this.btnModificaCategoria.Tag = "Modifica categoria";
            this.btnModificaCategoria.Text = "Modifica categoria";
            this.btnModificaCategoria.ToolTipText = "Modifica categoria";
            this.btnModificaCategoria.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnModificaCategoria.Click += new System.EventHandler(this.btnModificaCategoria_Click);
            // 
            // cmdBarRiga
            // 
            this.cmdBarRiga.DisplayName = "commandBarStripElement3";
            this.cmdBarRiga.FloatingForm = null;
            this.cmdBarRiga.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaRiga,
            this.btnEliminaRiga,
            this.btnRipristinaRiga});
            this.cmdBarRiga.Name = "commandBarStripElement3";
            this.cmdBarRiga.Text = "";
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayName = "SALVA RIGA";
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaCampo_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ELIMINA RIGA";
            this.btnEliminaRiga.AccessibleName = "ELIMINA RIGA";
            this.btnEliminaRiga.DisplayName = "ELIMINA RIGA";
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnCancellaCampo_Click);
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.AccessibleDescription = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.AccessibleName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.DisplayName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Tag = "Ripristina riga";
            this.btnRipristinaRiga.Text = "Ripristina riga";
            this.btnRipristinaRiga.ToolTipText = "Ripristina riga";
            this.btnRipristinaRiga.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaCampo_Click);
            // 
            // cmdBarDiritti
            // 
            this.cmdBarDiritti.DisplayName = "commandBarStripElement6";
            this.cmdBarDiritti.FloatingForm = null;
            this.cmdBarDiritti.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnDiritti_Gruppo,
            this.btnDiritti_Ditta,
            this.btnVisibilitaUtente,
            this.btnRegolaNomeFile,
            this.btnDuplicazioneCategoria});
            this.cmdBarDiritti.Name = "commandBarStripElement6";
            this.cmdBarDiritti.Text = "";
            // 
            // btnDiritti_Gruppo
            // 
            this.btnDiritti_Gruppo.AccessibleDescription = "DIRITTO GRUPPO";
            this.btnDiritti_Gruppo.AccessibleName = "DIRITTO GRUPPO";
            this.btnDiritti_Gruppo.DisplayName = "DIRITTO GRUPPO";
            this.btnDiritti_Gruppo.Image = ((System.Drawing.Image)(resources.GetObject("btnDiritti_Gruppo.Image")));
            this.btnDiritti_Gruppo.Name = "btnDiritti_Gruppo";
            this.btnDiritti_Gruppo.Tag = "Imposta diritti gruppi per questa categoria";
            this.btnDiritti_Gruppo.Text = " Imposta diritti gruppi per questa categoria";
            this.btnDiritti_Gruppo.ToolTipText = "Imposta diritti gruppi per questa categoria";
            this.btnDiritti_Gruppo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDiritti_Gruppo.Click += new System.EventHandler(this.btnDirittiGruppo_Click);
            // 
            // btnDiritti_Ditta
            // 
            this.btnDiritti_Ditta.AccessibleDescription = "DIRITTI DITTA";
            this.btnDiritti_Ditta.AccessibleName = "DIRITTI DITTA";
            this.btnDiritti_Ditta.DisplayName = "commandBarButton12";
            this.btnDiritti_Ditta.Image = ((System.Drawing.Image)(resources.GetObject("btnDiritti_Ditta.Image")));
            this.btnDiritti_Ditta.Name = "btnDiritti_Ditta";
            this.btnDiritti_Ditta.Tag = "Imposta diritti ditta per questa categoria";
            this.btnDiritti_Ditta.Text = "Imposta diritti ditta per questa categoria";
            this.btnDiritti_Ditta.ToolTipText = "Imposta diritti ditta per questa categoria";
            this.btnDiritti_Ditta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDiritti_Ditta.Click += new System.EventHandler(this.btnDirittiDitta_Click);
            // 
            // btnVisibilitaUtente
            // 
            this.btnVisibilitaUtente.AccessibleDescription = "IMPOSTA DIRITTI UTENTE PER QUESTA CATEGORIA";
            this.btnVisibilitaUtente.AccessibleName = "IMPOSTA DIRITTI UTENTE PER QUESTA CATEGORIA";
            this.btnVisibilitaUtente.DisplayName = "commandBarButton11";
            this.btnVisibilitaUtente.Image = ((System.Drawing.Image)(resources.GetObject("btnVisibilitaUtente.Image")));
            this.btnVisibilitaUtente.Name = "btnVisibilitaUtente";
            this.btnVisibilitaUtente.Tag = "Visibilità utente";
            this.btnVisibilitaUtente.Text = "Visibilità utente";
            this.btnVisibilitaUtente.ToolTipText = "Visibilità utente";
            this.btnVisibilitaUtente.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisibilitaUtente.Click += new System.EventHandler(this.btnDirittiUtente_Click);
            // 
            // btnRegolaNomeFile
            // 
            this.btnRegolaNomeFile.AccessibleDescription = "REGOLA NOME FILE";
            this.btnRegolaNomeFile.AccessibleName = "REGOLA NOME FILE";
            this.btnRegolaNomeFile.DisplayName = "REGOLA NOME FILE";
            this.btnRegolaNomeFile.Image = ((System.Drawing.Image)(resources.GetObject("btnRegolaNomeFile.Image")));
            this.btnRegolaNomeFile.Name = "btnRegolaNomeFile";
            this.btnRegolaNomeFile.Tag = "Regola nome file";
            this.btnRegolaNomeFile.Text = "Regola nome file";
            this.btnRegolaNomeFile.ToolTipText = "Regola nome file";
            this.btnRegolaNomeFile.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRegolaNomeFile.Click += new System.EventHandler(this.btnRegolaNomeFile_Click);
            // 
            // btnDuplicazioneCategoria
            // 
            this.btnDuplicazioneCategoria.AccessibleDescription = "DUPLICAZIONE CATEGORIA";
            this.btnDuplicazioneCategoria.AccessibleName = "DUPLICAZIONE CATEGORIA";
            this.btnDuplicazioneCategoria.DisplayName = "DUPLICAZIONE CATEGORIA";
            this.btnDuplicazioneCategoria.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicazioneCategoria.Image")));
            this.btnDuplicazioneCategoria.Name = "btnDuplicazioneCategoria";
            this.btnDuplicazioneCategoria.Tag = "Duplicazione categoria";
            this.btnDuplicazioneCategoria.Text = "Duplicazione categoria";
            this.btnDuplicazioneCategoria.ToolTipText = "Duplicazione categoria";
            this.btnDuplicazioneCategoria.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDuplicazioneCategoria.Click += new System.EventHandler(this.btnDuplicazioneCategoria_Click);
            // 
            // cmdBarModifica
            // 
            this.cmdBarModifica.DisplayName = "commandBarStripElement7";
            this.cmdBarModifica.FloatingForm = null;
            this.cmdBarModifica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaModifica,
            this.btnEliminaCategoria});
            this.cmdBarModifica.Name = "commandBarStripElement7";
            this.cmdBarModifica.Text = "";
            this.cmdBarModifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaModifica
            // 
            this.btnSalvaModifica.AccessibleDescription = "SALVA MODIFICA";
            this.btnSalvaModifica.AccessibleName = "SALVA MODIFICA";
            this.btnSalvaModifica.DisplayName = "SALVA MODIFICA";
            this.btnSalvaModifica.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaModifica.Image")));
            this.btnSalvaModifica.Name = "btnSalvaModifica";
            this.btnSalvaModifica.Tag = "Salva modifica";
            this.btnSalvaModifica.Text = "Salva modifica";
            this.btnSalvaModifica.ToolTipText = "Salva modifica";
            this.btnSalvaModifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaModifica.Click += new System.EventHandler(this.btnSalvaModifica_Click);
            // 
            // btnEliminaCategoria
            // 
            this.btnEliminaCategoria.AccessibleDescription = "ELIMINA CATEGORIA";
            this.btnEliminaCategoria.AccessibleName = "ELIMINA CATEGORIA";
            this.btnEliminaCategoria.DisplayName = "ELIMINA CATEGORIA";
            this.btnEliminaCategoria.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaCategoria.Image")));
            this.btnEliminaCategoria.Name = "btnEliminaCategoria";
            this.btnEliminaCategoria.Tag = "Elimina categoria";
            this.btnEliminaCategoria.Text = "Elimina categoria";
            this.btnEliminaCategoria.ToolTipText = "Elimina categoria";
            this.btnEliminaCategoria.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaCategoria.Click += new System.EventHandler(this.btnEliminaCategoria_Click);
            // 
            // cmdBarNuova
            // 
            this.cmdBarNuova.DisplayName = "commandBarStripElement8";
            this.cmdBarNuova.FloatingForm = null;
            this.cmdBarNuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btn_SalvaCreaNuova,
            this.btn_SalvaNuovaEsci});
            this.cmdBarNuova.Name = "commandBarStripElement8";
            this.cmdBarNuova.Text = "";
            // 
            // btn_SalvaCreaNuova
            // 
            this.btn_SalvaCreaNuova.AccessibleDescription = "CREA NUOVA";
            this.btn_SalvaCreaNuova.AccessibleName = "CREA NUOVA";
            this.btn_SalvaCreaNuova.DisplayName = "commandBarButton14";
            this.btn_SalvaCreaNuova.Image = ((System.Drawing.Image)(resources.GetObject("btn_SalvaCreaNuova.Image")));
            this.btn_SalvaCreaNuova.Name = "btn_SalvaCreaNuova";
            this.btn_SalvaCreaNuova.Tag = "Salva e crea nuova";
            this.btn_SalvaCreaNuova.Text = "Salva e crea nuova";
            this.btn_SalvaCreaNuova.ToolTipText = "Salva e crea nuova";
            this.btn_SalvaCreaNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btn_SalvaCreaNuova.Click += new System.EventHandler(this.btnSalvaCreaNuova_Click);
            // 
            // btn_SalvaNuovaEsci
            // 
            this.btn_SalvaNuovaEsci.AccessibleDescription = "NUOVA E E SCI";
            this.btn_SalvaNuovaEsci.AccessibleName = "NUOVA E E SCI";
            this.btn_SalvaNuovaEsci.DisplayName = "NUOVA E E SCI";
            this.btn_SalvaNuovaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btn_SalvaNuovaEsci.Image")));
            this.btn_SalvaNuovaEsci.Name = "btn_SalvaNuovaEsci";
            this.btn_SalvaNuovaEsci.Tag = "Salva nuova ed esci";
            this.btn_SalvaNuovaEsci.Text = "Salva nuova ed esci";
            this.btn_SalvaNuovaEsci.ToolTipText = "Salva nuova ed esci";
            this.btn_SalvaNuovaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btn_SalvaNuovaEsci.Click += new System.EventHandler(this.btnSalvaNuovaEsci_Click);
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnMappaturaBarcode,
            this.btnGestioneCampiTabellaBase,
            this.btnGestioneCampiPersonalizzati,
            this.btnAssociazioneTabBase});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // btnMappaturaBarcode
            // 
            this.btnMappaturaBarcode.AccessibleDescription = "btnMappaturaBarcode";
            this.btnMappaturaBarcode.AccessibleName = "btnMappaturaBarcode";
            this.btnMappaturaBarcode.DisplayName = "commandBarButton1";
            this.btnMappaturaBarcode.Image = ((System.Drawing.Image)(resources.GetObject("btnMappaturaBarcode.Image")));
            this.btnMappaturaBarcode.Name = "btnMappaturaBarcode";
            this.btnMappaturaBarcode.Tag = "Mappatura barcode";
            this.btnMappaturaBarcode.Text = "Mappatura barcode";
            this.btnMappaturaBarcode.ToolTipText = "Mappatura barcode";
            this.btnMappaturaBarcode.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnMappaturaBarcode.Click += new System.EventHandler(this.btnMappaturaBarcode_Click);
            //
            // btnGestioneCampiTabellaBase
            //
            this.btnGestioneCampiTabellaBase.AccessibleDescription = "Gestione campi tabella di base";
            this.btnGestioneCampiTabellaBase.AccessibleName = "Gestione campi tabella di base";
            this.btnGestioneCampiTabellaBase.DisplayName = "commandBarButton1";
            this.btnGestioneCampiTabellaBase.Image = ((System.Drawing.Image)(resources.GetObject("btnGestioneCampiTabellaBase.Image")));
            this.btnGestioneCampiTabellaBase.Name = "btnGestioneCampiTabellaBase";
            this.btnGestioneCampiTabellaBase.Tag = "Gestione campi tabella di base";
            this.btnGestioneCampiTabellaBase.Text = "Gestione campi tabella di base";
            this.btnGestioneCampiTabellaBase.ToolTipText = "Gestione campi tabella di base";
            this.btnGestioneCampiTabellaBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGestioneCampiTabellaBase.Click += new System.EventHandler(this.btnGestioneCampiTabellaBase_Click);
            // 
            // btnGestioneCampiPersonalizzati
            // 
            this.btnGestioneCampiPersonalizzati.AccessibleDescription = "Gestione campi personalizzati";
            this.btnGestioneCampiPersonalizzati.AccessibleName = "Gestione campi personalizzati";
            this.btnGestioneCampiPersonalizzati.DisplayName = "commandBarButton1";
            this.btnGestioneCampiPersonalizzati.Image = ((System.Drawing.Image)(resources.GetObject("btnGestioneCampiPersonalizzati.Image")));
            this.btnGestioneCampiPersonalizzati.Name = "btnGestioneCampiPersonalizzati";
            this.btnGestioneCampiPersonalizzati.Tag = "Gestione campi personalizzati";
            this.btnGestioneCampiPersonalizzati.Text = "Gestione campi personalizzati";
            this.btnGestioneCampiPersonalizzati.ToolTipText = "Gestione campi personalizzati";
            this.btnGestioneCampiPersonalizzati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGestioneCampiPersonalizzati.Click += new System.EventHandler(this.btnGestioneCampiPersonalizzati_Click);
            // 
            // btnAssociazioneTabBase
            // 
            this.btnAssociazioneTabBase.AccessibleDescription = "AssociazioneTabBase";
            this.btnAssociazioneTabBase.AccessibleName = "AssociazioneTabBase";
            this.btnAssociazioneTabBase.DisplayName = "commandBarButton1";
            this.btnAssociazioneTabBase.Image = Properties.Resources.TipiFileGestiti_rollOver_;
            this.btnAssociazioneTabBase.Name = "btnAssociazioneTabBase";
            this.btnAssociazioneTabBase.Text = "commandBarButton1";
            this.btnAssociazioneTabBase.ToolTipText = "Associazione tabelle di base per gestione file multiplo";
            this.btnAssociazioneTabBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssociazioneTabBase.Click += new System.EventHandler(this.btnAssociazioneTabBase_Click);
            // 
            // cmdBarGrafica
            // 
            this.cmdBarGrafica.DisplayName = "commandBarStripElement1";
            this.cmdBarGrafica.FloatingForm = null;
            this.cmdBarGrafica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaEsci});
            this.cmdBarGrafica.Name = "commandBarStripElement1";
            this.cmdBarGrafica.Text = "";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "Esci";
            this.btnSalvaEsci.AccessibleName = "Esci";
            this.btnSalvaEsci.DisplayName = "commandBarButton1";
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Esci";
            this.btnSalvaEsci.Text = "Esci";
            this.btnSalvaEsci.ToolTipText = "Esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // radSplitContainer
            // 
            this.radSplitContainer.Controls.Add(this.splitPanel2);
            this.radSplitContainer.Controls.Add(this.splitPanel3);
            this.radSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer.Name = "radSplitContainer";
            this.radSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer.RootElement.MinSize = new System.Drawing.Size(25, 100);
            this.radSplitContainer.Size = new System.Drawing.Size(998, 534);
            this.radSplitContainer.SizeInfo.MinimumSize = new System.Drawing.Size(25, 100);
            this.radSplitContainer.SplitterWidth = 4;
            this.radSplitContainer.TabIndex = 13;
            this.radSplitContainer.TabStop = false;
            this.radSplitContainer.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.AutoScroll = true;
            this.splitPanel2.AutoScrollMinSize = new System.Drawing.Size(0, 50);
            this.splitPanel2.Controls.Add(this.pnlTesta);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MaxSize = new System.Drawing.Size(0, 134);
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 54);
            this.splitPanel2.Size = new System.Drawing.Size(998, 134);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 134);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2467653F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 134);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 134);
            this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -65);
            this.splitPanel2.TabIndex = 2;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // pnlTesta
            // 
            this.pnlTesta.Controls.Add(this.gbProtocollo);
            this.pnlTesta.Controls.Add(this.chkRinomina);
            this.pnlTesta.Controls.Add(this.chkVersion);
            this.pnlTesta.Controls.Add(this.txtCodiceCategoria);
            this.pnlTesta.Controls.Add(this.txtRinomina);
            this.pnlTesta.Controls.Add(this.cmbCategoria);
            this.pnlTesta.Controls.Add(this.lblCampoCorrente);
            this.pnlTesta.Controls.Add(this.btnSpostaGiu);
            this.pnlTesta.Controls.Add(this.btnSpostaSu);
            this.pnlTesta.Controls.Add(this.txtNomeCategoria);
            this.pnlTesta.Controls.Add(this.lblNuovaCategoria);
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTesta.Location = new System.Drawing.Point(0, 0);
            this.pnlTesta.MinimumSize = new System.Drawing.Size(0, 100);
            this.pnlTesta.Name = "pnlTesta";
            this.pnlTesta.RootElement.MinSize = new System.Drawing.Size(0, 100);
            this.pnlTesta.Size = new System.Drawing.Size(998, 134);
            this.pnlTesta.TabIndex = 13;
            this.pnlTesta.ThemeName = "ThemeBF";
            // 
            // gbProtocollo
            // 
            this.gbProtocollo.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbProtocollo.Controls.Add(this.chkAbilitaModificaProtocollo);
            this.gbProtocollo.Controls.Add(this.txtSerieProtocollo);
            this.gbProtocollo.Controls.Add(this.radLabel4);
            this.gbProtocollo.Controls.Add(this.radLabel3);
            this.gbProtocollo.Controls.Add(this.ddlCategoriaTipo);
            this.gbProtocollo.FooterImageIndex = -1;
            this.gbProtocollo.FooterImageKey = "";
            this.gbProtocollo.HeaderImageIndex = -1;
            this.gbProtocollo.HeaderImageKey = "";
            this.gbProtocollo.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.gbProtocollo.HeaderText = "Associazione Categoria - Protocollo";
            this.gbProtocollo.Location = new System.Drawing.Point(645, 39);
            this.gbProtocollo.Name = "gbProtocollo";
            this.gbProtocollo.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.gbProtocollo.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.gbProtocollo.Size = new System.Drawing.Size(341, 81);
            this.gbProtocollo.TabIndex = 47;
            this.gbProtocollo.Text = "Associazione Categoria - Protocollo";
            // 
            // chkAbilitaModificaProtocollo
            // 
            this.chkAbilitaModificaProtocollo.Location = new System.Drawing.Point(176, 53);
            this.chkAbilitaModificaProtocollo.Name = "chkAbilitaModificaProtocollo";
            this.chkAbilitaModificaProtocollo.Size = new System.Drawing.Size(150, 16);
            this.chkAbilitaModificaProtocollo.TabIndex = 48;
            this.chkAbilitaModificaProtocollo.Text = "Abilita Modifica Protocollo";
            this.chkAbilitaModificaProtocollo.ThemeName = "ThemeBF";
            // 
            // txtSerieProtocollo
            // 
            this.txtSerieProtocollo.Location = new System.Drawing.Point(64, 52);
            this.txtSerieProtocollo.Name = "txtSerieProtocollo";
            this.txtSerieProtocollo.Size = new System.Drawing.Size(106, 20);
            this.txtSerieProtocollo.TabIndex = 46;
            this.txtSerieProtocollo.TabStop = false;
            this.txtSerieProtocollo.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.Enabled = false;
            this.radLabel4.Location = new System.Drawing.Point(5, 52);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(33, 16);
            this.radLabel4.TabIndex = 45;
            this.radLabel4.Text = "Serie";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel3.Location = new System.Drawing.Point(5, 22);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(28, 16);
            this.radLabel3.TabIndex = 17;
            this.radLabel3.Text = "Tipo";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // ddlCategoriaTipo
            // 
            this.ddlCategoriaTipo.DropDownAnimationEnabled = true;
            this.ddlCategoriaTipo.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlCategoriaTipo.Location = new System.Drawing.Point(64, 22);
            this.ddlCategoriaTipo.Name = "ddlCategoriaTipo";
            this.ddlCategoriaTipo.ShowImageInEditorArea = true;
            this.ddlCategoriaTipo.Size = new System.Drawing.Size(262, 16);
            this.ddlCategoriaTipo.TabIndex = 16;
            this.ddlCategoriaTipo.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlCategoriaTipo_SelectedIndexChanged);
            // 
            // chkRinomina
            // 
            this.chkRinomina.Location = new System.Drawing.Point(29, 88);
            this.chkRinomina.Name = "chkRinomina";
            this.chkRinomina.Size = new System.Drawing.Size(68, 16);
            this.chkRinomina.TabIndex = 21;
            this.chkRinomina.Text = "Rinomina";
            this.chkRinomina.ThemeName = "ThemeBF";
            this.chkRinomina.Visible = false;
            this.chkRinomina.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkRinomina_ToggleStateChanged);
            // 
            // chkVersion
            // 
            this.chkVersion.Location = new System.Drawing.Point(494, 87);
            this.chkVersion.Name = "chkVersion";
            this.chkVersion.Size = new System.Drawing.Size(131, 16);
            this.chkVersion.TabIndex = 20;
            this.chkVersion.Text = "Revisioni automatiche";
            this.chkVersion.ThemeName = "ThemeBF";
            // 
            // txtCodiceCategoria
            // 
            this.txtCodiceCategoria.Enabled = false;
            this.txtCodiceCategoria.Location = new System.Drawing.Point(111, 49);
            this.txtCodiceCategoria.Name = "txtCodiceCategoria";
            this.txtCodiceCategoria.Size = new System.Drawing.Size(35, 20);
            this.txtCodiceCategoria.TabIndex = 9;
            this.txtCodiceCategoria.TabStop = false;
            this.txtCodiceCategoria.ThemeName = "ThemeBF";
            // 
            // txtRinomina
            // 
            this.txtRinomina.Location = new System.Drawing.Point(117, 84);
            this.txtRinomina.Name = "txtRinomina";
            this.txtRinomina.Size = new System.Drawing.Size(150, 20);
            this.txtRinomina.TabIndex = 8;
            this.txtRinomina.TabStop = false;
            this.txtRinomina.Text = "Nuovo nome tabella";
            this.txtRinomina.ThemeName = "ThemeBF";
            this.txtRinomina.Visible = false;
            // 
            // cmbCategoria
            // 
            this.cmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbCategoria.DropDownAnimationEnabled = true;
            this.cmbCategoria.Location = new System.Drawing.Point(152, 51);
            this.cmbCategoria.Name = "cmbCategoria";
            this.cmbCategoria.ShowImageInEditorArea = true;
            this.cmbCategoria.Size = new System.Drawing.Size(150, 16);
            this.cmbCategoria.TabIndex = 15;
            this.cmbCategoria.ThemeName = "ThemeBF";
            this.cmbCategoria.Visible = false;
            this.cmbCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCategoria_SelectedIndexChanged);
            // 
            // lblCampoCorrente
            // 
            this.lblCampoCorrente.Location = new System.Drawing.Point(322, 87);
            this.lblCampoCorrente.Name = "lblCampoCorrente";
            this.lblCampoCorrente.Size = new System.Drawing.Size(114, 16);
            this.lblCampoCorrente.TabIndex = 13;
            this.lblCampoCorrente.Text = "CAMPO CORRENTE";
            // 
            // btnSpostaGiu
            // 
            this.btnSpostaGiu.BackColor = System.Drawing.Color.Transparent;
            this.btnSpostaGiu.Image = ((System.Drawing.Image)(resources.GetObject("btnSpostaGiu.Image")));
            this.btnSpostaGiu.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSpostaGiu.Location = new System.Drawing.Point(463, 83);
            this.btnSpostaGiu.Name = "btnSpostaGiu";
            this.btnSpostaGiu.Size = new System.Drawing.Size(25, 25);
            this.btnSpostaGiu.TabIndex = 11;
            this.btnSpostaGiu.ThemeName = "ThemeBF";
            this.btnSpostaGiu.Click += new System.EventHandler(this.btnSpostaGiu_Click);
            // 
            // btnSpostaSu
            // 
            this.btnSpostaSu.BackColor = System.Drawing.Color.White;
            this.btnSpostaSu.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnSpostaSu.BackgroundImage")));
            this.btnSpostaSu.Image = ((System.Drawing.Image)(resources.GetObject("btnSpostaSu.Image")));
            this.btnSpostaSu.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSpostaSu.Location = new System.Drawing.Point(437, 83);
            this.btnSpostaSu.Name = "btnSpostaSu";
            this.btnSpostaSu.Size = new System.Drawing.Size(25, 25);
            this.btnSpostaSu.TabIndex = 10;
            this.btnSpostaSu.ThemeName = "ThemeBF";
            this.btnSpostaSu.Click += new System.EventHandler(this.btnSpostaSu_Click);
            // 
            // txtNomeCategoria
            // 
            this.txtNomeCategoria.Location = new System.Drawing.Point(151, 49);
            this.txtNomeCategoria.Name = "txtNomeCategoria";
            this.txtNomeCategoria.Size = new System.Drawing.Size(150, 20);
            this.txtNomeCategoria.TabIndex = 7;
            this.txtNomeCategoria.TabStop = false;
            this.txtNomeCategoria.ThemeName = "ThemeBF";
            // 
            // lblNuovaCategoria
            // 
            this.lblNuovaCategoria.Location = new System.Drawing.Point(16, 51);
            this.lblNuovaCategoria.Name = "lblNuovaCategoria";
            this.lblNuovaCategoria.Size = new System.Drawing.Size(89, 16);
            this.lblNuovaCategoria.TabIndex = 8;
            this.lblNuovaCategoria.Text = "Nome Categoria";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.pnlGriglia);
            this.splitPanel3.Location = new System.Drawing.Point(0, 138);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(998, 396);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.2467653F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 272);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // pnlGriglia
            // 
            this.pnlGriglia.Controls.Add(this.grdCategoria);
            this.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGriglia.Location = new System.Drawing.Point(0, 0);
            this.pnlGriglia.Name = "pnlGriglia";
            this.pnlGriglia.Size = new System.Drawing.Size(998, 396);
            this.pnlGriglia.TabIndex = 1;
            this.pnlGriglia.Text = "radPanel1";
            // 
            // grdCategoria
            // 
            this.grdCategoria.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdCategoria.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdCategoria.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCategoria.Location = new System.Drawing.Point(0, 0);
            this.grdCategoria.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCategoria.MasterTemplate.AllowAddNewRow = false;
            this.grdCategoria.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdCategoria.MasterTemplate.MultiSelect = true;
            this.grdCategoria.MasterTemplate.ShowGroupedColumns = true;
            this.grdCategoria.MasterTemplate.ShowHeaderCellButtons = true;
            sortDescriptor1.PropertyName = "Posizione";
            this.grdCategoria.MasterTemplate.SortDescriptors.AddRange(new Telerik.WinControls.Data.SortDescriptor[] {
            sortDescriptor1});
            this.grdCategoria.Name = "grdCategoria";
            this.grdCategoria.ShowHeaderCellButtons = true;
            this.grdCategoria.Size = new System.Drawing.Size(998, 396);
            this.grdCategoria.TabIndex = 1;
            this.grdCategoria.ThemeName = "ThemeBF";
            this.grdCategoria.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdCategoria_CellFormatting);
            this.grdCategoria.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCategoria_CellBeginEdit);
            this.grdCategoria.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCategoria_CellEndEdit);
            this.grdCategoria.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCategoria_RowValidating);
            this.grdCategoria.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdCategoria_CellValidating);
            this.grdCategoria.DoubleClick += new System.EventHandler(this.grdCategoria_DoubleClick);
            // 
            // Frm_Categorie
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(998, 534);
            this.Controls.Add(this.radCommandBar);
            this.Controls.Add(this.radSplitContainer);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Bold);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "GESTIONE STRUTTURA CATEGORIE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Categorie_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Categorie_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).EndInit();
            this.radSplitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).EndInit();
            this.pnlTesta.ResumeLayout(false);
            this.pnlTesta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbProtocollo)).EndInit();
            this.gbProtocollo.ResumeLayout(false);
            this.gbProtocollo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaModificaProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerieProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRinomina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVersion)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRinomina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCampoCorrente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaGiu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaSu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).EndInit();
            this.pnlGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadPanel pnlGriglia;
        private Telerik.WinControls.UI.RadGridView grdCategoria;
        private Telerik.WinControls.UI.RadPanel pnlTesta;
        private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
        private Telerik.WinControls.UI.RadLabel lblCampoCorrente;
        private Telerik.WinControls.UI.RadButton btnSpostaGiu;
        private Telerik.WinControls.UI.RadButton btnSpostaSu;
        private Telerik.WinControls.UI.RadTextBox txtNomeCategoria;
        private Telerik.WinControls.UI.RadLabel lblNuovaCategoria;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElementMenu;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarGenerale;
        private Telerik.WinControls.UI.CommandBarButton btnNuovaCategoria;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarRiga;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaRiga;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarDiritti;
        private Telerik.WinControls.UI.CommandBarButton btnDiritti_Gruppo;
        private Telerik.WinControls.UI.CommandBarButton btnDiritti_Ditta;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarModifica;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaModifica;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaCategoria;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarNuova;
        private Telerik.WinControls.UI.CommandBarButton btn_SalvaCreaNuova;
        private Telerik.WinControls.UI.CommandBarButton btn_SalvaNuovaEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer;
        private Telerik.WinControls.UI.RadCommandBar radCommandBar;
        private Telerik.WinControls.UI.RadTextBox txtRinomina;
        private Telerik.WinControls.UI.RadTextBox txtCodiceCategoria;
        private Telerik.WinControls.UI.CommandBarButton btnVisibilitaUtente;
        private Telerik.WinControls.UI.CommandBarButton btnRegolaNomeFile;
        private Telerik.WinControls.UI.CommandBarButton btnModificaCategoria;
        private Telerik.WinControls.UI.CommandBarButton btnDuplicazioneCategoria;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarGrafica;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaEsci;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.RadCheckBox chkVersion;
        private Telerik.WinControls.UI.RadCheckBox chkRinomina;
        private Telerik.WinControls.UI.CommandBarButton btnMappaturaBarcode;
        private Telerik.WinControls.UI.CommandBarButton btnGestioneCampiTabellaBase;
        private Telerik.WinControls.UI.CommandBarButton btnGestioneCampiPersonalizzati;
        private Telerik.WinControls.UI.CommandBarButton btnAssociazioneTabBase;
        private Telerik.WinControls.UI.RadGroupBox gbProtocollo;
        private Telerik.WinControls.UI.RadTextBox txtSerieProtocollo;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList ddlCategoriaTipo;
        private Telerik.WinControls.UI.RadCheckBox chkAbilitaModificaProtocollo;
    }
}
