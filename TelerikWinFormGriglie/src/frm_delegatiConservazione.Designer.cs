namespace TelerikWinFormGriglie
{
    partial class frm_delegatiConservazione
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn14 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn69 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn70 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn71 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn72 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn4 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn73 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn74 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn75 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn76 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn77 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn78 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn79 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn80 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn81 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.Data.SortDescriptor sortDescriptor1 = new Telerik.WinControls.Data.SortDescriptor();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_delegatiConservazione));
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystrokeOrF2;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 27);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            gridViewDecimalColumn14.DataType = typeof(int?);
            gridViewDecimalColumn14.FieldName = "Id";
            gridViewDecimalColumn14.FormatString = "";
            gridViewDecimalColumn14.HeaderText = "Id";
            gridViewDecimalColumn14.IsAutoGenerated = true;
            gridViewDecimalColumn14.IsVisible = false;
            gridViewDecimalColumn14.Name = "Id";
            gridViewDecimalColumn14.Width = 34;
            gridViewTextBoxColumn69.FieldName = "DescrSintetica";
            gridViewTextBoxColumn69.HeaderText = "Descrizione Sintetica";
            gridViewTextBoxColumn69.IsAutoGenerated = true;
            gridViewTextBoxColumn69.Name = "DescrSintetica";
            gridViewTextBoxColumn69.Width = 114;
            gridViewTextBoxColumn70.FieldName = "CodFiscale";
            gridViewTextBoxColumn70.HeaderText = "Codice Fiscale";
            gridViewTextBoxColumn70.IsAutoGenerated = true;
            gridViewTextBoxColumn70.Name = "CodFiscale";
            gridViewTextBoxColumn70.Width = 83;
            gridViewComboBoxColumn3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;
            gridViewComboBoxColumn3.DisplayMember = null;
            gridViewComboBoxColumn3.FormatString = "";
            gridViewComboBoxColumn3.HeaderText = "Tipo Soggetto";
            gridViewComboBoxColumn3.Name = "TipoSoggetto";
            gridViewComboBoxColumn3.SortOrder = Telerik.WinControls.UI.RadSortOrder.None;
            gridViewComboBoxColumn3.ValueMember = null;
            gridViewComboBoxColumn3.Width = 79;
            gridViewTextBoxColumn71.FieldName = "Cognome";
            gridViewTextBoxColumn71.HeaderText = "Cognome (persona fisica)";
            gridViewTextBoxColumn71.IsAutoGenerated = true;
            gridViewTextBoxColumn71.Name = "Cognome";
            gridViewTextBoxColumn71.Width = 138;
            gridViewTextBoxColumn72.FieldName = "Nome";
            gridViewTextBoxColumn72.HeaderText = "Nome (persona fisica)";
            gridViewTextBoxColumn72.IsAutoGenerated = true;
            gridViewTextBoxColumn72.Name = "Nome";
            gridViewTextBoxColumn72.Width = 119;
            gridViewComboBoxColumn4.DisplayMember = null;
            gridViewComboBoxColumn4.FieldName = "Sesso";
            gridViewComboBoxColumn4.FormatString = "";
            gridViewComboBoxColumn4.HeaderText = "Sesso";
            gridViewComboBoxColumn4.Name = "Sesso";
            gridViewComboBoxColumn4.ValueMember = "Sesso";
            gridViewComboBoxColumn4.Width = 40;
            gridViewTextBoxColumn73.FieldName = "ComuneStatoNascita";
            gridViewTextBoxColumn73.HeaderText = "Comune/Stato Nascita (persona fisica)";
            gridViewTextBoxColumn73.IsAutoGenerated = true;
            gridViewTextBoxColumn73.Name = "ComuneStatoNascita";
            gridViewTextBoxColumn73.Width = 202;
            gridViewTextBoxColumn74.FieldName = "Provincia";
            gridViewTextBoxColumn74.HeaderText = "Provincia (persona fisica)";
            gridViewTextBoxColumn74.IsAutoGenerated = true;
            gridViewTextBoxColumn74.Name = "Provincia";
            gridViewTextBoxColumn74.Width = 135;
            gridViewDateTimeColumn3.DataType = typeof(System.DateTime?);
            gridViewDateTimeColumn3.FieldName = "DataNascita";
            gridViewDateTimeColumn3.HeaderText = "Data Nascita (persona fisica)";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.Name = "DataNascita";
            gridViewDateTimeColumn3.Width = 153;
            gridViewTextBoxColumn75.FieldName = "DataNascita_Str";
            gridViewTextBoxColumn75.FormatString = "";
            gridViewTextBoxColumn75.HeaderText = "DataNascita_Str";
            gridViewTextBoxColumn75.IsAutoGenerated = true;
            gridViewTextBoxColumn75.IsVisible = false;
            gridViewTextBoxColumn75.Name = "DataNascita_Str";
            gridViewTextBoxColumn75.Width = 34;
            gridViewTextBoxColumn76.FieldName = "Denominazione";
            gridViewTextBoxColumn76.FormatString = "";
            gridViewTextBoxColumn76.HeaderText = "Denominazione (persona giuridica)";
            gridViewTextBoxColumn76.IsAutoGenerated = true;
            gridViewTextBoxColumn76.Name = "Denominazione";
            gridViewTextBoxColumn76.Width = 184;
            gridViewTextBoxColumn77.FieldName = "DomFisc_ComuneStato";
            gridViewTextBoxColumn77.FormatString = "";
            gridViewTextBoxColumn77.HeaderText = "Comune/Stato (domicilio fiscale)";
            gridViewTextBoxColumn77.IsAutoGenerated = true;
            gridViewTextBoxColumn77.Name = "DomFisc_ComuneStato";
            gridViewTextBoxColumn77.Width = 171;
            gridViewTextBoxColumn78.FieldName = "DomFisc_Provincia";
            gridViewTextBoxColumn78.FormatString = "";
            gridViewTextBoxColumn78.HeaderText = "Provincia (domicilio fiscale)";
            gridViewTextBoxColumn78.IsAutoGenerated = true;
            gridViewTextBoxColumn78.Name = "DomFisc_Provincia";
            gridViewTextBoxColumn78.Width = 145;
            gridViewTextBoxColumn79.FieldName = "DomFisc_FrazVia";
            gridViewTextBoxColumn79.FormatString = "";
            gridViewTextBoxColumn79.HeaderText = "Frazione /Via (domicilio fiscale)";
            gridViewTextBoxColumn79.IsAutoGenerated = true;
            gridViewTextBoxColumn79.Name = "DomFisc_FrazVia";
            gridViewTextBoxColumn79.Width = 165;
            gridViewTextBoxColumn80.FieldName = "DomFisc_NumCivico";
            gridViewTextBoxColumn80.FormatString = "";
            gridViewTextBoxColumn80.HeaderText = "Num.Civico (domicilio fiscale)";
            gridViewTextBoxColumn80.IsAutoGenerated = true;
            gridViewTextBoxColumn80.Name = "DomFisc_NumCivico";
            gridViewTextBoxColumn80.Width = 156;
            gridViewTextBoxColumn81.FieldName = "DomFisc_Cap";
            gridViewTextBoxColumn81.FormatString = "";
            gridViewTextBoxColumn81.HeaderText = "Cap (domicilio fiscale)";
            gridViewTextBoxColumn81.IsAutoGenerated = true;
            gridViewTextBoxColumn81.Name = "DomFisc_Cap";
            gridViewTextBoxColumn81.Width = 119;
            gridViewCheckBoxColumn1.FieldName = "IsNew";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "IsNew";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.IsVisible = false;
            gridViewCheckBoxColumn1.Name = "IsNew";
            gridViewCheckBoxColumn1.Width = 42;
            this.grd.MasterTemplate.Columns.Add(gridViewDecimalColumn14);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn69);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn70);
            this.grd.MasterTemplate.Columns.Add(gridViewComboBoxColumn3);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn71);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn72);
            this.grd.MasterTemplate.Columns.Add(gridViewComboBoxColumn4);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn73);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn74);
            this.grd.MasterTemplate.Columns.Add(gridViewDateTimeColumn3);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn75);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn76);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn77);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn78);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn79);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn80);
            this.grd.MasterTemplate.Columns.Add(gridViewTextBoxColumn81);
            this.grd.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            sortDescriptor1.PropertyName = "TipoSoggetto";
            this.grd.MasterTemplate.SortDescriptors.AddRange(new Telerik.WinControls.Data.SortDescriptor[] {
            sortDescriptor1});
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(989, 426);
            this.grd.TabIndex = 4;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grd_DefaultValuesNeeded);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(989, 27);
            this.radMenu.TabIndex = 3;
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
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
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
            this.btnNuovaRiga.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRiga.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRiga.Class = "";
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
            this.btnSalvaRiga.Class = "";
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
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
            this.btnElimina.AccessibleName = "CANCELLA RIGHE";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnEliminaRiga_Click);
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
            // frm_delegatiConservazione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(989, 453);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_delegatiConservazione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "DELEGATI CONSERVAZIONE";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_delegatiConservazione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion



    }
}
