namespace TelerikWinFormGriglie
{
    partial class frm_VisibilitaVerificatore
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
        private Telerik.WinControls.UI.RadGridView grGrid;
        private System.Windows.Forms.BindingSource clsASVisibilitaVerificatoreCollectionBindingSource;
        private Telerik.WinControls.UI.RadMenuItem tlbCancella;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaTutte;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.RadTextBox txtAnno;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadButton cmdAggiungi;
        private Telerik.WinControls.UI.RadDropDownList ddlTipodocumento;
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_VisibilitaVerificatore));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbCancella = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaTutte = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grGrid = new Telerik.WinControls.UI.RadGridView();
            this.clsASVisibilitaVerificatoreCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTipodocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtAnno = new Telerik.WinControls.UI.RadTextBox();
            this.cmdAggiungi = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsASVisibilitaVerificatoreCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipodocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnno)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).BeginInit();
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
            this.radSplitContainer1.TabIndex = 0;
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
            this.tlbCancella,
            this.btnEliminaTutte,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 27);
            this.radMenu.TabIndex = 8;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // tlbCancella
            // 
            this.tlbCancella.AccessibleDescription = "Cancella associazione";
            this.tlbCancella.AccessibleName = "Cancella associazione";
            this.tlbCancella.Class = "";
            this.tlbCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbCancella.Image = global::TelerikWinFormGriglie.Properties.Resources.EliminaRighe_rollOver_;
            this.tlbCancella.Name = "tlbCancella";
            this.tlbCancella.Tag = "Cancella associazione";
            this.tlbCancella.Text = "Cancella associazione";
            this.tlbCancella.ToolTipText = "Cancella associazione";
            this.tlbCancella.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbCancella.Click += new System.EventHandler(this.tlbCancella_Click);
            // 
            // btnEliminaTutte
            // 
            this.btnEliminaTutte.AccessibleDescription = "Elimina";
            this.btnEliminaTutte.AccessibleName = "Elimina";
            this.btnEliminaTutte.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaTutte.Image = global::TelerikWinFormGriglie.Properties.Resources.EliminaTabellaBase_rollOver_;
            this.btnEliminaTutte.Name = "btnEliminaTutte";
            this.btnEliminaTutte.Text = "Elimina";
            this.btnEliminaTutte.ToolTipText = "Elimina tutte le righe";
            this.btnEliminaTutte.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaTutte.Click += new System.EventHandler(this.btnEliminaTutte_Click);
            // 
            // tlbEsci
            // 
            this.tlbEsci.AccessibleDescription = "Esci";
            this.tlbEsci.AccessibleName = "Esci";
            this.tlbEsci.Class = "";
            this.tlbEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.splitPanel2.Controls.Add(this.txtAnno);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.cmdAggiungi);
            this.splitPanel2.Controls.Add(this.ddlTipodocumento);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 44);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 80);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2376812F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -177);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grGrid);
            this.splitPanel3.Location = new System.Drawing.Point(0, 75);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 391);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.5166667F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 177);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "CodiceTipoDocumento";
            gridViewDecimalColumn1.HeaderText = "Codice";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "CodiceTipoDocumento";
            gridViewDecimalColumn1.Width = 54;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "Anno";
            gridViewDecimalColumn2.HeaderText = "Anno";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Anno";
            gridViewDecimalColumn2.Width = 139;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Tipo documento";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 480;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewTextBoxColumn1});
            this.grGrid.MasterTemplate.DataSource = this.clsASVisibilitaVerificatoreCollectionBindingSource;
            this.grGrid.MasterTemplate.EnableAlternatingRowColor = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.Name = "grGrid";
            this.grGrid.ReadOnly = true;
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 391);
            this.grGrid.TabIndex = 5;
            this.grGrid.Text = "radGridView1";
            this.grGrid.ThemeName = "ThemeBF";
            // 
            // clsASVisibilitaVerificatoreCollectionBindingSource
            // 
            this.clsASVisibilitaVerificatoreCollectionBindingSource.DataSource = typeof(GestoreFramework.ClsAS_VisibilitaVerificatore_Collection);
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 15);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(87, 16);
            this.radLabel3.TabIndex = 0;
            this.radLabel3.Text = "Tipo documento";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // ddlTipodocumento
            // 
            this.ddlTipodocumento.DropDownAnimationEnabled = true;
            this.ddlTipodocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTipodocumento.Location = new System.Drawing.Point(105, 15);
            this.ddlTipodocumento.Name = "ddlTipodocumento";
            this.ddlTipodocumento.ShowImageInEditorArea = true;
            this.ddlTipodocumento.Size = new System.Drawing.Size(194, 16);
            this.ddlTipodocumento.TabIndex = 1;
            this.ddlTipodocumento.Text = "radDropDownList1";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(317, 15);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(33, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Anno";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // txtAnno
            // 
            this.txtAnno.Location = new System.Drawing.Point(356, 11);
            this.txtAnno.Name = "txtAnno";
            this.txtAnno.Size = new System.Drawing.Size(69, 20);
            this.txtAnno.TabIndex = 3;
            this.txtAnno.TabStop = false;
            this.txtAnno.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtAnno_TextChanging);
            // 
            // cmdAggiungi
            // 
            this.cmdAggiungi.Location = new System.Drawing.Point(431, 9);
            this.cmdAggiungi.Name = "cmdAggiungi";
            this.cmdAggiungi.Size = new System.Drawing.Size(22, 22);
            this.cmdAggiungi.TabIndex = 4;
            this.cmdAggiungi.Text = "+";
            this.cmdAggiungi.Click += new System.EventHandler(this.cmdAggiungi_Click);
            // 
            // frm_VisibilitaVerificatore
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 466);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_VisibilitaVerificatore";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "VISIBILITA\' VERIFICATORE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_VisibilitaVerificatore_FormClosed);
            this.Load += new System.EventHandler(this.frm_VisibilitaVerificatore_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsASVisibilitaVerificatoreCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipodocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnno)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
