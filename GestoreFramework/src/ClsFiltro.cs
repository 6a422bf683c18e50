/*
 * Wraps DB.filtro for three jobs: barcode lookups against a configured business object, document
 * and category lists for articles, lots, orders, job orders and warehouse documents, and table and
 * column metadata. Most methods check a few inputs and then call the static DB.filtro methods.
 * They return those results unchanged, or turn failures into false, null or an error string.
 * Lookups on a business object first load its ClsBusOggetti definition by key, and that definition
 * supplies the table and field names sent to the database. Metadata rows come back as DB.filtro
 * items and are copied into ClsFiltro instances, optionally with lowercase codes, inside a
 * clsFiltro_Collection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using Utility;
using GestoreMessaggi;
using static Utility.ClsStrutture;

namespace GestoreFramework
{
    /// <summary>
    /// Each instance carries one metadata row (code, description, type, detail). The service
    /// methods on it do not read those fields; only ValorizzaRecordGestitiByDB does.
    /// </summary>
    public class ClsFiltro : Cls_Base
    {
        /// <summary>
        /// Class name handed to GetChiamante to build the function label used in error reports.
        /// </summary>
        private const string NomeClasse = "ClsFiltro";
        /// <summary>
        /// Being static, a single value is shared by every instance; it is the sender given to
        /// GeneraErrore by the static converter GetFiltroGestitiByDB.
        /// </summary>
        private static object senderStatico; // serve perché nei metodi static non c'è this

        //Colonne
        private string codice;
        /// <summary>
        /// Together with codice, these backing fields map one-to-one onto DB.filtro's codice,
        /// descrizione, tipo and dettaglio through the two converters at the end of the class.
        /// </summary>
        private string descrizione;
        private string _tipo;
        private string _dettaglio;

        /// <summary>
        /// Used by GetFiltroGestitiByDB to build result rows; no sender is handed to the base
        /// class.
        /// </summary>
        public ClsFiltro()
        {
        }

        /// <summary>
        /// The sender goes to Cls_Base; the instance methods report errors with
        /// this.senderPerGestore.
        /// </summary>
        public ClsFiltro(object sender) : base(sender)
        {
        }

        public string Codice
        {
            get
            {
                return codice;
            }

            set
            {
                codice = value;
            }
        }

        public string Descrizione
        {
            get
            {
                return descrizione;
            }

            set
            {
                descrizione = value;
            }
        }

        /// <summary>
        /// The lower-case property names tipo and dettaglio are the ones both converters read and
        /// write.
        /// </summary>
        public string tipo
        {
            get
            {
                return _tipo;
            }

            set
            {
                _tipo = value;
            }
        }

        public string dettaglio
        {
            get
            {
                return _dettaglio;
            }

            set
            {
                _dettaglio = value;
            }
        }

        /// <summary>
        /// Runs a zoom query on a business object into dtDati. Only an empty codAzienda is refused
        /// here; a null one goes on. The object code must resolve through ClsBusOggetti.GetByPK,
        /// whose result is checked but not kept. On a DB failure msgErrore holds whatever the DB
        /// layer wrote. The DB call receives bStruttura before iTop, the reverse of this method's
        /// parameter order, and ElencoFiltriImpostati is passed through untouched.
        /// </summary>
        public bool ZoomOggettoBusiness(string codAzienda,string codditt, string codiceBusOggetti, Dictionary<string, string> ElencoValori, int iTop, bool bStruttura,List<ClsFiltroGenerico> ElencoFiltriImpostati, ref DataTable dtDati, ref string msgErrore)
        {
          
            if (codAzienda == string.Empty) { msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta; return false; }

            if (ClsBusOggetti.GetByPK(codiceBusOggetti) == null)
            { msgErrore = "Nessun oggetto trovato  " + codiceBusOggetti; return false; }


            if (!DB.filtro.ZoomOggettoBusiness(codAzienda,codditt, codiceBusOggetti, ElencoValori,  bStruttura, iTop, ElencoFiltriImpostati, ref dtDati, ref msgErrore))
            { return false; }


            return true;
        }

        /// <summary>
        /// Shortcut without decoding: forwards with bGetDecodifica set to false and drops the
        /// InfoOggetto text into a local.
        /// </summary>
        public bool ChekEsistenzaOggettoBusiness(string codAzienda, string codditt, string codiceBusOggetti, Dictionary<string, string> ElencoValori, ref string tipoDocumento,ref string serie, ref string registro, ref string msgErrore)
        {
            string _info = "";
            return ChekEsistenzaOggettoBusiness(codAzienda, codditt, codiceBusOggetti, ElencoValori, false, ref tipoDocumento, ref serie, ref registro, ref _info,ref msgErrore);
        }

        /// <summary>
        /// Chiama la Procedura in Statement del Database per verificare l'esistenza di un Doc/Fornitore in base ai dati letti da barcode
        /// </summary>
        /// <param name="codAzienda">Prefisso o identificativo Custom Fatturazione Elettronica</param>
        /// <param name="codiceBusOggetti">Identificativo della Tabella/Oggetto Principale del BUS</param>
        /// <param name="ElencoValori">Coppie di valori / Chiave / JSon da convertire in variabili personalizzate (dictonary) per la ricerca</param>
        /// <param name="tipoDocumento">out - record trovato</param>
        /// <param name="serie">out - stringa serie letta dal db o '' se vuota</param>
        /// <param name="registro">out - stringa registro letta dal db o '' se vuoto</param>
        /// <param name="msgErrore">out - descrizione dell'errore trovato in sql</param>
        /// <returns></returns>
        public bool ChekEsistenzaOggettoBusiness(string codAzienda, string codditt, string codiceBusOggetti, Dictionary<string, string> ElencoValori,bool bGetDecodifica, ref string tipoDocumento, ref string serie, ref string registro, ref string InfoOggetto, ref string msgErrore)
        {
            // msgErrore and InfoOggetto are cleared first so an early return leaves no stale text
            // in them. tipoDocumento, serie and registro are not cleared and keep their incoming
            // values until the DB layer writes them.
            msgErrore = string.Empty;
            InfoOggetto = "";
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "ChekEsistenzaOggettoBusiness");
            // Only the empty string is refused. The message names ClsFramework.CodiceDitta, not
            // the codditt argument.
            if (codAzienda == string.Empty) { msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta; return false; }

            // The business object definition supplies the target table (TabellaGestionale) and
            // every field name used for the lookup.
            ClsBusOggetti oggettoScelto = ClsBusOggetti.GetByPK(codiceBusOggetti);
            if (oggettoScelto == null) { msgErrore = "Nessun oggetto trovato  " + codiceBusOggetti; return false; }



            // Field names default to an empty string, so the DB layer receives "" rather than null
            // when the definition leaves one unset.
            string nomeCampoSerie = ""; string nomeCampoRegistro = ""; string nomeCampoTipoDoc = "";
            if (!string.IsNullOrEmpty(oggettoScelto.CampoSerie)) { nomeCampoSerie = oggettoScelto.CampoSerie;}
            if (!string.IsNullOrEmpty(oggettoScelto.CampoRegistro)) { nomeCampoRegistro = oggettoScelto.CampoRegistro; }
            if (!string.IsNullOrEmpty(oggettoScelto.CampoTipoDoc)) { nomeCampoTipoDoc = oggettoScelto.CampoTipoDoc; }


            // When CampiSalvataggioDoc contains codditt and the caller did not supply that key,
            // the codditt argument is added to the caller's own dictionary, so the key is still
            // there after return. A later call with the same dictionary finds the key present and
            // skips the Add, which would otherwise throw on a duplicate key.
            if (oggettoScelto.CampiSalvataggioDoc.Contains("codditt") && !ElencoValori.Keys.Contains("codditt"))
            {
                ElencoValori.Add("codditt", codditt);
            }


            bool bRetVal = false;

            // Plain existence check: only the document type, serie and registro come back, and
            // InfoOggetto stays empty.
            if (!bGetDecodifica)
            {  bRetVal=DB.filtro.ChekEsistenzaOggettoBusiness(codAzienda, oggettoScelto.TabellaGestionale, ElencoValori,
                 nomeCampoTipoDoc, nomeCampoSerie, nomeCampoRegistro, ref tipoDocumento, ref serie, ref registro, ref msgErrore);
            }
            else
            {
                // Decoding path: the main-table field, decoding table, its key and its description
                // field are read from the definition, each defaulting to an empty string. They are
                // passed so the DB layer can also return descriptive text in InfoOggetto.
                string NomeCampoTabPrincipale = "";
                string DescTabDecodifica = "";
                string KeyTabDecodifica = "";
                string DescNomeCampoTabDecodifica = "";
                string DescNomeCampoRestituito = "";

                if (!string.IsNullOrEmpty(oggettoScelto.DescKeyTabDecodifica)) { KeyTabDecodifica = oggettoScelto.DescKeyTabDecodifica; }
                if (!string.IsNullOrEmpty(oggettoScelto.DescNomeCampoRestituito)) { DescNomeCampoRestituito = oggettoScelto.DescNomeCampoRestituito; }
                if (!string.IsNullOrEmpty(oggettoScelto.DescNomeCampoTabDecodifica)) { DescNomeCampoTabDecodifica = oggettoScelto.DescNomeCampoTabDecodifica; }
                if (!string.IsNullOrEmpty(oggettoScelto.DescNomeCampoTabPrincipale)) { NomeCampoTabPrincipale = oggettoScelto.DescNomeCampoTabPrincipale; }
                if (!string.IsNullOrEmpty(oggettoScelto.DescTabDecodifica)) { DescTabDecodifica = oggettoScelto.DescTabDecodifica; }

                bRetVal = DB.filtro.ChekEsistenzaOggettoBusiness(codAzienda, oggettoScelto.TabellaGestionale, ElencoValori,nomeCampoTipoDoc, nomeCampoSerie, nomeCampoRegistro,bGetDecodifica,NomeCampoTabPrincipale, DescTabDecodifica,KeyTabDecodifica,DescNomeCampoTabDecodifica,
                    ref tipoDocumento, ref serie, ref registro,ref InfoOggetto, ref msgErrore);

                // Prefixes the label from DescNomeCampoRestituito with a space separator. For
                // example, label "Cliente" and returned text "C001" give "Cliente C001"; an empty
                // label gives " C001". The prefix is applied even when the lookup returned false.
                InfoOggetto = DescNomeCampoRestituito + " " + InfoOggetto;
            }


            // Any false result from the DB layer replaces whatever msgErrore it set with this
            // fixed message.
            if (!bRetVal) { msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode"; return false; }

            return true;
        }

        /// <summary>
        /// Returns the expanded list of article codes for one code, straight from the DB layer.
        /// </summary>
        public static List<string> GetArticoliEstesi(string idDb, string DittaBusiness, string codiceArticolo)
        {
            return DB.filtro.GetArticoliEstesi(idDb, DittaBusiness, codiceArticolo);
        }

        /// <summary>
        /// With bEstesa the single code is expanded through GetArticoliEstesi and categories are
        /// counted over every returned code; otherwise the list holds only par_ar_CodArt. idDb is
        /// used only for the expansion.
        /// </summary>
        public static List<Categoria> GetListaCategorieWithCountDoc(string idDb, string DittaBusiness, string par_ar_CodArt, bool bEstesa)
        {
            List<string> lstCodArticoli = new List<string>();
            if (bEstesa)
            {
                lstCodArticoli = DB.filtro.GetArticoliEstesi(idDb, DittaBusiness, par_ar_CodArt);
            }
            else { lstCodArticoli.Add(par_ar_CodArt); }

     
            return DB.filtro.GetListaCategorieWithCountDoc(DittaBusiness, lstCodArticoli);
        }

        /// <summary>
        /// Reads the ditta from the global ClsFramework.DittaBusiness and sends the single code;
        /// the local list is not passed on.
        /// </summary>
        public static List<Categoria> GetCategorieWithCountDoc(string par_ar_CodArt)
        {

            List<String> lstCodArticoli = new List<string>();
            
            return DB.filtro.GetCategorieWithCountDoc(ClsFramework.DittaBusiness, par_ar_CodArt);
        }

        /// <summary>
        /// Same expansion rule as GetListaCategorieWithCountDoc, then documents are filtered by the
        /// category number.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCategoriaByCodArticolo(string idDb, string DittaBusiness, string par_ar_CodArt, int par_CodCategoria, bool bEstesa)
        {
            List<string> lstCodArticoli = new List<string>();
            if (bEstesa)
            {
                lstCodArticoli = DB.filtro.GetArticoliEstesi(idDb, DittaBusiness, par_ar_CodArt);
            }
            else { lstCodArticoli.Add(par_ar_CodArt); }

            return DB.filtro.GetListaDocumentiByCategoriaByCodArticolo(DittaBusiness, lstCodArticoli, par_CodCategoria);
        }

        /// <summary>
        /// No expansion here: the single code, the category and bPrincipale go straight to the DB
        /// layer, and idDb is not used.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(string idDb, string DittaBusiness, string par_ar_CodArt, int par_CodCategoria,bool bPrincipale)
        {
                      return DB.filtro.GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(DittaBusiness, par_ar_CodArt, par_CodCategoria,bPrincipale);
        }

        /// <summary>
        /// Expands like the methods above. The ditta handed to the document query is
        /// ClsFramework.CodiceDitta, so DittaBusiness only feeds the expansion.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCodArticolo(string idDb, string DittaBusiness, string par_ar_CodArt, bool bEstesa)
        {
            List<string> lstCodArticoli = new List<string>();
            if (bEstesa)
            {
                lstCodArticoli = DB.filtro.GetArticoliEstesi(idDb, DittaBusiness, par_ar_CodArt);
            }
            else { lstCodArticoli.Add(par_ar_CodArt); }

            return DB.filtro.GetListaDocumentiByCodArticolo(ClsFramework.CodiceDitta, lstCodArticoli);
        }

        /// <summary>
        /// ElencoArticoli is filled through ref with the lot's articles before documents are
        /// queried. If the second query throws, the caller keeps the new dictionary but gets null
        /// back. Any exception turns into null with no message.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCodAlafnumericoLotto(string AziendaBusiness, string DittaBusiness, string CodAlfanumerico, int iCategoria, ref Dictionary<string, string> ElencoArticoli)
        {
            try
            {
                List<String> lstCodArticoli = new List<string>();
                ElencoArticoli = DB.filtro.GetArticoliLottoByCodalfanumerico(DittaBusiness, CodAlfanumerico, AziendaBusiness);
                    return DB.filtro.GetListaDocumentiByCodAlafnumericoLotto(DittaBusiness, CodAlfanumerico, iCategoria);
            }
            catch (Exception ex)
            {
                
                return null;
            }
           
        }

        /// <summary>
        /// Returns documents for an order identified by type, year, series, number and an optional
        /// version; exceptions give null without detail.
        /// </summary>
        public static List<Documento> GetListaDocumentiByOrdini(string DittaBusiness,  string Tipork, string Anno, string Serie, string Numero, int? versione)
        {
            try
            {
                List<String> lstCodArticoli = new List<string>();

                return DB.filtro.GetListaDocumentiByOrdini(DittaBusiness, Tipork, Anno, Serie, Numero,versione);
            }
            catch (Exception ex)
            {

                return null;
            }

        }


        /// <summary>
        /// On success Errori is whatever the DB layer set. If the call throws, Errori carries the
        /// full exception text and the result is null.
        /// </summary>
        public static DataTable GetListaDocumentiByCommessa(string DittaBusiness, string DbAzienza, int CodCommessa, int IdCategoria, out string Errori)
        {
            try
            {
                return DB.filtro.GetListaDocumentiByCommessa(DittaBusiness, DbAzienza, CodCommessa, IdCategoria,out Errori);
            }
            catch (Exception ex)
            {
                Errori = "Errore nell'estrazione dei dati. Err: " + ex.ToString();
                return null;
            }
            
        }



        /// <summary>
        /// Same pattern for a warehouse document key: delegation, with null on any exception.
        /// </summary>
        public static List<Documento> GetListaDocumentiByDocMagazzino(string DittaBusiness, string Tipork, string Anno, string Serie, string Numero)
        {
            try
            {
                List<String> lstCodArticoli = new List<string>();

                return DB.filtro.GetListaDocumentiByDocMagazzino(DittaBusiness, Tipork, Anno, Serie, Numero);
            }
            catch (Exception ex)
            {

                return null;
            }

        }

        /// <summary>
        /// Controlla la colonna esista in una tabella specifica
        /// </summary>
        /// <param name="idDb">DBName</param>
        /// <param name="Tabella">Tabella da controllare</param>
        /// <param name="campo">campo cercato</param>
        /// <returns>true esiste, false non esiste</returns>
        public bool chekSelect(string idDb, string Tabella, string campo)
        {
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "chekSelect");

            return DB.filtro.chekSelect(idDb, Tabella, campo);
        }

        /// <summary>
        /// Controla che il "filtro" sia effettivamente correlato con la tabella
        /// </summary>
        /// <param name="idDb"></param>
        /// <param name="filtro"></param>
        /// <param name="Tabella"></param>
        /// <returns></returns>
        public bool ChekFiltro(string idDb, string filtro, string Tabella)
        {
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "ChekFiltro");

            return DB.filtro.chekFiltro(idDb, filtro, Tabella);
        }

        /// <summary>
        /// Seleziona tutte le tabelle che effettivamente sono in uso nel database selezionato
        /// </summary>
        /// <param name="idDb">Database</param>
        /// <returns>Elenco delle tabelle</returns>
        public clsFiltro_Collection GetAllTables(string idDb)
        {
            // Keeps codes exactly as the database returns them.
            return GetAllTables(idDb, false);
        }

        /// <summary>
        /// Seleziona tutte le tabelle che effettivamente sono in uso nel database selezionato
        /// </summary>
        /// <param name="idDb">Database</param>
        /// <param name="bToLower">bToLower = true TUTTO il risultato è in minuscolo</param>
        /// <returns>Elenco delle tabelle</returns>
        public clsFiltro_Collection GetAllTables(string idDb, bool bToLower)
        {
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "GetAllCollection");
            try
            {
                // The table list comes from system objects. A null collection gives an empty
                // result rather than null, while any exception is reported as an SQL connection
                // error and returns null.
                DB.filtro_Collection openDBFiltro = DB.filtro.GetSysobjectsCollection(idDb);

                clsFiltro_Collection targetResult = new clsFiltro_Collection();
                if (openDBFiltro != null)
                {
                    foreach (DB.filtro item in openDBFiltro)
                    {
                        // Each item is copied into a new ClsFiltro. If the copy fails the
                        // converter returns null, and that null is added to the collection as it
                        // is.
                        targetResult.Add(GetFiltroGestitiByDB(item, bToLower));
                    }
                }
                return targetResult;
            }
            catch
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, xNomeFunz, "Connessione al db " + idDb + " non possibile", enumTipoErrore.TIPO_ERR_SQL);
                return null;
            }
        }

        /// <summary>
        /// Restituisce il tipo di colonna di una colonna della tabella specificata
        /// </summary>
        /// <param name="nomeTabella">Tabella di partenza</param>
        /// <param name="NomeColonna">Nome della colonna da cui leggere il tipo</param>
        public static DB.filtro GetTipoColonna(string idDb, string nomeTabella, string NomeColonna)
        {
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "GetTipoColonna");
            return DB.filtro.GetSysColumnsType(idDb, nomeTabella, NomeColonna);
        }

        /// <summary>
        /// Restituisce il tipo di colonna di una colonna della tabella specificata
        /// </summary>
        /// <param name="nomeTabella">Tabella di partenza</param>
        /// <param name="NomeColonna">Nome della colonna da cui leggere il tipo</param>
        public static DB.filtro GetTipoColonna(string nomeTabella, string NomeColonna)
        {
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "GetTipoColonna");
            return DB.filtro.GetSysColumnsType(nomeTabella, NomeColonna);
        }

        /// <summary>
        /// Seleziona tutte le colonne di una tabella specifica
        /// </summary>
        /// <param name="idDb">Db specifico</param>
        /// <param name="nomeTabella">Nome della tabella</param>
        /// <returns></returns>
        public clsFiltro_Collection GetAllCololumns(string idDb, string nomeTabella)
        {
            // Keeps column codes exactly as the database returns them.
            return GetAllCololumns(idDb, nomeTabella, false);
        }

        /// <summary>
        /// Seleziona tutte le colonne di una tabella specifica
        /// </summary>
        /// <param name="idDb">Db specifico</param>
        /// <param name="nomeTabella">Nome della tabella</param>
        /// <param name="bToLower">bToLower = true TUTTO il risultato è in minuscolo</param>
        /// <returns></returns>
        public clsFiltro_Collection GetAllCololumns(string idDb, string nomeTabella, bool bToLower)
        {
            string xNomeFunz = Cls_Base.GetChiamante(NomeClasse, "GetAllCololumns");

            try
            {
                // Same shape as GetAllTables: null from the DB gives an empty collection, and
                // exceptions give null after a connection error naming idDb is reported.
                DB.filtro_Collection openDBColumn = DB.filtro.GetSysColumnsCollection(idDb, nomeTabella);
                clsFiltro_Collection targetResult = new clsFiltro_Collection();
                if (openDBColumn != null)
                {
                    foreach (DB.filtro item in openDBColumn)
                    {
                        targetResult.Add(GetFiltroGestitiByDB(item, bToLower));
                    }
                }
                return targetResult;
            }
            catch (Exception)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, xNomeFunz, "Connessione al database: " + idDb + "  non possibile", enumTipoErrore.TIPO_ERR_SQL);
                return null;
            }
        }

        /// <summary>
        /// Returns the document count for a category name within the given ditta, straight from the
        /// DB layer.
        /// </summary>
        public static int GetNumeroDocumentiByNomeCategoria(string ditta, string categoria)
        {
            return DB.filtro.GetNumeroDocumentiByNomeCategoria(ditta, categoria);
        }

        /// <summary>
        /// Copies without lowering the code.
        /// </summary>
        private static ClsFiltro GetFiltroGestitiByDB(DB.filtro tipoDB)
        {
            return GetFiltroGestitiByDB(tipoDB, false);
        }

        /// <summary>
        /// Copies codice, descrizione, tipo and dettaglio from the DB record into a new instance;
        /// bToLower lowers only codice. With bToLower and a null codice, ToLower throws, the error
        /// goes to GeneraErrore with senderStatico as sender, and null is returned.
        /// </summary>
        private static ClsFiltro GetFiltroGestitiByDB(DB.filtro tipoDB, bool bToLower)
        {
            string xNomeFunz = GetChiamante(NomeClasse, "GetFiltroGestitiByDB");
            try
            {
                ClsFiltro oFiltro = new ClsFiltro();
                oFiltro.codice = tipoDB.codice;
                oFiltro.descrizione = tipoDB.descrizione;
                oFiltro.tipo = tipoDB.tipo;
                oFiltro.dettaglio = tipoDB.dettaglio;

                if (bToLower)
                {
                    oFiltro.codice = oFiltro.codice.ToLower();
                }

                return oFiltro;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, xNomeFunz, ex.ToString(), enumTipoErrore.TIPO_ERR_SQL);
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetFiltroGestitiByDB: builds a DB.filtro from this instance's four fields
        /// without lowering anything. On failure it reports through this instance's sender and
        /// returns null.
        /// </summary>
        private DB.filtro ValorizzaRecordGestitiByDB()
        {
            string xNomeFunz = GetChiamante(NomeClasse, "ValorizzaRecordMetadatoByDB");
            try
            {
                DB.filtro tipoDB = new DB.filtro
                {
                    codice = this.codice,
                    descrizione = this.descrizione,
                    tipo = this.tipo,
                    dettaglio = this.dettaglio,
                };

                return tipoDB;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, xNomeFunz, ex.ToString(), enumTipoErrore.TIPO_ERR_SQL);
                return null;
            }
        }

        /// <summary>
        /// Serializable list of ClsFiltro returned by the metadata methods.
        /// TotaleRighePerPaginazione is stored as given for paging and is not derived from Count.
        /// </summary>
        [Serializable]
        public class clsFiltro_Collection : List<ClsFiltro>
        {
            private int _totaleRighePerPaginazione;

            public clsFiltro_Collection()
            {
            }

            /// <summary>
            /// Valorizza il numero totale di righe  - Per paginazione
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get
                {
                    return _totaleRighePerPaginazione;
                }
                set
                {
                    _totaleRighePerPaginazione = value;
                }
            }
        }
    }
}
