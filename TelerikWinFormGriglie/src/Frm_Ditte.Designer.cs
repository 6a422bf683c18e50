namespace TelerikWinFormGriglie
{
    partial class Frm_Ditte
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Ditte));
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.AbilitaFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.DisabilitaFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAssociaAnagDittaImpInf = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiTabellaBase = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiCategoria = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiGruppi = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "radMenuItem1";
            this.radMenuItem1.AccessibleName = "radMenuItem1";
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "radMenuItem2";
            this.radMenuItem2.AccessibleName = "radMenuItem2";
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // AbilitaFiltri
            // 
            this.AbilitaFiltri.AccessibleDescription = "AbilitaFiltri";
            this.AbilitaFiltri.AccessibleName = "AbilitaFiltri";
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            this.AbilitaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // DisabilitaFiltri
            // 
            this.DisabilitaFiltri.AccessibleDescription = "DisabilitaFiltri";
            this.DisabilitaFiltri.AccessibleName = "DisabilitaFiltri";
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            this.DisabilitaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Controls.Add(this.grd);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(642, 239);
            this.radPanel.TabIndex = 1;
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(642, 239);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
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
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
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
            // btnAssociaAnagDittaImpInf
            // 
            this.btnAssociaAnagDittaImpInf.AccessibleDescription = "ASSOCIA ANAGRAFE DITTA IMP.INF.";
            this.btnAssociaAnagDittaImpInf.AccessibleName = "ASSOCIA ANAGRAFE DITTA IMP.INF.";
            this.btnAssociaAnagDittaImpInf.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAssociaAnagDittaImpInf.Image = ((System.Drawing.Image)(resources.GetObject("btnAssociaAnagDittaImpInf.Image")));
            this.btnAssociaAnagDittaImpInf.Name = "btnAssociaAnagDittaImpInf";
            this.btnAssociaAnagDittaImpInf.Tag = "Associa anagrafe ditta imp.inf.";
            this.btnAssociaAnagDittaImpInf.Text = "Associa anagrafe ditta imp.inf.";
            this.btnAssociaAnagDittaImpInf.ToolTipText = "Associa anagrafe ditta imp.inf.";
            this.btnAssociaAnagDittaImpInf.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssociaAnagDittaImpInf.Click += new System.EventHandler(this.btnAssociaAnagDittaImpInf_Click);
            // 
            // btnDirittiTabellaBase
            // 
            this.btnDirittiTabellaBase.AccessibleDescription = "DIRITTI TAB.BASE";
            this.btnDirittiTabellaBase.AccessibleName = "DIRITTI TAB.BASE";
            this.btnDirittiTabellaBase.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiTabellaBase.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiTabellaBase.Image")));
            this.btnDirittiTabellaBase.Name = "btnDirittiTabellaBase";
            this.btnDirittiTabellaBase.Tag = "Diritti tabelle  di base";
            this.btnDirittiTabellaBase.Text = "Diritti tabelle  di base";
            this.btnDirittiTabellaBase.ToolTipText = "Diritti tabelle  di base";
            this.btnDirittiTabellaBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDirittiTabellaBase.Click += new System.EventHandler(this.btnDirittiTabellaBase_Click);
            // 
            // btnDirittiCategoria
            // 
            this.btnDirittiCategoria.AccessibleDescription = "DIRITTI CATEGORIA";
            this.btnDirittiCategoria.AccessibleName = "DIRITTI CATEGORIA";
            this.btnDirittiCategoria.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiCategoria.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiCategoria.Image")));
            this.btnDirittiCategoria.Name = "btnDirittiCategoria";
            this.btnDirittiCategoria.Tag = "Diritti categoria";
            this.btnDirittiCategoria.Text = "Diritti categoria";
            this.btnDirittiCategoria.ToolTipText = "Diritti categoria";
            this.btnDirittiCategoria.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDirittiCategoria.Click += new System.EventHandler(this.btnDirittiCategoria_Click);
            // 
            // btnDirittiGruppi
            // 
            this.btnDirittiGruppi.AccessibleDescription = "DIRITTI GRUPPI";
            this.btnDirittiGruppi.AccessibleName = "DIRITTI GRUPPI";
            this.btnDirittiGruppi.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiGruppi.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiGruppi.Image")));
            this.btnDirittiGruppi.Name = "btnDirittiGruppi";
            this.btnDirittiGruppi.Tag = "Diritti gruppi";
            this.btnDirittiGruppi.Text = "Diritti gruppi";
            this.btnDirittiGruppi.ToolTipText = "Diritti gruppi";
            this.btnDirittiGruppi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDirittiGruppi.Click += new System.EventHandler(this.btnDirittiGruppi_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnAssociaAnagDittaImpInf,
            this.btnDirittiTabellaBase,
            this.btnDirittiCategoria,
            this.btnDirittiGruppi,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(642, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // Frm_Ditte
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(642, 266);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_Ditte";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "GESTIONE DITTE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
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
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnAssociaAnagDittaImpInf;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiTabellaBase;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiCategoria;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiGruppi;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem AbilitaFiltri;
        private Telerik.WinControls.UI.RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
    }
}
