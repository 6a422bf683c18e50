namespace TelerikWinFormGriglie
{
    partial class Frm_Gruppo
    {
        private System.ComponentModel.IContainer components = null;

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Gruppo));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAssociaUtentiGruppo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnTipiFileGestibili = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiCategoria = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiTabellaBase = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiFascicolo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDirittiDitta = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCopiaImpostazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuButtonItem1 = new Telerik.WinControls.UI.RadMenuButtonItem();
            this.btnDirittiLotti = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Controls.Add(this.grd);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(692, 289);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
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
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 289);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnAssociaUtentiGruppo,
            this.btnTipiFileGestibili,
            this.btnDirittiCategoria,
            this.btnDirittiTabellaBase,
            this.btnDirittiFascicolo,
            this.btnDirittiDitta,
            this.btnCopiaImpostazioni,
            this.btnDirittiLotti,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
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
            // btnAssociaUtentiGruppo
            // 
            this.btnAssociaUtentiGruppo.AccessibleDescription = "ASSOCIA UTENTI GRUPPO";
            this.btnAssociaUtentiGruppo.AccessibleName = "ASSOCIA UTENTI GRUPPO";
            this.btnAssociaUtentiGruppo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAssociaUtentiGruppo.Image = ((System.Drawing.Image)(resources.GetObject("btnAssociaUtentiGruppo.Image")));
            this.btnAssociaUtentiGruppo.Name = "btnAssociaUtentiGruppo";
            this.btnAssociaUtentiGruppo.Tag = "Associa utenti gruppo";
            this.btnAssociaUtentiGruppo.Text = "Associa utenti gruppo";
            this.btnAssociaUtentiGruppo.ToolTipText = "Associa utenti gruppo";
            this.btnAssociaUtentiGruppo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssociaUtentiGruppo.Click += new System.EventHandler(this.btnAssociaUtentiGruppo_Click);
            // 
            // btnTipiFileGestibili
            // 
            this.btnTipiFileGestibili.AccessibleDescription = "TIPI FILE GESTIBILI";
            this.btnTipiFileGestibili.AccessibleName = "TIPI FILE GESTIBILI";
            this.btnTipiFileGestibili.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnTipiFileGestibili.Image = ((System.Drawing.Image)(resources.GetObject("btnTipiFileGestibili.Image")));
            this.btnTipiFileGestibili.Name = "btnTipiFileGestibili";
            this.btnTipiFileGestibili.Tag = "Tipi di file gestibili";
            this.btnTipiFileGestibili.Text = "Tipi di file gestibili";
            this.btnTipiFileGestibili.ToolTipText = "Tipi di file gestibili";
            this.btnTipiFileGestibili.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnTipiFileGestibili.Click += new System.EventHandler(this.btnTipiFileGestibili_Click);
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
            // btnDirittiTabellaBase
            // 
            this.btnDirittiTabellaBase.AccessibleDescription = "DIRITTI TABELLA BASE";
            this.btnDirittiTabellaBase.AccessibleName = "DIRITTI TABELLA BASE";
            this.btnDirittiTabellaBase.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiTabellaBase.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiTabellaBase.Image")));
            this.btnDirittiTabellaBase.Name = "btnDirittiTabellaBase";
            this.btnDirittiTabellaBase.Tag = "Diritti tabella di base";
            this.btnDirittiTabellaBase.Text = "Diritti tabella di base";
            this.btnDirittiTabellaBase.ToolTipText = "Diritti tabella di base";
            this.btnDirittiTabellaBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDirittiTabellaBase.Click += new System.EventHandler(this.btnDirittiTabellaBase_Click);
            // 
            // btnDirittiFascicolo
            // 
            this.btnDirittiFascicolo.AccessibleDescription = "DIRITTI FASCICOLO";
            this.btnDirittiFascicolo.AccessibleName = "DIRITTI FASCICOLO";
            this.btnDirittiFascicolo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiFascicolo.Image")));
            this.btnDirittiFascicolo.Name = "btnDirittiFascicolo";
            this.btnDirittiFascicolo.Text = "Diritti fascicolo";
            this.btnDirittiFascicolo.ToolTipText = "Diritti fascicolo";
            this.btnDirittiFascicolo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDirittiFascicolo.Click += new System.EventHandler(this.btnDirittiFascicolo_Click);
            // 
            // btnDirittiDitta
            // 
            this.btnDirittiDitta.AccessibleDescription = "DIRITTI DITTA";
            this.btnDirittiDitta.AccessibleName = "DIRITTI DITTA";
            this.btnDirittiDitta.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiDitta.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiDitta.Image")));
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Tag = "Diritti ditta ";
            this.btnDirittiDitta.Text = "Diritti ditta ";
            this.btnDirittiDitta.ToolTipText = "Diritti ditta ";
            this.btnDirittiDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDirittiDitta.Click += new System.EventHandler(this.btnDirittiDitte_Click);
            // 
            // btnCopiaImpostazioni
            // 
            this.btnCopiaImpostazioni.AccessibleDescription = "COPIA IMPOSTAZIONI";
            this.btnCopiaImpostazioni.AccessibleName = "COPIA IMPOSTAZIONI";
            this.btnCopiaImpostazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCopiaImpostazioni.Image = ((System.Drawing.Image)(resources.GetObject("btnCopiaImpostazioni.Image")));
            this.btnCopiaImpostazioni.Name = "btnCopiaImpostazioni";
            this.btnCopiaImpostazioni.Text = "Copia impostazioni";
            this.btnCopiaImpostazioni.ToolTipText = "Copia impostazioni";
            this.btnCopiaImpostazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCopiaImpostazioni.Click += new System.EventHandler(this.btnCopiaImpostazioni_Click);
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
            this.radMenuButtonItem1.ButtonElement.AccessibleDescription = "radMenuButtonItem1";
            this.radMenuButtonItem1.ButtonElement.AccessibleName = "radMenuButtonItem1";
            this.radMenuButtonItem1.Name = "radMenuButtonItem1";
            this.radMenuButtonItem1.Text = "radMenuButtonItem1";
            this.radMenuButtonItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnDirittiLotti
            // 
            this.btnDirittiLotti.AccessibleDescription = "DIRITTI LOTTI";
            this.btnDirittiLotti.AccessibleName = "DIRITTI LOTTI";
            this.btnDirittiLotti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDirittiLotti.Image = ((System.Drawing.Image)(resources.GetObject("btnDirittiLotti.Image")));
            this.btnDirittiLotti.Name = "btnDirittiLotti";
            this.btnDirittiLotti.Tag = "Diritti lotti";
            this.btnDirittiLotti.Text = "Diritti lotti";
            this.btnDirittiLotti.ToolTipText = "Diritti lotti";
            this.btnDirittiLotti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnDirittiLotti.Click += new System.EventHandler(this.btnDirittiLotti_Click);
            // 
            // Frm_Gruppo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 316);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_Gruppo";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "DIRITTI GRUPPI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Gruppo_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Gruppo_Load);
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

        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenuButtonItem radMenuButtonItem1;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnAssociaUtentiGruppo;
        private Telerik.WinControls.UI.RadMenuItem btnTipiFileGestibili;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiCategoria;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiTabellaBase;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiFascicolo;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiLotti;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiDitta;
        private Telerik.WinControls.UI.RadMenuItem btnCopiaImpostazioni;
    }
}
