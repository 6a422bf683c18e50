namespace TorroTia
{
    partial class Frm_VisualizzaLog
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_VisualizzaLog));
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.AbilitaFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.DisabilitaFiltri = new Telerik.WinControls.UI.RadMenuItem();
            this.pnRighePerTipo = new Telerik.WinControls.UI.RadPanel();
            this.cmbAvvertimenti = new Telerik.WinControls.UI.RadDropDownList();
            this.grpFiltri = new Telerik.WinControls.UI.RadGroupBox();
            this.opErrori = new Telerik.WinControls.UI.RadRadioButton();
            this.opAvvertimenti = new Telerik.WinControls.UI.RadRadioButton();
            this.opInformazioni = new Telerik.WinControls.UI.RadRadioButton();
            this.opTutti = new Telerik.WinControls.UI.RadRadioButton();
            this.cmdDataLog = new Telerik.WinControls.UI.RadDropDownList();
            this.lbLog = new Telerik.WinControls.UI.RadLabel();
            this.grdLog = new Telerik.WinControls.UI.RadGridView();
            this.cmbDitteBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lblDitte = new Telerik.WinControls.UI.RadLabel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.radThemeManager1 = new Telerik.WinControls.RadThemeManager();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnAggiorna = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.pnRighePerTipo)).BeginInit();
            this.pnRighePerTipo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAvvertimenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpFiltri)).BeginInit();
            this.grpFiltri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opErrori)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opAvvertimenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opInformazioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opTutti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdDataLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitteBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "radMenuItem1";
            this.radMenuItem1.AccessibleName = "radMenuItem1";
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "radMenuItem2";
            this.radMenuItem2.AccessibleName = "radMenuItem2";
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // AbilitaFiltri
            // 
            this.AbilitaFiltri.AccessibleDescription = "AbilitaFiltri";
            this.AbilitaFiltri.AccessibleName = "AbilitaFiltri";
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            this.AbilitaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // DisabilitaFiltri
            // 
            this.DisabilitaFiltri.AccessibleDescription = "DisabilitaFiltri";
            this.DisabilitaFiltri.AccessibleName = "DisabilitaFiltri";
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            this.DisabilitaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // pnRighePerTipo
            // 
            this.pnRighePerTipo.BackColor = System.Drawing.Color.White;
            this.pnRighePerTipo.Controls.Add(this.cmbAvvertimenti);
            this.pnRighePerTipo.Controls.Add(this.grpFiltri);
            this.pnRighePerTipo.Controls.Add(this.cmdDataLog);
            this.pnRighePerTipo.Controls.Add(this.lbLog);
            this.pnRighePerTipo.Controls.Add(this.grdLog);
            this.pnRighePerTipo.Controls.Add(this.cmbDitteBusiness);
            this.pnRighePerTipo.Controls.Add(this.lblDitte);
            this.pnRighePerTipo.Controls.Add(this.lblGruppo_CodDitta);
            this.pnRighePerTipo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnRighePerTipo.Location = new System.Drawing.Point(0, 27);
            this.pnRighePerTipo.Name = "pnRighePerTipo";
            this.pnRighePerTipo.Size = new System.Drawing.Size(793, 496);
            this.pnRighePerTipo.TabIndex = 1;
            // 
            // cmbAvvertimenti
            // 
            this.cmbAvvertimenti.DropDownAnimationEnabled = true;
            this.cmbAvvertimenti.Location = new System.Drawing.Point(334, 70);
            this.cmbAvvertimenti.Name = "cmbAvvertimenti";
            this.cmbAvvertimenti.ShowImageInEditorArea = true;
            this.cmbAvvertimenti.Size = new System.Drawing.Size(445, 16);
            this.cmbAvvertimenti.TabIndex = 40;
            this.cmbAvvertimenti.Text = "radDropDownList1";
            this.cmbAvvertimenti.ThemeName = "ThemeBF";
            this.cmbAvvertimenti.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAvvertimenti_SelectedIndexChanged);
            // 
            // grpFiltri
            // 
            this.grpFiltri.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpFiltri.Controls.Add(this.opErrori);
            this.grpFiltri.Controls.Add(this.opAvvertimenti);
            this.grpFiltri.Controls.Add(this.opInformazioni);
            this.grpFiltri.Controls.Add(this.opTutti);
            this.grpFiltri.FooterImageIndex = -1;
            this.grpFiltri.FooterImageKey = "";
            this.grpFiltri.HeaderImageIndex = -1;
            this.grpFiltri.HeaderImageKey = "";
            this.grpFiltri.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grpFiltri.HeaderText = "Filtra righe per tipo";
            this.grpFiltri.Location = new System.Drawing.Point(330, 12);
            this.grpFiltri.Name = "grpFiltri";
            this.grpFiltri.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpFiltri.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpFiltri.Size = new System.Drawing.Size(449, 50);
            this.grpFiltri.TabIndex = 39;
            this.grpFiltri.Text = "Filtra righe per tipo";
            this.grpFiltri.ThemeName = "ThemeBF";
            // 
            // opErrori
            // 
            this.opErrori.Location = new System.Drawing.Point(356, 21);
            this.opErrori.Name = "opErrori";
            this.opErrori.Size = new System.Drawing.Size(62, 18);
            this.opErrori.TabIndex = 3;
            this.opErrori.Text = "Errori";
            this.opErrori.ThemeName = "ThemeBF";
            this.opErrori.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opErrori_MouseClick);
            // 
            // opAvvertimenti
            // 
            this.opAvvertimenti.Location = new System.Drawing.Point(243, 21);
            this.opAvvertimenti.Name = "opAvvertimenti";
            this.opAvvertimenti.Size = new System.Drawing.Size(96, 18);
            this.opAvvertimenti.TabIndex = 2;
            this.opAvvertimenti.Text = "Avvertimenti";
            this.opAvvertimenti.ThemeName = "ThemeBF";
            this.opAvvertimenti.CausesValidationChanged += new System.EventHandler(this.opAvvertimenti_CausesValidationChanged);
            this.opAvvertimenti.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opAvvertimenti_MouseClick);
            // 
            // opInformazioni
            // 
            this.opInformazioni.Location = new System.Drawing.Point(114, 21);
            this.opInformazioni.Name = "opInformazioni";
            this.opInformazioni.Size = new System.Drawing.Size(110, 18);
            this.opInformazioni.TabIndex = 1;
            this.opInformazioni.Text = "Informazioni";
            this.opInformazioni.ThemeName = "ThemeBF";
            this.opInformazioni.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opInformazioni_MouseClick);
            // 
            // opTutti
            // 
            this.opTutti.Location = new System.Drawing.Point(17, 22);
            this.opTutti.Name = "opTutti";
            this.opTutti.Size = new System.Drawing.Size(110, 18);
            this.opTutti.TabIndex = 0;
            this.opTutti.Text = "Tutti";
            this.opTutti.ThemeName = "ThemeBF";
            this.opTutti.MouseClick += new System.Windows.Forms.MouseEventHandler(this.opTutti_MouseClick);
            // 
            // cmdDataLog
            // 
            this.cmdDataLog.DropDownAnimationEnabled = true;
            this.cmdDataLog.Location = new System.Drawing.Point(122, 46);
            this.cmdDataLog.Name = "cmdDataLog";
            this.cmdDataLog.ShowImageInEditorArea = true;
            this.cmdDataLog.Size = new System.Drawing.Size(189, 16);
            this.cmdDataLog.TabIndex = 38;
            this.cmdDataLog.ThemeName = "ThemeBF";
            this.cmdDataLog.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmdDataLog_SelectedIndexChanged);
            // 
            // lbLog
            // 
            this.lbLog.Location = new System.Drawing.Point(13, 43);
            this.lbLog.Name = "lbLog";
            this.lbLog.Size = new System.Drawing.Size(25, 16);
            this.lbLog.TabIndex = 37;
            this.lbLog.Text = "Log";
            // 
            // grdLog
            // 
            this.grdLog.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.grdLog.Location = new System.Drawing.Point(13, 96);
            // 
            // 
            // 
            this.grdLog.MasterTemplate.AllowAddNewRow = false;
            gridViewTextBoxColumn1.FieldName = "Id_Elab";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Id";
            gridViewTextBoxColumn1.Name = "Id_Elab";
            gridViewTextBoxColumn2.FieldName = "NRiga";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "NRiga";
            gridViewTextBoxColumn2.Name = "NRiga";
            gridViewTextBoxColumn3.FieldName = "DataElab";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "Data Elab.";
            gridViewTextBoxColumn3.Name = "DataElab";
            gridViewTextBoxColumn3.Width = 60;
            gridViewTextBoxColumn4.FieldName = "TipoElab";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "Tipo";
            gridViewTextBoxColumn4.Name = "TipoElab";
            gridViewTextBoxColumn4.Width = 40;
            gridViewTextBoxColumn5.FieldName = "Utente";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "Utente";
            gridViewTextBoxColumn5.Name = "Utente";
            gridViewTextBoxColumn6.FieldName = "Esito";
            gridViewTextBoxColumn6.FormatString = "";
            gridViewTextBoxColumn6.HeaderText = "Esito";
            gridViewTextBoxColumn6.Name = "Esito";
            gridViewTextBoxColumn7.FieldName = "Note";
            gridViewTextBoxColumn7.FormatString = "";
            gridViewTextBoxColumn7.HeaderText = "Note";
            gridViewTextBoxColumn7.Name = "Note";
            gridViewTextBoxColumn7.Width = 400;
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
            this.grdLog.MasterTemplate.Columns.Add(gridViewTextBoxColumn7);
            this.grdLog.Name = "grdLog";
            this.grdLog.ReadOnly = true;
            this.grdLog.Size = new System.Drawing.Size(766, 385);
            this.grdLog.TabIndex = 36;
            this.grdLog.Text = "radGridView1";
            this.grdLog.ThemeName = "ThemeBF";
            // 
            // cmbDitteBusiness
            // 
            this.cmbDitteBusiness.DropDownAnimationEnabled = true;
            this.cmbDitteBusiness.Location = new System.Drawing.Point(122, 17);
            this.cmbDitteBusiness.Name = "cmbDitteBusiness";
            this.cmbDitteBusiness.ShowImageInEditorArea = true;
            this.cmbDitteBusiness.Size = new System.Drawing.Size(189, 16);
            this.cmbDitteBusiness.TabIndex = 26;
            this.cmbDitteBusiness.ThemeName = "ThemeBF";
            this.cmbDitteBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDitteBusiness_SelectedIndexChanged);
            // 
            // lblDitte
            // 
            this.lblDitte.Location = new System.Drawing.Point(13, 17);
            this.lblDitte.Name = "lblDitte";
            this.lblDitte.Size = new System.Drawing.Size(100, 16);
            this.lblDitte.TabIndex = 24;
            this.lblDitte.Text = "Ditte Business File";
            this.lblDitte.ThemeName = "ThemeBF";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAggiorna,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(793, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnAggiorna
            // 
            this.btnAggiorna.AccessibleDescription = "Aggiorna";
            this.btnAggiorna.AccessibleName = "Aggiorna";
            this.btnAggiorna.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAggiorna.Image = global::TorroTia.Properties.Resources.RicaricaFiles_rollOver_;
            this.btnAggiorna.Name = "btnAggiorna";
            this.btnAggiorna.Text = "Aggiorna";
            this.btnAggiorna.ToolTipText = "Aggiorna";
            this.btnAggiorna.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiorna.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.ToolTipText = "ESCI";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // Frm_VisualizzaLog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(793, 523);
            this.Controls.Add(this.pnRighePerTipo);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_VisualizzaLog";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "VISUALIZZAZIONE LOG";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnRighePerTipo)).EndInit();
            this.pnRighePerTipo.ResumeLayout(false);
            this.pnRighePerTipo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAvvertimenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpFiltri)).EndInit();
            this.grpFiltri.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.opErrori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opAvvertimenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opInformazioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opTutti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdDataLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDitteBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private Telerik.WinControls.UI.RadMenuItem btnAggiorna;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel pnRighePerTipo;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem AbilitaFiltri;
        private Telerik.WinControls.UI.RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadDropDownList cmbDitteBusiness;
        private Telerik.WinControls.UI.RadLabel lblDitte;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadGridView grdLog;
        private Telerik.WinControls.UI.RadDropDownList cmdDataLog;
        private Telerik.WinControls.UI.RadLabel lbLog;
        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private Telerik.WinControls.UI.RadGroupBox grpFiltri;
        private Telerik.WinControls.UI.RadRadioButton opErrori;
        private Telerik.WinControls.UI.RadRadioButton opAvvertimenti;
        private Telerik.WinControls.UI.RadRadioButton opInformazioni;
        private Telerik.WinControls.UI.RadRadioButton opTutti;
        private Telerik.WinControls.UI.RadDropDownList cmbAvvertimenti;
    }
}
