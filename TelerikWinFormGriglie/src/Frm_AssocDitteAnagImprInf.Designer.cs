namespace TelerikWinFormGriglie
{
    partial class Frm_AssocDitteAnagImprInf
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
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AssocDitteAnagImprInf));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.txt = new Telerik.WinControls.UI.RadTextBox();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuButtonItem1 = new Telerik.WinControls.UI.RadMenuButtonItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.radSplitContainer1);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(588, 291);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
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
            this.radSplitContainer1.Size = new System.Drawing.Size(588, 291);
            this.radSplitContainer1.TabIndex = 5;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.lbl);
            this.splitPanel1.Controls.Add(this.txt);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(588, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // lbl
            // 
            this.lbl.BackColor = System.Drawing.Color.Transparent;
            this.lbl.Location = new System.Drawing.Point(12, 9);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(30, 16);
            this.lbl.TabIndex = 4;
            this.lbl.Text = "Ditta";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // txt
            // 
            this.txt.Enabled = false;
            this.txt.Location = new System.Drawing.Point(48, 6);
            this.txt.Name = "txt";
            this.txt.Size = new System.Drawing.Size(182, 20);
            this.txt.TabIndex = 3;
            this.txt.TabStop = false;
            this.txt.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grd);
            this.splitPanel2.Location = new System.Drawing.Point(0, 33);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(588, 258);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnClick;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "CodiceDittaBF";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "CodiceDittaBF";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodiceDittaBF";
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "CodiceAnagrafeDittaImprInf";
            gridViewComboBoxColumn1.HeaderText = "Codice anagrafe ditta impronta informatica";
            gridViewComboBoxColumn1.Name = "CodiceAnagrafeDittaImprInf";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 284;
            gridViewCheckBoxColumn1.FieldName = "Predefinito";
            gridViewCheckBoxColumn1.HeaderText = "Predefinito";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Predefinito";
            gridViewCheckBoxColumn1.Width = 284;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn1,
            gridViewCheckBoxColumn1});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(588, 258);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.CellClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellClick);
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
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
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva";
            this.btnSalvaRiga.Text = "Salva";
            this.btnSalvaRiga.ToolTipText = "Salva";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuButtonItem1});
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuButtonItem1
            // 
            this.radMenuButtonItem1.AccessibleDescription = "radMenuButtonItem1";
            this.radMenuButtonItem1.AccessibleName = "radMenuButtonItem1";
            // 
            // 
            // 
            this.radMenuButtonItem1.ButtonElement.AccessibleDescription = "radMenuButtonItem1";
            this.radMenuButtonItem1.ButtonElement.AccessibleName = "radMenuButtonItem1";
            this.radMenuButtonItem1.Name = "radMenuButtonItem1";
            this.radMenuButtonItem1.Text = "radMenuButtonItem1";
            this.radMenuButtonItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnEsci,
            this.btnSalvaRiga});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(588, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // Frm_AssocDitteAnagImprInf
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(588, 318);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_AssocDitteAnagImprInf";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE DITTE / ANAGRAFE DITTE PER IMPRONTA INFORMATICA";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_AssocDitteAnagImprInf_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_AssocDitteAnagImprInf_FormClosed);
            this.Load += new System.EventHandler(this.Frm_AssocDitteAnagImprInf_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenuButtonItem radMenuButtonItem1;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadTextBox txt;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
    }
}
