namespace TelerikWinFormGriglie
{
    partial class ucVisualizzatoreMultifile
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

        #region Codice generato da Progettazione componenti

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ucVisualizzatoreMultifile));
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.btnExport = new Telerik.WinControls.UI.RadButton();
            this.btnRimuoviFiltro = new Telerik.WinControls.UI.RadButton();
            this.btnFiltra = new Telerik.WinControls.UI.RadButton();
            this.btnFiltroVisibile = new Telerik.WinControls.UI.RadButton();
            this.btnDeselezionaTutti = new Telerik.WinControls.UI.RadButton();
            this.btnSelezionaTutti = new Telerik.WinControls.UI.RadButton();
            this.txtNomeTabella = new Telerik.WinControls.UI.RadTextBox();
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.lblNumRecoVisibili = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroFiltrati = new Telerik.WinControls.UI.RadTextBox();
            this.lblNumRec = new Telerik.WinControls.UI.RadLabel();
            this.lblNumRecFiltrati = new Telerik.WinControls.UI.RadLabel();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.button1 = new System.Windows.Forms.Button();
            this.panel2 = new System.Windows.Forms.Panel();
            this.panelStatoDocumento = new Telerik.WinControls.UI.RadGroupBox();
            this.lblStatoDocumento = new System.Windows.Forms.Label();
            this.cmbStatoDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.btnMaster = new Telerik.WinControls.UI.RadButton();
            this.dtMaster2 = new Telerik.WinControls.UI.RadDateTimePicker();
            this.dtMaster = new Telerik.WinControls.UI.RadDateTimePicker();
            this.txtMaster2 = new System.Windows.Forms.TextBox();
            this.cmbMaster2 = new System.Windows.Forms.ComboBox();
            this.txtMaster = new System.Windows.Forms.TextBox();
            this.cmbMaster = new System.Windows.Forms.ComboBox();
            this.lblMaster = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.grdCtlFiltro = new Telerik.WinControls.UI.RadGridView();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.flowLayoutPanel1.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnExport)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnRimuoviFiltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltra)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltroVisibile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDeselezionaTutti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaTutti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeTabella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecoVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRec)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelStatoDocumento)).BeginInit();
            this.panelStatoDocumento.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbStatoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).BeginInit();
            this.panel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCtlFiltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCtlFiltro.MasterTemplate)).BeginInit();
            this.SuspendLayout();
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.AutoSize = true;
            this.flowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.flowLayoutPanel1.Controls.Add(this.panel1);
            this.flowLayoutPanel1.Controls.Add(this.panel2);
            this.flowLayoutPanel1.Controls.Add(this.panel3);
            this.flowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown;
            this.flowLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            this.flowLayoutPanel1.Padding = new System.Windows.Forms.Padding(6);
            this.flowLayoutPanel1.Size = new System.Drawing.Size(982, 467);
            this.flowLayoutPanel1.TabIndex = 3;
            this.flowLayoutPanel1.Resize += new System.EventHandler(this.flowLayoutPanel1_Resize);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.btnExport);
            this.panel1.Controls.Add(this.btnRimuoviFiltro);
            this.panel1.Controls.Add(this.btnFiltra);
            this.panel1.Controls.Add(this.btnFiltroVisibile);
            this.panel1.Controls.Add(this.btnDeselezionaTutti);
            this.panel1.Controls.Add(this.btnSelezionaTutti);
            this.panel1.Controls.Add(this.txtNomeTabella);
            this.panel1.Controls.Add(this.txtVisibili);
            this.panel1.Controls.Add(this.lblNumRecoVisibili);
            this.panel1.Controls.Add(this.txtNumeroFiltrati);
            this.panel1.Controls.Add(this.lblNumRec);
            this.panel1.Controls.Add(this.lblNumRecFiltrati);
            this.panel1.Controls.Add(this.txtTop);
            this.panel1.Controls.Add(this.radLabel3);
            this.panel1.Controls.Add(this.button1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(9, 9);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(964, 57);
            this.panel1.TabIndex = 40;
            // 
            // btnExport
            // 
            this.btnExport.Image = global::TelerikWinFormGriglie.Properties.Resources.CollegamentiPredefiniti_rollOver_;
            this.btnExport.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnExport.Location = new System.Drawing.Point(932, 16);
            this.btnExport.Name = "btnExport";
            this.btnExport.Size = new System.Drawing.Size(24, 24);
            this.btnExport.TabIndex = 52;
            this.btnExport.Click += new System.EventHandler(this.btnExport_Click);
            // 
            // btnRimuoviFiltro
            // 
            this.btnRimuoviFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnRimuoviFiltro.Image")));
            this.btnRimuoviFiltro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRimuoviFiltro.Location = new System.Drawing.Point(901, 16);
            this.btnRimuoviFiltro.Name = "btnRimuoviFiltro";
            this.btnRimuoviFiltro.Size = new System.Drawing.Size(25, 24);
            this.btnRimuoviFiltro.TabIndex = 50;
            this.btnRimuoviFiltro.Click += new System.EventHandler(this.btnRimuoviFiltro_Click);
            // 
            // btnFiltra
            // 
            this.btnFiltra.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltra.Image")));
            this.btnFiltra.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltra.Location = new System.Drawing.Point(879, 16);
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Size = new System.Drawing.Size(24, 24);
            this.btnFiltra.TabIndex = 50;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // btnFiltroVisibile
            // 
            this.btnFiltroVisibile.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnFiltroVisibile.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltroVisibile.Image")));
            this.btnFiltroVisibile.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFiltroVisibile.Location = new System.Drawing.Point(856, 16);
            this.btnFiltroVisibile.Name = "btnFiltroVisibile";
            this.btnFiltroVisibile.Size = new System.Drawing.Size(25, 24);
            this.btnFiltroVisibile.TabIndex = 49;
            this.btnFiltroVisibile.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnDeselezionaTutti
            // 
            this.btnDeselezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("btnDeselezionaTutti.Image")));
            this.btnDeselezionaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDeselezionaTutti.Location = new System.Drawing.Point(824, 16);
            this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
            this.btnDeselezionaTutti.Size = new System.Drawing.Size(25, 24);
            this.btnDeselezionaTutti.TabIndex = 48;
            this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
            // 
            // btnSelezionaTutti
            // 
            this.btnSelezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("btnSelezionaTutti.Image")));
            this.btnSelezionaTutti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaTutti.Location = new System.Drawing.Point(801, 16);
            this.btnSelezionaTutti.Name = "btnSelezionaTutti";
            this.btnSelezionaTutti.Size = new System.Drawing.Size(25, 24);
            this.btnSelezionaTutti.TabIndex = 47;
            this.btnSelezionaTutti.Click += new System.EventHandler(this.btnSelezionaTutti_Click);
            // 
            // txtNomeTabella
            // 
            this.txtNomeTabella.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.txtNomeTabella.Location = new System.Drawing.Point(55, 20);
            this.txtNomeTabella.Name = "txtNomeTabella";
            this.txtNomeTabella.ReadOnly = true;
            this.txtNomeTabella.Size = new System.Drawing.Size(146, 20);
            this.txtNomeTabella.TabIndex = 46;
            this.txtNomeTabella.TabStop = false;
            this.txtNomeTabella.Tag = "ORIGINALE";
            // 
            // txtVisibili
            // 
            this.txtVisibili.Enabled = false;
            this.txtVisibili.Location = new System.Drawing.Point(695, 20);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.Size = new System.Drawing.Size(100, 20);
            this.txtVisibili.TabIndex = 45;
            this.txtVisibili.TabStop = false;
            this.txtVisibili.Tag = "ORIGINALE";
            // 
            // lblNumRecoVisibili
            // 
            this.lblNumRecoVisibili.BackColor = System.Drawing.Color.Transparent;
            this.lblNumRecoVisibili.Location = new System.Drawing.Point(613, 24);
            this.lblNumRecoVisibili.Name = "lblNumRecoVisibili";
            this.lblNumRecoVisibili.Size = new System.Drawing.Size(76, 16);
            this.lblNumRecoVisibili.TabIndex = 43;
            this.lblNumRecoVisibili.Tag = "ORIGINALE";
            this.lblNumRecoVisibili.Text = "Record visibili";
            // 
            // txtNumeroFiltrati
            // 
            this.txtNumeroFiltrati.Enabled = false;
            this.txtNumeroFiltrati.Location = new System.Drawing.Point(507, 20);
            this.txtNumeroFiltrati.Name = "txtNumeroFiltrati";
            this.txtNumeroFiltrati.Size = new System.Drawing.Size(100, 20);
            this.txtNumeroFiltrati.TabIndex = 44;
            this.txtNumeroFiltrati.TabStop = false;
            this.txtNumeroFiltrati.Tag = "ORIGINALE";
            // 
            // lblNumRec
            // 
            this.lblNumRec.BackColor = System.Drawing.Color.Transparent;
            this.lblNumRec.Location = new System.Drawing.Point(207, 24);
            this.lblNumRec.Name = "lblNumRec";
            this.lblNumRec.Size = new System.Drawing.Size(109, 16);
            this.lblNumRec.TabIndex = 40;
            this.lblNumRec.Tag = "ORIGINALE";
            this.lblNumRec.Text = "Record visualizzabili";
            // 
            // lblNumRecFiltrati
            // 
            this.lblNumRecFiltrati.BackColor = System.Drawing.Color.Transparent;
            this.lblNumRecFiltrati.Location = new System.Drawing.Point(428, 24);
            this.lblNumRecFiltrati.Name = "lblNumRecFiltrati";
            this.lblNumRecFiltrati.Size = new System.Drawing.Size(73, 16);
            this.lblNumRecFiltrati.TabIndex = 42;
            this.lblNumRecFiltrati.Tag = "ORIGINALE";
            this.lblNumRecFiltrati.Text = "Record filtrati";
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(322, 20);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 41;
            this.txtTop.TabStop = false;
            this.txtTop.Tag = "ORIGINALE";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(6, 20);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(43, 16);
            this.radLabel3.TabIndex = 29;
            this.radLabel3.Text = "Tabella";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(398, 107);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(75, 23);
            this.button1.TabIndex = 36;
            this.button1.Text = "button1";
            this.button1.UseVisualStyleBackColor = true;
            // 
            // panel2
            // 
            this.panel2.AutoScroll = true;
            this.panel2.Controls.Add(this.panelStatoDocumento);
            this.panel2.Controls.Add(this.btnMaster2);
            this.panel2.Controls.Add(this.btnMaster);
            this.panel2.Controls.Add(this.dtMaster2);
            this.panel2.Controls.Add(this.dtMaster);
            this.panel2.Controls.Add(this.txtMaster2);
            this.panel2.Controls.Add(this.cmbMaster2);
            this.panel2.Controls.Add(this.txtMaster);
            this.panel2.Controls.Add(this.cmbMaster);
            this.panel2.Controls.Add(this.lblMaster);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(9, 72);
            this.panel2.MaximumSize = new System.Drawing.Size(0, 180);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(964, 129);
            this.panel2.TabIndex = 41;
            this.panel2.Visible = false;
            // 
            // panelStatoDocumento
            // 
            this.panelStatoDocumento.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.panelStatoDocumento.Controls.Add(this.lblStatoDocumento);
            this.panelStatoDocumento.Controls.Add(this.cmbStatoDocumento);
            this.panelStatoDocumento.FooterImageIndex = -1;
            this.panelStatoDocumento.FooterImageKey = "";
            this.panelStatoDocumento.HeaderImageIndex = -1;
            this.panelStatoDocumento.HeaderImageKey = "";
            this.panelStatoDocumento.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.panelStatoDocumento.HeaderText = "";
            this.panelStatoDocumento.Location = new System.Drawing.Point(3, 1);
            this.panelStatoDocumento.Name = "panelStatoDocumento";
            this.panelStatoDocumento.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.panelStatoDocumento.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.panelStatoDocumento.Size = new System.Drawing.Size(434, 35);
            this.panelStatoDocumento.TabIndex = 31;
            // 
            // lblStatoDocumento
            // 
            this.lblStatoDocumento.Location = new System.Drawing.Point(5, 8);
            this.lblStatoDocumento.Name = "lblStatoDocumento";
            this.lblStatoDocumento.Size = new System.Drawing.Size(122, 21);
            this.lblStatoDocumento.TabIndex = 22;
            this.lblStatoDocumento.Tag = "ORIGINALE";
            this.lblStatoDocumento.Text = "Stato documento";
            // 
            // cmbStatoDocumento
            // 
            this.cmbStatoDocumento.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cmbStatoDocumento.DropDownAnimationEnabled = true;
            this.cmbStatoDocumento.Location = new System.Drawing.Point(133, 9);
            this.cmbStatoDocumento.Name = "cmbStatoDocumento";
            this.cmbStatoDocumento.ShowImageInEditorArea = true;
            this.cmbStatoDocumento.Size = new System.Drawing.Size(296, 16);
            this.cmbStatoDocumento.TabIndex = 0;
            this.cmbStatoDocumento.Text = "radDropDownList1";
            this.cmbStatoDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAssociato_SelectedIndexChanged);
            // 
            // btnMaster2
            // 
            this.btnMaster2.Location = new System.Drawing.Point(630, -3);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(20, 20);
            this.btnMaster2.TabIndex = 29;
            this.btnMaster2.Tag = "ORIGINALE";
            this.btnMaster2.Text = "...";
            this.btnMaster2.Visible = false;
            // 
            // btnMaster
            // 
            this.btnMaster.Location = new System.Drawing.Point(395, -3);
            this.btnMaster.Name = "btnMaster";
            this.btnMaster.Size = new System.Drawing.Size(20, 20);
            this.btnMaster.TabIndex = 28;
            this.btnMaster.Tag = "ORIGINALE";
            this.btnMaster.Text = "...";
            this.btnMaster.Visible = false;
            // 
            // dtMaster2
            // 
            this.dtMaster2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster2.Location = new System.Drawing.Point(476, -4);
            this.dtMaster2.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster2.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Name = "dtMaster2";
            this.dtMaster2.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Size = new System.Drawing.Size(143, 20);
            this.dtMaster2.TabIndex = 27;
            this.dtMaster2.TabStop = false;
            this.dtMaster2.Tag = "ORIGINALE";
            this.dtMaster2.Text = "venerdì 14 giugno 2013";
            this.dtMaster2.Value = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.Visible = false;
            // 
            // dtMaster
            // 
            this.dtMaster.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster.Location = new System.Drawing.Point(245, -2);
            this.dtMaster.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster.Name = "dtMaster";
            this.dtMaster.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster.Size = new System.Drawing.Size(143, 20);
            this.dtMaster.TabIndex = 26;
            this.dtMaster.TabStop = false;
            this.dtMaster.Tag = "ORIGINALE";
            this.dtMaster.Text = "venerdì 14 giugno 2013";
            this.dtMaster.Value = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.Visible = false;
            // 
            // txtMaster2
            // 
            this.txtMaster2.Location = new System.Drawing.Point(470, -4);
            this.txtMaster2.Name = "txtMaster2";
            this.txtMaster2.Size = new System.Drawing.Size(143, 20);
            this.txtMaster2.TabIndex = 25;
            this.txtMaster2.Tag = "ORIGINALE";
            this.txtMaster2.Visible = false;
            // 
            // cmbMaster2
            // 
            this.cmbMaster2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster2.FormattingEnabled = true;
            this.cmbMaster2.Items.AddRange(new object[] {
            "a"});
            this.cmbMaster2.Location = new System.Drawing.Point(424, -3);
            this.cmbMaster2.Name = "cmbMaster2";
            this.cmbMaster2.Size = new System.Drawing.Size(46, 21);
            this.cmbMaster2.TabIndex = 24;
            this.cmbMaster2.Tag = "ORIGINALE";
            this.cmbMaster2.Visible = false;
            // 
            // txtMaster
            // 
            this.txtMaster.Location = new System.Drawing.Point(239, -3);
            this.txtMaster.Name = "txtMaster";
            this.txtMaster.Size = new System.Drawing.Size(143, 20);
            this.txtMaster.TabIndex = 23;
            this.txtMaster.Tag = "ORIGINALE";
            this.txtMaster.Visible = false;
            // 
            // cmbMaster
            // 
            this.cmbMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster.FormattingEnabled = true;
            this.cmbMaster.Location = new System.Drawing.Point(139, -3);
            this.cmbMaster.Name = "cmbMaster";
            this.cmbMaster.Size = new System.Drawing.Size(100, 21);
            this.cmbMaster.TabIndex = 22;
            this.cmbMaster.Tag = "ORIGINALE";
            this.cmbMaster.Visible = false;
            // 
            // lblMaster
            // 
            this.lblMaster.Location = new System.Drawing.Point(3, 0);
            this.lblMaster.Name = "lblMaster";
            this.lblMaster.Size = new System.Drawing.Size(130, 21);
            this.lblMaster.TabIndex = 21;
            this.lblMaster.Tag = "ORIGINALE";
            this.lblMaster.Text = "label1";
            this.lblMaster.Visible = false;
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.grdCtlFiltro);
            this.panel3.Location = new System.Drawing.Point(9, 207);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(964, 251);
            this.panel3.TabIndex = 42;
            // 
            // grdCtlFiltro
            // 
            this.grdCtlFiltro.AutoScroll = true;
            this.grdCtlFiltro.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCtlFiltro.Location = new System.Drawing.Point(0, 0);
            this.grdCtlFiltro.MasterTemplate.AllowAddNewRow = false;
            this.grdCtlFiltro.MasterTemplate.AllowDeleteRow = false;
            this.grdCtlFiltro.MasterTemplate.EnableFiltering = true;
            this.grdCtlFiltro.MaximumSize = new System.Drawing.Size(0, 250);
            this.grdCtlFiltro.Name = "grdCtlFiltro";
            this.grdCtlFiltro.RootElement.MaxSize = new System.Drawing.Size(0, 250);
            this.grdCtlFiltro.Size = new System.Drawing.Size(964, 250);
            this.grdCtlFiltro.TabIndex = 2;
            this.grdCtlFiltro.ThemeName = "ThemeBF";
            this.grdCtlFiltro.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grdCtlFiltro.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            this.grdCtlFiltro.ValueChanged += new System.EventHandler(this.grd_ValueChanged);
            this.grdCtlFiltro.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.Filter = "Excel Files|*.xls";
            this.saveFileDialog1.Title = "Seleziona un file Excel per export";
            // 
            // ucVisualizzatoreMultifile
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.Controls.Add(this.flowLayoutPanel1);
            this.Name = "ucVisualizzatoreMultifile";
            this.Size = new System.Drawing.Size(985, 469);
            this.Load += new System.EventHandler(this.ucVisualizzatoreMultifile_Load);
            this.flowLayoutPanel1.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnExport)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnRimuoviFiltro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltra)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnFiltroVisibile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDeselezionaTutti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaTutti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeTabella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecoVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumRecFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelStatoDocumento)).EndInit();
            this.panelStatoDocumento.ResumeLayout(false);
            this.panelStatoDocumento.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbStatoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).EndInit();
            this.panel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCtlFiltro.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCtlFiltro)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Panel panel1;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel3;
        private Telerik.WinControls.UI.RadGridView grdCtlFiltro;
        private Telerik.WinControls.UI.RadButton btnMaster2;
        private Telerik.WinControls.UI.RadButton btnMaster;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster2;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster;
        private System.Windows.Forms.TextBox txtMaster2;
        private System.Windows.Forms.ComboBox cmbMaster2;
        private System.Windows.Forms.TextBox txtMaster;
        private System.Windows.Forms.ComboBox cmbMaster;
        private Telerik.WinControls.UI.RadTextBox txtVisibili;
        private Telerik.WinControls.UI.RadLabel lblNumRecoVisibili;
        private Telerik.WinControls.UI.RadTextBox txtNumeroFiltrati;
        private Telerik.WinControls.UI.RadLabel lblNumRec;
        private Telerik.WinControls.UI.RadLabel lblNumRecFiltrati;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadTextBox txtNomeTabella;
        private Telerik.WinControls.UI.RadButton btnSelezionaTutti;
        private Telerik.WinControls.UI.RadButton btnDeselezionaTutti;
        private Telerik.WinControls.UI.RadButton btnFiltroVisibile;
        private Telerik.WinControls.UI.RadButton btnRimuoviFiltro;
        private Telerik.WinControls.UI.RadButton btnFiltra;
        private Telerik.WinControls.UI.RadGroupBox panelStatoDocumento;
        private Telerik.WinControls.UI.RadDropDownList cmbStatoDocumento;
        private System.Windows.Forms.Label lblStatoDocumento;
        private System.Windows.Forms.Label lblMaster;
        private Telerik.WinControls.UI.RadButton btnExport;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;
    }
}
