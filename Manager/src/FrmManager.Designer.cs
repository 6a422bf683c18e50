namespace Manager
{
    partial class FrmManager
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmManager));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnAggiornaElenco = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaMacchina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaModulo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSpostaModulo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnInfoLicenza = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.GrdPC = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.GrdModuli = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 566);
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
            this.splitPanel1.Size = new System.Drawing.Size(692, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2911036F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "PanelMenu";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAggiornaElenco,
            this.btnEliminaMacchina,
            this.btnEliminaModulo,
            this.btnSpostaModulo,
            this.btnInfoLicenza,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 27);
            this.radMenu.TabIndex = 5;
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnAggiornaElenco
            // 
            this.btnAggiornaElenco.AccessibleDescription = "Aggiorna elenco macchine";
            this.btnAggiornaElenco.AccessibleName = "Aggiorna elenco macchine";
            this.btnAggiornaElenco.Class = "";
            this.btnAggiornaElenco.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAggiornaElenco.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaElenco.Image")));
            this.btnAggiornaElenco.Name = "btnAggiornaElenco";
            this.btnAggiornaElenco.Tag = "Aggiorna elenco macchine";
            this.btnAggiornaElenco.Text = "Aggiorna elenco macchine";
            this.btnAggiornaElenco.ToolTipText = "Aggiorna elenco macchine";
            this.btnAggiornaElenco.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaElenco.Click += new System.EventHandler(this.BtnAggiorna_Click);
            // 
            // btnEliminaMacchina
            // 
            this.btnEliminaMacchina.AccessibleDescription = "Elimina la Macchina";
            this.btnEliminaMacchina.AccessibleName = "Elimina la Macchina";
            this.btnEliminaMacchina.Class = "";
            this.btnEliminaMacchina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaMacchina.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaMacchina.Image")));
            this.btnEliminaMacchina.Name = "btnEliminaMacchina";
            this.btnEliminaMacchina.Tag = "Elimina la Macchina";
            this.btnEliminaMacchina.Text = "Elimina la Macchina";
            this.btnEliminaMacchina.ToolTipText = "Elimina la Macchina";
            this.btnEliminaMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaMacchina.Click += new System.EventHandler(this.BtnEliminaPC_Click);
            // 
            // btnEliminaModulo
            // 
            this.btnEliminaModulo.AccessibleDescription = "Elimina il Modulo";
            this.btnEliminaModulo.AccessibleName = "Elimina il Modulo";
            this.btnEliminaModulo.AutoSize = true;
            this.btnEliminaModulo.Class = "";
            this.btnEliminaModulo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaModulo.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaModulo.Image")));
            this.btnEliminaModulo.Name = "btnEliminaModulo";
            this.btnEliminaModulo.Tag = "Elimina il Modulo";
            this.btnEliminaModulo.Text = "Elimina il Modulo";
            this.btnEliminaModulo.ToolTipText = "Elimina il Modulo";
            this.btnEliminaModulo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaModulo.Click += new System.EventHandler(this.BtnEliminaModulo_Click);
            // 
            // btnSpostaModulo
            // 
            this.btnSpostaModulo.AccessibleDescription = "Sposta il Modulo";
            this.btnSpostaModulo.AccessibleName = "Sposta il Modulo";
            this.btnSpostaModulo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSpostaModulo.Image = global::Manager.Properties.Resources.SpostaModulo_rollOver_;
            this.btnSpostaModulo.Name = "btnSpostaModulo";
            this.btnSpostaModulo.Tag = "Sposta il Modulo";
            this.btnSpostaModulo.Text = "Sposta il Modulo";
            this.btnSpostaModulo.ToolTipText = "Sposta il Modulo";
            this.btnSpostaModulo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSpostaModulo.Click += new System.EventHandler(this.BtnSpostaModulo_Click);
            // 
            // btnInfoLicenza
            // 
            this.btnInfoLicenza.AccessibleDescription = "INFO LICENZA";
            this.btnInfoLicenza.AccessibleName = "INFO LICENZA";
            this.btnInfoLicenza.Class = "";
            this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
            this.btnInfoLicenza.Name = "btnInfoLicenza";
            this.btnInfoLicenza.Tag = "Info Licenza";
            this.btnInfoLicenza.Text = "Info Licenza";
            this.btnInfoLicenza.ToolTipText = "Info Licenza";
            this.btnInfoLicenza.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnInfoLicenza.Click += new System.EventHandler(this.BtnInfoLicenza_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "Esci";
            this.btnEsci.AccessibleName = "Esci";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radSplitContainer2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 538);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.428491F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 93);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "PanelGestione";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(692, 538);
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.GrdPC);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(344, 538);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // GrdPC
            // 
            this.GrdPC.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.GrdPC.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.GrdPC.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GrdPC.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.GrdPC.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.GrdPC.MasterTemplate.AllowAddNewRow = false;
            this.GrdPC.MasterTemplate.AllowEditRow = false;
            this.GrdPC.MasterTemplate.AutoGenerateColumns = false;
            this.GrdPC.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "IdMacchina";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "ID Macchina";
            gridViewTextBoxColumn1.Name = "IdMacchina";
            gridViewTextBoxColumn1.Width = 146;
            gridViewTextBoxColumn2.FieldName = "NomeMacchina";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Nome Macchina";
            gridViewTextBoxColumn2.Name = "NomeMacchina";
            gridViewTextBoxColumn2.Width = 178;
            this.GrdPC.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2});
            this.GrdPC.MasterTemplate.EnableAlternatingRowColor = true;
            this.GrdPC.MasterTemplate.EnableFiltering = true;
            this.GrdPC.MasterTemplate.ShowFilteringRow = false;
            this.GrdPC.MasterTemplate.ShowHeaderCellButtons = true;
            this.GrdPC.Name = "GrdPC";
            this.GrdPC.ReadOnly = true;
            this.GrdPC.ShowGroupPanel = false;
            this.GrdPC.ShowHeaderCellButtons = true;
            this.GrdPC.Size = new System.Drawing.Size(344, 538);
            this.GrdPC.TabIndex = 3;
            this.GrdPC.Text = "7";
            this.GrdPC.ThemeName = "ThemeBF";
            this.GrdPC.SelectionChanged += new System.EventHandler(this.GrdPC_SelectionChanged);
            this.GrdPC.ContextMenuOpening += new Telerik.WinControls.UI.ContextMenuOpeningEventHandler(this.GrdPC_ContextMenuOpening);
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.GrdModuli);
            this.splitPanel4.Location = new System.Drawing.Point(347, 0);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(345, 538);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // GrdModuli
            // 
            this.GrdModuli.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.GrdModuli.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.GrdModuli.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GrdModuli.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.GrdModuli.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.GrdModuli.MasterTemplate.AllowAddNewRow = false;
            this.GrdModuli.MasterTemplate.AllowEditRow = false;
            this.GrdModuli.MasterTemplate.AutoGenerateColumns = false;
            this.GrdModuli.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn3.FieldName = "NomeModulo";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "Nome Modulo";
            gridViewTextBoxColumn3.Name = "NomeModulo";
            gridViewTextBoxColumn3.Width = 187;
            gridViewTextBoxColumn4.FieldName = "DataAttivazione";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "Attivata il";
            gridViewTextBoxColumn4.Name = "DataAttivazione";
            gridViewTextBoxColumn4.Width = 138;
            this.GrdModuli.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4});
            this.GrdModuli.MasterTemplate.EnableAlternatingRowColor = true;
            this.GrdModuli.MasterTemplate.EnableFiltering = true;
            this.GrdModuli.MasterTemplate.ShowFilteringRow = false;
            this.GrdModuli.MasterTemplate.ShowHeaderCellButtons = true;
            this.GrdModuli.Name = "GrdModuli";
            this.GrdModuli.ReadOnly = true;
            this.GrdModuli.ShowGroupPanel = false;
            this.GrdModuli.ShowHeaderCellButtons = true;
            this.GrdModuli.Size = new System.Drawing.Size(345, 538);
            this.GrdModuli.TabIndex = 4;
            this.GrdModuli.Text = "7";
            this.GrdModuli.ThemeName = "ThemeBF";
            this.GrdModuli.ContextMenuOpening += new Telerik.WinControls.UI.ContextMenuOpeningEventHandler(this.GrdModuli_ContextMenuOpening);
            // 
            // FrmManager
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 566);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FrmManager";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "GESTIONE MACCHINE / MODULI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmManager_FormClosed);
            this.Load += new System.EventHandler(this.FrmManager_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdModuli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadGridView GrdPC;
        private Telerik.WinControls.UI.RadGridView GrdModuli;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaModulo;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaMacchina;
        private Telerik.WinControls.UI.RadMenuItem btnAggiornaElenco;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem btnInfoLicenza;
        private Telerik.WinControls.UI.RadMenuItem btnSpostaModulo;
    }
}
