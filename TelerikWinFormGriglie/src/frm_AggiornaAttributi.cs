/*
 * Lets the user pick one of the categories found in a caller-supplied list of documents, plus an
 * associated management object, then updates the attributes of every document in that category and
 * saves the ones that succeed. On load, the company and firm labels are filled from the current
 * firm record, and the category combo is built from the distinct category ids in the list.
 * Changing the category reloads the object combo. The Elabora menu item runs AggiornaAttributi,
 * which handles the matching documents one at a time and writes a running log and final counters
 * to the result box. The labels filled on load are later written into each document's save data,
 * so Load must run before processing.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.Localization;
using Telerik.WinControls.Primitives;

namespace TelerikWinFormGriglie
{
    public class frm_AggiornaAttributi : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Passed with the current method name to GetChiamante to build the caller string used in
        /// every error report from this form.
        /// </summary>
        private const string NomeClasse = "frm_AggiornaAttributi";
        /// <summary>
        /// Cleared while LoadComboCategoria rebinds the category combo, and set again once binding
        /// and the initial selection are done.
        /// </summary>
        bool bRefreshCombo = false;

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadProgressBar prBarElaborazione;
        private Telerik.WinControls.UI.RadTextBox txtRisultato;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList cmbCambiaCategoria;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList cmbOggetto;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel lblAziendaGestionale;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel lblDittagestionale;
       
        /// <summary>
        /// Holds the caller's list reference after construction; processing filters it by category
        /// and never adds or removes entries.
        /// </summary>
        public List<Utility.Documento> listaDocumenti = new List<Utility.Documento>();
        /// <summary>
        /// Set to false by radButton1_Click.
        /// </summary>
        bool bcontinuaElaborazione = true;
        public frm_AggiornaAttributi(List<Utility.Documento> _listaDocumenti)
        {
            // Controls must exist before anything else; the Load handler wired here runs only
            // later, when the form is shown.
            InitializeComponent();

            // A null list would make Load throw inside the LINQ query; that exception is reported
            // by Load's catch block.
            listaDocumenti = _listaDocumenti;
        }       

        private void frm_AggiornaAttributi_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_AggiornaAttributi_Load";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                #region VALORIZZO LE LABEL DELLA DITTA UTENTE E L'AZIENDA DEL GESTIONALE
                // The business company and firm of the current framework firm become label text,
                // which AggiornaAttributi later copies into each document's save data.
                GestoreFramework.ClsBusDitte DittaBed = GestoreFramework.ClsBusDitte.GetByDittaBed(GestoreFramework.ClsFramework.CodiceDitta);
                // With no firm record, an error is shown and both labels are blanked; an empty
                // company label makes the category handler skip the object lookup, so the object
                // combo ends up empty and disabled.
                if (DittaBed == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Metodo, Utility.clsErrori.enumTipoErrore.ErroreTabellaVuotaOMetadatiNonPresenti);
                    lblAziendaGestionale.Text = "";
                    lblDittagestionale.Text = "";
                }
                else
                {
                    lblAziendaGestionale.Text = DittaBed.AziendaBusiness;
                    lblDittagestionale.Text = DittaBed.DittaBusiness;
                }
                #endregion
                
                // Documents with categories 3, 3 and 7 give [3, 7], so the combo only offers
                // categories actually present in the list.
                List<int> cateogiedocumentichecisonoinlista = listaDocumenti.AsEnumerable().Select(x =>(Convert.ToInt32(x.idCategoria))).Distinct().ToList();
                // Binding the combo and selecting its first item raises SelectedIndexChanged,
                // which fills the object combo.
                LoadComboCategoria(cateogiedocumentichecisonoinlista);
            }
            catch (Exception ex)
            {
                // Any failure during loading is reported with the full exception text, and the
                // form stays open.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_violazione_accesso);
            }
        }

       

        /// <summary>
        /// Carica solo le categorie che sono presenti nella lista
        /// </summary>
        /// <param name="categorieammesse">Lista delle categorie</param>

        private bool LoadComboCategoria(List<int> categorieammesse)
        {
            // NomeMetodo is set on the instance, so a nested call overwrites it; the caller string
            // is therefore captured into a local right away.
            NomeMetodo = "LoadComboCategoria";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {


                bRefreshCombo = false;
                // Starts from all visible category headers, ordered by description, and narrows
                // them down to the allowed codes.
                var ListaCategoria = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione");
                //Controllo se ce ne sono che non mi servono tolgo quelle che non mi servono dalla lista
                for (int i = ListaCategoria.Count - 1; i >= 0; i--)
                {
                    // The loop walks backwards so removing index i never shifts an item not yet
                    // visited; for example, headers [1, 3, 7] with allowed [3, 7] drop only 1.
                    // Codice is nullable and its Value is read directly.
                    if (!categorieammesse.Contains(ListaCategoria[i].Codice.Value))
                    {
                        ListaCategoria.Remove(ListaCategoria[i]);
                    }
                }
                            

                // DisplayMember and ValueMember are set before DataSource, so SelectedValue yields
                // Codice, which both the change handler and AggiornaAttributi parse as an int.
                cmbCambiaCategoria.Width = 200;
                cmbCambiaCategoria.DisplayMember = "Descrizione";
                cmbCambiaCategoria.ValueMember = "Codice";
                cmbCambiaCategoria.DataSource = ListaCategoria;
                // With no matching category, the combo shows no selection and a message and is
                // disabled; AggiornaAttributi then stops with the category-required error.
                if (ListaCategoria.Count == 0)
                {
                    cmbCambiaCategoria.SelectedIndex = -1;
                    cmbCambiaCategoria.Text = "Categoria non presente";
                    cmbCambiaCategoria.Enabled = false;
                }
                else
                    cmbCambiaCategoria.SelectedIndex = 0;

                // Reached only after binding and selection have succeeded.
                bRefreshCombo = true;

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_violazione_accesso);
                // Load does not inspect this result; the error has already been shown.
                return false;
            }
        }


        /// <summary>
        /// SALVO LA CATEGORIA E IL TIPO OGGETTO SULLA BUSCLIENT  I DATI PER IL SALVATAGGIO SUI GESTIONALI
        /// </summary>
        private void AggiornaAttributi()
        {
            NomeMetodo = "AggiornaAttributi";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);

            try {
                // Checked after each document; when false, the method returns before the summary
                // lines are written.
                bool bcontinua = true;
                // A category must be selected; without one the user is told, and nothing is
                // processed.
                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Metodo, Utility.clsErrori.enumTipoErrore.DevEsserePresenteLaCategoriaTitolare);
                    return;
                }

                // SelectedValue is the category Codice; if TryParse fails, codCategoria stays 0.
                string cod = cmbCambiaCategoria.SelectedValue.ToString();
                int codCategoria = 0;
                int.TryParse(cod, out codCategoria);
                // With code 7 and documents in categories 3, 7 and 7, two documents are processed.
                List<Documento> ListaPerCategoria = listaDocumenti.FindAll(x => x.idCategoria == codCategoria);


                // The user confirms the number of documents to be processed; answering No leaves
                // everything unchanged.
                if(clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.SpecificoNumeroDaElaborare,ListaPerCategoria.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.No)
                {
                    return;
                }

                bool bAssociazioneCategoria = false;
                // The category index was already verified at the start, so in practice a null
                // object value alone sends every document down the base-table path.
                if (cmbOggetto.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    bAssociazioneCategoria = true;
                }

                // The range runs from 0 to the document count and Value1 advances by one per
                // document; for 4 documents it goes 1, 2, 3, 4.
                prBarElaborazione.Maximum = ListaPerCategoria.Count;
                prBarElaborazione.Minimum = 0;
                prBarElaborazione.Value2 = ListaPerCategoria.Count;
                prBarElaborazione.Value1 = 0;

                // Counters are, in order: mapping updates that succeeded, base-table-only updates
                // that succeeded, mapping failures that fell back to base tables, and base-table
                // failures. Documents that cannot be loaded, or whose object type is missing,
                // increment none of them.
                int NumElaborazioniOK = 0;
                int NumElaborazioniOkSoloATB = 0;
                int NumElaborazioniConAnomALieAssociazione = 0;
                int NumEleborazioniFallite = 0;
                // The full log accumulates across all documents, while the detail string is reset
                // per document and feeds its error line.
                string DescrizioneCompleta = "";
                string DescrizionePartecolare = "";
                foreach (Utility.Documento d in ListaPerCategoria)
                {
                    prBarElaborazione.Value1 = prBarElaborazione.Value1 + 1;
                    prBarElaborazione.Text = prBarElaborazione.Value1.ToString();
                    // The document is reloaded by category and id; a null result is logged as not
                    // found and nothing is saved.
                    ClsDocumento clsDocumento = ClsDocumento.GetDocumentoById(d.idCategoria, d.idDocumento);
                    // A start line is appended for each document before any outcome, so the log
                    // shows which document each following message belongs to.
                    DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.InizioLavorazioneMigliorameniAttributi, d.idCategoria.ToString(), d.idDocumento.ToString());
                    if (clsDocumento != null)
                    {
                        DescrizionePartecolare = "";
                        bool bEsitoAB = false;
                        bool Istanziata = false;
                        // The mapping path needs at least one save-info entry and a selected
                        // object; otherwise attributes come only from the base tables.
                        if (clsDocumento.BusSalvataggio.ListaInfoSalvataggio.Count > 0 && !bAssociazioneCategoria)
                        {
                            // Company and firm come from the labels filled on load, and the object
                            // code from the object combo.
                            clsDocumento.BusSalvataggio.AziendaBus = lblAziendaGestionale.Text;
                            clsDocumento.BusSalvataggio.DittaBUS = lblDittagestionale.Text;
                            clsDocumento.BusSalvataggio.CodiceOggetto = cmbOggetto.SelectedValue.ToString();

                            int IDIstanza = -1;
                            // Resolves the object type for this company, object, category and
                            // document; IDIstanza returns the instance to mark as principal when
                            // it is greater than 0.
                            var TipoOggetto = GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.GetTipoOggettoBF(clsDocumento.BusSalvataggio.AziendaBus, clsDocumento.BusSalvataggio.CodiceOggetto,d.idCategoria,d.idDocumento,out IDIstanza);
                            if (TipoOggetto != null)
                            {
                                clsDocumento.BusSalvataggio.TipoOggetto = TipoOggetto.TipologiaOggetto;
                                clsDocumento.BusSalvataggio.Serie = TipoOggetto.Serie;
                                clsDocumento.BusSalvataggio.Registro = TipoOggetto.Registro;
                                // After this loop, only entries whose ID equals IDIstanza are
                                // principal. With entries 1 (principal) and 2 and IDIstanza 2,
                                // entry 1 loses the flag and entry 2 gains it. When IDIstanza is 0
                                // or less, the flags are left as they are.
                                if (IDIstanza > 0)
                                {
                                    foreach (var item in clsDocumento.BusSalvataggio.ListaInfoSalvataggio)
                                    {
                                        if (item.bPrincipale)
                                        {
                                            if (item.ID != IDIstanza)
                                            {
                                                item.bPrincipale = false;
                                            }
                                        }
                                        else
                                        {
                                            if (item.ID == IDIstanza)
                                            {
                                                item.bPrincipale = true;
                                            }
                                        }
                                    }  
                                }

                                //Controllo se ho almeno un istanza con tutti i campi Busclient
                                Istanziata = false;
                                // Objects doc_mag and prima_nota, compared case-insensitively
                                // through ToLower, skip the field check and count as instantiated.
                                if (!(clsDocumento.BusSalvataggio.CodiceOggetto.ToLower() == "doc_mag"
                                    || clsDocumento.BusSalvataggio.CodiceOggetto.ToLower() == "prima_nota"))
                                {
                                    // The object's save fields form a comma-separated list; Split
                                    // does not trim, so each name must match a key exactly apart
                                    // from case.
                                    var CampiOggetto = GestoreFramework.ClsBusOggetti.GetByPK(clsDocumento.BusSalvataggio.CodiceOggetto).CampiSalvataggioDoc;
                                    var Tabella = CampiOggetto.Split(',').ToList();
                                    foreach (var item in clsDocumento.BusSalvataggio.ListaInfoSalvataggio)
                                    {
                                        //Controllo se è una base
                                        if (item.bPrincipale)
                                        {
                                            // A principal entry qualifies when it holds every
                                            // object field and no key outside the base fields plus
                                            // the object fields. With object fields A,B and base
                                            // field ID, keys {a, b, id} qualify, {a} fails the
                                            // first test, and {a, b, x} fails the second.
                                            Istanziata = true;
                                            foreach(var campo in Tabella)
                                            {
                                                // FirstOrDefault returns null when no key matches
                                                // the field, which marks the field as missing.
                                                if (item.ListCampiValore.Keys.FirstOrDefault(x => string.Compare(x, campo, StringComparison.OrdinalIgnoreCase) == 0) == null)
                                                {
                                                    Istanziata = false;
                                                    break;
                                                }
                                            }

                                            if (Istanziata)
                                            {
                                                var CampiBase = GestoreFramework.ClsInfoBus.CampiBaseBusSalvatggioDoc();

                                                foreach (var campo in item.ListCampiValore.Keys)
                                                {
                                                    var campoEsisteInBase = CampiBase.FirstOrDefault(x => string.Compare(x, campo, StringComparison.OrdinalIgnoreCase) == 0);
                                                    var campoEsisteInOggeto = Tabella.FirstOrDefault(x => string.Compare(x, campo, StringComparison.OrdinalIgnoreCase) == 0);
                                                    if (campoEsisteInBase == null && campoEsisteInOggeto == null)
                                                    {
                                                        Istanziata = false;
                                                        break;
                                                    }
                                                }

                                                // The first qualifying principal entry ends the
                                                // search; otherwise the next principal entry resets
                                                // the flag to true and is tested in turn, so the
                                                // result reflects the last one examined.
                                                if(Istanziata == true)
                                                {
                                                    break;
                                                }
                                            }
                                            
                                            
                                        }
                                    }
                                }
                                else
                                {
                                    Istanziata = true;
                                }
                                


                                if(Istanziata == true)
                                {
                                    // The document's attributes are updated from the object
                                    // mapping, and the detail text explains any failure.
                                    bEsitoAB = clsDocumento.AggiornaAtributiDaMappatura(out DescrizionePartecolare);
                                }
                                else
                                {
                                    // No complete principal instance: this counts as a mapping
                                    // failure, and the message names the object code.
                                    DescrizionePartecolare = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.abIstanziataPerNON, clsDocumento.BusSalvataggio.CodiceOggetto);
                                    bEsitoAB = false;
                                }
                                

                                if (bEsitoAB)
                                {
                                    NumElaborazioniOK++;
                                }
                                else
                                {
                                    // After a mapping failure, the base tables are still applied,
                                    // but their result only adds a note. bEsitoAB stays false, so
                                    // the document is not saved and the error line is logged.
                                    NumElaborazioniConAnomALieAssociazione++;
                                    string Descrizione = "";
                                    if (clsDocumento.AggiornaAtributiDaTabelleBase(out Descrizione))
                                    {
                                        DescrizionePartecolare += Environment.NewLine + "Aggiornate tabelle di base.";
                                    }
                                }
                                //Finito di calcolare metto il flag a false
                                clsDocumento.aggiornaBusSalvataggioDoc = false;

                            }
                            else
                            {
                                bEsitoAB = false;
                                // The category has no object type for this company and object; the
                                // error is logged and no counter changes.
                                DescrizionePartecolare = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.abLaCategoriaNonE_Mappata);
                            }
                        }
                        else 
                        {
                            // Used when the document has no save info or no object is selected;
                            // the outcome goes to the base-table success or failure counter.
                            bEsitoAB = clsDocumento.AggiornaAtributiDaTabelleBase(out DescrizionePartecolare);
                            if (bEsitoAB)
                            {
                                NumElaborazioniOkSoloATB++;
                            }
                            else
                            {
                                NumEleborazioniFallite++;
                            }
                        }
                        {
                            // Only successful updates are saved, FE documents through
                            // SalvaDocumentoByFE and all others through SalvaDocumento. A failed
                            // save appends an error, but the success counter has already been
                            // incremented.
                            if (bEsitoAB)
                            {
                                if(clsDocumento.IsFE)
                                {
                                    if(!clsDocumento.SalvaDocumentoByFE())
                                    {
                                        DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreNelMigliorameniAttributi);
                                    }
                                }
                                else if (!clsDocumento.SalvaDocumento())
                                {
                                    DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreNelMigliorameniAttributi);
                                }

                            }
                            else
                            {
                                // The failure line carries the per-document detail from whichever
                                // update path ran.
                                DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LaFunzioneInternaSiaConclusaConErronei, DescrizionePartecolare);
                            }
                        }
                    }
                    else
                    {
                        // The document could not be loaded; only this message is logged for it.
                        DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DocumentoNonE_OImmaginePresenteCartelloneBruciato);
                    }

                    // The loop runs on the UI thread, so pumping messages here repaints the
                    // progress bar and log, and also lets other UI events, such as menu clicks,
                    // run between documents.
                    Application.DoEvents();
                    if (!bcontinua)
                        return;

                    // The whole log is rewritten after each document, and the caret is moved to
                    // the end so the newest lines stay visible.
                    txtRisultato.Text = DescrizioneCompleta;
                    txtRisultato.SelectionStart = txtRisultato.Text.Length;
                    txtRisultato.ScrollToCaret();
                    txtRisultato.Refresh();
                }
                // Summary lines appear only for non-zero counters; 3 mapping successes and 1
                // fallback produce exactly two lines.
                if (NumElaborazioniOK > 0)
                {
                    DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NumeroAttributiModificati, NumElaborazioniOK.ToString());
                }
                if (NumElaborazioniOkSoloATB > 0)
                {
                    DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NumeroAttributiModificatitableBase, NumElaborazioniOkSoloATB.ToString());
                }
                if (NumElaborazioniConAnomALieAssociazione > 0)
                {
                    DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NumeroAttributiModificatiConErronei, NumElaborazioniConAnomALieAssociazione.ToString());
                }
                if (NumEleborazioniFallite > 0)
                {
                    DescrizioneCompleta += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreNelMigliaramenettoAttributi, NumEleborazioniFallite.ToString());
                }
                // The final text includes the summary lines appended after the loop.
                txtRisultato.Text = DescrizioneCompleta;
                txtRisultato.SelectionStart = txtRisultato.Text.Length;
                txtRisultato.ScrollToCaret();
                txtRisultato.Refresh();
            }
            catch (Exception ex)
            {
                // An exception stops processing at the current document; documents already saved
                // stay saved.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_violazione_accesso);
            }
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            // Counters and log text are locals of AggiornaAttributi, so clearing the box here
            // gives each run a clean display.
            txtRisultato.Text = "";
            AggiornaAttributi();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void cmbCambiaCategoria_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            // The event can fire while binding with no selection; in that case the object combo is
            // left as it was.
            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                return;

            string cod = cmbCambiaCategoria.SelectedValue.ToString();
            int codCategoria = 0;
            int.TryParse(cod, out codCategoria);
            List<string> ListaOggetti = new List<string>();
            // Objects are looked up only when the company label is not empty; otherwise the combo
            // is bound to an empty list.
            if (!string.IsNullOrEmpty(lblAziendaGestionale.Text))
                ListaOggetti = GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.GetOggettiByCodCategoria(codCategoria, lblAziendaGestionale.Text);
            

            cmbOggetto.DisplayMember = "CodOggetto";
            cmbOggetto.ValueMember = "CodOggetto";
            cmbOggetto.DataSource = ListaOggetti;
            // The combo is re-enabled on every change because a previous category without objects
            // may have disabled it.
            cmbOggetto.Enabled = true;
            // With no objects, the combo shows a message and is disabled; its SelectedValue is
            // then null, which sends processing down the base-table path.
            if (ListaOggetti.Count == 0)
            {
                cmbOggetto.SelectedIndex = -1;
                cmbOggetto.Text = "Categoria non associata al gestionale.";
                cmbOggetto.Enabled = false;
            }
        }

        private void radButton1_Click(object sender, EventArgs e)
        {
            // Sets the flag to false; the processing loop tests its own local flag.
            bcontinuaElaborazione = false;
        }

        protected override void Dispose(bool disposing)
        {
            // Components registered in the container are disposed with the form, before the base
            // class releases the rest.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout and wires Load, both menu item clicks and the category change handler;
        /// the form is a fixed-border window centred on its parent.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AggiornaAttributi));
            this.prBarElaborazione = new Telerik.WinControls.UI.RadProgressBar();
            this.txtRisultato = new Telerik.WinControls.UI.RadTextBox();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.cmbCambiaCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggetto = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.lblAziendaGestionale = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.lblDittagestionale = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRisultato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCambiaCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAziendaGestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDittagestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // prBarElaborazione
            // 
            this.prBarElaborazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarElaborazione.Dash = true;
            this.prBarElaborazione.ImageIndex = -1;
            this.prBarElaborazione.ImageKey = "";
            this.prBarElaborazione.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.prBarElaborazione.Location = new System.Drawing.Point(10, 99);
            this.prBarElaborazione.Name = "prBarElaborazione";
            this.prBarElaborazione.SeparatorColor1 = System.Drawing.Color.OrangeRed;
            this.prBarElaborazione.SeparatorColor2 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor3 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor4 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorWidth = 2;
            this.prBarElaborazione.Size = new System.Drawing.Size(508, 23);
            this.prBarElaborazione.Step = 1;
            this.prBarElaborazione.StepWidth = 10;
            this.prBarElaborazione.TabIndex = 0;
            // 
            // txtRisultato
            // 
            this.txtRisultato.AutoScroll = true;
            this.txtRisultato.Location = new System.Drawing.Point(12, 128);
            this.txtRisultato.Multiline = true;
            this.txtRisultato.Name = "txtRisultato";
            this.txtRisultato.RootElement.StretchVertically = true;
            this.txtRisultato.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtRisultato.Size = new System.Drawing.Size(506, 132);
            this.txtRisultato.TabIndex = 2;
            this.txtRisultato.TabStop = false;
            this.txtRisultato.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(531, 27);
            this.radMenu.TabIndex = 7;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Elabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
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
            // cmbCambiaCategoria
            // 
            this.cmbCambiaCategoria.DropDownAnimationEnabled = true;
            this.cmbCambiaCategoria.Location = new System.Drawing.Point(129, 55);
            this.cmbCambiaCategoria.Name = "cmbCambiaCategoria";
            this.cmbCambiaCategoria.ShowImageInEditorArea = true;
            this.cmbCambiaCategoria.Size = new System.Drawing.Size(389, 16);
            this.cmbCambiaCategoria.TabIndex = 8;
            this.cmbCambiaCategoria.ThemeName = "ThemeBF";
            this.cmbCambiaCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCambiaCategoria_SelectedIndexChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(11, 55);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(55, 16);
            this.radLabel3.TabIndex = 25;
            this.radLabel3.Text = "Categoria";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 77);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(101, 16);
            this.radLabel1.TabIndex = 27;
            this.radLabel1.Text = "Oggetto gestionale";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // cmbOggetto
            // 
            this.cmbOggetto.DropDownAnimationEnabled = true;
            this.cmbOggetto.Location = new System.Drawing.Point(130, 77);
            this.cmbOggetto.Name = "cmbOggetto";
            this.cmbOggetto.ShowImageInEditorArea = true;
            this.cmbOggetto.Size = new System.Drawing.Size(388, 16);
            this.cmbOggetto.TabIndex = 26;
            this.cmbOggetto.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 33);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(102, 16);
            this.radLabel2.TabIndex = 28;
            this.radLabel2.Text = "Azienda gestionale";
            // 
            // lblAziendaGestionale
            // 
            this.lblAziendaGestionale.Location = new System.Drawing.Point(129, 33);
            this.lblAziendaGestionale.Name = "lblAziendaGestionale";
            this.lblAziendaGestionale.Size = new System.Drawing.Size(120, 16);
            this.lblAziendaGestionale.TabIndex = 29;
            this.lblAziendaGestionale.Text = "XXXXXXXXXXXXXXX";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(255, 33);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(84, 16);
            this.radLabel4.TabIndex = 30;
            this.radLabel4.Text = "Ditta gestionale";
            // 
            // lblDittagestionale
            // 
            this.lblDittagestionale.Location = new System.Drawing.Point(348, 33);
            this.lblDittagestionale.Name = "lblDittagestionale";
            this.lblDittagestionale.Size = new System.Drawing.Size(120, 16);
            this.lblDittagestionale.TabIndex = 29;
            this.lblDittagestionale.Text = "XXXXXXXXXXXXXXX";
            // 
            // frm_AggiornaAttributi
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(531, 272);
            this.Controls.Add(this.lblDittagestionale);
            this.Controls.Add(this.radLabel4);
            this.Controls.Add(this.lblAziendaGestionale);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.cmbOggetto);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.cmbCambiaCategoria);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.txtRisultato);
            this.Controls.Add(this.prBarElaborazione);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frm_AggiornaAttributi";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "AGGIORNA ATTRIBUTI";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_AggiornaAttributi_Load);
            ((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRisultato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCambiaCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAziendaGestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDittagestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
