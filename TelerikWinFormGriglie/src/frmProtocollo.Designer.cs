namespace TelerikWinFormGriglie
{
    partial class frmProtocollo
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProtocollo));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalvaEdEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAnnulla = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grdProtocollo = new Telerik.WinControls.UI.RadGridView();
            this.clsProtocolloCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsProtocolloCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(792, 416);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(792, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1829759F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalvaEdEsci,
            this.btnNuovo,
            this.btnAnnulla,
            this.btnElimina,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(792, 27);
            this.radMenu.TabIndex = 7;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // tlbSalvaEdEsci
            // 
            this.tlbSalvaEdEsci.AccessibleDescription = "Salva";
            this.tlbSalvaEdEsci.AccessibleName = "Salva";
            this.tlbSalvaEdEsci.Class = "";
            this.tlbSalvaEdEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbSalvaEdEsci.Image = global::TelerikWinFormGriglie.Properties.Resources.Salva_rollOver_;
            this.tlbSalvaEdEsci.Name = "tlbSalvaEdEsci";
            this.tlbSalvaEdEsci.Tag = "Salva";
            this.tlbSalvaEdEsci.Text = "Salva";
            this.tlbSalvaEdEsci.ToolTipText = "Salva";
            this.tlbSalvaEdEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbSalvaEdEsci.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
            // 
            // btnNuovo
            // 
            this.btnNuovo.AccessibleDescription = "Nuovo";
            this.btnNuovo.AccessibleName = "Nuovo";
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovo.Image = global::TelerikWinFormGriglie.Properties.Resources.NuovaRiga_rollOver_;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.ToolTipText = "Nuova riga";
            this.btnNuovo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "Annulla";
            this.btnAnnulla.AccessibleName = "Annulla";
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAnnulla.Image = global::TelerikWinFormGriglie.Properties.Resources.RipristinaRiga_rollOver_;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.ToolTipText = "Ripristina riga";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "Elimina";
            this.btnElimina.AccessibleName = "Elimina";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = global::TelerikWinFormGriglie.Properties.Resources.EliminaRighe_rollOver_;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElmina_Click);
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
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grdProtocollo);
            this.splitPanel3.Location = new System.Drawing.Point(0, 28);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(792, 388);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.02613941F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -29);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grdProtocollo
            // 
            this.grdProtocollo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdProtocollo.Location = new System.Drawing.Point(0, 0);
            this.grdProtocollo.MasterTemplate.AllowAddNewRow = false;
            this.grdProtocollo.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "CodiceDitta";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Codice Ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodiceDitta";
            gridViewDecimalColumn1.DataType = typeof(int?);
            gridViewDecimalColumn1.FieldName = "ProtocoloID";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "Id Protocollo";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "ProtocoloID";
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "Tipo";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Tipo";
            gridViewComboBoxColumn1.Name = "ddlTipo";
            gridViewComboBoxColumn1.ValueMember = null;
            gridViewComboBoxColumn1.Width = 44;
            gridViewTextBoxColumn2.FieldName = "Serie";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Serie";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Serie";
            gridViewTextBoxColumn2.Width = 52;
            gridViewDecimalColumn2.DataType = typeof(int?);
            gridViewDecimalColumn2.FieldName = "Anno";
            gridViewDecimalColumn2.FormatString = "";
            gridViewDecimalColumn2.HeaderText = "Anno";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Anno";
            gridViewDecimalColumn2.Width = 52;
            gridViewDecimalColumn3.DataType = typeof(int?);
            gridViewDecimalColumn3.FieldName = "NumeroProtocollo";
            gridViewDecimalColumn3.FormatString = "";
            gridViewDecimalColumn3.HeaderText = "Ultimo numero usato";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.Name = "NumeroProtocollo";
            gridViewDecimalColumn3.Width = 167;
            gridViewCheckBoxColumn1.FieldName = "DisbilitaUnivocitaUpdate";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "Disabilita univocità modifica";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "DisbilitaUnivocitaUpdate";
            gridViewCheckBoxColumn1.Width = 219;
            gridViewCheckBoxColumn2.FieldName = "DisabilitaUnivocitaInsert";
            gridViewCheckBoxColumn2.FormatString = "";
            gridViewCheckBoxColumn2.HeaderText = "Disabilita univocità inserimento";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "DisabilitaUnivocitaInsert";
            gridViewCheckBoxColumn2.Width = 242;
            this.grdProtocollo.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewDecimalColumn1,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2});
            this.grdProtocollo.MasterTemplate.DataSource = this.clsProtocolloCollectionBindingSource;
            this.grdProtocollo.Name = "grdProtocollo";
            this.grdProtocollo.Size = new System.Drawing.Size(792, 388);
            this.grdProtocollo.TabIndex = 47;
            this.grdProtocollo.Text = "radGridView1";
            // 
            // clsProtocolloCollectionBindingSource
            // 
            this.clsProtocolloCollectionBindingSource.DataSource = typeof(GestoreFramework.ClsProtocollo_Collection);
            // 
            // frmProtocollo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 416);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmProtocollo";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "NUMERATORI PROTOCOLLO";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmProtocollo_FormClosed);
            this.Load += new System.EventHandler(this.frmProtocollo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsProtocolloCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEdEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private System.Windows.Forms.BindingSource clsProtocolloCollectionBindingSource;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnAnnulla;
        private Telerik.WinControls.UI.RadMenuItem btnNuovo;
        private Telerik.WinControls.UI.RadGridView grdProtocollo;
    }
}
