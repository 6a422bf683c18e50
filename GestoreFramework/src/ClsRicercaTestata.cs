/*
 * Stores a saved search header with its detail filters, validates and persists them through the DB
 * layer, and runs the search over one or more categories. Insert and Update validate, renumber and
 * reinsert every filter while rebuilding CodificaQuery, and write the header; Insert first inserts
 * the header to obtain its key. A search starts from CreateFiltroFisso, which builds the company,
 * revision and "S" filters once; getFiltroCategoria copies them per category and adds expiry and
 * "M" filters, then Ricerca or EseguiRicercaEstesaWcf query each category according to the user's
 * permission. Most methods report failures through GeneraErrore and return -1, false, null or an
 * empty list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using DB;

namespace GestoreFramework
{
    public class ClsRicercaTestata : Cls_Base
    {
        /// <summary>
        /// Sender used for error reporting by the static methods GetDB, GetAllCollection and
        /// GetByPk, which have no instance and so cannot use senderPerGestore; it stays null unless
        /// a caller assigns it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsRicercaTestata";

        /// <summary>
        /// Values for TipoQuery; the search code compares TipoQuery with "OR" after Trim and
        /// ToUpper and treats any other value the way it treats "AND".
        /// </summary>
        public static class tipoQuery
        {
            public const string AND = "AND";
            public const string OR = "OR";
        }

        /// <summary>
        /// Detail filters owned by this header. Their Tipo codes drive different steps: "C"
        /// supplies the category list in GetListaCategorie, "S" becomes a filter in
        /// CreateFiltroFisso and "M" is resolved per category in getFiltroCategoria. Only entries
        /// with selected set take part in a search, and saving through AggiornaCollezioneFiltri
        /// sets selected on all of them.
        /// </summary>
        public ClsRicercaDettaglio_Collection collFiltri;

        #region COSTRUTTORI

        public ClsRicercaTestata() { }

        public ClsRicercaTestata(object sender)
            : base(sender)
        {
        }
        #endregion COSTRUTTORI

        #region PROPRIETA
        public int? IdTestataRicerca { get; set; }
        public string Descrizione { get; set; }
        public string TipoQuery { get; set; }
        public string CodificaQuery { get; set; }
        public bool VisualizzaRevisioni { get; set; }
        public bool VisualizzaScaduti { get; set; }
        #endregion PROPRIETA

        #region METODI PRIVATI

        /// <summary>
        /// Builds a business object from a DB record. The two flags are stored as text: exactly "S"
        /// maps to true and any other value, including null, maps to false. On failure it reports
        /// through senderStatico and returns null.
        /// </summary>
        private static ClsRicercaTestata GetDB(RicercaTestata db)
        {
            string NomeMetodo = "GetDB";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsRicercaTestata cls = new ClsRicercaTestata();
                cls.IdTestataRicerca = db.IdTestataRicerca;
                cls.Descrizione = db.Descrizione;
                cls.TipoQuery = db.TipoQuery;
                cls.CodificaQuery = db.CodificaQuery;
                if (db.VisualizzaRevisioni == "S")
                {
                    cls.VisualizzaRevisioni = true;
                }
                else
                {
                    cls.VisualizzaRevisioni = false;
                }

                if (db.VisualizzaScaduti == "S")
                {
                    cls.VisualizzaScaduti = true;
                }
                else
                {
                    cls.VisualizzaScaduti = false;
                }

                return cls;

            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// RENDE VALIDO CLS TEST
        /// </summary>
        /// <returns></returns>
        private RicercaTestata ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Inverse of GetDB: copies the header fields into a new DB record and writes each
                // flag back as "S" or "N".
                RicercaTestata rTestata = new RicercaTestata();
                rTestata.IdTestataRicerca = this.IdTestataRicerca;
                rTestata.Descrizione = this.Descrizione;
                rTestata.TipoQuery = this.TipoQuery;
                rTestata.CodificaQuery = this.CodificaQuery;
                if (this.VisualizzaRevisioni == true)
                {
                    rTestata.VisualizzaRevisioni = "S";
                }
                else
                {
                    rTestata.VisualizzaRevisioni = "N";
                }

                if (this.VisualizzaScaduti == true)
                {
                    rTestata.VisualizzaScaduti = "S";
                }
                else
                {
                    rTestata.VisualizzaScaduti = "N";
                }
                return rTestata;

            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return null;
            }
        }
        #endregion METODI PRIVATI

        #region METODI PUBBLICI
        /// <summary>
        /// Creates a new header. Validation runs with bElaborazione false, so an empty Descrizione
        /// is rejected. The new key is copied back to this object before the filters are saved
        /// because AggiornaCollezioneFiltri stamps it on each detail, and the header is then
        /// updated so the CodificaQuery built from the filters is stored. The result is that of the
        /// final Update, or -1.
        /// </summary>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (!this.Valida(false))
                {
                    return -1;
                }

                RicercaTestata rTestata = this.ValorizzaRecordByDB();
                // The key is the current maximum plus one, for example 8 when GetMax returns 7.
                rTestata.IdTestataRicerca = DB.RicercaTestata.GetMax() + 1;

                rTestata.Insert();
                this.IdTestataRicerca = rTestata.IdTestataRicerca;

                this.AggiornaCollezioneFiltri(rTestata);

                return rTestata.Update();
            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return -1;
            }
        }

        /// <summary>
        /// Saves an existing header: validates, rebuilds the detail filters and CodificaQuery, and
        /// only then writes the header; a failed filter insert returns -1 before the header is
        /// written.
        /// </summary>
        public int Update()
        {
            string NomeMetodo = "Update";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (!this.Valida(false))
                {
                    return -1;
                }

                RicercaTestata rTestata = this.ValorizzaRecordByDB();
                if (!this.AggiornaCollezioneFiltri(rTestata))
                {
                    return -1;
                }

                return rTestata.Update();
            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return -1;
            }
        }

        /// <summary>
        /// Replaces the stored filters of the header with the current collFiltri: CodificaQuery is
        /// cleared and DeleteAll is called on the record before each filter is renumbered and
        /// reinserted. Only the in-memory record receives the new CodificaQuery, so callers persist
        /// it with Update. A null collFiltri leaves CodificaQuery empty and returns true.
        /// </summary>
        private bool AggiornaCollezioneFiltri(RicercaTestata rTestata)
        {
            string NomeMetodo = "AggiornaCollezioneFiltri";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                rTestata.CodificaQuery = "";
                rTestata.DeleteAll();

                int progressivo = 0;
                if (collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio clsRD in this.collFiltri)
                    {
                        // Numbers follow list order starting at 1, and every saved filter is
                        // marked selected, so after a save all of them take part in searches. An
                        // insert returning -1 stops the loop and returns false, leaving the later
                        // filters not inserted.
                        progressivo++;
                        clsRD.IdTestataRicerca = rTestata.IdTestataRicerca;
                        clsRD.IdProgressivo = progressivo;
                        clsRD.selected = true;

                        if (clsRD.Insert() == -1)
                        {
                            return false;
                        }

                        // The separator is TipoQuery padded with spaces and is added only before
                        // the second and later numbers: with TipoQuery "AND" and three filters
                        // CodificaQuery becomes "1 AND 2 AND 3".
                        if (!string.IsNullOrEmpty(rTestata.CodificaQuery))
                        {
                            rTestata.CodificaQuery = rTestata.CodificaQuery + " " + rTestata.TipoQuery + " ";
                        }

                        rTestata.CodificaQuery = rTestata.CodificaQuery + clsRD.IdProgressivo;

                    } //fine-for
                }

                return true;

            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return false;
            }
        }

        /// <summary>
        /// No validation runs before deleting, and the header Delete is attempted only when
        /// DeleteAll on the record did not return -1.
        /// </summary>
        public int Delete()
        {
            string NomeMetodo = "Delete";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                RicercaTestata rTestata = ValorizzaRecordByDB();
                if (rTestata.DeleteAll() == -1)
                {
                    return -1;
                }

                return rTestata.Delete();
            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return -1;
            }
        }

        /// <summary>
        /// Checks the header and reports the first problem through GeneraErrore, returning false.
        /// bElaborazione true skips the empty-description check and is passed on to each selected
        /// filter's own Valida. The checks run in this order: description present, description not
        /// used by another header, at least one filter, every selected filter valid, at most one
        /// "C" filter.
        /// </summary>
        public bool Valida(bool bElaborazione)
        {
            string NomeMetodo = "Valida";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //Controlli di validazione formali sui campi presenti nel form.
                if (!bElaborazione && string.IsNullOrEmpty(Descrizione))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il campo descrizione ricerca deve essere valorizzato.", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    return false;
                }

                //Controllo che la descrizione non sia stata già utilizzata in un altra ricerca.
                DB.RicercaTestata_Collection collDb = DB.RicercaTestata.GetByDescrizione(Descrizione);
                // A matching description blocks a new header (null key) outright; for an existing
                // one it blocks only when a match has a different key. Example: editing header 5
                // passes when the only match is 5 and fails if header 9 uses the same text.
                if (collDb != null && collDb.Count > 0)
                {
                    //Se idtestataRicerca è null significa che è un inserimento e quindi essendo già presente nel db
                    //un record con la stessa descrizione posso ritornare false.
                    if (IdTestataRicerca == null)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                            "Attenzione esiste già una ricerca con la stessa descrizione.", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                        return false;
                    }

                    foreach (DB.RicercaTestata rdb in collDb)
                    {
                        if (rdb.IdTestataRicerca != IdTestataRicerca)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                                "Attenzione esiste già una ricerca con la stessa descrizione.", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                            return false;
                        }
                    }
                }

                //Controllo sulla presenza dei filtri da inserire sulla ricerca.

                if (this.collFiltri == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Attenzione non sono stati inseriti filtri per la ricerca.", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    return false;
                }

                // An empty list is rejected like a null one, so Insert and Update never proceed
                // without filters.
                if (this.collFiltri.Count == 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Attenzione non sono stati inseriti filtri per la ricerca.", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    return false;
                }

                //Se sono stati inseriti i filtri devo controllare la loro correttezza.
                foreach (ClsRicercaDettaglio clsRD in this.collFiltri)
                {
                    // Unselected filters are not validated.
                    if (clsRD.selected)
                    {
                        if (!clsRD.Valida(bElaborazione))
                        {
                            return false;
                        }
                    }
                }

                //Controllo che non ci siano più set di categorie di ricerca selezionati.
                int nSelectionCat = 0;
                // Counts "C" filters whether selected or not, so two category filters fail even if
                // one is unselected; on a validated header GetListaCategorie therefore has at most
                // one to choose from.
                foreach (ClsRicercaDettaglio clsRD in this.collFiltri)
                {
                    if (clsRD.Tipo == "C")
                    {
                        nSelectionCat++;
                    }
                }

                if (nSelectionCat > 1)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                           "Attenzione ci sono più filtri di tipo categoria per la ricerca.", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    return false;
                }


                return true;
            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return false;
            }
        }
        #endregion METODI PUBBLICI

        #region METODI STATICI

        /// <summary>
        /// Restituisce tutte le righe della ricerca censite a sistema
        /// </summary>
        /// <returns></returns>
        public static ClsRicercaTestata_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Headers are read ordered by Descrizione and each is converted with GetDB; a null
                // result from the DB layer gives an empty collection, while an exception gives
                // null.
                DB.RicercaTestata_Collection coll = DB.RicercaTestata.GetAllCollection_Ord("Descrizione");
                ClsRicercaTestata_Collection collCls = new ClsRicercaTestata_Collection();
                if (coll != null)
                {
                    foreach (DB.RicercaTestata rdb in coll)
                    {
                        collCls.Add(ClsRicercaTestata.GetDB(rdb));  
                    }
                }
                return collCls;
            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// Returns null both when no record has the key and when the lookup fails; only the latter
        /// reports an error, through senderStatico.
        /// </summary>
        public static ClsRicercaTestata GetByPk(int IdTestataRicerca)
        {
            string NomeMetodo = "GetAllCollection";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                RicercaTestata rTestata = DB.RicercaTestata.GetByPk(IdTestataRicerca);
                if (rTestata != null)
                {
                    return ClsRicercaTestata.GetDB(rTestata);    
                }
                return null;
            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// Decides whether the current login may edit searches. Three gates apply in order: the
        /// machine must not be enabled for the PreserveIncrementale module, a search group code
        /// must be configured in the parameters, and the login must belong to that group. The first
        /// two set Errore to a message; missing membership returns false with Errore empty, so an
        /// empty Errore does not by itself mean the check passed.
        /// </summary>
        public static bool IsUtenteAbilitatoEditRicerche(out string Errore)
        {
            ClsSecurity certSecurity = new ClsSecurity(null);
            // Being enabled for this module turns editing off.
            if (certSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.PreserveIncrementale))
            {
                Errore = "Funzione non attivabile.";
                return false;
            }

            Errore = "";

            ClsParametri clsParametri = ClsParametri.GetRecordParametri();
            if (string.IsNullOrEmpty(clsParametri.CodGruppoRicerca))
            {
                Errore = "Gruppo abilitato alla gestione delle ricerche non censito.";
                return false;
            }
            else
            {
                // The login's group memberships are filtered to the configured code; one match is
                // enough.
                var collGruppi = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == clsParametri.CodGruppoRicerca);
                if (collGruppi == null|| collGruppi.Count==0)
                {
                    //Non sono abilitato alla ricerca ne alla consultazione
                    return false;
                }
            }

            return true;
        }

        #endregion METODI STATICI

        /// <summary>
        /// Ricerca di selezione per le categorie
        /// '@paramCount ci dice se è una selezine o una ricerca di count
        /// </summary>
        /// <returns></returns>

        public List<ClsRicercaRisultati> EseguiRicerca(bool Count, int? idCategoria)
        {
            // The row limit comes from the grid parameter and falls back to 0 when it has no
            // value.
            int top = 0;
            if (ClsParametri.GetTopGriglia().HasValue)
            {
                top = ClsParametri.GetTopGriglia().Value;
            }
            return EseguiRicerca(Count, idCategoria, top);
        }

        /// <summary>
        /// Plain search: delegates to Ricerca with isRicercaEstesa false.
        /// </summary>
        public List<ClsRicercaRisultati> EseguiRicerca(bool Count, int? idCategoria, int top)
        {
            return Ricerca(Count, idCategoria,  top,false);
        }

        /// <summary>
        /// Lets the caller choose the extended record query in Ricerca through isRicercaEstesa.
        /// </summary>
        public List<ClsRicercaRisultati> EseguiRicerca(bool Count, int? idCategoria, int top, bool isRicercaEstesa)
        {
            return Ricerca(Count, idCategoria, top, isRicercaEstesa);
        }

        /// <summary>
        /// Single-category variant of Ricerca that always loads rows through RicercaEstesaWcf, with
        /// no row limit and no count-only mode. Permission handling, filter building and the rule
        /// for keeping empty results match Ricerca, though the Dettaglio messages differ in
        /// wording. Any exception returns an empty list.
        /// </summary>
        public List<ClsRicercaRisultati> EseguiRicercaEstesaWcf(int idCategoria)
        {
            string NomeMetodo = "EseguiRicercaEstesaWcf";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                List<string> listCategoria = new List<string>();
                listCategoria.Add(idCategoria.ToString());

                int idProgressivo = 0;
                // The fixed filters and the last progressive number they used are built once;
                // getFiltroCategoria works on a copy of the list, so per-category additions do not
                // change it.
                List<ClsFiltroGenerico> filtriFisso = CreateFiltroFisso(out idProgressivo);

                List<ClsRicercaRisultati> lisrRisultati = new List<ClsRicercaRisultati>();
                foreach (string codice in listCategoria)
                {
                    if (codice != string.Empty)
                    {
                        ClsRicercaRisultati clsResult = new ClsRicercaRisultati();
                        clsResult.codCategoria = Convert.ToInt32(codice);
                        clsResult.permesso = ClsUtenteVisibilita.GetPermessoUtenteCategoria(clsResult.codCategoria);

                        clsResult.Categoria = EntityDinamica.TrovaNomeCategoria(clsResult.codCategoria);
                        clsResult.numElementiTrovati = 0;
                        if (clsResult.permesso == ClsStrutture.enumPermessi.NoPermessi)
                        {
                            clsResult.Dettaglio = "Non si hanno i permessi per la categoria!";
                        }
                        else
                        {
                            bool bCompletaVisibilita = true;
                            // Every category starts numbering from the same value because
                            // getFiltroCategoria advances the counter it receives by reference.
                            int localIdProgressivo = idProgressivo;
                            bool bEffettuaSelect = true;
                            string localDescrizione = "";
                            var localFiltro = getFiltroCategoria(filtriFisso, clsResult.codCategoria, ref localIdProgressivo,
                                                                            ref localDescrizione, ref bEffettuaSelect);
                            clsResult.Dettaglio = localDescrizione;

                            if (bEffettuaSelect) //Se ci sono errori nei filtri non effettuo la ricerca.
                            {
                                //comunico che non ho la completa visibilità ed effettuo la query solo sui dati 
                                //a cui l'utente può accedere
                                if (clsResult.permesso == ClsStrutture.enumPermessi.PermessiParziali)
                                {
                                    bCompletaVisibilita = false;
                                    clsResult.Dettaglio = "Non si ha la completa visilità sulla categoria!";
                                }

                                //effettuo le ricerca e se non ritorna risultati non presento niente
                                if (clsResult.permesso != ClsStrutture.enumPermessi.NoPermessi)
                                {
                                    // No row limit is passed here, and the count is taken from the
                                    // returned table.
                                    clsResult.dtCategoria = EntityDinamica.RicercaEstesaWcf(clsResult.codCategoria, localFiltro, "AND", bCompletaVisibilita, ClsFramework.Login);
                                    clsResult.numElementiTrovati = clsResult.dtCategoria.Rows.Count;
                                }

                            }
                        }

                        string strVisualizzaSenzaRisultati = string.Empty;
                        ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PersVisualizzaRicercheSenzaRisultati, ClsFramework.CodiceDitta, ClsFramework.Login, out strVisualizzaSenzaRisultati);
                        // Same rule as in Ricerca for keeping a category with no rows; the
                        // personalization value is read again for each category.
                        if (clsResult.numElementiTrovati != 0)
                        {
                            lisrRisultati.Add(clsResult);
                        }
                        else if (strVisualizzaSenzaRisultati.ToUpper() == "S" || string.IsNullOrEmpty(strVisualizzaSenzaRisultati))
                        {
                            lisrRisultati.Add(clsResult);
                        }

                    }
                    //end foreach
                }
                return lisrRisultati;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return new List<ClsRicercaRisultati>();
            }
        }

        /// <summary>
        /// Searches the given category, or the categories from GetListaCategorie when idCategoria
        /// is null, returning one result per category kept. For each one it reads the user's
        /// permission and the name and builds that category's filters; unless the permission is
        /// NoPermessi or a filter error cleared bEffettuaSelect, it counts matches or loads up to
        /// top rows with the plain or extended query. The joiner passed to EntityDinamica is always
        /// "AND"; TipoQuery only shapes how filters are numbered into Progressivo groups.
        /// </summary>
        private List<ClsRicercaRisultati> Ricerca(bool Count, int? idCategoria, int top, bool isRicercaEstesa)
        {
            string NomeMetodo = "EseguiRicerca";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                List<string> listCategoria = new List<string>();
                if (idCategoria != null)
                {
                    listCategoria.Add(idCategoria.Value.ToString());
                }
                else
                {
                    listCategoria = GetListaCategorie();
                }

                int idProgressivo = 0;
                List<ClsFiltroGenerico> filtriFisso = CreateFiltroFisso(out idProgressivo);

                List<ClsRicercaRisultati> lisrRisultati = new List<ClsRicercaRisultati>();
                foreach (string codice in listCategoria)
                {
                    // Skips empty codes, such as the trailing item that Split returns when a
                    // category list ends with ';', for example "3;7;".
                    if (codice != string.Empty)
                    {
                        ClsRicercaRisultati clsResult = new ClsRicercaRisultati();
                        // A code that is not a number throws here, and the catch then returns an
                        // empty list, discarding results already built for earlier categories.
                        clsResult.codCategoria = Convert.ToInt32(codice);
                        clsResult.permesso = ClsUtenteVisibilita.GetPermessoUtenteCategoria(clsResult.codCategoria);

                        clsResult.Categoria = EntityDinamica.TrovaNomeCategoria(clsResult.codCategoria);
                        clsResult.numElementiTrovati = 0;
                        if (clsResult.permesso == ClsStrutture.enumPermessi.NoPermessi)
                        {
                            clsResult.Dettaglio = "Non si hanno permessi per la categoria";
                        }
                        else
                        {
                            bool bCompletaVisibilita = true;
                            int localIdProgressivo = idProgressivo;
                            bool bEffettuaSelect = true;
                            string localDescrizione = "";
                            var localFiltro = getFiltroCategoria(filtriFisso, clsResult.codCategoria, ref localIdProgressivo,
                                                                            ref localDescrizione, ref bEffettuaSelect);
                            clsResult.Dettaglio = localDescrizione;

                            if (bEffettuaSelect) //Se ci sono errori nei filtri non effettuo la ricerca.
                            {
                                //comunico che non ho la completa visibilità ed effettuo la query solo sui dati 
                                //a cui l'utente può accedere
                                if (clsResult.permesso == ClsStrutture.enumPermessi.PermessiParziali)
                                {
                                    // With partial permission the query runs with
                                    // bCompletaVisibilita false, limited to data the user can
                                    // reach, and this message replaces any metadata messages
                                    // getFiltroCategoria put into Dettaglio.
                                    bCompletaVisibilita = false;
                                    clsResult.Dettaglio = "Attenzione, non si ha la completa visilità sulla categoria";
                                }

                                //effettuo le ricerca e se non ritorna risultati non presento niente
                                if (clsResult.permesso != ClsStrutture.enumPermessi.NoPermessi)
                                {
                                    // In count mode only numElementiTrovati is filled, from
                                    // GetValoriCount, and dtCategoria stays null; otherwise the
                                    // table is loaded and its row count becomes
                                    // numElementiTrovati.
                                    if (Count == true)
                                    {
                                        clsResult.numElementiTrovati = EntityDinamica.GetValoriCount(clsResult.codCategoria, localFiltro, "AND", bCompletaVisibilita, ClsFramework.Login);
                                    }
                                    else
                                    {
                                        if (isRicercaEstesa == true)
                                        {
                                            clsResult.dtCategoria = EntityDinamica.GetRecordRicercaEstesa(clsResult.codCategoria, localFiltro, "AND", top, bCompletaVisibilita, ClsFramework.Login);
                                        }
                                        else
                                        {
                                            clsResult.dtCategoria = EntityDinamica.GetValoriSelect(clsResult.codCategoria, localFiltro, "AND", top, bCompletaVisibilita, ClsFramework.Login);
                                        }
                                        clsResult.numElementiTrovati = clsResult.dtCategoria.Rows.Count;
                                    }

                                }
                            }
                        }

                        string strVisualizzaSenzaRisultati = string.Empty;
                        ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PersVisualizzaRicercheSenzaRisultati,ClsFramework.CodiceDitta, ClsFramework.Login, out strVisualizzaSenzaRisultati);
                        // Categories with matches are always kept. One with zero matches,
                        // including one skipped for NoPermessi or a filter error, is kept only
                        // when the personalization value is "S" in any case or empty; a value of
                        // "N" drops it.
                        if (clsResult.numElementiTrovati != 0)
                        {
                            lisrRisultati.Add(clsResult);
                        }
                        else if (strVisualizzaSenzaRisultati.ToUpper() == "S" || string.IsNullOrEmpty(strVisualizzaSenzaRisultati))
                        {
                            lisrRisultati.Add(clsResult);
                        }

                    }
                    //end foreach
                }
                return lisrRisultati;
            }
            catch (Exception e)
            {
                // An exception anywhere in the loop yields an empty list rather than the partial
                // results.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return new List<ClsRicercaRisultati>();
            }
        }

        /// <summary>
        /// Builds one category's filters: a copy of the fixed filters, an expiry filter when
        /// VisualizzaScaduti is true and the category has a validity period, and one filter per
        /// mapped field of each selected "M" detail. idProgressivo comes back as the last number
        /// used, Descrizione gathers a line per unmapped metadato, and bEffettuaRicerca turns false
        /// when such a metadato occurs under AND. On an exception it returns filtriFissoDb itself,
        /// without additions.
        /// </summary>
        private List<ClsFiltroGenerico> getFiltroCategoria(List<ClsFiltroGenerico> filtriFissoDb, int idCategoria,
                                                           ref int idProgressivo, ref string Descrizione,
                                                           ref bool bEffettuaRicerca)
        {
            string NomeMetodo = "getFiltroCategoria";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);
            
            var listFiltri = new List<ClsFiltroGenerico>();
            // A new list is filled so that additions for one category never reach the fixed list
            // reused for the next category.
            foreach (ClsFiltroGenerico x in filtriFissoDb) { listFiltri.Add(x); }

            // This block sits outside the try, so an exception here reaches the caller's handler
            // instead of the catch below.
            if (this.VisualizzaScaduti == true)
            {

                ClsCategoria clsCat = new ClsCategoria(this);
                clsCat.ValorizzaClasseCategoriaByCodice(idCategoria);
                if (clsCat.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                {
                    // The cutoff is today moved back by the validity months, so 12 gives the same
                    // day one year earlier; the filter keeps rows created on or before it,
                    // formatted with the current culture's short date pattern, in a new
                    // Progressivo group.
                    DateTime dataScadenza = DateTime.Today.AddMonths(-clsCat.TestataCAT.NumeroMesiValiditaDocumenti);
                    CorpoCategoria corpoCat = clsCat.CorpoCAT.Find(c => c.Nome == "DataCreazione");
                    ClsFiltroGenerico filt = new ClsFiltroGenerico();
                    filt.NomeFiltro = corpoCat.Nome;
                    filt.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                    filt.Operatore = "<=";
                    filt.Valore = dataScadenza.ToShortDateString();
                    idProgressivo = idProgressivo + 1;
                    filt.Progressivo = idProgressivo;
                    listFiltri.Add(filt);
                }
            }

            try
            {
                // Base for OR numbering: the last number used by the fixed filters and by the
                // expiry filter, if any.
                int localIdProgressivo = idProgressivo;

                if (collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio clsRCD in this.collFiltri)
                    {
                        if (clsRCD.Tipo == "M" && clsRCD.selected == true)
                        {
                            StrutturaProspettive_Collection clsSPcoll = StrutturaProspettive.GetByCodiceMetadato(idCategoria, clsRCD.NomeMetadato);
                            if (clsSPcoll != null)
                            {

                                //Incremento indice filtro.
                                if (this.TipoQuery.Trim().ToUpper() == "OR")
                                {
                                    // Under OR every "M" filter gets the same number: the base
                                    // itself when the fixed list has more than two entries,
                                    // otherwise the base plus one. Example with revisions hidden:
                                    // CodiceDitta is 1, Ultima Revisione 2, all "S" filters 3, and
                                    // every "M" filter also 3.
                                    if (filtriFissoDb.Count > 2)
                                    {
                                        idProgressivo = localIdProgressivo;
                                    }
                                    else
                                    {
                                        idProgressivo = localIdProgressivo + 1;
                                    }
                                }
                                else
                                {
                                    // Under AND each "M" filter opens its own group, for example 3
                                    // and 4 after two fixed filters.
                                    idProgressivo = idProgressivo + 1;
                                }

                                // Every field the metadato maps to in this category gets a filter
                                // with the same operator, values and number, so together they form
                                // one group.
                                foreach (StrutturaProspettive sp in clsSPcoll)
                                {
                                    ClsFiltroGenerico filtroNew = new ClsFiltroGenerico();
                                    filtroNew.Operatore = clsRCD.Operatore;
                                    filtroNew.Valore = clsRCD.ValoreRicerca1;
                                    filtroNew.Valore2 = clsRCD.ValoreRicerca2;
                                    filtroNew.Tipo = Tipo.GetTipoGenericByLettera(sp.Tipo);
                                    filtroNew.NomeFiltro = sp.Nome;

                                    filtroNew.Progressivo = idProgressivo;

                                    listFiltri.Add(filtroNew);

                                } //fine-for
                            }
                            else
                            {

                                // No mapping for this category: a line is added to Descrizione
                                // naming the metadato by its description when it exists, or by its
                                // code otherwise.
                                ClsMetadato objMetadato = ClsMetadato.GetByPK(clsRCD.NomeMetadato);
                                if (objMetadato != null)
                                {
                                    Descrizione = Descrizione + "Il metadato: " + objMetadato.Descrizione +
                                               " non è associato alla categoria.";
                                }
                                else
                                {
                                    Descrizione = Descrizione + "Il metadato con codice : " + clsRCD.NomeMetadato +
                                                 " non è esistente.";
                                }

                                // Under OR the unmapped filter is simply left out; under AND the
                                // whole category search is cancelled through bEffettuaRicerca.
                                if (this.TipoQuery.Trim().ToUpper() == "OR")
                                {
                                    Descrizione = Descrizione + " Filtro non considerato.";
                                }
                                else
                                {
                                    Descrizione = Descrizione + " Ricerca non effettuata.";
                                    bEffettuaRicerca = false;
                                }

                                Descrizione = Descrizione + Environment.NewLine;
                            }
                        }
                    }
                }

                return listFiltri;

            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return filtriFissoDb;
            }
        }

        /// <summary>
        /// Builds the filters shared by every category and returns the last progressive number used
        /// through idProgressivo. CodiceDitta equal to the current company comes first as 1,
        /// "Ultima Revisione" = "S" follows as 2 when revisions are hidden, and each selected "S"
        /// detail adds a filter on its system field. With TipoQuery "AND", revisions hidden and two
        /// "S" filters the numbers are 1, 2, 3, 4 and idProgressivo ends at 4; with "OR" they are
        /// 1, 2, 3, 3 and it ends at 3.
        /// </summary>
        private List<ClsFiltroGenerico> CreateFiltroFisso(out int idProgressivo)
        {
            string NomeMetodo = "CreateFiltroFisso";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);
            
            List<ClsFiltroGenerico> listResult= new List<ClsFiltroGenerico>();

            try
            {
                idProgressivo = 1;
                ClsFiltroGenerico filtroNew = new ClsFiltroGenerico();
                filtroNew.NomeFiltro = "CodiceDitta";
                filtroNew.Operatore = "=";
                filtroNew.Valore = ClsFramework.CodiceDitta;
                filtroNew.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtroNew.Progressivo = idProgressivo;
                listResult.Add(filtroNew);

                if (VisualizzaRevisioni == false)
                {
                    ClsFiltroGenerico filtroNew2 = new ClsFiltroGenerico();
                    filtroNew2.NomeFiltro = "Ultima Revisione";
                    filtroNew2.Tipo = Tipo.GetTipoGenericByLettera("A");
                    filtroNew2.Operatore = "=";
                    filtroNew2.Valore = "S";
                    //Incremento l'indice del filtro.

                    idProgressivo = idProgressivo + 1;

                    filtroNew2.Progressivo = idProgressivo;
                    listResult.Add(filtroNew2);


                }


                int localIdProgressivo = idProgressivo;

                if (collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio clsRCD in this.collFiltri)
                    {
                        if (clsRCD.Tipo == "S" && clsRCD.selected == true)
                        {
                            //Incremento indice filtro.
                            if (this.TipoQuery.Trim().ToUpper() == "OR")
                            {
                                idProgressivo = localIdProgressivo + 1;
                            }
                            else
                            {
                                idProgressivo = idProgressivo + 1;
                            }

                            ClsFiltroGenerico filtroNew3 = new ClsFiltroGenerico();
                            filtroNew3.Operatore = clsRCD.Operatore;
                            filtroNew3.Valore = clsRCD.ValoreRicerca1;
                            filtroNew3.Valore2 = clsRCD.ValoreRicerca2;
                            // The type is looked up from the system field name and then converted
                            // from its letter code.
                            filtroNew3.Tipo = Tipo.GetTipoGenericByLettera(Tipo.GetTipoCampoSistema(clsRCD.NomeCampoSistema));
                            filtroNew3.NomeFiltro = clsRCD.NomeCampoSistema;

                            filtroNew3.Progressivo = idProgressivo;

                            listResult.Add(filtroNew3);
                        }
                    }

                }
                return listResult;

            }
            catch (System.Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                // On failure the counter is reset to 0 and the filters built so far are returned;
                // the out parameter has to be set on this path as well.
                idProgressivo = 0;
                return listResult;
            }
        }

        /// <summary>
        /// Returns the category codes to search, as strings. The first selected "C" detail wins and
        /// its ElencoCategorie is split on ';', so "3;7" gives "3" and "7"; when there is none, or
        /// its list is blank, every category header is used in Descrizione order. An exception
        /// returns whatever list was built, which may be empty.
        /// </summary>
        private List<string> GetListaCategorie()
        {
            string NomeMetodo = "GetListaCategorie";
            string Chiamante = ClsRicercaTestata.GetChiamante(NomeClasse, NomeMetodo);

            List<string> collListaCategorie = new List<string>();

            try
            {

                //verifico che non sia stato selezionato un filtro di tipo categorie
                string listaCategorie = string.Empty;
                if (collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio clsRD in collFiltri)
                    {
                        if (clsRD.Tipo == "C" && clsRD.selected)
                        {
                            listaCategorie = clsRD.ElencoCategorie;
                            break;
                        }
                    }
                }

                if (listaCategorie.Trim() != string.Empty)
                {
                    collListaCategorie = listaCategorie.Split(';').ToList();
                }
                else
                {
                    //Se non l'ha selezionato lo aggiungo a tutte le categorie

                    List<TestaCategoria> listaTest = ClsCategoria.GetTestateOrderBy("Descrizione");
                    if (listaTest != null)
                    {
                        collListaCategorie = listaTest.Select(x => x.Codice.Value.ToString()).ToList();
                    }
                }
                return collListaCategorie;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return collListaCategorie;
            }
        }
    }
}
