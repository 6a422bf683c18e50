namespace TelerikWinFormGriglie
{
    partial class frm_DataEntryDettaglio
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DataEntryDettaglio));
            this.ddlNumCampoDocData = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocNum = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocTipo = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocCliente = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocClienteRagioneSociale = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocSerie = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocNum)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocCliente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocClienteRagioneSociale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocSerie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // ddlNumCampoDocData
            // 
            this.ddlNumCampoDocData.DropDownAnimationEnabled = true;
            this.ddlNumCampoDocData.Location = new System.Drawing.Point(211, 42);
            this.ddlNumCampoDocData.Name = "ddlNumCampoDocData";
            this.ddlNumCampoDocData.ShowImageInEditorArea = true;
            this.ddlNumCampoDocData.Size = new System.Drawing.Size(316, 16);
            this.ddlNumCampoDocData.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocData.TabIndex = 27;
            this.ddlNumCampoDocData.ThemeName = "ThemeBF";
            // 
            // radLabel6
            // 
            this.radLabel6.BackColor = System.Drawing.Color.Transparent;
            this.radLabel6.Location = new System.Drawing.Point(12, 42);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(93, 16);
            this.radLabel6.TabIndex = 26;
            this.radLabel6.Text = "Campo Doc Data";
            this.radLabel6.ThemeName = "ThemeBF";
            // 
            // ddlNumCampoDocNum
            // 
            this.ddlNumCampoDocNum.DropDownAnimationEnabled = true;
            this.ddlNumCampoDocNum.Location = new System.Drawing.Point(211, 64);
            this.ddlNumCampoDocNum.Name = "ddlNumCampoDocNum";
            this.ddlNumCampoDocNum.ShowImageInEditorArea = true;
            this.ddlNumCampoDocNum.Size = new System.Drawing.Size(316, 16);
            this.ddlNumCampoDocNum.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocNum.TabIndex = 29;
            this.ddlNumCampoDocNum.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 64);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(93, 16);
            this.radLabel1.TabIndex = 28;
            this.radLabel1.Text = "Campo Doc Num";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // ddlNumCampoDocTipo
            // 
            this.ddlNumCampoDocTipo.DropDownAnimationEnabled = true;
            this.ddlNumCampoDocTipo.Location = new System.Drawing.Point(211, 86);
            this.ddlNumCampoDocTipo.Name = "ddlNumCampoDocTipo";
            this.ddlNumCampoDocTipo.ShowImageInEditorArea = true;
            this.ddlNumCampoDocTipo.Size = new System.Drawing.Size(316, 16);
            this.ddlNumCampoDocTipo.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocTipo.TabIndex = 31;
            this.ddlNumCampoDocTipo.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(12, 86);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(91, 16);
            this.radLabel2.TabIndex = 30;
            this.radLabel2.Text = "Campo Doc Tipo";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // ddlNumCampoDocCliente
            // 
            this.ddlNumCampoDocCliente.DropDownAnimationEnabled = true;
            this.ddlNumCampoDocCliente.Location = new System.Drawing.Point(211, 108);
            this.ddlNumCampoDocCliente.Name = "ddlNumCampoDocCliente";
            this.ddlNumCampoDocCliente.ShowImageInEditorArea = true;
            this.ddlNumCampoDocCliente.Size = new System.Drawing.Size(316, 16);
            this.ddlNumCampoDocCliente.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocCliente.TabIndex = 33;
            this.ddlNumCampoDocCliente.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 108);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(104, 16);
            this.radLabel3.TabIndex = 32;
            this.radLabel3.Text = "Campo Doc Cliente";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // ddlNumCampoDocClienteRagioneSociale
            // 
            this.ddlNumCampoDocClienteRagioneSociale.DropDownAnimationEnabled = true;
            this.ddlNumCampoDocClienteRagioneSociale.Location = new System.Drawing.Point(211, 130);
            this.ddlNumCampoDocClienteRagioneSociale.Name = "ddlNumCampoDocClienteRagioneSociale";
            this.ddlNumCampoDocClienteRagioneSociale.ShowImageInEditorArea = true;
            this.ddlNumCampoDocClienteRagioneSociale.Size = new System.Drawing.Size(316, 16);
            this.ddlNumCampoDocClienteRagioneSociale.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocClienteRagioneSociale.TabIndex = 35;
            this.ddlNumCampoDocClienteRagioneSociale.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.BackColor = System.Drawing.Color.Transparent;
            this.radLabel4.Location = new System.Drawing.Point(12, 130);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(190, 16);
            this.radLabel4.TabIndex = 34;
            this.radLabel4.Text = "Campo Doc Cliente Ragione Sociale";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // ddlNumCampoDocSerie
            // 
            this.ddlNumCampoDocSerie.DropDownAnimationEnabled = true;
            this.ddlNumCampoDocSerie.Location = new System.Drawing.Point(211, 152);
            this.ddlNumCampoDocSerie.Name = "ddlNumCampoDocSerie";
            this.ddlNumCampoDocSerie.ShowImageInEditorArea = true;
            this.ddlNumCampoDocSerie.Size = new System.Drawing.Size(316, 16);
            this.ddlNumCampoDocSerie.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocSerie.TabIndex = 37;
            this.ddlNumCampoDocSerie.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.BackColor = System.Drawing.Color.Transparent;
            this.radLabel5.Location = new System.Drawing.Point(12, 152);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(95, 16);
            this.radLabel5.TabIndex = 36;
            this.radLabel5.Text = "Campo Doc Serie";
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(549, 27);
            this.radMenuMetadato.TabIndex = 38;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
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
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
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
            // frm_DataEntryDettaglio
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(549, 202);
            this.Controls.Add(this.radMenuMetadato);
            this.Controls.Add(this.ddlNumCampoDocSerie);
            this.Controls.Add(this.radLabel5);
            this.Controls.Add(this.ddlNumCampoDocClienteRagioneSociale);
            this.Controls.Add(this.radLabel4);
            this.Controls.Add(this.ddlNumCampoDocCliente);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.ddlNumCampoDocTipo);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.ddlNumCampoDocNum);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.ddlNumCampoDocData);
            this.Controls.Add(this.radLabel6);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frm_DataEntryDettaglio";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "MAPPATURA TIPO DOCUMENTO - DETTAGLIO";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_DataEntryDettaglio_Load);
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocNum)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocCliente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocClienteRagioneSociale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocSerie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocData;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocNum;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocTipo;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocCliente;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocClienteRagioneSociale;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocSerie;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
    }
}
