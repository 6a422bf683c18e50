namespace TelerikWinFormGriglie
{
    partial class frmPacchettoDistribuzione
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPacchettoDistribuzione));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaSelezione = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAnnullaSelezione = new Telerik.WinControls.UI.RadMenuItem();
            this.btnFiltra = new Telerik.WinControls.UI.RadMenuItem();
            this.btnFiltraRimuovi = new Telerik.WinControls.UI.RadMenuItem();
            this.btnPdV = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSelezionatutti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDeSelezionatutti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnVisualizzaIPdD = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.chkNotifiche = new Telerik.WinControls.UI.RadCheckBox();
            this.txtNumDocSelezionati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.btnMaster = new Telerik.WinControls.UI.RadButton();
            this.dtMaster2 = new Telerik.WinControls.UI.RadDateTimePicker();
            this.dtMaster = new Telerik.WinControls.UI.RadDateTimePicker();
            this.txtMaster2 = new System.Windows.Forms.TextBox();
            this.cmbMaster2 = new System.Windows.Forms.ComboBox();
            this.txtMaster = new System.Windows.Forms.TextBox();
            this.cmbMaster = new System.Windows.Forms.ComboBox();
            this.lblMaster = new System.Windows.Forms.Label();
            this.ddlTipologiaDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grdMetadatiIndici = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkNotifiche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumDocSelezionati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipologiaDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(892, 466);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(892, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2789855F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaSelezione,
            this.btnAnnullaSelezione,
            this.btnFiltra,
            this.btnFiltraRimuovi,
            this.btnPdV,
            this.btnSelezionatutti,
            this.btnDeSelezionatutti,
            this.btnVisualizzaIPdD,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(892, 29);
            this.radMenu.TabIndex = 4;
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalvaSelezione
            // 
            this.btnSalvaSelezione.AccessibleDescription = "SalvaSelezione";
            this.btnSalvaSelezione.AccessibleName = "SalvaSelezione";
            this.btnSalvaSelezione.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaSelezione.Image = global::TelerikWinFormGriglie.Properties.Resources.Salva_rollOver_;
            this.btnSalvaSelezione.Name = "btnSalvaSelezione";
            this.btnSalvaSelezione.Text = "SalvaSelezione";
            this.btnSalvaSelezione.ToolTipText = "Salva";
            this.btnSalvaSelezione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaSelezione.Click += new System.EventHandler(this.btnSalvaSelezione_Click);
            // 
            // btnAnnullaSelezione
            // 
            this.btnAnnullaSelezione.AccessibleDescription = "Annulla selezione file";
            this.btnAnnullaSelezione.AccessibleName = "Annulla selezione file";
            this.btnAnnullaSelezione.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAnnullaSelezione.Image = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagCopia_rollOver_;
            this.btnAnnullaSelezione.Name = "btnAnnullaSelezione";
            this.btnAnnullaSelezione.Text = "Annulla selezione file";
            this.btnAnnullaSelezione.ToolTipText = "Annulla selezione file";
            this.btnAnnullaSelezione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnnullaSelezione.Click += new System.EventHandler(this.btnAnnullaSelezione_Click);
            // 
            // btnFiltra
            // 
            this.btnFiltra.AccessibleDescription = "btnFiltra";
            this.btnFiltra.AccessibleName = "btnFiltra";
            this.btnFiltra.Class = "";
            this.btnFiltra.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnFiltra.Image = global::TelerikWinFormGriglie.Properties.Resources.FiltroDocumenti_rollOver_;
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Text = "";
            this.btnFiltra.ToolTipText = "Applica filtri";
            this.btnFiltra.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // btnFiltraRimuovi
            // 
            this.btnFiltraRimuovi.AccessibleDescription = "FiltraRimuovi";
            this.btnFiltraRimuovi.AccessibleName = "FiltraRimuovi";
            this.btnFiltraRimuovi.Class = "";
            this.btnFiltraRimuovi.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnFiltraRimuovi.Image = global::TelerikWinFormGriglie.Properties.Resources.ChiudiIlPannelloFiltri__rollOver_;
            this.btnFiltraRimuovi.Name = "btnFiltraRimuovi";
            this.btnFiltraRimuovi.Text = "";
            this.btnFiltraRimuovi.ToolTipText = "Rimuovi filtri";
            this.btnFiltraRimuovi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltraRimuovi.Click += new System.EventHandler(this.btnFiltraRimuovi_Click);
            // 
            // btnPdV
            // 
            this.btnPdV.AccessibleDescription = "PdD";
            this.btnPdV.AccessibleName = "PdD";
            this.btnPdV.Class = "";
            this.btnPdV.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnPdV.Image = ((System.Drawing.Image)(resources.GetObject("btnPdV.Image")));
            this.btnPdV.Name = "btnPdV";
            this.btnPdV.Text = "Lista PdD";
            this.btnPdV.ToolTipText = "Creazione Pacchetto di Distribuzione";
            this.btnPdV.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPdV.Click += new System.EventHandler(this.btnPdV_Click);
            // 
            // btnSelezionatutti
            // 
            this.btnSelezionatutti.AccessibleDescription = "Seleziona tutti";
            this.btnSelezionatutti.AccessibleName = "Seleziona tutti";
            this.btnSelezionatutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSelezionatutti.Image = global::TelerikWinFormGriglie.Properties.Resources.SelezionaFlagLettura_rollOver_;
            this.btnSelezionatutti.Name = "btnSelezionatutti";
            this.btnSelezionatutti.Text = "Seleziona tutti";
            this.btnSelezionatutti.ToolTipText = "Seleziona tutti";
            this.btnSelezionatutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelezionatutti.Click += new System.EventHandler(this.btnSelezionatutti_Click);
            // 
            // btnDeSelezionatutti
            // 
            this.btnDeSelezionatutti.AccessibleDescription = "Deseleziona tutti";
            this.btnDeSelezionatutti.AccessibleName = "Deseleziona tutti";
            this.btnDeSelezionatutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDeSelezionatutti.Image = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagLettura_rollOver_;
            this.btnDeSelezionatutti.Name = "btnDeSelezionatutti";
            this.btnDeSelezionatutti.Text = "Deseleziona tutti";
            this.btnDeSelezionatutti.ToolTipText = "Deseleziona tutti";
            this.btnDeSelezionatutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeSelezionatutti.Click += new System.EventHandler(this.btnDeSelezionatutti_Click);
            // 
            // btnVisualizzaIPdD
            // 
            this.btnVisualizzaIPdD.AccessibleDescription = "Visualizza Indici PdD";
            this.btnVisualizzaIPdD.AccessibleName = "Visualizza Indici PdD";
            this.btnVisualizzaIPdD.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnVisualizzaIPdD.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaIPdD.Image")));
            this.btnVisualizzaIPdD.Name = "btnVisualizzaIPdD";
            this.btnVisualizzaIPdD.Text = "Visualizza Indici PdD";
            this.btnVisualizzaIPdD.ToolTipText = "Visualizza indici PdD";
            this.btnVisualizzaIPdD.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizzaIPdD.Click += new System.EventHandler(this.btnVisualizzaIPdD_Click);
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
            this.splitPanel2.AutoScroll = true;
            this.splitPanel2.Controls.Add(this.chkNotifiche);
            this.splitPanel2.Controls.Add(this.txtNumDocSelezionati);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.txtTop);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.btnMaster2);
            this.splitPanel2.Controls.Add(this.btnMaster);
            this.splitPanel2.Controls.Add(this.dtMaster2);
            this.splitPanel2.Controls.Add(this.dtMaster);
            this.splitPanel2.Controls.Add(this.txtMaster2);
            this.splitPanel2.Controls.Add(this.cmbMaster2);
            this.splitPanel2.Controls.Add(this.txtMaster);
            this.splitPanel2.Controls.Add(this.cmbMaster);
            this.splitPanel2.Controls.Add(this.lblMaster);
            this.splitPanel2.Controls.Add(this.ddlTipologiaDocumento);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(892, 249);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.207971F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 30);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.Click += new System.EventHandler(this.splitPanel2_Click);
            // 
            // chkNotifiche
            // 
            this.chkNotifiche.BackColor = System.Drawing.Color.Transparent;
            this.chkNotifiche.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkNotifiche.Location = new System.Drawing.Point(801, 9);
            this.chkNotifiche.Name = "chkNotifiche";
            this.chkNotifiche.Size = new System.Drawing.Size(64, 16);
            this.chkNotifiche.TabIndex = 8;
            this.chkNotifiche.Text = "Notifiche";
            // 
            // txtNumDocSelezionati
            // 
            this.txtNumDocSelezionati.Location = new System.Drawing.Point(471, 5);
            this.txtNumDocSelezionati.Name = "txtNumDocSelezionati";
            this.txtNumDocSelezionati.ReadOnly = true;
            this.txtNumDocSelezionati.Size = new System.Drawing.Size(100, 20);
            this.txtNumDocSelezionati.TabIndex = 5;
            this.txtNumDocSelezionati.TabStop = false;
            this.txtNumDocSelezionati.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(348, 9);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(117, 16);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Documenti selezionati";
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(684, 5);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 7;
            this.txtTop.TabStop = false;
            this.txtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtTop.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txt_TextChanging);
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(577, 9);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(101, 16);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Record visualizzati";
            // 
            // btnMaster2
            // 
            this.btnMaster2.Location = new System.Drawing.Point(643, 32);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(20, 20);
            this.btnMaster2.TabIndex = 15;
            this.btnMaster2.Text = "...";
            this.btnMaster2.Visible = false;
            // 
            // btnMaster
            // 
            this.btnMaster.Location = new System.Drawing.Point(412, 32);
            this.btnMaster.Name = "btnMaster";
            this.btnMaster.Size = new System.Drawing.Size(20, 20);
            this.btnMaster.TabIndex = 12;
            this.btnMaster.Text = "...";
            this.btnMaster.Visible = false;
            // 
            // dtMaster2
            // 
            this.dtMaster2.BackColor = System.Drawing.Color.Transparent;
            this.dtMaster2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster2.Location = new System.Drawing.Point(494, 32);
            this.dtMaster2.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster2.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Name = "dtMaster2";
            this.dtMaster2.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Size = new System.Drawing.Size(143, 20);
            this.dtMaster2.TabIndex = 14;
            this.dtMaster2.TabStop = false;
            this.dtMaster2.Text = "venerdì 14 giugno 2013";
            this.dtMaster2.Value = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.Visible = false;
            // 
            // dtMaster
            // 
            this.dtMaster.BackColor = System.Drawing.Color.Transparent;
            this.dtMaster.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster.Location = new System.Drawing.Point(263, 33);
            this.dtMaster.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster.Name = "dtMaster";
            this.dtMaster.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster.Size = new System.Drawing.Size(143, 20);
            this.dtMaster.TabIndex = 11;
            this.dtMaster.TabStop = false;
            this.dtMaster.Text = "venerdì 14 giugno 2013";
            this.dtMaster.Value = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.Visible = false;
            // 
            // txtMaster2
            // 
            this.txtMaster2.Location = new System.Drawing.Point(494, 31);
            this.txtMaster2.Name = "txtMaster2";
            this.txtMaster2.Size = new System.Drawing.Size(143, 20);
            this.txtMaster2.TabIndex = 17;
            this.txtMaster2.Visible = false;
            // 
            // cmbMaster2
            // 
            this.cmbMaster2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster2.FormattingEnabled = true;
            this.cmbMaster2.Items.AddRange(new object[] {
            "a"});
            this.cmbMaster2.Location = new System.Drawing.Point(442, 32);
            this.cmbMaster2.Name = "cmbMaster2";
            this.cmbMaster2.Size = new System.Drawing.Size(46, 21);
            this.cmbMaster2.TabIndex = 13;
            this.cmbMaster2.Visible = false;
            // 
            // txtMaster
            // 
            this.txtMaster.Location = new System.Drawing.Point(263, 32);
            this.txtMaster.Name = "txtMaster";
            this.txtMaster.Size = new System.Drawing.Size(143, 20);
            this.txtMaster.TabIndex = 16;
            this.txtMaster.Visible = false;
            // 
            // cmbMaster
            // 
            this.cmbMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster.FormattingEnabled = true;
            this.cmbMaster.Location = new System.Drawing.Point(148, 31);
            this.cmbMaster.Name = "cmbMaster";
            this.cmbMaster.Size = new System.Drawing.Size(100, 21);
            this.cmbMaster.TabIndex = 10;
            this.cmbMaster.Visible = false;
            // 
            // lblMaster
            // 
            this.lblMaster.BackColor = System.Drawing.Color.Transparent;
            this.lblMaster.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.lblMaster.Location = new System.Drawing.Point(12, 34);
            this.lblMaster.Name = "lblMaster";
            this.lblMaster.Size = new System.Drawing.Size(130, 18);
            this.lblMaster.TabIndex = 9;
            this.lblMaster.Text = "label1";
            this.lblMaster.Visible = false;
            // 
            // ddlTipologiaDocumento
            // 
            this.ddlTipologiaDocumento.BackColor = System.Drawing.Color.Transparent;
            this.ddlTipologiaDocumento.DropDownAnimationEnabled = true;
            this.ddlTipologiaDocumento.Location = new System.Drawing.Point(129, 9);
            this.ddlTipologiaDocumento.Name = "ddlTipologiaDocumento";
            this.ddlTipologiaDocumento.ShowImageInEditorArea = true;
            this.ddlTipologiaDocumento.Size = new System.Drawing.Size(213, 16);
            this.ddlTipologiaDocumento.TabIndex = 3;
            this.ddlTipologiaDocumento.ThemeName = "ThemeBF";
            this.ddlTipologiaDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTipologiaDocumento_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel1.Location = new System.Drawing.Point(12, 9);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(111, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Tipologia documento";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grdMetadatiIndici);
            this.splitPanel3.Location = new System.Drawing.Point(0, 280);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(892, 186);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.07101449F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -30);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grdMetadatiIndici
            // 
            this.grdMetadatiIndici.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdMetadatiIndici.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdMetadatiIndici.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            gridViewCheckBoxColumn1.FieldName = "IsSelezionato";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "Seleziona";
            gridViewCheckBoxColumn1.MinWidth = 80;
            gridViewCheckBoxColumn1.Name = "Seleziona";
            gridViewCheckBoxColumn1.Width = 109;
            this.grdMetadatiIndici.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1});
            this.grdMetadatiIndici.Name = "grdMetadatiIndici";
            this.grdMetadatiIndici.Size = new System.Drawing.Size(892, 186);
            this.grdMetadatiIndici.TabIndex = 6;
            this.grdMetadatiIndici.Text = "radGridView1";
            this.grdMetadatiIndici.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdMetadatiIndici_CellBeginEdit);
            this.grdMetadatiIndici.CellDoubleClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdMetadatiIndici_CellDoubleClick);
            // 
            // frmPacchettoDistribuzione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(892, 466);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmPacchettoDistribuzione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "PACCHETTO DI DISTRIBUZIONE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmPacchettoDistribuzione_FormClosed);
            this.Load += new System.EventHandler(this.frmPacchettoDistribuzione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkNotifiche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumDocSelezionati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipologiaDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdMetadatiIndici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnFiltra;
        private Telerik.WinControls.UI.RadMenuItem btnFiltraRimuovi;
        private Telerik.WinControls.UI.RadMenuItem btnPdV;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList ddlTipologiaDocumento;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadButton btnMaster2;
        private Telerik.WinControls.UI.RadButton btnMaster;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster2;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster;
        private System.Windows.Forms.TextBox txtMaster2;
        private System.Windows.Forms.ComboBox cmbMaster2;
        private System.Windows.Forms.TextBox txtMaster;
        private System.Windows.Forms.ComboBox cmbMaster;
        private System.Windows.Forms.Label lblMaster;
        private Telerik.WinControls.UI.RadGridView grdMetadatiIndici;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMenuItem btnSelezionatutti;
        private Telerik.WinControls.UI.RadMenuItem btnDeSelezionatutti;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaSelezione;
        private Telerik.WinControls.UI.RadTextBox txtNumDocSelezionati;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadMenuItem btnAnnullaSelezione;
        private Telerik.WinControls.UI.RadCheckBox chkNotifiche;
        private Telerik.WinControls.UI.RadMenuItem btnVisualizzaIPdD;
    }
}
