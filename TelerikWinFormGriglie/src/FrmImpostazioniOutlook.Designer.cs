using System;
namespace TelerikWinFormGriglie
{
    partial class frmImpostazioniOutlook
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEdEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbCancella;
        private Telerik.WinControls.UI.RadMenuItem tlbViewCampi;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadButton cmdAggiungi;
        private Telerik.WinControls.UI.RadDropDownList ddlcategorie;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton optUscita;
        private System.Windows.Forms.RadioButton opIngresso;
        private Telerik.WinControls.UI.RadGridView grGrid;
        private Telerik.WinControls.UI.RadMenuItem btnDefultbusiess;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniOutlook));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalvaEdEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbCancella = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbViewCampi = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDefultbusiess = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.optUscita = new System.Windows.Forms.RadioButton();
            this.opIngresso = new System.Windows.Forms.RadioButton();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmdAggiungi = new Telerik.WinControls.UI.RadButton();
            this.ddlcategorie = new Telerik.WinControls.UI.RadDropDownList();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grGrid = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlcategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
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
            this.radSplitContainer1.TabIndex = 12;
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
            this.tlbCancella,
            this.tlbViewCampi,
            this.btnDefultbusiess,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 27);
            this.radMenu.TabIndex = 7;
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
            // tlbCancella
            // 
            this.tlbCancella.AccessibleDescription = "Cancella associazione";
            this.tlbCancella.AccessibleName = "Cancella associazione";
            this.tlbCancella.Class = "";
            this.tlbCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbCancella.Image = global::TelerikWinFormGriglie.Properties.Resources.EliminaRighe_rollOver_;
            this.tlbCancella.Name = "tlbCancella";
            this.tlbCancella.Tag = "Cancella associazione";
            this.tlbCancella.Text = "Cancella associazione";
            this.tlbCancella.ToolTipText = "Cancella associazione";
            this.tlbCancella.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbCancella.Click += new System.EventHandler(this.tlbCancella_Click);
            // 
            // tlbViewCampi
            // 
            this.tlbViewCampi.AccessibleDescription = "Dettaglio campi visibili";
            this.tlbViewCampi.AccessibleName = "Dettaglio campi visibili";
            this.tlbViewCampi.Class = "";
            this.tlbViewCampi.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbViewCampi.Image = ((System.Drawing.Image)(resources.GetObject("tlbViewCampi.Image")));
            this.tlbViewCampi.Name = "tlbViewCampi";
            this.tlbViewCampi.Tag = "Dettaglio campi visibili";
            this.tlbViewCampi.Text = "Dettaglio campi visibili";
            this.tlbViewCampi.ToolTipText = "Dettaglio campi email ";
            this.tlbViewCampi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbViewCampi.Click += new System.EventHandler(this.tlbViewCampi_Click);
            // 
            // btnDefultbusiess
            // 
            this.btnDefultbusiess.AccessibleDescription = "Defultbusiess";
            this.btnDefultbusiess.AccessibleName = "Defultbusiess";
            this.btnDefultbusiess.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDefultbusiess.Image = ((System.Drawing.Image)(resources.GetObject("btnDefultbusiess.Image")));
            this.btnDefultbusiess.Name = "btnDefultbusiess";
            this.btnDefultbusiess.Text = "business ";
            this.btnDefultbusiess.ToolTipText = "Oggetti business";
            this.btnDefultbusiess.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDefultbusiess.Click += new System.EventHandler(this.btnDefultbusiess_Click);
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
            this.splitPanel2.Controls.Add(this.groupBox1);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.cmdAggiungi);
            this.splitPanel2.Controls.Add(this.ddlcategorie);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 121);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.07028987F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -95);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.Transparent;
            this.groupBox1.Controls.Add(this.optUscita);
            this.groupBox1.Controls.Add(this.opIngresso);
            this.groupBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.groupBox1.Location = new System.Drawing.Point(12, 47);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(216, 58);
            this.groupBox1.TabIndex = 29;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Parametri Posta";
            // 
            // optUscita
            // 
            this.optUscita.AutoSize = true;
            this.optUscita.Location = new System.Drawing.Point(99, 26);
            this.optUscita.Name = "optUscita";
            this.optUscita.Size = new System.Drawing.Size(55, 17);
            this.optUscita.TabIndex = 28;
            this.optUscita.Text = "Uscita";
            this.optUscita.UseVisualStyleBackColor = true;
            // 
            // opIngresso
            // 
            this.opIngresso.AutoSize = true;
            this.opIngresso.Checked = true;
            this.opIngresso.Location = new System.Drawing.Point(17, 26);
            this.opIngresso.Name = "opIngresso";
            this.opIngresso.Size = new System.Drawing.Size(65, 17);
            this.opIngresso.TabIndex = 24;
            this.opIngresso.TabStop = true;
            this.opIngresso.Text = "Ingresso";
            this.opIngresso.UseVisualStyleBackColor = true;
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 13);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(55, 16);
            this.radLabel3.TabIndex = 28;
            this.radLabel3.Text = "Categoria";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // cmdAggiungi
            // 
            this.cmdAggiungi.Location = new System.Drawing.Point(279, 7);
            this.cmdAggiungi.Name = "cmdAggiungi";
            this.cmdAggiungi.Size = new System.Drawing.Size(22, 22);
            this.cmdAggiungi.TabIndex = 4;
            this.cmdAggiungi.Text = "+";
            this.cmdAggiungi.Click += new System.EventHandler(this.cmdAggiungi_Click);
            // 
            // ddlcategorie
            // 
            this.ddlcategorie.DropDownAnimationEnabled = true;
            this.ddlcategorie.Location = new System.Drawing.Point(73, 13);
            this.ddlcategorie.Name = "ddlcategorie";
            this.ddlcategorie.ShowImageInEditorArea = true;
            this.ddlcategorie.Size = new System.Drawing.Size(200, 16);
            this.ddlcategorie.TabIndex = 3;
            this.ddlcategorie.Text = "radDropDownList1";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grGrid);
            this.splitPanel3.Location = new System.Drawing.Point(0, 152);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 314);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3492754F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 95);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatic;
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
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "Codicecategoria";
            gridViewDecimalColumn1.HeaderText = "Codicecategoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "Codicecategoria";
            gridViewDecimalColumn1.Width = 10;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Categoria";
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 311;
            gridViewTextBoxColumn2.FieldName = "TipoEmail";
            gridViewTextBoxColumn2.HeaderText = "Tipo Email";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "TipoEmail";
            gridViewTextBoxColumn2.Width = 198;
            gridViewCheckBoxColumn1.FieldName = "DefaultArchiviazioneManuale";
            gridViewCheckBoxColumn1.HeaderText = "Default";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "DefaultArchiviazioneManuale";
            gridViewCheckBoxColumn1.Width = 164;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewCheckBoxColumn1});
            this.grGrid.MasterTemplate.EnableAlternatingRowColor = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.Name = "grGrid";
            this.grGrid.ReadOnly = true;
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 314);
            this.grGrid.TabIndex = 1;
            this.grGrid.Text = "radGridView1";
            this.grGrid.ThemeName = "ThemeBF";
            // 
            // frmImpostazioniOutlook
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 466);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmImpostazioniOutlook";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "IMPOSTAZIONI OUTLOOK";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostazioniOutlook_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioniOutlook_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlcategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
