/*
 * Holds the settings of a historical backup run and moves them to and from the DB.BackUpStorico
 * record, which stores every flag as the text "S" or "N". It also saves, updates, deletes and
 * looks up those records, and runs the backup and restore procedures. bEseguiBackUp creates the
 * target database and points ClsGestioneDB at it with SetDbBackUp. It then runs a fixed chain of
 * DB.BackUpStorico steps, each of which can abort the run, and records the run twice: once through
 * Insert and once through InsertInBackUp. bEseguiRestore checks that the target database carries
 * the same backup code, then copies folders and restores categories, lots and dossiers. Every exit
 * after SetDbBackUp is paired with ResetDbBackUp.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using SytaVan;
using System.Collections.Generic;
using System.IO;
using GestoreMessaggi;
using Utility;
using GestoreFiles;
using System.Linq;
namespace GestoreFramework
{
    /// <summary>
    /// Business object for one backup configuration. It inherits the sender and caller-label
    /// helpers from Cls_Base, and every public method catches its own exceptions: it turns them
    /// into an error string, a -1, a null or an empty collection instead of letting them reach the
    /// caller.
    /// </summary>
    public class ClsBackUpStorico : Cls_Base
    {
        /// <summary>
        /// Sender passed to GeneraErrore by the static methods (GetDB, GetByPk, GetByCodice,
        /// GetAll), which have no instance sender. Being static, it is shared by all instances and
        /// all threads.
        /// </summary>
        public static Object senderStatico;
        /// <summary>
        /// Combined with each method name by GetChiamante to build the caller label used in error
        /// reports.
        /// </summary>
        private const string NomeClasse = "ClsBackUpStorico";
        #region dichiarazione variabili private
         /// <summary>
         /// Primary key of the record; null until loaded or until Insert assigns GetMax()+1.
         /// </summary>
         private Int32? _IdBAckUp;
         private String _CodiceBackUp;
         /// <summary>
         /// Stays null until a backup completes, when bEseguiBackUp sets it to DateTime.Now just
         /// before saving.
         /// </summary>
         private DateTime? _DataEsecuzione;
         private String _Server;
         private String _Login;
         private String _Password;
         private String _Db;
         private String _TipoAutenticazione;
         private String _CartellaBackupIndicizzati;
         /// <summary>
         /// DataInizio and DataFine bound the period archived. Their .Value is read unguarded in
         /// bEseguiBackUp, so a null here fails the run whenever dossiers, lots or any category are
         /// archived.
         /// </summary>
         private DateTime? _DataInizio;
         private DateTime? _DataFine;
         private Boolean _CategorieFiltroDataCreazione;
         private Boolean _CategorieFiltroDataModifica;
         private Boolean _CategoriaCancellaRecord; 
         /// <summary>
         /// Semicolon-separated category codes such as "12;15". Empty pieces are skipped, and the
         /// backup appends the ids of categories whose notifications were archived.
         /// </summary>
         private String _ElencoCodiciCategorie;
         private Boolean _FascicoliStoricizzaManuali;
         private Boolean _FascicoliStoricizzaAutomatici;
         private Boolean _FascicoliFiltroDataApertura;
         private Boolean _FascicoliFiltroDataChiusura;
         private Boolean _FascicoloCancellaNonVuoto;
         private Boolean _FascicoliStoricizza;
         private Boolean _LottiStoricizza;
         private Boolean _LottiCancellaDaDb;
         private Boolean _TabelleDiBaseStoricizza;
         /// <summary>
         /// Text of the processing log, copied from the backup log just before the run is saved.
         /// </summary>
         private String _LogElaborazione;
         /// <summary>
         /// Written as "S" only for the InsertInBackUp call at the end of a backup; the flag is set
         /// back to false right after.
         /// </summary>
         private Boolean _DBCorrente;
        #endregion
        public ClsBackUpStorico()
        { }
        /// <summary>
        /// Forwards the sender to Cls_Base. The instance methods report errors by passing
        /// senderPerGestore to GeneraErrore.
        /// </summary>
        public ClsBackUpStorico(Object senderPerGestore ) : base(senderPerGestore) { }

         #region Dichiarazioni Proprieta
        public Int32? IdBAckUp
        {
            // Key used by GetByPk; Insert overwrites any value already set here.
            get { return _IdBAckUp; }
            set { _IdBAckUp = value; }
        }
         /// <summary>
         ///  Codice univoco associato al backUp ( e quindi anche al database stesso)
         ///  Nome: CodiceBackUp
         ///  Obbligatorio: Si
         /// </summary>
         public String CodiceBackUp
         {
           get { return _CodiceBackUp; }
           set { _CodiceBackUp = value; }
         }
        public DateTime? DataEsecuzione
        {
            // Also reachable as text through DataEsecuzione_Str, which converts with TnetConvert
            // in both directions, so an unparsable string leaves the date null.
            get { return _DataEsecuzione; }
            set { _DataEsecuzione = value; }
        }
        /// <summary>
        ///  Data di esecuzione del backUp in formato stringa
        ///  Nome: DataEsecuzione_Str
        /// </summary>
        public String DataEsecuzione_Str { get { return TnetConvert.ToDataString(_DataEsecuzione); } set { _DataEsecuzione = TnetConvert.ToDatetimeOrNull(value); } }
        /// <summary>
        ///  Nome Server contentente il database di BackUp
        ///  Nome: Server
        ///  Obbligatorio: Si
        /// </summary>
        public String Server
         {
           get { return _Server; }
           set { _Server = value; }
         }
         /// <summary>
         ///  Login utente su database di BackUp
         ///  Nome: Login
         ///  Obbligatorio: Si
         /// </summary>
         public String Login
         {
           get { return _Login; }
           set { _Login = value; }
         }
         /// <summary>
         ///  Password utente su database di BackUp
         ///  Nome: Password
         ///  Obbligatorio: Si
         /// </summary>
         public String Password
         {
           get { return _Password; }
           // Copied as is into the record by ValorizzaRecordByDB and passed to CreaNuovoDatabase,
           // SetDbBackUp and the connection test, so it must be valid for the backup database.
           set { _Password = value; }
         }
         /// <summary>
         ///  Nome database di BackUp
         ///  Nome: Db
         ///  Obbligatorio: Si
         /// </summary>
         public String Db
         {
           get { return _Db; }
           set { _Db = value; }
         }
         /// <summary>
         ///  Nome: TipoAutenticazione
         ///  Obbligatorio: Si
         /// </summary>
         public String TipoAutenticazione
         {
           get { return _TipoAutenticazione; }
           // Passed to both CreaNuovoDatabase and SetDbBackUp during backup, and used as
           // TipoDatabase for the connection test during restore.
           set { _TipoAutenticazione = value; }
         }
         /// <summary>
         ///  Nome: CartellaBackupIndicizzati
         ///  Obbligatorio: Si
         /// </summary>
         public String CartellaBackupIndicizzati
         {
           get { return _CartellaBackupIndicizzati; }
           // Root folder for archived files. Restore builds its "Cartella Indicizzati", "Cartella
           // Firmati" and "LOTTI" subfolders from it, and the backup passes it to the lot,
           // category and notification steps.
           set { _CartellaBackupIndicizzati = value; }
         }
        /// <summary>
        ///  Nome: DataInizio
        ///  Obbligatorio: Si
        /// </summary>
        public DateTime? DataInizio
        {
            get { return _DataInizio; }
            // Example: with DataInizio null and FascicoliStoricizza true, DataInizio.Value throws
            // InvalidOperationException; the catch logs it, resets the backup database and returns
            // false.
            set { _DataInizio = value; }
        }
         /// <summary>
         ///  Nome: DataFine
         ///  Obbligatorio: Si
         /// </summary>
         public DateTime? DataFine
         {
           get { return _DataFine; }
           set { _DataFine = value; }
         }
         /// <summary>
         ///  Nome: CategorieFiltroDataCreazione
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean CategorieFiltroDataCreazione
         {
           get { return _CategorieFiltroDataCreazione; }
           set { _CategorieFiltroDataCreazione = value; }
         }
         /// <summary>
         ///  Storicizza tutte le categorie filtrando per data di modifica
         ///  Nome: CategorieFiltroDataModifica
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean CategorieFiltroDataModifica
         {
           get { return _CategorieFiltroDataModifica; }
           set { _CategorieFiltroDataModifica = value; }
         }
         /// <summary>
         ///  Storicizza le categorie e cancella il record dal database
         ///  Nome: CategoriaCancellaRecord
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean CategoriaCancellaRecord
         {
           get { return _CategoriaCancellaRecord; }
           // When true it is passed to the lot, category and notification steps, and it also turns
           // on the final loop that deletes every collected document through DB.EntityDinamica.
           set { _CategoriaCancellaRecord = value; }
         }
         /// <summary>
         ///  Identifica la lista delle categorie storicizzate
         ///  Nome: ElencoCodiciCategorie
         ///  Obbligatorio: Si
         /// </summary>
         public String ElencoCodiciCategorie
         {
           // Example: "12;15" becomes "12;15;7" after a backup that archived notifications for
           // category 7. Restore parses each piece with int.TryParse, so stray text is ignored
           // there, whereas backup uses Convert.ToInt32 and fails on it.
           get { return _ElencoCodiciCategorie; }
           set { _ElencoCodiciCategorie = value; }
         }
         /// <summary>
         ///  Storicizza i fascicoli manuali
         ///  Nome: FascicoliStoricizzaManuali
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean FascicoliStoricizzaManuali
         {
           get { return _FascicoliStoricizzaManuali; }
           set { _FascicoliStoricizzaManuali = value; }
         }
         /// <summary>
         ///  Storicizza i fascicoli automatici
         ///  Nome: FascicoliStoricizzaAutomatici
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean FascicoliStoricizzaAutomatici
         {
           get { return _FascicoliStoricizzaAutomatici; }
           set { _FascicoliStoricizzaAutomatici = value; }
         }
         /// <summary>
         ///  Storicizzo i fascicoli filtrando per data apertura
         ///  Nome: FascicoliFiltroDataApertura
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean FascicoliFiltroDataApertura
         {
           get { return _FascicoliFiltroDataApertura; }
           set { _FascicoliFiltroDataApertura = value; }
         }
         /// <summary>
         ///  Storicizzo i fascicoli filtrando per data chiusura
         ///  Nome: FascicoliFiltroDataChiusura
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean FascicoliFiltroDataChiusura
         {
           get { return _FascicoliFiltroDataChiusura; }
           set { _FascicoliFiltroDataChiusura = value; }
         }
         /// <summary>
         ///  Storicizza i fascicoli che risultano non vuoti
         ///  Nome: FascicoloCancellaNonVuoto
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean FascicoloCancellaNonVuoto
         {
           get { return _FascicoloCancellaNonVuoto; }
           set { _FascicoloCancellaNonVuoto = value; }
         }
         /// <summary>
         ///  Nome: FascicoliStoricizza
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean FascicoliStoricizza
         {
           get { return _FascicoliStoricizza; }
           // Gates the dossier step of bEseguiBackUp; the manual, automatic, opening-date and
           // non-empty flags reach BackFascicoli only through that step.
           set { _FascicoliStoricizza = value; }
         }
         /// <summary>
         ///  Nome: LottiStoricizza
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean LottiStoricizza
         {
           get { return _LottiStoricizza; }
           // Gates the BackUpLotti step; LottiCancellaDaDb and CategoriaCancellaRecord are passed
           // along with it.
           set { _LottiStoricizza = value; }
         }
         /// <summary>
         ///  Nome: LottiCancellaDaDb
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean LottiCancellaDaDb
         {
           get { return _LottiCancellaDaDb; }
           set { _LottiCancellaDaDb = value; }
         }
         /// <summary>
         ///  Identifica se storicizzare le tabelle di base
         ///  Nome: TabelleDiBaseStoricizza
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean TabelleDiBaseStoricizza
         {
           get { return _TabelleDiBaseStoricizza; }
           // Passed to CreaTabelleBase together with the company code; that step runs on every
           // backup whatever this value is.
           set { _TabelleDiBaseStoricizza = value; }
         }
         /// <summary>
         ///  Identifica l'elenco di eventuali errori verificati in fase di elaborazione
         ///  Nome: LogElaborazione
         ///  Obbligatorio: Si
         /// </summary>
         public String LogElaborazione
         {
           get { return _LogElaborazione; }
           // Stored with the record, so after a backup it holds the log text as it stood before
           // the record was inserted.
           set { _LogElaborazione = value; }
         }
         /// <summary>
         ///  Nome: DBCorrente
         ///  Obbligatorio: Si
         /// </summary>
         public Boolean DBCorrente
         {
           get { return _DBCorrente; }
           // Read by ValorizzaRecordByDB like the other flags; false is written as "N".
           set { _DBCorrente = value; }
         }
         #endregion

        
         #region Dichiarazioni Metodi

        /// <summary>
        /// Builds a business object from a record. A flag is true only when the column equals
        /// exactly "S", so "s", "N", an empty string or null all give false. Returns null and
        /// reports through senderStatico if the mapping throws.
        /// </summary>
        public static ClsBackUpStorico GetDB(DB.BackUpStorico db)
        {
            string NomeMetodo = "GetDB";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new ClsBackUpStorico()
                {
                    IdBAckUp = db.IdBAckUp,
                    CodiceBackUp = db.CodiceBackUp,
                    DataEsecuzione = db.DataEsecuzione,
                    Server = db.Server,
                    Login = db.Login,
                    Password = db.Password,
                    Db = db.Db,
                    TipoAutenticazione = db.TipoAutenticazione,
                    CartellaBackupIndicizzati = db.CartellaBackupIndicizzati,
                    DataInizio = db.DataInizio,
                    DataFine = db.DataFine,
                    CategorieFiltroDataCreazione = (db.CategorieFiltroDataCreazione == "S" ? true : false),
                    CategorieFiltroDataModifica = (db.CategorieFiltroDataModifica == "S" ? true : false),
                    CategoriaCancellaRecord = (db.CategoriaCancellaRecord == "S" ? true : false),
                    ElencoCodiciCategorie = db.ElencoCodiciCategorie,
                    FascicoliStoricizzaManuali = (db.FascicoliStoricizzaManuali == "S" ? true : false),
                    FascicoliStoricizzaAutomatici = (db.FascicoliStoricizzaAutomatici == "S" ? true : false),
                    FascicoliFiltroDataApertura = (db.FascicoliFiltroDataApertura == "S" ? true : false),
                    FascicoliFiltroDataChiusura = (db.FascicoliFiltroDataChiusura == "S" ? true : false),
                    FascicoloCancellaNonVuoto = (db.FascicoloCancellaNonVuoto == "S" ? true : false),
                    FascicoliStoricizza = (db.FascicoliStoricizza == "S" ? true : false),
                    LottiStoricizza = (db.LottiStoricizza == "S" ? true : false),
                    LottiCancellaDaDb = (db.LottiCancellaDaDb == "S" ? true : false),
                    TabelleDiBaseStoricizza = (db.TabelleDiBaseStoricizza == "S" ? true : false),
                    LogElaborazione = db.LogElaborazione,
                    DBCorrente = (db.DBCorrente == "S" ? true : false)

                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Inverse of GetDB: each true flag becomes "S" and everything else "N". A record read with
        /// a null flag column is therefore saved back as "N". Returns null after reporting an
        /// error, which makes the callers' chained calls throw into their own catch.
        /// </summary>
        public DB.BackUpStorico ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new DB.BackUpStorico()
                {
                    IdBAckUp = this.IdBAckUp,
                    CodiceBackUp = this.CodiceBackUp,
                    DataEsecuzione = this.DataEsecuzione,
                    Server = this.Server,
                    Login = this.Login,
                    Password = this.Password,
                    Db = this.Db,
                    TipoAutenticazione = this.TipoAutenticazione,
                    CartellaBackupIndicizzati = this.CartellaBackupIndicizzati,
                    DataInizio = this.DataInizio,
                    DataFine = this.DataFine,
                    CategorieFiltroDataCreazione = this.CategorieFiltroDataCreazione == true ? "S" : "N",
                    CategorieFiltroDataModifica = this.CategorieFiltroDataModifica == true ? "S" : "N",
                    CategoriaCancellaRecord = this.CategoriaCancellaRecord == true ? "S" : "N",
                    ElencoCodiciCategorie = this.ElencoCodiciCategorie,
                    FascicoliStoricizzaManuali = this.FascicoliStoricizzaManuali == true ? "S" : "N",
                    FascicoliStoricizzaAutomatici = this.FascicoliStoricizzaAutomatici == true ? "S" : "N",
                    FascicoliFiltroDataApertura = this.FascicoliFiltroDataApertura == true ? "S" : "N",
                    FascicoliFiltroDataChiusura = this.FascicoliFiltroDataChiusura == true ? "S" : "N",
                    FascicoloCancellaNonVuoto = this.FascicoloCancellaNonVuoto == true ? "S" : "N",
                    FascicoliStoricizza = this.FascicoliStoricizza == true ? "S" : "N",
                    LottiStoricizza = this.LottiStoricizza == true ? "S" : "N",
                    LottiCancellaDaDb = this.LottiCancellaDaDb == true ? "S" : "N",
                    TabelleDiBaseStoricizza = this.TabelleDiBaseStoricizza == true ? "S" : "N",
                    DBCorrente = this.DBCorrente == true ? "S" : "N",
                    LogElaborazione = this.LogElaborazione
                };

            }
            catch (Exception ex)
            {
                // Reported with the instance sender, unlike the static GetDB.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        ///   Description: Validazione dati pre insert/Update
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        ///   Description: Validazione pre cancellazione
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// Writes the current values through the record's InsertInBackUp, keeping IdBAckUp as it
        /// is. bEseguiBackUp calls it right after Insert, so both writes share the key Insert
        /// chose.
        /// </summary>
        public bool InsertInBackUp(out string err)
        {
            string NomeMetodo = "InsertInBackUp";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Assigned first so the out parameter has a value on every path; failures are
                // returned in err instead of being reported through GeneraErrore.
                err = "";
                if (!Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }
                this.ValorizzaRecordByDB().InsertInBackUp();
                return true;
            }
            catch (Exception ex)
            {
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool Insert(out string err)
        {
            string NomeMetodo = "Insert";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                err = "";
                if (!Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }
                // New key is one above the current maximum; for example, a highest IdBAckUp of 41
                // gives 42. It is set on this instance, so later Update or Delete calls use it.
                this.IdBAckUp = DB.BackUpStorico.GetMax()+1;
                this.ValorizzaRecordByDB().Insert();
                return true;
            }
            catch (Exception ex)
            {
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        ///   Description: Eseguo l'update dell'istanza corrente su db
        /// </summary>
        public int Update()
        {
            string NomeMetodo = "Update";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // -1 means validation or the update failed; otherwise the value returned by the
                // record's Update is passed through unchanged.
                if (!this.Valida()) return -1;
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                // Unlike Insert and Delete, failures here are reported through GeneraErrore rather
                // than returned as text.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }
        /// <summary>
        ///   Description: Eseguo la cancellazione dell'istanza corrente su db
        /// </summary>
        public Boolean Delete(out string err)
        {
            string NomeMetodo = "Delete";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                err = "";
                // The record to delete is rebuilt from the current property values, so the
                // instance must hold at least the key of an existing row.
                if (ValidaCancellazione())
                {
                    this.ValorizzaRecordByDB().Delete();
                    return true;
                }
                err = "Cancellazione non possibile.";
                return false;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }

        }
        /// <summary>
        /// Returns null both when no row has this key and when an error occurred; the latter is
        /// also reported through senderStatico.
        /// </summary>
        public static ClsBackUpStorico GetByPk(Int32 idBackUp)
        {
            string NomeMetodo = "GetByPK";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.BackUpStorico db = DB.BackUpStorico.GetByPk(idBackUp);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// ClsBackUpStorico.GetByCodice
        ///   Description: mi restituisce un DB da codice back up
        /// </summary>
        public static ClsBackUpStorico GetByCodice(string codiceBackUp)
        {
            string NomeMetodo = "GetByCodice";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Same contract as GetByPk, but looks the row up by backup code.
                DB.BackUpStorico db = DB.BackUpStorico.GetByCodice(codiceBackUp);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Never returns null. If the source collection is null the list is empty, and if an
        /// exception occurs mid-loop the items converted so far are returned. An entry can be null
        /// when GetDB fails for one record.
        /// </summary>
        public static ClsBackUpStorico_Collection GetAll()
        {
            string NomeMetodo = "GetAll";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            ClsBackUpStorico_Collection lista = new ClsBackUpStorico_Collection();
            try
            {
                DB.BackUpStorico_Collection listaDB = DB.BackUpStorico.GetAllCollection();
                if (listaDB != null)
                {
                    foreach (DB.BackUpStorico db in listaDB)
                    {
                        lista.Add(GetDB(db));

                    }
                }
                return lista;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return lista;
            }
        }
        /// <summary>
        /// Runs the full backup. Steps run in order: create the database, redirect to it, clear
        /// base tables and categories, load the table list, create base tables and categories,
        /// check fixed tables, archive dossiers, lots, listed categories and notifications,
        /// optionally delete the archived documents, then save the run. Any failing step before
        /// saving appends to the log, resets the redirection and returns false.
        /// </summary>
        public bool bEseguiBackUp(out string log)
        {
            log = "Inizio elaborazione" + Environment.NewLine;
            // Created before the try so the catch can still call ResetDbBackUp.
            ClsGestioneDB classeGestDB = new ClsGestioneDB(this);
            try
            {
                
                log = string.Format("Creazione database, con parametri: Server='{0}' Database='{1}' utente='{2}' " + Environment.NewLine, this.Server, this.Db, this.Login);
                // A failure here returns before SetDbBackUp, so there is nothing to reset yet.
                if (!classeGestDB.CreaNuovoDatabase(this.Server, this.Db, this.Login, this.Password, this.TipoAutenticazione, false, false))
                {
                    log = string.Format("Errore in fase di creazione database" + Environment.NewLine);
                    return false;
                }
                log = string.Format("Creazione database effettuata." + Environment.NewLine);
                // From this point every return and the catch call ResetDbBackUp to pair with this
                // call.
                classeGestDB.SetDbBackUp(this.Server, this.Db, this.Login, this.Password, this.TipoAutenticazione);
                string err = "";
                // Existing base-table and category contents are cleared first, so the rows created
                // by the later steps start from an empty state.
                if (!DB.BackUpStorico.DeleteAllTabelleBase(out err))
                {
                    log += "Errore in fase di eliminazione valori iniziali,. Err:"+ err + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                if (!DB.BackUpStorico.DeleteAllCategorie(out err))
                {
                    log += "Errore in fase di eliminazione valori iniziali. Err:" + err + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                // Table list read from a text file in the application folder. A missing or empty
                // file aborts the run before any data is copied.
                string fNameElencoTabelle = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "VELTADEX_ELENCOTAB_NO_BACKUP.txt");
                if (!ClsGestoreFiles.EsistenzaFile(fNameElencoTabelle,false))
                {
                    log += "Errore non è stato trovato il file di configurazione " + fNameElencoTabelle + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                List<string> lstElencoTabelle = ClsGestoreFiles.ReadAllLinesFromfile(fNameElencoTabelle,false);
                if(lstElencoTabelle == null || lstElencoTabelle.Count == 0)
                {
                    log += "Errore non è stato valorizzato correttamente il file di configurazione " + fNameElencoTabelle + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                // Blank and whitespace-only lines are dropped after the emptiness check, so a file
                // holding only blank lines passes that check and reaches InsertIntoTabelle with an
                // empty list.
                lstElencoTabelle.RemoveAll(x =>x.Trim() =="" );
                if (!DB.BackUpStorico.InsertIntoTabelle(lstElencoTabelle, out err))
                {
                    log += "Errore in fase di insert dei valori di configurazione. Err:" + err + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                if(!DB.BackUpStorico.CreaTabelleBase(this.TabelleDiBaseStoricizza, ClsFramework.CodiceDitta, out err))
                {
                    log += "Errore in fase di creazione tabelle di base Err:" + err + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                log += "Creazione tabelle di base effettuata." + err + Environment.NewLine;
                if (!DB.BackUpStorico.CreaCategorie(out err))
                {
                    log += "Errore in fase di creazione delle categorie. Err:" + err + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
               
                log += "Creazione delle categorie effetuata." + err + Environment.NewLine;

                if (!DB.BackUpStorico.BackUpVerificaTabelleFisse(out err))
                {
                    log += "Errore. Err:" + err + Environment.NewLine;
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                // Null is turned into "" so Split never fails. "".Split(';') yields one empty
                // piece, which the category loop skips.
                if (string.IsNullOrEmpty(this.ElencoCodiciCategorie))
                    this.ElencoCodiciCategorie = "";
              
                List<string> lstCategorie = this.ElencoCodiciCategorie.Split(';').ToList();
                // Filled by reference by the lot and category steps with (category, document)
                // pairs, then grouped below to drive the notification step.
                List<Documento> lstIdCategorieConFile = new List<Documento>();
             
                if (this.FascicoliStoricizza)
                {
                    if(!DB.BackUpStorico.BackFascicoli(ClsFramework.CodiceDitta , this.DataInizio.Value, this.DataFine.Value, this.FascicoliStoricizzaManuali, this.FascicoliStoricizzaAutomatici, this.FascicoliFiltroDataApertura, this.FascicoloCancellaNonVuoto, out err))
                    {
                        log += "Errore in fase di storicizzazione dei fascicoli. Err:" + err + Environment.NewLine;
                        classeGestDB.ResetDbBackUp();
                        return false;
                    }
                    log += "Storicizzazione dei fascicoli effettuata." + err + Environment.NewLine;
                }             
                // Also filled by reference by the lot, category and notification steps. When
                // CategoriaCancellaRecord is set, each document in it is deleted at the end.
                List<Documento> lstIdLotto = new List<Documento>();
                if (this.LottiStoricizza)
                {
                    if (!DB.BackUpStorico.BackUpLotti(ClsFramework.CodiceDitta, this.CartellaBackupIndicizzati, this.DataInizio.Value, this.DataFine.Value, this.LottiCancellaDaDb, this.CategoriaCancellaRecord, this.CodiceBackUp, ref lstIdCategorieConFile, ref lstIdLotto, out err, ref log))
                    {
                        log += "Errore in fase di creazione delle categorie. Err:" + err + Environment.NewLine;
                        classeGestDB.ResetDbBackUp();
                        return false;
                    }
                    log += "Storicizzazione dei lotti effettuata." + err + Environment.NewLine;
                }
                string str;
                // Each non-empty code is converted with Convert.ToInt32. A non-numeric piece such
                // as "A1" throws, the catch logs the exception and the whole backup returns false
                // after the reset.
                foreach (string codice in lstCategorie)
                {
                    if (!String.IsNullOrEmpty(codice))
                    {
                        if (! DB.BackUpStorico.BackUpCategorie(Convert.ToInt32(codice), ClsFramework.CodiceDitta, this.DataInizio.Value ,this.DataFine.Value, this.CategorieFiltroDataCreazione,ref lstIdCategorieConFile, this.CartellaBackupIndicizzati, this.CategoriaCancellaRecord,this.CodiceBackUp , ref lstIdLotto, out err,ref log))
                        {
                            log += "Errore in fase di storicizzazione delle categorie. Err:" + err + Environment.NewLine;
                            classeGestDB.ResetDbBackUp();
                            return false;
                        }
                    }
                }
                if (lstIdCategorieConFile != null && lstIdCategorieConFile.Count > 0)
                {
                    // One notification call per distinct category. Example: pairs (5,10), (5,11),
                    // (8,3) give category 5 with "10, 11" and category 8 with "3".
                    List<int> lstIdCatDistinct = lstIdCategorieConFile.Select(x => x.idCategoria).Distinct().ToList();
                    foreach (int IdCat in lstIdCatDistinct)
                    {
                        int IdCategorie = Convert.ToInt32(IdCat);
                        List<string> lstIdDoc = lstIdCategorieConFile.Where(x =>x.idCategoria == IdCategorie).Select(x => x.idDocumento.ToString()).ToList();
                        string idDocIn = String.Join(", ", lstIdDoc.ToArray());

                        if (!DB.BackUpStorico.BackUpNotifiche(IdCategorie, ClsFramework.CodiceDitta, idDocIn, this.CartellaBackupIndicizzati, this.CategoriaCancellaRecord, this.CodiceBackUp, ref lstIdLotto, out err, ref log))
                        {
                            log += "Errore in fase di storicizzazione delle notifiche . Err:" + err + Environment.NewLine;
                            classeGestDB.ResetDbBackUp();
                            return false;
                        }
                        // Each such category is appended to ElencoCodiciCategorie, and since this
                        // happens before saving, the stored list tells restore which categories to
                        // handle.
                        this.ElencoCodiciCategorie += ";" + IdCategorie;
                    }
                }
                // Deletion errors are only appended to the log and do not stop the loop or the
                // run; documents whose category is not found are skipped without a message.
                if (this.CategoriaCancellaRecord)
                {
                    foreach (Documento doc in lstIdLotto)
                    {
                        TestaCategoria categoria = TestaCategoria.GetByPk(Convert.ToInt32(doc.idCategoria));
                        if (categoria != null)
                        {
                            string descCategoria = categoria.Descrizione;
                            string errore = "";
                            // Administrator status and login come from the current framework user,
                            // and the company code from ClsFramework, so the deletion runs under
                            // that user's rights.
                            if (!DB.EntityDinamica.EseguiCancellazioneDocumento(ClsSecurity.IsUtenteAmministratore (ClsFramework.Login), ClsFramework.Login, ClsFramework.CodiceDitta, descCategoria, Convert.ToInt32(doc.idCategoria), Convert.ToInt32(doc.idDocumento), 0, out errore))
                            {
                                log += " Errore nella cancellazione del documento con id: '" + doc.idDocumento + "' della categoria: '" + descCategoria + "'. Err:" + errore + Environment.NewLine;
                            }
                        }
                    }
                }
                // Reached only after every archiving step succeeded; from here failures no longer
                // abort the run.
                this.DataEsecuzione = DateTime.Now;
                this.LogElaborazione = log;
                // A failed Insert only adds its message to the local log. Because LogElaborazione
                // was copied just before, that message is not part of the stored log.
                if (!this.Insert(out str))
                    log += str + Environment.NewLine;
                // The same record, with the key chosen by Insert, is written again through
                // InsertInBackUp with DBCorrente true, and the flag is cleared afterwards.
                this.DBCorrente = true;
                this.InsertInBackUp(out str);
                this.DBCorrente = false;
                classeGestDB.ResetDbBackUp();
                // Log file name includes ToLongDateString, so there is one file per day and its
                // name depends on the current culture.
                Utility.ClsDebug.ScriviLog(ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + ClsGestoreFiles.QualifyPath("Log") + "LogBachkUp_" + DateTime.Now.ToLongDateString() + ".txt", err);
                return true;
            }
            catch (Exception ex)
            {
                log += "Errore in fase di storicizzazione  . Err:" + ex.ToString() + Environment.NewLine;
                classeGestDB.ResetDbBackUp();
                return false;
            }
        }
        /// <summary>
        /// Restores from a backup database. It tests the connection, redirects to that database,
        /// checks that its current backup code matches CodiceBackUp, and copies the archived
        /// folders. It then restores every listed category plus those found in lots and
        /// notifications, followed by lots and dossiers. After the code check only an exception
        /// returns false; step failures are just logged.
        /// </summary>
        public bool bEseguiRestore(out string log)
        {
            ClsGestioneDB classeGestDB = new ClsGestioneDB(this);
            log = "Inizio elaborazione"+Environment.NewLine;
            try
            {

                log = string.Format("Controllo database, con parametri: Server='{0}' Database='{1}' utente='{2}' " + Environment.NewLine, this.Server, this.Db, this.Login);
                ClsBusConnessioni classeConn = new ClsBusConnessioni();
                classeConn.DataBase = this.Db;
                classeConn.Server = this.Server;
                classeConn.Login = this.Login;
                classeConn.Password = this.Password;
                classeConn.TipoDatabase = this.TipoAutenticazione;
                string err = "";
                // A failed test returns before SetDbBackUp, so no reset is needed on this path.
                if (!classeConn.TestIstanzaConnessione(out err))
                {
                    log += string.Format("Database non accessibile o non trovato.");
                    return false;
                }
                classeGestDB.SetDbBackUp(this.Server, this.Db, this.Login, this.Password, this.TipoAutenticazione);
                string codBackUpDaDb = DB.BackUpStorico.GetCodiceBAckUpCorrente();
                // Comparison trims and lowercases both sides, so " Bk01 " matches "bk01"; an empty
                // stored code is always rejected. A null CodiceBackUp throws here and ends in the
                // catch.
                if(codBackUpDaDb.Trim().ToLower() == "" || codBackUpDaDb.Trim().ToLower() != this.CodiceBackUp.Trim().ToLower())
                {
                    log += string.Format("Attenzione il databse selezionato non è coerente con il codice bachk up impostato, codice back up: '" + this.CodiceBackUp + "'");
                    classeGestDB.ResetDbBackUp();
                    return false;
                }
                if (string.IsNullOrEmpty(this.ElencoCodiciCategorie))
                    this.ElencoCodiciCategorie = "";
                List<string> lstCategorie = this.ElencoCodiciCategorie.Split(';').ToList();
                foreach(string id in lstCategorie)
                {
                    int val = 0;
                    if(int.TryParse(id, out val))
                        DB.TestataProspettiva.GetByPk(val);
                }
                // Folder names are built from base paths read from the parameter tables and from
                // CartellaBackupIndicizzati, using the same subfolder names on both sides.
                string cartellaIndicizzatiOrig = System.IO.Path.Combine(DB.Parametri.GetPathBaseFileIndicizzati(),"Cartella Indicizzati");
                string cartellaFirmatiOrig = System.IO.Path.Combine(DB.RALVENIA_Parametri.GetPathBaseFileFirmati(),"Cartella Firmati"); 
                string cartellaIndicizzatiDest = System.IO.Path.Combine(this.CartellaBackupIndicizzati, "Cartella Indicizzati");
                string cartellaFirmatiDest = System.IO.Path.Combine(this.CartellaBackupIndicizzati, "Cartella Firmati");

                string errDinamico = "";
                ClsGestoreFiles.CopiaDirectory(cartellaIndicizzatiDest ,cartellaIndicizzatiOrig, true, ref errDinamico, true, true);
                ClsGestoreFiles.CopiaDirectory(cartellaFirmatiDest, cartellaFirmatiOrig , true, ref errDinamico, true, true );

                // Archived lot files sit in the "LOTTI" subfolder of the backup folder and are
                // copied to the base path for signed lots.
                string cartLottiOrig = System.IO.Path.Combine(this.CartellaBackupIndicizzati, "LOTTI");
                string cartLottiDest = DB.RALVENIA_Parametri.GetPathBaseLottiFirmati();
                ClsGestoreFiles.CopiaDirectory(cartLottiOrig, cartLottiDest, true, ref errDinamico, true, true);
                // Categories holding lots or notifications in the backup are added when missing.
                // The check compares strings, so "07" already in the list would not stop "7" from
                // being added.
                foreach(int cat in DB.BackUpStorico.GetCategorieLotti())
                {
                    if(!lstCategorie.Contains(cat.ToString()))
                        lstCategorie.Add(cat.ToString());
                }
                foreach (int cat in DB.BackUpStorico.GetCategorieNotifiche())
                {
                    if (!lstCategorie.Contains(cat.ToString()))
                        lstCategorie.Add(cat.ToString());
                }
                foreach (string id in lstCategorie)
                {
                    int val = 0;
                    if (int.TryParse(id, out val))
                    {
                        // Each category is restored on its own; a failure is logged with its error
                        // text and the loop moves on to the next code.
                        if (DB.BackUpStorico.RestoreCategorie(val, ClsFramework.CodiceDitta, out errDinamico, ref log))
                        {
                            log += "Restore categoria: " + val +" effettuato." + Environment.NewLine;
                        }
                        else
                        {
                            log += "Restore categoria: " + val + " non effettuato correttamente." +
                                "Errore : '" + errDinamico + "'" + Environment.NewLine;
                        }
                    }
                }
                
                // Lots and then dossiers are restored for the current company after all
                // categories, and their failures are also logged without aborting.
                if(DB.BackUpStorico.restoreLotti(ClsFramework.CodiceDitta, out errDinamico))
                {
                    log += "Restore lotti effettuato." + Environment.NewLine;

                }
                else
                {
                    log += "Restore lotti non effettuato correttamente." +
                                " Errore : '" + errDinamico + "'" + Environment.NewLine;
                }
                if(DB.BackUpStorico.restoreFascicoli(ClsFramework.CodiceDitta, out errDinamico))
                { log += "Restore Fascicoli effettuato." + Environment.NewLine; }
                else
                {
                    log += "Restore Fascicoli non effettuato correttamente." +
                                " Errore : '" + errDinamico + "'" + Environment.NewLine;
                }
                // Reaching here returns true even if some restores failed, so callers must read
                // the log to see partial failures.
                classeGestDB.ResetDbBackUp();
                return true;
            }
            catch (Exception ex)
            {
                log += "Errore in fase di restore . Err:" + ex.ToString() + Environment.NewLine;
                classeGestDB.ResetDbBackUp();
                return false;
            }
        }
        #endregion
    }
    /// <summary>
    /// Serializable list of backup configurations, as returned by GetAll.
    /// </summary>
    [Serializable]
    public class ClsBackUpStorico_Collection : List<GestoreFramework.ClsBackUpStorico> 
    { 
        /// <summary>
        /// Total row count for paging, kept apart from Count. GetAll never sets it, so it stays 0
        /// unless a caller assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public ClsBackUpStorico_Collection() { }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
