namespace BF_Twain
{
    partial class ParametriScanner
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ParametriScanner));
            Telerik.WinControls.UI.RadListDataItem radListDataItem1 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.RadListDataItem radListDataItem2 = new Telerik.WinControls.UI.RadListDataItem();
            this.Impostazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.btnSalvaProvilo = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovoProfilo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaProfilo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAnnulla = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaProfilo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnPropagaProfilo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnChiudi = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel6 = new Telerik.WinControls.UI.SplitPanel();
            this.txtProfilo = new Telerik.WinControls.UI.RadTextBox();
            this.cmbProfili = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnSalvaProvilo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).BeginInit();
            this.splitPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtProfilo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // Impostazioni
            // 
            this.Impostazioni.AccessibleDescription = "Impostazioni";
            this.Impostazioni.AccessibleName = "Impostazioni";
            this.Impostazioni.Class = "";
            this.Impostazioni.Name = "Impostazioni";
            this.Impostazioni.Text = "Impostazioni";
            this.Impostazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "Impostazioni";
            this.radMenuItem1.AccessibleName = "Impostazioni";
            this.radMenuItem1.Class = "";
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "Impostazioni";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel5);
            this.radSplitContainer2.Controls.Add(this.splitPanel6);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(601, 375);
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.btnSalvaProvilo);
            this.splitPanel5.Location = new System.Drawing.Point(0, 0);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(601, 25);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2655827F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -65);
            this.splitPanel5.TabIndex = 1;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            this.splitPanel5.Click += new System.EventHandler(this.splitPanel5_Click);
            // 
            // btnSalvaProvilo
            // 
            this.btnSalvaProvilo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaProfilo,
            this.btnNuovoProfilo,
            this.btnAnnulla,
            this.btnEliminaProfilo,
            this.btnPropagaProfilo,
            this.btnChiudi});
            this.btnSalvaProvilo.Location = new System.Drawing.Point(0, 0);
            this.btnSalvaProvilo.Name = "btnSalvaProvilo";
            this.btnSalvaProvilo.Size = new System.Drawing.Size(601, 27);
            this.btnSalvaProvilo.TabIndex = 2;
            this.btnSalvaProvilo.Text = "radMenu1";
            this.btnSalvaProvilo.ThemeName = "ThemeBF";
            // 
            // btnNuovoProfilo
            // 
            this.btnNuovoProfilo.AccessibleDescription = "Nuovo";
            this.btnNuovoProfilo.AccessibleName = "Nuovo";
            this.btnNuovoProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovoProfilo.Image = global::BF_Twain.Properties.Resources.NuovaRiga_rollOver_;
            this.btnNuovoProfilo.Name = "btnNuovoProfilo";
            this.btnNuovoProfilo.Tag = "Nuovo profilo";
            this.btnNuovoProfilo.Text = "Nuovo profilo";
            this.btnNuovoProfilo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovoProfilo.ToolTipText = "Nuovo profilo";
            this.btnNuovoProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovoProfilo.Click += new System.EventHandler(this.btnNuovoProfilo_Click);
            // 
            // btnSalvaProfilo
            // 
            this.btnSalvaProfilo.AccessibleDescription = "SALVA";
            this.btnSalvaProfilo.AccessibleName = "SALVA";
            this.btnSalvaProfilo.Class = "";
            this.btnSalvaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaProfilo.Image = global::BF_Twain.Properties.Resources.Salva_rollOver_;
            this.btnSalvaProfilo.Name = "btnSalvaProfilo";
            this.btnSalvaProfilo.Tag = "Salva";
            this.btnSalvaProfilo.Text = "Salva";
            this.btnSalvaProfilo.ToolTipText = "Salva";
            this.btnSalvaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaProfilo.Click += new System.EventHandler(this.btnSalvaProfilo_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "Annulla";
            this.btnAnnulla.AccessibleName = "Annulla";
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAnnulla.Image = global::BF_Twain.Properties.Resources.RipristinaRiga_rollOver_;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Ripristina";
            this.btnAnnulla.ToolTipText = "Ripristina";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnEliminaProfilo
            // 
            this.btnEliminaProfilo.AccessibleDescription = "Elimina";
            this.btnEliminaProfilo.AccessibleName = "Elimina";
            this.btnEliminaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEliminaProfilo.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaProfilo.Image")));
            this.btnEliminaProfilo.Name = "btnEliminaProfilo";
            this.btnEliminaProfilo.Text = "Elimina";
            this.btnEliminaProfilo.ToolTipText = "Elimina profilo";
            this.btnEliminaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaProfilo.Click += new System.EventHandler(this.btnEliminaProfilo_Click);
            // 
            // btnPropagaProfilo
            // 
            this.btnPropagaProfilo.AccessibleDescription = "Propaga profilo";
            this.btnPropagaProfilo.AccessibleName = "Propaga profilo";
            this.btnPropagaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnPropagaProfilo.Image = ((System.Drawing.Image)(resources.GetObject("btnPropagaProfilo.Image")));
            this.btnPropagaProfilo.Name = "btnPropagaProfilo";
            this.btnPropagaProfilo.Text = "Propaga profilo";
            this.btnPropagaProfilo.ToolTipText = "Propaga Profilo";
            this.btnPropagaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPropagaProfilo.Click += new System.EventHandler(this.btnPropagaProfilo_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.AccessibleDescription = "Chiudi";
            this.btnChiudi.AccessibleName = "Chiudi";
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnChiudi.Image = global::BF_Twain.Properties.Resources.EsciSenzaSalvare_rollOver_;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Esci";
            this.btnChiudi.Text = "Esci";
            this.btnChiudi.ToolTipText = "Esci";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // splitPanel6
            // 
            this.splitPanel6.Controls.Add(this.txtProfilo);
            this.splitPanel6.Controls.Add(this.cmbProfili);
            this.splitPanel6.Controls.Add(this.radLabel1);
            this.splitPanel6.Location = new System.Drawing.Point(0, 28);
            this.splitPanel6.Name = "splitPanel6";
            this.splitPanel6.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel6.Size = new System.Drawing.Size(601, 34);
            this.splitPanel6.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2411924F);
            this.splitPanel6.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -62);
            this.splitPanel6.TabIndex = 2;
            this.splitPanel6.TabStop = false;
            this.splitPanel6.Text = "splitPanel6";
            // 
            // txtProfilo
            // 
            this.txtProfilo.Location = new System.Drawing.Point(49, 7);
            this.txtProfilo.Name = "txtProfilo";
            this.txtProfilo.Size = new System.Drawing.Size(202, 20);
            this.txtProfilo.TabIndex = 22;
            this.txtProfilo.TabStop = false;
            this.txtProfilo.Visible = false;
            // 
            // cmbProfili
            // 
            this.cmbProfili.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbProfili.DropDownAnimationEnabled = true;
            radListDataItem1.Text = "Piano";
            radListDataItem1.TextWrap = true;
            radListDataItem2.Text = "Alimentazione";
            radListDataItem2.TextWrap = true;
            this.cmbProfili.Items.Add(radListDataItem1);
            this.cmbProfili.Items.Add(radListDataItem2);
            this.cmbProfili.Location = new System.Drawing.Point(49, 9);
            this.cmbProfili.Name = "cmbProfili";
            this.cmbProfili.ShowImageInEditorArea = true;
            this.cmbProfili.Size = new System.Drawing.Size(202, 16);
            this.cmbProfili.TabIndex = 21;
            this.cmbProfili.ThemeName = "ThemeBF";
            this.cmbProfili.Visible = false;
            this.cmbProfili.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbProfili_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(6, 11);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(38, 16);
            this.radLabel1.TabIndex = 20;
            this.radLabel1.Text = "Profili:";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Location = new System.Drawing.Point(0, 65);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(601, 310);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.5067751F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 127);
            this.splitPanel4.TabIndex = 3;
            this.splitPanel4.TabStop = false;
            // 
            // ParametriScanner
            // 
            this.ClientSize = new System.Drawing.Size(601, 375);
            this.Controls.Add(this.radSplitContainer2);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "ParametriScanner";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "PARAMETRI SCANNER";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.ParametriScanner_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            this.splitPanel5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnSalvaProvilo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel6)).EndInit();
            this.splitPanel6.ResumeLayout(false);
            this.splitPanel6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtProfilo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaScanzione;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaFileCorrente;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaTutti;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.Design.DesignTimeTreeView designTimeTreeView1;
        private Telerik.WinControls.UI.RadMenuItem Impostazioni;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadMenu btnSalvaProvilo;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaProfilo;
        private Telerik.WinControls.UI.RadDropDownList cmbProfili;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenuItem btnNuovoProfilo;
        private Telerik.WinControls.UI.RadTextBox txtProfilo;
        private Telerik.WinControls.UI.RadMenuItem btnAnnulla;
        private Telerik.WinControls.UI.RadMenuItem btnPropagaProfilo;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaProfilo;
    }
}
