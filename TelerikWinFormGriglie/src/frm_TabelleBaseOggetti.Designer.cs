namespace TelerikWinFormGriglie
{
    partial class frm_TabelleBaseOggetti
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_TabelleBaseOggetti));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbSalvaEdEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbAnnullaModifiche = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.ddlOggetto = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTabellaBase = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem3 = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem4 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem5 = new Telerik.WinControls.UI.RadMenuItem();
            this.dcGrid = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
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
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
            this.btnElimina.AccessibleName = "CANCELLA RIGHE";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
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
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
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
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 316);
            this.radSplitContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 250);
            this.radSplitContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative;
            this.radSplitContainer1.TabIndex = 3;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radMenu);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 25);
            this.splitPanel3.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.01444789F);
            this.splitPanel3.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel3.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalva,
            this.tlbSalvaEdEsci,
            this.tlbAnnullaModifiche,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 27);
            this.radMenu.TabIndex = 5;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // tlbSalva
            // 
            this.tlbSalva.AccessibleDescription = "Salva";
            this.tlbSalva.AccessibleName = "Salva";
            this.tlbSalva.Class = "";
            this.tlbSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.tlbSalva.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalva.Image")));
            this.tlbSalva.Name = "tlbSalva";
            this.tlbSalva.Text = "Salva";
            this.tlbSalva.ToolTipText = "Salva";
            this.tlbSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbSalva.Click += new System.EventHandler(this.tlbSalva_Click);
            // 
            // tlbSalvaEdEsci
            // 
            this.tlbSalvaEdEsci.AccessibleDescription = "SALVA e ESCI";
            this.tlbSalvaEdEsci.AccessibleName = "SALVA e ESCI";
            this.tlbSalvaEdEsci.Class = "";
            this.tlbSalvaEdEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.tlbSalvaEdEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalvaEdEsci.Image")));
            this.tlbSalvaEdEsci.Name = "tlbSalvaEdEsci";
            this.tlbSalvaEdEsci.Tag = "Salva ed esci";
            this.tlbSalvaEdEsci.Text = "Salva ed esci";
            this.tlbSalvaEdEsci.ToolTipText = "Salva ed esci";
            this.tlbSalvaEdEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbSalvaEdEsci.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
            // 
            // tlbAnnullaModifiche
            // 
            this.tlbAnnullaModifiche.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.tlbAnnullaModifiche.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.tlbAnnullaModifiche.Class = "";
            this.tlbAnnullaModifiche.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.tlbAnnullaModifiche.Image = ((System.Drawing.Image)(resources.GetObject("tlbAnnullaModifiche.Image")));
            this.tlbAnnullaModifiche.Name = "tlbAnnullaModifiche";
            this.tlbAnnullaModifiche.Tag = "Ripristina";
            this.tlbAnnullaModifiche.Text = "Ripristina";
            this.tlbAnnullaModifiche.ToolTipText = "Ripristina";
            this.tlbAnnullaModifiche.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbAnnullaModifiche.Click += new System.EventHandler(this.tlbAnnullaModifiche_Click);
            // 
            // tlbEsci
            // 
            this.tlbEsci.AccessibleDescription = "ESCI";
            this.tlbEsci.AccessibleName = "ESCI";
            this.tlbEsci.Class = "";
            this.tlbEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.tlbEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Image")));
            this.tlbEsci.Name = "tlbEsci";
            this.tlbEsci.Tag = "Esci";
            this.tlbEsci.Text = "Esci";
            this.tlbEsci.ToolTipText = "Esci";
            this.tlbEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.ddlOggetto);
            this.splitPanel1.Controls.Add(this.radLabel1);
            this.splitPanel1.Controls.Add(this.ddlTabellaBase);
            this.splitPanel1.Controls.Add(this.lblCodice);
            this.splitPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitPanel1.Location = new System.Drawing.Point(0, 28);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(692, 80);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3252212F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 80);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 80);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -186);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // ddlOggetto
            // 
            this.ddlOggetto.DropDownAnimationEnabled = true;
            this.ddlOggetto.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOggetto.Location = new System.Drawing.Point(101, 43);
            this.ddlOggetto.Name = "ddlOggetto";
            this.ddlOggetto.ShowImageInEditorArea = true;
            this.ddlOggetto.Size = new System.Drawing.Size(438, 16);
            this.ddlOggetto.TabIndex = 28;
            this.ddlOggetto.ThemeName = "ThemeBF";
            this.ddlOggetto.SelectedValueChanged += new System.EventHandler(this.ddlOggetto_SelectedValueChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel1.Location = new System.Drawing.Point(12, 43);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(46, 16);
            this.radLabel1.TabIndex = 27;
            this.radLabel1.Text = "Oggetto";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // ddlTabellaBase
            // 
            this.ddlTabellaBase.DropDownAnimationEnabled = true;
            this.ddlTabellaBase.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTabellaBase.Location = new System.Drawing.Point(101, 21);
            this.ddlTabellaBase.Name = "ddlTabellaBase";
            this.ddlTabellaBase.ShowImageInEditorArea = true;
            this.ddlTabellaBase.Size = new System.Drawing.Size(438, 16);
            this.ddlTabellaBase.TabIndex = 27;
            this.ddlTabellaBase.ThemeName = "ThemeBF";
            this.ddlTabellaBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlTabellaBase_SelectedIndexChanged);
            this.ddlTabellaBase.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(this.ddlTabellaBase_SelectedIndexChanging);
            // 
            // lblCodice
            // 
            this.lblCodice.BackColor = System.Drawing.Color.Transparent;
            this.lblCodice.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.lblCodice.Location = new System.Drawing.Point(12, 21);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(83, 16);
            this.lblCodice.TabIndex = 12;
            this.lblCodice.Text = "Tabella di base";
            this.lblCodice.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grd);
            this.splitPanel2.Location = new System.Drawing.Point(0, 111);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 205);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3185841F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 186);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "Nome";
            gridViewTextBoxColumn1.HeaderText = "Nome";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Nome";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 336;
            gridViewComboBoxColumn1.DisplayMember = null;
            gridViewComboBoxColumn1.FieldName = "CampoOggettoBus";
            gridViewComboBoxColumn1.HeaderText = "Campo Oggetto Bus";
            gridViewComboBoxColumn1.Name = "CampoOggettoBus";
            gridViewComboBoxColumn1.ValueMember = null;
            gridViewComboBoxColumn1.Width = 336;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn1});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 205);
            this.grd.TabIndex = 30;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "Salva";
            this.radMenuItem1.AccessibleName = "Salva";
            this.radMenuItem1.Class = "";
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "Salva";
            this.radMenuItem1.ToolTipText = "Salva";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "SALVA e ESCI";
            this.radMenuItem2.AccessibleName = "SALVA e ESCI";
            this.radMenuItem2.Class = "";
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem2.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem2.Image")));
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Tag = "Salva ed esci";
            this.radMenuItem2.Text = "Salva ed esci";
            this.radMenuItem2.ToolTipText = "Salva ed esci";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRiga.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem3
            // 
            this.radMenuItem3.AccessibleDescription = "SALVA RIGA";
            this.radMenuItem3.AccessibleName = "SALVA RIGA";
            this.radMenuItem3.Class = "";
            this.radMenuItem3.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem3.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem3.Image")));
            this.radMenuItem3.Name = "radMenuItem3";
            this.radMenuItem3.Tag = "Salva riga";
            this.radMenuItem3.Text = "Salva riga";
            this.radMenuItem3.ToolTipText = "Salva riga";
            this.radMenuItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem4
            // 
            this.radMenuItem4.AccessibleDescription = "CANCELLA RIGHE";
            this.radMenuItem4.AccessibleName = "CANCELLA RIGHE";
            this.radMenuItem4.Class = "";
            this.radMenuItem4.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem4.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem4.Image")));
            this.radMenuItem4.Name = "radMenuItem4";
            this.radMenuItem4.Text = "Elimina riga";
            this.radMenuItem4.ToolTipText = "Elimina riga";
            this.radMenuItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem5
            // 
            this.radMenuItem5.AccessibleDescription = "ESCI";
            this.radMenuItem5.AccessibleName = "ESCI";
            this.radMenuItem5.Class = "";
            this.radMenuItem5.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem5.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem5.Image")));
            this.radMenuItem5.Name = "radMenuItem5";
            this.radMenuItem5.Tag = "Esci";
            this.radMenuItem5.Text = "Esci";
            this.radMenuItem5.ToolTipText = "Esci";
            this.radMenuItem5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // frm_TabelleBaseOggetti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 316);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_TabelleBaseOggetti";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE TABELLA DI BASE CON CAMPI OGGETTO DI BUSINESS";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_TabelleBaseOggetti_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_TabelleBaseOggetti_FormClosed);
            this.Load += new System.EventHandler(this.frm_TabelleBaseOggetti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Telerik.WinControls.UI.RadDropDownList ddlOggetto;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlTabellaBase;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem3;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem4;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem5;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenuItem tlbSalva;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEdEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbAnnullaModifiche;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private System.Windows.Forms.BindingSource dcGrid;
    }
}
