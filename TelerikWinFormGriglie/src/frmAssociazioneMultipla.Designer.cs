namespace TelerikWinFormGriglie
{
    partial class frmAssociazioneMultipla
    {
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList cmbTabella;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadPanel panel;
        private Telerik.WinControls.UI.RadButton btnMaster2;
        private Telerik.WinControls.UI.RadButton btnMaster;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster2;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster;
        private System.Windows.Forms.TextBox txtMaster2;
        private System.Windows.Forms.ComboBox cmbMaster2;
        private System.Windows.Forms.TextBox txtMaster;
        private System.Windows.Forms.ComboBox cmbMaster;
        private System.Windows.Forms.Label lblMaster;
        private Telerik.WinControls.UI.RadMenuItem btnFiltra;
        private Telerik.WinControls.UI.RadMenuItem btnRimuoviFiltro;
        private Telerik.WinControls.UI.RadLabel lblNumRecoVisibili;
        private Telerik.WinControls.UI.RadTextBox txtVisibili;
        private Telerik.WinControls.UI.RadTextBox txtNumeroFiltrati;
        private Telerik.WinControls.UI.RadLabel lblNumRecFiltrati;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadLabel lblNumRec;
        private Telerik.WinControls.UI.RadGridView grd;
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadMenuItem btnDeselezionaTutti;
        private Telerik.WinControls.UI.RadMenuItem btnSelezionaTutti;


        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAssociazioneMultipla));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnFiltra = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRimuoviFiltro = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSelezionaTutti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDeselezionaTutti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.btnMaster = new Telerik.WinControls.UI.RadButton();
            this.lblNumRecoVisibili = new Telerik.WinControls.UI.RadLabel();
            this.dtMaster2 = new Telerik.WinControls.UI.RadDateTimePicker();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.dtMaster = new Telerik.WinControls.UI.RadDateTimePicker();
            this.cmbTabella = new Telerik.WinControls.UI.RadDropDownList();
            this.txtMaster2 = new System.Windows.Forms.TextBox();
            this.txtNumeroFiltrati = new Telerik.WinControls.UI.RadTextBox();
            this.cmbMaster2 = new System.Windows.Forms.ComboBox();
            this.lblNumRec = new Telerik.WinControls.UI.RadLabel();
            this.txtMaster = new System.Windows.Forms.TextBox();
            this.lblNumRecFiltrati = new Telerik.WinControls.UI.RadLabel();
            this.cmbMaster = new System.Windows.Forms.ComboBox();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.lblMaster = new System.Windows.Forms.Label();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.panel = new Telerik.WinControls.UI.RadPanel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecoVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRec)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Controls.Add(this.splitPanel4);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(1024, 645);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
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
            this.splitPanel1.Size = new System.Drawing.Size(1024, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2106918F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnFiltra,
            this.btnRimuoviFiltro,
            this.btnSelezionaTutti,
            this.btnDeselezionaTutti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(1024, 27);
            this.radMenu.TabIndex = 8;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElabora.Image = global::TelerikWinFormGriglie.Properties.Resources.Salva_rollOver_;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Elabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.ToolTipText = "Salva";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnFiltra
            // 
            this.btnFiltra.AccessibleDescription = "Filtra";
            this.btnFiltra.AccessibleName = "Filtra";
            this.btnFiltra.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnFiltra.Image = global::TelerikWinFormGriglie.Properties.Resources.FiltroDocumenti_rollOver_;
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Text = "Filtra";
            this.btnFiltra.ToolTipText = "Filtra";
            this.btnFiltra.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // btnRimuoviFiltro
            // 
            this.btnRimuoviFiltro.AccessibleDescription = "Rimuovi Filtro";
            this.btnRimuoviFiltro.AccessibleName = "Rimuovi Filtro";
            this.btnRimuoviFiltro.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRimuoviFiltro.Image = global::TelerikWinFormGriglie.Properties.Resources.AnnullaFiltro_rollOver_;
            this.btnRimuoviFiltro.Name = "btnRimuoviFiltro";
            this.btnRimuoviFiltro.Text = "Rimuovi Filtro";
            this.btnRimuoviFiltro.ToolTipText = "Rimuovi Filtro";
            this.btnRimuoviFiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRimuoviFiltro.Click += new System.EventHandler(this.btnRimuoviFiltro_Click);
            // 
            // btnSelezionaTutti
            // 
            this.btnSelezionaTutti.AccessibleDescription = "btnSelezionaTutti";
            this.btnSelezionaTutti.AccessibleName = "SelezionaTutti";
            this.btnSelezionaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSelezionaTutti.DropDownHeaderImage = global::TelerikWinFormGriglie.Properties.Resources.SelezionaFlagLettura_rollOver_;
            this.btnSelezionaTutti.Image = global::TelerikWinFormGriglie.Properties.Resources.SelezionaFlagScrittura_rollOver_;
            this.btnSelezionaTutti.Name = "btnSelezionaTutti";
            this.btnSelezionaTutti.Text = "SelezionaTutti";
            this.btnSelezionaTutti.ToolTipText = "Seleziona Tutti";
            this.btnSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelezionaTutti.Click += new System.EventHandler(this.btnSelezionaTutti_Click);
            // 
            // btnDeselezionaTutti
            // 
            this.btnDeselezionaTutti.AccessibleDescription = "Deseleziona Tutti";
            this.btnDeselezionaTutti.AccessibleName = "Deseleziona Tutti";
            this.btnDeselezionaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDeselezionaTutti.Image = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagScrittura_rollOver_;
            this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
            this.btnDeselezionaTutti.Text = "Deseleziona Tutti";
            this.btnDeselezionaTutti.ToolTipText = "Deseleziona Tutti";
            this.btnDeselezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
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
            this.splitPanel2.Controls.Add(this.btnMaster2);
            this.splitPanel2.Controls.Add(this.txtVisibili);
            this.splitPanel2.Controls.Add(this.btnMaster);
            this.splitPanel2.Controls.Add(this.lblNumRecoVisibili);
            this.splitPanel2.Controls.Add(this.dtMaster2);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.dtMaster);
            this.splitPanel2.Controls.Add(this.cmbTabella);
            this.splitPanel2.Controls.Add(this.txtMaster2);
            this.splitPanel2.Controls.Add(this.txtNumeroFiltrati);
            this.splitPanel2.Controls.Add(this.cmbMaster2);
            this.splitPanel2.Controls.Add(this.lblNumRec);
            this.splitPanel2.Controls.Add(this.txtMaster);
            this.splitPanel2.Controls.Add(this.lblNumRecFiltrati);
            this.splitPanel2.Controls.Add(this.cmbMaster);
            this.splitPanel2.Controls.Add(this.txtTop);
            this.splitPanel2.Controls.Add(this.lblMaster);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(1024, 60);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1556604F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 60);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // btnMaster2
            // 
            this.btnMaster2.Location = new System.Drawing.Point(636, 31);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(20, 20);
            this.btnMaster2.TabIndex = 20;
            this.btnMaster2.Tag = "ORIGINALE";
            this.btnMaster2.Text = "...";
            this.btnMaster2.Visible = false;
            // 
            // txtVisibili
            // 
            this.txtVisibili.Enabled = false;
            this.txtVisibili.Location = new System.Drawing.Point(910, 15);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.Size = new System.Drawing.Size(100, 20);
            this.txtVisibili.TabIndex = 26;
            this.txtVisibili.TabStop = false;
            this.txtVisibili.Tag = "ORIGINALE";
            this.txtVisibili.Visible = false;
            // 
            // btnMaster
            // 
            this.btnMaster.Location = new System.Drawing.Point(401, 31);
            this.btnMaster.Name = "btnMaster";
            this.btnMaster.Size = new System.Drawing.Size(20, 20);
            this.btnMaster.TabIndex = 19;
            this.btnMaster.Tag = "ORIGINALE";
            this.btnMaster.Text = "...";
            this.btnMaster.Visible = false;
            // 
            // lblNumRecoVisibili
            // 
            this.lblNumRecoVisibili.BackColor = System.Drawing.Color.Transparent;
            this.lblNumRecoVisibili.Location = new System.Drawing.Point(789, 19);
            this.lblNumRecoVisibili.Name = "lblNumRecoVisibili";
            this.lblNumRecoVisibili.Size = new System.Drawing.Size(115, 16);
            this.lblNumRecoVisibili.TabIndex = 24;
            this.lblNumRecoVisibili.Tag = "ORIGINALE";
            this.lblNumRecoVisibili.Text = "Numero record visibili";
            this.lblNumRecoVisibili.Visible = false;
            // 
            // dtMaster2
            // 
            this.dtMaster2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster2.Location = new System.Drawing.Point(482, 30);
            this.dtMaster2.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster2.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Name = "dtMaster2";
            this.dtMaster2.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Size = new System.Drawing.Size(143, 20);
            this.dtMaster2.TabIndex = 18;
            this.dtMaster2.TabStop = false;
            this.dtMaster2.Tag = "ORIGINALE";
            this.dtMaster2.Text = "venerdì 14 giugno 2013";
            this.dtMaster2.Value = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.Visible = false;
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(6, 19);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(43, 16);
            this.radLabel3.TabIndex = 27;
            this.radLabel3.Text = "Tabella";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // dtMaster
            // 
            this.dtMaster.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster.Location = new System.Drawing.Point(251, 32);
            this.dtMaster.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster.Name = "dtMaster";
            this.dtMaster.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster.Size = new System.Drawing.Size(143, 20);
            this.dtMaster.TabIndex = 17;
            this.dtMaster.TabStop = false;
            this.dtMaster.Tag = "ORIGINALE";
            this.dtMaster.Text = "venerdì 14 giugno 2013";
            this.dtMaster.Value = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.Visible = false;
            // 
            // cmbTabella
            // 
            this.cmbTabella.DropDownAnimationEnabled = true;
            this.cmbTabella.Location = new System.Drawing.Point(116, 19);
            this.cmbTabella.Name = "cmbTabella";
            this.cmbTabella.ShowImageInEditorArea = true;
            this.cmbTabella.Size = new System.Drawing.Size(209, 16);
            this.cmbTabella.TabIndex = 26;
            this.cmbTabella.ThemeName = "ThemeBF";
            this.cmbTabella.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabella_SelectedIndexChanged);
            // 
            // txtMaster2
            // 
            this.txtMaster2.Location = new System.Drawing.Point(476, 30);
            this.txtMaster2.Name = "txtMaster2";
            this.txtMaster2.Size = new System.Drawing.Size(143, 20);
            this.txtMaster2.TabIndex = 16;
            this.txtMaster2.Tag = "ORIGINALE";
            this.txtMaster2.Visible = false;
            // 
            // txtNumeroFiltrati
            // 
            this.txtNumeroFiltrati.Enabled = false;
            this.txtNumeroFiltrati.Location = new System.Drawing.Point(683, 15);
            this.txtNumeroFiltrati.Name = "txtNumeroFiltrati";
            this.txtNumeroFiltrati.Size = new System.Drawing.Size(100, 20);
            this.txtNumeroFiltrati.TabIndex = 25;
            this.txtNumeroFiltrati.TabStop = false;
            this.txtNumeroFiltrati.Tag = "ORIGINALE";
            this.txtNumeroFiltrati.Visible = false;
            // 
            // cmbMaster2
            // 
            this.cmbMaster2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster2.FormattingEnabled = true;
            this.cmbMaster2.Items.AddRange(new object[] {
            "a"});
            this.cmbMaster2.Location = new System.Drawing.Point(430, 31);
            this.cmbMaster2.Name = "cmbMaster2";
            this.cmbMaster2.Size = new System.Drawing.Size(46, 21);
            this.cmbMaster2.TabIndex = 15;
            this.cmbMaster2.Tag = "ORIGINALE";
            this.cmbMaster2.Visible = false;
            // 
            // lblNumRec
            // 
            this.lblNumRec.BackColor = System.Drawing.Color.Transparent;
            this.lblNumRec.Location = new System.Drawing.Point(344, 19);
            this.lblNumRec.Name = "lblNumRec";
            this.lblNumRec.Size = new System.Drawing.Size(109, 16);
            this.lblNumRec.TabIndex = 21;
            this.lblNumRec.Tag = "ORIGINALE";
            this.lblNumRec.Text = "Record visualizzabili";
            this.lblNumRec.Visible = false;
            // 
            // txtMaster
            // 
            this.txtMaster.Location = new System.Drawing.Point(245, 31);
            this.txtMaster.Name = "txtMaster";
            this.txtMaster.Size = new System.Drawing.Size(143, 20);
            this.txtMaster.TabIndex = 14;
            this.txtMaster.Tag = "ORIGINALE";
            this.txtMaster.Visible = false;
            // 
            // lblNumRecFiltrati
            // 
            this.lblNumRecFiltrati.BackColor = System.Drawing.Color.Transparent;
            this.lblNumRecFiltrati.Location = new System.Drawing.Point(565, 19);
            this.lblNumRecFiltrati.Name = "lblNumRecFiltrati";
            this.lblNumRecFiltrati.Size = new System.Drawing.Size(112, 16);
            this.lblNumRecFiltrati.TabIndex = 23;
            this.lblNumRecFiltrati.Tag = "ORIGINALE";
            this.lblNumRecFiltrati.Text = "Numero record filtrati";
            this.lblNumRecFiltrati.Visible = false;
            // 
            // cmbMaster
            // 
            this.cmbMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster.FormattingEnabled = true;
            this.cmbMaster.Location = new System.Drawing.Point(145, 31);
            this.cmbMaster.Name = "cmbMaster";
            this.cmbMaster.Size = new System.Drawing.Size(100, 21);
            this.cmbMaster.TabIndex = 13;
            this.cmbMaster.Tag = "ORIGINALE";
            this.cmbMaster.Visible = false;
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(459, 15);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 22;
            this.txtTop.TabStop = false;
            this.txtTop.Tag = "ORIGINALE";
            this.txtTop.Visible = false;
            // 
            // lblMaster
            // 
            this.lblMaster.Location = new System.Drawing.Point(9, 34);
            this.lblMaster.Name = "lblMaster";
            this.lblMaster.Size = new System.Drawing.Size(130, 21);
            this.lblMaster.TabIndex = 12;
            this.lblMaster.Tag = "ORIGINALE";
            this.lblMaster.Text = "label1";
            this.lblMaster.Visible = false;
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.panel);
            this.splitPanel3.Location = new System.Drawing.Point(0, 91);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(1024, 209);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.07861635F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -67);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // panel
            // 
            this.panel.AutoScroll = true;
            this.panel.BackColor = System.Drawing.Color.Transparent;
            this.panel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.panel.Location = new System.Drawing.Point(0, 0);
            this.panel.Name = "panel";
            this.panel.Size = new System.Drawing.Size(1024, 209);
            this.panel.TabIndex = 14;
            this.panel.ThemeName = "ThemeBF";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grd);
            this.splitPanel4.Location = new System.Drawing.Point(0, 303);
            this.splitPanel4.Name = "splitPanel4";
            // 
            // 
            // 
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(1024, 342);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.2877358F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 67);
            this.splitPanel4.TabIndex = 3;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // grd
            // 
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.Name = "grd";
            this.grd.Size = new System.Drawing.Size(1024, 342);
            this.grd.TabIndex = 1;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            this.grd.ValueChanged += new System.EventHandler(this.grd_ValueChanged);
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            // 
            // frmAssociazioneMultipla
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1024, 645);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmAssociazioneMultipla";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE MULTIPLA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAssociazioneMultipla_FormClosed);
            this.Load += new System.EventHandler(this.frmAssociazioneMultipla_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecoVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
