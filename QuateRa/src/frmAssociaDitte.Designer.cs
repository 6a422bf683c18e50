namespace QuateRa
{
    partial class frmAssociaDitte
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
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAssociaDitte));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdBusDitte = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.btnFine = new Telerik.WinControls.UI.RadButton();
            this.grboxUtenti = new Telerik.WinControls.UI.RadGroupBox();
            this.cmbUtentiMaster = new Telerik.WinControls.UI.RadDropDownList();
            this.btnImportUtenti = new Telerik.WinControls.UI.RadButton();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.cmbGruppoImportUtenti = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.grbAssociazione = new Telerik.WinControls.UI.RadGroupBox();
            this.btnAssocia = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.btnCancella = new Telerik.WinControls.UI.RadButton();
            this.cmbAziendBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.grbNuovaDitta = new Telerik.WinControls.UI.RadGroupBox();
            this.txtDescrizione = new Telerik.WinControls.UI.RadTextBox();
            this.txtCodiceditta = new Telerik.WinControls.UI.RadTextBox();
            this.cmbDittaMaster = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.cmbDittaBusness = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbDittaBF = new Telerik.WinControls.UI.RadDropDownList();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnFine)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grboxUtenti)).BeginInit();
            this.grboxUtenti.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtentiMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppoImportUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbAssociazione)).BeginInit();
            this.grbAssociazione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssocia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbNuovaDitta)).BeginInit();
            this.grbNuovaDitta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceditta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBusness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(792, 466);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.splitPanel1.Controls.Add(this.radSplitContainer2);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(382, 466);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.01564187F, 0F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-39, 0);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(382, 466);
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            // 
            // splitPanel4
            // 
            this.splitPanel4.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.splitPanel4.Controls.Add(this.grdBusDitte);
            this.splitPanel4.Location = new System.Drawing.Point(0, 0);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(382, 466);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // grdBusDitte
            // 
            this.grdBusDitte.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.grdBusDitte.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdBusDitte.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdBusDitte.MasterTemplate.AllowAddNewRow = false;
            this.grdBusDitte.MasterTemplate.AllowColumnReorder = false;
            this.grdBusDitte.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "AziendaBusiness";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Azienda Business";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "AziendaBusiness";
            gridViewTextBoxColumn1.Width = 121;
            gridViewTextBoxColumn2.FieldName = "DittaBusiness";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Ditta Business";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "DittaBusiness";
            gridViewTextBoxColumn2.Width = 121;
            gridViewTextBoxColumn3.FieldName = "DittaBed";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "Ditta Business File";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "DittaBed";
            gridViewTextBoxColumn3.Width = 121;
            gridViewTextBoxColumn4.FieldName = "DescrizioneDittaBed";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "Descr. Ditta Business File";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "DescrizioneDittaBed";
            gridViewTextBoxColumn4.VisibleInColumnChooser = false;
            gridViewTextBoxColumn5.FieldName = "DescrizioneDittaBusiness";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "Descr. Ditta Business";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "DescrizioneDittaBusiness";
            gridViewTextBoxColumn5.VisibleInColumnChooser = false;
            this.grdBusDitte.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5});
            this.grdBusDitte.Name = "grdBusDitte";
            this.grdBusDitte.ReadOnly = true;
            this.grdBusDitte.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 240, 150);
            this.grdBusDitte.Size = new System.Drawing.Size(382, 466);
            this.grdBusDitte.TabIndex = 1;
            this.grdBusDitte.Text = "radGridView1";
            this.grdBusDitte.SelectionChanged += new System.EventHandler(this.grdBusDitte_SelectionChanged);
            this.grdBusDitte.Click += new System.EventHandler(this.grdBusDitte_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.splitPanel2.Controls.Add(this.radPanel1);
            this.splitPanel2.Location = new System.Drawing.Point(385, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.ClipDrawing = false;
            this.splitPanel2.RootElement.ControlBounds = new System.Drawing.Rectangle(385, 0, 200, 200);
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.RootElement.UseDefaultDisabledPaint = true;
            this.splitPanel2.Size = new System.Drawing.Size(407, 466);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.01564187F, 0F);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(407, 25);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(39, 0);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "       ";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.btnFine);
            this.radPanel1.Controls.Add(this.grboxUtenti);
            this.radPanel1.Controls.Add(this.grbAssociazione);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(407, 466);
            this.radPanel1.TabIndex = 32;
            // 
            // btnFine
            // 
            this.btnFine.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnFine.Location = new System.Drawing.Point(265, 430);
            this.btnFine.Name = "btnFine";
            this.btnFine.RootElement.ControlBounds = new System.Drawing.Rectangle(265, 430, 130, 24);
            this.btnFine.Size = new System.Drawing.Size(130, 24);
            this.btnFine.TabIndex = 22;
            this.btnFine.Text = "&Fine";
            this.btnFine.Click += new System.EventHandler(this.btnFine_Click);
            // 
            // grboxUtenti
            // 
            this.grboxUtenti.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grboxUtenti.Controls.Add(this.cmbUtentiMaster);
            this.grboxUtenti.Controls.Add(this.btnImportUtenti);
            this.grboxUtenti.Controls.Add(this.radLabel8);
            this.grboxUtenti.Controls.Add(this.cmbGruppoImportUtenti);
            this.grboxUtenti.Controls.Add(this.radLabel7);
            this.grboxUtenti.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.grboxUtenti.FooterImageIndex = -1;
            this.grboxUtenti.FooterImageKey = "";
            this.grboxUtenti.HeaderImageIndex = -1;
            this.grboxUtenti.HeaderImageKey = "";
            this.grboxUtenti.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grboxUtenti.HeaderText = "Configurazione Utenti";
            this.grboxUtenti.Location = new System.Drawing.Point(12, 299);
            this.grboxUtenti.Name = "grboxUtenti";
            this.grboxUtenti.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grboxUtenti.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grboxUtenti.Size = new System.Drawing.Size(383, 125);
            this.grboxUtenti.TabIndex = 16;
            this.grboxUtenti.Text = "Configurazione Utenti";
            // 
            // cmbUtentiMaster
            // 
            this.cmbUtentiMaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbUtentiMaster.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbUtentiMaster.DropDownAnimationEnabled = true;
            this.cmbUtentiMaster.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbUtentiMaster.Location = new System.Drawing.Point(126, 55);
            this.cmbUtentiMaster.Name = "cmbUtentiMaster";
            this.cmbUtentiMaster.RootElement.ControlBounds = new System.Drawing.Rectangle(126, 55, 106, 20);
            this.cmbUtentiMaster.RootElement.StretchVertically = true;
            this.cmbUtentiMaster.ShowImageInEditorArea = true;
            this.cmbUtentiMaster.Size = new System.Drawing.Size(248, 16);
            this.cmbUtentiMaster.TabIndex = 20;
            this.cmbUtentiMaster.ThemeName = "ThemeBF";
            // 
            // btnImportUtenti
            // 
            this.btnImportUtenti.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnImportUtenti.Location = new System.Drawing.Point(284, 86);
            this.btnImportUtenti.Name = "btnImportUtenti";
            this.btnImportUtenti.RootElement.ControlBounds = new System.Drawing.Rectangle(284, 86, 130, 24);
            this.btnImportUtenti.Size = new System.Drawing.Size(90, 24);
            this.btnImportUtenti.TabIndex = 21;
            this.btnImportUtenti.Text = "&Importa";
            this.btnImportUtenti.Click += new System.EventHandler(this.btnImportUtenti_Click);
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(15, 55);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(105, 16);
            this.radLabel8.TabIndex = 19;
            this.radLabel8.Text = "Modello di partenza";
            // 
            // cmbGruppoImportUtenti
            // 
            this.cmbGruppoImportUtenti.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppoImportUtenti.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbGruppoImportUtenti.DropDownAnimationEnabled = true;
            this.cmbGruppoImportUtenti.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbGruppoImportUtenti.Location = new System.Drawing.Point(126, 30);
            this.cmbGruppoImportUtenti.Name = "cmbGruppoImportUtenti";
            this.cmbGruppoImportUtenti.RootElement.ControlBounds = new System.Drawing.Rectangle(126, 30, 106, 20);
            this.cmbGruppoImportUtenti.RootElement.StretchVertically = true;
            this.cmbGruppoImportUtenti.ShowImageInEditorArea = true;
            this.cmbGruppoImportUtenti.Size = new System.Drawing.Size(248, 16);
            this.cmbGruppoImportUtenti.TabIndex = 18;
            this.cmbGruppoImportUtenti.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(15, 30);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(44, 16);
            this.radLabel7.TabIndex = 17;
            this.radLabel7.Text = "Gruppo";
            // 
            // grbAssociazione
            // 
            this.grbAssociazione.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grbAssociazione.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.grbAssociazione.Controls.Add(this.btnAssocia);
            this.grbAssociazione.Controls.Add(this.radLabel1);
            this.grbAssociazione.Controls.Add(this.btnCancella);
            this.grbAssociazione.Controls.Add(this.cmbAziendBusiness);
            this.grbAssociazione.Controls.Add(this.radLabel2);
            this.grbAssociazione.Controls.Add(this.radLabel3);
            this.grbAssociazione.Controls.Add(this.grbNuovaDitta);
            this.grbAssociazione.Controls.Add(this.cmbDittaBusness);
            this.grbAssociazione.Controls.Add(this.cmbDittaBF);
            this.grbAssociazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.grbAssociazione.FooterImageIndex = -1;
            this.grbAssociazione.FooterImageKey = "";
            this.grbAssociazione.HeaderImageIndex = -1;
            this.grbAssociazione.HeaderImageKey = "";
            this.grbAssociazione.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grbAssociazione.HeaderText = "Associazione Ditta Business-Business File";
            this.grbAssociazione.Location = new System.Drawing.Point(12, 12);
            this.grbAssociazione.Name = "grbAssociazione";
            this.grbAssociazione.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grbAssociazione.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grbAssociazione.Size = new System.Drawing.Size(383, 267);
            this.grbAssociazione.TabIndex = 0;
            this.grbAssociazione.Text = "Associazione Ditta Business-Business File";
            // 
            // btnAssocia
            // 
            this.btnAssocia.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnAssocia.Location = new System.Drawing.Point(288, 220);
            this.btnAssocia.Name = "btnAssocia";
            this.btnAssocia.RootElement.ControlBounds = new System.Drawing.Rectangle(288, 220, 130, 24);
            this.btnAssocia.Size = new System.Drawing.Size(90, 24);
            this.btnAssocia.TabIndex = 24;
            this.btnAssocia.Text = "&Associa";
            this.btnAssocia.Click += new System.EventHandler(this.btnAssocia_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel1.Location = new System.Drawing.Point(9, 30);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(96, 16);
            this.radLabel1.TabIndex = 1;
            this.radLabel1.Text = "Azienda Business";
            // 
            // btnCancella
            // 
            this.btnCancella.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnCancella.Location = new System.Drawing.Point(148, 220);
            this.btnCancella.Name = "btnCancella";
            this.btnCancella.RootElement.ControlBounds = new System.Drawing.Rectangle(148, 220, 130, 24);
            this.btnCancella.Size = new System.Drawing.Size(134, 24);
            this.btnCancella.TabIndex = 23;
            this.btnCancella.Text = "&Elimina associazione";
            this.btnCancella.Click += new System.EventHandler(this.btnCancella_Click);
            // 
            // cmbAziendBusiness
            // 
            this.cmbAziendBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbAziendBusiness.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbAziendBusiness.DropDownAnimationEnabled = true;
            this.cmbAziendBusiness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbAziendBusiness.Location = new System.Drawing.Point(115, 30);
            this.cmbAziendBusiness.Name = "cmbAziendBusiness";
            this.cmbAziendBusiness.RootElement.ControlBounds = new System.Drawing.Rectangle(115, 30, 106, 20);
            this.cmbAziendBusiness.RootElement.StretchVertically = true;
            this.cmbAziendBusiness.ShowImageInEditorArea = true;
            this.cmbAziendBusiness.Size = new System.Drawing.Size(259, 16);
            this.cmbAziendBusiness.TabIndex = 2;
            this.cmbAziendBusiness.ThemeName = "ThemeBF";
            this.cmbAziendBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendBusiness_SelectedIndexChanged);
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel2.Location = new System.Drawing.Point(9, 52);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(79, 16);
            this.radLabel2.TabIndex = 3;
            this.radLabel2.Text = "Ditta Business";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel3.Location = new System.Drawing.Point(9, 74);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(100, 16);
            this.radLabel3.TabIndex = 5;
            this.radLabel3.Text = "Ditta Business File";
            // 
            // grbNuovaDitta
            // 
            this.grbNuovaDitta.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grbNuovaDitta.Controls.Add(this.txtDescrizione);
            this.grbNuovaDitta.Controls.Add(this.txtCodiceditta);
            this.grbNuovaDitta.Controls.Add(this.cmbDittaMaster);
            this.grbNuovaDitta.Controls.Add(this.radLabel6);
            this.grbNuovaDitta.Controls.Add(this.radLabel5);
            this.grbNuovaDitta.Controls.Add(this.radLabel4);
            this.grbNuovaDitta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.grbNuovaDitta.FooterImageIndex = -1;
            this.grbNuovaDitta.FooterImageKey = "";
            this.grbNuovaDitta.HeaderImageIndex = -1;
            this.grbNuovaDitta.HeaderImageKey = "";
            this.grbNuovaDitta.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grbNuovaDitta.HeaderText = "Configurazione nuova ditta";
            this.grbNuovaDitta.Location = new System.Drawing.Point(5, 106);
            this.grbNuovaDitta.Name = "grbNuovaDitta";
            this.grbNuovaDitta.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grbNuovaDitta.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grbNuovaDitta.Size = new System.Drawing.Size(373, 108);
            this.grbNuovaDitta.TabIndex = 7;
            this.grbNuovaDitta.Text = "Configurazione nuova ditta";
            // 
            // txtDescrizione
            // 
            this.txtDescrizione.Location = new System.Drawing.Point(121, 54);
            this.txtDescrizione.Name = "txtDescrizione";
            this.txtDescrizione.Size = new System.Drawing.Size(238, 20);
            this.txtDescrizione.TabIndex = 11;
            this.txtDescrizione.TabStop = false;
            // 
            // txtCodiceditta
            // 
            this.txtCodiceditta.Location = new System.Drawing.Point(121, 28);
            this.txtCodiceditta.Name = "txtCodiceditta";
            this.txtCodiceditta.Size = new System.Drawing.Size(238, 20);
            this.txtCodiceditta.TabIndex = 9;
            this.txtCodiceditta.TabStop = false;
            // 
            // cmbDittaMaster
            // 
            this.cmbDittaMaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbDittaMaster.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbDittaMaster.DropDownAnimationEnabled = true;
            this.cmbDittaMaster.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDittaMaster.Location = new System.Drawing.Point(121, 80);
            this.cmbDittaMaster.Name = "cmbDittaMaster";
            this.cmbDittaMaster.RootElement.ControlBounds = new System.Drawing.Rectangle(121, 80, 106, 20);
            this.cmbDittaMaster.RootElement.StretchVertically = true;
            this.cmbDittaMaster.ShowImageInEditorArea = true;
            this.cmbDittaMaster.Size = new System.Drawing.Size(238, 16);
            this.cmbDittaMaster.TabIndex = 13;
            this.cmbDittaMaster.ThemeName = "ThemeBF";
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(10, 80);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(105, 16);
            this.radLabel6.TabIndex = 12;
            this.radLabel6.Text = "Modello di partenza";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(10, 54);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(65, 16);
            this.radLabel5.TabIndex = 10;
            this.radLabel5.Text = "Descrizione";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(10, 28);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(45, 16);
            this.radLabel4.TabIndex = 8;
            this.radLabel4.Text = "Codice ";
            // 
            // cmbDittaBusness
            // 
            this.cmbDittaBusness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbDittaBusness.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbDittaBusness.DropDownAnimationEnabled = true;
            this.cmbDittaBusness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDittaBusness.Location = new System.Drawing.Point(115, 52);
            this.cmbDittaBusness.Name = "cmbDittaBusness";
            this.cmbDittaBusness.RootElement.ControlBounds = new System.Drawing.Rectangle(115, 52, 106, 20);
            this.cmbDittaBusness.RootElement.StretchVertically = true;
            this.cmbDittaBusness.ShowImageInEditorArea = true;
            this.cmbDittaBusness.Size = new System.Drawing.Size(259, 16);
            this.cmbDittaBusness.TabIndex = 4;
            this.cmbDittaBusness.ThemeName = "ThemeBF";
            this.cmbDittaBusness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDittaBusness_SelectedIndexChanged);
            // 
            // cmbDittaBF
            // 
            this.cmbDittaBF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbDittaBF.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbDittaBF.DropDownAnimationEnabled = true;
            this.cmbDittaBF.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDittaBF.Location = new System.Drawing.Point(115, 74);
            this.cmbDittaBF.Name = "cmbDittaBF";
            this.cmbDittaBF.RootElement.ControlBounds = new System.Drawing.Rectangle(115, 74, 106, 20);
            this.cmbDittaBF.RootElement.StretchVertically = true;
            this.cmbDittaBF.ShowImageInEditorArea = true;
            this.cmbDittaBF.Size = new System.Drawing.Size(259, 16);
            this.cmbDittaBF.TabIndex = 6;
            this.cmbDittaBF.ThemeName = "ThemeBF";
            this.cmbDittaBF.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDittaBF_SelectedIndexChanged);
            // 
            // frmAssociaDitte
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 466);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmAssociaDitte";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "INTEGRAZIONE DITTE";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAssociaDitte_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAssociaDitte_FormClosed);
            this.Load += new System.EventHandler(this.frmAssociaDitte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnFine)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grboxUtenti)).EndInit();
            this.grboxUtenti.ResumeLayout(false);
            this.grboxUtenti.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtentiMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppoImportUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbAssociazione)).EndInit();
            this.grbAssociazione.ResumeLayout(false);
            this.grbAssociazione.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssocia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbNuovaDitta)).EndInit();
            this.grbNuovaDitta.ResumeLayout(false);
            this.grbNuovaDitta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceditta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBusness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadGridView grdBusDitte;
        private Telerik.WinControls.UI.RadDropDownList cmbAziendBusiness;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList cmbDittaBusness;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbDittaBF;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadGroupBox grbNuovaDitta;
        private Telerik.WinControls.UI.RadTextBox txtDescrizione;
        private Telerik.WinControls.UI.RadTextBox txtCodiceditta;
        private Telerik.WinControls.UI.RadDropDownList cmbDittaMaster;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadGroupBox grboxUtenti;
        private Telerik.WinControls.UI.RadDropDownList cmbUtentiMaster;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadDropDownList cmbGruppoImportUtenti;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadButton btnImportUtenti;
        private Telerik.WinControls.UI.RadGroupBox grbAssociazione;
        private Telerik.WinControls.UI.RadButton btnFine;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadButton btnAssocia;
        private Telerik.WinControls.UI.RadButton btnCancella;
    }
}
