namespace CreaDataBaseBF
{
    partial class Frm_ParametriIniziali
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Liberare le risorse in uso.
        /// </summary>
        /// <param name="disposing">true se è necessario eliminare le risorse gestite.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriIniziali));
            this.grpImpostazioniCartelle = new Telerik.WinControls.UI.RadGroupBox();
            this.btnModificati = new Telerik.WinControls.UI.RadButton();
            this.btnReindicizzati = new Telerik.WinControls.UI.RadButton();
            this.txtModificati = new Telerik.WinControls.UI.RadTextBox();
            this.txtReindicizzati = new Telerik.WinControls.UI.RadTextBox();
            this.btnCartellaSorgente = new Telerik.WinControls.UI.RadButton();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.btnScollegati = new Telerik.WinControls.UI.RadButton();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtScollegati = new Telerik.WinControls.UI.RadTextBox();
            this.txtCartellaSorgente = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBaseFileSalvati = new Telerik.WinControls.UI.RadButton();
            this.btnPathAggiornamenti = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtPathBaseFileSalvati = new Telerik.WinControls.UI.RadTextBox();
            this.txtPathAggiornamenti = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).BeginInit();
            this.grpImpostazioniCartelle.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grpImpostazioniCartelle
            // 
            this.grpImpostazioniCartelle.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpImpostazioniCartelle.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpImpostazioniCartelle.Controls.Add(this.btnModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel6);
            this.grpImpostazioniCartelle.Controls.Add(this.btnScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel5);
            this.grpImpostazioniCartelle.Controls.Add(this.txtScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel3);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel2);
            this.grpImpostazioniCartelle.FooterImageIndex = -1;
            this.grpImpostazioniCartelle.FooterImageKey = "";
            this.grpImpostazioniCartelle.HeaderImageIndex = -1;
            this.grpImpostazioniCartelle.HeaderImageKey = "";
            this.grpImpostazioniCartelle.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grpImpostazioniCartelle.HeaderText = "Impostazioni di base per l'utente admin";
            this.grpImpostazioniCartelle.Location = new System.Drawing.Point(10, 53);
            this.grpImpostazioniCartelle.Name = "grpImpostazioniCartelle";
            this.grpImpostazioniCartelle.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpImpostazioniCartelle.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grpImpostazioniCartelle.Size = new System.Drawing.Size(799, 225);
            this.grpImpostazioniCartelle.TabIndex = 20;
            this.grpImpostazioniCartelle.Text = "Impostazioni di base per l'utente admin";
            this.grpImpostazioniCartelle.ThemeName = "ThemeBF";
            // 
            // btnModificati
            // 
            this.btnModificati.Image = ((System.Drawing.Image)(resources.GetObject("btnModificati.Image")));
            this.btnModificati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModificati.Location = new System.Drawing.Point(11, 192);
            this.btnModificati.Name = "btnModificati";
            this.btnModificati.Size = new System.Drawing.Size(24, 24);
            this.btnModificati.TabIndex = 6;
            this.btnModificati.ThemeName = "ThemeBF";
            this.btnModificati.Click += new System.EventHandler(this.btnModificati_Click);
            // 
            // btnReindicizzati
            // 
            this.btnReindicizzati.Image = ((System.Drawing.Image)(resources.GetObject("btnReindicizzati.Image")));
            this.btnReindicizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnReindicizzati.Location = new System.Drawing.Point(11, 142);
            this.btnReindicizzati.Name = "btnReindicizzati";
            this.btnReindicizzati.Size = new System.Drawing.Size(24, 24);
            this.btnReindicizzati.TabIndex = 4;
            this.btnReindicizzati.ThemeName = "ThemeBF";
            this.btnReindicizzati.Click += new System.EventHandler(this.btnReindicizzati_Click);
            // 
            // txtModificati
            // 
            this.txtModificati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtModificati.Location = new System.Drawing.Point(41, 192);
            this.txtModificati.Name = "txtModificati";
            this.txtModificati.Size = new System.Drawing.Size(753, 20);
            this.txtModificati.TabIndex = 7;
            this.txtModificati.TabStop = false;
            this.txtModificati.ThemeName = "ThemeBF";
            // 
            // txtReindicizzati
            // 
            this.txtReindicizzati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtReindicizzati.Location = new System.Drawing.Point(41, 142);
            this.txtReindicizzati.Name = "txtReindicizzati";
            this.txtReindicizzati.Size = new System.Drawing.Size(753, 20);
            this.txtReindicizzati.TabIndex = 5;
            this.txtReindicizzati.TabStop = false;
            this.txtReindicizzati.ThemeName = "ThemeBF";
            // 
            // btnCartellaSorgente
            // 
            this.btnCartellaSorgente.Image = ((System.Drawing.Image)(resources.GetObject("btnCartellaSorgente.Image")));
            this.btnCartellaSorgente.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCartellaSorgente.Location = new System.Drawing.Point(11, 39);
            this.btnCartellaSorgente.Name = "btnCartellaSorgente";
            this.btnCartellaSorgente.Size = new System.Drawing.Size(24, 24);
            this.btnCartellaSorgente.TabIndex = 0;
            this.btnCartellaSorgente.ThemeName = "ThemeBF";
            this.btnCartellaSorgente.Click += new System.EventHandler(this.btnCartellaSorgente_Click);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(11, 168);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(123, 16);
            this.radLabel6.TabIndex = 21;
            this.radLabel6.Text = "Cartella Files Modificati";
            this.radLabel6.ThemeName = "ThemeBF";
            // 
            // btnScollegati
            // 
            this.btnScollegati.Image = ((System.Drawing.Image)(resources.GetObject("btnScollegati.Image")));
            this.btnScollegati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnScollegati.Location = new System.Drawing.Point(11, 93);
            this.btnScollegati.Name = "btnScollegati";
            this.btnScollegati.Size = new System.Drawing.Size(24, 24);
            this.btnScollegati.TabIndex = 2;
            this.btnScollegati.ThemeName = "ThemeBF";
            this.btnScollegati.Click += new System.EventHandler(this.btnScollegati_Click);
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(11, 118);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(139, 16);
            this.radLabel5.TabIndex = 21;
            this.radLabel5.Text = "Cartella Files Reindicizzati";
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // txtScollegati
            // 
            this.txtScollegati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScollegati.Location = new System.Drawing.Point(41, 93);
            this.txtScollegati.Name = "txtScollegati";
            this.txtScollegati.Size = new System.Drawing.Size(753, 20);
            this.txtScollegati.TabIndex = 3;
            this.txtScollegati.TabStop = false;
            this.txtScollegati.ThemeName = "ThemeBF";
            // 
            // txtCartellaSorgente
            // 
            this.txtCartellaSorgente.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtCartellaSorgente.Location = new System.Drawing.Point(41, 43);
            this.txtCartellaSorgente.Name = "txtCartellaSorgente";
            this.txtCartellaSorgente.Size = new System.Drawing.Size(753, 20);
            this.txtCartellaSorgente.TabIndex = 1;
            this.txtCartellaSorgente.TabStop = false;
            this.txtCartellaSorgente.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(11, 21);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(94, 16);
            this.radLabel3.TabIndex = 9;
            this.radLabel3.Text = "Cartella Sorgente";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(11, 69);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(125, 16);
            this.radLabel2.TabIndex = 9;
            this.radLabel2.Text = "Cartella Files Scollegati";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(15, 412);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(381, 16);
            this.radLabel11.TabIndex = 31;
            this.radLabel11.Text = "che utilizzeranno il programma devono avere diritti di lettura su tale cartella";
            this.radLabel11.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(16, 398);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(515, 16);
            this.radLabel7.TabIndex = 32;
            this.radLabel7.Text = "ATTENZIONE: questa cartella deve essere un percorso UNC (es. \\\\server\\cartellaAgg) e tutti gli utenti";
            this.radLabel7.ThemeName = "ThemeBF";
            // 
            // btnPathBaseFileSalvati
            // 
            this.btnPathBaseFileSalvati.Image = ((System.Drawing.Image)(resources.GetObject("btnPathBaseFileSalvati.Image")));
            this.btnPathBaseFileSalvati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseFileSalvati.Location = new System.Drawing.Point(16, 353);
            this.btnPathBaseFileSalvati.Name = "btnPathBaseFileSalvati";
            this.btnPathBaseFileSalvati.Size = new System.Drawing.Size(24, 24);
            this.btnPathBaseFileSalvati.TabIndex = 8;
            this.btnPathBaseFileSalvati.ThemeName = "ThemeBF";
            this.btnPathBaseFileSalvati.Click += new System.EventHandler(this.btnPathBaseFileSalvati_Click);
            // 
            // btnPathAggiornamenti
            // 
            this.btnPathAggiornamenti.Image = ((System.Drawing.Image)(resources.GetObject("btnPathAggiornamenti.Image")));
            this.btnPathAggiornamenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathAggiornamenti.Location = new System.Drawing.Point(16, 430);
            this.btnPathAggiornamenti.Name = "btnPathAggiornamenti";
            this.btnPathAggiornamenti.Size = new System.Drawing.Size(24, 24);
            this.btnPathAggiornamenti.TabIndex = 10;
            this.btnPathAggiornamenti.ThemeName = "ThemeBF";
            this.btnPathAggiornamenti.Click += new System.EventHandler(this.btnPathAggiornamenti_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(16, 382);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(401, 16);
            this.radLabel1.TabIndex = 29;
            this.radLabel1.Text = "Cartella Aggiornamenti (cartella che distribuisce le varie Patch di una versione)";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(16, 334);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(510, 16);
            this.radLabel4.TabIndex = 30;
            this.radLabel4.Text = "e tutti gli utenti che utilizzeranno il programma devono avere diritti di lettura e scrittura su tale cartella";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // txtPathBaseFileSalvati
            // 
            this.txtPathBaseFileSalvati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathBaseFileSalvati.Location = new System.Drawing.Point(43, 356);
            this.txtPathBaseFileSalvati.Name = "txtPathBaseFileSalvati";
            this.txtPathBaseFileSalvati.Size = new System.Drawing.Size(761, 20);
            this.txtPathBaseFileSalvati.TabIndex = 9;
            this.txtPathBaseFileSalvati.TabStop = false;
            this.txtPathBaseFileSalvati.ThemeName = "ThemeBF";
            // 
            // txtPathAggiornamenti
            // 
            this.txtPathAggiornamenti.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathAggiornamenti.Location = new System.Drawing.Point(46, 433);
            this.txtPathAggiornamenti.Name = "txtPathAggiornamenti";
            this.txtPathAggiornamenti.Size = new System.Drawing.Size(758, 20);
            this.txtPathAggiornamenti.TabIndex = 11;
            this.txtPathAggiornamenti.TabStop = false;
            this.txtPathAggiornamenti.ThemeName = "ThemeBF";
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(16, 301);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(342, 16);
            this.radLabel8.TabIndex = 24;
            this.radLabel8.Text = "Cartella Base File Indicizzati (cartella dove finiscono i file archiviati)";
            this.radLabel8.ThemeName = "ThemeBF";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(16, 318);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(460, 16);
            this.radLabel9.TabIndex = 25;
            this.radLabel9.Text = "ATTENZIONE: questa cartella deve essere un percorso assoluto (es. \\\\server\\cartellaArch)";
            this.radLabel9.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(820, 27);
            this.radMenu.TabIndex = 47;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA ";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Crea nuovo database";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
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
            // Frm_ParametriIniziali
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(820, 466);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.radLabel11);
            this.Controls.Add(this.radLabel7);
            this.Controls.Add(this.btnPathBaseFileSalvati);
            this.Controls.Add(this.btnPathAggiornamenti);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.radLabel4);
            this.Controls.Add(this.txtPathBaseFileSalvati);
            this.Controls.Add(this.txtPathAggiornamenti);
            this.Controls.Add(this.radLabel8);
            this.Controls.Add(this.radLabel9);
            this.Controls.Add(this.grpImpostazioniCartelle);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_ParametriIniziali";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "IMPOSTAZIONI INIZIALI";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).EndInit();
            this.grpImpostazioniCartelle.ResumeLayout(false);
            this.grpImpostazioniCartelle.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadGroupBox grpImpostazioniCartelle;
        private Telerik.WinControls.UI.RadButton btnModificati;
        private Telerik.WinControls.UI.RadButton btnReindicizzati;
        private Telerik.WinControls.UI.RadTextBox txtModificati;
        private Telerik.WinControls.UI.RadTextBox txtReindicizzati;
        private Telerik.WinControls.UI.RadButton btnCartellaSorgente;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton btnScollegati;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtScollegati;
        private Telerik.WinControls.UI.RadTextBox txtCartellaSorgente;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadButton btnPathBaseFileSalvati;
        private Telerik.WinControls.UI.RadButton btnPathAggiornamenti;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadTextBox txtPathBaseFileSalvati;
        private Telerik.WinControls.UI.RadTextBox txtPathAggiornamenti;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
    }
}
