/*
 * Lets the user choose a workflow other than the current activity's, pick one of its activities,
 * set a force-close flag and add notes, then confirm with their password. On load the binding
 * source behind the first drop-down is filled with active workflow headers, minus the current one.
 * Each change of that selection reloads the second drop-down's source with the chosen header's
 * rows. On a confirmed save the choices are copied into public fields and the form closes, so the
 * caller reads them afterwards. Window size is restored on load and saved on close per login,
 * under one fixed key.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using UtilityInterfaccia;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.GridView;
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie {
    public class Frm_WF_SelezionaNuovoFlusso : UtilityInterfaccia.TelerikBase {
        #region Campi di classe
        private const string NomeClasse = "Frm_WF_SelezionaNuovoFlusso";
       
        #endregion
        #region Dichiarazioni maschera
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadLabel lblGruppoDestinazione;
        private Telerik.WinControls.UI.RadDropDownList ddlFlussoSelezione;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlAttivita;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadCheckBox chForzaChiusura;
        private System.Windows.Forms.BindingSource BSTestaWF;
        private System.Windows.Forms.BindingSource clsWFMCorpoCollectionBindingSource;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtNote;
        private Telerik.WinControls.UI.RadLabel radLabel4;

        #endregion

        #region FUNZIONI pubbliche
        /// <summary>
        /// Rebinds the activity list to the rows for the selected header's Codice; if no header is
        /// current, the previous list stays bound. Each call re-checks force-close, so changing
        /// workflow discards an earlier untick. On an exception the activity items are cleared and
        /// nothing is reported.
        /// </summary>
        private void LoadComboAttivita() {
            try {
                if (BSTestaWF.Current != null) {
                    clsWF_MTesta flusso = (clsWF_MTesta)BSTestaWF.Current;

                    this.clsWFMCorpoCollectionBindingSource.DataSource = clsWF_MCorpo.GetAll(flusso.Codice);
                }


                this.chForzaChiusura.Checked = true;

            }
            catch (Exception ex1) {
                ddlAttivita.Items.Clear();

            }


        }

        #endregion

        #region Variabili
        /// <summary>
        /// Outputs read by the caller after closing; they keep these defaults (-1, -1, true, empty)
        /// when the form is closed with Esci or the password is not accepted.
        /// </summary>
        public int CodiceFlusso = -1;
        public int CodiceAttivita=-1;
        public bool bForzaChiusura=true;
        public string sNote="";
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Its wmt_Codice is the one workflow excluded from the selectable list.
        /// </summary>
        ClsWF_Attivita clsAttivitaCorrente = new ClsWF_Attivita();
        #endregion

        #region Costruttore e routines automatiche




        /// <summary>
        /// Constructor errors are shown through GeneraErrore, not thrown, so the form may still be
        /// returned to the caller.
        /// </summary>
        public Frm_WF_SelezionaNuovoFlusso(ClsWF_Attivita _clsAttivitaCorrente) {


            NomeMetodo = NomeClasse;
            string Chi = GetChiamante(NomeClasse, NomeMetodo);
            try {
                InitializeComponent();
                NomeMetodo = Frm_WF_SelezionaNuovoFlusso.NomeClasse;
                this.clsAttivitaCorrente = _clsAttivitaCorrente;

            }
            catch (Exception ex1) {
                ClsGestioneMessaggi.GeneraErrore(this, Chi, ex1.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }


        private void Frm_WF_SelezionaNuovoFlusso_Load(object sender, EventArgs e) {
            NomeMetodo = "Frm_WF_SelezionaNuovoFlusso_Load";

            string Chi = GetChiamante(NomeClasse, NomeMetodo);


            try {

                clsWF_MTesta_Collection lstTestaNew = clsWF_MTesta.GetAllCollectionAttive();
                //Non puo' essere presente il flusso attuale
                lstTestaNew.RemoveAll(x => x.Codice == this.clsAttivitaCorrente.wmt_Codice);

                // Binding happens after the removal, so the current workflow cannot be selected.
                this.BSTestaWF.DataSource = lstTestaNew;
                //Ripristino layout recente

                int _recentW;
                int _recentH;
                // The size is applied only when a stored one exists for this login and key;
                // otherwise the designer size is kept.
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_WF_SELEZIONANUOVOFLUSSO", out _recentW, out _recentH)) {
                    this.Width = _recentW;
                    this.Height = _recentH;
                    this.CenterToScreen();
                }
                                
            }
            catch (Exception ex) {
                ClsGestioneMessaggi.GeneraErrore(this, Chi, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }

        }

        private void Frm_WF_SelezionaNuovoFlusso_FormClosed(object sender, FormClosedEventArgs e) {
            NomeMetodo = "Frm_WF_SelezionaNuovoFlusso_FormClosed";

            string Chi = GetChiamante(NomeClasse, NomeMetodo);
            try {
                // Runs on every close, including Esci, with the same key that the Load handler
                // reads.
                this.rec.SetRecent(ClsFramework.Login, "FORM_WF_SELEZIONANUOVOFLUSSO", this.Width, this.Height);
            }
            catch (Exception ex) {
                // A failure to save the size is reported at warning level only and does not stop
                // the close.
                ClsGestioneMessaggi.GeneraErrore(this, Chi, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }



        }
        #endregion

        #region Bottoni e menù
        private void btnEsci_Click(object sender, EventArgs e) {
            this.Close();
        }

      

        #endregion

        #region Eventi maschera

        private void ddlFlusso_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e) {
            this.LoadComboAttivita();

        }

        #endregion

        /// <summary>
        /// Outputs are filled only when ValidaLogin returns true; otherwise nothing is stored and
        /// the form stays open for another try. The ref flags it sets are not used here.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e) {
             Boolean bLoginCorretto = false;
            bool bprimaVolta = false;
            bool bModificaPassword = false;
            bool iTentativi = false;
            if (ClsSecurity.ValidaLogin(ClsFramework.Login, this.txtPassword.Text, out bLoginCorretto, true, ClsStrutture.enumTipoProvenienzaLog.Framework, ref bprimaVolta, ref bModificaPassword, ref iTentativi)) {

                if (this.BSTestaWF.Current != null) {
                    this.CodiceFlusso = ((clsWF_MTesta)BSTestaWF.Current).Codice;
                    

                }
                // Read separately from the workflow code: with an empty activity list,
                // CodiceFlusso is set while CodiceAttivita stays -1.
                if (this.clsWFMCorpoCollectionBindingSource.Current != null) {

                    this.CodiceAttivita = ((clsWF_MCorpo)this.clsWFMCorpoCollectionBindingSource.Current).codice;
                }
                this.bForzaChiusura = this.chForzaChiusura.Checked;
                this.sNote = this.txtNote.Text;
                this.Close();
            }
        }


      


        #region Dispose
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare 
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent() {
            this.components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Frm_WF_SelezionaNuovoFlusso));
            this.radMenu = new RadMenu();
            this.btnSalvaEsci = new RadMenuItem();
            this.btnEsci = new RadMenuItem();
            this.lblGruppoDestinazione = new RadLabel();
            this.ddlFlussoSelezione = new RadDropDownList();
            this.BSTestaWF = new BindingSource(this.components);
            this.radLabel1 = new RadLabel();
            this.ddlAttivita = new RadDropDownList();
            this.clsWFMCorpoCollectionBindingSource = new BindingSource(this.components);
            this.radLabel2 = new RadLabel();
            this.chForzaChiusura = new RadCheckBox();
            this.txtPassword = new RadTextBox();
            this.radLabel3 = new RadLabel();
            this.txtNote = new RadTextBox();
            this.radLabel4 = new RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFlussoSelezione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BSTestaWF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAttivita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(552, 27);
            this.radMenu.TabIndex = 7;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = ((Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // lblGruppoDestinazione
            // 
            this.lblGruppoDestinazione.Location = new System.Drawing.Point(12, 71);
            this.lblGruppoDestinazione.Name = "lblGruppoDestinazione";
            this.lblGruppoDestinazione.Size = new System.Drawing.Size(72, 16);
            this.lblGruppoDestinazione.TabIndex = 19;
            this.lblGruppoDestinazione.Text = "Nuovo flusso";
            // 
            // ddlFlussoSelezione
            // 
            this.ddlFlussoSelezione.AutoCompleteDisplayMember = "Descrizione";
            this.ddlFlussoSelezione.AutoCompleteValueMember = "Codice";
            this.ddlFlussoSelezione.DataSource = this.BSTestaWF;
            this.ddlFlussoSelezione.DisplayMember = "Descrizione";
            this.ddlFlussoSelezione.DropDownAnimationEnabled = true;
            this.ddlFlussoSelezione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFlussoSelezione.Location = new System.Drawing.Point(90, 71);
            this.ddlFlussoSelezione.Name = "ddlFlussoSelezione";
            this.ddlFlussoSelezione.ShowImageInEditorArea = true;
            this.ddlFlussoSelezione.Size = new System.Drawing.Size(311, 16);
            this.ddlFlussoSelezione.TabIndex = 18;
            this.ddlFlussoSelezione.ValueMember = "Codice";
            this.ddlFlussoSelezione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFlusso_SelectedIndexChanged);
            // 
            // BSTestaWF
            // 
            this.BSTestaWF.DataSource = typeof(clsWF_MTesta_Collection);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 93);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(40, 16);
            this.radLabel1.TabIndex = 21;
            this.radLabel1.Text = "Attività";
            // 
            // ddlAttivita
            // 
            this.ddlAttivita.AutoCompleteDisplayMember = "descrAtt";
            this.ddlAttivita.AutoCompleteValueMember = "codice";
            this.ddlAttivita.DataSource = this.clsWFMCorpoCollectionBindingSource;
            this.ddlAttivita.DisplayMember = "descrAtt";
            this.ddlAttivita.DropDownAnimationEnabled = true;
            this.ddlAttivita.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlAttivita.Location = new System.Drawing.Point(90, 93);
            this.ddlAttivita.Name = "ddlAttivita";
            this.ddlAttivita.ShowImageInEditorArea = true;
            this.ddlAttivita.Size = new System.Drawing.Size(311, 16);
            this.ddlAttivita.TabIndex = 20;
            this.ddlAttivita.ValueMember = "codice";
            // 
            // clsWFMCorpoCollectionBindingSource
            // 
            this.clsWFMCorpoCollectionBindingSource.DataSource = typeof(clsWF_MCorpo_Collection);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 40);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(461, 16);
            this.radLabel2.TabIndex = 22;
            this.radLabel2.Text = "Attenzione tutte le attività aperte per lo stesso flusso per lo stesso fascicolo s" +
    "aranno chiuse";
            // 
            // chForzaChiusura
            // 
            this.chForzaChiusura.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chForzaChiusura.Location = new System.Drawing.Point(90, 115);
            this.chForzaChiusura.Name = "chForzaChiusura";
            this.chForzaChiusura.Size = new System.Drawing.Size(95, 16);
            this.chForzaChiusura.TabIndex = 23;
            this.chForzaChiusura.Text = "Forza chiusura";
            // 
            // txtPassword
            // 
            this.txtPassword.BackColor = System.Drawing.Color.White;
            this.txtPassword.Location = new System.Drawing.Point(90, 198);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(450, 20);
            this.txtPassword.TabIndex = 24;
            this.txtPassword.TabStop = false;
            this.txtPassword.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.ForeColor = System.Drawing.Color.Black;
            this.radLabel3.Location = new System.Drawing.Point(12, 202);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(56, 16);
            this.radLabel3.TabIndex = 25;
            this.radLabel3.Text = "Password";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // txtNote
            // 
            this.txtNote.HideSelection = false;
            this.txtNote.Location = new System.Drawing.Point(90, 137);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(450, 51);
            this.txtNote.TabIndex = 27;
            this.txtNote.TabStop = false;
            // 
            // radLabel4
            // 
            this.radLabel4.ForeColor = System.Drawing.Color.Black;
            this.radLabel4.Location = new System.Drawing.Point(12, 137);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(30, 16);
            this.radLabel4.TabIndex = 26;
            this.radLabel4.Text = "Note";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // Frm_WF_SelezionaNuovoFlusso
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(552, 266);
            this.Controls.Add(this.txtPassword);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.txtNote);
            this.Controls.Add(this.radLabel4);
            this.Controls.Add(this.chForzaChiusura);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.ddlAttivita);
            this.Controls.Add(this.lblGruppoDestinazione);
            this.Controls.Add(this.ddlFlussoSelezione);
            this.Controls.Add(this.radMenu);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_WF_SelezionaNuovoFlusso";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "WORKFLOW SELEZIONA NUOVO FLUSSO";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_WF_SelezionaNuovoFlusso_FormClosed);
            this.Load += new System.EventHandler(this.Frm_WF_SelezionaNuovoFlusso_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFlussoSelezione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BSTestaWF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAttivita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

     

    }
}
