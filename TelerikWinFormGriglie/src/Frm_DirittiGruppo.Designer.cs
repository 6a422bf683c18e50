namespace TelerikWinFormGriglie
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;
	
    using Telerik.WinControls.UI;

    partial class Frm_DirittiGruppo
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Liberare le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate, altrimenti false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione componenti

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_DirittiGruppo));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.txtGruppo_CodDitta = new Telerik.WinControls.UI.RadTextBox();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDeselezionaLettura = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSelezionaLettura = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDeselezionaScrittura = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSelezionaScrittura = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDeselezionaCopia = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSelezionaCopia = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuButtonItem1 = new Telerik.WinControls.UI.RadMenuButtonItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.BackColor = System.Drawing.Color.White;
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 27);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(742, 279);
            this.radSplitContainer1.SplitterWidth = 4;
            this.radSplitContainer1.TabIndex = 2;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.BackColor = System.Drawing.Color.White;
            this.splitPanel1.Controls.Add(this.radPanel1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(742, 35);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 35);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3733333F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 35);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 35);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -110);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // radPanel1
            // 
            this.radPanel1.BackColor = System.Drawing.Color.White;
            this.radPanel1.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel1.Controls.Add(this.txtGruppo_CodDitta);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(742, 35);
            this.radPanel1.TabIndex = 2;
            this.radPanel1.ThemeName = "ThemeBF";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(24, 12);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // txtGruppo_CodDitta
            // 
            this.txtGruppo_CodDitta.Location = new System.Drawing.Point(118, 8);
            this.txtGruppo_CodDitta.Name = "txtGruppo_CodDitta";
            this.txtGruppo_CodDitta.Size = new System.Drawing.Size(150, 20);
            this.txtGruppo_CodDitta.TabIndex = 3;
            this.txtGruppo_CodDitta.TabStop = false;
            this.txtGruppo_CodDitta.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.BackColor = System.Drawing.Color.White;
            this.splitPanel2.Controls.Add(this.radPanel);
            this.splitPanel2.Location = new System.Drawing.Point(0, 39);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(742, 240);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3733333F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 110);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.grd);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 0);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(742, 240);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditProgrammatically;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // grd
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(742, 240);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellClick += new GridViewCellEventHandler(this.grd_CellClick);
            this.grd.CellValueChanged += new GridViewCellEventHandler(this.grd_CellValueChanged);
            this.grd.KeyPress += new KeyPressEventHandler(this.grd_KeyPress);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnSalvaRiga,
            this.btnDeselezionaLettura,
            this.btnSelezionaLettura,
            this.btnDeselezionaScrittura,
            this.btnSelezionaScrittura,
            this.btnDeselezionaCopia,
            this.btnSelezionaCopia,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(742, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.rdmSaveQuit_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.rdmRipristina_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.rdmSave_Click);
            // 
            // btnDeselezionaLettura
            // 
            this.btnDeselezionaLettura.AccessibleDescription = "DESEL LETTURA";
            this.btnDeselezionaLettura.AccessibleName = "DESEL LETTURA";
            this.btnDeselezionaLettura.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnDeselezionaLettura.Image = ((System.Drawing.Image)(resources.GetObject("btnDeselezionaLettura.Image")));
            this.btnDeselezionaLettura.Name = "btnDeselezionaLettura";
            this.btnDeselezionaLettura.Tag = "Deseleziona lettura";
            this.btnDeselezionaLettura.Text = "Deseleziona lettura";
            this.btnDeselezionaLettura.ToolTipText = "Deseleziona lettura";
            this.btnDeselezionaLettura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeselezionaLettura.Click += new System.EventHandler(this.rdmDeselezionaLettura_Click);
            // 
            // btnSelezionaLettura
            // 
            this.btnSelezionaLettura.AccessibleDescription = "SEL. LETTURA";
            this.btnSelezionaLettura.AccessibleName = "SEL. LETTURA";
            this.btnSelezionaLettura.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSelezionaLettura.Image = ((System.Drawing.Image)(resources.GetObject("btnSelezionaLettura.Image")));
            this.btnSelezionaLettura.Name = "btnSelezionaLettura";
            this.btnSelezionaLettura.Tag = "Seleziona lettura";
            this.btnSelezionaLettura.Text = "Seleziona lettura";
            this.btnSelezionaLettura.ToolTipText = "Seleziona lettura";
            this.btnSelezionaLettura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelezionaLettura.Click += new System.EventHandler(this.rdmSelezionaLettura_Click);
            // 
            // btnDeselezionaScrittura
            // 
            this.btnDeselezionaScrittura.AccessibleDescription = "DESEL. SCRITTURA";
            this.btnDeselezionaScrittura.AccessibleName = "DESEL. SCRITTURA";
            this.btnDeselezionaScrittura.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnDeselezionaScrittura.Image = ((System.Drawing.Image)(resources.GetObject("btnDeselezionaScrittura.Image")));
            this.btnDeselezionaScrittura.Name = "btnDeselezionaScrittura";
            this.btnDeselezionaScrittura.Text = "";
            this.btnDeselezionaScrittura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaScrittura.ToolTipText = "DESELEZIONA SCRITTURA";
            this.btnDeselezionaScrittura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeselezionaScrittura.Click += new System.EventHandler(this.rdmDeselezionaScrittura_Click);
            // 
            // btnSelezionaScrittura
            // 
            this.btnSelezionaScrittura.AccessibleDescription = "SEL. SCRITTURA";
            this.btnSelezionaScrittura.AccessibleName = "SEL. SCRITTURA";
            this.btnSelezionaScrittura.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSelezionaScrittura.Image = ((System.Drawing.Image)(resources.GetObject("btnSelezionaScrittura.Image")));
            this.btnSelezionaScrittura.Name = "btnSelezionaScrittura";
            this.btnSelezionaScrittura.Tag = "Seleziona scrittura";
            this.btnSelezionaScrittura.Text = "Seleziona scrittura";
            this.btnSelezionaScrittura.ToolTipText = "Seleziona scrittura";
            this.btnSelezionaScrittura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelezionaScrittura.Click += new System.EventHandler(this.rdmSelezionaScrittura_Click);
            // 
            // btnDeselezionaCopia
            // 
            this.btnDeselezionaCopia.AccessibleDescription = "DESEL. COPIA";
            this.btnDeselezionaCopia.AccessibleName = "DESEL. COPIA";
            this.btnDeselezionaCopia.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnDeselezionaCopia.Image = ((System.Drawing.Image)(resources.GetObject("btnDeselezionaCopia.Image")));
            this.btnDeselezionaCopia.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDeselezionaCopia.Name = "btnDeselezionaCopia";
            this.btnDeselezionaCopia.Tag = "Deseleziona copia";
            this.btnDeselezionaCopia.Text = "Deseleziona copia";
            this.btnDeselezionaCopia.ToolTipText = "Deseleziona copia";
            this.btnDeselezionaCopia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeselezionaCopia.Click += new System.EventHandler(this.rdmDeselezionaCopia_Click);
            // 
            // btnSelezionaCopia
            // 
            this.btnSelezionaCopia.AccessibleDescription = "rdmSelezionaCopia";
            this.btnSelezionaCopia.AccessibleName = "rdmSelezionaCopia";
            this.btnSelezionaCopia.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSelezionaCopia.Image = ((System.Drawing.Image)(resources.GetObject("btnSelezionaCopia.Image")));
            this.btnSelezionaCopia.Name = "btnSelezionaCopia";
            this.btnSelezionaCopia.Tag = "Seleziona copia";
            this.btnSelezionaCopia.Text = "Seleziona copia";
            this.btnSelezionaCopia.ToolTipText = "Seleziona copia";
            this.btnSelezionaCopia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelezionaCopia.Click += new System.EventHandler(this.rdmSelezionaCopia_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuButtonItem1});
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.rdmQuit_Click);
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
            // Frm_DirittiGruppo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(742, 306);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "DIRITTI GRUPPI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_DirittiGruppi_FormClosed);
            this.Load += new System.EventHandler(this.Frm_DirittiGruppo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion

        private RadLabel lblGruppo_CodDitta;
        private RadTextBox txtGruppo_CodDitta;
        private RadMenuItem btnRipristina;
        private RadMenuItem btnDeselezionaLettura;
        private RadMenuItem btnSalvaEsci;
        private RadMenuItem btnSelezionaLettura;
        private RadMenuItem btnDeselezionaScrittura;
        private RadMenuItem btnSelezionaScrittura;
        private RadMenuItem btnSelezionaCopia;
        private RadMenuItem btnDeselezionaCopia;
        private RadPanel radPanel1;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        private RadMenu radMenuMetadato;
        private RadMenuItem btnSalvaRiga;
        private RadMenuItem btnEsci;
        private RadPanel radPanel;
        private RadGridView grd;
        private RadMenuButtonItem radMenuButtonItem1;
    }
}
