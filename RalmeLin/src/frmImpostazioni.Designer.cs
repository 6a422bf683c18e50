namespace RalmeLin
{
    partial class frmImpostazioni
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

        #region Codice generato da Progettazione Windows Form

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioni));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSeleziona = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDeseleziona = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.testaTabellaBaseCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.grdTabBase = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.testaTabellaBaseCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSeleziona,
            this.btnDeseleziona,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(428, 27);
            this.radMenu.TabIndex = 7;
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
            this.btnSalva.ToolTipText = "Elabora";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.AccessibleDescription = "Seleziona tutti";
            this.btnSeleziona.AccessibleName = "Seleziona tutti";
            this.btnSeleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnSeleziona.Image")));
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Text = "Seleziona tutti";
            this.btnSeleziona.ToolTipText = "Seleziona tutti";
            this.btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSeleziona.Click += new System.EventHandler(this.btnSeleziona_Click);
            // 
            // btnDeseleziona
            // 
            this.btnDeseleziona.AccessibleDescription = "Deseleziona";
            this.btnDeseleziona.AccessibleName = "Deseleziona";
            this.btnDeseleziona.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize;
            this.btnDeseleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDeseleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnDeseleziona.Image")));
            this.btnDeseleziona.Name = "btnDeseleziona";
            this.btnDeseleziona.Text = "Deseleziona";
            this.btnDeseleziona.ToolTipText = "Deseleziona";
            this.btnDeseleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeseleziona.Click += new System.EventHandler(this.btnDeseleziona_Click);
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
            // testaTabellaBaseCollectionBindingSource
            // 
            this.testaTabellaBaseCollectionBindingSource.DataSource = typeof(GestoreFramework.TestaTabellaBase_Collection);
            // 
            // grdTabBase
            // 
            this.grdTabBase.AutoScroll = true;
            this.grdTabBase.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdTabBase.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdTabBase.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTabBase.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdTabBase.Location = new System.Drawing.Point(0, 27);
            // 
            // 
            // 
            this.grdTabBase.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTabBase.MasterTemplate.AllowAddNewRow = false;
            this.grdTabBase.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewCheckBoxColumn1.FieldName = "Selected";
            gridViewCheckBoxColumn1.HeaderText = "Selected";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.MaxWidth = 100;
            gridViewCheckBoxColumn1.Name = "Selected";
            gridViewCheckBoxColumn1.Width = 100;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "Codice";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.MaxWidth = 100;
            gridViewDecimalColumn1.Name = "Codice";
            gridViewDecimalColumn1.ReadOnly = true;
            gridViewDecimalColumn1.Width = 100;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Descrizione";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 209;
            this.grdTabBase.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1});
            this.grdTabBase.MasterTemplate.DataSource = this.testaTabellaBaseCollectionBindingSource;
            this.grdTabBase.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdTabBase.MasterTemplate.EnableFiltering = true;
            this.grdTabBase.MasterTemplate.ShowFilteringRow = false;
            this.grdTabBase.MasterTemplate.ShowGroupedColumns = true;
            this.grdTabBase.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdTabBase.Name = "grdTabBase";
            this.grdTabBase.ShowHeaderCellButtons = true;
            this.grdTabBase.Size = new System.Drawing.Size(428, 283);
            this.grdTabBase.TabIndex = 8;
            this.grdTabBase.ThemeName = "ThemeBF";
            // 
            // frmImpostazioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(428, 310);
            this.Controls.Add(this.grdTabBase);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmImpostazioni";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "IMPOSTAZIONI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_Consolle_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.testaTabellaBaseCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSeleziona;
        private Telerik.WinControls.UI.RadMenuItem btnDeseleziona;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private System.Windows.Forms.BindingSource testaTabellaBaseCollectionBindingSource;
        public Telerik.WinControls.UI.RadGridView grdTabBase;
    }
}
