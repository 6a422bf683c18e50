namespace TelerikWinFormGriglie
{
    partial class frmImpostazioniOutlookCampi
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEdEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.RadLabel lblCategoria;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadCheckBox chkDefault;
        private Telerik.WinControls.UI.RadGridView grGrid;
        private System.Windows.Forms.BindingSource clsOutlookMappaturaDettaglioCollectionBindingSource;
        private Telerik.WinControls.UI.RadLabel lblTipo;
        private Telerik.WinControls.UI.RadLabel radLabel2;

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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniOutlookCampi));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn6 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn7 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalvaEdEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.lblTipo = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.chkDefault = new Telerik.WinControls.UI.RadCheckBox();
            this.lblCategoria = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grGrid = new Telerik.WinControls.UI.RadGridView();
            this.clsOutlookMappaturaDettaglioCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkDefault)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsOutlookMappaturaDettaglioCollectionBindingSource)).BeginInit();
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
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 466);
            this.radSplitContainer1.TabIndex = 13;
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
            this.splitPanel1.Size = new System.Drawing.Size(692, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2789855F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalvaEdEsci,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 27);
            this.radMenu.TabIndex = 8;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // tlbSalvaEdEsci
            // 
            this.tlbSalvaEdEsci.AccessibleDescription = "Salva ed esci";
            this.tlbSalvaEdEsci.AccessibleName = "Salva ed esci";
            this.tlbSalvaEdEsci.Class = "";
            this.tlbSalvaEdEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbSalvaEdEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalvaEdEsci.Image")));
            this.tlbSalvaEdEsci.Name = "tlbSalvaEdEsci";
            this.tlbSalvaEdEsci.Tag = "Salva ed esci";
            this.tlbSalvaEdEsci.Text = "Salva ed esci";
            this.tlbSalvaEdEsci.ToolTipText = "Salva ed esci";
            this.tlbSalvaEdEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbSalvaEdEsci.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
            // 
            // tlbEsci
            // 
            this.tlbEsci.AccessibleDescription = "Esci";
            this.tlbEsci.AccessibleName = "Esci";
            this.tlbEsci.Class = "";
            this.tlbEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Image")));
            this.tlbEsci.Name = "tlbEsci";
            this.tlbEsci.Tag = "Esci";
            this.tlbEsci.Text = "Esci";
            this.tlbEsci.ToolTipText = "Esci";
            this.tlbEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbEsci.Click += new System.EventHandler(this.tlbEsci_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.lblTipo);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.chkDefault);
            this.splitPanel2.Controls.Add(this.lblCategoria);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 100);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.115942F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -134);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // lblTipo
            // 
            this.lblTipo.BackColor = System.Drawing.Color.Transparent;
            this.lblTipo.Location = new System.Drawing.Point(73, 36);
            this.lblTipo.Name = "lblTipo";
            this.lblTipo.Size = new System.Drawing.Size(28, 16);
            this.lblTipo.TabIndex = 35;
            this.lblTipo.Text = "Tipo";
            this.lblTipo.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(12, 36);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(28, 16);
            this.radLabel2.TabIndex = 34;
            this.radLabel2.Text = "Tipo";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // chkDefault
            // 
            this.chkDefault.BackColor = System.Drawing.Color.Transparent;
            this.chkDefault.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chkDefault.Location = new System.Drawing.Point(12, 67);
            this.chkDefault.Name = "chkDefault";
            this.chkDefault.Size = new System.Drawing.Size(193, 16);
            this.chkDefault.TabIndex = 33;
            this.chkDefault.Text = "Imposta categoria come principale";
            this.chkDefault.ThemeName = "ThemeBF";
            // 
            // lblCategoria
            // 
            this.lblCategoria.BackColor = System.Drawing.Color.Transparent;
            this.lblCategoria.Location = new System.Drawing.Point(73, 14);
            this.lblCategoria.Name = "lblCategoria";
            this.lblCategoria.Size = new System.Drawing.Size(55, 16);
            this.lblCategoria.TabIndex = 30;
            this.lblCategoria.Text = "Categoria";
            this.lblCategoria.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 14);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(55, 16);
            this.radLabel3.TabIndex = 29;
            this.radLabel3.Text = "Categoria";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grGrid);
            this.splitPanel3.Location = new System.Drawing.Point(0, 131);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 335);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3949275F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 134);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystrokeOrF2;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Top;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewDecimalColumn5.DataType = typeof(int);
            gridViewDecimalColumn5.FieldName = "Codicecategoria";
            gridViewDecimalColumn5.HeaderText = "Codice Categoria";
            gridViewDecimalColumn5.IsAutoGenerated = true;
            gridViewDecimalColumn5.IsVisible = false;
            gridViewDecimalColumn5.Name = "Codicecategoria";
            gridViewDecimalColumn5.Width = 135;
            gridViewTextBoxColumn4.FieldName = "TipoEmail";
            gridViewTextBoxColumn4.HeaderText = "Tipo Email";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "TipoEmail";
            gridViewTextBoxColumn4.Width = 135;
            gridViewDecimalColumn6.DataType = typeof(int);
            gridViewDecimalColumn6.FieldName = "NumCampo";
            gridViewDecimalColumn6.HeaderText = "Num Campo";
            gridViewDecimalColumn6.IsAutoGenerated = true;
            gridViewDecimalColumn6.IsVisible = false;
            gridViewDecimalColumn6.Name = "NumCampo";
            gridViewDecimalColumn6.Width = 201;
            gridViewDecimalColumn7.DataType = typeof(int);
            gridViewDecimalColumn7.FieldName = "numCampoCategoria";
            gridViewDecimalColumn7.HeaderText = "Campo Categoria";
            gridViewDecimalColumn7.IsAutoGenerated = true;
            gridViewDecimalColumn7.IsVisible = false;
            gridViewDecimalColumn7.Name = "numCampoCategoria";
            gridViewDecimalColumn7.ReadOnly = true;
            gridViewDecimalColumn7.Width = 267;
            gridViewTextBoxColumn5.FieldName = "nomeCampoCategoria";
            gridViewTextBoxColumn5.HeaderText = "Campo Categoria";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "nomeCampoCategoria";
            gridViewTextBoxColumn5.Width = 312;
            gridViewTextBoxColumn6.FieldName = "CampoOutlook";
            gridViewTextBoxColumn6.HeaderText = "Campo Outlook";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.IsVisible = false;
            gridViewTextBoxColumn6.Name = "CampoOutlook2";
            gridViewTextBoxColumn6.Width = 400;
            gridViewComboBoxColumn1.DisplayMember = null;
            gridViewComboBoxColumn1.DisplayMemberSort = true;
            gridViewComboBoxColumn1.FieldName = "CampoOutlook";
            gridViewComboBoxColumn1.HeaderText = "Campo Outlook";
            gridViewComboBoxColumn1.Name = "CampoOutlook";
            gridViewComboBoxColumn1.ValueMember = null;
            gridViewComboBoxColumn1.Width = 360;
            this.grGrid.MasterTemplate.Columns.Add(gridViewDecimalColumn5);
            this.grGrid.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
            this.grGrid.MasterTemplate.Columns.Add(gridViewDecimalColumn6);
            this.grGrid.MasterTemplate.Columns.Add(gridViewDecimalColumn7);
            this.grGrid.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grGrid.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
            this.grGrid.MasterTemplate.Columns.Add(gridViewComboBoxColumn1);
            this.grGrid.MasterTemplate.DataSource = this.clsOutlookMappaturaDettaglioCollectionBindingSource;
            this.grGrid.MasterTemplate.EnableAlternatingRowColor = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.Name = "grGrid";
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 335);
            this.grGrid.TabIndex = 2;
            this.grGrid.Text = "radGridView1";
            this.grGrid.ThemeName = "ThemeBF";
            // 
            // clsOutlookMappaturaDettaglioCollectionBindingSource
            // 
            this.clsOutlookMappaturaDettaglioCollectionBindingSource.DataSource = typeof(GestoreFramework.ClsOutlook_Mappatura_Dettaglio_Collection);
            // 
            // frmImpostazioniOutlookCampi
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 466);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmImpostazioniOutlookCampi";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "IMPOSTAZIONI OUTLOOK CAMPI CATEGORIA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostazioniOutlookCampi_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioniOutlookCampi_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkDefault)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsOutlookMappaturaDettaglioCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
