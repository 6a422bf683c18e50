/*
 * Declares the layout of a settings window for digital signing, substitutive archiving,
 * lot-closing checks and the lot-management group. InitializeComponent stacks five split panels
 * top to bottom in one split container. The first is a fixed 30-pixel strip holding the menu; the
 * rest hold group boxes. The four menu items, three browse buttons, one checkbox and the form's
 * Load event are wired to handler methods of this class. Children are attached inside
 * BeginInit/SuspendLayout and EndInit/ResumeLayout pairs, so layout runs once, after every
 * property is set.
 */
namespace TelerikWinFormGriglie
{
    partial class frm_ParametriArchiiviazioneSostitutiva : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Docked to fill the form; Orientation.Horizontal puts the splitters between rows, so the
        /// panels are stacked vertically.
        /// </summary>
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        /// <summary>
        /// Uses Absolute size mode with a 30-pixel maximum height, so only this menu row stays
        /// fixed while the other panels share the remaining height.
        /// </summary>
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        /// <summary>
        /// Holds the timestamp and certificate-check sub-groups, plus a folder row whose label,
        /// text box and button are all hidden.
        /// </summary>
        private Telerik.WinControls.UI.RadGroupBox ragbFirmaDigitale;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        /// <summary>
        /// Hidden by the designer, so its Click handler only runs if code makes it visible.
        /// </summary>
        private Telerik.WinControls.UI.RadButton btnPathBaseFileSalvati;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseFileFirmati;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadCheckBox chkVerificaCRL;
        /// <summary>
        /// The only checkbox wired to an event: its ToggleStateChanged handler runs whenever the
        /// user toggles it.
        /// </summary>
        private Telerik.WinControls.UI.RadCheckBox chkControllaValiditaCertificatoFirma;
        private Telerik.WinControls.UI.RadCheckBox chkRichiediTimestamp;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        /// <summary>
        /// Each browse button sits to the right of its path text box; the text boxes have TabStop
        /// off.
        /// </summary>
        private Telerik.WinControls.UI.RadButton btnPathBaseLottiMasterizzati;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseLottiMasterizzati;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadButton btnPathBaseLottiFirmati;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseLottiFirmati;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox4;
        private Telerik.WinControls.UI.RadCheckBox chkProgressiviPartonoDaUno;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox5;
        private Telerik.WinControls.UI.RadDropDownList cmbGruppo;
        private Telerik.WinControls.UI.RadCheckBox chkFileFirmatiInLottiChiusi;
        private Telerik.WinControls.UI.RadButton btnArchiviazioneSostitutiva;
        private Telerik.WinControls.UI.RadTextBox txtArchiviazioneSostitutiva;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel22;
        private Telerik.WinControls.UI.RadDropDownList cmbRicevute;
        /// <summary>
        /// Starts at "90" and, like the other numeric boxes here, is limited only by MaxLength 3,
        /// so any text of up to three characters is accepted.
        /// </summary>
        private Telerik.WinControls.UI.RadTextBox txtNumGGAvviso;
        private Telerik.WinControls.UI.RadTextBox txtNumMinAnniVerif;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadDropDownList cmbRappControlloInteg;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadDropDownList cmbIndicePdD;
        private Telerik.WinControls.UI.RadDropDownList cmbIndicePdV;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadDropDownList cmbVerificatore;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        /// <summary>
        /// Defaults to "50"; MaxLength 3 allows up to "100" but does not reject non-digits.
        /// </summary>
        private Telerik.WinControls.UI.RadTextBox txtPercentuleControllo;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadCheckBox chkAmmettiTutteLeEsten;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // InitializeComponent never assigns components, so it stays null unless set elsewhere;
            // this check keeps Dispose from throwing.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // Runs whether or not disposing is true, so the base form always releases its own
            // controls.
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ParametriArchiiviazioneSostitutiva));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.ragbFirmaDigitale = new Telerik.WinControls.UI.RadGroupBox();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkVerificaCRL = new Telerik.WinControls.UI.RadCheckBox();
            this.chkControllaValiditaCertificatoFirma = new Telerik.WinControls.UI.RadCheckBox();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkRichiediTimestamp = new Telerik.WinControls.UI.RadCheckBox();
            this.btnPathBaseFileSalvati = new Telerik.WinControls.UI.RadButton();
            this.txtPathBaseFileFirmati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkAmmettiTutteLeEsten = new Telerik.WinControls.UI.RadCheckBox();
            this.txtPercentuleControllo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.cmbVerificatore = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumGGAvviso = new Telerik.WinControls.UI.RadTextBox();
            this.txtNumMinAnniVerif = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.cmbRappControlloInteg = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.cmbIndicePdD = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbIndicePdV = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel22 = new Telerik.WinControls.UI.RadLabel();
            this.cmbRicevute = new Telerik.WinControls.UI.RadDropDownList();
            this.btnArchiviazioneSostitutiva = new Telerik.WinControls.UI.RadButton();
            this.txtArchiviazioneSostitutiva = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBaseLottiMasterizzati = new Telerik.WinControls.UI.RadButton();
            this.txtPathBaseLottiMasterizzati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBaseLottiFirmati = new Telerik.WinControls.UI.RadButton();
            this.txtPathBaseLottiFirmati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox4 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkProgressiviPartonoDaUno = new Telerik.WinControls.UI.RadCheckBox();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox5 = new Telerik.WinControls.UI.RadGroupBox();
            this.chkFileFirmatiInLottiChiusi = new Telerik.WinControls.UI.RadCheckBox();
            this.cmbGruppo = new Telerik.WinControls.UI.RadDropDownList();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ragbFirmaDigitale)).BeginInit();
            this.ragbFirmaDigitale.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkVerificaCRL)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkControllaValiditaCertificatoFirma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkRichiediTimestamp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAmmettiTutteLeEsten)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentuleControllo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbVerificatore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumGGAvviso)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumMinAnniVerif)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRappControlloInteg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdV)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnArchiviazioneSostitutiva)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtArchiviazioneSostitutiva)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiMasterizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiMasterizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox4)).BeginInit();
            this.radGroupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkProgressiviPartonoDaUno)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox5)).BeginInit();
            this.radGroupBox5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFileFirmatiInLottiChiusi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Controls.Add(this.splitPanel4);
            this.radSplitContainer1.Controls.Add(this.splitPanel5);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(627, 730);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(627, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(627, 27);
            this.radMenu.TabIndex = 2;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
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
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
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
            this.splitPanel2.Controls.Add(this.ragbFirmaDigitale);
            this.splitPanel2.Location = new System.Drawing.Point(0, 33);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(627, 206);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.04811867F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -31);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // ragbFirmaDigitale
            // 
            this.ragbFirmaDigitale.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.ragbFirmaDigitale.Controls.Add(this.radGroupBox1);
            this.ragbFirmaDigitale.Controls.Add(this.radGroupBox2);
            this.ragbFirmaDigitale.Controls.Add(this.btnPathBaseFileSalvati);
            this.ragbFirmaDigitale.Controls.Add(this.txtPathBaseFileFirmati);
            this.ragbFirmaDigitale.Controls.Add(this.radLabel3);
            this.ragbFirmaDigitale.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ragbFirmaDigitale.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.ragbFirmaDigitale.FooterImageIndex = -1;
            this.ragbFirmaDigitale.FooterImageKey = "";
            this.ragbFirmaDigitale.HeaderImageIndex = -1;
            this.ragbFirmaDigitale.HeaderImageKey = "";
            this.ragbFirmaDigitale.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.ragbFirmaDigitale.HeaderText = "Firma digitale";
            this.ragbFirmaDigitale.Location = new System.Drawing.Point(0, 0);
            this.ragbFirmaDigitale.Name = "ragbFirmaDigitale";
            // 
            // 
            // 
            this.ragbFirmaDigitale.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.ragbFirmaDigitale.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.ragbFirmaDigitale.Size = new System.Drawing.Size(627, 206);
            this.ragbFirmaDigitale.TabIndex = 0;
            this.ragbFirmaDigitale.Text = "Firma digitale";
            this.ragbFirmaDigitale.ThemeName = "ThemeBF";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.chkVerificaCRL);
            this.radGroupBox2.Controls.Add(this.chkControllaValiditaCertificatoFirma);
            this.radGroupBox2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Controlli su certificati";
            this.radGroupBox2.Location = new System.Drawing.Point(13, 105);
            this.radGroupBox2.Name = "radGroupBox2";
            // 
            // 
            // 
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(532, 90);
            this.radGroupBox2.TabIndex = 25;
            this.radGroupBox2.Text = "Controlli su certificati";
            this.radGroupBox2.ThemeName = "ThemeBF";
            // 
            // chkVerificaCRL
            // 
            this.chkVerificaCRL.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkVerificaCRL.Location = new System.Drawing.Point(14, 45);
            this.chkVerificaCRL.Name = "chkVerificaCRL";
            this.chkVerificaCRL.Size = new System.Drawing.Size(439, 16);
            this.chkVerificaCRL.TabIndex = 27;
            this.chkVerificaCRL.Text = "Verifica sospensione\\revoca certificato firma digitale (richiede connessione Inte" +
    "rnet)";
            this.chkVerificaCRL.ThemeName = "ThemeBF";
            // 
            // chkControllaValiditaCertificatoFirma
            // 
            this.chkControllaValiditaCertificatoFirma.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkControllaValiditaCertificatoFirma.Location = new System.Drawing.Point(14, 23);
            this.chkControllaValiditaCertificatoFirma.Name = "chkControllaValiditaCertificatoFirma";
            this.chkControllaValiditaCertificatoFirma.Size = new System.Drawing.Size(223, 16);
            this.chkControllaValiditaCertificatoFirma.TabIndex = 26;
            this.chkControllaValiditaCertificatoFirma.Text = "Controllo validità certificato firma digitale";
            this.chkControllaValiditaCertificatoFirma.ThemeName = "ThemeBF";
            this.chkControllaValiditaCertificatoFirma.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkControllaValiditaCertificatoFirma_ToggleStateChanged);
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.chkRichiediTimestamp);
            this.radGroupBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Marcatura temporale";
            this.radGroupBox1.Location = new System.Drawing.Point(12, 24);
            this.radGroupBox1.Name = "radGroupBox1";
            // 
            // 
            // 
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(532, 75);
            this.radGroupBox1.TabIndex = 24;
            this.radGroupBox1.Text = "Marcatura temporale";
            this.radGroupBox1.ThemeName = "ThemeBF";
            // 
            // chkRichiediTimestamp
            // 
            this.chkRichiediTimestamp.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkRichiediTimestamp.Location = new System.Drawing.Point(14, 21);
            this.chkRichiediTimestamp.Name = "chkRichiediTimestamp";
            this.chkRichiediTimestamp.Size = new System.Drawing.Size(410, 16);
            this.chkRichiediTimestamp.TabIndex = 25;
            this.chkRichiediTimestamp.Text = "Chiedi se applicare marcatura temporale al file al momento della firma digitale";
            this.chkRichiediTimestamp.ThemeName = "ThemeBF";
            // 
            // btnPathBaseFileSalvati
            // 
            this.btnPathBaseFileSalvati.Image = ((System.Drawing.Image)(resources.GetObject("btnPathBaseFileSalvati.Image")));
            this.btnPathBaseFileSalvati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseFileSalvati.Location = new System.Drawing.Point(503, 17);
            this.btnPathBaseFileSalvati.Name = "btnPathBaseFileSalvati";
            this.btnPathBaseFileSalvati.Size = new System.Drawing.Size(51, 22);
            this.btnPathBaseFileSalvati.TabIndex = 23;
            this.btnPathBaseFileSalvati.ThemeName = "ThemeBF";
            this.btnPathBaseFileSalvati.Visible = false;
            this.btnPathBaseFileSalvati.Click += new System.EventHandler(this.btnPathBaseFileSalvati_Click);
            // 
            // txtPathBaseFileFirmati
            // 
            this.txtPathBaseFileFirmati.Location = new System.Drawing.Point(151, 17);
            this.txtPathBaseFileFirmati.Name = "txtPathBaseFileFirmati";
            this.txtPathBaseFileFirmati.Size = new System.Drawing.Size(346, 20);
            this.txtPathBaseFileFirmati.TabIndex = 22;
            this.txtPathBaseFileFirmati.TabStop = false;
            this.txtPathBaseFileFirmati.ThemeName = "ThemeBF";
            this.txtPathBaseFileFirmati.Visible = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 21);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(133, 16);
            this.radLabel3.TabIndex = 21;
            this.radLabel3.Text = "Cartella Base File Firmati";
            this.radLabel3.ThemeName = "ThemeBF";
            this.radLabel3.Visible = false;
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radGroupBox3);
            this.splitPanel3.Location = new System.Drawing.Point(0, 242);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(627, 339);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.2405933F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 169);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.chkAmmettiTutteLeEsten);
            this.radGroupBox3.Controls.Add(this.txtPercentuleControllo);
            this.radGroupBox3.Controls.Add(this.radLabel11);
            this.radGroupBox3.Controls.Add(this.cmbVerificatore);
            this.radGroupBox3.Controls.Add(this.radLabel10);
            this.radGroupBox3.Controls.Add(this.txtNumGGAvviso);
            this.radGroupBox3.Controls.Add(this.txtNumMinAnniVerif);
            this.radGroupBox3.Controls.Add(this.radLabel9);
            this.radGroupBox3.Controls.Add(this.radLabel8);
            this.radGroupBox3.Controls.Add(this.cmbRappControlloInteg);
            this.radGroupBox3.Controls.Add(this.radLabel7);
            this.radGroupBox3.Controls.Add(this.cmbIndicePdD);
            this.radGroupBox3.Controls.Add(this.cmbIndicePdV);
            this.radGroupBox3.Controls.Add(this.radLabel6);
            this.radGroupBox3.Controls.Add(this.radLabel5);
            this.radGroupBox3.Controls.Add(this.radLabel22);
            this.radGroupBox3.Controls.Add(this.cmbRicevute);
            this.radGroupBox3.Controls.Add(this.btnArchiviazioneSostitutiva);
            this.radGroupBox3.Controls.Add(this.txtArchiviazioneSostitutiva);
            this.radGroupBox3.Controls.Add(this.radLabel4);
            this.radGroupBox3.Controls.Add(this.btnPathBaseLottiMasterizzati);
            this.radGroupBox3.Controls.Add(this.txtPathBaseLottiMasterizzati);
            this.radGroupBox3.Controls.Add(this.radLabel2);
            this.radGroupBox3.Controls.Add(this.btnPathBaseLottiFirmati);
            this.radGroupBox3.Controls.Add(this.txtPathBaseLottiFirmati);
            this.radGroupBox3.Controls.Add(this.radLabel1);
            this.radGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radGroupBox3.FooterImageIndex = -1;
            this.radGroupBox3.FooterImageKey = "";
            this.radGroupBox3.HeaderImageIndex = -1;
            this.radGroupBox3.HeaderImageKey = "";
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox3.HeaderText = "Archiviazione sostitutiva";
            this.radGroupBox3.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox3.Name = "radGroupBox3";
            // 
            // 
            // 
            this.radGroupBox3.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox3.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox3.Size = new System.Drawing.Size(627, 339);
            this.radGroupBox3.TabIndex = 0;
            this.radGroupBox3.Text = "Archiviazione sostitutiva";
            this.radGroupBox3.ThemeName = "ThemeBF";
            // 
            // chkAmmettiTutteLeEsten
            // 
            this.chkAmmettiTutteLeEsten.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkAmmettiTutteLeEsten.Location = new System.Drawing.Point(172, 280);
            this.chkAmmettiTutteLeEsten.Name = "chkAmmettiTutteLeEsten";
            this.chkAmmettiTutteLeEsten.Size = new System.Drawing.Size(250, 16);
            this.chkAmmettiTutteLeEsten.TabIndex = 56;
            this.chkAmmettiTutteLeEsten.Text = "Ammetti in conservazione tutti i tipi documenti";
            this.chkAmmettiTutteLeEsten.ThemeName = "ThemeBF";
            // 
            // txtPercentuleControllo
            // 
            this.txtPercentuleControllo.Location = new System.Drawing.Point(458, 196);
            this.txtPercentuleControllo.MaxLength = 3;
            this.txtPercentuleControllo.Name = "txtPercentuleControllo";
            this.txtPercentuleControllo.Size = new System.Drawing.Size(63, 20);
            this.txtPercentuleControllo.TabIndex = 55;
            this.txtPercentuleControllo.TabStop = false;
            this.txtPercentuleControllo.Text = "50";
            this.txtPercentuleControllo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtPercentuleControllo.ThemeName = "ThemeBF";
            // 
            // radLabel11
            // 
            this.radLabel11.AutoSize = false;
            this.radLabel11.Location = new System.Drawing.Point(257, 198);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(195, 18);
            this.radLabel11.TabIndex = 54;
            this.radLabel11.Text = "Percentuale controllo File in lotto";
            // 
            // cmbVerificatore
            // 
            this.cmbVerificatore.DropDownAnimationEnabled = true;
            this.cmbVerificatore.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbVerificatore.Location = new System.Drawing.Point(172, 253);
            this.cmbVerificatore.Name = "cmbVerificatore";
            this.cmbVerificatore.ShowImageInEditorArea = true;
            this.cmbVerificatore.Size = new System.Drawing.Size(345, 16);
            this.cmbVerificatore.TabIndex = 53;
            this.cmbVerificatore.Text = "radDropDownList1";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(13, 253);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(104, 16);
            this.radLabel10.TabIndex = 52;
            this.radLabel10.Text = "Gruppo Verificatore";
            // 
            // txtNumGGAvviso
            // 
            this.txtNumGGAvviso.Location = new System.Drawing.Point(172, 222);
            this.txtNumGGAvviso.MaxLength = 3;
            this.txtNumGGAvviso.Name = "txtNumGGAvviso";
            this.txtNumGGAvviso.Size = new System.Drawing.Size(63, 20);
            this.txtNumGGAvviso.TabIndex = 51;
            this.txtNumGGAvviso.TabStop = false;
            this.txtNumGGAvviso.Text = "90";
            this.txtNumGGAvviso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtNumGGAvviso.ThemeName = "ThemeBF";
            // 
            // txtNumMinAnniVerif
            // 
            this.txtNumMinAnniVerif.Location = new System.Drawing.Point(172, 198);
            this.txtNumMinAnniVerif.MaxLength = 3;
            this.txtNumMinAnniVerif.Name = "txtNumMinAnniVerif";
            this.txtNumMinAnniVerif.Size = new System.Drawing.Size(63, 20);
            this.txtNumMinAnniVerif.TabIndex = 49;
            this.txtNumMinAnniVerif.TabStop = false;
            this.txtNumMinAnniVerif.Text = "5";
            this.txtNumMinAnniVerif.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtNumMinAnniVerif.ThemeName = "ThemeBF";
            // 
            // radLabel9
            // 
            this.radLabel9.AutoSize = false;
            this.radLabel9.Location = new System.Drawing.Point(13, 224);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(138, 18);
            this.radLabel9.TabIndex = 50;
            this.radLabel9.Text = "Num. gg per avviso";
            // 
            // radLabel8
            // 
            this.radLabel8.AutoSize = false;
            this.radLabel8.Location = new System.Drawing.Point(13, 200);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(138, 18);
            this.radLabel8.TabIndex = 48;
            this.radLabel8.Text = "Num. Min anni di verifica";
            // 
            // cmbRappControlloInteg
            // 
            this.cmbRappControlloInteg.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbRappControlloInteg.AutoSize = false;
            this.cmbRappControlloInteg.DropDownAnimationEnabled = true;
            this.cmbRappControlloInteg.Location = new System.Drawing.Point(172, 176);
            this.cmbRappControlloInteg.Name = "cmbRappControlloInteg";
            this.cmbRappControlloInteg.ShowImageInEditorArea = true;
            this.cmbRappControlloInteg.Size = new System.Drawing.Size(345, 16);
            this.cmbRappControlloInteg.TabIndex = 47;
            this.cmbRappControlloInteg.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.AutoSize = false;
            this.radLabel7.Location = new System.Drawing.Point(13, 176);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(138, 18);
            this.radLabel7.TabIndex = 46;
            this.radLabel7.Text = "Rapp. Controllo Integrità";
            // 
            // cmbIndicePdD
            // 
            this.cmbIndicePdD.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbIndicePdD.AutoSize = false;
            this.cmbIndicePdD.DropDownAnimationEnabled = true;
            this.cmbIndicePdD.Location = new System.Drawing.Point(172, 154);
            this.cmbIndicePdD.Name = "cmbIndicePdD";
            this.cmbIndicePdD.ShowImageInEditorArea = true;
            this.cmbIndicePdD.Size = new System.Drawing.Size(346, 16);
            this.cmbIndicePdD.TabIndex = 45;
            this.cmbIndicePdD.ThemeName = "ThemeBF";
            // 
            // cmbIndicePdV
            // 
            this.cmbIndicePdV.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbIndicePdV.AutoSize = false;
            this.cmbIndicePdV.DropDownAnimationEnabled = true;
            this.cmbIndicePdV.Location = new System.Drawing.Point(171, 132);
            this.cmbIndicePdV.Name = "cmbIndicePdV";
            this.cmbIndicePdV.ShowImageInEditorArea = true;
            this.cmbIndicePdV.Size = new System.Drawing.Size(346, 16);
            this.cmbIndicePdV.TabIndex = 44;
            this.cmbIndicePdV.ThemeName = "ThemeBF";
            // 
            // radLabel6
            // 
            this.radLabel6.AutoSize = false;
            this.radLabel6.Location = new System.Drawing.Point(13, 154);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(138, 16);
            this.radLabel6.TabIndex = 43;
            this.radLabel6.Text = "Indice PdD";
            // 
            // radLabel5
            // 
            this.radLabel5.AutoSize = false;
            this.radLabel5.Location = new System.Drawing.Point(13, 132);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(138, 16);
            this.radLabel5.TabIndex = 42;
            this.radLabel5.Text = "Indice PdV";
            // 
            // radLabel22
            // 
            this.radLabel22.AutoSize = false;
            this.radLabel22.Location = new System.Drawing.Point(13, 110);
            this.radLabel22.Name = "radLabel22";
            this.radLabel22.Size = new System.Drawing.Size(138, 16);
            this.radLabel22.TabIndex = 41;
            this.radLabel22.Text = "Categoria RdV";
            // 
            // cmbRicevute
            // 
            this.cmbRicevute.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbRicevute.AutoSize = false;
            this.cmbRicevute.DropDownAnimationEnabled = true;
            this.cmbRicevute.Location = new System.Drawing.Point(171, 110);
            this.cmbRicevute.Name = "cmbRicevute";
            this.cmbRicevute.ShowImageInEditorArea = true;
            this.cmbRicevute.Size = new System.Drawing.Size(346, 16);
            this.cmbRicevute.TabIndex = 40;
            this.cmbRicevute.ThemeName = "ThemeBF";
            // 
            // btnArchiviazioneSostitutiva
            // 
            this.btnArchiviazioneSostitutiva.Image = ((System.Drawing.Image)(resources.GetObject("btnArchiviazioneSostitutiva.Image")));
            this.btnArchiviazioneSostitutiva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnArchiviazioneSostitutiva.Location = new System.Drawing.Point(523, 83);
            this.btnArchiviazioneSostitutiva.Name = "btnArchiviazioneSostitutiva";
            this.btnArchiviazioneSostitutiva.Size = new System.Drawing.Size(51, 22);
            this.btnArchiviazioneSostitutiva.TabIndex = 34;
            this.btnArchiviazioneSostitutiva.ThemeName = "ThemeBF";
            this.btnArchiviazioneSostitutiva.Click += new System.EventHandler(this.btnArchiviazioneSostitutiva_Click);
            // 
            // txtArchiviazioneSostitutiva
            // 
            this.txtArchiviazioneSostitutiva.Location = new System.Drawing.Point(171, 84);
            this.txtArchiviazioneSostitutiva.Name = "txtArchiviazioneSostitutiva";
            this.txtArchiviazioneSostitutiva.Size = new System.Drawing.Size(347, 20);
            this.txtArchiviazioneSostitutiva.TabIndex = 33;
            this.txtArchiviazioneSostitutiva.TabStop = false;
            this.txtArchiviazioneSostitutiva.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(13, 84);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(135, 16);
            this.radLabel4.TabIndex = 32;
            this.radLabel4.Text = "Cartella Achiv. Sostitutiva";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // btnPathBaseLottiMasterizzati
            // 
            this.btnPathBaseLottiMasterizzati.Image = ((System.Drawing.Image)(resources.GetObject("btnPathBaseLottiMasterizzati.Image")));
            this.btnPathBaseLottiMasterizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseLottiMasterizzati.Location = new System.Drawing.Point(523, 55);
            this.btnPathBaseLottiMasterizzati.Name = "btnPathBaseLottiMasterizzati";
            this.btnPathBaseLottiMasterizzati.Size = new System.Drawing.Size(51, 22);
            this.btnPathBaseLottiMasterizzati.TabIndex = 31;
            this.btnPathBaseLottiMasterizzati.ThemeName = "ThemeBF";
            this.btnPathBaseLottiMasterizzati.Click += new System.EventHandler(this.btnPathBaseLottiMasterizzati_Click);
            // 
            // txtPathBaseLottiMasterizzati
            // 
            this.txtPathBaseLottiMasterizzati.Location = new System.Drawing.Point(171, 56);
            this.txtPathBaseLottiMasterizzati.Name = "txtPathBaseLottiMasterizzati";
            this.txtPathBaseLottiMasterizzati.Size = new System.Drawing.Size(346, 20);
            this.txtPathBaseLottiMasterizzati.TabIndex = 30;
            this.txtPathBaseLottiMasterizzati.TabStop = false;
            this.txtPathBaseLottiMasterizzati.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Location = new System.Drawing.Point(12, 51);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(153, 26);
            this.radLabel2.TabIndex = 27;
            this.radLabel2.Text = "Cartella Base Preparazione Masterizzazione Lotti Firmati";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // btnPathBaseLottiFirmati
            // 
            this.btnPathBaseLottiFirmati.Image = ((System.Drawing.Image)(resources.GetObject("btnPathBaseLottiFirmati.Image")));
            this.btnPathBaseLottiFirmati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseLottiFirmati.Location = new System.Drawing.Point(523, 29);
            this.btnPathBaseLottiFirmati.Name = "btnPathBaseLottiFirmati";
            this.btnPathBaseLottiFirmati.Size = new System.Drawing.Size(51, 22);
            this.btnPathBaseLottiFirmati.TabIndex = 29;
            this.btnPathBaseLottiFirmati.ThemeName = "ThemeBF";
            this.btnPathBaseLottiFirmati.Click += new System.EventHandler(this.btnPathBaseLottiFirmati_Click);
            // 
            // txtPathBaseLottiFirmati
            // 
            this.txtPathBaseLottiFirmati.Location = new System.Drawing.Point(171, 30);
            this.txtPathBaseLottiFirmati.Name = "txtPathBaseLottiFirmati";
            this.txtPathBaseLottiFirmati.Size = new System.Drawing.Size(346, 20);
            this.txtPathBaseLottiFirmati.TabIndex = 28;
            this.txtPathBaseLottiFirmati.TabStop = false;
            this.txtPathBaseLottiFirmati.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 30);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(136, 16);
            this.radLabel1.TabIndex = 24;
            this.radLabel1.Text = "Cartella Base Lotti Firmati";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.radGroupBox4);
            this.splitPanel4.Location = new System.Drawing.Point(0, 584);
            this.splitPanel4.Name = "splitPanel4";
            // 
            // 
            // 
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(627, 61);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1617221F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -63);
            this.splitPanel4.TabIndex = 3;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            this.splitPanel4.ThemeName = "ThemeBF";
            // 
            // radGroupBox4
            // 
            this.radGroupBox4.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox4.Controls.Add(this.chkProgressiviPartonoDaUno);
            this.radGroupBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radGroupBox4.FooterImageIndex = -1;
            this.radGroupBox4.FooterImageKey = "";
            this.radGroupBox4.HeaderImageIndex = -1;
            this.radGroupBox4.HeaderImageKey = "";
            this.radGroupBox4.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox4.HeaderText = "Controlli chiusura lotto";
            this.radGroupBox4.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox4.Name = "radGroupBox4";
            // 
            // 
            // 
            this.radGroupBox4.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox4.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox4.Size = new System.Drawing.Size(627, 61);
            this.radGroupBox4.TabIndex = 0;
            this.radGroupBox4.Text = "Controlli chiusura lotto";
            this.radGroupBox4.ThemeName = "ThemeBF";
            // 
            // chkProgressiviPartonoDaUno
            // 
            this.chkProgressiviPartonoDaUno.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkProgressiviPartonoDaUno.Location = new System.Drawing.Point(13, 26);
            this.chkProgressiviPartonoDaUno.Name = "chkProgressiviPartonoDaUno";
            this.chkProgressiviPartonoDaUno.Size = new System.Drawing.Size(307, 16);
            this.chkProgressiviPartonoDaUno.TabIndex = 32;
            this.chkProgressiviPartonoDaUno.Text = "Controllo progressivi numerici parte da 1 per il primo lotto";
            this.chkProgressiviPartonoDaUno.ThemeName = "ThemeBF";
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.radGroupBox5);
            this.splitPanel5.Location = new System.Drawing.Point(0, 648);
            this.splitPanel5.Name = "splitPanel5";
            // 
            // 
            // 
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(627, 82);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1313314F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -75);
            this.splitPanel5.TabIndex = 4;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            this.splitPanel5.ThemeName = "ThemeBF";
            // 
            // radGroupBox5
            // 
            this.radGroupBox5.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox5.Controls.Add(this.chkFileFirmatiInLottiChiusi);
            this.radGroupBox5.Controls.Add(this.cmbGruppo);
            this.radGroupBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radGroupBox5.FooterImageIndex = -1;
            this.radGroupBox5.FooterImageKey = "";
            this.radGroupBox5.HeaderImageIndex = -1;
            this.radGroupBox5.HeaderImageKey = "";
            this.radGroupBox5.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox5.HeaderText = "Gruppo gestione lotti";
            this.radGroupBox5.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox5.Name = "radGroupBox5";
            // 
            // 
            // 
            this.radGroupBox5.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox5.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox5.Size = new System.Drawing.Size(627, 82);
            this.radGroupBox5.TabIndex = 1;
            this.radGroupBox5.Text = "Gruppo gestione lotti";
            this.radGroupBox5.ThemeName = "ThemeBF";
            // 
            // chkFileFirmatiInLottiChiusi
            // 
            this.chkFileFirmatiInLottiChiusi.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkFileFirmatiInLottiChiusi.Location = new System.Drawing.Point(223, 34);
            this.chkFileFirmatiInLottiChiusi.Name = "chkFileFirmatiInLottiChiusi";
            this.chkFileFirmatiInLottiChiusi.Size = new System.Drawing.Size(176, 16);
            this.chkFileFirmatiInLottiChiusi.TabIndex = 34;
            this.chkFileFirmatiInLottiChiusi.Text = "Obbligo file firmati in lotti chiusi";
            this.chkFileFirmatiInLottiChiusi.ThemeName = "ThemeBF";
            // 
            // cmbGruppo
            // 
            this.cmbGruppo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppo.DropDownAnimationEnabled = true;
            this.cmbGruppo.Location = new System.Drawing.Point(13, 34);
            this.cmbGruppo.Name = "cmbGruppo";
            this.cmbGruppo.ShowImageInEditorArea = true;
            this.cmbGruppo.Size = new System.Drawing.Size(204, 16);
            this.cmbGruppo.TabIndex = 33;
            this.cmbGruppo.ThemeName = "ThemeBF";
            // 
            // frm_ParametriArchiiviazioneSostitutiva
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(627, 730);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = frm_ParametriArchiiviazioneSostitutiva.NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "PARAMETRI ARCHIVIAZIONE SOSTITUTIVA";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_ParametriArchiiviazioneSostitutiva_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ragbFirmaDigitale)).EndInit();
            this.ragbFirmaDigitale.ResumeLayout(false);
            this.ragbFirmaDigitale.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkVerificaCRL)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkControllaValiditaCertificatoFirma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkRichiediTimestamp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            this.radGroupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAmmettiTutteLeEsten)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentuleControllo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbVerificatore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumGGAvviso)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumMinAnniVerif)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRappControlloInteg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIndicePdV)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnArchiviazioneSostitutiva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtArchiviazioneSostitutiva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiMasterizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiMasterizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseLottiFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseLottiFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox4)).EndInit();
            this.radGroupBox4.ResumeLayout(false);
            this.radGroupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkProgressiviPartonoDaUno)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox5)).EndInit();
            this.radGroupBox5.ResumeLayout(false);
            this.radGroupBox5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFileFirmatiInLottiChiusi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
    }
}
