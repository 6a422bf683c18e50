/*
 * Holds the business keys of an archived document as a list of ClsInfoSalvataggio entries, each
 * with a field/value dictionary, together with serie, registro, tipo and provenienza, and passes
 * persistence and searches to DB_InfoBus. Most instance methods first copy themselves into a new
 * DB_InfoBus through MergeGestoreToDB, then set the category and record key, then call the
 * matching DB method. The static readers go the other way through MergeDbToGestore. Searches first
 * call EseguiComponiStringheDaChiaviBus. It picks the principal entry with GetIndexPrincipale and
 * builds an " and "-joined "campo=@campo" filter plus the dictionary of parameter values.
 * SetRevisioneCRM_Offerta combines such a search with ClsDocumento to copy or move offer documents
 * between categories.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using DB;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// Adapter between the caller-side key holder and DB_InfoBus. Because the merge copies
    /// ListaInfoSalvataggio by reference, changes made to that list on the DB side are visible
    /// here.
    /// </summary>
    public class ClsInfoBus : ClsBusSalvataggio
    {
        public string NomeMetodo;
        /// <summary>
        /// Returns a new list on each call, so callers may change it freely. GetIndexPrincipale
        /// treats these ten column names as extra keys that a principal entry may carry besides the
        /// object's own key fields.
        /// </summary>
        public static List<string> CampiBaseBusSalvatggioDoc()
        {
            List<string> campi = new List<string>(new string[] { 
 "Id", "CodiceCategoria", "ChiaveRecordCategoria", "DaArchiviazioneAutomatica",
                            "DaAssociazioneDifferita", "AziendaBusiness", "DaArchiviazioneConBarcode", "PRINCIPALE", "IdAssociazioneMultifile", "CodAnagra" });

            return campi;
        }
        /// <summary>
        /// Set only by the one-argument constructor. The parameterless constructor, which Duplica
        /// and MergeDbToGestore use, leaves it null.
        /// </summary>
        public object senderPerGestore;
        /// <summary>
        /// costruttore
        /// </summary>
        /// <param name="senderPerGestore"></param>
        public ClsInfoBus(object senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        public ClsInfoBus()
        {
        }
        #region DB
        /// <summary>
        /// controllo l'esistenza del campo in db_infobus
        /// </summary>
        /// <param name="campo"></param>
        /// <returns></returns>
        public bool ChekCampo(string campo)
        {
            DB_InfoBus infoDB = new DB_InfoBus();
            // Goes to the static DB check, so the result does not depend on the keys held by this
            // instance.
            return DB.DB_InfoBus.ChekCampo(campo);

        }
        /// <summary>
        /// recupera la tabella gestionale per la categoria passata
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="progressivoTipo"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <returns></returns>
        public string GetTabellaGestionalePerRecuperoDati(int codCategoria, int progressivoTipo, string serie, string registro)
        {
            // MergeGestoreToDB does not carry a category, so the category has to be set on the
            // copy before the query. The serie and registro used by the query are the arguments,
            // not the ones held by this instance.
            DB_InfoBus infoNuovo = ClsInfoBus.MergeGestoreToDB(this);
            infoNuovo.CodiceCategoria = codCategoria;
            return infoNuovo.GetTabellaGestionalePerRecuperoDati(progressivoTipo, serie, registro);
        }

        public bool ControllaCampiAssociazioneBusinessBusinessFile( int codCategoria, int progressivoTipo, string serie, string registro,string tabellaBus)
        {
            // Same merge-then-set-category order as above. Whether the business-file association
            // fields are valid is decided entirely by DB_InfoBus for the given table.
            DB_InfoBus infoNuovo = ClsInfoBus.MergeGestoreToDB(this);
            infoNuovo.CodiceCategoria = codCategoria;
            return infoNuovo.ControllaCampiAssociazioneBusinessBusinessFile(progressivoTipo, serie, registro,tabellaBus);
        }

        /// <summary>
        /// Deep-copies this instance into a new ClsInfoBus: the header fields, a copy of
        /// ListCampiCategoriaValore and new ClsInfoSalvataggio entries with copied dictionaries.
        /// senderPerGestore, NomeMetodo and DataRowMappatura are not copied. Any exception returns
        /// false, and retbusDestinazione may then hold a partly filled instance. An entry whose
        /// ListCampiValore is null throws and so ends in false.
        /// </summary>
        public bool Duplica(bool bSoloPrincipale, ref ClsInfoBus retbusDestinazione)
        {
            try
            {
                retbusDestinazione = new ClsInfoBus();
                retbusDestinazione.AggiornamentoListaCampiDaMappatua = this.AggiornamentoListaCampiDaMappatua;
                retbusDestinazione.AziendaBus = this.AziendaBus;
                retbusDestinazione.CodiceOggetto = this.CodiceOggetto;
                retbusDestinazione.DittaBUS = this.DittaBUS;
                retbusDestinazione.FromXml = this.FromXml;
                retbusDestinazione.Provenienza = this.Provenienza;
                retbusDestinazione.Registro = this.Registro;
                retbusDestinazione.Serie = this.Serie;
                retbusDestinazione.Tipo = this.Tipo;
                retbusDestinazione.TipoOggetto = this.TipoOggetto;
                retbusDestinazione.UtenteBUS = this.UtenteBUS;
                // Starts from null so that a null source dictionary stays null in the copy instead
                // of becoming empty.
                retbusDestinazione.ListCampiCategoriaValore = null;
                if (ListCampiCategoriaValore != null)
                {
                    retbusDestinazione.ListCampiCategoriaValore = new Dictionary<string, string>();
                    foreach (KeyValuePair<string, string> ctrlSrc in ListCampiCategoriaValore)
                    {
                        retbusDestinazione.ListCampiCategoriaValore.Add(ctrlSrc.Key, ctrlSrc.Value);
                    }
                }
                retbusDestinazione.ListaInfoSalvataggio = null;
                if (ListaInfoSalvataggio != null)
                {
                    retbusDestinazione.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                    foreach (ClsInfoSalvataggio els in ListaInfoSalvataggio)
                    {
                        // With bSoloPrincipale true only principal entries pass. For example,
                        // three entries with one principal give one entry in the copy; with false
                        // all three are copied.
                        if ((bSoloPrincipale == true && els.bPrincipale == true) || bSoloPrincipale == false)
                        {
                            ClsInfoSalvataggio t = new ClsInfoSalvataggio();
                            t.bPrincipale = els.bPrincipale;
                            t.ForzaRicerca = els.ForzaRicerca;
                            t.TabellaGestionale = els.TabellaGestionale;
                            // The copy uses the default, case-sensitive comparer whatever comparer
                            // the source dictionary had.
                            t.ListCampiValore = new Dictionary<string, string>();
                            foreach (KeyValuePair<string, string> ctrlSrc in els.ListCampiValore)
                            {
                                t.ListCampiValore.Add(ctrlSrc.Key, ctrlSrc.Value);
                            }
                            retbusDestinazione.ListaInfoSalvataggio.Add(t);
                        }
                    }
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        #region Merge

        /// <summary>
        /// Merges, sets the category, then lets DB_InfoBus return the progressive type number and
        /// fill serie and registro through the out parameters.
        /// </summary>
        public int TrovaProgressivoTipologiaOggetto(int codCategoria, out string serie, out string registro)
        {
            DB_InfoBus infoNuovo = ClsInfoBus.MergeGestoreToDB(this);
            infoNuovo.CodiceCategoria = codCategoria;
            return infoNuovo.TrovaProgressivoTipologiaOggetto(out serie, out registro);
        }

        /// <summary>
        /// ricerca categorie in base alla provenienza
        /// </summary>
        /// <param name="serie">out</param>
        /// <param name="registro">out</param>
        /// <param name="CodiceCategoria">categoria corrente</param>
        /// <returns>lista codici categorie trovate con le caratteristiche</returns>
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria)
        {
            // The overloads form a chain that fills defaults: CodiceCategoria null,
            // bArchiviazioneMassiva false, b_BypassSerieRegistroPrimaNota false. They all end in
            // the eight-argument version.
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, CodiceCategoria, false);
        }
        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria,bool  bArchiviazioneMassiva)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, CodiceCategoria, bArchiviazioneMassiva,false);
        }

        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota)
        {
            // The only overload that does the work: one merge, then the DB search returns the
            // category codes and sets serie and registro.
            return ClsInfoBus.MergeGestoreToDB(this).GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, CodiceCategoria, bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota);
        }

        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota,bool bArchiviazioneMassiva) 
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, null, bArchiviazioneMassiva, false); 
        }

        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, null, bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota);
        }

        public List<int> GetCategorieArchiviazione(out string serie, out string registro, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota)
        {
            return GetCategorieArchiviazione(out serie, out registro, archiviazioneAutomatica, ArchiviazioneBarcode, bPrimaNota, null,false);
        }

        /// <summary>
        /// MergeDbToGestore turns a null DB result into an empty ClsInfoBus, so this method returns
        /// an instance even when nothing is found.
        /// </summary>
        public static ClsInfoBus Get(int idDocumento, int idcategoria)
        {
            DB_InfoBus infoDB = new DB_InfoBus();
            return ClsInfoBus.MergeDbToGestore(DB_InfoBus.Get(idDocumento, idcategoria));
        }
        /// <summary>
        /// Same null-to-empty behaviour as Get, keyed by a fascicolo id.
        /// </summary>
        public static ClsInfoBus GetByIdFascicolo(int idFascicolo)
        {
            DB_InfoBus infoDB = new DB_InfoBus();
            return ClsInfoBus.MergeDbToGestore(DB_InfoBus.GetByIdFascicolo(idFascicolo));
        }
        /// <summary>
        /// Returns the raw rows for the document and category with no conversion into ClsInfoBus.
        /// </summary>
        public static DataTable GetDt(int idDocumento, int idcategoria)
        {
            DB_InfoBus infoDB = new DB_InfoBus();
            return DB_InfoBus.GetDT(idDocumento, idcategoria);
        }
        /// <summary>
        /// insert
        /// </summary>
        /// <param name="CodiceDitta"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idCampo"></param>
        /// <param name="ElencoBus"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public static bool AggiungiBusSalvataggioDoc(string CodiceDitta, int idCategoria, int idCampo, Dictionary<string, string> ElencoBus, ref string msgErrore)
        {

            try
            {
                DB_InfoBus infoDB = new DB_InfoBus();
                string ditt = "";
                // Finds the company code among the supplied fields by comparing the trimmed key
                // without regard to case. The first match wins and ends the loop.
                foreach (var item in ElencoBus)
                {
                    if (item.Key.Trim().ToLower() == "codditt".ToLower())
                    {
                        ditt = item.Value;
                        break;
                    }
                }
                // A missing "codditt" key and an empty value both stop the insert with the same
                // message.
                if (string.IsNullOrEmpty(ditt))
                {
                    msgErrore = "Il campo :'codditt' non è presente nell' elenco dei campi della BusSalvataggio da utilizzare per i collegamenti con business.";
                    return false;
                }
                // Maps the local company code to its business association. A null result means no
                // business company is linked.
                var bus_dit = DB.BUS_Ditte.GetByDittaBed(CodiceDitta);
                if (bus_dit == null)
                {
                    msgErrore = "Attenzione la ditta corrente: '" + CodiceDitta + "' non ha ditte associate";
                    return false;
                }
                // Both sides are trimmed and lower-cased, so " ABC " matches "abc". Any other
                // difference stops the insert.
                if (bus_dit.DittaBusiness.Trim().ToLower() != ditt.Trim().ToLower())
                {
                    msgErrore = "Attenzione la ditta corrente: '" + CodiceDitta + "' risulta associata alla ditta business: '" + bus_dit.DittaBusiness + "' e non alla ditta :'" + ditt + "'.";
                    return false;
                }

                // The insert always records the three origin flags as "N", whatever source the
                // fields came from.
                infoDB.AziendaBusiness = bus_dit.AziendaBusiness;
                infoDB.CodiceCategoria = idCategoria;
                infoDB.ChiaveRecordCategoria = idCampo;
                infoDB.DaArchiviazioneAutomatica = "N";
                infoDB.DaAssociazioneDifferita = "N";
                infoDB.DaArchiviazioneConBarcode = "N";
                // If codditt is empty it falls back to the framework's current business company
                // before the row is written.
                if (string.IsNullOrEmpty(infoDB.codditt))
                    infoDB.codditt = ClsFramework.DittaBusiness;

                return infoDB.AggiungiBusSalvataggioDoc(ElencoBus, ref msgErrore);
            }
            catch (Exception ex)
            {
                // Puts the full exception text, stack included, into the message.
                msgErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Order matters: merge first, then overwrite category and record key, then fill codditt
        /// only if it is still empty, so that a value already set is not replaced.
        /// </summary>
        public bool salva(int idDocumento, int idcategoria, out string errore)
        {
            errore = string.Empty;
            DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
            infoDB.CodiceCategoria = idcategoria;
            infoDB.ChiaveRecordCategoria = idDocumento;
            if (string.IsNullOrEmpty(infoDB.codditt))
                infoDB.codditt = ClsFramework.DittaBusiness;

            return infoDB.Salva(out errore);
        }
        public bool delete(int idDocumento, int idcategoria, out string errore)
        {
            // The rows to remove are identified by category and document key set after the merge;
            // the other merged fields go along unchanged.
            DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
            infoDB.CodiceCategoria = idcategoria;
            infoDB.ChiaveRecordCategoria = idDocumento;

            return infoDB.Delete(out errore);
        }
        public bool delete(int idDocumento, int idcategoria, int idBus, out string errore)
        {
            // Same as the two-key delete, with idBus passed so DB_InfoBus can target one bus row.
            DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
            infoDB.CodiceCategoria = idcategoria;
            infoDB.ChiaveRecordCategoria = idDocumento;

            return infoDB.Delete(idBus, out errore);

        }
        /// <summary>
        /// recupera i fascicoli associati
        /// </summary>
        /// <param name="codiceFascicolo"></param>
        /// <returns></returns>
        public bool GetFascicoli(out List<int> codiceFascicolo)
        {
            // Shortcut with bDeletePrimaNota false.
            return GetFascicoli(out  codiceFascicolo, false);
        }
        public bool GetFascicoli(out List<int> codiceFascicolo, bool bDeletePrimaNota)
        {
            // Created before any check, so callers get an empty list, never null, when the method
            // returns false.
            codiceFascicolo = new List<int>();
            Dictionary<int, List<int>> retFasc = new Dictionary<int, List<int>>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();

            // Passes true for company and azienda, so codditt and AziendaBusiness stay in the
            // filter. If no principal entry is found the composer still returns true, with an
            // empty filter and an empty dictionary.
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
                List<int> retCodiceFascicolo = new List<int>();
                // The DB check fills the fascicolo codes that match the filter; false from it is
                // returned unchanged.
                if (!infoDB.CheckFascicoloAutomaticoAssociato(ValoriWhere, ListaValoriPrincipaleControllati, bDeletePrimaNota, out retCodiceFascicolo))
                {
                    return false;
                }
                codiceFascicolo = retCodiceFascicolo;

            }
            else 
                return false;
            return true;
        }
        /// <summary>
        /// Returns true only when exactly one fascicolo matches. No match returns false with sError
        /// empty and codiceFascicolo -1. Two or more return false with the "more than one
        /// fascicolo" error text.
        /// </summary>
        public bool CheckFascicoloAutomaticoAssociato(out int codiceFascicolo, out string DescFascicolo, out bool Temporaneo, out string  sError)
        {
            Temporaneo = false;
            sError = string.Empty;
            codiceFascicolo = -1;
            DescFascicolo = ""; 
            Dictionary<int, List<int>> retFasc = new Dictionary<int, List<int>>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
                List<int> retCodiceFascicolo = new List<int>();
                if (!infoDB.CheckFascicoloAutomaticoAssociato(ValoriWhere, ListaValoriPrincipaleControllati, false, out retCodiceFascicolo))
                {
                    return false;
                }

                if (retCodiceFascicolo.Count > 1)
                {
                    sError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.stErrorePiuFascicoliTrovati);
                    return false;
                }

                // Example: a match list of [17] sets codiceFascicolo to 17 and loads its header.
                // If the header is not found the result is still true, with empty description and
                // Temporaneo false.
                if (retCodiceFascicolo.Count == 1)
                {
                    codiceFascicolo = retCodiceFascicolo[0];
                    TestaFascicolo tf = TestaFascicolo.GetByPk(codiceFascicolo);
                    if (tf != null)
                    {
                        DescFascicolo = tf.Descrizione; Temporaneo = tf.Temporaneo;
                    }
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// The composed filter itself is not passed on. The composition only acts as a gate: if it
        /// fails the method returns false with sError empty.
        /// </summary>
        public bool AddKeyBusToFascicolo(int codiceFascicolo, out string sError)
        {
            sError = string.Empty;
            try
            {
                Dictionary<int, List<int>> retFasc = new Dictionary<int, List<int>>();
                string ValoriWhere = string.Empty;
                Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();

                if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out ValoriWhere, out ListaValoriPrincipaleControllati))
                {
                    DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
                    infoDB.CodFascicolo = codiceFascicolo; 
                    // The merged keys plus CodFascicolo are what DB_InfoBus stores as the link.
                    return infoDB.AddKeyBusToFascicolo(out sError);
                }

            }
            catch (Exception ex)
            {
                sError = ex.Message;
                return false;
            }
            return false;
        }
        /// <summary>
        /// Same gate as AddKeyBusToFascicolo. bDelete is passed to SalvaFascicolo, which uses it in
        /// saving the link.
        /// </summary>
        public bool AssociaFascicoloAutomaticoAOggetto(int codiceFascicolo, bool bDelete, out string sError)
        {
            sError = string.Empty;
            try
            {
                Dictionary<int, List<int>> retFasc = new Dictionary<int, List<int>>();
                string ValoriWhere = string.Empty;
                Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();

                if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out ValoriWhere, out ListaValoriPrincipaleControllati))
                {
                    DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
                    infoDB.CodFascicolo = codiceFascicolo;
                    return infoDB.SalvaFascicolo(bDelete, out sError);
                }

            }
            catch (Exception ex)
            {
                sError = ex.Message;
                return false;
            }
            return false;
        }
        /// <summary>
        /// Builds the DB-side object from this instance. Category, record key, codditt, DittaBUS,
        /// UtenteBUS, FromXml and ListCampiCategoriaValore are not copied, which is why callers set
        /// category and key afterwards. A null argument returns a DB_InfoBus with only its default
        /// values.
        /// </summary>
        private static DB_InfoBus MergeGestoreToDB(ClsInfoBus BusSalvataggio)
        {
            DB_InfoBus dbBusSalvataggio = new DB_InfoBus();
            if (BusSalvataggio != null)
            {
                dbBusSalvataggio.ListaInfoSalvataggio = BusSalvataggio.ListaInfoSalvataggio;
                dbBusSalvataggio.AggiornamentoListaCampiDaMappatua = BusSalvataggio.AggiornamentoListaCampiDaMappatua;
                dbBusSalvataggio.AziendaBusiness = BusSalvataggio.AziendaBus;
                dbBusSalvataggio.CodiceOggetto = BusSalvataggio.CodiceOggetto;
                dbBusSalvataggio.Registro = BusSalvataggio.Registro;
                dbBusSalvataggio.Serie = BusSalvataggio.Serie;
                dbBusSalvataggio.Tipo = BusSalvataggio.Tipo;
                dbBusSalvataggio.TipoOggetto = BusSalvataggio.TipoOggetto;
                dbBusSalvataggio.Provenienza = BusSalvataggio.Provenienza;

                // Turns Provenienza into three "S"/"N" flags, at most one of them "S". For
                // example, eArchivioConBarcode gives automatica "N", barcode "S", differita "N".
                // Any other provenance gives all three "N".
                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.eArchivioAutomatico)
                    dbBusSalvataggio.DaArchiviazioneAutomatica = "S";
                else
                    dbBusSalvataggio.DaArchiviazioneAutomatica = "N";

                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.eArchivioConBarcode)
                    dbBusSalvataggio.DaArchiviazioneConBarcode = "S";
                else
                    dbBusSalvataggio.DaArchiviazioneConBarcode = "N";

                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.eAssociazioneDifferita)
                    dbBusSalvataggio.DaAssociazioneDifferita = "S";
                else
                    dbBusSalvataggio.DaAssociazioneDifferita = "N";


                // A manual provenance leaves all three flags "N".
                if (dbBusSalvataggio.Provenienza == enumTipoProvenienza.eArchivioManuale)
                {
                    dbBusSalvataggio.DaArchiviazioneConBarcode = "N";
                    dbBusSalvataggio.DaAssociazioneDifferita = "N";
                    dbBusSalvataggio.DaArchiviazioneAutomatica = "N";
                }
            }
            return dbBusSalvataggio;
        }

        /// <summary>
        /// Reverse of MergeGestoreToDB: Provenienza is copied directly rather than rebuilt from the
        /// flags, and DB fields that have no counterpart here are dropped.
        /// </summary>
        private static ClsInfoBus MergeDbToGestore(DB_InfoBus dbBusSalvataggio)
        {
            ClsInfoBus BusSalvataggio = new ClsInfoBus();
            if (dbBusSalvataggio != null)
            {
                BusSalvataggio.ListaInfoSalvataggio = dbBusSalvataggio.ListaInfoSalvataggio;
                BusSalvataggio.AziendaBus = dbBusSalvataggio.AziendaBusiness;
                BusSalvataggio.Provenienza = dbBusSalvataggio.Provenienza;
                BusSalvataggio.AggiornamentoListaCampiDaMappatua = dbBusSalvataggio.AggiornamentoListaCampiDaMappatua;
                BusSalvataggio.CodiceOggetto = dbBusSalvataggio.CodiceOggetto;
                BusSalvataggio.Registro = dbBusSalvataggio.Registro;
                BusSalvataggio.Serie = dbBusSalvataggio.Serie;
                BusSalvataggio.Tipo = dbBusSalvataggio.Tipo;
                BusSalvataggio.TipoOggetto = dbBusSalvataggio.TipoOggetto;
            }
            return BusSalvataggio;
        }

        /// <summary>
        /// Returns the index of the principal entry, or -1 if there is none. ListaInfoSalvataggio
        /// must not be null. With zero or one principal entry, or with no CodiceOggetto, the first
        /// principal index is returned straight away.
        /// </summary>
        public int GetIndexPrincipale()
        {
            bool unico = true;
            int index = -1;
            for (int i = 0; i < this.ListaInfoSalvataggio.Count; i++)
            {
                if (this.ListaInfoSalvataggio[i].bPrincipale)
                {
                    if (index == -1)
                        index = i;
                    else
                        unico = false;
                }
            }
            if (unico || string.IsNullOrEmpty(this.CodiceOggetto))
                return index;

            // With several principal entries, it reads the object's key fields from
            // CampiSalvataggioDoc, split on commas without trimming, so names are compared exactly
            // as stored, apart from case.
            List<string> CampiChiaviSalvataggioDoc = ClsBusOggetti.GetByPK(this.CodiceOggetto).CampiSalvataggioDoc.Split(',').ToList();
            for (int i = 0; i < this.ListaInfoSalvataggio.Count; i++)
            {
                if (this.ListaInfoSalvataggio[i].bPrincipale)
                {
                    bool continua = true;
                    foreach (string campoTmp in CampiChiaviSalvataggioDoc)
                    {
                        // The first test: the entry must contain every key field of the object,
                        // ignoring case.
                        if (this.ListaInfoSalvataggio[i].ListCampiValore.Keys.FirstOrDefault(x => string.Compare(x, campoTmp, StringComparison.OrdinalIgnoreCase) == 0) == null)
                        {
                            continua = false;
                            break;
                        }
                    }
                    if (continua)
                    {
                        // The second test: each key of the entry must be either an object key
                        // field or one of the base columns. Example: key fields "codditt,numero";
                        // entry A {codditt} fails the first test, entry B {codditt, numero, Id}
                        // passes both, so B's index is returned.
                        List<string> campibase = CampiBaseBusSalvatggioDoc();
                        foreach (string campoTmp in this.ListaInfoSalvataggio[i].ListCampiValore.Keys)
                        {
                            string valoreb = campibase.FirstOrDefault(x => string.Compare(x, campoTmp, StringComparison.OrdinalIgnoreCase) == 0);
                            string valorec = CampiChiaviSalvataggioDoc.FirstOrDefault(x => string.Compare(x, campoTmp, StringComparison.OrdinalIgnoreCase) == 0);
                            if (valoreb == null && valorec == null)
                            {
                                continua = false;
                                break;
                            }
                        }

                        if (continua)
                        {
                            index = i;
                            break;
                        }
                    }
                }
            }

            // If no principal entry passes both tests, this is still the first principal index
            // found in the first loop.
            return index;
        }
        public Dictionary<int, string> GetAssociazioneCampi(string TabellaBus, int codCategoria, int progressivoTipo, string serie, string registro)
        {
            // Uses no bus object and document 0, so the keys come from the principal entry of this
            // instance.
            return GetAssociazioneCampi(TabellaBus, codCategoria, progressivoTipo, serie, registro, "", 0);
        }
        public Dictionary<int, string> GetAssociazioneCampi(string TabellaBus, int codCategoria, int progressivoTipo, string serie, string registro, string CodOggettoBus, int iddocumento)
        {
            Dictionary<int, string> retDic = new Dictionary<int, string>();
            Dictionary<string, string> ListaValoriPrincipaleControllatiPerGestionale = new Dictionary<string, string>();
            string ValoriWhere = string.Empty;
            string ValoriWherePerGestionale = string.Empty;
            // bPerGestionale true keeps only the fields that exist in TabellaBus.
            // bConsideraCodiceDittaEAzienda false then removes AziendaBusiness but keeps codditt.
            // If composition fails the result is an empty dictionary.
            if (EseguiComponiStringheDaChiaviBus(TabellaBus, false, string.Empty, false, true, CodOggettoBus, codCategoria, iddocumento, out  ValoriWherePerGestionale, out ListaValoriPrincipaleControllatiPerGestionale))
            {
                retDic = GetElencoCampi(codCategoria, progressivoTipo, serie, registro, TabellaBus, ValoriWherePerGestionale, ListaValoriPrincipaleControllatiPerGestionale);
            }
            return retDic;
        }
        public bool EseguiComponiStringheDaChiaviBus(string TabellaBus, bool usaPrefissoTabella, string prefissoTabella, bool bConsideraCodiceDittaEAzienda, bool bPerGestionale, out string ValoriWhere, out Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            // Overload with no bus object, category 0 and document 0, so the composer reads the
            // keys of the principal entry.
            return EseguiComponiStringheDaChiaviBus(TabellaBus, usaPrefissoTabella, prefissoTabella, bConsideraCodiceDittaEAzienda, bPerGestionale, string.Empty, 0, 0, out ValoriWhere, out ListaValoriPrincipaleControllati);
        }
        /// <summary>
        /// Builds the WHERE fragment and its parameter values from one set of keys. Both outputs
        /// are set before the try, so callers always get an empty string and an empty dictionary at
        /// worst. Any exception returns false. Finding no keys still returns true.
        /// </summary>
        public bool EseguiComponiStringheDaChiaviBus(string TabellaBus, bool usaPrefissoTabella, string prefissoTabella, bool bConsideraCodiceDittaEAzienda, bool bPerGestionale, string ByBusOggetto,int CodCategoria, int idDocumento, out string ValoriWhere, out Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            ValoriWhere = string.Empty;
            ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            try
            {
                DB_InfoBus infoDB = ClsInfoBus.MergeGestoreToDB(this);
                Dictionary<string, string> campiValore = null;
                int index = -1;
                // With no bus object the keys come from the principal entry of this instance. No
                // principal entry leaves campiValore null, which means an empty filter.
                if (string.IsNullOrEmpty(ByBusOggetto))
                {
                    index = GetIndexPrincipale();
                    if (index > -1)
                    {
                        campiValore = this.ListaInfoSalvataggio[index].ListCampiValore;
                    }
                }
                else
                {
                    // With a bus object the keys are read from the stored document for
                    // CodCategoria and idDocumento, limited to that object's CampiSalvataggioDoc
                    // fields. An unknown object leaves campiValore null.
                    ClsBusOggetti By_BusOggetti = ClsBusOggetti.GetByPK(ByBusOggetto);
                    if (By_BusOggetti != null)
                    {
                        campiValore = DB_InfoBus.GetElencoCampiAggiornaMappatura(CodCategoria, idDocumento, By_BusOggetti.CampiSalvataggioDoc);

                    }
                }
                if (campiValore != null)
                {
                    if (bPerGestionale)
                    {
                        foreach (KeyValuePair<string, string> elemento in campiValore)
                        {
                            // For the business database only the keys that exist as columns of
                            // TabellaBus are kept. The new dictionary uses the default
                            // case-sensitive comparer.
                            if (infoDB.ChekCampoBusiness(elemento.Key, TabellaBus))
                            {
                                ListaValoriPrincipaleControllati.Add(elemento.Key, elemento.Value);
                            }
                        }
                    }
                    else
                    {
                        // Otherwise the keys are copied with the source comparer, so the removals
                        // below match keys the same way the source does.
                        ListaValoriPrincipaleControllati = new Dictionary<string, string>(campiValore, campiValore.Comparer);
                    }
                    // Without company and azienda, AziendaBusiness is always removed. codditt is
                    // removed only when the filter is not for the business database, which still
                    // needs the company.
                    if (!bConsideraCodiceDittaEAzienda)
                    {
                        if (!bPerGestionale)
                            ListaValoriPrincipaleControllati.Remove("codditt");
                        ListaValoriPrincipaleControllati.Remove("AziendaBusiness");
                    }
                    if (usaPrefissoTabella)
                    {
                        // Example with keys {numero:"15", codditt:"X"} and company included:
                        // "numero=@numero and codditt=@codditt", or "t.numero=@numero and
                        // t.codditt=@codditt" with prefix "t". Values go only into the dictionary,
                        // bound by the parameter names.
                        ValoriWhere = string.Join(" and ", ListaValoriPrincipaleControllati
                         .Select(x => prefissoTabella + "." + x.Key + "=@" + x.Key)
                         .ToArray());
                    }
                    else
                    {
                        ValoriWhere = string.Join(" and ", ListaValoriPrincipaleControllati
                         .Select(x => x.Key + "=@" + x.Key)
                         .ToArray());
                    }
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// recupera l'elenco dei campi associati alla chiave e i relativi valori letti dalla tabella business
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="progressivoTipo"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <param name="tabellaBus"></param>
        /// <param name="strWhere"></param>
        /// <param name="ListaValoriPrincipaleControllati"></param>
        /// <returns></returns>
        public Dictionary<int, string> GetElencoCampi(int codCategoria, int progressivoTipo, string serie, string registro, string tabellaBus, string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            // Returns field id to business value for the object's mapped fields. The field map
            // {1:"anno", 2:"numero"} becomes the column list "[anno], [numero]", or "*" when the
            // map is empty. The row is read once into DataRowMappatura and each value is taken
            // from it.
            DB_InfoBus infoNuovo = ClsInfoBus.MergeGestoreToDB(this);
            infoNuovo.CodiceCategoria = codCategoria;
            bool retNulliMappatura = false;
            Dictionary<int, string> retDict = infoNuovo.GetElencoCampiOggetto(progressivoTipo, serie, registro);
            Dictionary<int, string> retDictTrovati = new Dictionary<int, string>();
            // A row already in DataRowMappatura is reused and left in place. Only a row loaded by
            // this call is cleared at the end, so it does not carry over into a later call.
            if (this.DataRowMappatura == null)
            {
                List<string> listaCampiOgg= new List<string>(retDict.Values);
                for (int i = 0; i < listaCampiOgg.Count; i++)
                {
                    listaCampiOgg[i] = "[" + listaCampiOgg[i] + "]";
                }
                string CampiOggetto = string.Join(", ", listaCampiOgg.ToArray());
                if (string.IsNullOrEmpty(CampiOggetto))
                    CampiOggetto = "*";
                this.DataRowMappatura = infoNuovo.getValoresBusCampo(CampiOggetto, tabellaBus, strWhere, ListaValoriPrincipaleControllati);
                retNulliMappatura = true;
            }
            foreach (KeyValuePair<int, string> item in retDict)
            {
                if (this.DataRowMappatura == null)
                {
                    // If the single-row read found nothing, each field falls back to its own value
                    // query.
                    retDictTrovati.Add(item.Key, infoNuovo.getValoreBusCampo(item.Value, tabellaBus, strWhere, ListaValoriPrincipaleControllati));
                }
                else
                {
                    try
                    {
                        // A null column gives "". A column missing from the row throws in DataRow,
                        // and the catch skips it, so that field id is left out of the result.
                        retDictTrovati.Add(item.Key, (this.DataRowMappatura.IsNull(item.Value) ? "" : this.DataRowMappatura[item.Value].ToString()));
                    }
                    catch
                    {

                    }
                }
            }
            if (retNulliMappatura)
            {
                DataRowMappatura = null;
            }
            return retDictTrovati;
        }

        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? CodiceCategoria)
        {
            Dictionary<int, List<int>> keysCategorieOggetto = new Dictionary<int, List<int>>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out  ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                // Returns category codes mapped to document ids, filtered by the current company,
                // login and administrator flag. Company and azienda keys stay in the filter. An
                // empty dictionary comes back if composition fails.
                keysCategorieOggetto = MergeGestoreToDB(this).GetListaDocumentiRicerca(ValoriWhere, ListaValoriPrincipaleControllati, ricercaSulPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, CodiceCategoria, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore);
            }
            return keysCategorieOggetto;
        }
        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale)
        {
            // Shortcuts with no year filter and no permission bypass.
            return GetRicercaDocumenti(ricercaSulPrincipale, false);
        }
        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale, bool AddFiltroAnno)
        {
            return GetRicercaDocumenti(ricercaSulPrincipale, AddFiltroAnno, false);
        }
        public Dictionary<int, List<int>> GetRicercaDocumenti(bool ricercaSulPrincipale, bool AddFiltroAnno, bool ByPassaControlliPermessi)
        {
            Dictionary<int, List<int>> keysCategorieOggetto = new Dictionary<int, List<int>>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out  ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                // Appends a condition requiring tm_anno to be filled to the composed filter.
                if (AddFiltroAnno)
                    ValoriWhere += " And (tm_anno is not null) ";
                // Unlike the overload above, the search passes "S" and turns off the automatic and
                // barcode flags and the category restriction. ByPassaControlliPermessi is passed
                // on to the DB search.
                keysCategorieOggetto = MergeGestoreToDB(this).GetListaDocumentiRicerca(ValoriWhere, ListaValoriPrincipaleControllati, ricercaSulPrincipale, "S", false, false, null, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore, ByPassaControlliPermessi);
            }
            return keysCategorieOggetto;
        }
        /// <summary>
        ///Funzione che controlla se l'elemento passato   principale o meno 
        /// </summary>
        /// <param name="par_codCategoria"></param>
        /// <param name="par_ChiaveRecordCategoria"></param>
        /// <returns></returns>
        public static bool bPrincipaleUnico(int par_codCategoria, int par_ChiaveRecordCategoria)
        {
            // Decided entirely by the DB layer for the given category and record key.
            return DB_InfoBus.bPrincipaleUnico(par_codCategoria, par_ChiaveRecordCategoria);
        }
        public DataTable GetBusDocRicerca(bool ricercaSulPrincipale, string TipoPrincipale)
        {
            DataTable retDT = new DataTable();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out  ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                // Same filter pattern, returning a DataTable narrowed by TipoPrincipale. The table
                // is empty when composition fails.
                retDT = MergeGestoreToDB(this).GetBusDocRicerca(ValoriWhere, ListaValoriPrincipaleControllati, ricercaSulPrincipale, TipoPrincipale, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore);
            }
            return retDT;
        }
        public Dictionary<int, List<int>> GetRicercaDocumentiNonPrincipali(bool ricercaSulPrincipale)
        {
            Dictionary<int, List<int>> listaKeyIddococumento = new Dictionary<int, List<int>>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out  ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                // Same filter pattern, sent to the search for non-principal documents.
                listaKeyIddococumento = MergeGestoreToDB(this).GetListaDocumentiRicercaNonPrincipali(ValoriWhere, ListaValoriPrincipaleControllati, ricercaSulPrincipale, ClsFramework.CodiceDitta, ClsFramework.Login, ClsFramework.IsAmministratore);
            }
            return listaKeyIddococumento;
        }

        public List<int> GetIdRicercaNonPrincipali(bool ricercaSulPrincipale, int codCategoria, int IdDoc)
        {
            List<int> listaKeyIddococumento = new List<int>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out  ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                // Document ids for one category and document, taken from the non-principal side.
                listaKeyIddococumento = MergeGestoreToDB(this).GetIdRicercaNonPrincipali(ValoriWhere, ListaValoriPrincipaleControllati, ricercaSulPrincipale, codCategoria, IdDoc);
            }
            return listaKeyIddococumento;
        }
        public List<int> GetIdRicercaPrincipali(bool ricercaSulPrincipale, int codCategoria, int IdDoc)
        {
            List<int> listaKeyIddococumento = new List<int>();
            string ValoriWhere = string.Empty;
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out  ValoriWhere, out ListaValoriPrincipaleControllati))
            {
                // Same as above but from the principal side.
                listaKeyIddococumento = MergeGestoreToDB(this).GetIdRicercaPrincipali(ValoriWhere, ListaValoriPrincipaleControllati, ricercaSulPrincipale, codCategoria, IdDoc);
            }
            return listaKeyIddococumento;
        }
        public Dictionary<string, string> GetElencoCampiPrincipali()
        {
            Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();
            string ValoriWhere = string.Empty;
            // The composer's result is ignored. Company and azienda are removed, so this returns
            // only the object keys of the principal entry, or an empty dictionary.
            EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, false, false, out ValoriWhere, out ListaValoriPrincipaleControllati);
            return ListaValoriPrincipaleControllati;
        }
        /// <summary>
        /// update massivo dei campi
        /// </summary>
        /// <param name="filtriUpdate"></param>
        /// <param name="filtriWhere"></param>
        /// <param name="msg"></param>
        /// <returns></returns>
        public static bool AggiornamentoMassivoBusSalvataggioDoc(
          Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, ref string msg)
        {
            // Static pass-through: the update and filter dictionaries go to DB_InfoBus unchanged,
            // and msg receives its message.
            return DB_InfoBus.AggiornamentoMassivo(filtriUpdate, filtriWhere, ref msg);
        }
        public bool AggiornamentoVersioneFascicolazioneAutomatica(int newVersion, out string sError)
        {
            sError = string.Empty;
            try
            {
                string Where = string.Empty;
                Dictionary<string, string> ListaValoriPrincipaleControllati = new Dictionary<string, string>();

                // If composition fails no update runs and the method still returns true. Only a
                // false from the DB update or an exception gives false.
                if (EseguiComponiStringheDaChiaviBus(string.Empty, false, string.Empty, true, false, out Where, out ListaValoriPrincipaleControllati))
                {
                    if (!MergeGestoreToDB(this).AggiornamentoVersioneFascicolazioneAutomatica(Where, ListaValoriPrincipaleControllati, newVersion))
                        return false;
                }
                return true; 

            }
            catch (Exception ex)
            {
                sError = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// copia i documenti dell'offerta dalla categoria di origine a quella di destinazione; se si sposta cancella l'originale
        /// </summary>
        /// <param name="codDitta"></param>
        /// <param name="codAzBusiness"></param>
        /// <param name="td_anno"></param>
        /// <param name="td_numord"></param>
        /// <param name="td_serie"></param>
        /// <param name="td_tipork"></param>
        /// <param name="IsSposta"></param>
        /// <param name="codCagtOrig"></param>
        /// <param name="codCagtDest"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool SetRevisioneCRM_Offerta(  string codDitta, string codAzBusiness, short td_anno, int td_numord, string td_serie, string td_tipork,
            bool IsSposta, int codCagtOrig, int codCagtDest, ref string msgErrore)
        {
            // Holds the result of the last SalvaDocumento attempted, so it stays false when no
            // document was saved.
            bool ret = false;
            string errore = string.Empty;
            try 
            {
                List<ClsInfoSalvataggio> listaInfo= new List<ClsInfoSalvataggio>();
                // Builds the save keys of the offer from company, azienda, type, year, serie and
                // number. If the call returns false nothing is copied, and the method returns
                // false with an empty message.
                if (SytaVan.CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(codAzBusiness, codDitta, td_tipork, (int)td_anno, td_serie, td_numord,0,0,0,new DataTable(),true,false,false,false,ref  listaInfo))
                {
                    ClsInfoBus info = new ClsInfoBus();
                    info.ListaInfoSalvataggio = listaInfo;
                    // Searches on all entries, not only the principal one, restricted to the
                    // source category.
                    Dictionary<int, List<int>> lista = info.GetRicercaDocumenti(false, false, false, codCagtOrig);                    
                    ClsDocumento offDocOri = new ClsDocumento(this);
                    ClsDocumento offDocNew = new ClsDocumento(this);
                    List<ClsFiltroGenerico> listaWhereClause = new List<ClsFiltroGenerico>();
                    // Iterates a snapshot of the result. Only the entry for the source category is
                    // processed.
                    foreach (KeyValuePair<int, List<int>> chiaveCategoria in lista.ToList())
                    {
                        if (codCagtOrig == chiaveCategoria.Key)
                        {
                            foreach (int idDoc in chiaveCategoria.Value)
                            {
                                //recupero il doc offerta
                                offDocOri = ClsDocumento.GetDocumentoById(codCagtOrig, Convert.ToInt32(idDoc), ClsFramework.CodiceDitta, true, false);
                                // Loads a new, empty document of the destination category (id 0)
                                // to receive the values.
                                offDocNew = ClsDocumento.GetDocumentoById(codCagtDest, 0, false);
                                // The new document gets the same BusSalvataggio object as the
                                // original, so it is saved with the original business keys.
                                offDocNew.BusSalvataggio = offDocOri.BusSalvataggio;
                                foreach (ValoriCorpoDocumento valore in offDocOri.ValoriCorpo)
                                {
                                    // Values are matched by field name. Fields with no counterpart
                                    // in the destination are skipped.
                                    ValoriCorpoDocumento valoreNew = offDocNew.ValoriCorpo.Find(x => x.CorpoCat.Nome == valore.CorpoCat.Nome);
                                    if (valoreNew != null)
                                    {
                                        valoreNew.Valore = valore.Valore;
                                        // The system fields IdCampo, PathFile, DataCreazione,
                                        // DataUltimaModifica and Padre Revisione, compared without
                                        // regard to case, are copied but kept out of the duplicate
                                        // filter.
                                        if (valore.CorpoCat.Nome.ToLower() != ("IdCampo").ToLower() && valore.CorpoCat.Nome.ToLower() != ("PathFile").ToLower() && valore.CorpoCat.Nome.ToLower() != ("DataCreazione").ToLower() && valore.CorpoCat.Nome.ToLower() != ("DataUltimaModifica").ToLower() && valore.CorpoCat.Nome.ToLower() != ("Padre Revisione").ToLower())
                                        {
                                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                            filtro.NomeFiltro = valore.CorpoCat.Nome;
                                            filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera(valore.CorpoCat.Tipo);
                                            filtro.Operatore = "=";
                                            filtro.Valore = valoreNew.Valore;
                                            listaWhereClause.Add(filtro);
                                        }
                                    }
                                }
                                // Saves only when no destination document already has the same
                                // values, so running again does not create copies. A null result
                                // also skips the save.
                                List<int> lista2 = ClsDocumento.GetListaDocumenti(codCagtDest, listaWhereClause, " AND ", true, true);
                                if (lista2 != null && lista2.Count == 0)
                                {
                                    offDocNew.PathCompletoFileDowload = offDocOri.PathCompletoFile;
                                    // Copying keeps the original file. Moving passes false, so the
                                    // file is not kept at its source.
                                    offDocNew.MantieniFileOriginale = !IsSposta;
               
                                    ret = offDocNew.SalvaDocumento();
                                    // The original is deleted only after its copy was saved, and
                                    // only when moving.
                                    if (ret && IsSposta)
                                    {
                                        offDocOri.CancellaDocumento();
                                    }
                                }
                                // Cleared for each document so that each duplicate check uses only
                                // that document's own values.
                                listaWhereClause.Clear();
                            }                            
                        }                        
                    }
                    offDocNew = null;
                    offDocOri = null;
                    listaInfo = null;
                }                
            }
            catch (Exception ex)
            {
                // Any exception ends the loop. The full text goes to the error handler as a
                // technical error, and ret keeps the value it had at that point.
                errore = ex.ToString();
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsBusSalvataggio.senderStatico, "", ex.ToString(), ClsStrutture.enumTipoErrore.eTecnico);
            }
            // Always assigned, so callers get an empty string when no exception occurred.
            msgErrore = errore;
            return ret;
        }

        #endregion Merge
        #endregion DB
    }
}
