namespace TelerikWinFormGriglie
{
    partial class Frm_AssociazioneGruppoUtenti
    {
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadTextBox txt;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadPanel pnlGriglia;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadSplitContainer splitContainer;

        /// <summary>
        ///Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">Impostare su true se le risorse gestite devono essere eliminate; in caso contrario, impostare su false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare 
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AssociazioneGruppoUtenti));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.txt = new Telerik.WinControls.UI.RadTextBox();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.pnlGriglia = new Telerik.WinControls.UI.RadPanel();
            this.splitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).BeginInit();
            this.pnlGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer)).BeginInit();
            this.splitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.lbl);
            this.radPanel.Controls.Add(this.txt);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 0);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(542, 30);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(12, 8);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(44, 16);
            this.lbl.TabIndex = 4;
            this.lbl.Text = "Gruppo";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // txt
            // 
            this.txt.Location = new System.Drawing.Point(62, 5);
            this.txt.Name = "txt";
            this.txt.Size = new System.Drawing.Size(289, 20);
            this.txt.TabIndex = 3;
            this.txt.TabStop = false;
            this.txt.ThemeName = "ThemeBF";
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
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Top;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(542, 256);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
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
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // pnlGriglia
            // 
            this.pnlGriglia.Controls.Add(this.grd);
            this.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGriglia.Location = new System.Drawing.Point(0, 0);
            this.pnlGriglia.Name = "pnlGriglia";
            this.pnlGriglia.Size = new System.Drawing.Size(542, 256);
            this.pnlGriglia.TabIndex = 2;
            // 
            // splitContainer
            // 
            this.splitContainer.Controls.Add(this.splitPanel1);
            this.splitContainer.Controls.Add(this.splitPanel2);
            this.splitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer.Location = new System.Drawing.Point(0, 27);
            this.splitContainer.Name = "splitContainer";
            this.splitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.splitContainer.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContainer.Size = new System.Drawing.Size(542, 289);
            this.splitContainer.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            this.splitContainer.TabIndex = 3;
            this.splitContainer.TabStop = false;
            this.splitContainer.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radPanel);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(542, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3351064F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -131);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.pnlGriglia);
            this.splitPanel2.Location = new System.Drawing.Point(0, 33);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(542, 256);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3351064F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 131);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(542, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // Frm_AssociazioneGruppoUtenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(542, 316);
            this.Controls.Add(this.splitContainer);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_AssociazioneGruppoUtenti";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "ASSOCIAZIONE GRUPPI UTENTI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_AssociazioneGruppoUtenti_FormClosed);
            this.Load += new System.EventHandler(this.Frm_AssociazioneGruppoUtenti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).EndInit();
            this.pnlGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer)).EndInit();
            this.splitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
