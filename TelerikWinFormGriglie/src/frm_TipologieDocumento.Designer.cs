namespace TelerikWinFormGriglie
{
    partial class frm_TipologieDocumento
    {
        /// <summary> 
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione componenti

        /// <summary> 
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare 
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_TipologieDocumento));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn6 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn7 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn8 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn9 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn10 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn13 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn11 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn12 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCancellaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCategorieAssociate = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.grdTipologia = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.grdCampi = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).BeginInit();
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
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(792, 566);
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
            this.splitPanel1.RootElement.MaxSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.Size = new System.Drawing.Size(792, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnCancellaRiga,
            this.btnCategorieAssociate,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(792, 27);
            this.radMenu.TabIndex = 3;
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
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "Salva Riga";
            this.btnSalvaRiga.AccessibleName = "Salva Riga";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "Salva Riga";
            this.btnSalvaRiga.ToolTipText = "Salva Riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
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
            // btnCancellaRiga
            // 
            this.btnCancellaRiga.AccessibleDescription = "Cancella Riga";
            this.btnCancellaRiga.AccessibleName = "Cancella Riga";
            this.btnCancellaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCancellaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnCancellaRiga.Image")));
            this.btnCancellaRiga.Name = "btnCancellaRiga";
            this.btnCancellaRiga.Tag = "Cancella Riga";
            this.btnCancellaRiga.Text = "Cancella Riga";
            this.btnCancellaRiga.ToolTipText = "Cancella Riga";
            this.btnCancellaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCancellaRiga.Click += new System.EventHandler(this.btnCancellaRiga_Click);
            // 
            // btnCategorieAssociate
            // 
            this.btnCategorieAssociate.AccessibleDescription = "Categorie Associate";
            this.btnCategorieAssociate.AccessibleName = "Categorie Associate";
            this.btnCategorieAssociate.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCategorieAssociate.Image = ((System.Drawing.Image)(resources.GetObject("btnCategorieAssociate.Image")));
            this.btnCategorieAssociate.Name = "btnCategorieAssociate";
            this.btnCategorieAssociate.Text = "Categorie Associate";
            this.btnCategorieAssociate.ToolTipText = "Categorie Associate";
            this.btnCategorieAssociate.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCategorieAssociate.Click += new System.EventHandler(this.btnCategorieAssociate_Click);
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
            this.splitPanel2.Controls.Add(this.radGroupBox1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 33);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(792, 266);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.grdTipologia);
            this.radGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Tipologia documento";
            this.radGroupBox1.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(792, 266);
            this.radGroupBox1.TabIndex = 0;
            this.radGroupBox1.Text = "Tipologia documento";
            this.radGroupBox1.ThemeName = "ThemeBF";
            // 
            // grdTipologia
            // 
            this.grdTipologia.BackColor = System.Drawing.Color.White;
            this.grdTipologia.Cursor = System.Windows.Forms.Cursors.Default;
            this.grdTipologia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTipologia.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.grdTipologia.ForeColor = System.Drawing.Color.Black;
            this.grdTipologia.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.grdTipologia.Location = new System.Drawing.Point(2, 18);
            // 
            // 
            // 
            this.grdTipologia.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTipologia.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewDecimalColumn1.EnableExpressionEditor = false;
            gridViewDecimalColumn1.FieldName = "Codice";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "Codice";
            gridViewDecimalColumn1.Width = 45;
            gridViewTextBoxColumn1.EnableExpressionEditor = false;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Descrizione";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 70;
            gridViewCheckBoxColumn1.EnableExpressionEditor = false;
            gridViewCheckBoxColumn1.FieldName = "AmmetteControlloProgressivi";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "Ammette Controllo Progressivi";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.MinWidth = 20;
            gridViewCheckBoxColumn1.Name = "AmmetteControlloProgressivi";
            gridViewCheckBoxColumn1.Width = 168;
            gridViewCheckBoxColumn2.EnableExpressionEditor = false;
            gridViewCheckBoxColumn2.FieldName = "Obbligatorio";
            gridViewCheckBoxColumn2.FormatString = "";
            gridViewCheckBoxColumn2.HeaderText = "Predefinito";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.MinWidth = 20;
            gridViewCheckBoxColumn2.Name = "Obbligatorio";
            gridViewCheckBoxColumn2.Width = 65;
            gridViewComboBoxColumn1.DisplayMember = "descrizione";
            gridViewComboBoxColumn1.EnableExpressionEditor = false;
            gridViewComboBoxColumn1.FieldName = "TipoDocImprontaInf";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Tipo Documento";
            gridViewComboBoxColumn1.Name = "TipoDoc";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 95;
            gridViewCheckBoxColumn3.FieldName = "LUL";
            gridViewCheckBoxColumn3.HeaderText = "LUL";
            gridViewCheckBoxColumn3.Name = "LUL";
            gridViewCheckBoxColumn3.Width = 166;
            gridViewCheckBoxColumn4.EnableExpressionEditor = false;
            gridViewCheckBoxColumn4.FieldName = "flgDocEasy";
            gridViewCheckBoxColumn4.HeaderText = "DocEasy";
            gridViewCheckBoxColumn4.IsAutoGenerated = true;
            gridViewCheckBoxColumn4.MinWidth = 20;
            gridViewCheckBoxColumn4.Name = "flgDocEasy";
            gridViewCheckBoxColumn4.Width = 164;
            this.grdTipologia.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewComboBoxColumn1,
            gridViewCheckBoxColumn3,
            gridViewCheckBoxColumn4});
            this.grdTipologia.Name = "grdTipologia";
            this.grdTipologia.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.grdTipologia.Size = new System.Drawing.Size(788, 246);
            this.grdTipologia.TabIndex = 1;
            this.grdTipologia.Text = "radGridView1";
            this.grdTipologia.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdTipologia_CellBeginEdit);
            this.grdTipologia.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdTipologia_CellValidating);
            this.grdTipologia.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdTipologia_CurrentRowChanged);
            this.grdTipologia.CurrentRowChanging += new Telerik.WinControls.UI.CurrentRowChangingEventHandler(this.grdTipologia_CurrentRowChanging);
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radGroupBox2);
            this.splitPanel3.Location = new System.Drawing.Point(0, 302);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(792, 264);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.grdCampi);
            this.radGroupBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Campi";
            this.radGroupBox2.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(792, 264);
            this.radGroupBox2.TabIndex = 0;
            this.radGroupBox2.Text = "Campi";
            this.radGroupBox2.ThemeName = "ThemeBF";
            // 
            // grdCampi
            // 
            this.grdCampi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCampi.Location = new System.Drawing.Point(2, 18);
            // 
            // 
            // 
            this.grdCampi.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCampi.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "CodTipoDocumento";
            gridViewDecimalColumn2.FormatString = "";
            gridViewDecimalColumn2.HeaderText = "CodTipoDocumento";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.MaxWidth = 1;
            gridViewDecimalColumn2.MinWidth = 1;
            gridViewDecimalColumn2.Name = "CodTipoDocumento";
            gridViewDecimalColumn2.Width = 1;
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "CodCampo";
            gridViewDecimalColumn3.FormatString = "";
            gridViewDecimalColumn3.HeaderText = "CodCampo";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.MaxWidth = 1;
            gridViewDecimalColumn3.MinWidth = 1;
            gridViewDecimalColumn3.Name = "CodCampo";
            gridViewDecimalColumn3.Width = 1;
            gridViewTextBoxColumn2.FieldName = "Descrizione";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Descrizione";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Descrizione";
            gridViewTextBoxColumn2.Width = 69;
            gridViewComboBoxColumn2.DisplayMember = null;
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Tipo ";
            gridViewComboBoxColumn2.Name = "Tipo";
            gridViewComboBoxColumn2.ValueMember = null;
            gridViewComboBoxColumn2.Width = 59;
            gridViewDecimalColumn4.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn4.FieldName = "Lunghezza";
            gridViewDecimalColumn4.FormatString = "";
            gridViewDecimalColumn4.HeaderText = "Lunghezza";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.Name = "Lunghezza";
            gridViewDecimalColumn4.Width = 69;
            gridViewComboBoxColumn3.DisplayMember = null;
            gridViewComboBoxColumn3.FormatString = "";
            gridViewComboBoxColumn3.HeaderText = "Campo Obbligatorieta Alternativa";
            gridViewComboBoxColumn3.Name = "ddlCodCampoObbligatorietaAlternativa";
            gridViewComboBoxColumn3.ValueMember = null;
            gridViewComboBoxColumn3.Width = 57;
            gridViewCheckBoxColumn5.FieldName = "ProgressivoNumerico";
            gridViewCheckBoxColumn5.FormatString = "";
            gridViewCheckBoxColumn5.HeaderText = "Progr. Numerico";
            gridViewCheckBoxColumn5.IsAutoGenerated = true;
            gridViewCheckBoxColumn5.Name = "ProgressivoNumerico";
            gridViewCheckBoxColumn5.Width = 69;
            gridViewCheckBoxColumn6.FieldName = "ProgressivoDataDa";
            gridViewCheckBoxColumn6.FormatString = "";
            gridViewCheckBoxColumn6.HeaderText = "Progr. Data Iniziale";
            gridViewCheckBoxColumn6.IsAutoGenerated = true;
            gridViewCheckBoxColumn6.Name = "ProgressivoDataDa";
            gridViewCheckBoxColumn6.Width = 69;
            gridViewCheckBoxColumn7.FieldName = "ProgressivoDataA";
            gridViewCheckBoxColumn7.FormatString = "";
            gridViewCheckBoxColumn7.HeaderText = "Progr. Data Finale";
            gridViewCheckBoxColumn7.IsAutoGenerated = true;
            gridViewCheckBoxColumn7.Name = "ProgressivoDataA";
            gridViewCheckBoxColumn7.Width = 69;
            gridViewCheckBoxColumn8.FieldName = "CampoRottura";
            gridViewCheckBoxColumn8.FormatString = "";
            gridViewCheckBoxColumn8.HeaderText = "Campo Rottura";
            gridViewCheckBoxColumn8.IsAutoGenerated = true;
            gridViewCheckBoxColumn8.Name = "CampoRottura";
            gridViewCheckBoxColumn8.Width = 69;
            gridViewCheckBoxColumn9.FieldName = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn9.FormatString = "";
            gridViewCheckBoxColumn9.HeaderText = "Data Inizio Validita Doc";
            gridViewCheckBoxColumn9.IsAutoGenerated = true;
            gridViewCheckBoxColumn9.Name = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn9.Width = 69;
            gridViewCheckBoxColumn10.FieldName = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn10.FormatString = "";
            gridViewCheckBoxColumn10.HeaderText = "Data Fine Validita Doc";
            gridViewCheckBoxColumn10.IsAutoGenerated = true;
            gridViewCheckBoxColumn10.Name = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn10.Width = 63;
            gridViewCheckBoxColumn13.FieldName = "Obbligatorio";
            gridViewCheckBoxColumn13.FormatString = "";
            gridViewCheckBoxColumn13.HeaderText = "Predefinito";
            gridViewCheckBoxColumn13.IsAutoGenerated = true;
            gridViewCheckBoxColumn13.Name = "Obbligatorio";
            gridViewCheckBoxColumn13.ReadOnly = true;
            gridViewCheckBoxColumn13.Width = 71;
            gridViewTextBoxColumn3.FieldName = "CodiceMetadatoSolrilin";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "CodiceMetadatoSolrilin";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.IsVisible = false;
            gridViewTextBoxColumn3.Name = "CodiceMetadatoSolrilin";
            gridViewTextBoxColumn3.Width = 58;
            gridViewCheckBoxColumn11.FieldName = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn11.FormatString = "";
            gridViewCheckBoxColumn11.HeaderText = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn11.IsAutoGenerated = true;
            gridViewCheckBoxColumn11.IsVisible = false;
            gridViewCheckBoxColumn11.Name = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn11.Width = 53;
            gridViewCheckBoxColumn12.FieldName = "ammettispazio";
            gridViewCheckBoxColumn12.HeaderText = "Ammetti Spazio";
            gridViewCheckBoxColumn12.Name = "ammettispazio";
            gridViewCheckBoxColumn12.Width = 45;
            this.grdCampi.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewTextBoxColumn2,
            gridViewComboBoxColumn2,
            gridViewDecimalColumn4,
            gridViewComboBoxColumn3,
            gridViewCheckBoxColumn5,
            gridViewCheckBoxColumn6,
            gridViewCheckBoxColumn7,
            gridViewCheckBoxColumn8,
            gridViewCheckBoxColumn9,
            gridViewCheckBoxColumn10,
            gridViewCheckBoxColumn13,
            gridViewTextBoxColumn3,
            gridViewCheckBoxColumn11,
            gridViewCheckBoxColumn12});
            this.grdCampi.Name = "grdCampi";
            this.grdCampi.Size = new System.Drawing.Size(788, 244);
            this.grdCampi.TabIndex = 2;
            this.grdCampi.TabStop = false;
            this.grdCampi.Text = "radGridView2";
            this.grdCampi.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCampi_CellBeginEdit);
            this.grdCampi.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdCampi_CellValidating);
            this.grdCampi.UserAddingRow += new Telerik.WinControls.UI.GridViewRowCancelEventHandler(this.grdCampi_UserAddingRow);
            this.grdCampi.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grdCampi_DefaultValuesNeeded);
            // 
            // frm_TipologieDocumento
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 566);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_TipologieDocumento";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "TIPOLOGIE DOCUMENTO PER ARCHIVIAZIONE SOSTITUTIVA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_TipologieDocumento_FormClosed);
            this.Load += new System.EventHandler(this.frm_TipologieDocumento_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTipologia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCampi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadGridView grdTipologia;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadGridView grdCampi;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnCancellaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnCategorieAssociate;
    }
}
