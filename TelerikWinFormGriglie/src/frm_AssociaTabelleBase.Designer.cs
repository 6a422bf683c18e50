namespace TelerikWinFormGriglie
{
    partial class frm_AssociaTabelleBase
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AssociaTabelleBase));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.cmbAziendBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.grdTabBaseTabGestionale = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer3 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel6 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel7 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCampi = new Telerik.WinControls.UI.RadGridView();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDuplicaAssociazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.btnControllaAssocTabSel = new Telerik.WinControls.UI.RadMenuItem();
            this.btnControllaTutteLeAssociazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBaseTabGestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBaseTabGestionale.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).BeginInit();
            this.radSplitContainer3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).BeginInit();
            this.splitPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel7)).BeginInit();
            this.splitPanel7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 27);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 439);
            this.radSplitContainer1.TabIndex = 4;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.cmbAziendBusiness);
            this.splitPanel1.Controls.Add(this.lbl);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(692, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2328179F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -71);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // cmbAziendBusiness
            // 
            this.cmbAziendBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbAziendBusiness.DropDownAnimationEnabled = true;
            this.cmbAziendBusiness.Location = new System.Drawing.Point(114, 6);
            this.cmbAziendBusiness.Name = "cmbAziendBusiness";
            this.cmbAziendBusiness.ShowImageInEditorArea = true;
            this.cmbAziendBusiness.Size = new System.Drawing.Size(254, 16);
            this.cmbAziendBusiness.TabIndex = 20;
            this.cmbAziendBusiness.ThemeName = "ThemeBF";
            this.cmbAziendBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendeBusiness_SelectedIndexChanged);
            // 
            // lbl
            // 
            this.lbl.BackColor = System.Drawing.Color.Transparent;
            this.lbl.Location = new System.Drawing.Point(12, 6);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(96, 16);
            this.lbl.TabIndex = 19;
            this.lbl.Text = "Azienda Business";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radSplitContainer2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 33);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 194);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.02216749F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -31);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Controls.Add(this.splitPanel5);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(692, 194);
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            this.radSplitContainer2.ThemeName = "ThemeBF";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.radLabel1);
            this.splitPanel4.Location = new System.Drawing.Point(0, 0);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(692, 25);
            this.splitPanel4.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.352071F);
            this.splitPanel4.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel4.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -57);
            this.splitPanel4.TabIndex = 0;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            this.splitPanel4.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.radLabel1.Location = new System.Drawing.Point(0, 0);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(692, 25);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Associazione Tabelle Base - Tabelle del gestionale";
            this.radLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.grdTabBaseTabGestionale);
            this.splitPanel5.Location = new System.Drawing.Point(0, 28);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(692, 166);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.352071F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 57);
            this.splitPanel5.TabIndex = 1;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            this.splitPanel5.ThemeName = "ThemeBF";
            // 
            // grdTabBaseTabGestionale
            // 
            this.grdTabBaseTabGestionale.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            this.grdTabBaseTabGestionale.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdTabBaseTabGestionale.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTabBaseTabGestionale.Location = new System.Drawing.Point(0, 0);
            this.grdTabBaseTabGestionale.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTabBaseTabGestionale.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdTabBaseTabGestionale.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdTabBaseTabGestionale.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTabBaseTabGestionale.Name = "grdTabBaseTabGestionale";
            this.grdTabBaseTabGestionale.ShowGroupPanel = false;
            this.grdTabBaseTabGestionale.ShowHeaderCellButtons = true;
            this.grdTabBaseTabGestionale.Size = new System.Drawing.Size(692, 166);
            this.grdTabBaseTabGestionale.TabIndex = 2;
            this.grdTabBaseTabGestionale.ThemeName = "ThemeBF";
            this.grdTabBaseTabGestionale.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdTabBaseTabGestionale_CellBeginEdit);
            this.grdTabBaseTabGestionale.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdTabBaseTabGestionale_RowValidating);
            this.grdTabBaseTabGestionale.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdTabBaseTabGestionale_CellValidating);
            this.grdTabBaseTabGestionale.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdTabBaseTabGestionale_CurrentRowChanged);
            this.grdTabBaseTabGestionale.CurrentRowChanging += new Telerik.WinControls.UI.CurrentRowChangingEventHandler(this.grdTabBaseTabGestionale_CurrentRowChanging);
            this.grdTabBaseTabGestionale.Click += new System.EventHandler(this.grdTabBaseTabGestionale_Click);
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radSplitContainer3);
            this.splitPanel3.Location = new System.Drawing.Point(0, 230);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 209);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.01477833F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 102);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // radSplitContainer3
            // 
            this.radSplitContainer3.Controls.Add(this.splitPanel6);
            this.radSplitContainer3.Controls.Add(this.splitPanel7);
            this.radSplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer3.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer3.Name = "radSplitContainer3";
            this.radSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer3.Size = new System.Drawing.Size(692, 209);
            this.radSplitContainer3.TabIndex = 0;
            this.radSplitContainer3.TabStop = false;
            this.radSplitContainer3.Text = "radSplitContainer3";
            this.radSplitContainer3.ThemeName = "ThemeBF";
            // 
            // splitPanel6
            // 
            this.splitPanel6.Controls.Add(this.radLabel2);
            this.splitPanel6.Location = new System.Drawing.Point(0, 0);
            this.splitPanel6.Name = "splitPanel6";
            this.splitPanel6.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel6.Size = new System.Drawing.Size(692, 25);
            this.splitPanel6.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel6.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3697917F);
            this.splitPanel6.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel6.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel6.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -71);
            this.splitPanel6.TabIndex = 0;
            this.splitPanel6.TabStop = false;
            this.splitPanel6.Text = "splitPanel6";
            this.splitPanel6.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.radLabel2.Location = new System.Drawing.Point(0, 0);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(692, 25);
            this.radLabel2.TabIndex = 1;
            this.radLabel2.Text = "Associazione campi tabelle di base - Campi tabelle del gestionale";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // splitPanel7
            // 
            this.splitPanel7.Controls.Add(this.grdCampi);
            this.splitPanel7.Location = new System.Drawing.Point(0, 28);
            this.splitPanel7.Name = "splitPanel7";
            this.splitPanel7.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel7.Size = new System.Drawing.Size(692, 181);
            this.splitPanel7.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3697917F);
            this.splitPanel7.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 71);
            this.splitPanel7.TabIndex = 1;
            this.splitPanel7.TabStop = false;
            this.splitPanel7.Text = "splitPanel7";
            this.splitPanel7.ThemeName = "ThemeBF";
            // 
            // grdCampi
            // 
            this.grdCampi.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            this.grdCampi.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdCampi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCampi.Location = new System.Drawing.Point(0, 0);
            this.grdCampi.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCampi.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCampi.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdCampi.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCampi.Name = "grdCampi";
            this.grdCampi.ShowGroupPanel = false;
            this.grdCampi.ShowHeaderCellButtons = true;
            this.grdCampi.Size = new System.Drawing.Size(692, 181);
            this.grdCampi.TabIndex = 3;
            this.grdCampi.ThemeName = "ThemeBF";
            this.grdCampi.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdCampi_CellFormatting);
            this.grdCampi.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCampi_CellBeginEdit);
            this.grdCampi.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCampi_RowValidating);
            this.grdCampi.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdCampi_CellValidating);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.Class = "";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.Class = "";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // btnDuplicaAssociazioni
            // 
            this.btnDuplicaAssociazioni.AccessibleDescription = "btnDuplicaAssociazioni";
            this.btnDuplicaAssociazioni.AccessibleName = "btnDuplicaAssociazioni";
            this.btnDuplicaAssociazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnDuplicaAssociazioni.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaAssociazioni.Image")));
            this.btnDuplicaAssociazioni.Name = "btnDuplicaAssociazioni";
            this.btnDuplicaAssociazioni.Tag = "Duplica Associazioni";
            this.btnDuplicaAssociazioni.Text = "Duplica Associazioni su altro gestionale";
            this.btnDuplicaAssociazioni.ToolTipText = "Duplica Associazioni";
            this.btnDuplicaAssociazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDuplicaAssociazioni.Click += new System.EventHandler(this.btnDuplicaAssociazioni_Click);
            // 
            // btnControllaAssocTabSel
            // 
            this.btnControllaAssocTabSel.AccessibleDescription = "btnControllaAssocTabSel";
            this.btnControllaAssocTabSel.AccessibleName = "btnControllaAssocTabSel";
            this.btnControllaAssocTabSel.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnControllaAssocTabSel.Image = ((System.Drawing.Image)(resources.GetObject("btnControllaAssocTabSel.Image")));
            this.btnControllaAssocTabSel.Name = "btnControllaAssocTabSel";
            this.btnControllaAssocTabSel.Tag = "Controlla associazioneTabella selezionata";
            this.btnControllaAssocTabSel.Text = "Controlla associazioneTabella selezionata";
            this.btnControllaAssocTabSel.ToolTipText = "Controlla associazioneTabella selezionata";
            this.btnControllaAssocTabSel.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnControllaAssocTabSel.Click += new System.EventHandler(this.btnControllaAssocTabSel_Click);
            // 
            // btnControllaTutteLeAssociazioni
            // 
            this.btnControllaTutteLeAssociazioni.AccessibleDescription = "btnControllaTutteLeAssociazioni";
            this.btnControllaTutteLeAssociazioni.AccessibleName = "btnControllaTutteLeAssociazioni";
            this.btnControllaTutteLeAssociazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnControllaTutteLeAssociazioni.Image = ((System.Drawing.Image)(resources.GetObject("btnControllaTutteLeAssociazioni.Image")));
            this.btnControllaTutteLeAssociazioni.Name = "btnControllaTutteLeAssociazioni";
            this.btnControllaTutteLeAssociazioni.Tag = "Controlla tutte le associazioni";
            this.btnControllaTutteLeAssociazioni.Text = "Controlla tutte le associazioni";
            this.btnControllaTutteLeAssociazioni.ToolTipText = "Controlla tutte le associazioni";
            this.btnControllaTutteLeAssociazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnControllaTutteLeAssociazioni.Click += new System.EventHandler(this.btnControllaTutteLeAssociazioni_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnDuplicaAssociazioni,
            this.btnControllaAssocTabSel,
            this.btnControllaTutteLeAssociazioni,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 27);
            this.radMenuMetadato.TabIndex = 3;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // frm_AssociaTabelleBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 466);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_AssociaTabelleBase";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE TABELLE DI BASE CON TABELLE DEL GESTIONALE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_AssociaTabelleBase_FormClosed);
            this.Load += new System.EventHandler(this.frm_AssociaTabelleBase_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBaseTabGestionale.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBaseTabGestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer3)).EndInit();
            this.radSplitContainer3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).EndInit();
            this.splitPanel6.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel7)).EndInit();
            this.splitPanel7.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadDropDownList cmbAziendBusiness;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadGridView grdTabBaseTabGestionale;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer3;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel7;
        private Telerik.WinControls.UI.RadGridView grdCampi;
        private Telerik.WinControls.UI.RadMenuItem btnDuplicaAssociazioni;
        private Telerik.WinControls.UI.RadMenuItem btnControllaAssocTabSel;
        private Telerik.WinControls.UI.RadMenuItem btnControllaTutteLeAssociazioni;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    }
}
