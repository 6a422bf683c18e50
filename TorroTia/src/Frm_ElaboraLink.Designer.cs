// The designer part of Frm_ElaboraLink, written from the controls and handlers its code uses (its InitializeComponent is not in the repo).
namespace TorroTia
{
    partial class Frm_ElaboraLink
    {
        #region Codice generato da Progettazione Windows Form

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ElaboraLink));
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblDitte = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitteBusinessFile = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lstCodOggettiInterna = new Telerik.WinControls.UI.RadListView();
            this.lbDatIni = new Telerik.WinControls.UI.RadLabel();
            this.DatIni = new Telerik.WinControls.UI.RadDateTimePicker();
            this.lbDatFine = new Telerik.WinControls.UI.RadLabel();
            this.DatFine = new Telerik.WinControls.UI.RadDateTimePicker();
            this.lbCodIni = new Telerik.WinControls.UI.RadLabel();
            this.txtcodini = new Telerik.WinControls.UI.RadTextBox();
            this.lbcodFine = new Telerik.WinControls.UI.RadLabel();
            this.txtcodfine = new Telerik.WinControls.UI.RadTextBox();
            this.ckAssocMultipla = new Telerik.WinControls.UI.RadCheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(560, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "ELABORA";
            this.btnElabora.AccessibleName = "ELABORA";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Text = "ELABORA";
            this.btnElabora.ToolTipText = "ELABORA";
            this.btnElabora.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.ToolTipText = "ESCI";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radPanel
            // 
            this.radPanel.Controls.Add(this.lblDitte);
            this.radPanel.Controls.Add(this.cmbDitteBusinessFile);
            this.radPanel.Controls.Add(this.radLabel3);
            this.radPanel.Controls.Add(this.cmbOggettiBusiness);
            this.radPanel.Controls.Add(this.lstCodOggettiInterna);
            this.radPanel.Controls.Add(this.lbDatIni);
            this.radPanel.Controls.Add(this.DatIni);
            this.radPanel.Controls.Add(this.lbDatFine);
            this.radPanel.Controls.Add(this.DatFine);
            this.radPanel.Controls.Add(this.lbCodIni);
            this.radPanel.Controls.Add(this.txtcodini);
            this.radPanel.Controls.Add(this.lbcodFine);
            this.radPanel.Controls.Add(this.txtcodfine);
            this.radPanel.Controls.Add(this.ckAssocMultipla);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(560, 383);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // lblDitte
            // 
            this.lblDitte.BackColor = System.Drawing.Color.Transparent;
            this.lblDitte.Location = new System.Drawing.Point(12, 15);
            this.lblDitte.Name = "lblDitte";
            this.lblDitte.Size = new System.Drawing.Size(110, 18);
            this.lblDitte.Text = "Ditta Business File";
            // 
            // cmbDitteBusinessFile
            // 
            this.cmbDitteBusinessFile.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDitteBusinessFile.Location = new System.Drawing.Point(140, 13);
            this.cmbDitteBusinessFile.Name = "cmbDitteBusinessFile";
            this.cmbDitteBusinessFile.Size = new System.Drawing.Size(260, 20);
            this.cmbDitteBusinessFile.TabIndex = 1;
            this.cmbDitteBusinessFile.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 43);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(110, 18);
            this.radLabel3.Text = "Oggetto Business";
            // 
            // cmbOggettiBusiness
            // 
            this.cmbOggettiBusiness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(140, 41);
            this.cmbOggettiBusiness.Name = "cmbOggettiBusiness";
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(260, 20);
            this.cmbOggettiBusiness.TabIndex = 2;
            this.cmbOggettiBusiness.ThemeName = "ThemeBF";
            this.cmbOggettiBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged);
            // 
            // lstCodOggettiInterna
            // 
            this.lstCodOggettiInterna.Location = new System.Drawing.Point(140, 70);
            this.lstCodOggettiInterna.MultiSelect = true;
            this.lstCodOggettiInterna.Name = "lstCodOggettiInterna";
            this.lstCodOggettiInterna.Size = new System.Drawing.Size(400, 180);
            this.lstCodOggettiInterna.TabIndex = 3;
            this.lstCodOggettiInterna.ThemeName = "ThemeBF";
            // 
            // lbDatIni
            // 
            this.lbDatIni.BackColor = System.Drawing.Color.Transparent;
            this.lbDatIni.Location = new System.Drawing.Point(12, 262);
            this.lbDatIni.Name = "lbDatIni";
            this.lbDatIni.Size = new System.Drawing.Size(110, 18);
            this.lbDatIni.Text = "Data iniziale";
            // 
            // DatIni
            // 
            this.DatIni.Location = new System.Drawing.Point(140, 260);
            this.DatIni.Name = "DatIni";
            this.DatIni.Size = new System.Drawing.Size(160, 20);
            this.DatIni.TabIndex = 4;
            this.DatIni.ThemeName = "ThemeBF";
            this.DatIni.ValueChanged += new System.EventHandler(this.DatIni_ValueChanged);
            // 
            // lbDatFine
            // 
            this.lbDatFine.BackColor = System.Drawing.Color.Transparent;
            this.lbDatFine.Location = new System.Drawing.Point(12, 290);
            this.lbDatFine.Name = "lbDatFine";
            this.lbDatFine.Size = new System.Drawing.Size(110, 18);
            this.lbDatFine.Text = "Data finale";
            // 
            // DatFine
            // 
            this.DatFine.Location = new System.Drawing.Point(140, 288);
            this.DatFine.Name = "DatFine";
            this.DatFine.Size = new System.Drawing.Size(160, 20);
            this.DatFine.TabIndex = 5;
            this.DatFine.ThemeName = "ThemeBF";
            // 
            // lbCodIni
            // 
            this.lbCodIni.BackColor = System.Drawing.Color.Transparent;
            this.lbCodIni.Location = new System.Drawing.Point(12, 262);
            this.lbCodIni.Name = "lbCodIni";
            this.lbCodIni.Size = new System.Drawing.Size(110, 18);
            this.lbCodIni.Text = "Codice iniziale";
            this.lbCodIni.Visible = false;
            // 
            // txtcodini
            // 
            this.txtcodini.Location = new System.Drawing.Point(140, 260);
            this.txtcodini.Name = "txtcodini";
            this.txtcodini.Size = new System.Drawing.Size(160, 20);
            this.txtcodini.TabIndex = 6;
            this.txtcodini.ThemeName = "ThemeBF";
            this.txtcodini.Visible = false;
            // 
            // lbcodFine
            // 
            this.lbcodFine.BackColor = System.Drawing.Color.Transparent;
            this.lbcodFine.Location = new System.Drawing.Point(12, 290);
            this.lbcodFine.Name = "lbcodFine";
            this.lbcodFine.Size = new System.Drawing.Size(110, 18);
            this.lbcodFine.Text = "Codice finale";
            this.lbcodFine.Visible = false;
            // 
            // txtcodfine
            // 
            this.txtcodfine.Location = new System.Drawing.Point(140, 288);
            this.txtcodfine.Name = "txtcodfine";
            this.txtcodfine.Size = new System.Drawing.Size(160, 20);
            this.txtcodfine.TabIndex = 7;
            this.txtcodfine.ThemeName = "ThemeBF";
            this.txtcodfine.Visible = false;
            // 
            // ckAssocMultipla
            // 
            this.ckAssocMultipla.BackColor = System.Drawing.Color.Transparent;
            this.ckAssocMultipla.Location = new System.Drawing.Point(140, 320);
            this.ckAssocMultipla.Name = "ckAssocMultipla";
            this.ckAssocMultipla.Size = new System.Drawing.Size(200, 18);
            this.ckAssocMultipla.TabIndex = 8;
            this.ckAssocMultipla.Text = "Associazione multipla";
            this.ckAssocMultipla.ThemeName = "ThemeBF";
            // 
            // Frm_ElaboraLink
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(560, 410);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_ElaboraLink";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "ELABORAZIONE COLLEGAMENTO DOCUMENTI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
