namespace TelerikWinFormGriglie
{
    partial class Frm_SceltaCampiPerCategoria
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_SceltaCampiPerCategoria));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.lblTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.txtTabellaBase = new Telerik.WinControls.UI.RadTextBox();
            this.rdmDeseleziona = new Telerik.WinControls.UI.RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.cmbGruppo = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbTabellaBase = new Telerik.WinControls.UI.RadDropDownList();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.rdmSaveQuit = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmSeleziona = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmQuit = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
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
            this.radPanel.Controls.Add(this.grd);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 0);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(833, 242);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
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
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(833, 242);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEndEdit);
            // 
            // lblTabellaBase
            // 
            this.lblTabellaBase.Location = new System.Drawing.Point(24, 12);
            this.lblTabellaBase.Name = "lblTabellaBase";
            this.lblTabellaBase.Size = new System.Drawing.Size(2, 2);
            this.lblTabellaBase.TabIndex = 2;
            // 
            // txtTabellaBase
            // 
            this.txtTabellaBase.Enabled = false;
            this.txtTabellaBase.Location = new System.Drawing.Point(100, 6);
            this.txtTabellaBase.Name = "txtTabellaBase";
            this.txtTabellaBase.Size = new System.Drawing.Size(142, 20);
            this.txtTabellaBase.TabIndex = 1;
            this.txtTabellaBase.TabStop = false;
            this.txtTabellaBase.ThemeName = "ThemeBF";
            // 
            // rdmDeseleziona
            // 
            this.rdmDeseleziona.AccessibleDescription = "DESELEZIONA";
            this.rdmDeseleziona.AccessibleName = "DESELEZIONA";
            this.rdmDeseleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmDeseleziona.Image = ((System.Drawing.Image)(resources.GetObject("rdmDeseleziona.Image")));
            this.rdmDeseleziona.Name = "rdmDeseleziona";
            this.rdmDeseleziona.Tag = "Deseleziona tutto ";
            this.rdmDeseleziona.Text = "Deseleziona tutto ";
            this.rdmDeseleziona.ToolTipText = "Deseleziona tutto ";
            this.rdmDeseleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rdmDeseleziona.Click += new System.EventHandler(this.rdmDeseleziona_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.BackColor = System.Drawing.Color.White;
            this.radPanel1.Controls.Add(this.cmbGruppo);
            this.radPanel1.Controls.Add(this.cmbTabellaBase);
            this.radPanel1.Controls.Add(this.lblTabellaBase);
            this.radPanel1.Controls.Add(this.txtTabellaBase);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(833, 30);
            this.radPanel1.TabIndex = 2;
            this.radPanel1.ThemeName = "ThemeBF";
            // 
            // cmbGruppo
            // 
            this.cmbGruppo.DropDownAnimationEnabled = true;
            this.cmbGruppo.Location = new System.Drawing.Point(504, 6);
            this.cmbGruppo.Name = "cmbGruppo";
            this.cmbGruppo.ShowImageInEditorArea = true;
            this.cmbGruppo.Size = new System.Drawing.Size(171, 16);
            this.cmbGruppo.TabIndex = 18;
            this.cmbGruppo.ThemeName = "ThemeBF";
            this.cmbGruppo.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbGruppo_SelectedIndexChanged);
            this.cmbGruppo.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(this.cmbGruppo_SelectedIndexChanging);
            // 
            // cmbTabellaBase
            // 
            this.cmbTabellaBase.DropDownAnimationEnabled = true;
            this.cmbTabellaBase.Location = new System.Drawing.Point(282, 6);
            this.cmbTabellaBase.Name = "cmbTabellaBase";
            this.cmbTabellaBase.ShowImageInEditorArea = true;
            this.cmbTabellaBase.Size = new System.Drawing.Size(206, 16);
            this.cmbTabellaBase.TabIndex = 17;
            this.cmbTabellaBase.ThemeName = "ThemeBF";
            this.cmbTabellaBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabellaBase_SelectedIndexChanged);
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
            this.radSplitContainer1.Size = new System.Drawing.Size(833, 276);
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
            this.splitPanel1.Size = new System.Drawing.Size(833, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3713235F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -110);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.BackColor = System.Drawing.Color.White;
            this.splitPanel2.Controls.Add(this.radPanel);
            this.splitPanel2.Location = new System.Drawing.Point(0, 34);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(833, 242);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3713235F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 110);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmSaveQuit,
            this.rdmRipristina,
            this.rdmSeleziona,
            this.rdmDeseleziona,
            this.rdmQuit});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(833, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // rdmSaveQuit
            // 
            this.rdmSaveQuit.AccessibleDescription = "SALVA e ESCI";
            this.rdmSaveQuit.AccessibleName = "SALVA e ESCI";
            this.rdmSaveQuit.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmSaveQuit.Image = ((System.Drawing.Image)(resources.GetObject("rdmSaveQuit.Image")));
            this.rdmSaveQuit.Name = "rdmSaveQuit";
            this.rdmSaveQuit.Tag = "Salva ed esci";
            this.rdmSaveQuit.Text = "Salva ed esci";
            this.rdmSaveQuit.ToolTipText = "Salva ed esci";
            this.rdmSaveQuit.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rdmSaveQuit.Click += new System.EventHandler(this.rdmSaveQuit_Click);
            // 
            // rdmRipristina
            // 
            this.rdmRipristina.AccessibleDescription = "Ripristina";
            this.rdmRipristina.AccessibleName = "Ripristina";
            this.rdmRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmRipristina.Image = ((System.Drawing.Image)(resources.GetObject("rdmRipristina.Image")));
            this.rdmRipristina.Name = "rdmRipristina";
            this.rdmRipristina.Tag = "Ripristina";
            this.rdmRipristina.Text = "Ripristina";
            this.rdmRipristina.ToolTipText = "Ripristina";
            this.rdmRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rdmRipristina.Click += new System.EventHandler(this.rdmRipristina_Click);
            // 
            // rdmSeleziona
            // 
            this.rdmSeleziona.AccessibleDescription = "SELEZIONA";
            this.rdmSeleziona.AccessibleName = "SELEZIONA";
            this.rdmSeleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("rdmSeleziona.Image")));
            this.rdmSeleziona.Name = "rdmSeleziona";
            this.rdmSeleziona.Tag = "Seleziona tutto ";
            this.rdmSeleziona.Text = "Seleziona tutto ";
            this.rdmSeleziona.ToolTipText = "Seleziona tutto ";
            this.rdmSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rdmSeleziona.Click += new System.EventHandler(this.rdmSeleziona_Click);
            // 
            // rdmQuit
            // 
            this.rdmQuit.AccessibleDescription = "ESCI";
            this.rdmQuit.AccessibleName = "ESCI";
            this.rdmQuit.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmQuit.Image = ((System.Drawing.Image)(resources.GetObject("rdmQuit.Image")));
            this.rdmQuit.Name = "rdmQuit";
            this.rdmQuit.Tag = "Esci";
            this.rdmQuit.Text = "Esci";
            this.rdmQuit.ToolTipText = "Esci";
            this.rdmQuit.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rdmQuit.Click += new System.EventHandler(this.rdmQuit_Click);
            // 
            // Frm_SceltaCampiPerCategoria
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(833, 303);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_SceltaCampiPerCategoria";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "SCELTA CAMPI PER CATEGORIA";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.RadMenuItem rdmSaveQuit;
        private Telerik.WinControls.UI.RadMenuItem rdmQuit;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadLabel lblTabellaBase;
        private Telerik.WinControls.UI.RadTextBox txtTabellaBase;
        private Telerik.WinControls.UI.RadMenuItem rdmRipristina;
        private Telerik.WinControls.UI.RadMenuItem rdmSeleziona;
        private Telerik.WinControls.UI.RadMenuItem rdmDeseleziona;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadDropDownList cmbTabellaBase;
        private Telerik.WinControls.UI.RadDropDownList cmbGruppo;
    }
}
