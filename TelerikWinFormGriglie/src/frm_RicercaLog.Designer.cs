namespace TelerikWinFormGriglie
{
    partial class frm_RicercaLog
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

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_RicercaLog));
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnTrova = new Telerik.WinControls.UI.RadMenuItem();
            this.btnResetFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCancella = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.lblDataA = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.dtDocDataA = new Telerik.WinControls.UI.RadDateTimePicker();
            this.ddlOperatore1DocData = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel13 = new Telerik.WinControls.UI.RadLabel();
            this.dtDocDataDA = new Telerik.WinControls.UI.RadDateTimePicker();
            this.cmbIdMacchina = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.cmbNomeProgramma = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.cmbNomePc = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.cmbCategorie = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbEvento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbUtente = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdLog = new Telerik.WinControls.UI.RadGridView();
            this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblDataA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatore1DocData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataDA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIdMacchina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomeProgramma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomePc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbEvento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog.MasterTemplate)).BeginInit();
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
            this.radSplitContainer1.Size = new System.Drawing.Size(1059, 613);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenuMetadato);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(1059, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2921472F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTrova,
            this.btnResetFiltri,
            this.btnCancella,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(1059, 27);
            this.radMenuMetadato.TabIndex = 25;
            this.radMenuMetadato.Text = "MENU";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnTrova
            // 
            this.btnTrova.AccessibleDescription = "Trova";
            this.btnTrova.AccessibleName = "Trova";
            this.btnTrova.Class = "";
            this.btnTrova.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnTrova.Image = global::TelerikWinFormGriglie.Properties.Resources.FiltroDocumenti_rollOver_;
            this.btnTrova.Name = "btnTrova";
            this.btnTrova.Tag = "Salva";
            this.btnTrova.Text = "Salva";
            this.btnTrova.ToolTipText = "Trova";
            this.btnTrova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnTrova.Click += new System.EventHandler(this.btnTrova_Click);
            // 
            // btnResetFiltri
            // 
            this.btnResetFiltri.AccessibleDescription = "ResetFiltri";
            this.btnResetFiltri.AccessibleName = "ResetFiltri";
            this.btnResetFiltri.Image = global::TelerikWinFormGriglie.Properties.Resources.AnnullaFiltro_rollOver_;
            this.btnResetFiltri.Name = "btnResetFiltri";
            this.btnResetFiltri.Text = "";
            this.btnResetFiltri.ToolTipText = "Reset Filtri";
            this.btnResetFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnResetFiltri.Click += new System.EventHandler(this.btnResetFiltri_Click);
            // 
            // btnCancella
            // 
            this.btnCancella.AccessibleRole = System.Windows.Forms.AccessibleRole.Text;
            this.btnCancella.Image = global::TelerikWinFormGriglie.Properties.Resources.ReindicizzaFile_rollOver_;
            this.btnCancella.Name = "btnCancella";
            this.btnCancella.Text = "";
            this.btnCancella.ToolTipText = "Esporta";
            this.btnCancella.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCancella.Click += new System.EventHandler(this.btnCancella_Click);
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
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(1059, 180);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.08456893F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 180);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 180);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -119);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.lblDataA);
            this.radGroupBox1.Controls.Add(this.txtNote);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.Controls.Add(this.dtDocDataA);
            this.radGroupBox1.Controls.Add(this.ddlOperatore1DocData);
            this.radGroupBox1.Controls.Add(this.radLabel13);
            this.radGroupBox1.Controls.Add(this.dtDocDataDA);
            this.radGroupBox1.Controls.Add(this.cmbIdMacchina);
            this.radGroupBox1.Controls.Add(this.radLabel7);
            this.radGroupBox1.Controls.Add(this.cmbNomeProgramma);
            this.radGroupBox1.Controls.Add(this.radLabel6);
            this.radGroupBox1.Controls.Add(this.cmbNomePc);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.cmbCategorie);
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Controls.Add(this.cmbDitta);
            this.radGroupBox1.Controls.Add(this.radLabel3);
            this.radGroupBox1.Controls.Add(this.cmbEvento);
            this.radGroupBox1.Controls.Add(this.radLabel2);
            this.radGroupBox1.Controls.Add(this.cmbUtente);
            this.radGroupBox1.Controls.Add(this.radLabel1);
            this.radGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "";
            this.radGroupBox1.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(1059, 180);
            this.radGroupBox1.TabIndex = 0;
            // 
            // lblDataA
            // 
            this.lblDataA.Location = new System.Drawing.Point(309, 119);
            this.lblDataA.Name = "lblDataA";
            this.lblDataA.Size = new System.Drawing.Size(14, 16);
            this.lblDataA.TabIndex = 214;
            this.lblDataA.Text = "A";
            // 
            // txtNote
            // 
            this.txtNote.Location = new System.Drawing.Point(435, 85);
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new System.Drawing.Size(173, 20);
            this.txtNote.TabIndex = 213;
            this.txtNote.TabStop = false;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(309, 84);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(30, 16);
            this.radLabel8.TabIndex = 212;
            this.radLabel8.Text = "Note";
            // 
            // dtDocDataA
            // 
            this.dtDocDataA.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtDocDataA.Location = new System.Drawing.Point(434, 119);
            this.dtDocDataA.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtDocDataA.MinDate = new System.DateTime(((long)(0)));
            this.dtDocDataA.Name = "dtDocDataA";
            this.dtDocDataA.NullableValue = null;
            this.dtDocDataA.NullDate = new System.DateTime(((long)(0)));
            this.dtDocDataA.Size = new System.Drawing.Size(174, 20);
            this.dtDocDataA.TabIndex = 209;
            this.dtDocDataA.TabStop = false;
            this.dtDocDataA.ThemeName = "ThemeBF";
            this.dtDocDataA.Value = new System.DateTime(((long)(0)));
            this.dtDocDataA.Visible = false;
            // 
            // ddlOperatore1DocData
            // 
            this.ddlOperatore1DocData.DropDownAnimationEnabled = true;
            this.ddlOperatore1DocData.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatore1DocData.Location = new System.Drawing.Point(51, 119);
            this.ddlOperatore1DocData.Name = "ddlOperatore1DocData";
            this.ddlOperatore1DocData.ShowImageInEditorArea = true;
            this.ddlOperatore1DocData.Size = new System.Drawing.Size(67, 16);
            this.ddlOperatore1DocData.TabIndex = 210;
            this.ddlOperatore1DocData.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatore1DocData_SelectedIndexChanged);
            // 
            // radLabel13
            // 
            this.radLabel13.BackColor = System.Drawing.Color.Transparent;
            this.radLabel13.Location = new System.Drawing.Point(12, 115);
            this.radLabel13.Name = "radLabel13";
            this.radLabel13.Size = new System.Drawing.Size(33, 16);
            this.radLabel13.TabIndex = 207;
            this.radLabel13.Text = "Data ";
            this.radLabel13.ThemeName = "ThemeBF";
            // 
            // dtDocDataDA
            // 
            this.dtDocDataDA.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtDocDataDA.Location = new System.Drawing.Point(125, 115);
            this.dtDocDataDA.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtDocDataDA.MinDate = new System.DateTime(((long)(0)));
            this.dtDocDataDA.Name = "dtDocDataDA";
            this.dtDocDataDA.NullableValue = null;
            this.dtDocDataDA.NullDate = new System.DateTime(((long)(0)));
            this.dtDocDataDA.Size = new System.Drawing.Size(174, 20);
            this.dtDocDataDA.TabIndex = 208;
            this.dtDocDataDA.TabStop = false;
            this.dtDocDataDA.ThemeName = "ThemeBF";
            this.dtDocDataDA.Value = new System.DateTime(((long)(0)));
            // 
            // cmbIdMacchina
            // 
            this.cmbIdMacchina.DropDownAnimationEnabled = true;
            this.cmbIdMacchina.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbIdMacchina.Location = new System.Drawing.Point(434, 62);
            this.cmbIdMacchina.Name = "cmbIdMacchina";
            this.cmbIdMacchina.ShowImageInEditorArea = true;
            this.cmbIdMacchina.Size = new System.Drawing.Size(174, 16);
            this.cmbIdMacchina.TabIndex = 12;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(309, 62);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(67, 16);
            this.radLabel7.TabIndex = 11;
            this.radLabel7.Text = "Id macchina";
            // 
            // cmbNomeProgramma
            // 
            this.cmbNomeProgramma.DropDownAnimationEnabled = true;
            this.cmbNomeProgramma.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbNomeProgramma.Location = new System.Drawing.Point(125, 84);
            this.cmbNomeProgramma.Name = "cmbNomeProgramma";
            this.cmbNomeProgramma.ShowImageInEditorArea = true;
            this.cmbNomeProgramma.Size = new System.Drawing.Size(174, 16);
            this.cmbNomeProgramma.TabIndex = 10;
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(12, 84);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(99, 16);
            this.radLabel6.TabIndex = 9;
            this.radLabel6.Text = "Nome Programma";
            // 
            // cmbNomePc
            // 
            this.cmbNomePc.DropDownAnimationEnabled = true;
            this.cmbNomePc.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbNomePc.Location = new System.Drawing.Point(124, 62);
            this.cmbNomePc.Name = "cmbNomePc";
            this.cmbNomePc.ShowImageInEditorArea = true;
            this.cmbNomePc.Size = new System.Drawing.Size(174, 16);
            this.cmbNomePc.TabIndex = 8;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(12, 62);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(55, 16);
            this.radLabel5.TabIndex = 7;
            this.radLabel5.Text = "Nome PC";
            // 
            // cmbCategorie
            // 
            this.cmbCategorie.DropDownAnimationEnabled = true;
            this.cmbCategorie.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbCategorie.Location = new System.Drawing.Point(435, 40);
            this.cmbCategorie.Name = "cmbCategorie";
            this.cmbCategorie.ShowImageInEditorArea = true;
            this.cmbCategorie.Size = new System.Drawing.Size(174, 16);
            this.cmbCategorie.TabIndex = 6;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(309, 40);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(120, 16);
            this.radLabel4.TabIndex = 5;
            this.radLabel4.Text = "Descrizione Categogia";
            // 
            // cmbDitta
            // 
            this.cmbDitta.DropDownAnimationEnabled = true;
            this.cmbDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDitta.Location = new System.Drawing.Point(125, 18);
            this.cmbDitta.Name = "cmbDitta";
            this.cmbDitta.ShowImageInEditorArea = true;
            this.cmbDitta.Size = new System.Drawing.Size(174, 16);
            this.cmbDitta.TabIndex = 4;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 18);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(30, 16);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Ditta";
            // 
            // cmbEvento
            // 
            this.cmbEvento.DropDownAnimationEnabled = true;
            this.cmbEvento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbEvento.Location = new System.Drawing.Point(124, 40);
            this.cmbEvento.Name = "cmbEvento";
            this.cmbEvento.ShowImageInEditorArea = true;
            this.cmbEvento.Size = new System.Drawing.Size(174, 16);
            this.cmbEvento.TabIndex = 3;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 40);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(41, 16);
            this.radLabel2.TabIndex = 2;
            this.radLabel2.Text = "Evento";
            // 
            // cmbUtente
            // 
            this.cmbUtente.DropDownAnimationEnabled = true;
            this.cmbUtente.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbUtente.Location = new System.Drawing.Point(435, 18);
            this.cmbUtente.Name = "cmbUtente";
            this.cmbUtente.ShowImageInEditorArea = true;
            this.cmbUtente.Size = new System.Drawing.Size(174, 16);
            this.cmbUtente.TabIndex = 1;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(309, 18);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(40, 16);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Utente";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radSplitContainer2);
            this.splitPanel3.Location = new System.Drawing.Point(0, 211);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(1059, 402);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3767161F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 119);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            // 
            // 
            // 
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(1059, 402);
            this.radSplitContainer2.TabIndex = 1;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grdLog);
            this.splitPanel4.Location = new System.Drawing.Point(0, 0);
            this.splitPanel4.Name = "splitPanel4";
            // 
            // 
            // 
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(1059, 402);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.09659094F, 0F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(102, 0);
            this.splitPanel4.TabIndex = 0;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // grdLog
            // 
            this.grdLog.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdLog.Location = new System.Drawing.Point(0, 0);
            // 
            // grdLog
            // 
            this.grdLog.MasterTemplate.AllowAddNewRow = false;
            gridViewDateTimeColumn1.FieldName = "Data";
            gridViewDateTimeColumn1.HeaderText = "Data";
            gridViewDateTimeColumn1.Name = "Data";
            gridViewDateTimeColumn1.Width = 100;
            gridViewTextBoxColumn1.FieldName = "CodiceDitta";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Codice ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "CodiceDitta";
            gridViewTextBoxColumn1.Width = 100;
            gridViewTextBoxColumn2.FieldName = "Login";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Utente";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Login";
            gridViewTextBoxColumn2.Width = 100;
            gridViewTextBoxColumn3.FieldName = "DescrizioneCategoria";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "Descrizione categoria";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "DescrizioneCategoria";
            gridViewTextBoxColumn3.Width = 100;
            gridViewTextBoxColumn4.FieldName = "Evento";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "Evento";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "Evento";
            gridViewTextBoxColumn4.Width = 100;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "categoria";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "Codice categoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "categoria";
            gridViewDecimalColumn2.DataType = typeof(int);
            gridViewDecimalColumn2.FieldName = "idCampo";
            gridViewDecimalColumn2.FormatString = "";
            gridViewDecimalColumn2.HeaderText = "Id documento";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "idCampo";
            gridViewTextBoxColumn5.FieldName = "NomeProgramma";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "Nome Programma";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "NomeProgramma";
            gridViewTextBoxColumn5.Width = 100;
            gridViewTextBoxColumn6.FieldName = "NomePC";
            gridViewTextBoxColumn6.FormatString = "";
            gridViewTextBoxColumn6.HeaderText = "Nome PC";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "NomePC";
            gridViewTextBoxColumn6.Width = 100;
            gridViewTextBoxColumn7.FieldName = "IdMacchina";
            gridViewTextBoxColumn7.FormatString = "";
            gridViewTextBoxColumn7.HeaderText = "Id macchina";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.Name = "IdMacchina";
            gridViewTextBoxColumn7.Width = 100;
            gridViewTextBoxColumn8.FieldName = "Note";
            gridViewTextBoxColumn8.FormatString = "";
            gridViewTextBoxColumn8.HeaderText = "Note";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.Name = "Note";
            gridViewTextBoxColumn8.Width = 150;
            gridViewDecimalColumn3.DataType = typeof(int);
            gridViewDecimalColumn3.FieldName = "id";
            gridViewDecimalColumn3.FormatString = "";
            gridViewDecimalColumn3.HeaderText = "id";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "id";
            gridViewTextBoxColumn9.FieldName = "NomeFileCancellato";
            gridViewTextBoxColumn9.FormatString = "";
            gridViewTextBoxColumn9.HeaderText = "NomeFileCancellato";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.IsVisible = false;
            gridViewTextBoxColumn9.Name = "NomeFileCancellato";
            gridViewTextBoxColumn10.FieldName = "Origine";
            gridViewTextBoxColumn10.FormatString = "";
            gridViewTextBoxColumn10.HeaderText = "Origine";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.IsVisible = false;
            gridViewTextBoxColumn10.Name = "Origine";
            this.grdLog.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDateTimeColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            gridViewTextBoxColumn8,
            gridViewDecimalColumn3,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10});
            this.grdLog.Name = "grdLog";
            this.grdLog.ReadOnly = true;
            this.grdLog.Size = new System.Drawing.Size(1059, 402);
            this.grdLog.TabIndex = 0;
            // 
            // frm_RicercaLog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1059, 613);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_RicercaLog";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "LOG Privacy e GDPR";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_RicercaLog_FormClosed);
            this.Load += new System.EventHandler(this.frm_RicercaLog_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblDataA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlOperatore1DocData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDocDataDA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbIdMacchina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomeProgramma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNomePc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbEvento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdLog.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuItem btnTrova;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList cmbNomeProgramma;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadDropDownList cmbNomePc;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadDropDownList cmbCategorie;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadDropDownList cmbDitta;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList cmbEvento;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbUtente;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadMenuItem btnCancella;
        private Telerik.WinControls.UI.RadDropDownList cmbIdMacchina;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadMenuItem btnResetFiltri;
        private Telerik.WinControls.UI.RadDateTimePicker dtDocDataA;
        private Telerik.WinControls.UI.RadDropDownList ddlOperatore1DocData;
        private Telerik.WinControls.UI.RadLabel radLabel13;
        private Telerik.WinControls.UI.RadDateTimePicker dtDocDataDA;
        private Telerik.WinControls.UI.RadGridView grdLog;
        private Telerik.WinControls.UI.RadTextBox txtNote;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel lblDataA;
        private System.Windows.Forms.SaveFileDialog saveFileDialog;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
    }
}
