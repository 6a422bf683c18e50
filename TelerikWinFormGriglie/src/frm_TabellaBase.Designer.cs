namespace TelerikWinFormGriglie
{
    partial class frm_TabellaBase
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;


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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_TabellaBase));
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
            this.radCommandBarMenu = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElementMenu = new Telerik.WinControls.UI.CommandBarRowElement();
            this.cmbBarGenerale = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNuovaTabellaBase = new Telerik.WinControls.UI.CommandBarButton();
            this.btnModificaTabelleBase = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarRiga = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNuovaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarDiritti = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnDiritti_Gruppo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDiritti_Ditta = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBar_Modifica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaModifica = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaTabellaBase = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBar_Nuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btn_SalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btn_SalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.cmbBarGrafica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.cmbGrafica = new Telerik.WinControls.UI.CommandBarDropDownList();
            this.btn_EsciSenzaSalvare = new Telerik.WinControls.UI.CommandBarButton();
            this.radSplitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlTesta = new Telerik.WinControls.UI.RadPanel();
            this.btnAssMultiplaElimina = new Telerik.WinControls.UI.RadButton();
            this.btnAssMultipla = new Telerik.WinControls.UI.RadButton();
            this.txtIdentificativoAssoicazioneMultipla = new Telerik.WinControls.UI.RadTextBox();
            this.lblIdentificativoAssoicazioneMultipla = new Telerik.WinControls.UI.RadLabel();
            this.chkRinom = new Telerik.WinControls.UI.RadCheckBox();
            this.txtRinomina = new Telerik.WinControls.UI.RadTextBox();
            this.chkSchedulazione = new Telerik.WinControls.UI.RadCheckBox();
            this.cmbTabellaBase = new Telerik.WinControls.UI.RadDropDownList();
            this.chkCaricaAutomCategorieInTabelleBase = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.chkGenerale = new Telerik.WinControls.UI.RadCheckBox();
            this.btnSpostaGiu = new Telerik.WinControls.UI.RadButton();
            this.btnSpostaSu = new Telerik.WinControls.UI.RadButton();
            this.txtNomeTabellaBase = new Telerik.WinControls.UI.RadTextBox();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlGriglia = new Telerik.WinControls.UI.RadPanel();
            this.grdTabellaBase = new Telerik.WinControls.UI.RadGridView();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBarMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).BeginInit();
            this.radSplitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).BeginInit();
            this.pnlTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssMultiplaElimina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssMultipla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIdentificativoAssoicazioneMultipla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdentificativoAssoicazioneMultipla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRinom)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRinomina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSchedulazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCaricaAutomCategorieInTabelleBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGenerale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaGiu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaSu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).BeginInit();
            this.pnlGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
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
            // radCommandBarMenu
            // 
            this.radCommandBarMenu.AutoSize = true;
            this.radCommandBarMenu.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radCommandBarMenu.Location = new System.Drawing.Point(0, 0);
            this.radCommandBarMenu.Name = "radCommandBarMenu";
            this.radCommandBarMenu.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElementMenu,
            this.commandBarRowElementMenu});
            this.radCommandBarMenu.Size = new System.Drawing.Size(998, 33);
            this.radCommandBarMenu.TabIndex = 14;
            this.radCommandBarMenu.Text = "radCommandBar1";
            this.radCommandBarMenu.ThemeName = "ThemeBF";
            // 
            // commandBarRowElementMenu
            // 
            this.commandBarRowElementMenu.DisplayName = null;
            this.commandBarRowElementMenu.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElementMenu.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.cmbBarGenerale,
            this.cmdBarRiga,
            this.cmdBarDiritti,
            this.cmdBar_Modifica,
            this.cmdBar_Nuova,
            this.cmbBarGrafica});
            this.commandBarRowElementMenu.Text = "";
            // 
            // cmbBarGenerale
            // 
            this.cmbBarGenerale.DisplayName = "cmbBarGenerale";
            this.cmbBarGenerale.EnableDragging = false;
            this.cmbBarGenerale.FloatingForm = null;
            this.cmbBarGenerale.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNuovaTabellaBase,
            this.btnModificaTabelleBase});
            this.cmbBarGenerale.Name = "commandBarStripElement2";
            this.cmbBarGenerale.ShouldPaint = true;
            this.cmbBarGenerale.Text = "";
            this.cmbBarGenerale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnNuovaTabellaBase
            // 
            this.btnNuovaTabellaBase.AccessibleDescription = "NUOVA TABELLA BASE";
            this.btnNuovaTabellaBase.AccessibleName = "NUOVA TABELLA BASE";
            this.btnNuovaTabellaBase.DisplayName = "NUOVA TABELLA BASE";
            this.btnNuovaTabellaBase.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaTabellaBase.Image")));
            this.btnNuovaTabellaBase.Name = "btnNuovaTabellaBase";
            this.btnNuovaTabellaBase.Tag = "Nuova tabella di base";
            this.btnNuovaTabellaBase.Text = "Nuova tabella di base";
            this.btnNuovaTabellaBase.ToolTipText = "Nuova tabella di base";
            this.btnNuovaTabellaBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaTabellaBase.Click += new System.EventHandler(this.btnNuovaTabellaBase_Click);
            // 
            // btnModificaTabelleBase
            // 
            this.btnModificaTabelleBase.AccessibleDescription = "MODIFICA TABELLA BASE";
            this.btnModificaTabelleBase.AccessibleName = "MODIFICA TABELLA BASE";
            this.btnModificaTabelleBase.DisplayName = "MODIFICA TABELLA BASE";
            this.btnModificaTabelleBase.Image = ((System.Drawing.Image)(resources.GetObject("btnModificaTabelleBase.Image")));
            this.btnModificaTabelleBase.Name = "btnModificaTabelleBase";
            this.btnModificaTabelleBase.Tag = "Modifica tabella di base";
            this.btnModificaTabelleBase.Text = "Modifica tabella di base";
            this.btnModificaTabelleBase.ToolTipText = "Modifica tabella di base";
            this.btnModificaTabelleBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnModificaTabelleBase.Click += new System.EventHandler(this.btnModificaTabelleBase_Click);
            // 
            // cmdBarRiga
            // 
            this.cmdBarRiga.DisplayName = "cmdBarRiga";
            this.cmdBarRiga.EnableDragging = false;
            this.cmdBarRiga.FloatingForm = null;
            this.cmdBarRiga.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristinaRiga,
            this.btnEliminaRiga});
            this.cmdBarRiga.Name = "commandBarStripElement3";
            this.cmdBarRiga.Text = "";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVO CAMPO";
            this.btnNuovaRiga.AccessibleName = "NUOVO CAMPO";
            this.btnNuovaRiga.DisplayName = "ESCI SENZA SALVARE";
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovoCampo_Click);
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
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.AccessibleDescription = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.AccessibleName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.DisplayName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.Enabled = false;
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Tag = "Ripristina";
            this.btnRipristinaRiga.Text = "Ripristina";
            this.btnRipristinaRiga.ToolTipText = "Ripristina";
            this.btnRipristinaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaCampo_Click);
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
            // cmdBarDiritti
            // 
            this.cmdBarDiritti.DisplayName = "cmdBarDiritti";
            this.cmdBarDiritti.EnableDragging = false;
            this.cmdBarDiritti.FloatingForm = null;
            this.cmdBarDiritti.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnDiritti_Gruppo,
            this.btnDiritti_Ditta});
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
            this.btnDiritti_Gruppo.Tag = "Diritti gruppo ";
            this.btnDiritti_Gruppo.Text = "Diritti gruppo ";
            this.btnDiritti_Gruppo.ToolTipText = "Diritti gruppo ";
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
            this.btnDiritti_Ditta.Tag = "Diritti ditta";
            this.btnDiritti_Ditta.Text = "Diritti ditta";
            this.btnDiritti_Ditta.ToolTipText = "Diritti ditta";
            this.btnDiritti_Ditta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDiritti_Ditta.Click += new System.EventHandler(this.btnDirittiDitta_Click);
            // 
            // cmdBar_Modifica
            // 
            this.cmdBar_Modifica.DisplayName = "commandBarStripElement7";
            this.cmdBar_Modifica.EnableDragging = false;
            this.cmdBar_Modifica.FloatingForm = null;
            this.cmdBar_Modifica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaModifica,
            this.btnEliminaTabellaBase});
            this.cmdBar_Modifica.Name = "commandBarStripElement7";
            this.cmdBar_Modifica.Text = "";
            this.cmdBar_Modifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaModifica
            // 
            this.btnSalvaModifica.AccessibleDescription = "SALVA MODIFICA";
            this.btnSalvaModifica.AccessibleName = "SALVA MODIFICA";
            this.btnSalvaModifica.DisplayName = "SALVA MODIFICA";
            this.btnSalvaModifica.Enabled = false;
            this.btnSalvaModifica.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaModifica.Image")));
            this.btnSalvaModifica.Name = "btnSalvaModifica";
            this.btnSalvaModifica.Tag = "Salva modifica";
            this.btnSalvaModifica.Text = "Salva modifica";
            this.btnSalvaModifica.ToolTipText = "Salva modifica";
            this.btnSalvaModifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaModifica.Click += new System.EventHandler(this.btnSalvaModifica_Click);
            // 
            // btnEliminaTabellaBase
            // 
            this.btnEliminaTabellaBase.AccessibleDescription = "ELIMINA TABELLA BASE";
            this.btnEliminaTabellaBase.AccessibleName = "ELIMINA TABELLA BASE";
            this.btnEliminaTabellaBase.DisplayName = "ELIMINA TABELLA BASE";
            this.btnEliminaTabellaBase.Enabled = false;
            this.btnEliminaTabellaBase.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaTabellaBase.Image")));
            this.btnEliminaTabellaBase.Name = "btnEliminaTabellaBase";
            this.btnEliminaTabellaBase.Tag = "Elimina tabella di base";
            this.btnEliminaTabellaBase.Text = "Elimina tabella di base";
            this.btnEliminaTabellaBase.ToolTipText = "Elimina tabella di base";
            this.btnEliminaTabellaBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaTabellaBase.Click += new System.EventHandler(this.btnEliminaTabellaBase_Click);
            // 
            // cmdBar_Nuova
            // 
            this.cmdBar_Nuova.DisplayName = "commandBarStripElement8";
            this.cmdBar_Nuova.EnableDragging = false;
            this.cmdBar_Nuova.FloatingForm = null;
            this.cmdBar_Nuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btn_SalvaCreaNuova,
            this.btn_SalvaNuovaEsci});
            this.cmdBar_Nuova.Name = "commandBarStripElement8";
            this.cmdBar_Nuova.Text = "";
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
            // cmbBarGrafica
            // 
            this.cmbBarGrafica.DisplayName = "commandBarStripElement2";
            this.cmbBarGrafica.EnableDragging = false;
            this.cmbBarGrafica.EnableFloating = true;
            this.cmbBarGrafica.FloatingForm = null;
            this.cmbBarGrafica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.cmbGrafica,
            this.btn_EsciSenzaSalvare});
            this.cmbBarGrafica.Name = "commandBarStripElement2";
            this.cmbBarGrafica.Text = "";
            // 
            // cmbGrafica
            // 
            this.cmbGrafica.AccessibleDescription = "cmbGrafica";
            this.cmbGrafica.AccessibleName = "cmbGrafica";
            this.cmbGrafica.DisplayName = "cmbGrafica";
            this.cmbGrafica.DropDownAnimationEnabled = true;
            this.cmbGrafica.MaxDropDownItems = 0;
            this.cmbGrafica.Name = "cmbGrafica";
            this.cmbGrafica.Text = "";
            this.cmbGrafica.ToolTipText = "Impostazioni Grafiche";
            this.cmbGrafica.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.cmbGrafica.VisibleInOverflowMenu = false;
            this.cmbGrafica.VisibleInStrip = false;
            // 
            // btn_EsciSenzaSalvare
            // 
            this.btn_EsciSenzaSalvare.AccessibleDescription = "btn_EsciSenzaSalvare";
            this.btn_EsciSenzaSalvare.AccessibleName = "btn_EsciSenzaSalvare";
            this.btn_EsciSenzaSalvare.DisplayName = "commandBarButton11";
            this.btn_EsciSenzaSalvare.Image = ((System.Drawing.Image)(resources.GetObject("btn_EsciSenzaSalvare.Image")));
            this.btn_EsciSenzaSalvare.Name = "btn_EsciSenzaSalvare";
            this.btn_EsciSenzaSalvare.Tag = "Esci";
            this.btn_EsciSenzaSalvare.Text = "Esci";
            this.btn_EsciSenzaSalvare.ToolTipText = "Esci";
            this.btn_EsciSenzaSalvare.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btn_EsciSenzaSalvare.Click += new System.EventHandler(this.btn_EsciSenzaSalvare_Click);
            // 
            // radSplitContainer
            // 
            this.radSplitContainer.Controls.Add(this.splitPanel2);
            this.radSplitContainer.Controls.Add(this.splitPanel3);
            this.radSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer.Name = "radSplitContainer";
            this.radSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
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
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 54);
            this.splitPanel2.Size = new System.Drawing.Size(998, 137);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 137);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0F, -0.2418182F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 137);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 137);
            this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -63);
            this.splitPanel2.TabIndex = 2;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // pnlTesta
            // 
            this.pnlTesta.BackColor = System.Drawing.Color.WhiteSmoke;
            this.pnlTesta.Controls.Add(this.btnAssMultiplaElimina);
            this.pnlTesta.Controls.Add(this.btnAssMultipla);
            this.pnlTesta.Controls.Add(this.txtIdentificativoAssoicazioneMultipla);
            this.pnlTesta.Controls.Add(this.lblIdentificativoAssoicazioneMultipla);
            this.pnlTesta.Controls.Add(this.chkRinom);
            this.pnlTesta.Controls.Add(this.txtRinomina);
            this.pnlTesta.Controls.Add(this.chkSchedulazione);
            this.pnlTesta.Controls.Add(this.cmbTabellaBase);
            this.pnlTesta.Controls.Add(this.chkCaricaAutomCategorieInTabelleBase);
            this.pnlTesta.Controls.Add(this.radLabel2);
            this.pnlTesta.Controls.Add(this.chkGenerale);
            this.pnlTesta.Controls.Add(this.btnSpostaGiu);
            this.pnlTesta.Controls.Add(this.btnSpostaSu);
            this.pnlTesta.Controls.Add(this.txtNomeTabellaBase);
            this.pnlTesta.Controls.Add(this.lblNuovaTabellaBase);
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTesta.Location = new System.Drawing.Point(0, 0);
            this.pnlTesta.MaximumSize = new System.Drawing.Size(0, 128);
            this.pnlTesta.MinimumSize = new System.Drawing.Size(0, 128);
            this.pnlTesta.Name = "pnlTesta";
            // 
            // 
            // 
            this.pnlTesta.RootElement.MaxSize = new System.Drawing.Size(0, 128);
            this.pnlTesta.RootElement.MinSize = new System.Drawing.Size(0, 128);
            this.pnlTesta.Size = new System.Drawing.Size(998, 128);
            this.pnlTesta.TabIndex = 13;
            this.pnlTesta.ThemeName = "ThemeBF";
            // 
            // btnAssMultiplaElimina
            // 
            this.btnAssMultiplaElimina.Location = new System.Drawing.Point(919, 96);
            this.btnAssMultiplaElimina.Name = "btnAssMultiplaElimina";
            this.btnAssMultiplaElimina.Size = new System.Drawing.Size(20, 20);
            this.btnAssMultiplaElimina.TabIndex = 31;
            this.btnAssMultiplaElimina.Tag = "ORIGINALE";
            this.btnAssMultiplaElimina.Text = "x";
            this.btnAssMultiplaElimina.Click += new System.EventHandler(this.radButton1_Click);
            // 
            // btnAssMultipla
            // 
            this.btnAssMultipla.Location = new System.Drawing.Point(893, 96);
            this.btnAssMultipla.Name = "btnAssMultipla";
            this.btnAssMultipla.Size = new System.Drawing.Size(20, 20);
            this.btnAssMultipla.TabIndex = 30;
            this.btnAssMultipla.Tag = "ORIGINALE";
            this.btnAssMultipla.Text = "...";
            this.btnAssMultipla.Visible = false;
            this.btnAssMultipla.Click += new System.EventHandler(this.btnAssMultipla_Click);
            // 
            // txtIdentificativoAssoicazioneMultipla
            // 
            this.txtIdentificativoAssoicazioneMultipla.Enabled = false;
            this.txtIdentificativoAssoicazioneMultipla.Location = new System.Drawing.Point(521, 98);
            this.txtIdentificativoAssoicazioneMultipla.Name = "txtIdentificativoAssoicazioneMultipla";
            this.txtIdentificativoAssoicazioneMultipla.Size = new System.Drawing.Size(366, 20);
            this.txtIdentificativoAssoicazioneMultipla.TabIndex = 17;
            this.txtIdentificativoAssoicazioneMultipla.TabStop = false;
            this.txtIdentificativoAssoicazioneMultipla.ThemeName = "ThemeBF";
            this.txtIdentificativoAssoicazioneMultipla.Visible = false;
            // 
            // lblIdentificativoAssoicazioneMultipla
            // 
            this.lblIdentificativoAssoicazioneMultipla.Location = new System.Drawing.Point(335, 98);
            this.lblIdentificativoAssoicazioneMultipla.Name = "lblIdentificativoAssoicazioneMultipla";
            this.lblIdentificativoAssoicazioneMultipla.Size = new System.Drawing.Size(180, 16);
            this.lblIdentificativoAssoicazioneMultipla.TabIndex = 16;
            this.lblIdentificativoAssoicazioneMultipla.Text = "Identificativo associazione multipla";
            this.lblIdentificativoAssoicazioneMultipla.ThemeName = "ThemeBF";
            this.lblIdentificativoAssoicazioneMultipla.Visible = false;
            // 
            // chkRinom
            // 
            this.chkRinom.Location = new System.Drawing.Point(37, 66);
            this.chkRinom.Name = "chkRinom";
            this.chkRinom.Size = new System.Drawing.Size(68, 16);
            this.chkRinom.TabIndex = 13;
            this.chkRinom.Text = "Rinomina";
            this.chkRinom.ThemeName = "ThemeBF";
            this.chkRinom.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkRinom_ToggleStateChanged);
            // 
            // txtRinomina
            // 
            this.txtRinomina.Location = new System.Drawing.Point(120, 63);
            this.txtRinomina.Name = "txtRinomina";
            this.txtRinomina.Size = new System.Drawing.Size(150, 20);
            this.txtRinomina.TabIndex = 8;
            this.txtRinomina.TabStop = false;
            this.txtRinomina.Text = "Nuovo nome tabella";
            this.txtRinomina.ThemeName = "ThemeBF";
            this.txtRinomina.Visible = false;
            // 
            // chkSchedulazione
            // 
            this.chkSchedulazione.Location = new System.Drawing.Point(664, 81);
            this.chkSchedulazione.Name = "chkSchedulazione";
            this.chkSchedulazione.Size = new System.Drawing.Size(95, 16);
            this.chkSchedulazione.TabIndex = 13;
            this.chkSchedulazione.Text = "Schedulazione";
            this.chkSchedulazione.ThemeName = "ThemeBF";
            this.chkSchedulazione.Visible = false;
            // 
            // cmbTabellaBase
            // 
            this.cmbTabellaBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTabellaBase.DropDownAnimationEnabled = true;
            this.cmbTabellaBase.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbTabellaBase.Location = new System.Drawing.Point(120, 39);
            this.cmbTabellaBase.Name = "cmbTabellaBase";
            this.cmbTabellaBase.ShowImageInEditorArea = true;
            this.cmbTabellaBase.Size = new System.Drawing.Size(150, 16);
            this.cmbTabellaBase.TabIndex = 15;
            this.cmbTabellaBase.ThemeName = "ThemeBF";
            this.cmbTabellaBase.Visible = false;
            this.cmbTabellaBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabellaBase_SelectedIndexChanged);
            // 
            // chkCaricaAutomCategorieInTabelleBase
            // 
            this.chkCaricaAutomCategorieInTabelleBase.Location = new System.Drawing.Point(335, 54);
            this.chkCaricaAutomCategorieInTabelleBase.Name = "chkCaricaAutomCategorieInTabelleBase";
            this.chkCaricaAutomCategorieInTabelleBase.Size = new System.Drawing.Size(593, 16);
            this.chkCaricaAutomCategorieInTabelleBase.TabIndex = 13;
            this.chkCaricaAutomCategorieInTabelleBase.Text = "Nelle categorie carica automaticamente i dati della tabella di base (es. popolamen" +
                "to automatico delle combo, ecc.)";
            this.chkCaricaAutomCategorieInTabelleBase.ThemeName = "ThemeBF";
            this.chkCaricaAutomCategorieInTabelleBase.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(37, 98);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(114, 16);
            this.radLabel2.TabIndex = 13;
            this.radLabel2.Text = "CAMPO CORRENTE";
            // 
            // chkGenerale
            // 
            this.chkGenerale.Location = new System.Drawing.Point(335, 76);
            this.chkGenerale.Name = "chkGenerale";
            this.chkGenerale.Size = new System.Drawing.Size(107, 16);
            this.chkGenerale.TabIndex = 12;
            this.chkGenerale.Text = "Tabella Generale";
            this.chkGenerale.ThemeName = "ThemeBF";
            // 
            // btnSpostaGiu
            // 
            this.btnSpostaGiu.BackColor = System.Drawing.Color.Transparent;
            this.btnSpostaGiu.Image = ((System.Drawing.Image)(resources.GetObject("btnSpostaGiu.Image")));
            this.btnSpostaGiu.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSpostaGiu.Location = new System.Drawing.Point(188, 96);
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
            this.btnSpostaSu.Location = new System.Drawing.Point(157, 96);
            this.btnSpostaSu.Name = "btnSpostaSu";
            this.btnSpostaSu.Size = new System.Drawing.Size(25, 25);
            this.btnSpostaSu.TabIndex = 10;
            this.btnSpostaSu.ThemeName = "ThemeBF";
            this.btnSpostaSu.Click += new System.EventHandler(this.btnSpostaSu_Click);
            // 
            // txtNomeTabellaBase
            // 
            this.txtNomeTabellaBase.Location = new System.Drawing.Point(120, 38);
            this.txtNomeTabellaBase.Name = "txtNomeTabellaBase";
            this.txtNomeTabellaBase.Size = new System.Drawing.Size(150, 20);
            this.txtNomeTabellaBase.TabIndex = 7;
            this.txtNomeTabellaBase.TabStop = false;
            this.txtNomeTabellaBase.ThemeName = "ThemeBF";
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 39);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(104, 16);
            this.lblNuovaTabellaBase.TabIndex = 8;
            this.lblNuovaTabellaBase.Text = "Nome Tabella base";
            this.lblNuovaTabellaBase.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.pnlGriglia);
            this.splitPanel3.Location = new System.Drawing.Point(0, 141);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(998, 393);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0F, 0.2418182F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 270);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // pnlGriglia
            // 
            this.pnlGriglia.Controls.Add(this.grdTabellaBase);
            this.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGriglia.Location = new System.Drawing.Point(0, 0);
            this.pnlGriglia.Name = "pnlGriglia";
            this.pnlGriglia.Size = new System.Drawing.Size(998, 393);
            this.pnlGriglia.TabIndex = 1;
            this.pnlGriglia.Text = "radPanel1";
            // 
            // grdTabellaBase
            // 
            this.grdTabellaBase.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdTabellaBase.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTabellaBase.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Transformation;
            this.grdTabellaBase.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdTabellaBase.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTabellaBase.MasterTemplate.AllowCellContextMenu = false;
            this.grdTabellaBase.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdTabellaBase.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdTabellaBase.MasterTemplate.EnableGrouping = false;
            this.grdTabellaBase.MasterTemplate.MultiSelect = true;
            this.grdTabellaBase.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTabellaBase.Name = "grdTabellaBase";
            this.grdTabellaBase.ShowHeaderCellButtons = true;
            this.grdTabellaBase.Size = new System.Drawing.Size(998, 393);
            this.grdTabellaBase.TabIndex = 1;
            this.grdTabellaBase.ThemeName = "ThemeBF";
            this.grdTabellaBase.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdTabellaBase_CellFormatting);
            this.grdTabellaBase.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdTabellaBase_CellBeginEdit);
            this.grdTabellaBase.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdTabellaBase_RowValidating);
            this.grdTabellaBase.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdTabellaBase_CellValidating);
            this.grdTabellaBase.UserAddingRow += new Telerik.WinControls.UI.GridViewRowCancelEventHandler(this.grdTabellaBase_UserAddingRow);
            this.grdTabellaBase.DoubleClick += new System.EventHandler(this.grdTabellaBase_DoubleClick);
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
            // frm_TabellaBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(998, 534);
            this.Controls.Add(this.radCommandBarMenu);
            this.Controls.Add(this.radSplitContainer);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_TabellaBase";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "GESTIONE STRUTTURA TABELLE BASE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_TabellaBase_FormClosed);
            this.Load += new System.EventHandler(this.frm_TabellaBase_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBarMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).EndInit();
            this.radSplitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).EndInit();
            this.pnlTesta.ResumeLayout(false);
            this.pnlTesta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssMultiplaElimina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssMultipla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIdentificativoAssoicazioneMultipla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIdentificativoAssoicazioneMultipla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRinom)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRinomina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSchedulazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCaricaAutomCategorieInTabelleBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGenerale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaGiu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaSu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).EndInit();
            this.pnlGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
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

        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.CommandBarButton btnDirittiDitta;
        private Telerik.WinControls.UI.RadPanel pnlGriglia;
        private Telerik.WinControls.UI.RadGridView grdTabellaBase;
        private Telerik.WinControls.UI.RadPanel pnlTesta;







        private Telerik.WinControls.UI.RadCheckBox chkSchedulazione;
        private Telerik.WinControls.UI.RadDropDownList cmbTabellaBase;
        private Telerik.WinControls.UI.RadCheckBox chkCaricaAutomCategorieInTabelleBase;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadCheckBox chkGenerale;
        private Telerik.WinControls.UI.RadButton btnSpostaGiu;
        private Telerik.WinControls.UI.RadButton btnSpostaSu;

        private Telerik.WinControls.UI.RadTextBox txtNomeTabellaBase;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;


        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElementMenu;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarGenerale;
        private Telerik.WinControls.UI.CommandBarButton btnNuovaTabellaBase;
        private Telerik.WinControls.UI.CommandBarButton btnModificaTabelleBase;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarRiga;
        private Telerik.WinControls.UI.CommandBarButton btnNuovaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaRiga;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarDiritti;
        private Telerik.WinControls.UI.CommandBarButton btnDiritti_Gruppo;
        private Telerik.WinControls.UI.CommandBarButton btnDiritti_Ditta;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBar_Modifica;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaModifica;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaTabellaBase;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBar_Nuova;
        private Telerik.WinControls.UI.CommandBarButton btn_SalvaCreaNuova;
        private Telerik.WinControls.UI.CommandBarButton btn_SalvaNuovaEsci;
        private Telerik.WinControls.UI.RadCommandBar radCommandBarMenu;
        private Telerik.WinControls.UI.RadTextBox txtRinomina;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarGrafica;
        private Telerik.WinControls.UI.CommandBarDropDownList cmbGrafica;
        private Telerik.WinControls.UI.CommandBarButton btn_EsciSenzaSalvare;
        private Telerik.WinControls.UI.RadCheckBox chkRinom;
        // ASSOCIAZIONE RECORD A TABELLA DI BASE 
        private Telerik.WinControls.UI.RadTextBox txtIdentificativoAssoicazioneMultipla;
        private Telerik.WinControls.UI.RadLabel lblIdentificativoAssoicazioneMultipla;
        private Telerik.WinControls.UI.RadButton btnAssMultipla;
        private Telerik.WinControls.UI.RadButton btnAssMultiplaElimina;
    }
}
