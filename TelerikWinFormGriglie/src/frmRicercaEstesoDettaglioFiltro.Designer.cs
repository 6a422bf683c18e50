namespace TelerikWinFormGriglie
{
    partial class frmRicercaEstesoDettaglioFiltro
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

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRicercaEstesoDettaglioFiltro));
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnFiltro = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdElencoCategorie = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnFiltro,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(636, 27);
            this.radMenuMetadato.TabIndex = 3;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnFiltro
            // 
            this.btnFiltro.AccessibleDescription = "Filtro";
            this.btnFiltro.AccessibleName = "Filtro";
            this.btnFiltro.Class = "";
            this.btnFiltro.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnFiltro.Image = global::TelerikWinFormGriglie.Properties.Resources.FiltroDocumenti_rollOver_;
            this.btnFiltro.Name = "btnFiltro";
            this.btnFiltro.Text = "Filtro";
            this.btnFiltro.ToolTipText = "Filtra";
            this.btnFiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltro.Click += new System.EventHandler(this.radMenuItem1_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 27);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(636, 443);
            this.radSplitContainer1.TabIndex = 5;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radLabel3);
            this.splitPanel1.Controls.Add(this.txtVisibili);
            this.splitPanel1.Controls.Add(this.txtTop);
            this.splitPanel1.Controls.Add(this.radLabel1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(636, 40);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 40);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3659091F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 40);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 40);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -161);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(334, 14);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(119, 16);
            this.radLabel3.TabIndex = 7;
            this.radLabel3.Text = "Numero record estratti";
            // 
            // txtVisibili
            // 
            this.txtVisibili.Enabled = false;
            this.txtVisibili.Location = new System.Drawing.Point(459, 10);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.Size = new System.Drawing.Size(100, 20);
            this.txtVisibili.TabIndex = 8;
            this.txtVisibili.TabStop = false;
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(214, 10);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 6;
            this.txtTop.TabStop = false;
            this.txtTop.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtTop_KeyPress);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 14);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(196, 16);
            this.radLabel1.TabIndex = 5;
            this.radLabel1.Text = "Numero massimo record visualizzabili";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdElencoCategorie);
            this.splitPanel2.Location = new System.Drawing.Point(0, 43);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(636, 400);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3659091F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 161);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdElencoCategorie
            // 
            this.grdElencoCategorie.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdElencoCategorie.Location = new System.Drawing.Point(0, 0);
            this.grdElencoCategorie.MasterTemplate.AllowAddNewRow = false;
            this.grdElencoCategorie.MasterTemplate.EnableFiltering = true;
            this.grdElencoCategorie.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdElencoCategorie.Name = "grdElencoCategorie";
            this.grdElencoCategorie.ReadOnly = true;
            this.grdElencoCategorie.ShowHeaderCellButtons = true;
            this.grdElencoCategorie.Size = new System.Drawing.Size(636, 400);
            this.grdElencoCategorie.TabIndex = 5;
            this.grdElencoCategorie.ThemeName = "ThemeBF";
            this.grdElencoCategorie.DoubleClick += new System.EventHandler(this.grdElncoCategorie_DoubleClick);
            this.grdElencoCategorie.Resize += new System.EventHandler(this.grdElncoCategorie_Resize);
            // 
            // frmRicercaEstesoDettaglioFiltro
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(636, 470);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmRicercaEstesoDettaglioFiltro";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "RICERCA ESTESA DETTAGLIO FILTRO";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmRicercaEstesoDettaglioFiltro_FormClosed);
            this.Load += new System.EventHandler(this.frmRicercaEstesoDettaglioFiltro_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadGridView grdElencoCategorie;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtVisibili;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadMenuItem btnFiltro;
    }
}
