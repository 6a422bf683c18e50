/*
 * Maps the single system-parameters row between the DB.Parametri data layer and a typed object,
 * turning "S"/"N" text columns into bools, nullable integer columns into enums and stored
 * passwords into plaintext. GetRecordParametri loads the first row of the collection into a new
 * instance, and ValorizzaRecordByDB does the reverse for Update, encrypting both passwords before
 * they are written. The many small static getters each reload the full row through
 * GetRecordParametri and reduce it to one value, with a neutral default ("", false or 0) when
 * loading fails. ValidaDati checks form text and folder paths before a save, and reports the first
 * field that fails through an out focus name. Static methods report errors through the shared
 * senderStatico, instance methods through senderPerGestore.
 */
using System;
using System.Linq;
using GestoreFiles;
using GestoreMessaggi;
using Utility;
using DB;
using Newtonsoft.Json;

namespace GestoreFramework
{
    /// <summary>
    /// One instance holds a copy of the parameters row; the static members are read shortcuts that
    /// build a fresh instance each time, so changes made to one instance are seen by others only
    /// after Update has written them and they are loaded again.
    /// </summary>
    public class ClsParametri : Cls_Base
    {
        #region propieta - private_consts

        /// <summary>
        /// Passed with the method name to Cls_Base.GetChiamante, which builds the label that error
        /// reports carry to say which method failed.
        /// </summary>
        private const string NomeClasse = "ClsParametri";

        #endregion

        /// <summary>
        /// Shared by every static method as the sender for error reports, and handed to the
        /// instance GetRecordParametri builds; whatever it holds when a static method runs is where
        /// its errors are reported, and it stays null unless a caller sets it.
        /// </summary>
        public static object senderStatico;

        #region propieta - Campi_data_membertable_Table

        /// <summary>
        /// Key of the parameters row, copied from the record on load and written back unchanged on
        /// save, so an object that did not come from GetRecordParametri has a null key here.
        /// </summary>
        private int? _id;
        /// <summary>
        /// Decimal read from the row; GetVersionedb and GetVersionedbCompleta do not use this field
        /// but read their own value through DB.Parametri.GetParametriAggiornamento.
        /// </summary>
        private decimal? _Versione;
        private int? _instid;
        private int? _IdRicercaEstesa;
        private string _CartellaAppoggioBackupDb;
        private string _DestinazioneBackup;
        /// <summary>
        /// Like every bool field in this class, this is stored in the row as text: "S" becomes true
        /// on load and anything else, null included, becomes false; on save true is written as "S"
        /// and false as "N".
        /// </summary>
        private bool _MessaggioAvvenutaIndicizzazione;
        private string _PathBaseFileIndicizzati;
        private bool _MessaggioIndicizzazioneNonRiuscita;
        private bool _Fascicoli_VisibilitaDefault;
        private int? _MaxFileIndicizzatiSuCartella;
        private bool _ComprimiFileInArchiviazione;
        private int? _SogliaCompressione;
        private bool _MessaggioCompressioneNonRiuscita;
        private bool _FiltroAutomaticoInRicercaInCategoria;
        private bool _RicercaAutomaticamenteFascicoli;
        private bool _ValidazioneUtentiBusiness;
        private string _CartellaAggiornamenti;
        private bool _AggiornamentiAutomatici;
        private int? _TopGriglia;
        private string _SmtpHost;
        private string _SmtpPassword;
        private string _SmtpUsername;
        private string _SmtpPorta;
        private string _SmtpEmailFrom;
        private string _CodGruppoRicerca;
        private bool _VisualizzaTutteCategorieInRicerca;
        private int? _idCategoriaNotifiche;
        private int? _idCategoriaFePassive;
        private int? _idCategoriaNotifichePassive;
        private int? _idCategoriaAllegati;
        private int? _idCategoriaManuale;
        private int? _NumeroGiorniRecuperoEmail;
        /// <summary>
        /// Both deletion settings are kept as the enum here and as a nullable int in the row; a
        /// null column loads as the enum value 0 and saving writes the cast int back.
        /// </summary>
        private Utility.ClsStrutture.enumTipoCancellazione _CancellaRevisioni;
        private Utility.ClsStrutture.enumTipoCancellazione _CancellaRevisioniBatch;
        private bool _BloccaModificheRevisioni;
        private bool _ChiudiFormRicerca;
        /// <summary>
        /// Starts true only for objects built directly; GetRecordParametri always overwrites it
        /// from the column, so a loaded object is false unless the column holds exactly "S".
        /// </summary>
        private bool _MantieniNomeFileOriginaleInRevisione = true;
        private bool _AbilitaModicheStatoFE;
        private bool _ControllaValidazioneXml;
        private bool _AbilitaActiveDirectory;
        private bool _AbilitaCheckInOut;
        private bool _AbilitaCheckInOutFileGrafici;
        private bool _AbilitaCheckInOutMantieniTipoFile;
        /// <summary>
        /// Starts as "" rather than null, so a new object exposes an empty URL until a value is
        /// assigned.
        /// </summary>
        private string _urlWsDocEasy = "";
        private bool _AggiornaStatoDocEasyAutomatico;
        private string _CodGruppoSuperWF;
        private string _urlWsDocEasyApi = "";
        /// <summary>
        /// The three security strings start empty, so string checks on a new object see "" rather
        /// than null.
        /// </summary>
        private string _SicurezzaUtente = string.Empty;
        private string _SicurezzaPassword = string.Empty;
        private string _SicurezzaDominio = string.Empty;
        private bool _SicurezzaAbilitata;
        /// <summary>
        /// Starts true for a directly built object; after loading it is true only when the column
        /// holds "S".
        /// </summary>
        private bool _AbilitaCreazioneAnteprime = true;
        private string _CodGruppoProtocollo = "";
        private string _ProduttoSoftware = "";
        private string _NomeSoftware = "";
        private string _nomeMacchinaDaemonAgg = "";
        /// <summary>
        /// Marks how the security password is stored in the row and is read by GetRecordParametri
        /// to pick the decryption routine; ValorizzaRecordByDB sets it to 2 whenever encryption
        /// succeeds.
        /// </summary>
        private int? _ConveritaSicurezza;
        private int? _ConveritaSMTP;
        private int? _NumeroGiorniRecuperoEmailFePassive;
        /// <summary>
        /// Nullable integer copied to and from the row; getVersioneComp turns null into 0 and
        /// SetVersioneComp writes a new value straight through the data layer.
        /// </summary>
        private int? _VersioneComp;

        #endregion

        #region propieta - Public_Behavior

        /// <summary>
        /// Builds an object with the base class's default sender; static code uses the other
        /// constructor so errors go to senderStatico.
        /// </summary>
        public ClsParametri() : base() { }
        /// <summary>
        /// Passes the sender to the base class; instance methods such as Update and ValidaDati
        /// report errors to senderPerGestore.
        /// </summary>
        public ClsParametri(object senderPerGestore) : base(senderPerGestore) { }

        #region propieta - Public_Behavior_member

        /// <summary>
        /// Carries the row key through a load and save round trip; ValorizzaRecordByDB copies it
        /// into the record that Update writes.
        /// </summary>
        public int? id
        {
            get { return _id; }
            set { _id = value; }
        }
        public decimal? Versione
        {
            get { return _Versione; }
            set { _Versione = value; }
        }
        public int? instid
        {
            get { return _instid; }
            set { _instid = value; }
        }
        public int? IdRicercaEstesa
        {
            get { return _IdRicercaEstesa; }
            set { _IdRicercaEstesa = value; }
        }
        public string CartellaAppoggioBackupDb
        {
            get { return _CartellaAppoggioBackupDb; }
            set { _CartellaAppoggioBackupDb = value; }
        }
        public string DestinazioneBackup
        {
            get { return _DestinazioneBackup; }
            set { _DestinazioneBackup = value; }
        }
        public bool MessaggioAvvenutaIndicizzazione
        {
            get { return _MessaggioAvvenutaIndicizzazione; }
            set { _MessaggioAvvenutaIndicizzazione = value; }
        }
        public string PathBaseFileIndicizzati
        {
            get { return _PathBaseFileIndicizzati; }
            set { _PathBaseFileIndicizzati = value; }
        }
        public bool MessaggioIndicizzazioneNonRiuscita
        {
            get { return _MessaggioIndicizzazioneNonRiuscita; }
            set { _MessaggioIndicizzazioneNonRiuscita = value; }
        }
        public bool Fascicoli_VisibilitaDefault
        {
            get { return _Fascicoli_VisibilitaDefault; }
            set { _Fascicoli_VisibilitaDefault = value; }
        }
        /// <summary>
        /// The property is a nullable int, but ValidaDati checks only the text the caller passes in
        /// numFileIndicizzati and requires it to be greater than zero.
        /// </summary>
        public int? MaxFileIndicizzatiSuCartella
        {
            get { return _MaxFileIndicizzatiSuCartella; }
            set { _MaxFileIndicizzatiSuCartella = value; }
        }
        public bool ComprimiFileInArchiviazione
        {
            get { return _ComprimiFileInArchiviazione; }
            set { _ComprimiFileInArchiviazione = value; }
        }
        /// <summary>
        /// ValidaDati checks the threshold text passed as soglia and accepts zero or more; this
        /// property itself is not changed by validation.
        /// </summary>
        public int? SogliaCompressione
        {
            get { return _SogliaCompressione; }
            set { _SogliaCompressione = value; }
        }
        public bool MessaggioCompressioneNonRiuscita
        {
            get { return _MessaggioCompressioneNonRiuscita; }
            set { _MessaggioCompressioneNonRiuscita = value; }
        }
        public bool FiltroAutomaticoInRicercaInCategoria
        {
            get { return _FiltroAutomaticoInRicercaInCategoria; }
            set { _FiltroAutomaticoInRicercaInCategoria = value; }
        }
        public bool RicercaAutomaticamenteFascicoli
        {
            get { return _RicercaAutomaticamenteFascicoli; }
            set { _RicercaAutomaticamenteFascicoli = value; }
        }
        public bool ValidazioneUtentiBusiness
        {
            get { return _ValidazioneUtentiBusiness; }
            set { _ValidazioneUtentiBusiness = value; }
        }
        public string CartellaAggiornamenti
        {
            get { return _CartellaAggiornamenti; }
            set { _CartellaAggiornamenti = value; }
        }
        public bool AggiornamentiAutomatici
        {
            get { return _AggiornamentiAutomatici; }
            set { _AggiornamentiAutomatici = value; }
        }
        /// <summary>
        /// ValidaDati accepts any text that converts to an integer of zero or more, checked through
        /// the topGriglia argument rather than this value.
        /// </summary>
        public int? TopGriglia
        {
            get { return _TopGriglia; }
            set { _TopGriglia = value; }
        }
        public string SmtpHost
        {
            get { return _SmtpHost; }
            set { _SmtpHost = value; }
        }
        /// <summary>
        /// After GetRecordParametri this holds the decrypted text when the storage marker is 1 or
        /// 2; ValorizzaRecordByDB encrypts it again only in the outgoing record, so the object
        /// keeps plaintext.
        /// </summary>
        public string SmtpPassword
        {
            get { return _SmtpPassword; }
            set { _SmtpPassword = value; }
        }
        public string SmtpUsername
        {
            get { return _SmtpUsername; }
            set { _SmtpUsername = value; }
        }
        /// <summary>
        /// The SMTP port is kept as text, exactly as it is read from and written to the row, with
        /// no numeric check in this class.
        /// </summary>
        public string SmtpPorta
        {
            get { return _SmtpPorta; }
            set { _SmtpPorta = value; }
        }
        /// <summary>
        /// Stored as "S"/"N" like the other flags; GetMantieniNomeFileOriginaleInRevisione reads
        /// the same setting through its own data-layer call without building this object.
        /// </summary>
        public bool MantieniNomeFileOriginaleInRevisione
        {
            get
            {
                return _MantieniNomeFileOriginaleInRevisione;
            }
            set
            {
                _MantieniNomeFileOriginaleInRevisione = value;
            }
        }
        public string SmtpEmailFrom
        {
            get { return _SmtpEmailFrom; }
            set { _SmtpEmailFrom = value; }
        }
        public string CodGruppoRicerca
        {
            get { return _CodGruppoRicerca; }
            set { _CodGruppoRicerca = value; }
        }
        public bool VisualizzaTutteCategorieInRicerca
        {
            get { return _VisualizzaTutteCategorieInRicerca; }
            set { _VisualizzaTutteCategorieInRicerca = value; }
        }
        public int? idCategoriaNotifiche
        {
            get { return _idCategoriaNotifiche; }
            set { _idCategoriaNotifiche = value; }
        }
        public int? idCategoriaFePassive
        {
            get { return _idCategoriaFePassive; }
            set { _idCategoriaFePassive = value; }
        }
        public int? idCategoriaNotifichePassive
        {
            get { return _idCategoriaNotifichePassive; }
            set { _idCategoriaNotifichePassive = value; }
        }
        public int? idCategoriaAllegati
        {
            get { return _idCategoriaAllegati; }
            set { _idCategoriaAllegati = value; }
        }
        public int? idCategoriaManuale
        {
            get { return _idCategoriaManuale; }
            set { _idCategoriaManuale = value; }
        }
        public int? NumeroGiorniRecuperoEmail
        {
            get { return _NumeroGiorniRecuperoEmail; }
            set { _NumeroGiorniRecuperoEmail = value; }
        }
        /// <summary>
        /// Loaded as (enum)(column ?? 0) and saved as (int)value, so numbers outside the enum's
        /// named values still round-trip unchanged.
        /// </summary>
        public Utility.ClsStrutture.enumTipoCancellazione CancellaRevisioni
        {
            get { return _CancellaRevisioni; }
            set { _CancellaRevisioni = value; }
        }
        public Utility.ClsStrutture.enumTipoCancellazione CancellaRevisioniBatch
        {
            get { return _CancellaRevisioniBatch; }
            set { _CancellaRevisioniBatch = value; }
        }
        public bool BloccaModificheRevisioni
        {
            get { return _BloccaModificheRevisioni; }
            set { _BloccaModificheRevisioni = value; }
        }
        public bool ChiudiFormRicerca
        {
            get { return _ChiudiFormRicerca; }
            set { _ChiudiFormRicerca = value; }
        }
        public bool AbilitaModicheStatoFE
        {
            get { return _AbilitaModicheStatoFE; }
            set { _AbilitaModicheStatoFE = value; }
        }
        public bool ControllaValidazioneXml
        {
            get { return _ControllaValidazioneXml; }
            set { _ControllaValidazioneXml = value; }
        }
        public string CodGruppoSuperWF
        {
            get { return _CodGruppoSuperWF; }
            set { _CodGruppoSuperWF = value; }
        }
        public bool AbilitaActiveDirectory
        {
            get { return _AbilitaActiveDirectory; }
            set { _AbilitaActiveDirectory = value; }
        }
        public bool AbilitaCheckInOut
        {
            get
            {
                return _AbilitaCheckInOut;
            }

            set
            {
                _AbilitaCheckInOut = value;
            }
        }
        public bool AbilitaCheckInOutFileGrafici
        {
            get
            {
                return _AbilitaCheckInOutFileGrafici;
            }

            set
            {
                _AbilitaCheckInOutFileGrafici = value;
            }
        }
        public bool AbilitaCheckInOutMantieniTipoFile
        {
            get
            {
                return _AbilitaCheckInOutMantieniTipoFile;
            }

            set
            {
                _AbilitaCheckInOutMantieniTipoFile = value;
            }
        }
        public string urlWsDocEasy
        {
            get
            {
                return _urlWsDocEasy;
            }

            set
            {
                _urlWsDocEasy = value;
            }
        }
        public string urlWsDocEasyApi
        {
            get
            {
                return _urlWsDocEasyApi;
            }

            set
            {
                _urlWsDocEasyApi = value;
            }
        }
        public string NomeMacchinaDaemonAgg
        {
            get
            {
                return _nomeMacchinaDaemonAgg;
            }

            set
            {
                _nomeMacchinaDaemonAgg = value;
            }
        }
        public bool AggiornaStatoDocEasyAutomatico
        {
            get
            {
                return _AggiornaStatoDocEasyAutomatico;
            }

            set
            {
                _AggiornaStatoDocEasyAutomatico = value;
            }
        }
        public string SicurezzaUtente
        {
            get
            {
                return _SicurezzaUtente;
            }

            set
            {
                _SicurezzaUtente = value;
            }
        }
        /// <summary>
        /// Holds plaintext after a load, decrypted only when the stored value is not empty and the
        /// marker is 1 or 2; saving encrypts it into the record, not into this property.
        /// </summary>
        public string SicurezzaPassword
        {
            get
            {
                return _SicurezzaPassword;
            }

            set
            {
                _SicurezzaPassword = value;
            }
        }
        public string SicurezzaDominio
        {
            get
            {
                return _SicurezzaDominio;
            }

            set
            {
                _SicurezzaDominio = value;
            }
        }
        public bool SicurezzaAbilitata
        {
            get
            {
                return _SicurezzaAbilitata;
            }

            set
            {
                _SicurezzaAbilitata = value;
            }
        }
        public bool AbilitaCreazioneAnteprime
        {
            get
            {
                return _AbilitaCreazioneAnteprime;
            }

            set
            {
                _AbilitaCreazioneAnteprime = value;
            }
        }
        public string CodGruppoProtocollo
        {
            get
            {
                return _CodGruppoProtocollo;
            }

            set
            {
                _CodGruppoProtocollo = value;
            }
        }
        public string ProduttoSoftware
        {
            get
            {
                return _ProduttoSoftware;
            }

            set
            {
                _ProduttoSoftware = value;
            }
        }
        public string NomeSoftware
        {
            get
            {
                return _NomeSoftware;
            }

            set
            {
                _NomeSoftware = value;
            }
        }
        /// <summary>
        /// On load, 2 sends the security password through ClsEncryptionSecurity.DecryptData, 1
        /// through ClsCrypt.GetPasswordDecrypt, and any other value, null included, leaves the
        /// stored text as it is.
        /// </summary>
        public int? ConveritaSicurezza
        {
            get
            {
                return _ConveritaSicurezza;
            }

            set
            {
                _ConveritaSicurezza = value;
            }
        }
        /// <summary>
        /// Selects the SMTP password decryption on load in the same way as ConveritaSicurezza: 2
        /// and 1 pick the two routines, any other value leaves the text untouched.
        /// </summary>
        public int? ConveritaSMTP
        {
            get
            {
                return _ConveritaSMTP;
            }

            set
            {
                _ConveritaSMTP = value;
            }
        }
        public string DittaBfCodice { get; set; }
        public string DittaBfDescr { get; set; }
        public int? NumeroGiorniRecuperoEmailFePassive
        {
            get
            {
                return _NumeroGiorniRecuperoEmailFePassive;
            }

            set
            {
                _NumeroGiorniRecuperoEmailFePassive = value;
            }
        }
        /// <summary>
        /// The same value is read by getVersioneComp and written by SetVersioneComp, which works on
        /// the data layer directly instead of through Update.
        /// </summary>
        public int? VersioneComp
        {
            get
            {
                return _VersioneComp;
            }

            set
            {
                _VersioneComp = value;
            }
        }
        #endregion

        #endregion

        #region propieta - Public_functions
        /// <summary>
        /// Asks the data layer for the raw text of the setting and maps it to a bool, without
        /// loading the whole parameters row.
        /// </summary>
        public static bool GetMantieniNomeFileOriginaleInRevisione()
        {
            // The data layer returns the raw text of the column, which may be null.
            string mantienicometto = DB.Parametri.GetMantieniNomeFileOriginaleInRevisione();
            // A null column counts as false, so a missing setting never raises an exception here.
            if (mantienicometto == null)
            {
                return false;
            }
            // The match is exact and case sensitive: "S" gives true, while "s" or "S " give false,
            // unlike GetValidazioneUtentiBusiness which trims and upper-cases.
            if (mantienicometto.Equals("S"))
            {
                return true;
            }
            else
            {
                return false;
            }

        }
        /// <summary>
        /// Ritorna il record 0 dei parametri di sistema
        /// </summary>
        /// <returns>Ritorna il record 0 dei parametri di sistema oure un valore null
        /// In caso di errore ritorna il valore null </returns>
        /// 
        public static ClsParametri GetRecordParametri()
        {
            // Method name used with NomeClasse to label any error report from this loader.
            string metodo = "GetRecordParametri";
            // The label is built before the try block so the catch can use it when reporting a
            // failure.
            string stringaMetodoPubblico = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Loads every parameters row; each call to this method, and so each static getter
                // below, fetches them again.
                Parametri_Collection parametri = DB.Parametri.GetAllCollection();

                // An empty collection skips the mapping and falls through to return null, which
                // every static getter turns into its default.
                if (parametri.Count() > 0)
                {
                    // Only the first element of the collection is mapped; any further rows are
                    // ignored.
                    DB.Parametri record = parametri[0];
                    // The new object takes senderStatico, so any error its instance methods report
                    // later goes to the same sender as the static code.
                    ClsParametri parametro = new ClsParametri(senderStatico);
                    // Each text flag becomes true only for exactly "S"; "N", null or any other
                    // text gives false, and the same rule holds for every flag mapped below.
                    parametro.AggiornamentiAutomatici = (record.AggiornamentiAutomatici == "S") ? true : false;
                    parametro.CartellaAggiornamenti = record.CartellaAggiornamenti;
                    parametro.CartellaAppoggioBackupDb = record.CartellaAppoggioBackupDb;
                    parametro.ComprimiFileInArchiviazione = (record.ComprimiFileInArchiviazione == "S") ? true : false;
                    parametro.DestinazioneBackup = record.DestinazioneBackup;
                    parametro.Fascicoli_VisibilitaDefault = (record.Fascicoli_VisibilitaDefault == "S") ? true : false;
                    parametro.FiltroAutomaticoInRicercaInCategoria = (record.FiltroAutomaticoInRicercaInCategoria == "S") ? true : false;
                    parametro.id = record.id;
                    parametro.instid = record.instid;
                    parametro.IdRicercaEstesa = record.IdRicercaEstesa;
                    parametro.MaxFileIndicizzatiSuCartella = record.MaxFileIndicizzatiSuCartella;
                    parametro.MessaggioAvvenutaIndicizzazione = (record.MessaggioAvvenutaIndicizzazione == "S") ? true : false;
                    parametro.MessaggioCompressioneNonRiuscita = (record.MessaggioCompressioneNonRiuscita == "S") ? true : false;
                    parametro.MessaggioIndicizzazioneNonRiuscita = (record.MessaggioIndicizzazioneNonRiuscita == "S") ? true : false;
                    parametro.PathBaseFileIndicizzati = record.PathBaseFileIndicizzati;
                    parametro.RicercaAutomaticamenteFascicoli = (record.RicercaAutomaticamenteFascicoli == "S") ? true : false;
                    parametro.SmtpHost = record.SmtpHost;
                    parametro.SmtpPassword = record.SmtpPassword;
                    parametro.SmtpUsername = record.SmtpUserName;
                    parametro.SicurezzaUtente = record.SicurezzaUtente;
                    parametro.SicurezzaDominio = record.SicurezzaDominio;
                    parametro.SicurezzaAbilitata = (record.SicurezzaAbilitata == "S") ? true : false;
                    parametro.SmtpPorta = record.SmtpPorta;
                    parametro.SmtpEmailFrom = record.SmtpEmailFrom;
                    parametro.MantieniNomeFileOriginaleInRevisione = (record.MantieniNomeFileOriginaleInRevisione == "S") ? true : false;
                    parametro.CodGruppoRicerca = record.CodGruppoRicerca;
                    parametro.CodGruppoSuperWF = record.CodGruppoSuperWF;
                    parametro.SogliaCompressione = record.SogliaCompressione;
                    parametro.VisualizzaTutteCategorieInRicerca = (record.VisualizzaTutteCategorieInRicerca == "S") ? true : false;
                    parametro.TopGriglia = record.TopGriglia;
                    parametro.ValidazioneUtentiBusiness = (record.ValidazioneUtentiBusiness == "S") ? true : false;
                    parametro.Versione = record.Versione;
                    // A null column becomes 0 through the ?? operator before the cast, so the enum
                    // always gets a value; for example null loads as value 0 and 3 loads as value
                    // 3.
                    parametro.CancellaRevisioni = (Utility.ClsStrutture.enumTipoCancellazione)(record.CancellaRevisioni ?? 0);
                    parametro.CancellaRevisioniBatch = (Utility.ClsStrutture.enumTipoCancellazione)(record.CancellaRevisioniBatch ?? 0);
                    parametro.BloccaModificheRevisioni = (record.BloccaModificheRevisioni == "S") ? true : false;

                    parametro.ChiudiFormRicerca = (record.ChiudiFormRicerca == "S") ? true : false;
                    parametro.NumeroGiorniRecuperoEmail = record.NumeroGiorniRecuperoEmail;
                    parametro.idCategoriaNotifiche = record.idCategoriaNotifiche;

                    parametro.idCategoriaFePassive = record.idCategoriaFePassive;
                    parametro.idCategoriaNotifichePassive = record.idCategoriaNotifichePassive;
                    parametro.idCategoriaAllegati = record.idCategorieAllegati;
                    parametro.idCategoriaManuale = record.idCategoriaManuale;
                    parametro.AbilitaModicheStatoFE = (record.AbilitaModicheStatoFE == "S") ? true : false;
                    parametro.ControllaValidazioneXml = (record.ControllaValidazioneXml == "S") ? true : false;
                    parametro.AbilitaActiveDirectory = (record.AbilitaActiveDirectory == "S") ? true : false;
                    parametro.AbilitaCheckInOut = (record.AbilitaCheckInOut == "S") ? true : false;
                    parametro.AbilitaCheckInOutFileGrafici = (record.AbilitaCheckInOutFileGrafici == "S") ? true : false;
                    parametro.AbilitaCheckInOutMantieniTipoFile = (record.AbilitaCheckInOutMantieniTipoFile == "S") ? true : false;

                    parametro.urlWsDocEasy = record.urlWsDocEasy;
                    parametro.AggiornaStatoDocEasyAutomatico = (record.AggiornaStatoDocEasyAutomatico == "S") ? true : false;
                    parametro.urlWsDocEasyApi = record.urlWsDocEasyApi;
                    parametro.AbilitaCreazioneAnteprime = (record.AbilitaCreazioneAnteprime == "S") ? true : false;
                    parametro.CodGruppoProtocollo = record.CodGruppoProtocollo;
                    parametro.ProduttoSoftware = record.ProduttoSoftware;
                    parametro.NomeSoftware = record.NomeSoftware;
                    parametro.ConveritaSicurezza = record.ConveritaSicurezza;
                    // Both markers are copied before the password blocks below, because those
                    // blocks read them from the new object to pick a decryption routine.
                    parametro.ConveritaSMTP = record.ConveritaSMTP;
                    //SE CI SONO DATI CRIPTATI LI DECRITTO
                    //ENTRAMBI DA CONVERITA
                    parametro.SmtpPassword = record.SmtpPassword;
                    // Marker 2: DecryptData returns the plaintext through its first ref argument,
                    // which replaces the stored text; the second ref output is not used here.
                    if (parametro.ConveritaSMTP == 2)
                    {
                        string stringaDec = "";
                        string base64NT = "";
                        ClsEncryptionSecurity.DecryptData(parametro.SmtpPassword, ref stringaDec, ref base64NT);
                        parametro.SmtpPassword = stringaDec;
                    }
                    // Marker 1 uses the other routine; the two checks cannot both match, so at
                    // most one decryption runs on the password.
                    if (parametro.ConveritaSMTP == 1)
                    {
                        parametro.SmtpPassword = ClsCrypt.GetPasswordDecrypt(parametro.SmtpPassword);
                    }
                    // The stored value is copied first so that, for a marker other than 1 or 2,
                    // the property keeps the text exactly as read.
                    parametro.SicurezzaPassword = record.SicurezzaPassword;
                    // An empty or null stored security password skips decryption and stays as
                    // read, so an unset password never reaches either routine.
                    if (!string.IsNullOrEmpty(record.SicurezzaPassword))
                    {
                        if (parametro.ConveritaSicurezza == 2)
                        {
                            string stringaDec = "";
                            string base64NT = "";
                            ClsEncryptionSecurity.DecryptData(parametro.SicurezzaPassword, ref stringaDec, ref base64NT);
                            parametro.SicurezzaPassword = stringaDec;
                        }
                        if (parametro.ConveritaSicurezza == 1)
                        {
                            parametro.SicurezzaPassword = ClsCrypt.GetPasswordDecrypt(parametro.SicurezzaPassword);
                        }
                    }
                    parametro.NomeMacchinaDaemonAgg = record.NomeMacchinaDaemonAgg;
                    parametro.NumeroGiorniRecuperoEmailFePassive = record.NumeroGiorniRecuperoEmailFePassive;
                    parametro.VersioneComp = record.VersioneComp;
                    return parametro;
                }
                // Reached only when the collection is empty; callers must be ready for null.
                return null;
            }
            catch (Exception ex)
            {
                // Any exception in loading or decrypting is reported with the full exception text
                // to senderStatico and the method returns null, so callers never see the
                // exception.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, stringaMetodoPubblico, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.errorCompleto);
                return null;
            }
        }
        /// <summary>
        /// Passes the data layer's nullable value through unchanged, so callers must handle null
        /// themselves.
        /// </summary>
        public static int? GetTopGriglia()
        {
            return DB.Parametri.GetTopGriglia();
        }
        /// <summary>
        /// Reads only this one setting from the data layer and defaults to false.
        /// </summary>
        public static bool GetValidazioneUtentiBusiness()
        {
            bool val = false;
            string tmp = DB.Parametri.GetValidazioneUtentiBusiness();
            if (tmp != null)
            {
                // Trimming and upper-casing make " s " and "S" both count as true; null skips this
                // check and keeps false.
                if (tmp.Trim().ToUpper() == "S")
                {
                    val = true;
                }
            }
            return val;
        }
        /// <summary>
        /// Aggiorna la tabella parametri
        /// </summary>
        /// <returns> Nr. di righe aggiornate - in caso di errore ritorna 0 </returns>
        /// 
        public int Update()
        {
            // Label for error reports from this save.
            string metodo = "Update";
            string stringaMetodoPubblico = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Builds a fresh record from this object's fields and writes it; if building
                // fails, ValorizzaRecordByDB reports the error and returns null, the call on null
                // throws, and the catch below returns 0.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                // Failures are reported to the instance sender, not senderStatico, and the caller
                // sees 0 rows updated.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stringaMetodoPubblico, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.errorCompleto);
                return 0;
            }
        }
        /// <summary>
        /// Valorizza il record parametri con i valori della classe.
        /// </summary>
        /// <returns> Ritorna il record parametri (parametri.id = null se è un'insert , id != null se è una Update)</returns>
        /// 
        private DB.Parametri ValorizzaRecordByDB()
        {
            // Label for error reports while the record is being built.
            string metodo = "ValorizzaRecordByDB";
            string stringaMetodoPubblico = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // A new record is filled field by field rather than reusing a loaded one, so the
                // row key comes only from _id.
                DB.Parametri record = new DB.Parametri();
                // Each bool goes back as "S" for true and "N" for false, the reverse of the load
                // mapping, so flags survive a round trip.
                record.AggiornamentiAutomatici = (_AggiornamentiAutomatici) ? "S" : "N";
                record.CartellaAggiornamenti = _CartellaAggiornamenti;
                record.ComprimiFileInArchiviazione = (_ComprimiFileInArchiviazione) ? "S" : "N";
                record.Fascicoli_VisibilitaDefault = (_Fascicoli_VisibilitaDefault) ? "S" : "N";
                record.FiltroAutomaticoInRicercaInCategoria = (_FiltroAutomaticoInRicercaInCategoria) ? "S" : "N";
                record.id = _id;
                record.IdRicercaEstesa = _IdRicercaEstesa;
                record.instid = _instid;
                record.MaxFileIndicizzatiSuCartella = _MaxFileIndicizzatiSuCartella;
                record.MessaggioAvvenutaIndicizzazione = (_MessaggioAvvenutaIndicizzazione) ? "S" : "N";

                record.MessaggioCompressioneNonRiuscita = (_MessaggioCompressioneNonRiuscita) ? "S" : "N";
                record.MessaggioIndicizzazioneNonRiuscita = (_MessaggioIndicizzazioneNonRiuscita) ? "S" : "N";
                record.PathBaseFileIndicizzati = _PathBaseFileIndicizzati;
                record.RicercaAutomaticamenteFascicoli = (_RicercaAutomaticamenteFascicoli) ? "S" : "N";
                record.SmtpHost = _SmtpHost;
                record.SmtpPassword = _SmtpPassword;
                record.SmtpUserName = _SmtpUsername;

                record.SmtpPorta = SmtpPorta;
                record.SmtpEmailFrom = SmtpEmailFrom;

                record.SogliaCompressione = _SogliaCompressione;
                record.TopGriglia = _TopGriglia;
                record.ValidazioneUtentiBusiness = (_ValidazioneUtentiBusiness) ? "S" : "N";
                record.Versione = _Versione;
                // The enums are written back as their integer values, matching the (enum)(column
                // ?? 0) cast used on load.
                record.CancellaRevisioniBatch = (int)CancellaRevisioniBatch;
                record.CancellaRevisioni = (int)CancellaRevisioni;

                record.CodGruppoRicerca = CodGruppoRicerca;
                record.CodGruppoSuperWF = CodGruppoSuperWF;
                record.MantieniNomeFileOriginaleInRevisione = (MantieniNomeFileOriginaleInRevisione) ? "S" : "N";
                record.VisualizzaTutteCategorieInRicerca = (VisualizzaTutteCategorieInRicerca) ? "S" : "N";
                record.BloccaModificheRevisioni = (BloccaModificheRevisioni) ? "S" : "N";
                record.ChiudiFormRicerca = (ChiudiFormRicerca) ? "S" : "N";
                record.AbilitaModicheStatoFE = (AbilitaModicheStatoFE) ? "S" : "N";
                record.NumeroGiorniRecuperoEmail = NumeroGiorniRecuperoEmail;
                record.idCategoriaNotifiche = idCategoriaNotifiche;
                record.idCategoriaFePassive = idCategoriaFePassive;
                record.idCategoriaNotifichePassive = idCategoriaNotifichePassive;
                record.idCategorieAllegati = idCategoriaAllegati;
                record.idCategoriaManuale = idCategoriaManuale;
                record.ControllaValidazioneXml = (ControllaValidazioneXml) ? "S" : "N";
                record.AbilitaActiveDirectory = (AbilitaActiveDirectory) ? "S" : "N";
                record.AbilitaCheckInOut = (AbilitaCheckInOut) ? "S" : "N";
                record.AbilitaCheckInOutFileGrafici = (AbilitaCheckInOutFileGrafici) ? "S" : "N";
                record.AbilitaCheckInOutMantieniTipoFile = (AbilitaCheckInOutMantieniTipoFile) ? "S" : "N";
                record.urlWsDocEasy = urlWsDocEasy;
                record.AggiornaStatoDocEasyAutomatico = (AggiornaStatoDocEasyAutomatico) ? "S" : "N";
                record.urlWsDocEasyApi = urlWsDocEasyApi;

                record.SicurezzaUtente = SicurezzaUtente;
                record.SicurezzaDominio = SicurezzaDominio;
                record.SicurezzaAbilitata = (SicurezzaAbilitata == true) ? "S" : "N";

                record.AbilitaCreazioneAnteprime = (AbilitaCreazioneAnteprime) ? "S" : "N";
                record.CodGruppoProtocollo = CodGruppoProtocollo;
                record.ProduttoSoftware = ProduttoSoftware;
                record.NomeSoftware = NomeSoftware;
                record.ConveritaSicurezza = ConveritaSicurezza;
                record.ConveritaSMTP = ConveritaSMTP;

                record.SmtpPassword = SmtpPassword;
                record.NomeMacchinaDaemonAgg = NomeMacchinaDaemonAgg;
                //CIFRATURA ENTRAMBI CON CONVERITA = 2
                string TokenApplicazioneInChiaro = "";
                // Both ref variables are reused for the second encryption call below; each call
                // receives whatever the previous call left in them.
                string TokenApplicazioneEncrypt = "";
                // When encryption reports success, the record gets the encrypted text and marker
                // 2, so the next load decrypts it with DecryptData; on failure the record keeps
                // the plaintext and the marker copied from the property.
                if (ClsEncryptionSecurity.EncryptDataDouble(record.SmtpPassword, ref TokenApplicazioneEncrypt, ref TokenApplicazioneInChiaro))
                {
                    record.SmtpPassword = TokenApplicazioneEncrypt;
                    record.ConveritaSMTP = 2;
                }
                // The plaintext is copied into the record first, then replaced only if encryption
                // succeeds, following the same pattern as the SMTP password.
                record.SicurezzaPassword = SicurezzaPassword;
                // Same rule as for the SMTP password: success stores the encrypted text and sets
                // marker 2, which is the pairing GetRecordParametri relies on when it next
                // decrypts.
                if (ClsEncryptionSecurity.EncryptDataDouble(record.SicurezzaPassword, ref TokenApplicazioneEncrypt, ref TokenApplicazioneInChiaro))
                {
                    record.SicurezzaPassword = TokenApplicazioneEncrypt;
                    record.ConveritaSicurezza = 2;
                }
                record.NumeroGiorniRecuperoEmailFePassive = NumeroGiorniRecuperoEmailFePassive;
                record.VersioneComp = VersioneComp;
                return record;
            }
            catch (Exception ex)
            {
                // On any exception the error is reported and null is returned, which makes Update
                // fail and return 0.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stringaMetodoPubblico, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.errorCompleto);
                return null;
            }
        }
        /// <summary>
        /// Reloads the whole row to read one string, and returns "" when the row is missing, the
        /// value is null or empty, or an exception occurs, so callers never get null.
        /// </summary>
        public static string getNomeSoftware()
        {
            try
            {
                // GetRecordParametri already turns load failures into null; this catch covers
                // anything that escapes it.
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return "";
                }
                // Null and empty are folded together, so the caller sees "" in both cases.
                if (string.IsNullOrEmpty(par.NomeSoftware))
                {
                    return "";
                }
                else
                {
                    return par.NomeSoftware;
                }
            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Same pattern as getNomeSoftware for ProduttoSoftware: a full reload, with "" for a
        /// missing row, null, empty value or exception.
        /// </summary>
        public static string getProduttoSoftware()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return "";
                }
                if (string.IsNullOrEmpty(par.ProduttoSoftware))
                {
                    return "";
                }
                else
                {
                    return par.ProduttoSoftware;
                }
            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Returns the loaded flag, or false when no row exists or anything throws; this gives
        /// false even though a directly built object starts with this flag true.
        /// </summary>
        public static bool getControlloAbilitaCreazioneAnteprime()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.AbilitaCreazioneAnteprime;
            }
            catch (Exception)
            {
                return false;
            }
        }
        /// <summary>
        /// Turns the version read by GetParametriAggiornamento into a decimal made from its first
        /// one or two characters, and returns 0 when no record or no version exists.
        /// </summary>
        public static decimal GetVersionedb()
        {
            decimal versione = 0;
            string varComma = string.Empty;
            // This reads the version through a separate data-layer call, not through
            // GetRecordParametri.
            DB.Parametri aggiorna = DB.Parametri.GetParametriAggiornamento();
            if (aggiorna != null)
            {
                if (aggiorna.Versione != null)
                {
                    // The decimal is converted to text with the current culture, keeping the scale
                    // it was stored with.
                    varComma = Convert.ToString(aggiorna.Versione);
                    // Text of five characters or fewer keeps only its first character and longer
                    // text keeps the first two: 9.12 ("9.12", 4 chars) gives 9, 12.345 ("12.345",
                    // 6 chars) gives 12.
                    if (varComma.Length <= 5)
                    {
                        varComma = varComma.Substring(0, 1);
                    }
                    else
                    {
                        varComma = varComma.Substring(0, 2);
                    }
                    // Parses the kept characters back to a decimal, also with the current culture;
                    // this call is outside any try, so a parse failure reaches the caller.
                    versione = Convert.ToDecimal(varComma);
                }
            }
            return versione;
        }
        /// <summary>
        /// Returns the full version text as the current culture formats it, or an empty string when
        /// the record or its version is missing; there is no try, so data-layer exceptions reach
        /// the caller.
        /// </summary>
        public static string GetVersionedbCompleta()
        {
            string versione = string.Empty;
            DB.Parametri aggiorna = DB.Parametri.GetParametriAggiornamento();
            if (aggiorna != null)
            {
                if (aggiorna.Versione != null)
                {
                    versione = Convert.ToString(aggiorna.Versione);
                }
            }
            return versione;
        }

        /// <summary>
        /// Returns the configured number of days as a plain int, with 0 for a missing row, a null
        /// value or any exception, so 0 cannot be told apart from a failure.
        /// </summary>
        public static int getNumeroGiorniRecuperoEmail()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return 0;
                }
                if (par.NumeroGiorniRecuperoEmail == null)
                {
                    return 0;
                }
                else
                {
                    return par.NumeroGiorniRecuperoEmail.Value;
                }
            }
            catch (Exception)
            {
                return 0;
            }

        }

        /// <summary>
        /// Reloads the row and returns the flag, with false for a missing row or any exception.
        /// </summary>
        public static bool getControllaValidazioneXml()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.ControllaValidazioneXml;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Same reload-and-default pattern: false unless a row was loaded and its column held
        /// exactly "S".
        /// </summary>
        public static bool getAbilitaActiveDirectory()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.AbilitaActiveDirectory;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// The bare catch also catches exceptions that are not derived from Exception; the result
        /// is false in every failure case.
        /// </summary>
        public static bool getControlloCheckInOut()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.AbilitaCheckInOut;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Same pattern as getControlloCheckInOut, for the flag loaded from
        /// AbilitaCheckInOutFileGrafici.
        /// </summary>
        public static bool getControlloCheckInOut_FileGrafici()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.AbilitaCheckInOutFileGrafici;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Returns the loaded URL, or "" for a missing row, a null or empty value, or any
        /// exception.
        /// </summary>
        public static string getUrlWsDocEasy()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return "";
                }
                if (string.IsNullOrEmpty(par.urlWsDocEasy))
                {
                    return "";
                }
                else
                {
                    return par.urlWsDocEasy;
                }
            }
            catch
            {
                return "";
            }
        }
        /// <summary>
        /// Same reload-and-default pattern as getUrlWsDocEasy, for the second URL setting.
        /// </summary>
        public static string getUrlWsDocEasyApi()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return "";
                }
                if (string.IsNullOrEmpty(par.urlWsDocEasyApi))
                {
                    return "";
                }
                else
                {
                    return par.urlWsDocEasyApi;
                }
            }
            catch
            {
                return "";
            }
        }
        /// <summary>
        /// Returns the loaded flag, with false for a missing row or any failure.
        /// </summary>
        public static bool getAggiornaStatoDocEasyAutomatico()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.AggiornaStatoDocEasyAutomatico;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Returns the flag loaded from AbilitaModicheStatoFE, with false for a missing row or any
        /// exception.
        /// </summary>
        public static bool getAbilitaModicheStatoFE()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                return par.AbilitaModicheStatoFE;
            }
            catch (Exception)
            {
                return false;
            }
        }
        /// <summary>
        /// Returns the category id, or 0 for a missing row, a null column or any exception; callers
        /// that treat 0 as "not set" rely on this.
        /// </summary>
        public static int getIdCategoriaNotifichePassive()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return 0;
                }
                if (par.idCategoriaNotifichePassive == null)
                {
                    return 0;
                }
                else
                {
                    return par.idCategoriaNotifichePassive.Value;
                }
            }
            catch
            {
                return 0;
            }
        }
        /// <summary>
        /// Same pattern as getIdCategoriaNotifichePassive, for idCategoriaFePassive.
        /// </summary>
        public static int getIdCategoriaFePassive()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return 0;
                }
                if (par.idCategoriaFePassive == null)
                {
                    return 0;
                }
                else
                {
                    return par.idCategoriaFePassive.Value;
                }
            }
            catch
            {
                return 0;
            }
        }
        /// <summary>
        /// Same pattern, for idCategoriaNotifiche; each of these id getters reloads the full row.
        /// </summary>
        public static int getIdCategoriaNotifiche()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return 0;
                }
                if (par.idCategoriaNotifiche == null)
                {
                    return 0;
                }
                else
                {
                    return par.idCategoriaNotifiche.Value;
                }
            }
            catch
            {
                return 0;
            }
        }
        /// <summary>
        /// Returns the base folder only when a row exists, the path is not empty and the folder
        /// check passes; otherwise it returns "" and explains why in errore.
        /// </summary>
        public static string getPathBaseFileIndicizzati(out string errore)
        {
            // The out argument is cleared first, so an empty errore together with a non-empty
            // result means success.
            errore = "";
            try
            {
                ClsParametri par = GetRecordParametri();
                // A missing row gets the same message as an unset path, so the caller cannot tell
                // the two cases apart from errore.
                if (par == null)
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati.";
                    return "";
                }
                if (string.IsNullOrEmpty(par.PathBaseFileIndicizzati))
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati.";
                    return "";
                }
                // Checks the stored path with the flag set to true, the same call ValidaDati makes
                // for this path; a failing check leads to the message that the folder no longer
                // exists.
                if (!ClsGestoreFiles.EsistenzaCartella(par.PathBaseFileIndicizzati, true))
                {
                    errore = "ATTENZIONE: La cartella impostata come base per i lotti firmati non è più esistente";
                    return "";
                }
                else
                {
                    return par.PathBaseFileIndicizzati;
                }
            }
            catch (Exception ex)
            {
                errore = "ATTENZIONE: errore nella lettura dei dati:" + ex.Message;
                return "";
            }
        }
        /// <summary>
        /// Saves a new base folder only when the parameters row loads and the folder check passes;
        /// any other case returns false without writing.
        /// </summary>
        public static bool setPathBaseFileIndicizzati(string nuovoPath)
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return false;
                }
                // The new path is checked before it is assigned, so a failing path leaves the
                // loaded object untouched and nothing is saved.
                if (!ClsGestoreFiles.EsistenzaCartella(nuovoPath, true))
                {
                    return false;
                }
                par.PathBaseFileIndicizzati = nuovoPath;
                // The row count returned by Update is not inspected, so true means the folder
                // check passed and Update was called; a failed write is reported by Update itself.
                par.Update();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
        #endregion
        /// <summary>
        /// Valida se i valori passati sono corretti.
        /// </summary>
        /// <param name="focus"> Out String - Nome del controllo su cui impostare il focus</param>
        /// <returns> Ritorna true se i dati sono validi altrimenti false.</returns>
        /// 
        #region propieta - Functions
        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione, string oldPathFileIndicizzati, string numFileIndicizzati, string soglia, string topGriglia, out string focus)
        {
            // Runs the checks in a fixed order and stops at the first failure, setting focus to
            // the name of the field to select; the operation argument is not read by this method.
            string metodo = "ValidaDati";
            string stringaMetodoPrivato = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Runs first because it may put the old path back into _PathBaseFileIndicizzati,
                // and the folder check that follows must see that restored value.
                if (!ValidaCartellaBaseFileIndicizzati(oldPathFileIndicizzati))
                {
                    focus = "CartellaBaseFileIndicizzati";
                    return false;
                }
                // An empty path skips the folder check; a null path makes Equals throw, which the
                // catch reports with focus "errore".
                if (!_PathBaseFileIndicizzati.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(_PathBaseFileIndicizzati, true))
                    {
                        focus = "PathBaseFileIndicizzati";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                            stringaMetodoPrivato,
                            "La cartella " + _PathBaseFileIndicizzati + " non esiste ",
                            ClsStrutture.enumTipoErrore.errorCompleto);
                        return false;
                    }

                }
                // A non-empty updates folder must pass the folder check with the flag set to
                // false, unlike the indexed-files path above, which is checked with true.
                if (!_CartellaAggiornamenti.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(_CartellaAggiornamenti, false))
                    {
                        focus = "CartellaAggiornamenti";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                            stringaMetodoPrivato,
                            "La cartella " + _CartellaAggiornamenti + " non esiste ",
                            ClsStrutture.enumTipoErrore.errorCompleto);
                        return false;
                    }
                }
                else
                {
                    // An empty updates folder is accepted only while automatic updates are off;
                    // with them on, validation fails and focus moves to the folder field.
                    if (_AggiornamentiAutomatici)
                    {
                        focus = "CartellaAggiornamenti";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                            stringaMetodoPrivato,
                            "Per abilitare l'aggiornamento automatico è necessario valorizzare la cartella Cartella che distribuisce gli aggiornamenti.",
                            ClsStrutture.enumTipoErrore.errorCompleto);
                        return false;
                    }
                }
                // The numeric text fields are checked after the folders, in the order max files,
                // compression threshold, grid rows; only the first failing one sets focus.
                if (!ValidaMaxFileIndicizzatiSuCartella(numFileIndicizzati))
                {
                    focus = "MaxFileIndicizzatiSuCartella";
                    return false;
                }
                if (!ValidazioneSogliaCompressione(soglia))
                {
                    focus = "SogliaCompressione";
                    return false;
                }
                if (!ValidaTopGriglia(topGriglia))
                {
                    focus = "TopGriglia";
                    return false;
                }
                // All checks passed; focus is cleared to an empty string so callers can test for
                // it.
                focus = string.Empty;
                return true;
            }
            catch (Exception ex)
            {
                // Any unexpected exception is reported in full and focus is set to "errore", which
                // is not the name of any field.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stringaMetodoPrivato, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.errorCompleto);
                focus = "errore";
                return false;
            }
        }
        /// <summary>
        /// Checks the grid-rows text: it must pass IsNumeric and convert to an Int32 of zero or
        /// more, for example "0" and "50" pass and "-1" fails.
        /// </summary>
        private bool ValidaTopGriglia(string topGriglia)
        {
            string metodo = "ValidaTopGriglia";
            string stringaMetodoPrivato = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // The numeric test runs before the conversion so that plain non-numeric text gets
                // its own message instead of a conversion exception.
                if (!Utility.ClsFunzioni.IsNumeric(topGriglia))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Immettere un valore numerico nel campo max record visibili sulla griglia",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    return false;
                }
                // Zero is accepted; only negative numbers are rejected here.
                if (Convert.ToInt32(topGriglia) < 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Immettere un valore maggiore o uguale a zero nel campo max record visibili sulla griglia",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // If the conversion throws, for example on a value too large for Int32, the
                // exception text is reported and false is returned.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                    stringaMetodoPrivato,
                    "Si è verificata la seguente eccezione nella routine di validazione max record visibili sulla griglia:" + ex.ToString(),
                    ClsStrutture.enumTipoErrore.errorCompleto);
                return false;
            }
        }
        /// <summary>
        /// Checks the compression threshold text with the same rules as ValidaTopGriglia: numeric,
        /// convertible to Int32, and zero or more.
        /// </summary>
        private bool ValidazioneSogliaCompressione(string numeroImmesso)
        {
            string metodo = "ValidazioneSogliaCompressione";
            string stringaMetodoPrivato = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                if (!Utility.ClsFunzioni.IsNumeric(numeroImmesso))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Immettere un valore numerico nel campo soglia compressione file",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    return false;
                }
                // Zero passes and -1 fails, the same lower bound as the grid rows.
                if (Convert.ToInt32(numeroImmesso) < 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Immettere un valore maggiore o uguale a zero nel campo soglia compressione file",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                    stringaMetodoPrivato,
                    "Si è verificata la seguente eccezione nella routine di validazione soglia compressione file:" + ex.ToString(),
                    ClsStrutture.enumTipoErrore.errorCompleto);

                return false;
            }
        }
        /// <summary>
        /// Checks the max-files text; unlike the other two numeric checks, zero is rejected here.
        /// </summary>
        private bool ValidaMaxFileIndicizzatiSuCartella(string numeroImmesso)
        {
            string metodo = "ValidaMaxFileIndicizzatiSuCartella";
            string stringaMetodoPrivato = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                if (!Utility.ClsFunzioni.IsNumeric(numeroImmesso))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Immettere un valore numerico nel campo massimo numero di file in cartelle",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    return false;
                }
                // The lower bound is strict: "0" fails and "1" passes.
                if (Convert.ToInt32(numeroImmesso) <= 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Immettere un valore maggiore di zero nel campo massimo numero di file in cartelle",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                    stringaMetodoPrivato,
                    "Si è verificata la seguente eccezione nella routine di validazione massimo numero di file in cartella:" + ex.ToString(),
                    ClsStrutture.enumTipoErrore.errorCompleto);
                return false;
            }
        }
        /// <summary>
        /// Stops the base folder for indexed files from being cleared once it had a value, by
        /// restoring the previous path and reporting a message.
        /// </summary>
        private bool ValidaCartellaBaseFileIndicizzati(string oldPathFileIndicizzati)
        {
            string metodo = "ValidaCartellaBaseFileIndicizzati";
            string stringaMetodoPrivato = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Acts only when the new path is empty and the old one was not; a null value in
                // either string makes Equals throw, and the catch returns false.
                if ((_PathBaseFileIndicizzati.Equals(string.Empty)) && (!oldPathFileIndicizzati.Equals(string.Empty)))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                        stringaMetodoPrivato,
                        "Non è possibile azzerare la cartella base dei file indicizzati",
                        ClsStrutture.enumTipoErrore.errorCompleto);
                    // The old path is written back into the field, so the later folder check in
                    // ValidaDati and a later save both use the old path.
                    _PathBaseFileIndicizzati = oldPathFileIndicizzati;
                }
                // Returns true after restoring the old path as well, so ValidaDati goes on with
                // the remaining checks.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore,
                    stringaMetodoPrivato,
                    "Si è verificata la seguente eccezione nel controllo valore della cartella base dei file indicizzati:" + ex.ToString(),
                    ClsStrutture.enumTipoErrore.errorCompleto);
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Returns the configured number of days as an int, or 0 for a missing row, a null value or
        /// any exception.
        /// </summary>
        public static int getNumeroGiorniRecuperoEmailFePassive()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return 0;
                }
                if (par.NumeroGiorniRecuperoEmailFePassive == null)
                {
                    return 0;
                }
                else
                {
                    return par.NumeroGiorniRecuperoEmailFePassive.Value;
                }
            }
            catch
            {
                return 0;
            }
        }
        /// <summary>
        /// Reloads the row and returns VersioneComp, with 0 for a missing row, a null value or any
        /// failure.
        /// </summary>
        public static int getVersioneComp()
        {
            try
            {
                ClsParametri par = GetRecordParametri();
                if (par == null)
                {
                    return 0;
                }
                if (par.VersioneComp == null)
                {
                    return 0;
                }
                else
                {
                    return par.VersioneComp.Value;
                }
            }
            catch
            {
                return 0;
            }
        }
        /// <summary>
        /// Writes the value through DB.Parametri.SetVersioneComp without loading or saving this
        /// object, and returns that call's result.
        /// </summary>
        public static bool SetVersioneComp(int versione, out string err)
        {
            err = string.Empty;
            try
            {
                // The data layer may fill err through the ref argument when it reports failure;
                // the method passes that text back unchanged.
                if (DB.Parametri.SetVersioneComp(versione, ref err))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                // An exception becomes false, with the full exception text in err.
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Returns the data layer's value as it is, or an empty string if the call throws.
        /// </summary>
        public static string GetCodiceControllo()
        {
            try
            {
                return DB.Parametri.GetCodiceControllo();
            }
            catch
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Stores the code through the data layer and returns its result, with any message it sets
        /// passed back in errore.
        /// </summary>
        public static bool SetCodiceControllo(string codice, out string errore)
        {
            errore = string.Empty;
            try
            {
                // A false result from the data layer is returned as false, keeping whatever errore
                // the data layer set; an exception instead puts the exception text in errore.
                if (DB.Parametri.SetCodiceControllo(codice, ref errore))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            return false;
        }
    }
}
