namespace TorroTia
{
    partial class Frm_Schedula
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        // InitializeComponent written from the controls and handlers the form's code uses (the designer's own is not in the repo).
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Schedula));
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnPrimaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRigaPrec = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRigaSucc = new Telerik.WinControls.UI.RadMenuItem();
            this.btnUltimaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.bindingSource1 = new System.Windows.Forms.BindingSource(this.components);
            this.BindingNavigator1 = new System.Windows.Forms.BindingNavigator(this.components);
            this.bindingNavigatorAddNewItem = new System.Windows.Forms.ToolStripButton();
            this.bindingNavigatorCountItem = new System.Windows.Forms.ToolStripLabel();
            this.bindingNavigatorDeleteItem = new System.Windows.Forms.ToolStripButton();
            this.bindingNavigatorMoveFirstItem = new System.Windows.Forms.ToolStripButton();
            this.bindingNavigatorMovePreviousItem = new System.Windows.Forms.ToolStripButton();
            this.bindingNavigatorSeparator = new System.Windows.Forms.ToolStripSeparator();
            this.bindingNavigatorPositionItem = new System.Windows.Forms.ToolStripTextBox();
            this.bindingNavigatorSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.bindingNavigatorMoveNextItem = new System.Windows.Forms.ToolStripButton();
            this.bindingNavigatorMoveLastItem = new System.Windows.Forms.ToolStripButton();
            this.bindingNavigatorSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtid = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtUtente = new Telerik.WinControls.UI.RadTextBox();
            this.lblDitte = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitteBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lbCodIni = new Telerik.WinControls.UI.RadLabel();
            this.txtcodini = new Telerik.WinControls.UI.RadTextBox();
            this.lbcodFine = new Telerik.WinControls.UI.RadLabel();
            this.txtcodfine = new Telerik.WinControls.UI.RadTextBox();
            this.lbDatini = new Telerik.WinControls.UI.RadLabel();
            this.DatIni = new Telerik.WinControls.UI.RadDateTimePicker();
            this.lbDatFine = new Telerik.WinControls.UI.RadLabel();
            this.DatFine = new Telerik.WinControls.UI.RadDateTimePicker();
            this.lstCodOggettiInterna = new Telerik.WinControls.UI.RadListControl();
            this.btnAdd = new Telerik.WinControls.UI.RadButton();
            this.btnRemove = new Telerik.WinControls.UI.RadButton();
            this.lstCodOggettiInternaadd = new Telerik.WinControls.UI.RadListControl();
            this.ckAssocMultipla = new Telerik.WinControls.UI.RadCheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bindingSource1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BindingNavigator1)).BeginInit();
            this.BindingNavigator1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovo,
            this.btnSalva,
            this.btnRipristina,
            this.btnElimina,
            this.btnPrimaRiga,
            this.btnRigaPrec,
            this.btnRigaSucc,
            this.btnUltimaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(640, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnNuovo
            // 
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "NUOVO";
            this.btnNuovo.ToolTipText = "NUOVA SCHEDULAZIONE";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "SALVA";
            this.btnSalva.ToolTipText = "SALVA";
            this.btnSalva.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Text = "RIPRISTINA";
            this.btnRipristina.ToolTipText = "RIPRISTINA";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "ELIMINA";
            this.btnElimina.ToolTipText = "ELIMINA";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnPrimaRiga
            // 
            this.btnPrimaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnPrimaRiga.Name = "btnPrimaRiga";
            this.btnPrimaRiga.Text = "|<";
            this.btnPrimaRiga.ToolTipText = "PRIMA RIGA";
            this.btnPrimaRiga.Click += new System.EventHandler(this.btnPrimaRiga_Click);
            // 
            // btnRigaPrec
            // 
            this.btnRigaPrec.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRigaPrec.Name = "btnRigaPrec";
            this.btnRigaPrec.Text = "<";
            this.btnRigaPrec.ToolTipText = "RIGA PRECEDENTE";
            this.btnRigaPrec.Click += new System.EventHandler(this.btnRigaPrec_Click);
            // 
            // btnRigaSucc
            // 
            this.btnRigaSucc.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnRigaSucc.Name = "btnRigaSucc";
            this.btnRigaSucc.Text = ">";
            this.btnRigaSucc.ToolTipText = "RIGA SUCCESSIVA";
            this.btnRigaSucc.Click += new System.EventHandler(this.btnRigaSucc_Click);
            // 
            // btnUltimaRiga
            // 
            this.btnUltimaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnUltimaRiga.Name = "btnUltimaRiga";
            this.btnUltimaRiga.Text = ">|";
            this.btnUltimaRiga.ToolTipText = "ULTIMA RIGA";
            this.btnUltimaRiga.Click += new System.EventHandler(this.btnUltimaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.ToolTipText = "ESCI";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // bindingSource1
            // 
            this.bindingSource1.PositionChanged += new System.EventHandler(this.bindingSource1_PositionChanged);
            // 
            // BindingNavigator1
            // 
            this.BindingNavigator1.AddNewItem = this.bindingNavigatorAddNewItem;
            this.BindingNavigator1.CountItem = this.bindingNavigatorCountItem;
            this.BindingNavigator1.DeleteItem = this.bindingNavigatorDeleteItem;
            this.BindingNavigator1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.BindingNavigator1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.bindingNavigatorMoveFirstItem,
            this.bindingNavigatorMovePreviousItem,
            this.bindingNavigatorSeparator,
            this.bindingNavigatorPositionItem,
            this.bindingNavigatorCountItem,
            this.bindingNavigatorSeparator1,
            this.bindingNavigatorMoveNextItem,
            this.bindingNavigatorMoveLastItem,
            this.bindingNavigatorSeparator2,
            this.bindingNavigatorAddNewItem,
            this.bindingNavigatorDeleteItem});
            this.BindingNavigator1.MoveFirstItem = this.bindingNavigatorMoveFirstItem;
            this.BindingNavigator1.MoveLastItem = this.bindingNavigatorMoveLastItem;
            this.BindingNavigator1.MoveNextItem = this.bindingNavigatorMoveNextItem;
            this.BindingNavigator1.MovePreviousItem = this.bindingNavigatorMovePreviousItem;
            this.BindingNavigator1.Name = "BindingNavigator1";
            this.BindingNavigator1.PositionItem = this.bindingNavigatorPositionItem;
            this.BindingNavigator1.Visible = false;
            // 
            // bindingNavigatorAddNewItem
            // 
            this.bindingNavigatorAddNewItem.Name = "bindingNavigatorAddNewItem";
            this.bindingNavigatorAddNewItem.Text = "+";
            // 
            // bindingNavigatorCountItem
            // 
            this.bindingNavigatorCountItem.Name = "bindingNavigatorCountItem";
            this.bindingNavigatorCountItem.Text = "di {0}";
            // 
            // bindingNavigatorDeleteItem
            // 
            this.bindingNavigatorDeleteItem.Name = "bindingNavigatorDeleteItem";
            this.bindingNavigatorDeleteItem.Text = "x";
            // 
            // bindingNavigatorMoveFirstItem
            // 
            this.bindingNavigatorMoveFirstItem.Name = "bindingNavigatorMoveFirstItem";
            this.bindingNavigatorMoveFirstItem.Text = "|<";
            // 
            // bindingNavigatorMovePreviousItem
            // 
            this.bindingNavigatorMovePreviousItem.Name = "bindingNavigatorMovePreviousItem";
            this.bindingNavigatorMovePreviousItem.Text = "<";
            // 
            // bindingNavigatorPositionItem
            // 
            this.bindingNavigatorPositionItem.Name = "bindingNavigatorPositionItem";
            this.bindingNavigatorPositionItem.Size = new System.Drawing.Size(50, 23);
            // 
            // bindingNavigatorMoveNextItem
            // 
            this.bindingNavigatorMoveNextItem.Name = "bindingNavigatorMoveNextItem";
            this.bindingNavigatorMoveNextItem.Text = ">";
            this.bindingNavigatorMoveNextItem.Click += new System.EventHandler(this.bindingNavigatorMoveNextItem_Click);
            // 
            // bindingNavigatorMoveLastItem
            // 
            this.bindingNavigatorMoveLastItem.Name = "bindingNavigatorMoveLastItem";
            this.bindingNavigatorMoveLastItem.Text = ">|";
            // 
            // radPanel
            // 
            this.radPanel.Controls.Add(this.radLabel5);
            this.radPanel.Controls.Add(this.txtid);
            this.radPanel.Controls.Add(this.radLabel2);
            this.radPanel.Controls.Add(this.txtUtente);
            this.radPanel.Controls.Add(this.lblDitte);
            this.radPanel.Controls.Add(this.cmbDitteBusiness);
            this.radPanel.Controls.Add(this.radLabel3);
            this.radPanel.Controls.Add(this.cmbOggettiBusiness);
            this.radPanel.Controls.Add(this.lbCodIni);
            this.radPanel.Controls.Add(this.txtcodini);
            this.radPanel.Controls.Add(this.lbcodFine);
            this.radPanel.Controls.Add(this.txtcodfine);
            this.radPanel.Controls.Add(this.lbDatini);
            this.radPanel.Controls.Add(this.DatIni);
            this.radPanel.Controls.Add(this.lbDatFine);
            this.radPanel.Controls.Add(this.DatFine);
            this.radPanel.Controls.Add(this.lstCodOggettiInterna);
            this.radPanel.Controls.Add(this.btnAdd);
            this.radPanel.Controls.Add(this.btnRemove);
            this.radPanel.Controls.Add(this.lstCodOggettiInternaadd);
            this.radPanel.Controls.Add(this.ckAssocMultipla);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(640, 413);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.BackColor = System.Drawing.Color.Transparent;
            this.radLabel5.Location = new System.Drawing.Point(12, 15);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(100, 18);
            this.radLabel5.Text = "Id";
            // 
            // txtid
            // 
            this.txtid.Enabled = false;
            this.txtid.Location = new System.Drawing.Point(130, 13);
            this.txtid.Name = "txtid";
            this.txtid.Size = new System.Drawing.Size(80, 20);
            this.txtid.TabIndex = 1;
            this.txtid.ThemeName = "ThemeBF";
            this.txtid.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtid_TextChanging);
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(12, 43);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(100, 18);
            this.radLabel2.Text = "Utente";
            // 
            // txtUtente
            // 
            this.txtUtente.Location = new System.Drawing.Point(130, 41);
            this.txtUtente.Name = "txtUtente";
            this.txtUtente.Size = new System.Drawing.Size(200, 20);
            this.txtUtente.TabIndex = 2;
            this.txtUtente.ThemeName = "ThemeBF";
            this.txtUtente.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtUtente_TextChanged);
            // 
            // lblDitte
            // 
            this.lblDitte.BackColor = System.Drawing.Color.Transparent;
            this.lblDitte.Location = new System.Drawing.Point(12, 71);
            this.lblDitte.Name = "lblDitte";
            this.lblDitte.Size = new System.Drawing.Size(100, 18);
            this.lblDitte.Text = "Ditta Business File";
            // 
            // cmbDitteBusiness
            // 
            this.cmbDitteBusiness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDitteBusiness.Location = new System.Drawing.Point(130, 69);
            this.cmbDitteBusiness.Name = "cmbDitteBusiness";
            this.cmbDitteBusiness.Size = new System.Drawing.Size(260, 20);
            this.cmbDitteBusiness.TabIndex = 3;
            this.cmbDitteBusiness.ThemeName = "ThemeBF";
            this.cmbDitteBusiness.SelectedValueChanged += new System.EventHandler(this.cmbDitteBusiness_SelectedValueChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 99);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(100, 18);
            this.radLabel3.Text = "Oggetto Business";
            // 
            // cmbOggettiBusiness
            // 
            this.cmbOggettiBusiness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(130, 97);
            this.cmbOggettiBusiness.Name = "cmbOggettiBusiness";
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(260, 20);
            this.cmbOggettiBusiness.TabIndex = 4;
            this.cmbOggettiBusiness.ThemeName = "ThemeBF";
            // 
            // lbCodIni
            // 
            this.lbCodIni.BackColor = System.Drawing.Color.Transparent;
            this.lbCodIni.Location = new System.Drawing.Point(12, 127);
            this.lbCodIni.Name = "lbCodIni";
            this.lbCodIni.Size = new System.Drawing.Size(100, 18);
            this.lbCodIni.Text = "Codice iniziale";
            // 
            // txtcodini
            // 
            this.txtcodini.Location = new System.Drawing.Point(130, 125);
            this.txtcodini.Name = "txtcodini";
            this.txtcodini.Size = new System.Drawing.Size(160, 20);
            this.txtcodini.TabIndex = 5;
            this.txtcodini.ThemeName = "ThemeBF";
            this.txtcodini.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtcodini_TextChanging);
            // 
            // lbcodFine
            // 
            this.lbcodFine.BackColor = System.Drawing.Color.Transparent;
            this.lbcodFine.Location = new System.Drawing.Point(12, 155);
            this.lbcodFine.Name = "lbcodFine";
            this.lbcodFine.Size = new System.Drawing.Size(100, 18);
            this.lbcodFine.Text = "Codice finale";
            // 
            // txtcodfine
            // 
            this.txtcodfine.Location = new System.Drawing.Point(130, 153);
            this.txtcodfine.Name = "txtcodfine";
            this.txtcodfine.Size = new System.Drawing.Size(160, 20);
            this.txtcodfine.TabIndex = 6;
            this.txtcodfine.ThemeName = "ThemeBF";
            this.txtcodfine.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtcodfine_TextChanging);
            // 
            // lbDatini
            // 
            this.lbDatini.BackColor = System.Drawing.Color.Transparent;
            this.lbDatini.Location = new System.Drawing.Point(12, 127);
            this.lbDatini.Name = "lbDatini";
            this.lbDatini.Size = new System.Drawing.Size(100, 18);
            this.lbDatini.Text = "Data iniziale";
            this.lbDatini.Visible = false;
            // 
            // DatIni
            // 
            this.DatIni.Location = new System.Drawing.Point(130, 125);
            this.DatIni.Name = "DatIni";
            this.DatIni.Size = new System.Drawing.Size(160, 20);
            this.DatIni.TabIndex = 7;
            this.DatIni.ThemeName = "ThemeBF";
            this.DatIni.Visible = false;
            this.DatIni.TextChanged += new System.EventHandler(this.DatIni_TextChanged);
            // 
            // lbDatFine
            // 
            this.lbDatFine.BackColor = System.Drawing.Color.Transparent;
            this.lbDatFine.Location = new System.Drawing.Point(12, 155);
            this.lbDatFine.Name = "lbDatFine";
            this.lbDatFine.Size = new System.Drawing.Size(100, 18);
            this.lbDatFine.Text = "Data finale";
            this.lbDatFine.Visible = false;
            // 
            // DatFine
            // 
            this.DatFine.Location = new System.Drawing.Point(130, 153);
            this.DatFine.Name = "DatFine";
            this.DatFine.Size = new System.Drawing.Size(160, 20);
            this.DatFine.TabIndex = 8;
            this.DatFine.ThemeName = "ThemeBF";
            this.DatFine.Visible = false;
            this.DatFine.TextChanged += new System.EventHandler(this.DatFine_TextChanged);
            // 
            // lstCodOggettiInterna
            // 
            this.lstCodOggettiInterna.Location = new System.Drawing.Point(12, 185);
            this.lstCodOggettiInterna.Name = "lstCodOggettiInterna";
            this.lstCodOggettiInterna.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.lstCodOggettiInterna.Size = new System.Drawing.Size(270, 180);
            this.lstCodOggettiInterna.TabIndex = 9;
            this.lstCodOggettiInterna.ThemeName = "ThemeBF";
            // 
            // btnAdd
            // 
            this.btnAdd.Location = new System.Drawing.Point(294, 240);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new System.Drawing.Size(40, 24);
            this.btnAdd.TabIndex = 10;
            this.btnAdd.Text = ">";
            this.btnAdd.ThemeName = "ThemeBF";
            this.btnAdd.Click += new System.EventHandler(this.bntAdd_Click);
            // 
            // btnRemove
            // 
            this.btnRemove.Location = new System.Drawing.Point(294, 274);
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.Size = new System.Drawing.Size(40, 24);
            this.btnRemove.TabIndex = 11;
            this.btnRemove.Text = "<";
            this.btnRemove.ThemeName = "ThemeBF";
            this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);
            // 
            // lstCodOggettiInternaadd
            // 
            this.lstCodOggettiInternaadd.Location = new System.Drawing.Point(346, 185);
            this.lstCodOggettiInternaadd.Name = "lstCodOggettiInternaadd";
            this.lstCodOggettiInternaadd.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.lstCodOggettiInternaadd.Size = new System.Drawing.Size(270, 180);
            this.lstCodOggettiInternaadd.TabIndex = 12;
            this.lstCodOggettiInternaadd.ThemeName = "ThemeBF";
            // 
            // ckAssocMultipla
            // 
            this.ckAssocMultipla.BackColor = System.Drawing.Color.Transparent;
            this.ckAssocMultipla.Location = new System.Drawing.Point(12, 377);
            this.ckAssocMultipla.Name = "ckAssocMultipla";
            this.ckAssocMultipla.Size = new System.Drawing.Size(200, 18);
            this.ckAssocMultipla.TabIndex = 13;
            this.ckAssocMultipla.Text = "Associazione multipla";
            this.ckAssocMultipla.ThemeName = "ThemeBF";
            this.ckAssocMultipla.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.ckAssocMultipla_ToggleStateChanged);
            this.ckAssocMultipla.Click += new System.EventHandler(this.ckAssocMultipla_Click);
            this.ckAssocMultipla.Validated += new System.EventHandler(this.ckAssocMultipla_Validated);
            // 
            // Frm_Schedula
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(640, 440);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.BindingNavigator1);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_Schedula";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SCHEDULAZIONE COLLEGAMENTO DOCUMENTI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bindingSource1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BindingNavigator1)).EndInit();
            this.BindingNavigator1.ResumeLayout(false);
            this.BindingNavigator1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem AbilitaFiltri;
        private Telerik.WinControls.UI.RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel lbDatFine;
        private Telerik.WinControls.UI.RadLabel lbDatini;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtUtente;
        private Telerik.WinControls.UI.RadTextBox txtid;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadMenuItem btnNuovo;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnPrimaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRigaPrec;
        private Telerik.WinControls.UI.RadMenuItem btnRigaSucc;
        private Telerik.WinControls.UI.RadMenuItem btnUltimaRiga;
        private System.Windows.Forms.BindingNavigator BindingNavigator1;
        private System.Windows.Forms.ToolStripButton bindingNavigatorAddNewItem;
        private System.Windows.Forms.ToolStripLabel bindingNavigatorCountItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorDeleteItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMoveFirstItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMovePreviousItem;
        private System.Windows.Forms.ToolStripSeparator bindingNavigatorSeparator;
        private System.Windows.Forms.ToolStripTextBox bindingNavigatorPositionItem;
        private System.Windows.Forms.ToolStripSeparator bindingNavigatorSeparator1;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMoveNextItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMoveLastItem;
        private System.Windows.Forms.ToolStripSeparator bindingNavigatorSeparator2;
        private System.Windows.Forms.BindingSource bindingSource1;
        private Telerik.WinControls.UI.RadListControl lstCodOggettiInterna;
        private Telerik.WinControls.UI.RadListControl lstCodOggettiInternaadd;
        private Telerik.WinControls.UI.RadButton btnRemove;
        private Telerik.WinControls.UI.RadButton btnAdd;
        private Telerik.WinControls.UI.RadDropDownList cmbDitteBusiness;
        private Telerik.WinControls.UI.RadLabel lblDitte;
        private Telerik.WinControls.UI.RadDropDownList cmbOggettiBusiness;
        private Telerik.WinControls.UI.RadLabel lbcodFine;
        private Telerik.WinControls.UI.RadLabel lbCodIni;
        private Telerik.WinControls.UI.RadTextBox radTextBox1;
        private Telerik.WinControls.UI.RadTextBox txtcodfine;
        private Telerik.WinControls.UI.RadCheckBox ckAssocMultipla;
        private Telerik.WinControls.UI.RadTextBox txtcodini;
        private Telerik.WinControls.UI.RadDateTimePicker DatFine;
        private Telerik.WinControls.UI.RadDateTimePicker DatIni;
    }
}
