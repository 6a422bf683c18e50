namespace TelerikWinFormGriglie
{
    partial class Frm_ConnessioneGestionale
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
            this.components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ConnessioneGestionale));
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdDatabaseArcProc = new Telerik.WinControls.UI.RadGridView();
            this.clsBusConnessioniBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaDbArcProc = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRigaArcProc = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCancella = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAnnulla = new Telerik.WinControls.UI.RadMenuItem();
            this.btnTestConnessione = new Telerik.WinControls.UI.RadMenuItem();
            this.btnImportUtenti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiornaArcProc = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer3 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel6 = new Telerik.WinControls.UI.SplitPanel();
            this.grdDatabaseBusiness = new Telerik.WinControls.UI.RadGridView();
            this.radMenu2 = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaDbBusiness = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRigaBusiness = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCancellaB = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnTestConnessioneB = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCollegamentiPredefiniti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiornaBusiness = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsciB = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRigaBusiness = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuButtonItem3 = new Telerik.WinControls.UI.RadMenuButtonItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsBusConnessioniBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).BeginInit();
            this.radSplitContainer3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).BeginInit();
            this.splitPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.Controls.Add(this.radSplitContainer1);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 0);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(792, 566);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(792, 566);
            this.radSplitContainer1.TabIndex = 2;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radSplitContainer2);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(792, 282);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(792, 282);
            this.radSplitContainer2.TabIndex = 3;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            this.radSplitContainer2.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.AutoSize = true;
            this.splitPanel3.Controls.Add(this.radLabel1);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(792, 27);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3973384F);
            this.splitPanel3.SizeInfo.MaximumSize = new System.Drawing.Size(0, 27);
            this.splitPanel3.SizeInfo.MinimumSize = new System.Drawing.Size(25, 27);
            this.splitPanel3.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.FitToSpace;
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -87);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.radLabel1.Location = new System.Drawing.Point(0, 0);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(792, 27);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Associazione Database Arc Proc";
            this.radLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grdDatabaseArcProc);
            this.splitPanel4.Controls.Add(this.radMenu1);
            this.splitPanel4.Location = new System.Drawing.Point(0, 30);
            this.splitPanel4.Name = "splitPanel4";
            // 
            // 
            // 
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(792, 252);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3973384F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 87);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            this.splitPanel4.ThemeName = "ThemeBF";
            // 
            // grdDatabaseArcProc
            // 
            this.grdDatabaseArcProc.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdDatabaseArcProc.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdDatabaseArcProc.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDatabaseArcProc.Location = new System.Drawing.Point(0, 27);
            // 
            // 
            // 
            this.grdDatabaseArcProc.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDatabaseArcProc.MasterTemplate.AllowAddNewRow = false;
            gridViewComboBoxColumn1.DisplayMember = null;
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Autenticazione";
            gridViewComboBoxColumn1.Name = "cmbTipoDatabase";
            gridViewComboBoxColumn1.ValueMember = null;
            gridViewComboBoxColumn1.Width = 691;
            this.grdDatabaseArcProc.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            ((Telerik.WinControls.UI.GridViewDataColumn)(gridViewComboBoxColumn1))});
            this.grdDatabaseArcProc.MasterTemplate.DataSource = this.clsBusConnessioniBindingSource;
            this.grdDatabaseArcProc.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdDatabaseArcProc.MasterTemplate.EnableGrouping = false;
            this.grdDatabaseArcProc.MasterTemplate.MultiSelect = true;
            this.grdDatabaseArcProc.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdDatabaseArcProc.Name = "grdDatabaseArcProc";
            this.grdDatabaseArcProc.ReadOnly = true;
            this.grdDatabaseArcProc.ShowHeaderCellButtons = true;
            this.grdDatabaseArcProc.Size = new System.Drawing.Size(792, 225);
            this.grdDatabaseArcProc.TabIndex = 3;
            this.grdDatabaseArcProc.Text = "7";
            this.grdDatabaseArcProc.ThemeName = "ThemeBF";
            this.grdDatabaseArcProc.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grd_CellFormatting);
            this.grdDatabaseArcProc.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grdDatabaseArcProc.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdDatabaseArcProc_CellValueChanged);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaDbArcProc,
            this.btnNuovaRigaArcProc,
            this.btnCancella,
            this.btnAnnulla,
            this.btnTestConnessione,
            this.btnImportUtenti,
            this.btnAggiornaArcProc,
            this.btnEsci});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(792, 27);
            this.radMenu1.TabIndex = 2;
            this.radMenu1.Text = "MENU METADATO";
            this.radMenu1.ThemeName = "ThemeBF";
            // 
            // btnSalvaDbArcProc
            // 
            this.btnSalvaDbArcProc.AccessibleDescription = "SALVA ";
            this.btnSalvaDbArcProc.AccessibleName = "SALVA ";
            this.btnSalvaDbArcProc.Class = "";
            this.btnSalvaDbArcProc.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaDbArcProc.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaDbArcProc.Image")));
            this.btnSalvaDbArcProc.Name = "btnSalvaDbArcProc";
            this.btnSalvaDbArcProc.Tag = "Salva";
            this.btnSalvaDbArcProc.Text = "Salva";
            this.btnSalvaDbArcProc.ToolTipText = "Salva";
            this.btnSalvaDbArcProc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnSalvaDbArcProc.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnNuovaRigaArcProc
            // 
            this.btnNuovaRigaArcProc.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRigaArcProc.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRigaArcProc.Class = "";
            this.btnNuovaRigaArcProc.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRigaArcProc.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRigaArcProc.Image")));
            this.btnNuovaRigaArcProc.Name = "btnNuovaRigaArcProc";
            this.btnNuovaRigaArcProc.Tag = "Nuova riga";
            this.btnNuovaRigaArcProc.Text = "Nuova riga";
            this.btnNuovaRigaArcProc.ToolTipText = "Nuova riga";
            this.btnNuovaRigaArcProc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnNuovaRigaArcProc.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnCancella
            // 
            this.btnCancella.AccessibleDescription = "CANCELLA RIGHE";
            this.btnCancella.AccessibleName = "CANCELLA RIGHE";
            this.btnCancella.Class = "";
            this.btnCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCancella.Image = ((System.Drawing.Image)(resources.GetObject("btnCancella.Image")));
            this.btnCancella.Name = "btnCancella";
            this.btnCancella.Tag = "Cancella riga";
            this.btnCancella.Text = "Cancella riga";
            this.btnCancella.ToolTipText = "Cancella riga";
            this.btnCancella.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnCancella.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnAnnulla.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnAnnulla.Class = "";
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageIndex = 3;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Ripristina";
            this.btnAnnulla.ToolTipText = "Ripristina";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnullaRiga_Click);
            // 
            // btnTestConnessione
            // 
            this.btnTestConnessione.AccessibleDescription = "btnTestConnessione";
            this.btnTestConnessione.AccessibleName = "btnTestConnessione";
            this.btnTestConnessione.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnTestConnessione.Image = ((System.Drawing.Image)(resources.GetObject("btnTestConnessione.Image")));
            this.btnTestConnessione.Name = "btnTestConnessione";
            this.btnTestConnessione.Tag = "Test Connessione";
            this.btnTestConnessione.Text = "Test Connessione";
            this.btnTestConnessione.ToolTipText = "Test Connessione";
            this.btnTestConnessione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnTestConnessione.Click += new System.EventHandler(this.btnTestConnessione_Click);
            // 
            // btnImportUtenti
            // 
            this.btnImportUtenti.AccessibleDescription = "btnImportUtenti";
            this.btnImportUtenti.AccessibleName = "btnImportUtenti";
            this.btnImportUtenti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnImportUtenti.Image = ((System.Drawing.Image)(resources.GetObject("btnImportUtenti.Image")));
            this.btnImportUtenti.Name = "btnImportUtenti";
            this.btnImportUtenti.Tag = "Import utenti";
            this.btnImportUtenti.Text = "Import utenti";
            this.btnImportUtenti.ToolTipText = "Import utenti";
            this.btnImportUtenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnImportUtenti.Click += new System.EventHandler(this.btnImportUtenti_Click);
            // 
            // btnAggiornaArcProc
            // 
            this.btnAggiornaArcProc.AccessibleDescription = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.AccessibleName = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAggiornaArcProc.Image = global::TelerikWinFormGriglie.Properties.Resources.AllineaDatiGestionale_rollOver_;
            this.btnAggiornaArcProc.Name = "btnAggiornaArcProc";
            this.btnAggiornaArcProc.Text = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.ToolTipText = "Aggiorna Arc Proc Business per Fatturazione elettronica";
            this.btnAggiornaArcProc.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaArcProc.Click += new System.EventHandler(this.btnAggiornaArcProc_Click);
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
            this.splitPanel2.Controls.Add(this.radSplitContainer3);
            this.splitPanel2.Location = new System.Drawing.Point(0, 285);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(792, 281);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radSplitContainer3
            // 
            this.radSplitContainer3.Controls.Add(this.splitPanel5);
            this.radSplitContainer3.Controls.Add(this.splitPanel6);
            this.radSplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer3.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer3.Name = "radSplitContainer3";
            this.radSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer3.Size = new System.Drawing.Size(792, 281);
            this.radSplitContainer3.TabIndex = 3;
            this.radSplitContainer3.TabStop = false;
            this.radSplitContainer3.Text = "radSplitContainer3";
            this.radSplitContainer3.ThemeName = "ThemeBF";
            // 
            // splitPanel5
            // 
            this.splitPanel5.AutoSize = true;
            this.splitPanel5.Controls.Add(this.radLabel2);
            this.splitPanel5.Location = new System.Drawing.Point(0, 0);
            this.splitPanel5.Name = "splitPanel5";
            // 
            // 
            // 
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(792, 27);
            this.splitPanel5.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 27);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3778626F);
            this.splitPanel5.SizeInfo.MaximumSize = new System.Drawing.Size(0, 27);
            this.splitPanel5.SizeInfo.MinimumSize = new System.Drawing.Size(25, 27);
            this.splitPanel5.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.FitToSpace;
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -99);
            this.splitPanel5.TabIndex = 0;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            this.splitPanel5.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.radLabel2.Location = new System.Drawing.Point(0, 0);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(792, 27);
            this.radLabel2.TabIndex = 2;
            this.radLabel2.Text = "Associazione Database Gestionale";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // splitPanel6
            // 
            this.splitPanel6.Controls.Add(this.grdDatabaseBusiness);
            this.splitPanel6.Controls.Add(this.radMenu2);
            this.splitPanel6.Location = new System.Drawing.Point(0, 30);
            this.splitPanel6.Name = "splitPanel6";
            // 
            // 
            // 
            this.splitPanel6.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel6.Size = new System.Drawing.Size(792, 251);
            this.splitPanel6.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3778626F);
            this.splitPanel6.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 99);
            this.splitPanel6.TabIndex = 1;
            this.splitPanel6.TabStop = false;
            this.splitPanel6.Text = "splitPanel6";
            this.splitPanel6.ThemeName = "ThemeBF";
            // 
            // grdDatabaseBusiness
            // 
            this.grdDatabaseBusiness.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdDatabaseBusiness.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdDatabaseBusiness.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDatabaseBusiness.Location = new System.Drawing.Point(0, 27);
            // 
            // 
            // 
            this.grdDatabaseBusiness.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdDatabaseBusiness.MasterTemplate.AllowAddNewRow = false;
            gridViewComboBoxColumn2.DisplayMember = null;
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Autenticazione";
            gridViewComboBoxColumn2.Name = "cmbTipoDatabase";
            gridViewComboBoxColumn2.ValueMember = null;
            gridViewComboBoxColumn2.Width = 691;
            this.grdDatabaseBusiness.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            ((Telerik.WinControls.UI.GridViewDataColumn)(gridViewComboBoxColumn2))});
            this.grdDatabaseBusiness.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdDatabaseBusiness.MasterTemplate.EnableGrouping = false;
            this.grdDatabaseBusiness.MasterTemplate.MultiSelect = true;
            this.grdDatabaseBusiness.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdDatabaseBusiness.Name = "grdDatabaseBusiness";
            this.grdDatabaseBusiness.ReadOnly = true;
            this.grdDatabaseBusiness.ShowHeaderCellButtons = true;
            this.grdDatabaseBusiness.Size = new System.Drawing.Size(792, 224);
            this.grdDatabaseBusiness.TabIndex = 4;
            this.grdDatabaseBusiness.Text = "7";
            this.grdDatabaseBusiness.ThemeName = "ThemeBF";
            this.grdDatabaseBusiness.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grd_CellFormatting);
            this.grdDatabaseBusiness.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grdDatabaseBusiness.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdDatabaseBusiness_CellValueChanged);
            // 
            // radMenu2
            // 
            this.radMenu2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaDbBusiness,
            this.btnNuovaRigaBusiness,
            this.btnCancellaB,
            this.btnRipristina,
            this.btnTestConnessioneB,
            this.btnCollegamentiPredefiniti,
            this.btnAggiornaBusiness,
            this.btnEsciB});
            this.radMenu2.Location = new System.Drawing.Point(0, 0);
            this.radMenu2.Name = "radMenu2";
            this.radMenu2.Size = new System.Drawing.Size(792, 27);
            this.radMenu2.TabIndex = 3;
            this.radMenu2.Text = "MENU METADATO";
            this.radMenu2.ThemeName = "ThemeBF";
            // 
            // btnSalvaDbBusiness
            // 
            this.btnSalvaDbBusiness.AccessibleDescription = "SALVA";
            this.btnSalvaDbBusiness.AccessibleName = "SALVA ";
            this.btnSalvaDbBusiness.Class = "";
            this.btnSalvaDbBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaDbBusiness.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaDbBusiness.Image")));
            this.btnSalvaDbBusiness.Name = "btnSalvaDbBusiness";
            this.btnSalvaDbBusiness.Tag = "Salva";
            this.btnSalvaDbBusiness.Text = "Salva";
            this.btnSalvaDbBusiness.ToolTipText = "Salva";
            this.btnSalvaDbBusiness.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnSalvaDbBusiness.Click += new System.EventHandler(this.radMenuSalvaDbBusiness_Click);
            // 
            // btnNuovaRigaBusiness
            // 
            this.btnNuovaRigaBusiness.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRigaBusiness.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRigaBusiness.Class = "";
            this.btnNuovaRigaBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRigaBusiness.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRigaBusiness.Image")));
            this.btnNuovaRigaBusiness.Name = "btnNuovaRigaBusiness";
            this.btnNuovaRigaBusiness.Tag = "Nuova riga";
            this.btnNuovaRigaBusiness.Text = "Nuova riga";
            this.btnNuovaRigaBusiness.ToolTipText = "Nuova riga";
            this.btnNuovaRigaBusiness.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnNuovaRigaBusiness.Click += new System.EventHandler(this.radMenuItem8_Click);
            // 
            // btnCancellaB
            // 
            this.btnCancellaB.AccessibleDescription = "CANCELLA RIGHE";
            this.btnCancellaB.AccessibleName = "CANCELLA RIGHE";
            this.btnCancellaB.Class = "";
            this.btnCancellaB.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCancellaB.Image = ((System.Drawing.Image)(resources.GetObject("btnCancellaB.Image")));
            this.btnCancellaB.Name = "btnCancellaB";
            this.btnCancellaB.Tag = "Cancella riga";
            this.btnCancellaB.Text = "Cancella riga";
            this.btnCancellaB.ToolTipText = "Cancella riga";
            this.btnCancellaB.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnCancellaB.Click += new System.EventHandler(this.radMenuItem11_Click);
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
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnRipristina.Click += new System.EventHandler(this.radMenuItem10_Click);
            // 
            // btnTestConnessioneB
            // 
            this.btnTestConnessioneB.AccessibleDescription = "btnTestConnessioneB";
            this.btnTestConnessioneB.AccessibleName = "btnTestConnessioneB";
            this.btnTestConnessioneB.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnTestConnessioneB.Image = ((System.Drawing.Image)(resources.GetObject("btnTestConnessioneB.Image")));
            this.btnTestConnessioneB.Name = "btnTestConnessioneB";
            this.btnTestConnessioneB.Tag = "Test Connessione";
            this.btnTestConnessioneB.Text = "Test Connessione";
            this.btnTestConnessioneB.ToolTipText = "Test Connessione";
            this.btnTestConnessioneB.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnTestConnessioneB.Click += new System.EventHandler(this.btnTestConnessioneB_Click);
            // 
            // btnCollegamentiPredefiniti
            // 
            this.btnCollegamentiPredefiniti.AccessibleDescription = "btnCollegamentiPredefiniti";
            this.btnCollegamentiPredefiniti.AccessibleName = "btnCollegamentiPredefiniti";
            this.btnCollegamentiPredefiniti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCollegamentiPredefiniti.Image = ((System.Drawing.Image)(resources.GetObject("btnCollegamentiPredefiniti.Image")));
            this.btnCollegamentiPredefiniti.Name = "btnCollegamentiPredefiniti";
            this.btnCollegamentiPredefiniti.Tag = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.Text = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.ToolTipText = "Collegamenti Predefiniti";
            this.btnCollegamentiPredefiniti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCollegamentiPredefiniti.Click += new System.EventHandler(this.btnCollegamentiPredefiniti_Click);
            // 
            // btnAggiornaBusiness
            // 
            this.btnAggiornaBusiness.AccessibleDescription = "Aggiorna Business";
            this.btnAggiornaBusiness.AccessibleName = "Aggiorna Business";
            this.btnAggiornaBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAggiornaBusiness.Image = global::TelerikWinFormGriglie.Properties.Resources.AllineaDatiGestionale_rollOver_;
            this.btnAggiornaBusiness.Name = "btnAggiornaBusiness";
            this.btnAggiornaBusiness.Text = "Aggiorna Business";
            this.btnAggiornaBusiness.ToolTipText = "Aggiorna Business per Fatturazione elettronica";
            this.btnAggiornaBusiness.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaBusiness.Click += new System.EventHandler(this.btnAggiornaBusiness_Click);
            // 
            // btnEsciB
            // 
            this.btnEsciB.AccessibleDescription = "ESCI";
            this.btnEsciB.AccessibleName = "ESCI";
            this.btnEsciB.Class = "";
            this.btnEsciB.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsciB.Image = ((System.Drawing.Image)(resources.GetObject("btnEsciB.Image")));
            this.btnEsciB.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuItem1});
            this.btnEsciB.Name = "btnEsciB";
            this.btnEsciB.Tag = "Esci";
            this.btnEsciB.Text = "Esci";
            this.btnEsciB.ToolTipText = "Esci";
            this.btnEsciB.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsciB.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "radMenuItem1";
            this.radMenuItem1.AccessibleName = "radMenuItem1";
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuSalvaRiga
            // 
            this.radMenuSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.radMenuSalvaRiga.AccessibleName = "SALVA RIGA";
            this.radMenuSalvaRiga.Class = "";
            this.radMenuSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("radMenuSalvaRiga.Image")));
            this.radMenuSalvaRiga.Name = "radMenuSalvaRiga";
            this.radMenuSalvaRiga.Tag = "Salva riga";
            this.radMenuSalvaRiga.Text = "Salva riga";
            this.radMenuSalvaRiga.ToolTipText = "Salva riga";
            this.radMenuSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaRigaBusiness
            // 
            this.btnSalvaRigaBusiness.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRigaBusiness.AccessibleName = "SALVA RIGA";
            this.btnSalvaRigaBusiness.Class = "";
            this.btnSalvaRigaBusiness.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRigaBusiness.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRigaBusiness.Image")));
            this.btnSalvaRigaBusiness.Name = "btnSalvaRigaBusiness";
            this.btnSalvaRigaBusiness.Tag = "Salva riga";
            this.btnSalvaRigaBusiness.Text = "Salva riga";
            this.btnSalvaRigaBusiness.ToolTipText = "Salva riga";
            this.btnSalvaRigaBusiness.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRigaBusiness.Click += new System.EventHandler(this.radMenuSlvaRigaBusiness_Click);
            // 
            // radMenuButtonItem3
            // 
            this.radMenuButtonItem3.AccessibleDescription = "radMenuButtonItem2";
            this.radMenuButtonItem3.AccessibleName = "radMenuButtonItem2";
            this.radMenuButtonItem3.ButtonElement.AccessibleDescription = "radMenuButtonItem2";
            this.radMenuButtonItem3.ButtonElement.AccessibleName = "radMenuButtonItem2";
            this.radMenuButtonItem3.Class = "";
            this.radMenuButtonItem3.Name = "radMenuButtonItem3";
            this.radMenuButtonItem3.Text = "Test Connessione";
            this.radMenuButtonItem3.TextAlignment = System.Drawing.ContentAlignment.BottomLeft;
            this.radMenuButtonItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.radMenuItem2.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.radMenuItem2.Class = "";
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem2.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem2.Image")));
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Tag = "Ripristina";
            this.radMenuItem2.Text = "Ripristina";
            this.radMenuItem2.ToolTipText = "Ripristina";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // Frm_ConnessioneGestionale
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 566);
            this.Controls.Add(this.radPanel);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_ConnessioneGestionale";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "MAPPATURE AZIENDE DEL GESTIONALE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ConnessioneGestionale_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ConnessioneGestionale_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            this.radSplitContainer2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            this.splitPanel4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseArcProc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsBusConnessioniBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).EndInit();
            this.radSplitContainer3.ResumeLayout(false);
            this.radSplitContainer3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).EndInit();
            this.splitPanel6.ResumeLayout(false);
            this.splitPanel6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDatabaseBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadMenuButtonItem radMenuButtonItem3;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadGridView grdDatabaseArcProc;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaDbArcProc;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRigaArcProc;
        private Telerik.WinControls.UI.RadMenuItem radMenuSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnAnnulla;
        private Telerik.WinControls.UI.RadMenuItem btnCancella;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer3;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaDbBusiness;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRigaBusiness;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRigaBusiness;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnCancellaB;
        private Telerik.WinControls.UI.RadMenuItem btnEsciB;
        private Telerik.WinControls.UI.RadGridView grdDatabaseBusiness;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem btnTestConnessione;
        private Telerik.WinControls.UI.RadMenuItem btnImportUtenti;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Telerik.WinControls.UI.RadMenuItem btnCollegamentiPredefiniti;
        private Telerik.WinControls.UI.RadMenuItem btnTestConnessioneB;
        private Telerik.WinControls.UI.RadMenu radMenu2;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaBusiness;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaArcProc;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private System.Windows.Forms.BindingSource clsBusConnessioniBindingSource;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
    }
}
