namespace TorroTia
{
    partial class frm_DiffAssociaCategorieLink
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Libera le risorse in uso.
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

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DiffAssociaCategorieLink));
            this.splitContainerTesta = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.lblNomeTabella = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbAziendeBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCategorieOggetti = new Telerik.WinControls.UI.RadGridView();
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
            this.btnDuplicaAssociazCategorieOggetti = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDuplicaAssociazioniOggettiTraAziende = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDuplicaImpostazTuttiOggettiTraAziende = new Telerik.WinControls.UI.RadMenuItem();
            this.btnControlloCorrettezzaRigaAssociata = new Telerik.WinControls.UI.RadMenuItem();
            this.btnControllaCorrettezzaTutteLeAssociazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiornaDatiCategoriaConDatiGest = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem3 = new Telerik.WinControls.UI.RadMenuItem();
            this.radEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.radbtnDuplicaAssociazCategorieOggetti = new Telerik.WinControls.UI.RadMenuItem();
            this.radDuplicaAssociazioniOggettiTraAziende = new Telerik.WinControls.UI.RadMenuItem();
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem9 = new Telerik.WinControls.UI.RadMenuItem();
            this.radControllaCorrettezzaTutteLeAssociazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem4 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerTesta)).BeginInit();
            this.splitContainerTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeTabella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggettiBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendeBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti.MasterTemplate)).BeginInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainerTesta
            // 
            this.splitContainerTesta.Controls.Add(this.splitPanel1);
            this.splitContainerTesta.Controls.Add(this.splitPanel2);
            this.splitContainerTesta.Controls.Add(this.splitPanel3);
            this.splitContainerTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerTesta.Location = new System.Drawing.Point(0, 0);
            this.splitContainerTesta.Name = "splitContainerTesta";
            this.splitContainerTesta.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.splitContainerTesta.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContainerTesta.Size = new System.Drawing.Size(742, 466);
            this.splitContainerTesta.TabIndex = 4;
            this.splitContainerTesta.TabStop = false;
            this.splitContainerTesta.Text = "radSplitContainer1";
            this.splitContainerTesta.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.lblNomeTabella);
            this.splitPanel1.Controls.Add(this.cmbOggettiBusiness);
            this.splitPanel1.Controls.Add(this.cmbAziendeBusiness);
            this.splitPanel1.Controls.Add(this.radLabel3);
            this.splitPanel1.Controls.Add(this.lbl);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(742, 100);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1446174F);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 100);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -26);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // lblNomeTabella
            // 
            this.lblNomeTabella.BackColor = System.Drawing.Color.Transparent;
            this.lblNomeTabella.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblNomeTabella.Location = new System.Drawing.Point(309, 65);
            this.lblNomeTabella.Name = "lblNomeTabella";
            this.lblNomeTabella.Size = new System.Drawing.Size(102, 16);
            this.lblNomeTabella.TabIndex = 4;
            this.lblNomeTabella.Text = "Tabella gestionale";
            this.lblNomeTabella.ThemeName = "ThemeBF";
            // 
            // cmbOggettiBusiness
            // 
            this.cmbOggettiBusiness.DropDownAnimationEnabled = true;
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(114, 65);
            this.cmbOggettiBusiness.Name = "cmbOggettiBusiness";
            this.cmbOggettiBusiness.ShowImageInEditorArea = true;
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(189, 16);
            this.cmbOggettiBusiness.TabIndex = 3;
            this.cmbOggettiBusiness.ThemeName = "ThemeBF";
            this.cmbOggettiBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged_1);
            // 
            // cmbAziendeBusiness
            // 
            this.cmbAziendeBusiness.DropDownAnimationEnabled = true;
            this.cmbAziendeBusiness.Location = new System.Drawing.Point(114, 42);
            this.cmbAziendeBusiness.Name = "cmbAziendeBusiness";
            this.cmbAziendeBusiness.ShowImageInEditorArea = true;
            this.cmbAziendeBusiness.Size = new System.Drawing.Size(189, 16);
            this.cmbAziendeBusiness.TabIndex = 1;
            this.cmbAziendeBusiness.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 65);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(96, 16);
            this.radLabel3.TabIndex = 2;
            this.radLabel3.Text = "Oggetto Business";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // lbl
            // 
            this.lbl.BackColor = System.Drawing.Color.Transparent;
            this.lbl.Location = new System.Drawing.Point(12, 42);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(96, 16);
            this.lbl.TabIndex = 0;
            this.lbl.Text = "Azienda Business";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radSplitContainer2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 103);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(742, 172);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.05577172F);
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
            // 
            // 
            // 
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(742, 172);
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
            // 
            // 
            // 
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(742, 25);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.352071F);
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
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radLabel1.Location = new System.Drawing.Point(0, 0);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(742, 25);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Associazione Categorie - Oggetti del gestionale";
            this.radLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.grdCategorieOggetti);
            this.splitPanel5.Location = new System.Drawing.Point(0, 28);
            this.splitPanel5.Name = "splitPanel5";
            // 
            // 
            // 
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(742, 144);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.352071F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 57);
            this.splitPanel5.TabIndex = 1;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            this.splitPanel5.ThemeName = "ThemeBF";
            // 
            // grdCategorieOggetti
            // 
            this.grdCategorieOggetti.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdCategorieOggetti.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdCategorieOggetti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCategorieOggetti.Location = new System.Drawing.Point(0, 0);
            // 
            // grdCategorieOggetti
            // 
            this.grdCategorieOggetti.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCategorieOggetti.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCategorieOggetti.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdCategorieOggetti.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCategorieOggetti.Name = "grdCategorieOggetti";
            this.grdCategorieOggetti.ShowGroupPanel = false;
            this.grdCategorieOggetti.ShowHeaderCellButtons = true;
            this.grdCategorieOggetti.Size = new System.Drawing.Size(742, 144);
            this.grdCategorieOggetti.TabIndex = 5;
            this.grdCategorieOggetti.ThemeName = "ThemeBF";
            this.grdCategorieOggetti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCategorieOggetti_CellBeginEdit);
            this.grdCategorieOggetti.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCategorieOggetti_RowValidating);
            this.grdCategorieOggetti.CurrentRowChanged += new Telerik.WinControls.UI.CurrentRowChangedEventHandler(this.grdCategorieOggetti_CurrentRowChanged);
            this.grdCategorieOggetti.CellClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCategorieOggetti_Click);
            this.grdCategorieOggetti.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCategorieOggetti_CellValueChanged);
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radSplitContainer3);
            this.splitPanel3.Location = new System.Drawing.Point(0, 278);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(742, 188);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.08884565F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 26);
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
            // 
            // 
            // 
            this.radSplitContainer3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer3.Size = new System.Drawing.Size(742, 188);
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
            // 
            // 
            // 
            this.splitPanel6.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel6.Size = new System.Drawing.Size(742, 25);
            this.splitPanel6.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3638498F);
            this.splitPanel6.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -73);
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
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radLabel2.Location = new System.Drawing.Point(0, 0);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(742, 25);
            this.radLabel2.TabIndex = 1;
            this.radLabel2.Text = "Associazione campi categoria -  Campi del gestionale";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // splitPanel7
            // 
            this.splitPanel7.Controls.Add(this.grdCampi);
            this.splitPanel7.Location = new System.Drawing.Point(0, 28);
            this.splitPanel7.Name = "splitPanel7";
            // 
            // 
            // 
            this.splitPanel7.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel7.Size = new System.Drawing.Size(742, 160);
            this.splitPanel7.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3638498F);
            this.splitPanel7.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 73);
            this.splitPanel7.TabIndex = 1;
            this.splitPanel7.TabStop = false;
            this.splitPanel7.Text = "splitPanel7";
            this.splitPanel7.ThemeName = "ThemeBF";
            // 
            // grdCampi
            // 
            this.grdCampi.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grdCampi.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdCampi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCampi.Location = new System.Drawing.Point(0, 0);
            // 
            // grdCampi
            // 
            this.grdCampi.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCampi.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCampi.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdCampi.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdCampi.Name = "grdCampi";
            this.grdCampi.ShowGroupPanel = false;
            this.grdCampi.ShowHeaderCellButtons = true;
            this.grdCampi.Size = new System.Drawing.Size(742, 160);
            this.grdCampi.TabIndex = 6;
            this.grdCampi.ThemeName = "ThemeBF";
            this.grdCampi.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCampi_RowValidating);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = null;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Text = "SALVA e ESCI";
            this.btnSalvaEsci.ToolTipText = "SALVA e ESCI";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.Image = null;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Text = "";
            this.btnNuovaRiga.ToolTipText = "NUOVA RIGA";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.radMenuItem2_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.Class = "";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaRiga.Image = null;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "SALVA RIGA";
            this.btnSalvaRiga.ToolTipText = "SALVA RIGA";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRipristina
            // 
            this.btnRipristina.Class = "";
            this.btnRipristina.Image = null;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Text = "";
            this.btnRipristina.ToolTipText = "RIPRISTINA";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.Class = "";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEliminaRiga.Image = null;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Text = "ELIMINA RIGA";
            this.btnEliminaRiga.ToolTipText = "ELIMINA RIGA";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnDuplicaAssociazCategorieOggetti
            // 
            this.btnDuplicaAssociazCategorieOggetti.AccessibleDescription = "dupl. assoc. cat-oggetti";
            this.btnDuplicaAssociazCategorieOggetti.AccessibleName = "dupl. assoc. cat-oggetti";
            this.btnDuplicaAssociazCategorieOggetti.Class = "";
            this.btnDuplicaAssociazCategorieOggetti.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaAssociazCategorieOggetti.Image")));
            this.btnDuplicaAssociazCategorieOggetti.Name = "btnDuplicaAssociazCategorieOggetti";
            this.btnDuplicaAssociazCategorieOggetti.Text = "";
            this.btnDuplicaAssociazCategorieOggetti.ToolTipText = "Duplica associazione categorie oggetti";
            this.btnDuplicaAssociazCategorieOggetti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnDuplicaAssociazioniOggettiTraAziende
            // 
            this.btnDuplicaAssociazioniOggettiTraAziende.AccessibleDescription = "dupl assoc. ogg. tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.AccessibleName = "dupl assoc. ogg. tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Class = "";
            this.btnDuplicaAssociazioniOggettiTraAziende.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaAssociazioniOggettiTraAziende.Image")));
            this.btnDuplicaAssociazioniOggettiTraAziende.Name = "btnDuplicaAssociazioniOggettiTraAziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Text = "";
            this.btnDuplicaAssociazioniOggettiTraAziende.ToolTipText = "Duplica impostazioni oggetto corrente tra aziende";
            this.btnDuplicaAssociazioniOggettiTraAziende.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnDuplicaImpostazTuttiOggettiTraAziende
            // 
            this.btnDuplicaImpostazTuttiOggettiTraAziende.AccessibleDescription = "dupl. impost. tutti oggetti tra az.";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.AccessibleName = "dupl. impost. tutti oggetti tra az.";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Class = "";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplicaImpostazTuttiOggettiTraAziende.Image")));
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Name = "btnDuplicaImpostazTuttiOggettiTraAziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Text = "";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.ToolTipText = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.btnDuplicaImpostazTuttiOggettiTraAziende.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnControlloCorrettezzaRigaAssociata
            // 
            this.btnControlloCorrettezzaRigaAssociata.AccessibleDescription = "ctrl corrett. riga assoc";
            this.btnControlloCorrettezzaRigaAssociata.AccessibleName = "ctrl corrett. riga assoc";
            this.btnControlloCorrettezzaRigaAssociata.Class = "";
            this.btnControlloCorrettezzaRigaAssociata.Image = ((System.Drawing.Image)(resources.GetObject("btnControlloCorrettezzaRigaAssociata.Image")));
            this.btnControlloCorrettezzaRigaAssociata.Name = "btnControlloCorrettezzaRigaAssociata";
            this.btnControlloCorrettezzaRigaAssociata.Text = "";
            this.btnControlloCorrettezzaRigaAssociata.ToolTipText = "Controllo correttezza riga associazione";
            this.btnControlloCorrettezzaRigaAssociata.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnControllaCorrettezzaTutteLeAssociazioni
            // 
            this.btnControllaCorrettezzaTutteLeAssociazioni.AccessibleDescription = "ctrl corrett. tutte assoc.";
            this.btnControllaCorrettezzaTutteLeAssociazioni.AccessibleName = "ctrl corrett. tutte assoc.";
            this.btnControllaCorrettezzaTutteLeAssociazioni.Class = "";
            this.btnControllaCorrettezzaTutteLeAssociazioni.Image = ((System.Drawing.Image)(resources.GetObject("btnControllaCorrettezzaTutteLeAssociazioni.Image")));
            this.btnControllaCorrettezzaTutteLeAssociazioni.Name = "btnControllaCorrettezzaTutteLeAssociazioni";
            this.btnControllaCorrettezzaTutteLeAssociazioni.Text = "";
            this.btnControllaCorrettezzaTutteLeAssociazioni.ToolTipText = "Controllo correttezza tutte le associazioni";
            this.btnControllaCorrettezzaTutteLeAssociazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAggiornaDatiCategoriaConDatiGest
            // 
            this.btnAggiornaDatiCategoriaConDatiGest.AccessibleDescription = "agg. dati cat. con dati gest.";
            this.btnAggiornaDatiCategoriaConDatiGest.AccessibleName = "agg. dati cat. con dati gest.";
            this.btnAggiornaDatiCategoriaConDatiGest.Class = "";
            this.btnAggiornaDatiCategoriaConDatiGest.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaDatiCategoriaConDatiGest.Image")));
            this.btnAggiornaDatiCategoriaConDatiGest.Name = "btnAggiornaDatiCategoriaConDatiGest";
            this.btnAggiornaDatiCategoriaConDatiGest.Text = "";
            this.btnAggiornaDatiCategoriaConDatiGest.ToolTipText = "Aggiorna dati categoria con dati gestionale";
            this.btnAggiornaDatiCategoriaConDatiGest.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = null;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.ToolTipText = "ESCI";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "SALVA e ESCI";
            this.radMenuItem1.AccessibleName = "SALVA e ESCI";
            this.radMenuItem1.Class = "";
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "SALVA e ESCI";
            this.radMenuItem1.ToolTipText = "SALVA e ESCI";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem1.Click += new System.EventHandler(this.radMenuItem1_Click);
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "DESEL. COPIA";
            this.radMenuItem2.AccessibleName = "DESEL. COPIA";
            this.radMenuItem2.Class = "";
            this.radMenuItem2.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem2.Image")));
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "";
            this.radMenuItem2.ToolTipText = "NUOVA RIGA";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem2.Click += new System.EventHandler(this.radMenuItem2_Click);
            // 
            // radMenuItem3
            // 
            this.radMenuItem3.AccessibleDescription = "SALVA RIGA";
            this.radMenuItem3.AccessibleName = "SALVA RIGA";
            this.radMenuItem3.Class = "";
            this.radMenuItem3.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem3.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem3.Image")));
            this.radMenuItem3.Name = "radMenuItem3";
            this.radMenuItem3.Text = "SALVA RIGA";
            this.radMenuItem3.ToolTipText = "SALVA RIGA";
            this.radMenuItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem3.Click += new System.EventHandler(this.radMenuItem3_Click);
            // 
            // radEliminaRiga
            // 
            this.radEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.radEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.radEliminaRiga.Class = "";
            this.radEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("radEliminaRiga.Image")));
            this.radEliminaRiga.Name = "radEliminaRiga";
            this.radEliminaRiga.Text = "ELIMINA RIGA";
            this.radEliminaRiga.ToolTipText = "ELIMINA RIGA";
            this.radEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radEliminaRiga.Click += new System.EventHandler(this.radEliminaRiga_Click);
            // 
            // radbtnDuplicaAssociazCategorieOggetti
            // 
            this.radbtnDuplicaAssociazCategorieOggetti.AccessibleDescription = "dupl. assoc. cat-oggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.AccessibleName = "dupl. assoc. cat-oggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.Class = "";
            this.radbtnDuplicaAssociazCategorieOggetti.Image = ((System.Drawing.Image)(resources.GetObject("radbtnDuplicaAssociazCategorieOggetti.Image")));
            this.radbtnDuplicaAssociazCategorieOggetti.Name = "radbtnDuplicaAssociazCategorieOggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.Text = "";
            this.radbtnDuplicaAssociazCategorieOggetti.ToolTipText = "Duplica associazione categorie oggetti";
            this.radbtnDuplicaAssociazCategorieOggetti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radbtnDuplicaAssociazCategorieOggetti.Click += new System.EventHandler(this.radbtnDuplicaAssociazCategorieOggetti_Click);
            // 
            // radDuplicaAssociazioniOggettiTraAziende
            // 
            this.radDuplicaAssociazioniOggettiTraAziende.AccessibleDescription = "dupl assoc. ogg. tra aziende";
            this.radDuplicaAssociazioniOggettiTraAziende.AccessibleName = "dupl assoc. ogg. tra aziende";
            this.radDuplicaAssociazioniOggettiTraAziende.Class = "";
            this.radDuplicaAssociazioniOggettiTraAziende.Image = ((System.Drawing.Image)(resources.GetObject("radDuplicaAssociazioniOggettiTraAziende.Image")));
            this.radDuplicaAssociazioniOggettiTraAziende.Name = "radDuplicaAssociazioniOggettiTraAziende";
            this.radDuplicaAssociazioniOggettiTraAziende.Text = "";
            this.radDuplicaAssociazioniOggettiTraAziende.ToolTipText = "Duplica impostazioni oggetto corrente tra aziende";
            this.radDuplicaAssociazioniOggettiTraAziende.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radDuplicaAssociazioniOggettiTraAziende.Click += new System.EventHandler(this.radDuplicaAssociazioniOggettiTraAziende_Click);
            // 
            // radbtnDuplicaImpostazTuttiOggettiTraAziende
            // 
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.AccessibleDescription = "dupl. impost. tutti oggetti tra az.";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.AccessibleName = "dupl. impost. tutti oggetti tra az.";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Class = "";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Image = ((System.Drawing.Image)(resources.GetObject("radbtnDuplicaImpostazTuttiOggettiTraAziende.Image")));
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Name = "radbtnDuplicaImpostazTuttiOggettiTraAziende";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Text = "";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.ToolTipText = "Duplica impostazioni di tutti gli oggetti tra aziende";
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende.Click += new System.EventHandler(this.radbtnDuplicaImpostazTuttiOggettiTraAziende_Click);
            // 
            // radMenuItem9
            // 
            this.radMenuItem9.AccessibleDescription = "ctrl corrett. riga assoc";
            this.radMenuItem9.AccessibleName = "ctrl corrett. riga assoc";
            this.radMenuItem9.Class = "";
            this.radMenuItem9.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem9.Image")));
            this.radMenuItem9.Name = "radMenuItem9";
            this.radMenuItem9.Text = "";
            this.radMenuItem9.ToolTipText = "Controllo correttezza riga associazione";
            this.radMenuItem9.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // radControllaCorrettezzaTutteLeAssociazioni
            // 
            this.radControllaCorrettezzaTutteLeAssociazioni.AccessibleDescription = "ctrl corrett. tutte assoc.";
            this.radControllaCorrettezzaTutteLeAssociazioni.AccessibleName = "ctrl corrett. tutte assoc.";
            this.radControllaCorrettezzaTutteLeAssociazioni.Class = "";
            this.radControllaCorrettezzaTutteLeAssociazioni.Image = ((System.Drawing.Image)(resources.GetObject("radControllaCorrettezzaTutteLeAssociazioni.Image")));
            this.radControllaCorrettezzaTutteLeAssociazioni.Name = "radControllaCorrettezzaTutteLeAssociazioni";
            this.radControllaCorrettezzaTutteLeAssociazioni.Text = "";
            this.radControllaCorrettezzaTutteLeAssociazioni.ToolTipText = "Controllo correttezza tutte le associazioni";
            this.radControllaCorrettezzaTutteLeAssociazioni.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // radMenuEsci
            // 
            this.radMenuEsci.AccessibleDescription = "ESCI";
            this.radMenuEsci.AccessibleName = "ESCI";
            this.radMenuEsci.Class = "";
            this.radMenuEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuEsci.Image = ((System.Drawing.Image)(resources.GetObject("radMenuEsci.Image")));
            this.radMenuEsci.Name = "radMenuEsci";
            this.radMenuEsci.Text = "ESCI";
            this.radMenuEsci.ToolTipText = "ESCI";
            this.radMenuEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuEsci.Click += new System.EventHandler(this.radMenuEsci_Click);
            // 
            // radMenuItem4
            // 
            this.radMenuItem4.AccessibleDescription = "RIPRISTINA";
            this.radMenuItem4.AccessibleName = "RIPRISTINA";
            this.radMenuItem4.Class = "";
            this.radMenuItem4.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.radMenuItem4.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem4.Image")));
            this.radMenuItem4.Name = "radMenuItem4";
            this.radMenuItem4.Text = "RIPRISTINA";
            this.radMenuItem4.ToolTipText = "RIPRISTINA";
            this.radMenuItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem4.Click += new System.EventHandler(this.radMenuItem4_Click);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuItem1,
            this.radMenuItem3,
            this.radMenuItem2,
            this.radMenuItem4,
            this.radEliminaRiga,
            this.radbtnDuplicaAssociazCategorieOggetti,
            this.radDuplicaAssociazioniOggettiTraAziende,
            this.radbtnDuplicaImpostazTuttiOggettiTraAziende,
            this.radMenuEsci,
            this.radMenuItem9,
            this.radControllaCorrettezzaTutteLeAssociazioni});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(742, 27);
            this.radMenu1.TabIndex = 5;
            this.radMenu1.Text = "MENU METADATO";
            this.radMenu1.ThemeName = "ThemeBF";
            // 
            // frm_DiffAssociaCategorieLink
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(742, 466);
            this.Controls.Add(this.radMenu1);
            this.Controls.Add(this.splitContainerTesta);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_DiffAssociaCategorieLink";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "MAPPATURA GESTIONALE - BUSINESS FILE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_DiffAssociaCategorieLink_FormClosed);
            this.Load += new System.EventHandler(this.frm_DiffAssociaCategorieLink_Load);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerTesta)).EndInit();
            this.splitContainerTesta.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeTabella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggettiBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendeBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieOggetti)).EndInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer splitContainerTesta;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadGridView grdCategorieOggetti;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer3;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel7;
        private Telerik.WinControls.UI.RadGridView grdCampi;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnDuplicaAssociazCategorieOggetti;
        private Telerik.WinControls.UI.RadMenuItem btnDuplicaAssociazioniOggettiTraAziende;
        private Telerik.WinControls.UI.RadMenuItem btnDuplicaImpostazTuttiOggettiTraAziende;
        private Telerik.WinControls.UI.RadMenuItem btnControlloCorrettezzaRigaAssociata;
        private Telerik.WinControls.UI.RadMenuItem btnControllaCorrettezzaTutteLeAssociazioni;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaDatiCategoriaConDatiGest;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem3;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem4;
        private Telerik.WinControls.UI.RadMenuItem radEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem radbtnDuplicaAssociazCategorieOggetti;
        private Telerik.WinControls.UI.RadMenuItem radDuplicaAssociazioniOggettiTraAziende;
        private Telerik.WinControls.UI.RadMenuItem radbtnDuplicaImpostazTuttiOggettiTraAziende;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem9;
        private Telerik.WinControls.UI.RadMenuItem radControllaCorrettezzaTutteLeAssociazioni;
        private Telerik.WinControls.UI.RadMenuItem radMenuEsci;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Telerik.WinControls.UI.RadLabel lblNomeTabella;
        private Telerik.WinControls.UI.RadDropDownList cmbOggettiBusiness;
        private Telerik.WinControls.UI.RadDropDownList cmbAziendeBusiness;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel lbl;
    }
}
