using System.ComponentModel;

namespace TelerikWinFormGriglie
{
    partial class frmCategoriaTabBase
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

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
      
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCategoriaTabBase));
            Telerik.WinControls.UI.GridViewTextBoxColumn column1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.pnSuperiore = new Telerik.WinControls.UI.RadPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalvaEdEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbCancella = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbViewCampi = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.cmdAggiungi = new Telerik.WinControls.UI.RadButton();
            this.ddlTabBase = new Telerik.WinControls.UI.RadDropDownList();
            this.pnInferiore = new Telerik.WinControls.UI.RadPanel();
            this.grGrid = new Telerik.WinControls.UI.RadGridView();
            this.dcGrid = new System.Windows.Forms.BindingSource(this.components);
            this.tlbMoveUp = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbMoveDown = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.pnSuperiore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            this.pnSuperiore.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTabBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnInferiore)).BeginInit();
            this.pnInferiore.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // pnSuperiore
            // 
            this.pnSuperiore.Controls.Add(this.radMenu);
            this.pnSuperiore.Controls.Add(this.cmdAggiungi);
            this.pnSuperiore.Controls.Add(this.ddlTabBase);
            this.pnSuperiore.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnSuperiore.Location = new System.Drawing.Point(0, 0);
            this.pnSuperiore.Name = "pnSuperiore";
            this.pnSuperiore.Size = new System.Drawing.Size(547, 73);
            this.pnSuperiore.TabIndex = 0;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalvaEdEsci,
            this.tlbCancella,
            this.tlbViewCampi,
            this.tlbMoveUp,
            this.tlbMoveDown,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(547, 27);
            this.radMenu.TabIndex = 6;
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
            this.tlbViewCampi.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbViewCampi.Image = global::TelerikWinFormGriglie.Properties.Resources.GestioneVisibilitaUtenti_rollOver_;
            this.tlbViewCampi.Name = "tlbViewCampi";
            this.tlbViewCampi.Tag = "Dettaglio campi visibili";
            this.tlbViewCampi.Text = "Dettaglio campi visibili";
            this.tlbViewCampi.ToolTipText = "Dettaglio campi visibili";
            this.tlbViewCampi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbViewCampi.Click += new System.EventHandler(this.tlbViewCampi_Click);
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
            // cmdAggiungi
            // 
            this.cmdAggiungi.Location = new System.Drawing.Point(377, 31);
            this.cmdAggiungi.Name = "cmdAggiungi";
            this.cmdAggiungi.Size = new System.Drawing.Size(30, 25);
            this.cmdAggiungi.TabIndex = 2;
            this.cmdAggiungi.Text = "+";
            this.cmdAggiungi.Click += new System.EventHandler(this.cmdAggiungi_Click);
            // 
            // ddlTabBase
            // 
            this.ddlTabBase.DropDownAnimationEnabled = true;
            this.ddlTabBase.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTabBase.Location = new System.Drawing.Point(9, 35);
            this.ddlTabBase.Name = "ddlTabBase";
            this.ddlTabBase.ShowImageInEditorArea = true;
            this.ddlTabBase.Size = new System.Drawing.Size(362, 16);
            this.ddlTabBase.TabIndex = 1;
            this.ddlTabBase.Text = "radDropDownList1";
            // 
            // pnInferiore
            // 
            this.pnInferiore.Controls.Add(this.grGrid);
            this.pnInferiore.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnInferiore.Location = new System.Drawing.Point(0, 73);
            this.pnInferiore.Name = "pnInferiore";
            this.pnInferiore.Size = new System.Drawing.Size(547, 197);
            this.pnInferiore.TabIndex = 1;
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 0);
            // 
            // grGrid
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            column1.FieldName = "DescrTabBase";
            column1.HeaderText = "Tabella di base";
            column1.Name = "column1";
            column1.ReadOnly = true;
            column1.Width = 526;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            column1});
            this.grGrid.MasterTemplate.EnableAlternatingRowColor = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.Name = "grGrid";
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(547, 197);
            this.grGrid.TabIndex = 0;
            this.grGrid.Text = "radGridView1";
            this.grGrid.ThemeName = "ThemeBF";
            // 
            // tlbMoveUp
            // 
            this.tlbMoveUp.AccessibleDescription = "Sposta ordinamento verso l\'alto";
            this.tlbMoveUp.AccessibleName = "Sposta ordinamento verso l\'alto";
            this.tlbMoveUp.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbMoveUp.Image = global::TelerikWinFormGriglie.Properties.Resources.up_over;
            this.tlbMoveUp.Name = "tlbMoveUp";
            this.tlbMoveUp.Text = "Sposta ordinamento verso l\'alto";
            this.tlbMoveUp.ToolTipText = "Sposta ordinamento verso l\'alto";
            this.tlbMoveUp.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbMoveUp.Click += new System.EventHandler(this.tlbMoveUp_Click);
            // 
            // tlbMoveDown
            // 
            this.tlbMoveDown.AccessibleDescription = "Sposta ordinamento verso il basso";
            this.tlbMoveDown.AccessibleName = "Sposta ordinamento verso il basso";
            this.tlbMoveDown.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbMoveDown.Image = global::TelerikWinFormGriglie.Properties.Resources.down_over;
            this.tlbMoveDown.Name = "tlbMoveDown";
            this.tlbMoveDown.Text = "Sposta ordinamento verso il basso";
            this.tlbMoveDown.ToolTipText = "Sposta ordinamento verso il basso";
            this.tlbMoveDown.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbMoveDown.Click += new System.EventHandler(this.tlbMoveDown_Click);
            // 
            // frmCategoriaTabBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(547, 270);
            this.Controls.Add(this.pnInferiore);
            this.Controls.Add(this.pnSuperiore);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmCategoriaTabBase";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE CATEGORIA - TABELLA DI BASE PER COLLEGAMENTO MULTIPLO FILE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmCategoriaTabBase_FormClosed);
            this.Load += new System.EventHandler(this.frmCategoriaTabBase_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnSuperiore)).EndInit();
            this.pnSuperiore.ResumeLayout(false);
            this.pnSuperiore.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTabBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnInferiore)).EndInit();
            this.pnInferiore.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        private Telerik.WinControls.UI.RadPanel pnSuperiore;
        private Telerik.WinControls.UI.RadPanel pnInferiore;
        private Telerik.WinControls.UI.RadGridView grGrid;
        private Telerik.WinControls.UI.RadButton cmdAggiungi;
        private Telerik.WinControls.UI.RadDropDownList ddlTabBase;
        private System.Windows.Forms.BindingSource dcGrid;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEdEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbCancella;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbViewCampi;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem tlbMoveUp;
        private Telerik.WinControls.UI.RadMenuItem tlbMoveDown;
    }
}
