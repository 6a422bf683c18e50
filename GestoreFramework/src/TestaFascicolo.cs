/*
 * Wraps fascicolo headers for the business layer. Static readers load DB.Fascicoli_Testa rows and
 * turn them into TestaFascicolo objects through GetTestataByDB. The instance writers go the other
 * way through GetTestataByBF before calling the DB row's Insert, Update or DeleteCascate. Flags
 * that the row stores as 'S'/'N' strings are bools here and are converted in both directions.
 * Insert assigns the code, grants group rights and, for a non-temporary header with a workflow id,
 * starts the workflow's first activity. Failures are reported through
 * ClsGestioneMessaggi.GeneraErrore and come back as null, false or 0 rather than being rethrown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// One fascicolo header in memory; nothing is saved until Insert or Update is called, and the
    /// static readers always build fresh instances with a null sender.
    /// </summary>
    public class TestaFascicolo:Cls_Base
    {
        #region Variabili Private
        /// <summary>
        /// Joined with each method name by Cls_Base.GetChiamante to build the strMetodo label that
        /// goes into error reports.
        /// </summary>
        private const string NomeClasse = "TestaFascicoli";
        /// <summary>
        /// Static and shared by every instance: static methods, the mapping helpers and the
        /// security checks in IsModificabile, Insert and Update use it as sender, while instance
        /// error reports use senderPerGestore instead.
        /// </summary>
        public static Object senderStatico;
        private int? _Codice;
        private string _CodiceDitta;
        private string _Descrizione;
        private string _UtenteCreatore;
        /// <summary>
        /// Kept as bool here; GetTestataByDB maps only the exact string "S" to true, and
        /// GetTestataByBF writes "S" or "N" back.
        /// </summary>
        private bool _Automatico;
        private bool _Temporaneo;
        private DateTime? _DataApertura;
        private DateTime? _DataChiusura;
        private string _Note;
        private string _Riferimento1;
        private string _Riferimento2;
        private string _Riferimento3;
        /// <summary>
        /// Filled from the DB row, or by Insert(int?) only when the header is not temporary and a
        /// workflow id is passed.
        /// </summary>
        private int? _idWorkFlow;
        private bool _Blocco;
        private bool _Completo;
        /// <summary>
        /// No DB mapping in this class reads or writes this flag; it changes only through the
        /// Associato property.
        /// </summary>
        private bool _Associato;

        #endregion

        #region Costruttori
        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="sender"></param>
        public TestaFascicolo(object sender)
            : base(sender)
        {
            // Instance methods Insert, Update and Delete report their errors against this sender,
            // not against senderStatico.
            senderPerGestore = sender;
        }
        #endregion
        
        #region proprietà
        /// <summary>
        /// se è presente nel dizionario di  oggettidasezione è true
        /// Senza nessun  documento non sarà mai associato
        /// </summary>
        public bool Associato
        {
            get { return _Associato; }
            set { _Associato = value; }
        }
        /// <summary>
        /// può essere un codice progressivo nsso dal sistema oppure un numero di documento
        /// </summary>
        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }
        /// <summary>
        /// Codice Ditta creazione
        /// </summary>
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        /// <summary>
        /// Descrizione fascicolo
        /// </summary>
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }
        /// <summary>
        /// Utente crazione
        /// </summary>
        public string UtenteCreatore
        {
            get { return _UtenteCreatore; }
            set { _UtenteCreatore = value; }
        }
        /// <summary>
        /// 'S' se fascicolo contiene un documento di default, creato automaticamente da procedure, in caso di false 
        /// è un fascicolo creato dall'utente con pulsante crea fascicolo
        /// </summary>
        public bool Automatico
        {
            get { return _Automatico; }
            set { _Automatico = value; }
        }
        /// <summary>
        /// true se è un fascicolo temporaneo creato dalla joint del repertorio di busta gestionale
        /// </summary>
        public bool Temporaneo
        {
            get { return _Temporaneo; }
            set { _Temporaneo = value; }
        }

        /// <summary>
        /// ValidaDati reports an error when this is null; GetTestataByBF copies it unchanged, null
        /// included.
        /// </summary>
        public DateTime? DataApertura
        {
            get { return _DataApertura; }
            set { _DataApertura = value; }
        }
        /// <summary>
        /// Required by ValidaDati in the same way as DataApertura, so a header with no closing date
        /// fails validation.
        /// </summary>
        public DateTime? DataChiusura
        {
            get { return _DataChiusura; }
            set { _DataChiusura = value; }
        }
        /// <summary>
        /// Note generiche
        /// </summary>
        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }
        /// <summary>
        /// GetTestataByBF copies the Riferimento values as they are; a null value is not turned
        /// into an empty string because null differs from string.Empty.
        /// </summary>
        public string Riferimento1
        {
            get { return _Riferimento1; }
            set { _Riferimento1 = value; }
        }
        public string Riferimento2
        {
            get { return _Riferimento2; }
            set { _Riferimento2 = value; }
        }
        public string Riferimento3
        {
            get { return _Riferimento3; }
            set { _Riferimento3 = value; }
        }
        /// <summary>
        /// Id Work Flow della tabella TB_WF_MTESTA
        /// </summary>
        public int? idWorkFlow
        {
            get { return _idWorkFlow; }
            set { _idWorkFlow = value; }
        }
        /// <summary>
        /// blocca la funzione se vale 'S'
        /// </summary>
        public bool Blocco
        {
            get { return _Blocco; }
            set { _Blocco = value; }
        }
        /// <summary>
        /// Stored on the row as "S" or "N", like Blocco, Automatico and Temporaneo.
        /// </summary>
        public bool Completo
        {
            get { return _Completo; }
            set { _Completo = value; }
        }
        #endregion

        #region Static Function

        /// <summary>
        /// metodo statico per recuperare tutti i fascicoli associabili al fascicolo in input
        /// </summary>
        /// <param name="codFascicolo">fascicolo di riferimento</param>
        /// <param name="ElencoFascicoliAssociabili">varibile di out elenco dei fascicoli associabili</param>
        /// <returns>true o false</returns>
        public static bool GetFascicoliAssociabiliAFascicolo(int? codFascicolo, 
                                                             ref Dictionary<int, string> ElencoFascicoliAssociabili)
        {
            string strName = "GetFascicoliAssociabiliAFascicolo";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            // Replaced up front so the caller gets an empty dictionary when codFascicolo is null
            // or the DB call throws; only the DB call's own result can leave it null.
            ElencoFascicoliAssociabili = new Dictionary<int, string>();
            try
            {
                if (codFascicolo != null)
                {
                    // The list is scoped by the current ditta, the administrator flag and the
                    // login, so two users can get different entries for the same fascicolo.
                    ElencoFascicoliAssociabili = DB.BUS_FascicoliAutomatici.GetFascicoliAssociabiliAFascicolo(ClsFramework.CodiceDitta,
                                                                                                                              codFascicolo.Value,
                                                                                                                              ClsFramework.IsAmministratore,
                                                                                                                              ClsFramework.Login); 
                    // True only when at least one associable fascicolo came back; null and empty
                    // both give false.
                    if (ElencoFascicoliAssociabili != null && ElencoFascicoliAssociabili.Count > 0)
                    {
                        return true;
                    }                
                }
                return false;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return false;
            }
        }
        /// <summary>
        /// Ritorna  il nome fascicolo dal metodo implementato  per oggetto gestionale
        /// </summary>
        /// <param name="codOggettoGestionale">cod Oggetto Gestionale</param>
        /// <param name="ElencoCampi">collection dei campi dell'oggetto  gestionale</param>
        /// <param name="Error">Error</param> 
        /// <param name="NomeFascicolo">variabile di out del nome  fascicolo senza il  prefisso AUTO_</param>
        /// <returns>restituisce false in caso di mancataimplementazione del metodo o di errori</returns>
        private static bool GetNomeFascicoloByFunzione(string codOggettoGestionale,
                                                       Dictionary<string, string> ElencoCampi,
                                                       out string Error,
                                                       out string NomeFascicolo)
        {
            // Both outs are set first so they are assigned even when the DB call throws before
            // writing them.
            NomeFascicolo = "";
            Error = "";
            try
            {
                // The DB function both returns the success flag and fills Error and NomeFascicolo,
                // so its values pass straight to the caller.
                return DB.BUS_Oggetti.GetNomeFascicolo(ClsFramework.AziendaBusiness,
                                                       codOggettoGestionale,
                                                       ElencoCampi,
                                                       out Error,
                                                       out NomeFascicolo);
            }
            catch (Exception err)
            {
                // The message is appended to whatever Error held, and the failure becomes false
                // rather than an exception.
                Error += "Errore in fase di valorizzazione del nome fascicolo. Verificare la funzione per l'oggetto: '" + codOggettoGestionale + "' Err:" + err.InnerException;
                return false;
            }
        }
        /// <summary>
        /// Generazione del nome fascicolo per oggetto di Business
        /// </summary>
        /// <param name="codOggettoGestionale">cod Oggetto Gestionale</param>
        /// <param name="ElencoCampi">campi dell'oggetto gestionale</param>
        /// <param name="Error">Error</param> 
        /// <param name="NomeFascicolo">variabile di out del nome  fascicolo senza il  prefisso AUTO_</param>
        /// <returns></returns>
        public static bool getDescrizioneDefaultSDK(string codOggettoGestionale,
                                                    string tipoOggettoGestionale,
                                                    Dictionary<string, string> ElencoCampi,
                                                    out string Error,
                                                    out string NomeFascicolo)
        {
            // Fallback name used when neither the object's function nor a codification record
            // gives one.
            string CodificaInterna = "AUTO";
            // A failure from the object's function stops here, and its Error reaches the caller
            // unchanged.
            if (!GetNomeFascicoloByFunzione(codOggettoGestionale, ElencoCampi, out Error, out NomeFascicolo))
                return false;
            // A name produced by the function wins: it is cut to 100 characters and each '/'
            // becomes '_', so "ORD/15" becomes "ORD_15".
            if (!String.IsNullOrEmpty(NomeFascicolo))
            {
                if (NomeFascicolo.Length > 100)
                {
                    NomeFascicolo = NomeFascicolo.Substring(0, 100); 
                }
                NomeFascicolo = NomeFascicolo.Replace("/", "_");
                return true;          
            }
            // Removes the ditta field from the caller's own dictionary, so the change is visible
            // after the call and the ditta code never ends up in the built name; a missing key is
            // not an error.
            ElencoCampi.Remove("codditt");
            ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection coll = ClsBus_CodificaInternaOggetti.GetByPk(codOggettoGestionale, tipoOggettoGestionale);
            if (coll != null)
            {
                if (coll.Count == 0)
                    coll = ClsBus_CodificaInternaOggetti.GetByPk(codOggettoGestionale, "");
                if (coll.Count > 0)
                {
                    CodificaInterna = coll[0].CodificaInterna;
                    // Appends every remaining field value in dictionary enumeration order, each
                    // with single quotes removed; codification "ORD" with values "15" and "A'B"
                    // gives "ORD_15_AB".
                    CodificaInterna += "_" + string.Join("_", ElencoCampi.Select(x => x.Value.ToString().Replace("'", "")).ToArray());
                    // The cut to 100 characters comes before the '/' replacement, which keeps the
                    // length unchanged.
                    if (CodificaInterna.Length > 100)
                    {
                        CodificaInterna = CodificaInterna.Substring(0, 100); 
                    }
                    CodificaInterna = CodificaInterna.Replace("/", "_");                    
                }                
            }               
            // With no codification record the name stays "AUTO", and the method still returns
            // true.
            NomeFascicolo = CodificaInterna;
            return true;
        }
        /// <summary>
        /// funzione per creare l'oggetto legato al database
        /// </summary>
        /// <param name="t">oggetto db di input</param>
        /// <returns>L'oggetto bussines corrispondente</returns>
        private static TestaFascicolo GetTestataByDB(DB.Fascicoli_Testa t)
        {
            string strName = "GetTestataByDB";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                // Uses the private constructor path with a null sender; only an exact "S" becomes
                // true for the flag fields, while "s", "N" or null all give false.
                return new TestaFascicolo(null)
                {
                    _Automatico = t.Automatico == "S" ? true : false,
                    _Codice = t.Codice,
                    _CodiceDitta = t.CodiceDitta,
                    _DataApertura = t.DataApertura,
                    _DataChiusura = t.DataChiusura,
                    _Descrizione = t.Descrizione,
                    _Note = t.Note,
                    _Riferimento1 = t.Riferimento1,
                    _Riferimento2 = t.Riferimento2,
                    _Riferimento3 = t.Riferimento3,
                    _Temporaneo = t.Temporaneo == "S" ? true : false,
                    _UtenteCreatore = t.UtenteCreatore,
                    idWorkFlow = t.idWorkFlow,
                    Blocco = t.Blocco == "S" ? true : false,
                    Completo = t.Completo == "S" ? true : false
                };
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// funzione per creare l'oggetto db dall'oggetto businnes
        /// </summary>
        /// <returns>L'oggetto database corrispondente</returns>
        private DB.Fascicoli_Testa GetTestataByBF()
        {
            string strName = "GetTestataByBF";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                DB.Fascicoli_Testa t = new DB.Fascicoli_Testa();
                // The reverse of the mapping in GetTestataByDB: each bool becomes "S" or "N".
                t.Automatico = Automatico ? "S" : "N";
                t.Codice = Codice;
                // A null or empty ditta falls back to the current ClsFramework.CodiceDitta, so a
                // new header always gets a ditta.
                if (CodiceDitta != String.Empty && CodiceDitta != null)
                {
                    t.CodiceDitta = CodiceDitta;
                }
                else
                {
                    t.CodiceDitta = ClsFramework.CodiceDitta;
                }
                t.DataApertura = DataApertura;
                t.DataChiusura = DataChiusura;
                t.Descrizione = Descrizione;
                // Only an empty Note is rewritten, to the same empty value; a null Note is passed
                // to the row as null.
                if (Note != string.Empty)
                {
                    t.Note = Note;
                }
                else
                {
                    t.Note = "";
                }
                if (Riferimento1 != string.Empty)
                {
                    t.Riferimento1 = Riferimento1;
                }
                else
                {
                    t.Riferimento1 = "";
                }
                if (Riferimento2 != string.Empty)
                {
                    t.Riferimento2 = Riferimento2;
                }
                else
                {
                    t.Riferimento2 = "";
                }
                if (Riferimento3 != string.Empty)
                {
                    t.Riferimento3 = Riferimento3;
                }
                else
                {
                    t.Riferimento3 = "";
                }
                t.Temporaneo = Temporaneo ? "S" : "N";
                // A null creator falls back to the current login, but an empty string is kept as
                // it is.
                if (UtenteCreatore != null)
                {
                    t.UtenteCreatore = UtenteCreatore;
                }
                else
                {
                    t.UtenteCreatore = ClsFramework.Login;
                }
                t.Blocco = Blocco ? "S" : "N";
                t.Completo= Completo ? "S" : "N";
                t.idWorkFlow = idWorkFlow;
                return t;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// recupero la testata in base alla chiave primaria
        /// </summary>
        /// <param name="codice"></param>
        /// <returns></returns>
        public static TestaFascicolo GetByPk(Int32 codice)
        {
            string strName = "GetByPk";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                // Gives null when no row has that code; a failure is reported and also gives null.
                DB.Fascicoli_Testa t = DB.Fascicoli_Testa.GetByPk(codice);
                if (t != null)
                {
                    return GetTestataByDB(t);
                }
                return null;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        /// <summary>
        /// Convenience overload for callers that don't need to know whether the header is blocked.
        /// </summary>
        public static bool IsModificabile(int idCodiceFascicolo)
        {
            bool bBloccato = false;
            return IsModificabile(idCodiceFascicolo, out bBloccato);
        }
        public static bool IsModificabile(int idCodiceFascicolo, out bool BfascicoloBloccato)
        {
            // Builds one numeric ("N") equality filter on Codice, so the search can return at most
            // the header with this code.
            List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();
            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
            filtro.NomeFiltro = "Codice";
            filtro.Tipo = Tipo.GetTipoGenericByLettera("N");
            filtro.Operatore = "=";
            filtro.Valore = idCodiceFascicolo.ToString();
            filtri.Add(filtro);

            // The same code is also passed as the elencoFascicoli argument, and the search is
            // scoped to the login and the administrator flag.
            DB.Fascicoli_Testa_Collection c = DB.Fascicoli_Testa.RicercaFiltro(filtri,
                                                                                                                "AND",
                                                                                                                idCodiceFascicolo.ToString(),
                                                                                                                "",
                                                                                                                ClsFramework.Login, false,
                                                                                                                ClsFramework.IsAmministratore);
            // The blocked flag stays false when no row is found.
            BfascicoloBloccato = false;
            if (c != null && c.Count > 0)
            {
                // Read from the first row only for the caller; it does not affect the value
                // returned.
                BfascicoloBloccato = ((DB.Fascicoli_Testa)(c[0])).Blocco == "S" ? true : false;
                ClsSecurity security = new ClsSecurity(senderStatico);
                // The result depends only on whether the row was found and on
                // IsComputerAbilitatoModulo: found and enabled gives false, found and not enabled
                // gives true, not found gives false. Insert and Update apply the same module
                // check.
                if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Fascicoli))
                {
                    //NON E' MODIFICABILE
                    return false;
                }
                return true;
            }
            return false;
        }
        /// <summary>
        /// The filters are combined with "AND". A null result from the DB gives null, not an empty
        /// collection, and every row goes through GetTestataByDB.
        /// </summary>
        public static TestaFascicolo_Collection GetCollectionFilter(List<ClsFiltroGenerico> filtri, string elencoFascicoli, string Operatore)
        {
            string strName = "GetAllCollection";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                DB.Fascicoli_Testa_Collection c = DB.Fascicoli_Testa.RicercaFiltro(filtri, "AND", elencoFascicoli, Operatore, ClsFramework.Login, false, ClsFramework.IsAmministratore);
                if (c != null)
                {
                    TestaFascicolo_Collection coll = new TestaFascicolo_Collection();
                    foreach (DB.Fascicoli_Testa d in c)
                    {
                        coll.Add(GetTestataByDB(d));
                    }
                    return coll;
                }
                return null;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// Same as the overload above, with top passed to the DB search to limit how many rows come
        /// back.
        /// </summary>
        public static TestaFascicolo_Collection GetCollectionFilter(List<ClsFiltroGenerico> filtri, string elencoFascicoli, string Operatore, int top)
        {
            string strName = "GetAllCollection";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                DB.Fascicoli_Testa_Collection c = DB.Fascicoli_Testa.RicercaFiltro(filtri,
                                                                                                                     "AND",
                                                                                                                     elencoFascicoli,
                                                                                                                     Operatore,
                                                                                                                     ClsFramework.Login,
                                                                                                                     false,
                                                                                                                     ClsFramework.IsAmministratore, top);
                if (c != null)
                {
                    TestaFascicolo_Collection coll = new TestaFascicolo_Collection();
                    foreach (DB.Fascicoli_Testa d in c)
                    {
                        coll.Add(GetTestataByDB(d));
                    }
                    return coll;
                }
                return null;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        /// <summary>
        /// Ritorna la collezione di tutti i fascicoli
        /// </summary>
        /// <returns>collection dei fascicoli</returns>
        public static TestaFascicolo_Collection GetAllCollection()
        {
            string strName = "GetAllCollection";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                // Reads every header through the DB layer's GetAllCollection with no login filter
                // applied here.
                DB.Fascicoli_Testa_Collection c = DB.Fascicoli_Testa.GetAllCollection();
                if (c != null)
                {
                    TestaFascicolo_Collection coll = new TestaFascicolo_Collection();
                    foreach (DB.Fascicoli_Testa d in c)
                    {
                        coll.Add(GetTestataByDB(d));
                    }
                    return coll;
                }
                return null;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        #endregion

        #region Metodi BF
        /// <summary>
        /// validazione dei campi di testata del fascicolo
        /// </summary>
        /// <param name="msgError">Stringa errore di out</param>
        /// <returns></returns>
        public bool ValidaDati(out string msgError)
        {
            string strName = "ValidaDati";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            // All checks run and their messages are concatenated. The two description checks
            // exclude each other: empty gives ERR098, longer than 100 characters gives ERR099.
            // Both dates are required.
            bool iret = true;
            msgError = "";
            if (String.IsNullOrEmpty(Descrizione))
            {
                msgError = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR098, new string[] { });
                iret = false;
            }
            else if(Descrizione.Length > 100)
            {
                msgError += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR099, new string[] { });
                iret = false;
            }
            if (DataApertura == null)
            {
                msgError += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR100, new string[] { });
                iret = false;
            }
            if (DataChiusura == null)
            {
                msgError += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR101, new string[] { });
                iret = false;
            }
            return iret;
        }
        /// <summary>
        /// Inserisco una nuova testata di fascicolo
        /// </summary>
        /// <returns>1 se inserimento ok altrimenti  0</returns>
        public int Insert()
        {
            // Same as Insert(null): no workflow is attached and no first activity is generated.
            return Insert(null);
        }
        /// <summary>
        /// Inserisce una nuova testata nel database da un WF
        /// </summary>
        /// <param name="idWorkFlow">Codice del WF</param>
        /// <returns>1 Se tutto ok, 0 se qualcosa è andato storto.
        /// </returns>
        public int Insert(int? idWorkFlow)
        {
            string strName = "Insert";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                // When the module check passes, nothing is written and 0 comes back before any row
                // or rights are created.
                ClsSecurity security = new ClsSecurity(senderStatico);
                if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Fascicoli))
                {
                    //NON E' MODIFICABILE
                    return 0;
                }
                DB.Fascicoli_Testa testaFascicolo = GetTestataByBF();
                //in caso di fascicoli temporanei creo un nome univoco
                if (Temporaneo)
                {
                    // A temporary header gets a generated description: with a current maximum code
                    // of 41 it becomes "FT_42".
                    int codice = DB.Fascicoli_Testa.GetMaxCodice() + 1;
                    Descrizione = "FT_" + codice;
                }
                // The validated description goes only to the row; this.Descrizione keeps its value
                // from before validation.
                testaFascicolo.Descrizione = DB.Fascicoli_Testa.ValidaDescrizioNew(Descrizione);
                // Only when no code was given: the next code is max+1, and the code, ditta and
                // creator, possibly defaulted by GetTestataByBF, are copied back so InsertDiritto
                // can use Codice. With no insert in between, a temporary header's FT_ number
                // matches this code.
                if (testaFascicolo.Codice == null)
                {
                    testaFascicolo.Codice = DB.Fascicoli_Testa.GetMaxCodice() + 1;
                    Codice = testaFascicolo.Codice;
                    CodiceDitta = testaFascicolo.CodiceDitta;
                    UtenteCreatore = testaFascicolo.UtenteCreatore;
                }
                // A workflow id is ignored for temporary headers, both here and when the first
                // activity is generated.
                if (!Temporaneo && idWorkFlow != null)
                {
                    this.idWorkFlow = idWorkFlow.Value;
                    testaFascicolo.idWorkFlow = idWorkFlow.Value;

                }
                // A failed row insert returns 0 before any rights are granted.
                int i = testaFascicolo.Insert();
                if (i == 0)
                    return 0;
                //Inserimento  dei diritti
                InsertDiritti(idWorkFlow);
                // A failure to generate the first activity is reported, but the method still
                // returns the insert result i.
                if (!Temporaneo && idWorkFlow != null)
                {
                    string error;
                    if (!ClsWF_Attivita_Funzionalita.GeneraPrimaAttivita(idWorkFlow.Value, testaFascicolo.Codice.Value, out error))
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, error, ClsStrutture.enumTipoErrore.FATALE);
                }

                return i;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return 0;
            }
        }
        /// <summary>
        /// Genero i diritti del fascicolo
        /// </summary>
        /// <returns></returns>
        private bool InsertDiritti(int? idWorkF)
        {
            // Every group the current login belongs to that resolves through ClsGruppi.GetByPk
            // gets read, write and file-copy rights.
            List<string> gruppiApp = DB.Gruppi_AssociazioneUtenti.GetListaGruppiAppartenenzaUtente(ClsFramework.Login);
            foreach (string gruppo in gruppiApp)
            {
                ClsGruppi g = ClsGruppi.GetByPk(gruppo);           
                if (g != null)
                {
                    InsertDiritto(g.CodGruppo, true, true, true);  
                }
            }

            // Groups linked to the workflow get full rights too, skipping any already handled as
            // the user's own groups.
            List<string> gruppiDaWF = clsWF_MCorpo.GetGruppiByWF(idWorkF);
            foreach (string gruppo in gruppiDaWF)
            {
                if (!gruppiApp.Contains(gruppo))
                    InsertDiritto(gruppo, true, true, true);
            }
            // The instance built here is replaced at once by the stored parameter record; only its
            // Fascicoli_VisibilitaDefault value is used below.
            ClsParametri param = new ClsParametri(this);
            param = ClsParametri.GetRecordParametri();
            ClsGruppi gru = new ClsGruppi();
            List<ClsGruppi> gruppi = new List<ClsGruppi>();
            // Every other group gets a row as well: administrator groups get full rights, the rest
            // get read set to the default visibility parameter with no write and no copy. With a
            // default of false, such a group ends up with all three rights false.
            if (gru.GetGruppi(out gruppi))
            {
                for (int i = 0; i < gruppi.Count; i++)
                {
                    if (!gruppiApp.Contains(gruppi[i].CodGruppo) && !gruppiDaWF.Contains(gruppi[i].CodGruppo))
                    {
                        if (gruppi[i].IsAmministratore == true)
                        {
                            InsertDiritto(gruppi[i].CodGruppo, true, true, true);
                        }
                        else
                        {
                            InsertDiritto(gruppi[i].CodGruppo, param.Fascicoli_VisibilitaDefault, false, false);
                        }
                    }
                }
            }
            // Always true; Insert ignores this result.
            return true;
        }       
        /// <summary>
        /// Inserimento di  un nuovo diritto  per il fascicolo
        /// </summary>
        /// <param name="bLettura"></param>
        /// <param name="bScrittura"></param>
        private void InsertDiritto(string gruppo, bool bLettura, bool bScrittura, bool bCopiaFile)
        {
            // One rights row per group, of type "F", keyed by this header's Codice, so Codice must
            // already be assigned, as Insert does before calling it.
            ClsDirittiGruppi DirGruppo = new ClsDirittiGruppi();
            DirGruppo.CodGruppo = gruppo;
            DirGruppo.Tipo = "F";
            DirGruppo.Codice = Codice;
            DirGruppo.Lettura = bLettura ;
            DirGruppo.Scrittura = bScrittura;
            DirGruppo.CopiaFile = bCopiaFile;
            DirGruppo.Insert();
        }
        /// <summary>
        /// Aggiornamento della testata
        /// </summary>
        /// <returns>1 se update ok altrimenti  0</returns>
        public int Update()
        {
            string strName = "Update";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                ClsSecurity security = new ClsSecurity(senderStatico);
                if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Fascicoli))
                {
                    //NON E' MODIFICABILE
                    return 0;
                }
                // Writing needs either administrator status or a write permission for the login on
                // this code; a null Codice throws here and ends as the reported error with 0.
                if (ClsFramework.IsAmministratore || DB.Fascicoli_Testa.IsPermessoUtenteScrittura(Codice.Value,ClsFramework.Login))
                {
                   return GetTestataByBF().Update();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, "Utente non abilitato alla modifica", ClsStrutture.enumTipoErrore.FATALE);
                    return 0;
                }

            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return 0;
            }
        }
        /// <summary>
        /// Cancellazione del fascicolo e di tutti i dati relativi
        /// </summary>
        /// <returns>1 se cancellazione ok altrimenti  0</returns>
        public int Delete()
        {
            string strName = "Delete";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                bool bLoccato = false;
                // The same module check used by Insert decides whether deletion may proceed; the
                // blocked flag it returns is not used.
                if (!IsModificabile(this.Codice.Value, out bLoccato))
                {
                    return 0;
                }
                // DeleteCascate works from a row rebuilt from the current fields; a false result
                // gives 0 without raising an error message.
                if (!GetTestataByBF().DeleteCascate())
                {
                    return 0;
                }
                return 1;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return 0;
            }
        }
        #endregion
    }
}
