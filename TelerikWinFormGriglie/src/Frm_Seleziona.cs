/*
 * Modal picker that lists a code and a description for the kind of item chosen by SetProvenienza.
 * That choice and the filters (SetUtente, SetGruppo, itemPartenza, codiceOggetto) are read at
 * Load, so they must be set before showing. Load fills a read-only grid with users, groups,
 * business companies or object types. Conferma, or a double-click, copies the chosen row's code
 * into every result field, and the caller reads the one that fits its provenance. In the
 * object-type case the serie and registro boxes are also shown and returned as typed.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Selezione di un elemento (utente, gruppo, azienda business, tipologia dell'oggetto) secondo la provenienza
    /// </summary>
    public class Frm_Seleziona : TelerikBase
    {
        private const string NomeClasse = "Frm_Seleziona";

        /// <summary>
        /// A value with no case in the Load switch leaves the list empty.
        /// </summary>
        private ClsStrutture.enumProvenienzaFormSeleziona provenienza;
        /// <summary>
        /// Passed to the user and group queries at Load respectively.
        /// </summary>
        private string utente = string.Empty;
        private string gruppo = string.Empty;
        private string utenteSelezionato = string.Empty;
        private string gruppoSelezionato = string.Empty;

        /// <summary>Gruppo scelto (tipi file gestiti); null se la selezione è annullata</summary>
        public string codGruppoSelezionato = null;
        /// <summary>Elemento di partenza, escluso dall'elenco</summary>
        public string itemPartenza = string.Empty;
        /// <summary>Elemento scelto; vuoto se la selezione è annullata</summary>
        public string itemSelezionato = string.Empty;
        public string codiceOggetto = string.Empty;
        public int codiceCategoria = 0;
        public string serie = string.Empty;
        public string registro = string.Empty;
        /// <summary>
        /// Set only by a confirmed selection; it stays false when the form is cancelled or closed.
        /// </summary>
        public bool bProcedi = false;

        private RadGridView grd;
        private RadLabel lblSerie;
        private RadLabel lblRegistro;
        private RadTextBox txtSerie;
        private RadTextBox txtRegistro;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        /// <summary>
        /// One row shape for every provenance, so the grid always binds the same two columns.
        /// </summary>
        private class Elemento
        {
            public string Codice { get; set; }
            public string Descrizione { get; set; }
        }

        public Frm_Seleziona()
        {
            InitializeComponent();
        }

        public void SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona prov)
        {
            provenienza = prov;
        }

        public void SetUtente(string login)
        {
            utente = login;
        }

        public void SetGruppo(string codGruppo)
        {
            gruppo = codGruppo;
        }

        public string GetUtente()
        {
            return utenteSelezionato;
        }

        public string GetGruppo()
        {
            return gruppoSelezionato;
        }

        /// <summary>Tipi file gestiti del gruppo scelto</summary>
        public List<ClsTipiFileGestiti> GetListaTipiFile()
        {
            // Without a confirmed group, GetTipiFile is not called and the new empty list is
            // returned.
            List<ClsTipiFileGestiti> lst = new List<ClsTipiFileGestiti>();
            if (codGruppoSelezionato != null)
                ClsTipiFileGestiti.GetTipiFile(codGruppoSelezionato, out lst);
            return lst;
        }

        private void Frm_Seleziona_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Seleziona_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<Elemento> elenco = new List<Elemento>();
                // Only the object-type case shows the serie and registro boxes (see the visibility
                // line after the switch).
                bool bCategoria = provenienza == ClsStrutture.enumProvenienzaFormSeleziona.ASSOCIAZIONE_CATEGORIAOGGETTO;
                switch (provenienza)
                {
                    case ClsStrutture.enumProvenienzaFormSeleziona.UTENTE:
                    case ClsStrutture.enumProvenienzaFormSeleziona.UtentiGestionale:
                        Text = "Seleziona utente";
                        List<ClsUtenti> utenti;
                        // If the query reports failure the list stays empty, so no row can be
                        // confirmed.
                        if (new ClsUtenti(this).GetUtentiTranneCorrente(utente, out utenti))
                            foreach (ClsUtenti u in utenti)
                                elenco.Add(new Elemento { Codice = u.Login, Descrizione = u.Email });
                        break;
                    case ClsStrutture.enumProvenienzaFormSeleziona.GRUPPI:
                    case ClsStrutture.enumProvenienzaFormSeleziona.TIPIFILEGESTITI:
                        Text = "Seleziona gruppo";
                        List<ClsGruppi> gruppi;
                        if (new ClsGruppi(this).GetGruppiTranneCorrente(gruppo, out gruppi))
                            foreach (ClsGruppi g in gruppi)
                                elenco.Add(new Elemento { Codice = g.CodGruppo, Descrizione = g.DescrizioneEstesa });
                        break;
                    case ClsStrutture.enumProvenienzaFormSeleziona.DATABASE_BUSINESS:
                        Text = "Seleziona azienda business";
                        // Business companies whose code equals itemPartenza are left out of the
                        // list.
                        foreach (ClsBusConnessioni c in new ClsBusConnessioni(this).GetAllCollection())
                            if (c.AziendaBusiness != itemPartenza)
                                elenco.Add(new Elemento { Codice = c.AziendaBusiness, Descrizione = c.Descrizione });
                        break;
                    case ClsStrutture.enumProvenienzaFormSeleziona.ASSOCIAZIONE_CATEGORIAOGGETTO:
                        Text = "Seleziona tipologia oggetto";
                        foreach (ClsBus_CodificaInternaOggetti t in ClsBus_CodificaInternaOggetti.GetByCodOggetto(codiceOggetto))
                            elenco.Add(new Elemento { Codice = t.TipologiaOggetto, Descrizione = t.DescrizioneEstesa });
                        // Both boxes start at * and the user may change them before confirming.
                        txtSerie.Text = txtRegistro.Text = "*";
                        break;
                }
                lblSerie.Visible = txtSerie.Visible = lblRegistro.Visible = txtRegistro.Visible = bCategoria;
                grd.DataSource = elenco;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // With no current row or no bound item, the click does nothing and the form stays
            // open.
            if (grd.CurrentRow == null || grd.CurrentRow.DataBoundItem == null)
                return;
            // The same code goes to every result field, since the form keeps no record of which
            // one the caller will read.
            string codice = ((Elemento)grd.CurrentRow.DataBoundItem).Codice;
            utenteSelezionato = codice;
            gruppoSelezionato = codice;
            codGruppoSelezionato = codice;
            itemSelezionato = codice;
            serie = txtSerie.Text;
            registro = txtRegistro.Text;
            bProcedi = true;
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// A cell double-click runs the same handler as Conferma. The grid is read-only and has no
        /// new-row line, so only listed items can be picked.
        /// </summary>
        private void InitializeComponent()
        {
            this.grd = new RadGridView();
            this.lblSerie = new RadLabel();
            this.lblRegistro = new RadLabel();
            this.txtSerie = new RadTextBox();
            this.txtRegistro = new RadTextBox();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.grd.Location = new System.Drawing.Point(12, 12);
            this.grd.Name = "grd";
            this.grd.ReadOnly = true;
            this.grd.Size = new System.Drawing.Size(400, 260);
            this.grd.TabIndex = 0;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grd.CellDoubleClick += (s, e) => btnConferma_Click(s, e);
            // 
            // lblSerie, txtSerie, lblRegistro, txtRegistro
            // 
            this.lblSerie.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.lblSerie.Location = new System.Drawing.Point(12, 283);
            this.lblSerie.Text = "Serie";
            this.txtSerie.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.txtSerie.Location = new System.Drawing.Point(70, 280);
            this.txtSerie.Name = "txtSerie";
            this.txtSerie.Size = new System.Drawing.Size(100, 20);
            this.txtSerie.TabIndex = 1;
            this.lblRegistro.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.lblRegistro.Location = new System.Drawing.Point(190, 283);
            this.lblRegistro.Text = "Registro";
            this.txtRegistro.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.txtRegistro.Location = new System.Drawing.Point(250, 280);
            this.txtRegistro.Name = "txtRegistro";
            this.txtRegistro.Size = new System.Drawing.Size(100, 20);
            this.txtRegistro.TabIndex = 2;
            // 
            // btnConferma, btnAnnulla
            // 
            this.btnConferma.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnConferma.Location = new System.Drawing.Point(234, 312);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 3;
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAnnulla.Location = new System.Drawing.Point(326, 312);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 4;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            // 
            // Frm_Seleziona
            // 
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(424, 348);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.lblSerie);
            this.Controls.Add(this.txtSerie);
            this.Controls.Add(this.lblRegistro);
            this.Controls.Add(this.txtRegistro);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.Name = "Frm_Seleziona";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Seleziona";
            this.Load += new EventHandler(this.Frm_Seleziona_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
