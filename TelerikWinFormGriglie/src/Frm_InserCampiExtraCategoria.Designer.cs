namespace TelerikWinFormGriglie
{
    partial class Frm_InserCampiExtraCategoria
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

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_InserCampiExtraCategoria));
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
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            this.radCommandBarMenu = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElementMenu = new Telerik.WinControls.UI.CommandBarRowElement();
            this.cmbBarGenerale = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarModifica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNuovaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBar_Nuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.radSplitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlTesta = new Telerik.WinControls.UI.RadPanel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlGriglia = new Telerik.WinControls.UI.RadPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBarMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).BeginInit();
            this.radSplitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).BeginInit();
            this.pnlGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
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
            // radCommandBarMenu
            // 
            this.radCommandBarMenu.AutoSize = true;
            this.radCommandBarMenu.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radCommandBarMenu.Location = new System.Drawing.Point(0, 0);
            this.radCommandBarMenu.Name = "radCommandBarMenu";
            this.radCommandBarMenu.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElementMenu,
            this.commandBarRowElementMenu});
            this.radCommandBarMenu.Size = new System.Drawing.Size(692, 33);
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
            this.cmdBarModifica,
            this.cmdBar_Nuova});
            this.commandBarRowElementMenu.Text = "";
            // 
            // cmbBarGenerale
            // 
            this.cmbBarGenerale.DisplayName = "commandBarStripElement2";
            this.cmbBarGenerale.FloatingForm = null;
            this.cmbBarGenerale.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaEsci});
            this.cmbBarGenerale.Name = "commandBarStripElement2";
            this.cmbBarGenerale.Text = "";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA E ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA E ESCI";
            this.btnSalvaEsci.DisplayName = "SALVA E ESCI";
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // cmdBarModifica
            // 
            this.cmdBarModifica.DisplayName = "commandBarStripElement3";
            this.cmdBarModifica.FloatingForm = null;
            this.cmdBarModifica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristinaRiga,
            this.btnEliminaRiga});
            this.cmdBarModifica.Name = "commandBarStripElement3";
            this.cmdBarModifica.Text = "";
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
            // cmdBar_Nuova
            // 
            this.cmdBar_Nuova.DisplayName = "commandBarStripElement8";
            this.cmdBar_Nuova.FloatingForm = null;
            this.cmdBar_Nuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnEsci});
            this.cmdBar_Nuova.Name = "commandBarStripElement8";
            this.cmdBar_Nuova.Text = "";
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "btnEsci";
            this.btnEsci.AccessibleName = "btnEsci";
            this.btnEsci.DisplayName = "";
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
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
            this.radSplitContainer.Size = new System.Drawing.Size(692, 366);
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
            this.splitPanel2.Size = new System.Drawing.Size(692, 30);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.4001848F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -148);
            this.splitPanel2.TabIndex = 2;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // pnlTesta
            // 
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTesta.Location = new System.Drawing.Point(0, 0);
            this.pnlTesta.MinimumSize = new System.Drawing.Size(0, 30);
            this.pnlTesta.Name = "pnlTesta";
            // 
            // 
            // 
            this.pnlTesta.RootElement.MinSize = new System.Drawing.Size(0, 30);
            this.pnlTesta.Size = new System.Drawing.Size(675, 50);
            this.pnlTesta.TabIndex = 13;
            this.pnlTesta.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.pnlGriglia);
            this.splitPanel3.Location = new System.Drawing.Point(0, 34);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 332);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.4001848F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 355);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // pnlGriglia
            // 
            this.pnlGriglia.Controls.Add(this.grd);
            this.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGriglia.Location = new System.Drawing.Point(0, 0);
            this.pnlGriglia.Name = "pnlGriglia";
            this.pnlGriglia.Size = new System.Drawing.Size(692, 332);
            this.pnlGriglia.TabIndex = 1;
            this.pnlGriglia.Text = "radPanel1";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 332);
            this.grd.TabIndex = 1;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
            this.grd.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grd_CurrentRowChanged);
            this.grd.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.grd_PreviewKeyDown);
            // 
            // Frm_InserCampiExtraCategoria
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 366);
            this.Controls.Add(this.radCommandBarMenu);
            this.Controls.Add(this.radSplitContainer);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_InserCampiExtraCategoria";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "CAMPI PERSONALIZZATI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_InserCampiExtraCategoria_FormClosed);
            this.Load += new System.EventHandler(this.Frm_InserCampiExtraCategoria_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBarMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).EndInit();
            this.radSplitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).EndInit();
            this.pnlGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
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
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadPanel pnlGriglia;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadPanel pnlTesta;
        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElementMenu;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarGenerale;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarModifica;
        private Telerik.WinControls.UI.CommandBarButton btnNuovaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaRiga;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBar_Nuova;
        private Telerik.WinControls.UI.RadCommandBar radCommandBarMenu;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaEsci;
        private Telerik.WinControls.UI.CommandBarButton btnEsci;

    }
}
