namespace TelerikWinFormGriglie
{
    partial class Frm_ParametriBarcode
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriBarcode));
            this.radThemeManager1 = new Telerik.WinControls.RadThemeManager();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.pnlParametri = new Telerik.WinControls.UI.RadPanel();
            this.txtNumeroMassimoPagine = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.txtPercentualeTolleranzaMinima = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.grp = new Telerik.WinControls.UI.RadGroupBox();
            this.chkGestisciSerieTreCaratteri = new Telerik.WinControls.UI.RadCheckBox();
            this.chkGestisciBarcodeGenerici = new Telerik.WinControls.UI.RadCheckBox();
            this.chkGestisciBarcodeSpecifici = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroCategoria = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).BeginInit();
            this.pnlParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroMassimoPagine)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentualeTolleranzaMinima)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grp)).BeginInit();
            this.grp.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciSerieTreCaratteri)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeGenerici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeSpecifici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(712, 27);
            this.radMenu.TabIndex = 23;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA ";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "RIPRISTINA";
            this.btnRipristina.AccessibleName = "RIPRISTINA";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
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
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // pnlParametri
            // 
            this.pnlParametri.Controls.Add(this.txtNumeroMassimoPagine);
            this.pnlParametri.Controls.Add(this.radLabel2);
            this.pnlParametri.Controls.Add(this.cmbCategoria);
            this.pnlParametri.Controls.Add(this.txtPercentualeTolleranzaMinima);
            this.pnlParametri.Controls.Add(this.radLabel10);
            this.pnlParametri.Controls.Add(this.grp);
            this.pnlParametri.Controls.Add(this.radLabel11);
            this.pnlParametri.Controls.Add(this.txtNumeroCategoria);
            this.pnlParametri.Controls.Add(this.radLabel1);
            this.pnlParametri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlParametri.Location = new System.Drawing.Point(0, 0);
            this.pnlParametri.Name = "pnlParametri";
            this.pnlParametri.Size = new System.Drawing.Size(712, 226);
            this.pnlParametri.TabIndex = 22;
            this.pnlParametri.ThemeName = "ThemeBF";
            // 
            // txtNumeroMassimoPagine
            // 
            this.txtNumeroMassimoPagine.AutoSize = true;
            this.txtNumeroMassimoPagine.Location = new System.Drawing.Point(327, 86);
            this.txtNumeroMassimoPagine.MaxLength = 8;
            this.txtNumeroMassimoPagine.Name = "txtNumeroMassimoPagine";
            this.txtNumeroMassimoPagine.Size = new System.Drawing.Size(47, 18);
            this.txtNumeroMassimoPagine.TabIndex = 34;
            this.txtNumeroMassimoPagine.TabStop = false;
            this.txtNumeroMassimoPagine.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtNumeroMassimoPagine.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(14, 86);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(315, 16);
            this.radLabel2.TabIndex = 33;
            this.radLabel2.Text = "Numero massimo pagine di un singolo file (0=non controllare)";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // cmbCategoria
            // 
            this.cmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbCategoria.DropDownAnimationEnabled = true;
            this.cmbCategoria.Location = new System.Drawing.Point(380, 60);
            this.cmbCategoria.Name = "cmbCategoria";
            this.cmbCategoria.ShowImageInEditorArea = true;
            this.cmbCategoria.Size = new System.Drawing.Size(323, 16);
            this.cmbCategoria.TabIndex = 32;
            this.cmbCategoria.ThemeName = "ThemeBF";
            this.cmbCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCategoria_SelectedIndexChanged);
            this.cmbCategoria.Validated += new System.EventHandler(this.cmbCategoria_Validated);
            // 
            // txtPercentualeTolleranzaMinima
            // 
            this.txtPercentualeTolleranzaMinima.AutoSize = true;
            this.txtPercentualeTolleranzaMinima.Location = new System.Drawing.Point(327, 33);
            this.txtPercentualeTolleranzaMinima.MaxLength = 8;
            this.txtPercentualeTolleranzaMinima.Name = "txtPercentualeTolleranzaMinima";
            this.txtPercentualeTolleranzaMinima.Size = new System.Drawing.Size(47, 18);
            this.txtPercentualeTolleranzaMinima.TabIndex = 27;
            this.txtPercentualeTolleranzaMinima.TabStop = false;
            this.txtPercentualeTolleranzaMinima.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtPercentualeTolleranzaMinima.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(14, 35);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(170, 16);
            this.radLabel10.TabIndex = 9;
            this.radLabel10.Text = "Percentuale di tolleranza minima";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // grp
            // 
            this.grp.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grp.BackColor = System.Drawing.Color.Transparent;
            this.grp.Controls.Add(this.chkGestisciSerieTreCaratteri);
            this.grp.Controls.Add(this.chkGestisciBarcodeGenerici);
            this.grp.Controls.Add(this.chkGestisciBarcodeSpecifici);
            this.grp.FooterImageIndex = -1;
            this.grp.FooterImageKey = "";
            this.grp.ForeColor = System.Drawing.Color.Black;
            this.grp.HeaderImageIndex = -1;
            this.grp.HeaderImageKey = "";
            this.grp.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grp.HeaderText = "Modalità operativa";
            this.grp.Location = new System.Drawing.Point(14, 110);
            this.grp.MinimumSize = new System.Drawing.Size(450, 0);
            this.grp.Name = "grp";
            this.grp.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grp.RootElement.MinSize = new System.Drawing.Size(450, 0);
            this.grp.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grp.Size = new System.Drawing.Size(684, 97);
            this.grp.TabIndex = 31;
            this.grp.Text = "Modalità operativa";
            this.grp.ThemeName = "ThemeBF";
            // 
            // chkGestisciSerieTreCaratteri
            // 
            this.chkGestisciSerieTreCaratteri.Location = new System.Drawing.Point(11, 69);
            this.chkGestisciSerieTreCaratteri.Name = "chkGestisciSerieTreCaratteri";
            this.chkGestisciSerieTreCaratteri.Size = new System.Drawing.Size(202, 16);
            this.chkGestisciSerieTreCaratteri.TabIndex = 26;
            this.chkGestisciSerieTreCaratteri.Text = "Utilizza serie documenti a 3 caratteri";
            this.chkGestisciSerieTreCaratteri.ThemeName = "ThemeBF";
            // 
            // chkGestisciBarcodeGenerici
            // 
            this.chkGestisciBarcodeGenerici.Location = new System.Drawing.Point(11, 47);
            this.chkGestisciBarcodeGenerici.Name = "chkGestisciBarcodeGenerici";
            this.chkGestisciBarcodeGenerici.Size = new System.Drawing.Size(416, 16);
            this.chkGestisciBarcodeGenerici.TabIndex = 25;
            this.chkGestisciBarcodeGenerici.Text = "Gestisci barcode generici (associa barcode esistenti agli oggetti del gestionale)";
            this.chkGestisciBarcodeGenerici.ThemeName = "ThemeBF";
            // 
            // chkGestisciBarcodeSpecifici
            // 
            this.chkGestisciBarcodeSpecifici.Location = new System.Drawing.Point(11, 25);
            this.chkGestisciBarcodeSpecifici.Name = "chkGestisciBarcodeSpecifici";
            this.chkGestisciBarcodeSpecifici.Size = new System.Drawing.Size(420, 16);
            this.chkGestisciBarcodeSpecifici.TabIndex = 24;
            this.chkGestisciBarcodeSpecifici.Text = "Gestisci barcode specifici (stampa barcode delle varie maschere del gestionale)";
            this.chkGestisciBarcodeSpecifici.ThemeName = "ThemeBF";
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(380, 33);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(16, 16);
            this.radLabel11.TabIndex = 22;
            this.radLabel11.Text = "%";
            this.radLabel11.ThemeName = "ThemeBF";
            // 
            // txtNumeroCategoria
            // 
            this.txtNumeroCategoria.AutoSize = true;
            this.txtNumeroCategoria.Location = new System.Drawing.Point(327, 58);
            this.txtNumeroCategoria.MaxLength = 8;
            this.txtNumeroCategoria.Name = "txtNumeroCategoria";
            this.txtNumeroCategoria.Size = new System.Drawing.Size(47, 18);
            this.txtNumeroCategoria.TabIndex = 26;
            this.txtNumeroCategoria.TabStop = false;
            this.txtNumeroCategoria.ThemeName = "ThemeBF";
            this.txtNumeroCategoria.Validated += new System.EventHandler(this.txtNumeroCategoria_Validated);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(14, 60);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(243, 16);
            this.radLabel1.TabIndex = 25;
            this.radLabel1.Text = "Categoria per archiviazione di barcode generici";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // Frm_ParametriBarcode
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(712, 226);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.pnlParametri);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_ParametriBarcode";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "PARAMETRI BARCODE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ParametriBarcode_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ParametriBarcode_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).EndInit();
            this.pnlParametri.ResumeLayout(false);
            this.pnlParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroMassimoPagine)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentualeTolleranzaMinima)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grp)).EndInit();
            this.grp.ResumeLayout(false);
            this.grp.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciSerieTreCaratteri)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeGenerici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeSpecifici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private Telerik.WinControls.UI.RadPanel pnlParametri;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadCheckBox chkGestisciBarcodeGenerici;
        private Telerik.WinControls.UI.RadCheckBox chkGestisciBarcodeSpecifici;
        private Telerik.WinControls.UI.RadGroupBox grp;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPercentualeTolleranzaMinima;
        private Telerik.WinControls.UI.RadMaskedEditBox txtNumeroCategoria;
        private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
        private Telerik.WinControls.UI.RadCheckBox chkGestisciSerieTreCaratteri;
        private Telerik.WinControls.UI.RadMaskedEditBox txtNumeroMassimoPagine;
        private Telerik.WinControls.UI.RadLabel radLabel2;
    }
}
