/*
 * Converts access-log entries between the DB.FE_ProviderLogAccessi record and this object, and
 * writes new entries. GetDB copies a DB record into a new instance. ValorizzaRecordByDB builds a
 * fresh DB record from the current properties, and Insert, Update and Delete each go through it
 * before calling the record's own method. The static InsertLog overloads write new entries: they
 * stamp the current time, user and company code and take idLog from
 * DB.FE_ProviderLogAccessi.GetMax before inserting. Reads go through GetByPk and GetAllCollection,
 * which convert each record with GetDB. Most failures are reported to GestoreMessaggi and turned
 * into null or -1; InsertLog drops them silently, and Update(ref string) adds the message to
 * strError instead.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    /// <summary>
    /// Classe dei ClsFE_ProviderLogAccessi. 
    /// </summary>
    public class ClsFE_ProviderLogAccessi : Cls_Base
    {

        #region "proprietà statiche di classe"
        /// <summary>
        /// Sender given to GeneraErrore by the static GetDB, which has no instance sender of its
        /// own; it stays null unless a caller assigns it.
        /// </summary>
        public static object senderStatico = null;
        /// <summary>
        /// Passed with each method's name to GetChiamante to build the caller label used in error
        /// reports.
        /// </summary>
        private const string NomeClasse = "ClsFE_ProviderLogAccessi";

        #endregion "proprietà statiche di classe"

        #region "Attributi privati"
        /// <summary>
        /// Declared nullable, like idLog and DataOperazione, so GetDB and ValorizzaRecordByDB copy
        /// these values to and from the DB record without casts.
        /// </summary>
        private Nullable<int> _CodiceProvider;
        private Nullable<long> _idLog;
        private string _LogChiamata;
        private string _DettaglioLog;
        private string _DataDocumento;
        private string _NumeroDocumento;
        /// <summary>
        /// The DateTime and the string in _sDataOperazione are stored separately:
        /// DataOperazione_Str reads and writes this field, while sDataOperazione has its own value,
        /// which InsertLog fills from this one only when the caller passes an empty string.
        /// </summary>
        private Nullable<DateTime> _DataOperazione;
        string _sDataOperazione;
        private string _utente;
        private string _codiceDitta;
        private bool _IsNew;

        #endregion

        #region "Costruttore"

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsFE_ProviderLogAccessi()
        {
        }

        /// <summary>
        /// costruttore
        /// </summary>
        public ClsFE_ProviderLogAccessi(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion

        #region "Proprietà Pubbliche"
        /// <summary>
        /// Codice del Provider
        /// </summary>
        /// <value>The CodiceProvider.</value>
        public Nullable<int> CodiceProvider
        {
            get
            {
                return _CodiceProvider;
            }
            set
            {

                _CodiceProvider = value;

            }
        }

        /// <summary>
        /// Identificativo del log
        /// </summary>
        /// <value>The idLog.</value>
        public Nullable<long> idLog
        {
            get
            {
                return _idLog;
            }
            set
            {

                _idLog = value;

            }
        }

        public string LogChiamata
        {
            get
            {
                return _LogChiamata;
            }
            set
            {

                _LogChiamata = value;

            }
        }


        public string DettaglioLog
        {
            get
            {
                return _DettaglioLog;
            }
            set
            {

                _DettaglioLog = value;

            }
        }


        public string DataDocumento
        {
            get
            {
                return _DataDocumento;
            }
            set
            {

                _DataDocumento = value;

            }
        }



        public string NumeroDocumento
        {
            get
            {
                return _NumeroDocumento;
            }
            set
            {

                _NumeroDocumento = value;
            }
        }
        public Nullable<DateTime> DataOperazione
        {
            get
            {
                return _DataOperazione;
            }
            set
            {
                _DataOperazione = value;
            }
        }
        /// <summary>
        /// Text view of DataOperazione: it holds no value of its own, so a write here changes
        /// DataOperazione and a read formats it.
        /// </summary>
        public string DataOperazione_Str
        {
            get
            {
                // Formats the nullable DateTime through TnetConvert.ToDataString, so a null date
                // is handed to that helper as is.
                return global::TnetConvert.ToDataString(_DataOperazione);
            }
            set
            {
                // Parses the text through TnetConvert.ToDatetimeOrNull, so the stored date can
                // become null.
                _DataOperazione = global::TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Plain stored string, kept apart from DataOperazione and copied to and from the DB record
        /// as a separate column.
        /// </summary>
        public string sDataOperazione
        {
            get
            {
                return _sDataOperazione;
            }
            set
            {
                _sDataOperazione = value;
            }
        }

        public string utente
        {
            get
            {
                return _utente;
            }
            set
            {
                _utente = value;
            }
        }


        public string codiceDitta
        {
            get
            {
                return _codiceDitta;
            }
            set
            {
                _codiceDitta = value;
            }
        }

        #endregion

        #region "Metodi Pubblici di classe per operazioni sul db"

        /// <summary>
        /// Valorizza classe (raw dati db) del ClsFE_ProviderLogAccessi in questione
        /// </summary>
        /// <param name="db">db.</param>
        /// <returns>ClsFE_ProviderLogAccessi.</returns>
		public static ClsFE_ProviderLogAccessi GetDB(DB.FE_ProviderLogAccessi db)
        {
            string NomeFunzione = "GetDB";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Built with the parameterless constructor, so the returned object has no sender
                // for its own later error reports.
                ClsFE_ProviderLogAccessi oggetto = new ClsFE_ProviderLogAccessi();
                oggetto.CodiceProvider = db.CodiceProvider;
                oggetto.idLog = db.idLog;
                oggetto.LogChiamata = db.LogChiamata;
                oggetto.DettaglioLog = db.DettaglioLog;
                oggetto.DataDocumento = db.DataDocumento;
                oggetto.NumeroDocumento = db.NumeroDocumento;
                oggetto.DataOperazione = db.DataOperazione;
                oggetto.utente = db.utente;
                oggetto.codiceDitta = db.codiceDitta;
                // Copied last, but the order does not matter: each assignment sets an independent
                // field.
                oggetto.sDataOperazione = db.sDataOperazione;

                return oggetto;

            }
            catch (Exception e)
            {
                // A null db argument ends up here as a NullReferenceException on the first read,
                // and the caller gets null.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }
        /// <summary>
        /// valorizza classe db del ClsFE_ProviderLogAccessi in questione
        /// </summary>
        /// <returns>DB.FE_ProviderLogAccessi.</returns>
		public DB.FE_ProviderLogAccessi ValorizzaRecordByDB()
        {
            // dichiarazioni
            string NomeFunzione = "ValorizzaRecordByDB";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // A new record is built on every call, so Insert, Update and Delete send the
                // property values as they are at that moment.
                return new DB.FE_ProviderLogAccessi
                {
                    CodiceProvider = this.CodiceProvider,
                    idLog = this.idLog,
                    LogChiamata = this.LogChiamata,
                    DettaglioLog = this.DettaglioLog,
                    DataDocumento = this.DataDocumento,
                    NumeroDocumento = this.NumeroDocumento,
                    DataOperazione = this.DataOperazione,
                    utente = this.utente,
                    codiceDitta = this.codiceDitta,
                    sDataOperazione = this.sDataOperazione

                };
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                // When this returns null, the callers' next call on the record throws
                // NullReferenceException, which their own catch turns into -1 or false.
                return null;
            }
        }

        /// <summary>
        /// Valida la classe (e l'abbellimento visuale dei dati)
        /// </summary>
        /// <returns><c>true</c> in caso di successo, <c>false</c> in caso di fault</returns>
        private bool Valida()
        {
            // verifiche bloccanti su dati forniti dall'esterno
            return true;

        }


        /// <summary>
        /// Valida la classe (e l'abbellimento visuale dei dati)
        /// </summary>
        /// <returns><c>true</c> in caso di successo, <c>false</c> in caso di fault</returns>
        private bool ValidaCancellazione()
        {
            // verifiche bloccanti su dati forniti dall'esterno
            return true;
        }

        /// <summary>
        /// insert nel ClsFE_ProviderLogAccessi
        /// </summary>
        /// <returns>il risultato dell'inserimento, -1 in caso di errore</returns>
        public int Insert()
        {
            // dichiarazioni
            string NomeFunzione = "Insert";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!Valida())
                {
                    return -1;
                }

                // Returns whatever the DB record's Insert returns; -1 is added here only for
                // exceptions.
                return this.ValorizzaRecordByDB().Insert();

            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return -1;
            }
        }

        /// <summary>
        /// update del ClsFE_ProviderLogAccessi
        /// </summary>
        /// <param name="strError">string error.</param>
        /// <returns><c>true</c> se l'operazione è andata a buon fine, <c>false</c> in caso di errore</returns>
        public bool Update(ref string strError)
        {
            // dichiarazioni
            string NomeFunzione = "Update";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!Valida())
                {
                    return false;
                }

                // salvo dati
                this.ValorizzaRecordByDB().Update();
                // The count returned by the DB Update is discarded, so true means only that no
                // exception was thrown.
                return true;
            }
            catch (Exception e)
            {
                // Appends rather than replaces, so messages from earlier calls sharing the same
                // string are kept; nothing is sent to GeneraErrore on this path.
                strError = strError + "Errore nell'aggiornamento  dei dati della consolle. Err: " + e.Message;
                return false;
            }
        }
        /// <summary>
        /// update del ClsFE_ProviderLogAccessi  raw rapido NON INTERNO
        /// </summary>
        /// <returns>il risultato dell'aggiornamento, -1 in caso di errore</returns>
        public int Update()
        {
            // dichiarazioni
            string NomeFunzione = "Update";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!Valida())
                {
                    return -1;
                }

                // Unlike Update(ref string), this overload passes on the DB layer's return value
                // and reports failures to GeneraErrore.
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return -1;
            }
        }


        /// <summary>
        /// delete del ClsFE_ProviderLogAccessi
        /// </summary>
        /// <returns>il risultato della cancellazione, -1 in caso di errore</returns>
        public int Delete()
        {
            // dichiarazioni
            string NomeFunzione = "Delete";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!ValidaCancellazione())
                {
                    return -1;
                }

                // Delete also builds the record from the current properties, so the key values
                // (CodiceProvider, idLog) must be set before calling it.
                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return -1;
            }
        }


        /// <summary>
        /// Insert del record di log
        /// </summary>
        public static void InsertLog(int CodiceProvider, string LogChiamata, string DettaglioLog, string DataDocumento, string NumeroDocumento)
        {
            // Passes an empty sDataOperazione, which makes the six-argument overload fill it from
            // DataOperazione.ToString(); note that NumeroDocumento moves from fifth to sixth
            // position.
            InsertLog(CodiceProvider, LogChiamata, DettaglioLog, DataDocumento, "", NumeroDocumento);
        }

        /// <summary>
        /// Insert del record di log
        /// </summary>
        public static void InsertLog(int CodiceProvider, string LogChiamata, string DettaglioLog, string DataDocumento, string sDataOperazione, string NumeroDocumento)
        {
            try
            {
                // Built with no sender, so if Insert fails, GeneraErrore is called with a null
                // sender.
                ClsFE_ProviderLogAccessi objLog = new ClsFE_ProviderLogAccessi();
                objLog.CodiceProvider = CodiceProvider;
                // The key comes from GetMax before the insert.
                objLog.idLog = (long)DB.FE_ProviderLogAccessi.GetMax();
                objLog.LogChiamata = LogChiamata;
                objLog.DettaglioLog = DettaglioLog;
                objLog.DataDocumento = DataDocumento;
                objLog.NumeroDocumento = NumeroDocumento;
                // Local time taken at the moment of logging, not a value from the caller.
                objLog.DataOperazione = DateTime.Now;
                // User and company code are read from ClsFramework's static state, so they must be
                // set before logging or the entry stores whatever those hold.
                objLog.utente = ClsFramework.Login;
                objLog.codiceDitta = ClsFramework.CodiceDitta;
                // Only an exact empty string triggers the fallback; a null argument is stored as
                // null. The fallback uses the default DateTime.ToString format of the current
                // culture.
                if (sDataOperazione == "") { objLog.sDataOperazione = objLog.DataOperazione.ToString(); }
                else { objLog.sDataOperazione = sDataOperazione; }
                // The -1 from Insert is ignored, and the empty catch below swallows any exception,
                // so callers never learn whether the entry was written.
                objLog.Insert();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Restituisce un determinato ClsFE_ProviderLogAccessi identificato da una chiave primaria
        /// </summary>
		public static ClsFE_ProviderLogAccessi GetByPk(int CodiceProvider, string idLog)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Both key parts go straight to the DB layer; a null result there becomes null
                // here without an error report.
                DB.FE_ProviderLogAccessi objDB = DB.FE_ProviderLogAccessi.GetByPk(CodiceProvider, idLog);
                if (objDB != null)
                {
                    return GetDB(objDB);
                }
                return null;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        /// <summary>
        /// Metodo che restituisce una Collection di tutti i ClsFE_ProviderLogAccessi presenti nel DB
        /// </summary>
        public static ClsFE_ProviderLogAccessi_Collection GetAllCollection()
        {
            // dichiarazioni
            string NomeFunzione = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                DB.FE_ProviderLogAccessi_Collection objrawC = DB.FE_ProviderLogAccessi.GetAllCollection();
                // The collection is created before the read, so a null result from the DB layer
                // yields an empty collection, not null; null is returned only after an exception.
                ClsFE_ProviderLogAccessi_Collection objC = new ClsFE_ProviderLogAccessi_Collection();

                if (objrawC != null)
                {
                    foreach (DB.FE_ProviderLogAccessi obj in objrawC)
                    {
                        // Each element goes through GetDB, so a record that fails conversion is
                        // added as a null entry.
                        objC.Add(GetDB(obj));
                    }
                }

                return objC;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }



        #endregion

        #region "Collection"
        /// <summary>
        /// Collection di ClsFE_ProviderLogAccessi
        /// </summary>
        [Serializable()]
        public class ClsFE_ProviderLogAccessi_Collection : List<ClsFE_ProviderLogAccessi>
        {
            /// <summary>
            /// The _totale righe per paginazione
            /// </summary>
            private int _totaleRighePerPaginazione;

            /// <summary>
            /// Initializes a new instance of the <see cref="ClsFE_ProviderLogAccessi_Collection"/> class.
            /// </summary>
            public ClsFE_ProviderLogAccessi_Collection() : base()
            {
            }

            /// <summary>
            /// Gestire incremento e variazione di questa per metterla a zero e riab per incrementare
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                // The collection only stores this value; GetAllCollection leaves it at 0.
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion
    }
}
