namespace TelerikWinFormGriglie
{
    partial class Frm_CartelleLavoroUtenti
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_CartelleLavoroUtenti));
            this.txtCartellaSorgente = new Telerik.WinControls.UI.RadTextBox();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.cmdBarNuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement4 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement5 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton6 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton8 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton9 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton10 = new Telerik.WinControls.UI.CommandBarButton();
            this.btnNuovoCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnCancellaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDirittiGruppo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDirittiDitta = new Telerik.WinControls.UI.CommandBarButton();
            this.radThemeManager1 = new Telerik.WinControls.RadThemeManager();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.grpImpostazioniCartelle = new Telerik.WinControls.UI.RadGroupBox();
            this.btnEstratti = new Telerik.WinControls.UI.RadButton();
            this.txtFileEstratti = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.btnModificati = new Telerik.WinControls.UI.RadButton();
            this.btnReindicizzati = new Telerik.WinControls.UI.RadButton();
            this.txtModificati = new Telerik.WinControls.UI.RadTextBox();
            this.txtReindicizzati = new Telerik.WinControls.UI.RadTextBox();
            this.btnCartellaSorgente = new Telerik.WinControls.UI.RadButton();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.btnScollegati = new Telerik.WinControls.UI.RadButton();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtScollegati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.pnlCreaModelloExcel = new Telerik.WinControls.UI.RadPanel();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.btnPartenzaSpezzamentoFile = new Telerik.WinControls.UI.RadButton();
            this.btnBaseLavoro = new Telerik.WinControls.UI.RadButton();
            this.txtBaseLavoro = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.txtSpezzamentoFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtUtente = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCopiaImpostazioniDaAltroUtente = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).BeginInit();
            this.grpImpostazioniCartelle.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnEstratti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFileEstratti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCreaModelloExcel)).BeginInit();
            this.pnlCreaModelloExcel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnPartenzaSpezzamentoFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpezzamentoFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUtente)).BeginInit();
            this.txtUtente.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtCartellaSorgente
            // 
            this.txtCartellaSorgente.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtCartellaSorgente.Location = new System.Drawing.Point(41, 50);
            this.txtCartellaSorgente.Name = "txtCartellaSorgente";
            this.txtCartellaSorgente.Size = new System.Drawing.Size(611, 20);
            this.txtCartellaSorgente.TabIndex = 5;
            this.txtCartellaSorgente.TabStop = false;
            this.txtCartellaSorgente.ThemeName = "ThemeBF";
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(122, 31);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(94, 16);
            this.lblNuovaTabellaBase.TabIndex = 8;
            this.lblNuovaTabellaBase.Text = "Cartella Sorgente";
            // 
            // cmdBarNuova
            // 
            this.cmdBarNuova.DisplayName = "commandBarStripElement4";
            this.cmdBarNuova.FloatingForm = null;
            this.cmdBarNuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaCreaNuova,
            this.btnSalvaNuovaEsci});
            this.cmdBarNuova.Name = "commandBarStripElement4";
            this.cmdBarNuova.Text = "";
            this.cmdBarNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaCreaNuova
            // 
            this.btnSalvaCreaNuova.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Image = null;
            this.btnSalvaCreaNuova.Name = "btnSalvaCreaNuova";
            this.btnSalvaCreaNuova.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaNuovaEsci
            // 
            this.btnSalvaNuovaEsci.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.AccessibleName = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.DisplayName = "commandBarButton3";
            this.btnSalvaNuovaEsci.Image = null;
            this.btnSalvaNuovaEsci.Name = "btnSalvaNuovaEsci";
            this.btnSalvaNuovaEsci.Text = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.ToolTipText = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2});
            this.commandBarStripElement1.Name = "commandBarStripElement4";
            this.commandBarStripElement1.Text = "";
            this.commandBarStripElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Image = null;
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.AccessibleName = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.DisplayName = "commandBarButton3";
            this.commandBarButton2.Image = null;
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.ToolTipText = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement4
            // 
            this.commandBarStripElement4.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement4.FloatingForm = null;
            this.commandBarStripElement4.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton3,
            this.commandBarButton4});
            this.commandBarStripElement4.Name = "commandBarStripElement4";
            this.commandBarStripElement4.Text = "";
            this.commandBarStripElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Image = null;
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.AccessibleName = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.DisplayName = "commandBarButton3";
            this.commandBarButton4.Image = null;
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.ToolTipText = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement5
            // 
            this.commandBarStripElement5.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement5.FloatingForm = null;
            this.commandBarStripElement5.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton5,
            this.commandBarButton6});
            this.commandBarStripElement5.Name = "commandBarStripElement4";
            this.commandBarStripElement5.Text = "";
            this.commandBarStripElement5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Image = null;
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton6
            // 
            this.commandBarButton6.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.AccessibleName = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.DisplayName = "commandBarButton3";
            this.commandBarButton6.Image = null;
            this.commandBarButton6.Name = "commandBarButton6";
            this.commandBarButton6.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.ToolTipText = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement3.FloatingForm = null;
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton8,
            this.commandBarButton9,
            this.commandBarButton10,
            this.btnNuovoCampo,
            this.btnSalvaCampo,
            this.btnRipristinaCampo,
            this.btnCancellaCampo,
            this.btnDirittiGruppo,
            this.btnDirittiDitta});
            this.commandBarStripElement3.Name = "commandBarStripElement1";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarButton8
            // 
            this.commandBarButton8.DisplayName = "commandBarButton1";
            this.commandBarButton8.Image = null;
            this.commandBarButton8.Name = "commandBarButton8";
            this.commandBarButton8.Text = "";
            this.commandBarButton8.ToolTipText = "NUOVA TABELLA BASE";
            this.commandBarButton8.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton9
            // 
            this.commandBarButton9.DisplayName = "commandBarButton1";
            this.commandBarButton9.Image = null;
            this.commandBarButton9.Name = "commandBarButton9";
            this.commandBarButton9.Text = "";
            this.commandBarButton9.ToolTipText = "MODIFICA TABELLA BASE";
            this.commandBarButton9.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton10
            // 
            this.commandBarButton10.AccessibleDescription = "ESCI SENZA SALVARE";
            this.commandBarButton10.AccessibleName = "ESCI SENZA SALVARE";
            this.commandBarButton10.DisplayName = "commandBarButton1";
            this.commandBarButton10.Image = null;
            this.commandBarButton10.Name = "commandBarButton10";
            this.commandBarButton10.Text = "ESCI SENZA SALVARE";
            this.commandBarButton10.ToolTipText = "ESCI SENZA SALVARE";
            this.commandBarButton10.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnNuovoCampo
            // 
            this.btnNuovoCampo.AccessibleDescription = "NUOVO CAMPO";
            this.btnNuovoCampo.AccessibleName = "NUOVO CAMPO";
            this.btnNuovoCampo.DisplayName = "NUOVO CAMPO";
            this.btnNuovoCampo.Image = null;
            this.btnNuovoCampo.Name = "btnNuovoCampo";
            this.btnNuovoCampo.Text = "NUOVO CAMPO";
            this.btnNuovoCampo.ToolTipText = "NUOVO CAMPO";
            this.btnNuovoCampo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaCampo
            // 
            this.btnSalvaCampo.AccessibleDescription = "SALVA CAMPO";
            this.btnSalvaCampo.AccessibleName = "SALVA CAMPO";
            this.btnSalvaCampo.DisplayName = "SALVA CAMPO";
            this.btnSalvaCampo.Image = null;
            this.btnSalvaCampo.Name = "btnSalvaCampo";
            this.btnSalvaCampo.Text = "SALVA CAMPO";
            this.btnSalvaCampo.ToolTipText = "SALVA CAMPO";
            this.btnSalvaCampo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRipristinaCampo
            // 
            this.btnRipristinaCampo.AccessibleDescription = "RIPRISTINA CAMPO";
            this.btnRipristinaCampo.AccessibleName = "RIPRISTINA CAMPO";
            this.btnRipristinaCampo.DisplayName = "commandBarButton1";
            this.btnRipristinaCampo.Image = null;
            this.btnRipristinaCampo.Name = "btnRipristinaCampo";
            this.btnRipristinaCampo.Text = "RIPRISTINA CAMPO";
            this.btnRipristinaCampo.ToolTipText = "RIPRISTINA CAMPO";
            this.btnRipristinaCampo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnCancellaCampo
            // 
            this.btnCancellaCampo.AccessibleDescription = "CANCELLA CAMPO";
            this.btnCancellaCampo.AccessibleName = "CANCELLA CAMPO";
            this.btnCancellaCampo.DisplayName = "commandBarButton1";
            this.btnCancellaCampo.Image = null;
            this.btnCancellaCampo.Name = "btnCancellaCampo";
            this.btnCancellaCampo.Text = "CANCELLA CAMPO";
            this.btnCancellaCampo.ToolTipText = "CANCELLA CAMPO";
            this.btnCancellaCampo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnDirittiGruppo
            // 
            this.btnDirittiGruppo.AccessibleDescription = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            this.btnDirittiGruppo.AccessibleName = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            this.btnDirittiGruppo.DisplayName = "commandBarButton1";
            this.btnDirittiGruppo.Image = null;
            this.btnDirittiGruppo.Name = "btnDirittiGruppo";
            this.btnDirittiGruppo.Text = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            this.btnDirittiGruppo.ToolTipText = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            this.btnDirittiGruppo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnDirittiDitta
            // 
            this.btnDirittiDitta.AccessibleDescription = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.AccessibleName = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.DisplayName = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.Image = null;
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Text = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.ToolTipText = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Title = "SELEZIONA CARTELLA";
            // 
            // grpImpostazioniCartelle
            // 
            this.grpImpostazioniCartelle.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpImpostazioniCartelle.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grpImpostazioniCartelle.Controls.Add(this.btnEstratti);
            this.grpImpostazioniCartelle.Controls.Add(this.txtFileEstratti);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel7);
            this.grpImpostazioniCartelle.Controls.Add(this.btnModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel6);
            this.grpImpostazioniCartelle.Controls.Add(this.btnScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel5);
            this.grpImpostazioniCartelle.Controls.Add(this.txtScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel3);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel2);
            this.grpImpostazioniCartelle.FooterImageIndex = -1;
            this.grpImpostazioniCartelle.FooterImageKey = "";
            this.grpImpostazioniCartelle.HeaderImageIndex = -1;
            this.grpImpostazioniCartelle.HeaderImageKey = "";
            this.grpImpostazioniCartelle.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grpImpostazioniCartelle.HeaderText = "Impostazioni Cartelle";
            this.grpImpostazioniCartelle.Location = new System.Drawing.Point(12, 63);
            this.grpImpostazioniCartelle.Name = "grpImpostazioniCartelle";
            this.grpImpostazioniCartelle.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.grpImpostazioniCartelle.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpImpostazioniCartelle.Size = new System.Drawing.Size(668, 283);
            this.grpImpostazioniCartelle.TabIndex = 2;
            this.grpImpostazioniCartelle.Text = "Impostazioni Cartelle";
            this.grpImpostazioniCartelle.ThemeName = "ThemeBF";
            // 
            // btnEstratti
            // 
            this.btnEstratti.Image = ((System.Drawing.Image)(resources.GetObject("btnEstratti.Image")));
            this.btnEstratti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEstratti.Location = new System.Drawing.Point(11, 239);
            this.btnEstratti.Name = "btnEstratti";
            this.btnEstratti.Size = new System.Drawing.Size(24, 24);
            this.btnEstratti.TabIndex = 16;
            this.btnEstratti.ThemeName = "ThemeBF";
            this.btnEstratti.Click += new System.EventHandler(this.btnEstratti_Click);
            // 
            // txtFileEstratti
            // 
            this.txtFileEstratti.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFileEstratti.Location = new System.Drawing.Point(41, 243);
            this.txtFileEstratti.Name = "txtFileEstratti";
            this.txtFileEstratti.Size = new System.Drawing.Size(611, 20);
            this.txtFileEstratti.TabIndex = 17;
            this.txtFileEstratti.TabStop = false;
            this.txtFileEstratti.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(11, 221);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(111, 16);
            this.radLabel7.TabIndex = 15;
            this.radLabel7.Text = "Cartella Files Estratti";
            this.radLabel7.ThemeName = "ThemeBF";
            // 
            // btnModificati
            // 
            this.btnModificati.Image = ((System.Drawing.Image)(resources.GetObject("btnModificati.Image")));
            this.btnModificati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModificati.Location = new System.Drawing.Point(11, 191);
            this.btnModificati.Name = "btnModificati";
            this.btnModificati.Size = new System.Drawing.Size(24, 24);
            this.btnModificati.TabIndex = 13;
            this.btnModificati.ThemeName = "ThemeBF";
            this.btnModificati.Click += new System.EventHandler(this.btnModificati_Click);
            // 
            // btnReindicizzati
            // 
            this.btnReindicizzati.Image = ((System.Drawing.Image)(resources.GetObject("btnReindicizzati.Image")));
            this.btnReindicizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnReindicizzati.Location = new System.Drawing.Point(11, 143);
            this.btnReindicizzati.Name = "btnReindicizzati";
            this.btnReindicizzati.Size = new System.Drawing.Size(24, 24);
            this.btnReindicizzati.TabIndex = 10;
            this.btnReindicizzati.ThemeName = "ThemeBF";
            this.btnReindicizzati.Click += new System.EventHandler(this.btnReindicizzati_Click);
            // 
            // txtModificati
            // 
            this.txtModificati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtModificati.Location = new System.Drawing.Point(41, 195);
            this.txtModificati.Name = "txtModificati";
            this.txtModificati.Size = new System.Drawing.Size(611, 20);
            this.txtModificati.TabIndex = 14;
            this.txtModificati.TabStop = false;
            this.txtModificati.ThemeName = "ThemeBF";
            // 
            // txtReindicizzati
            // 
            this.txtReindicizzati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtReindicizzati.Location = new System.Drawing.Point(41, 147);
            this.txtReindicizzati.Name = "txtReindicizzati";
            this.txtReindicizzati.Size = new System.Drawing.Size(611, 20);
            this.txtReindicizzati.TabIndex = 11;
            this.txtReindicizzati.TabStop = false;
            this.txtReindicizzati.ThemeName = "ThemeBF";
            // 
            // btnCartellaSorgente
            // 
            this.btnCartellaSorgente.Image = ((System.Drawing.Image)(resources.GetObject("btnCartellaSorgente.Image")));
            this.btnCartellaSorgente.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCartellaSorgente.Location = new System.Drawing.Point(11, 46);
            this.btnCartellaSorgente.Name = "btnCartellaSorgente";
            this.btnCartellaSorgente.Size = new System.Drawing.Size(24, 24);
            this.btnCartellaSorgente.TabIndex = 4;
            this.btnCartellaSorgente.ThemeName = "ThemeBF";
            this.btnCartellaSorgente.Click += new System.EventHandler(this.btnCartellaSorgente_Click);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(11, 173);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(123, 16);
            this.radLabel6.TabIndex = 12;
            this.radLabel6.Text = "Cartella Files Modificati";
            this.radLabel6.ThemeName = "ThemeBF";
            // 
            // btnScollegati
            // 
            this.btnScollegati.Image = ((System.Drawing.Image)(resources.GetObject("btnScollegati.Image")));
            this.btnScollegati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnScollegati.Location = new System.Drawing.Point(11, 94);
            this.btnScollegati.Name = "btnScollegati";
            this.btnScollegati.Size = new System.Drawing.Size(24, 24);
            this.btnScollegati.TabIndex = 7;
            this.btnScollegati.ThemeName = "ThemeBF";
            this.btnScollegati.Click += new System.EventHandler(this.btnScollegati_Click);
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(11, 124);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(139, 16);
            this.radLabel5.TabIndex = 9;
            this.radLabel5.Text = "Cartella Files Reindicizzati";
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // txtScollegati
            // 
            this.txtScollegati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScollegati.Location = new System.Drawing.Point(41, 98);
            this.txtScollegati.Name = "txtScollegati";
            this.txtScollegati.Size = new System.Drawing.Size(611, 20);
            this.txtScollegati.TabIndex = 8;
            this.txtScollegati.TabStop = false;
            this.txtScollegati.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(11, 28);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(94, 16);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Cartella Sorgente";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(11, 76);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(125, 16);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Cartella Files Scollegati";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // pnlCreaModelloExcel
            // 
            this.pnlCreaModelloExcel.Controls.Add(this.radGroupBox2);
            this.pnlCreaModelloExcel.Controls.Add(this.radLabel1);
            this.pnlCreaModelloExcel.Controls.Add(this.txtUtente);
            this.pnlCreaModelloExcel.Controls.Add(this.grpImpostazioniCartelle);
            this.pnlCreaModelloExcel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlCreaModelloExcel.Location = new System.Drawing.Point(0, 0);
            this.pnlCreaModelloExcel.Name = "pnlCreaModelloExcel";
            this.pnlCreaModelloExcel.Size = new System.Drawing.Size(692, 506);
            this.pnlCreaModelloExcel.TabIndex = 22;
            this.pnlCreaModelloExcel.ThemeName = "ThemeBF";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.radGroupBox2.Controls.Add(this.btnPartenzaSpezzamentoFile);
            this.radGroupBox2.Controls.Add(this.btnBaseLavoro);
            this.radGroupBox2.Controls.Add(this.txtBaseLavoro);
            this.radGroupBox2.Controls.Add(this.radLabel9);
            this.radGroupBox2.Controls.Add(this.txtSpezzamentoFile);
            this.radGroupBox2.Controls.Add(this.radLabel10);
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Cartelle Barcode";
            this.radGroupBox2.Location = new System.Drawing.Point(12, 352);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(668, 132);
            this.radGroupBox2.TabIndex = 18;
            this.radGroupBox2.Text = "Cartelle Barcode";
            this.radGroupBox2.ThemeName = "ThemeBF";
            // 
            // btnPartenzaSpezzamentoFile
            // 
            this.btnPartenzaSpezzamentoFile.Image = ((System.Drawing.Image)(resources.GetObject("btnPartenzaSpezzamentoFile.Image")));
            this.btnPartenzaSpezzamentoFile.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPartenzaSpezzamentoFile.Location = new System.Drawing.Point(11, 41);
            this.btnPartenzaSpezzamentoFile.Name = "btnPartenzaSpezzamentoFile";
            this.btnPartenzaSpezzamentoFile.Size = new System.Drawing.Size(24, 24);
            this.btnPartenzaSpezzamentoFile.TabIndex = 20;
            this.btnPartenzaSpezzamentoFile.ThemeName = "ThemeBF";
            this.btnPartenzaSpezzamentoFile.Click += new System.EventHandler(this.btnPartenzaSpezzamentoFile_Click);
            // 
            // btnBaseLavoro
            // 
            this.btnBaseLavoro.Image = ((System.Drawing.Image)(resources.GetObject("btnBaseLavoro.Image")));
            this.btnBaseLavoro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnBaseLavoro.Location = new System.Drawing.Point(11, 91);
            this.btnBaseLavoro.Name = "btnBaseLavoro";
            this.btnBaseLavoro.Size = new System.Drawing.Size(24, 24);
            this.btnBaseLavoro.TabIndex = 23;
            this.btnBaseLavoro.ThemeName = "ThemeBF";
            this.btnBaseLavoro.Click += new System.EventHandler(this.btnBaseLavoro_Click);
            // 
            // txtBaseLavoro
            // 
            this.txtBaseLavoro.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtBaseLavoro.Location = new System.Drawing.Point(41, 95);
            this.txtBaseLavoro.Name = "txtBaseLavoro";
            this.txtBaseLavoro.Size = new System.Drawing.Size(611, 20);
            this.txtBaseLavoro.TabIndex = 24;
            this.txtBaseLavoro.TabStop = false;
            this.txtBaseLavoro.ThemeName = "ThemeBF";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(11, 73);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(462, 16);
            this.radLabel9.TabIndex = 22;
            this.radLabel9.Text = "Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare l'elaborazione)";
            this.radLabel9.ThemeName = "ThemeBF";
            // 
            // txtSpezzamentoFile
            // 
            this.txtSpezzamentoFile.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSpezzamentoFile.Location = new System.Drawing.Point(41, 45);
            this.txtSpezzamentoFile.Name = "txtSpezzamentoFile";
            this.txtSpezzamentoFile.Size = new System.Drawing.Size(611, 20);
            this.txtSpezzamentoFile.TabIndex = 21;
            this.txtSpezzamentoFile.TabStop = false;
            this.txtSpezzamentoFile.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(11, 21);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(330, 16);
            this.radLabel10.TabIndex = 19;
            this.radLabel10.Text = "Cartella input (cartella in cui devono risiedere i file da analizzare)";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 38);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(40, 16);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Utente";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // txtUtente
            // 
            this.txtUtente.Controls.Add(this.radLabel4);
            this.txtUtente.Controls.Add(this.lblNuovaTabellaBase);
            this.txtUtente.Enabled = false;
            this.txtUtente.Location = new System.Drawing.Point(58, 34);
            this.txtUtente.Name = "txtUtente";
            this.txtUtente.Size = new System.Drawing.Size(311, 20);
            this.txtUtente.TabIndex = 1;
            this.txtUtente.TabStop = false;
            this.txtUtente.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(-20, 35);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(94, 16);
            this.radLabel4.TabIndex = 9;
            this.radLabel4.Text = "Cartella Sorgente";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnCopiaImpostazioniDaAltroUtente,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 27);
            this.radMenuMetadato.TabIndex = 23;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "RIPRISTINA";
            this.btnRipristina.AccessibleName = "RIPRISTINA";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnCopiaImpostazioniDaAltroUtente
            // 
            this.btnCopiaImpostazioniDaAltroUtente.AccessibleDescription = "COPIA IMPOSTAZIONI DA ALTRO UTENTE";
            this.btnCopiaImpostazioniDaAltroUtente.AccessibleName = "COPIA IMPOSTAZIONI DA ALTRO UTENTE";
            this.btnCopiaImpostazioniDaAltroUtente.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnCopiaImpostazioniDaAltroUtente.Image = ((System.Drawing.Image)(resources.GetObject("btnCopiaImpostazioniDaAltroUtente.Image")));
            this.btnCopiaImpostazioniDaAltroUtente.Name = "btnCopiaImpostazioniDaAltroUtente";
            this.btnCopiaImpostazioniDaAltroUtente.Tag = "Copia impostazioni da altro utente";
            this.btnCopiaImpostazioniDaAltroUtente.Text = "Copia impostazioni da altro utente";
            this.btnCopiaImpostazioniDaAltroUtente.ToolTipText = "Copia impostazioni da altro utente";
            this.btnCopiaImpostazioniDaAltroUtente.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCopiaImpostazioniDaAltroUtente.Click += new System.EventHandler(this.btnCopiaImpostazioniDaAltroUtente_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // commandBarButton7
            // 
            this.commandBarButton7.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Image = null;
            this.commandBarButton7.Name = "commandBarButton7";
            this.commandBarButton7.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // Frm_CartelleLavoroUtenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(692, 506);
            this.Controls.Add(this.radMenuMetadato);
            this.Controls.Add(this.pnlCreaModelloExcel);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_CartelleLavoroUtenti";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "IMPOSTA CARTELLE LAVORO UTENTI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_CartelleLavoroUtenti_FormClosed);
            this.Load += new System.EventHandler(this.Frm_CartelleLavoroUtenti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).EndInit();
            this.grpImpostazioniCartelle.ResumeLayout(false);
            this.grpImpostazioniCartelle.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnEstratti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFileEstratti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCreaModelloExcel)).EndInit();
            this.pnlCreaModelloExcel.ResumeLayout(false);
            this.pnlCreaModelloExcel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnPartenzaSpezzamentoFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpezzamentoFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUtente)).EndInit();
            this.txtUtente.ResumeLayout(false);
            this.txtUtente.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.CommandBarStripElement cmdBarNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaCreaNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaNuovaEsci;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement4;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton4;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton6;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton7;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton8;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton9;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton10;
        private Telerik.WinControls.UI.CommandBarButton btnNuovoCampo;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaCampo;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaCampo;
        private Telerik.WinControls.UI.CommandBarButton btnCancellaCampo;
        private Telerik.WinControls.UI.CommandBarButton btnDirittiGruppo;
        private Telerik.WinControls.UI.CommandBarButton btnDirittiDitta;
        private Telerik.WinControls.UI.RadTextBox txtCartellaSorgente;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private Telerik.WinControls.UI.RadButton btnCartellaSorgente;
        private Telerik.WinControls.UI.RadGroupBox grpImpostazioniCartelle;
        private Telerik.WinControls.UI.RadPanel pnlCreaModelloExcel;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtUtente;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnCopiaImpostazioniDaAltroUtente;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadButton btnModificati;
        private Telerik.WinControls.UI.RadButton btnReindicizzati;
        private Telerik.WinControls.UI.RadTextBox txtModificati;
        private Telerik.WinControls.UI.RadTextBox txtReindicizzati;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton btnScollegati;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtScollegati;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadButton btnBaseLavoro;
        private Telerik.WinControls.UI.RadTextBox txtBaseLavoro;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadButton btnPartenzaSpezzamentoFile;
        private Telerik.WinControls.UI.RadTextBox txtSpezzamentoFile;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadButton btnEstratti;
        private Telerik.WinControls.UI.RadTextBox txtFileEstratti;
        private Telerik.WinControls.UI.RadLabel radLabel7;
    }
}
