namespace TelerikWinFormGriglie
{
    partial class Frm_MappaturaBarcode
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Componenti Windows Form Designer

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_MappaturaBarcode));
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
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.pnl = new Telerik.WinControls.UI.RadPanel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtVerificaBarcode = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.cmbTestaMappatura = new Telerik.WinControls.UI.RadDropDownList();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.txtDescrizioneMappaturaBarcode = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovaMappatura = new Telerik.WinControls.UI.RadMenuItem();
            this.btnModificaMappaturaEsistente = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaMappatura = new Telerik.WinControls.UI.RadMenuItem();
            this.btnVerificaBarcode = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).BeginInit();
            this.pnl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVerificaBarcode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestaMappatura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizioneMappaturaBarcode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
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
            this.commandBarButton1.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton1.Image")));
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
            this.commandBarButton2.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton2.Image")));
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
            this.commandBarButton3.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton3.Image")));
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
            this.commandBarButton4.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton4.Image")));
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
            this.commandBarButton5.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton5.Image")));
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
            this.commandBarButton6.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton6.Image")));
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
            this.commandBarButton8.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton8.Image")));
            this.commandBarButton8.Name = "commandBarButton8";
            this.commandBarButton8.Text = "";
            this.commandBarButton8.ToolTipText = "NUOVA TABELLA BASE";
            this.commandBarButton8.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton9
            // 
            this.commandBarButton9.DisplayName = "commandBarButton1";
            this.commandBarButton9.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton9.Image")));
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
            this.commandBarButton10.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton10.Image")));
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
            this.btnNuovoCampo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovoCampo.Image")));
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
            this.btnSalvaCampo.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaCampo.Image")));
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
            this.btnRipristinaCampo.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaCampo.Image")));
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
            this.btnCancellaCampo.Image = ((System.Drawing.Image)(resources.GetObject("btnCancellaCampo.Image")));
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
            this.btnDirittiGruppo.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiGruppo.Image")));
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
            this.btnDirittiDitta.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiDitta.Image")));
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Text = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.ToolTipText = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Title = "SELEZIONA CARTELLA";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnSalva)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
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
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnRipristina)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnEsci)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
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
            this.commandBarButton7.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton7.Image")));
            this.commandBarButton7.Name = "commandBarButton7";
            this.commandBarButton7.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 27);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(796, 294);
            this.radSplitContainer1.SplitterWidth = 4;
            this.radSplitContainer1.TabIndex = 24;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.pnl);
            this.splitPanel1.Controls.Add(this.radLabel1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(796, 40);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 40);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.385F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 40);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 40);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -171);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // pnl
            // 
            this.pnl.Controls.Add(this.radLabel2);
            this.pnl.Controls.Add(this.txtVerificaBarcode);
            this.pnl.Controls.Add(this.cmbTestaMappatura);
            this.pnl.Controls.Add(this.lblNuovaTabellaBase);
            this.pnl.Controls.Add(this.txtDescrizioneMappaturaBarcode);
            this.pnl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl.Location = new System.Drawing.Point(0, 0);
            this.pnl.Name = "pnl";
            this.pnl.Size = new System.Drawing.Size(796, 40);
            this.pnl.TabIndex = 12;
            this.pnl.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(384, 10);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(113, 16);
            this.radLabel2.TabIndex = 9;
            this.radLabel2.Text = "Barcode da verificare";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtVerificaBarcode
            // 
            this.txtVerificaBarcode.AutoSize = true;
            this.txtVerificaBarcode.Location = new System.Drawing.Point(503, 8);
            this.txtVerificaBarcode.Name = "txtVerificaBarcode";
            this.txtVerificaBarcode.Size = new System.Drawing.Size(280, 18);
            this.txtVerificaBarcode.TabIndex = 36;
            this.txtVerificaBarcode.TabStop = false;
            this.txtVerificaBarcode.ThemeName = "ThemeBF";
            // 
            // cmbTestaMappatura
            // 
            this.cmbTestaMappatura.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTestaMappatura.DropDownAnimationEnabled = true;
            this.cmbTestaMappatura.Location = new System.Drawing.Point(103, 10);
            this.cmbTestaMappatura.Name = "cmbTestaMappatura";
            this.cmbTestaMappatura.ShowImageInEditorArea = true;
            this.cmbTestaMappatura.Size = new System.Drawing.Size(261, 16);
            this.cmbTestaMappatura.TabIndex = 16;
            this.cmbTestaMappatura.ThemeName = "ThemeBF";
            this.cmbTestaMappatura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTestaMappatura_SelectedIndexChanged);
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(3, 10);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(94, 16);
            this.lblNuovaTabellaBase.TabIndex = 8;
            this.lblNuovaTabellaBase.Text = "Nome Mappatura";
            this.lblNuovaTabellaBase.ThemeName = "ThemeBF";
            // 
            // txtDescrizioneMappaturaBarcode
            // 
            this.txtDescrizioneMappaturaBarcode.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F);
            this.txtDescrizioneMappaturaBarcode.Location = new System.Drawing.Point(103, 6);
            this.txtDescrizioneMappaturaBarcode.Name = "txtDescrizioneMappaturaBarcode";
            this.txtDescrizioneMappaturaBarcode.Size = new System.Drawing.Size(261, 20);
            this.txtDescrizioneMappaturaBarcode.TabIndex = 10;
            this.txtDescrizioneMappaturaBarcode.TabStop = false;
            this.txtDescrizioneMappaturaBarcode.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(-107, 41);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(55, 16);
            this.radLabel1.TabIndex = 11;
            this.radLabel1.Text = "Categoria";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grd);
            this.splitPanel2.Location = new System.Drawing.Point(0, 44);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(796, 250);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.385F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 171);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(796, 250);
            this.grd.TabIndex = 21;
            this.grd.ThemeName = "ThemeBF";
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellValueChanged);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "Elimian riga";
            this.btnEliminaRiga.AccessibleName = "Elimian riga";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnEliminaRiga)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnNuovo
            // 
            this.btnNuovo.AccessibleDescription = "Nuova riga";
            this.btnNuovo.AccessibleName = "Nuova riga";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnNuovo)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Tag = "Nuova riga";
            this.btnNuovo.Text = "Nuova riga";
            this.btnNuovo.ToolTipText = "Nuova riga";
            this.btnNuovo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "Salva riga";
            this.btnSalvaRiga.AccessibleName = "Salva riga";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnSalvaRiga)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaMappatura,
            this.btnModificaMappaturaEsistente,
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnNuovo,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnEliminaMappatura,
            this.btnVerificaBarcode,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(796, 27);
            this.radMenuMetadato.TabIndex = 23;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnNuovaMappatura
            // 
            this.btnNuovaMappatura.AccessibleDescription = "Nuova  mappatura";
            this.btnNuovaMappatura.AccessibleName = "Nuova  mappatura";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnNuovaMappatura)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovaMappatura.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaMappatura.Image")));
            this.btnNuovaMappatura.Name = "btnNuovaMappatura";
            this.btnNuovaMappatura.Tag = "Nuova  mappatura";
            this.btnNuovaMappatura.Text = "Nuova  mappatura";
            this.btnNuovaMappatura.ToolTipText = "Nuova  mappatura";
            this.btnNuovaMappatura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaMappatura.Click += new System.EventHandler(this.btnNuovaMappatura_Click);
            // 
            // btnModificaMappaturaEsistente
            // 
            this.btnModificaMappaturaEsistente.AccessibleDescription = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.AccessibleName = "Modifica mappatura esistente";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnModificaMappaturaEsistente)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnModificaMappaturaEsistente.Image = ((System.Drawing.Image)(resources.GetObject("btnModificaMappaturaEsistente.Image")));
            this.btnModificaMappaturaEsistente.Name = "btnModificaMappaturaEsistente";
            this.btnModificaMappaturaEsistente.Tag = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.Text = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.ToolTipText = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnModificaMappaturaEsistente.Click += new System.EventHandler(this.btnModificaMappaturaEsistente_Click);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "Salva ed esci";
            this.btnSalvaEsci.AccessibleName = "Salva ed esci";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnSalvaEsci)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEliminaMappatura
            // 
            this.btnEliminaMappatura.AccessibleDescription = "Elimian mappatura";
            this.btnEliminaMappatura.AccessibleName = "Elimian mappatura";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnEliminaMappatura)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEliminaMappatura.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaMappatura.Image")));
            this.btnEliminaMappatura.Name = "btnEliminaMappatura";
            this.btnEliminaMappatura.Tag = "Elimina mappatura";
            this.btnEliminaMappatura.Text = "Elimina mappatura";
            this.btnEliminaMappatura.ToolTipText = "Elimina mappatura";
            this.btnEliminaMappatura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaMappatura.Click += new System.EventHandler(this.btnEliminaMappatura_Click);
            // 
            // btnVerificaBarcode
            // 
            this.btnVerificaBarcode.AccessibleDescription = "btnVerificaBarcode";
            this.btnVerificaBarcode.AccessibleName = "btnVerificaBarcode";
            ((Telerik.WinControls.UI.RadButtonItem)(this.btnVerificaBarcode)).DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnVerificaBarcode.Image = ((System.Drawing.Image)(resources.GetObject("btnVerificaBarcode.Image")));
            this.btnVerificaBarcode.Name = "btnVerificaBarcode";
            this.btnVerificaBarcode.Tag = "Verifica Barcode";
            this.btnVerificaBarcode.Text = "Verifica Barcode";
            this.btnVerificaBarcode.ToolTipText = "Verifica Barcode";
            this.btnVerificaBarcode.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVerificaBarcode.Click += new System.EventHandler(this.btnVerificaBarcode_Click);
            // 
            // Frm_MappaturaBarcode
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(796, 321);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_MappaturaBarcode";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "MAPPATURA BARCODE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_MappaturaBarcode_FormClosed);
            this.Load += new System.EventHandler(this.Frm_MappaturaBarcode_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).EndInit();
            this.pnl.ResumeLayout(false);
            this.pnl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVerificaBarcode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestaMappatura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizioneMappaturaBarcode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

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
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtDescrizioneMappaturaBarcode;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadPanel pnl;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnNuovo;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadDropDownList cmbTestaMappatura;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaMappatura;
        private Telerik.WinControls.UI.RadMenuItem btnModificaMappaturaEsistente;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaMappatura;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMaskedEditBox txtVerificaBarcode;
        private Telerik.WinControls.UI.RadMenuItem btnVerificaBarcode;
        private Telerik.WinControls.UI.RadLabel radLabel2;
    }
}
