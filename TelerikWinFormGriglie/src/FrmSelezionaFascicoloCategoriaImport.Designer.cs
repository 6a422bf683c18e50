namespace TelerikWinFormGriglie
{
    partial class FrmSelezionaFascicoloCategoriaImport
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmSelezionaFascicoloCategoriaImport));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.lblGruppoDestinazione = new Telerik.WinControls.UI.RadLabel();
            this.ddlFascicoliImportabili = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.categoriaBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.grdCategorie = new Telerik.WinControls.UI.RadGridView();
            this.chDuplicaFile = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.btnSelezionaFascicolo = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicoliImportabili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.categoriaBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chDuplicaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFascicolo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblGruppoDestinazione
            // 
            this.lblGruppoDestinazione.Location = new System.Drawing.Point(12, 42);
            this.lblGruppoDestinazione.Name = "lblGruppoDestinazione";
            this.lblGruppoDestinazione.Size = new System.Drawing.Size(54, 16);
            this.lblGruppoDestinazione.TabIndex = 19;
            this.lblGruppoDestinazione.Text = "Fascicolo";
            // 
            // ddlFascicoliImportabili
            // 
            this.ddlFascicoliImportabili.DropDownAnimationEnabled = true;
            this.ddlFascicoliImportabili.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFascicoliImportabili.Location = new System.Drawing.Point(82, 42);
            this.ddlFascicoliImportabili.Name = "ddlFascicoliImportabili";
            this.ddlFascicoliImportabili.ShowImageInEditorArea = true;
            this.ddlFascicoliImportabili.Size = new System.Drawing.Size(376, 16);
            this.ddlFascicoliImportabili.TabIndex = 18;
            this.ddlFascicoliImportabili.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFascicoliImportabili_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 64);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(55, 16);
            this.radLabel1.TabIndex = 21;
            this.radLabel1.Text = "Categoria";
            // 
            // categoriaBindingSource
            // 
            this.categoriaBindingSource.DataSource = typeof(Utility.Categoria);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(506, 27);
            this.radMenu.TabIndex = 24;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // grdCategorie
            // 
            this.grdCategorie.Location = new System.Drawing.Point(85, 70);
            // 
            // 
            // 
            this.grdCategorie.MasterTemplate.AllowAddNewRow = false;
            this.grdCategorie.MasterTemplate.AllowCellContextMenu = false;
            this.grdCategorie.MasterTemplate.AllowDeleteRow = false;
            this.grdCategorie.MasterTemplate.AllowEditRow = false;
            this.grdCategorie.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "DescrizioneCategoria";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Descrizione Categoria";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "DescrizioneCategoria";
            gridViewTextBoxColumn1.Width = 380;
            this.grdCategorie.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1});
            this.grdCategorie.MasterTemplate.DataSource = this.categoriaBindingSource;
            this.grdCategorie.MasterTemplate.MultiSelect = true;
            this.grdCategorie.Name = "grdCategorie";
            this.grdCategorie.Size = new System.Drawing.Size(401, 176);
            this.grdCategorie.TabIndex = 25;
            // 
            // chDuplicaFile
            // 
            this.chDuplicaFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.chDuplicaFile.Location = new System.Drawing.Point(85, 293);
            this.chDuplicaFile.Name = "chDuplicaFile";
            this.chDuplicaFile.Size = new System.Drawing.Size(117, 16);
            this.chDuplicaFile.TabIndex = 26;
            this.chDuplicaFile.Text = "Duplica documento";
            // 
            // radLabel2
            // 
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.radLabel2.Location = new System.Drawing.Point(85, 262);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(348, 16);
            this.radLabel2.TabIndex = 27;
            this.radLabel2.Text = "ATTENZIONE: Per selezionare più categorie utilizzare il tasto Ctrl";
            // 
            // btnSelezionaFascicolo
            // 
            this.btnSelezionaFascicolo.Image = global::TelerikWinFormGriglie.Properties.Resources.FiltroDocumenti_rollOver_;
            this.btnSelezionaFascicolo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSelezionaFascicolo.Location = new System.Drawing.Point(464, 36);
            this.btnSelezionaFascicolo.Name = "btnSelezionaFascicolo";
            this.btnSelezionaFascicolo.Size = new System.Drawing.Size(22, 22);
            this.btnSelezionaFascicolo.TabIndex = 29;
            this.btnSelezionaFascicolo.ThemeName = "ThemeBF";
            this.btnSelezionaFascicolo.Click += new System.EventHandler(this.btnSelezionaFascicolo_Click);
            // 
            // FrmSelezionaFascicoloCategoriaImport
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(506, 329);
            this.Controls.Add(this.btnSelezionaFascicolo);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.chDuplicaFile);
            this.Controls.Add(this.grdCategorie);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.lblGruppoDestinazione);
            this.Controls.Add(this.ddlFascicoliImportabili);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "FrmSelezionaFascicoloCategoriaImport";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "SELEZIONA FASCICOLO-CATEGORIA";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.FrmSelezionaFascicoloCategoriaImport_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicoliImportabili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.categoriaBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chDuplicaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSelezionaFascicolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.RadLabel lblGruppoDestinazione;
        private Telerik.WinControls.UI.RadDropDownList ddlFascicoliImportabili;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private System.Windows.Forms.BindingSource categoriaBindingSource;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadGridView grdCategorie;
        private Telerik.WinControls.UI.RadCheckBox chDuplicaFile;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadButton btnSelezionaFascicolo;
    }
}
