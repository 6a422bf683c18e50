namespace TelerikWinFormGriglie
{
    partial class FrmPersonalizzazioniParametri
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmPersonalizzazioniParametri));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.ddlParametro = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlUtente = new Telerik.WinControls.UI.RadDropDownList();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlParametro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Controls.Add(this.splitPanel5);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 416);
            this.radSplitContainer1.SplitterWidth = 4;
            this.radSplitContainer1.TabIndex = 24;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(692, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.4264706F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -89);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 27);
            this.radMenu.TabIndex = 20;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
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
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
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
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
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
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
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
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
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
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radLabel2);
            this.splitPanel3.Controls.Add(this.lblNuovaTabellaBase);
            this.splitPanel3.Controls.Add(this.ddlParametro);
            this.splitPanel3.Controls.Add(this.ddlDitta);
            this.splitPanel3.Controls.Add(this.radLabel1);
            this.splitPanel3.Controls.Add(this.ddlUtente);
            this.splitPanel3.Location = new System.Drawing.Point(0, 29);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 100);
            this.splitPanel3.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 100);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1221965F);
            this.splitPanel3.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(12, 59);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(59, 16);
            this.radLabel2.TabIndex = 4;
            this.radLabel2.Text = "Parametro";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.BackColor = System.Drawing.Color.Transparent;
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 15);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(30, 16);
            this.lblNuovaTabellaBase.TabIndex = 0;
            this.lblNuovaTabellaBase.Text = "Ditta";
            this.lblNuovaTabellaBase.ThemeName = "ThemeBF";
            // 
            // ddlParametro
            // 
            this.ddlParametro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlParametro.AutoSize = false;
            this.ddlParametro.DropDownAnimationEnabled = true;
            this.ddlParametro.Location = new System.Drawing.Point(77, 59);
            this.ddlParametro.Name = "ddlParametro";
            this.ddlParametro.ShowImageInEditorArea = true;
            this.ddlParametro.Size = new System.Drawing.Size(403, 16);
            this.ddlParametro.TabIndex = 5;
            this.ddlParametro.ThemeName = "ThemeBF";
            this.ddlParametro.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFiltro_SelectedIndexChanged);
            // 
            // ddlDitta
            // 
            this.ddlDitta.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlDitta.AutoSize = false;
            this.ddlDitta.DropDownAnimationEnabled = true;
            this.ddlDitta.Location = new System.Drawing.Point(77, 15);
            this.ddlDitta.Name = "ddlDitta";
            this.ddlDitta.ShowImageInEditorArea = true;
            this.ddlDitta.Size = new System.Drawing.Size(215, 16);
            this.ddlDitta.TabIndex = 1;
            this.ddlDitta.ThemeName = "ThemeBF";
            this.ddlDitta.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFiltro_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 37);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(40, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Utente";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // ddlUtente
            // 
            this.ddlUtente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlUtente.AutoSize = false;
            this.ddlUtente.DropDownAnimationEnabled = true;
            this.ddlUtente.Location = new System.Drawing.Point(77, 37);
            this.ddlUtente.Name = "ddlUtente";
            this.ddlUtente.ShowImageInEditorArea = true;
            this.ddlUtente.Size = new System.Drawing.Size(215, 16);
            this.ddlUtente.TabIndex = 3;
            this.ddlUtente.ThemeName = "ThemeBF";
            this.ddlUtente.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFiltro_SelectedIndexChanged);
            // 
            // splitPanel5
            // 
            this.splitPanel5.Controls.Add(this.grd);
            this.splitPanel5.Location = new System.Drawing.Point(0, 133);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(692, 283);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.4205882F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 245);
            this.splitPanel5.TabIndex = 3;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            // 
            // grd
            // 
            this.grd.BackColor = System.Drawing.Color.White;
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Cursor = System.Windows.Forms.Cursors.Default;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.grd.ForeColor = System.Drawing.Color.Black;
            this.grd.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewDecimalColumn1.EnableExpressionEditor = false;
            gridViewDecimalColumn1.FieldName = "IdParametriValori";
            gridViewDecimalColumn1.HeaderText = "IdParametriValori";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IdParametriValori";
            gridViewDecimalColumn1.Width = 249;
            gridViewComboBoxColumn1.DisplayMember = "Login";
            gridViewComboBoxColumn1.DisplayMemberSort = true;
            gridViewComboBoxColumn1.EnableExpressionEditor = false;
            gridViewComboBoxColumn1.FieldName = "Utente";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Utente";
            gridViewComboBoxColumn1.Name = "ddlUtente";
            gridViewComboBoxColumn1.ValueMember = "Login";
            gridViewComboBoxColumn1.Width = 94;
            gridViewComboBoxColumn2.DisplayMember = "Descrizione";
            gridViewComboBoxColumn2.EnableExpressionEditor = false;
            gridViewComboBoxColumn2.FieldName = "Ditta";
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Ditta";
            gridViewComboBoxColumn2.Name = "ddlDitta";
            gridViewComboBoxColumn2.ValueMember = "codice";
            gridViewComboBoxColumn2.Width = 94;
            gridViewComboBoxColumn3.DisplayMember = "DescrizioneParametro";
            gridViewComboBoxColumn3.EnableExpressionEditor = false;
            gridViewComboBoxColumn3.FieldName = "IdParametro";
            gridViewComboBoxColumn3.FormatString = "";
            gridViewComboBoxColumn3.HeaderText = "Parametro";
            gridViewComboBoxColumn3.Name = "ddlParametro";
            gridViewComboBoxColumn3.ValueMember = "IdParametro";
            gridViewComboBoxColumn3.Width = 89;
            gridViewTextBoxColumn1.EnableExpressionEditor = false;
            gridViewTextBoxColumn1.FieldName = "ValoreParametro";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Valore parametro";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "ValoreParametro";
            gridViewTextBoxColumn1.Width = 397;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewComboBoxColumn1,
            gridViewComboBoxColumn2,
            gridViewComboBoxColumn3,
            gridViewTextBoxColumn1});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 283);
            this.grd.TabIndex = 6;
            this.grd.ThemeName = "ThemeBF";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Location = new System.Drawing.Point(0, 244);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(1091, 424);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3933991F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 256);
            this.splitPanel4.TabIndex = 3;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // FrmPersonalizzazioniParametri
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 416);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FrmPersonalizzazioniParametri";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "PERSONALIZZAZIONI PARAMETRI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmPersonalizzazioniParametri_FormClosed);
            this.Load += new System.EventHandler(this.FrmPersonalizzazioniParametri_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlParametro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        private Telerik.WinControls.UI.RadDropDownList ddlDitta;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList ddlParametro;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlUtente;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
    }
}
