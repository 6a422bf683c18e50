/*
 * Keeps process-wide static state for a document-handling framework and a set of helper routines
 * that use it. The state covers connection parameters read through ClsSecurityDB, the login and
 * company codes, and values that are looked up lazily in the DB layer (Parametri, BUS_Ditte,
 * BUS_Utenti) and then cached. It also holds shared constants for versions, file names, extensions
 * and widths. The helpers compare the database version with the program version and detect pending
 * updates by comparing a local counter file with one in a distribution folder. Other helpers
 * validate field characters, read and write registry values, and open files. Most routines report
 * problems through ClsGestioneMessaggi.GeneraErrore and return false instead of throwing. The lazy
 * properties cache a value only once their key (gCodiceDitta or gLogin) is set, and the update
 * check depends on ScriviCartellaAggiornamenti having written the path file first.
 */
using DB;
using GestoreMessaggi;
using Microsoft.Office.Interop.Excel;
using Microsoft.Win32;
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// All members except LiberaDaInstid are static, so every caller in the process shares the same
    /// fields. Each routine builds its reported name with GetChiamante from NomeClasse and its own
    /// routine name before doing any work.
    /// </summary>
    public class ClsFramework : Cls_Base
    {
        /// <summary>
        /// Passed with each routine name to GetChiamante, so error messages raised here identify
        /// the class as their source.
        /// </summary>
        private const string NomeClasse = "ClsFramework";

        /// <summary>
        /// Passed as the sender argument to every GeneraErrore call in this class; it stays null
        /// unless other code assigns it.
        /// </summary>
        public static object senderFramework = null;
        /// <summary>
        /// These five connection fields are filled together by EseguiLetturaParametriConnessione
        /// through out parameters. When that read fails or a required value is missing, only
        /// gTipoDB is reset to empty; the other four keep whatever was read.
        /// </summary>
        public static string gNomeServer = "";
        public static string gNomeDb = "";
        public static string gUserid = "";
        public static string gPasswordDb = "";
        public static string gTipoDB = "";

        /// <summary>
        /// Key for the lazy AziendaBusiness and DittaBusiness lookups. While it is empty, those
        /// properties return their cached value without querying the database.
        /// </summary>
        public static string gCodiceDitta = "";

        /// <summary>
        /// These internal fields back the read-only public properties below and are assigned
        /// elsewhere in the assembly. Until then the strings are null and the flags are false.
        /// </summary>
        static internal string gtitoloProgramma;
        static internal string mSGBOXTITLE;
        static internal string pATH_APPLICAZIONE;
        static internal string pathLocalUser;
        static internal string pATH_THEME;
        static internal ClsStrutture.enumTipoProgramma gtipoProgramma;
        static internal bool gIsLanciatoDaSDK;
        static internal bool gBypassControlliDocFascicoli;
        static internal bool gIntegrazioneTramiteXml;
        static internal bool gIsLanciatoStandaloneDaEsterno;

        /// <summary>
        /// Versione_Double pads LIV2 and LIV3 to two digits and then concatenates the three parts.
        /// The result must equal the version stored in the database for IsVersionedatabaseCorretta
        /// to succeed.
        /// </summary>
        public const string BF_VERSIONE_LIV1 = "8";
        public const string BF_VERSIONE_LIV2 = "4"; //sempre 4
        public const string BF_VERSIONE_LIV3 = "0"; //PATCH (vecchio sistema di versioning)

        /// <summary>
        /// Setting this to true makes AggiornamentiDisponibili return false at once without
        /// checking anything. Setting it back to false allows a fresh check, because that method
        /// sets the flag itself on its first run.
        /// </summary>
        public static bool TestSwAggiornato
        {
            get
            {
                return bTestSwAggiornato;
            }

            set
            {
                bTestSwAggiornato = value;
            }
        }
        /// <summary>
        /// One-shot guard for the update check. AggiornamentiDisponibili sets it before any other
        /// step, so it is set even when the check stops early.
        /// </summary>
        static internal bool bTestSwAggiornato = false;

        //Personalizzato
        public const string ESTENSIONE_SCRIPT_DB = ".SQL";
        public const int LARGH_CHAR_PARO = 240;
        public const int LARGH_CHAR_DISPARO = 120;
        public const int LARGH_CHAR_NUMERI_E_DATE = 150;
        public const int LARGHEZZ_PRIMO_CARATTERE = 495; //rosso
        public const int MAX_LARGHEZZA_TEXT_E_COMBO = 2930;

        //Ita
        public const string STRINGA_DEFAULT_ANAGRAFE_DITTA_IMPRONTA = "(default)";

        //Business Service
        public const string CODICE_TUTTE_LE_ANAGRAFICHE_DITTE_IMPRONTE = "###";

        //Varie
        public const string STRINGA_REG_AGGNUMBER = "AggNumber";
        public const string STRINGA_REG_PATH_AGGIORNAMENTI = "PathAggiornamenti";
        /// <summary>
        /// Name of the update counter file. Its first line must hold an integer. The file is
        /// searched for both in PATH_APPLICAZIONE (local counter) and in the distribution folder
        /// (server counter).
        /// </summary>
        public const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";
        /// <summary>
        /// Written into PATH_APPLICAZIONE by ScriviCartellaAggiornamenti with the distribution
        /// folder taken from Parametri. AggiornamentiDisponibili reads its first line back as that
        /// folder.
        /// </summary>
        public const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";
        public const string NOME_FILE_ELENCOTAB_NO_BACKUP = "VELTADEX_ELENCOTAB_NO_BACKUP.txt";

        public const string SUBKEY_LOCAL_MACHINE = @"SOFTWARE\\LANVEREN";
        /// <summary>
        /// Fallback used by GetKeyPrincipale when the key in SUBKEY_LOCAL_MACHINE cannot be opened.
        /// It is the branch under Wow6432Node used for 32-bit entries on 64-bit Windows.
        /// </summary>
        public const string SUBKEY_LOCAL_MACHINE_64 = @"SOFTWARE\Wow6432Node\LANVEREN";

        public const string ChilkatDotNet64 = @"x64\ChilkatDotNet2.dll";
        public const string ChilkatDotNet32 = @"x32\ChilkatDotNet2.dll";

        /// <summary>
        /// Returned unchanged by ConnectionDbTimeout.
        /// </summary>
        public const int CONNECTION_TIMEOUT = 4;


        public const string NOME_FILE_CREA_DB = "Crea database BusinessFile";
        public const string NOME_THEME_BF = "ThemeBF.tssp";

        //XML
        public const string CARTELLA_XML = @"Agg\XML";
        public const string CARTELLA_XML_LOTTI = "XML";

        /// <summary>
        /// Every extension in these lists, including the last one, ends with a pipe. A lookup for
        /// ".tif|" therefore does not match inside ".tiff|", and a new entry must keep the trailing
        /// pipe.
        /// </summary>
        public const string FILE_SUPPORTATI = ".pdf|.bmp|.gif|.jpg|.jpeg|.png|.ico|.tif|.tiff|.tga|.pcx|" +
                              ".wbmp|.wmf|.emf|.jp2|.j2k|.jpc|.j2c|.pgx|.pnm|.pgm|.ppm|.ras|.mng|.jng|";

        public const string FILE_CHE_AMMETTONO_INSERIMENTO_PAGINE = ".pdf|";
        public const string FILE_CHE_POSSONO_ESSERE_AGGIUNTI_AD_ALTRI = ".pdf|.bmp|.jpg|.jpeg|.png|.ico|";
        public const string FILE_CHE_AMMETTONO_SPOSTAMENTO_PAGINE = ".pdf|.gif|";
        public const string FILE_CHE_AMMETTONO_CANCELLAZIONE_PAGINE = ".pdf|.gif|";
        public const string FILE_CHE_AMMETTONO_CAMBIAMENTO_ESTENSIONE = ".pdf|.bmp|.gif|.jpg|.jpeg|.png|.ico|.tif|.tiff|.tga|.pcx|";

        /// <summary>
        /// Formats that can hold several pages when saving. The list below is the wider set allowed
        /// for single-page output.
        /// </summary>
        public const string ESTENSIONI_SALVATAGGIO_POSSIBILI_FILE_MULTIPAGINA = ".pdf|.gif|.tif|.tiff|";
        public const string ESTENSIONI_SALVATAGGIO_POSSIBILI_FILE_MONOPAGINA =  ".pdf|.bmp|.gif|.jpg|.jpeg|.png|.ico|.tif|.tiff|.tga|.pcx|";

        /// <summary>
        /// Alias of PATH_APPLICAZIONE, so reading it triggers the same lazy load.
        /// </summary>
        public static string PathApplicazione
        {
            get
            {
                return PATH_APPLICAZIONE;
            }
        }


        public const string INTESTAZIONE_BARCODE_VELTADEX = "PRIRITOR"; //ATTENZIONE: DEVE ESSERE LA STESSA DELLA ApplicazioneIndicizzazione

        /// <summary>
        /// Gestionali: per dire testOK ai gestionali
        /// </summary>
        public static long instid = 0;

        /// <summary>
        /// Returns gLogin. UtenteBusiness and PATH_LOCAL_USER both build on this value.
        /// </summary>
        public static string Login
        {
            get
            {
                return gLogin;
            }
        }
        internal static string gLogin = "";

        public static string CodiceDitta
        {
            get
            {
                return gCodiceDitta;
            }
        }

        /// <summary>
        /// Lazy read: it queries BUS_Ditte only while the cache is empty and gCodiceDitta is set.
        /// If the lookup returns null or an empty value, the next read queries again. The cache is
        /// not cleared when gCodiceDitta changes, so assign an empty string through the setter to
        /// force a reload for a new company.
        /// </summary>
        public static string AziendaBusiness
        {
            get
            {
                // Both conditions are needed. Without the gCodiceDitta check, every read before
                // login would run a lookup with an empty code.
                if (gAziendaBusiness == string.Empty && gCodiceDitta != string.Empty)
                {
                    BUS_Ditte ditta = BUS_Ditte.GetByDittaBed(gCodiceDitta);
                    if (ditta != null)
                    {
                        gAziendaBusiness = ditta.AziendaBusiness;
                    }
                }
                return gAziendaBusiness;
            }
            set
            {
                gAziendaBusiness = value;
            }
        }
        internal static string gAziendaBusiness = string.Empty;

        /// <summary>
        /// Same lazy pattern as AziendaBusiness, but read-only and with its own cache. A first read
        /// of each property therefore issues its own GetByDittaBed call.
        /// </summary>
        public static string DittaBusiness
        {
            get
            {
                if (gDittaBusiness == string.Empty && gCodiceDitta != string.Empty)
                {
                    BUS_Ditte ditta = BUS_Ditte.GetByDittaBed(gCodiceDitta);
                    if (ditta != null)
                    {
                        gDittaBusiness = ditta.DittaBusiness;
                    }
                }
                return gDittaBusiness;
            }
        }
        internal static string gDittaBusiness = string.Empty;

        /// <summary>
        /// Looks up BUS_Utenti by Login while the cache is empty and a login is set. If no record
        /// is found, the empty cache causes a new query on every later read.
        /// </summary>
        public static string UtenteBusiness
        {
            get
            {
                if (gUtenteBusiness == string.Empty && Login != string.Empty)
                {
                    BUS_Utenti utente = BUS_Utenti.GetByUtenteBed(Login);
                    if (utente != null)
                    {
                        gUtenteBusiness = utente.UtenteBusiness;
                    }
                }
                return gUtenteBusiness;
            }
        }
        internal static string gUtenteBusiness = string.Empty;

        /// <summary>
        /// Indice array dei messaggi da restituire ai gestionali esterni
        /// </summary>
        public static int indiceArrayMessaggi = 0;
        /// <summary>
        /// Has a fixed size of ten slots. Any code that writes at indiceArrayMessaggi must keep
        /// that index between 0 and 9, or the write throws IndexOutOfRangeException.
        /// </summary>
        public static string[] arrayMessaggi = new string[10];
        public static long gIdeLogPerMessaggi = 0;
        public static string gIntestazioneRigheLogPerMessaggi = string.Empty;

        public static string ICONA_PRINCIPALE_BUSINESSFILE = "icona16.ico";
        public static string ICONA_PRINCIPALE_GISFILE = "iconagis16.ico";

        public static string TitoloProgramma
        {
            get
            {
                return gtitoloProgramma;
            }
        }

        /// <summary>
        /// Returns the same field as TitoloProgramma.
        /// </summary>
        public static string NomeDelModulo
        {
            get
            {
                return gtitoloProgramma;
            }
        }

        public static string MSGBOXTITLE
        {
            get
            {
                return mSGBOXTITLE;
            }
        }

        /// <summary>
        /// Returns only a folder name, not a full path; callers combine it with a base path
        /// themselves.
        /// </summary>
        public static string GetCartellaLog
        {
            get
            {
                return "Log";
            }
        }

        public static string GetCartellaExcel
        {
            get
            {
                return "Excel";
            }
        }


        /// <summary>
        /// Path di partenza per la ricerca di cartelle
        /// </summary>
        public static string pathPartenzaBrowseForFolder = "C:\\";

        /// <summary>
        /// Loaded from ClsSecurity.GetPathApplicazione on the first read where the field is null or
        /// empty, then cached. File names are appended to it by plain concatenation, as in
        /// PATH_APPLICAZIONE + NOME_FILE_AGGIORNAMENTI, so the value must already end with a path
        /// separator.
        /// </summary>
        public static string PATH_APPLICAZIONE
        {
            get
            {
                if (pATH_APPLICAZIONE == string.Empty || pATH_APPLICAZIONE == null)
                {
                    pATH_APPLICAZIONE = ClsSecurity.GetPathApplicazione();
                }

                return pATH_APPLICAZIONE;
            }
        }

        public static string PATH_LOCAL_USER
        {
            get
            {
                if (pathLocalUser == string.Empty || pathLocalUser == null)
                {
                    pathLocalUser = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
                    // The login goes into the path unchanged, so it must contain only characters
                    // that are valid in a folder name.
                    pathLocalUser += string.Format("\\BusinessFile\\{0}", gLogin);

                    // CreateDirectory also creates any missing parent folders, so the fixed
                    // subfolder does not need to exist beforehand.
                    if (!Directory.Exists(pathLocalUser))
                    {
                        Directory.CreateDirectory(pathLocalUser);
                    }
                }

                return pathLocalUser;
            }
        }

        public static string PATH_THEME
        {
            get
            {
                return pATH_THEME;
            }

            set
            {
                pATH_THEME = value;
            }
        }

        public static ClsStrutture.enumTipoProgramma TipoProgramma
        {
            get
            {
                return gtipoProgramma;
            }
        }

        public static bool IsActiveDirectoryUser
        {
            get
            {
                return gIsActiveDirectoryUser;
            }
            set
            {
                gIsActiveDirectoryUser = value;
            }
        }
        static internal bool gIsActiveDirectoryUser = false;

        public static bool IsAmministratore
        {
            get
            {
                return gIsAmministratore;
            }
        }
        static internal bool gIsAmministratore = false;



        public static bool IsLanciatoDaSDK
        {
            get
            {
                return gIsLanciatoDaSDK;
            }
        }

        public static bool IsBypassControlliDocFascicoli
        {
            get
            {
                return gBypassControlliDocFascicoli;
            }
        }

        public static bool IntegrazioneTramiteXml
        {
            get
            {
                return gIntegrazioneTramiteXml;
            }
        }

        public static bool IsLanciatoStandaloneDaEsterno
        {
            get
            {
                return gIsLanciatoStandaloneDaEsterno;
            }
        }

        private static int gMascheraDitta;
        public static int MascheraDitta
        {
            get
            {
                return gMascheraDitta;
            }
        }


        public static int ConnectionDbTimeout
        {
            get
            {
                return CONNECTION_TIMEOUT;
            }
        }



        /// <summary>
        /// Assigned elsewhere; the Pdf and Jpg properties below return them unchanged, so they
        /// return null until set.
        /// </summary>
        public static string NO_FILE;
        public static string FILE_RIMOSSO_DA_FILESYSTEM;
        static internal string NO_PERMESSO_VISUALIZZAZIONE;
        public static string JPG_FITTIZIO_PER_CREAZIONE_FILE;

        public static string PdfNoFile
        {
            get
            {
                return NO_FILE;
            }
        }
        public static string PdfFileRimosso
        {
            get
            {
                return FILE_RIMOSSO_DA_FILESYSTEM;
            }
        }
        public static string PdfNoPermessoVisualizzazione
        {
            get
            {
                return NO_PERMESSO_VISUALIZZAZIONE;
            }
        }
        public static string JpgFittizioPerCreazioneFile
        {
            get
            {
                return JPG_FITTIZIO_PER_CREAZIONE_FILE;
            }
        }
        public static string TitoloMsgBox
        {
            get
            {
                return MSGBOXTITLE;
            }
        }

        /// <summary>
        /// Plain auto-property with no lazy loading, unlike the security settings that follow.
        /// </summary>
        public static bool SicurezzaUtenteImpersonificato { get; set; }
        /// <summary>
        /// Uses a nullable cache, so a false value read from Parametri is remembered too. The
        /// database is queried only on the first read, and the setter replaces the value without
        /// touching the database.
        /// </summary>
        public static bool SicurezzaAbilitata
        {
            get
            {
                if (!gSicurezzaAbilitata.HasValue)
                {
                    gSicurezzaAbilitata = Parametri.GetSicurezzaAbilitata();
                }

                return gSicurezzaAbilitata.Value;
            }
            set
            {
                gSicurezzaAbilitata = value;
            }
        }
        static internal Nullable<bool> gSicurezzaAbilitata = null;

        /// <summary>
        /// An empty string means "not loaded", so an empty value in Parametri is fetched again on
        /// every read. If Parametri returns null, later reads no longer match string.Empty and keep
        /// returning null without a new query.
        /// </summary>
        public static string SicurezzaUtente
        {
            get
            {
                if (gSicurezzaUtente == string.Empty)
                {
                    gSicurezzaUtente = Parametri.GetSicurezzaUtente();
                }

                return gSicurezzaUtente;
            }
            set
            {
                gSicurezzaUtente = value;
            }
        }
        static internal string gSicurezzaUtente = "";

        public static string SicurezzaDominio
        {
            get
            {
                if (gSicurezzaDominio == string.Empty)
                {
                    gSicurezzaDominio = Parametri.GetSicurezzaDominio();
                }

                return gSicurezzaDominio;
            }
            set
            {
                gSicurezzaDominio = value;
            }
        }
        static internal string gSicurezzaDominio = "";

        /// <summary>
        /// Decrypts the value stored in Parametri with ClsEncryptionSecurity.DecryptData and caches
        /// only the plain-text output. The second output is discarded. The setter stores its
        /// argument as given, so it expects plain text, and an empty value leads to another
        /// decryption on the next read.
        /// </summary>
        public static string SicurezzaPassword
        {
            get
            {
                if (gSicurezzaPassword == string.Empty)
                {
                    string pwdPlain = "";
                    string fullEncryptedPwd = "";
                    ClsEncryptionSecurity.DecryptData(Parametri.GetSicurezzaPassword(), ref pwdPlain, ref fullEncryptedPwd);
                    gSicurezzaPassword = pwdPlain;
                }

                return gSicurezzaPassword;
            }
            set
            {
                gSicurezzaPassword = value;
            }
        }
        static internal string gSicurezzaPassword = "";

        //DigitalSign
        //Questa variabile qui serve per mantenere l'istanza della firma 
        public static Object ObjDigitalSignPersistente
        {
            get
            {
                return gObjDigitalSignPersistente;
            }
            set
            {
                gObjDigitalSignPersistente = value;
            }
        }
        static internal Object gObjDigitalSignPersistente = null;

        //Per streamare e cercare ocx chilkat
        public enum chkFileTmp
        {
            chkNonControllato = 0,
            chkControllatoAbilitato = 1,
            chkControllatoDisabilitato = 2
        }

        public enum enumMessaggeType
        {
            MESSAGGEBOX = 0,
            ARRAY_DI_MESSAGGI = 1,
            LOG_DI_MESSAGGI = 2
        }

        public static chkFileTmp gChkFileTmp
        {
            get
            {
                return gchkFileTmp;
            }
            set
            {
                gchkFileTmp = value;
            }
        }
        static internal chkFileTmp gchkFileTmp = chkFileTmp.chkNonControllato;

        /// <summary>
        /// File name constant exposed for other code; nothing in this class reads or writes it.
        /// </summary>
        public const string NomeFileTmp = "bfckIni.ini";

        public static bool ValorePerDbDaTipiDatabaseSql(string tipoADODBDataTypeEnum, string valoreDaConvertire, out string valoreRestituito, bool bCostruisciValorePerStringaSql)
        {
            string NomeRoutine = "ValorePerDbDaTipiDatabaseSql";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {

                valoreRestituito = string.Empty;
                return true;
            }
            catch (Exception Errore)
            {
                valoreRestituito = string.Empty;

                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di ottenimento valore per database da tipi di database:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        /// <summary>
        /// Opens the key read-only under HKEY_LOCAL_MACHINE, first at SUBKEY_LOCAL_MACHINE and then
        /// at SUBKEY_LOCAL_MACHINE_64. If neither exists it returns null, and NomeKey then holds
        /// the 64-bit path. The returned key is not closed here.
        /// </summary>
        public static RegistryKey GetKeyPrincipale(out string NomeKey)
        {
            //Deve sapere anche la Key così si va a leggere SOFTWARE\LANVEREN oppure SOFTWARE\Wow6432Node\LANVEREN
            NomeKey = SUBKEY_LOCAL_MACHINE;
            RegistryKey AllFwNtsInstalled = Registry.LocalMachine.OpenSubKey(SUBKEY_LOCAL_MACHINE);
            if (AllFwNtsInstalled == null)
            {
                AllFwNtsInstalled = Registry.LocalMachine.OpenSubKey(SUBKEY_LOCAL_MACHINE_64);
                NomeKey = SUBKEY_LOCAL_MACHINE_64;
            }
            return AllFwNtsInstalled;
        }

        /// <summary>
        /// Uses string.Contains, an ordinal and case-sensitive substring test, so carattere may be
        /// longer than one character. testo must not be null because the test runs outside any try
        /// block. On a match it raises an ATTENZIONE message naming the field and returns false.
        /// </summary>
        public static bool ValiditaCaratteriCampo(string testo, string nomeCampo, string carattere)
        {
            string NomeRoutine = "ValiditaCaratteriCampo";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            if (testo.Contains(carattere))
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Il " + nomeCampo + "  non può contenere il carattere " + carattere, ClsStrutture.enumTipoErrore.ATTENZIONE);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Checks the forbidden characters in a fixed order and stops at the first one found, so
        /// only one message appears. For "a/b:c" the user is told about "/" and not about ":". The
        /// set is , [ ] ' ! \ / : * ? &lt; &gt; | and the double quote.
        /// </summary>
        public static bool ValiditaCaratteriCampoAmmessiPerNomeFile(string testo, string nomeCampo)
        {
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, ","))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "["))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "]"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "'"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "!"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, @"\"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "/"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, ":"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "*"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, "?"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, @"<"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, @">"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, @"|"))
            {
                return false;
            }
            if (!ClsFramework.ValiditaCaratteriCampo(testo, nomeCampo, @""""))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Pads the second and third parts to two digits before concatenating. With LIV1 "8", LIV2
        /// "4" and LIV3 "0" the text is "8" + "04" + "00" = "80400", which becomes 80400. A part
        /// longer than two digits is not truncated.
        /// </summary>
        public static double Versione_Double()
        {
            string mV = BF_VERSIONE_LIV2;
            string pV = BF_VERSIONE_LIV3;
            double versione = 0;
            if (mV.Length < 2)
            {
                mV = "0" + mV;
            }
            if (pV.Length < 2)
            {
                pV = "0" + pV;
            }
            versione = Convert.ToDouble(BF_VERSIONE_LIV1 + mV + pV);
            return versione;
        }

        /// <summary>
        /// With the current constants this gives "8.4.0", without the zero padding used by
        /// Versione_Double.
        /// </summary>
        public static string Versione_StringConPunto()
        {
            return (BF_VERSIONE_LIV1 + "." + BF_VERSIONE_LIV2 + "." + BF_VERSIONE_LIV3);
        }

        public static string VersioneConFix_StringConPunto()
        {
            int versione_componenti;
            ClsFramework.TrovaVersioneComponenti(out versione_componenti);
            return (BF_VERSIONE_LIV1 + "." + BF_VERSIONE_LIV2 + "." + BF_VERSIONE_LIV3 + "." + versione_componenti.ToString());
        }

        public static string Versione_StringConVirgola()
        {
            return (BF_VERSIONE_LIV1 + "," + BF_VERSIONE_LIV2 + "," + BF_VERSIONE_LIV3);
        }

        /// <summary>
        /// The out value is 0 unless Parametri.GetVersioneComp succeeds. Any exception is reported
        /// as INTERNAL_FW and turned into a false return.
        /// </summary>
        public static bool TrovaVersioneComponenti(out int versione_componenti)
        {
            versione_componenti = 0;
            string NomeRoutine = "Versione_Componenti";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {
                versione_componenti = Parametri.GetVersioneComp();
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        public static bool TrovaVersioneDatabase(out double versione)
        {
            versione = 0;
            string NomeRoutine = "TrovaVersioneDatabase";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {
                Parametri parametri = Parametri.GetParametriAggiornamento();

                if (parametri == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Non è stato possibile determinare la versione del database scelto per la conversione." + Environment.NewLine + "Conversione non possibile su tale database!" + Environment.NewLine + "Contattare l'amministratore!", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                    return false;
                }

                versione = Convert.ToDouble(parametri.Versione);


                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        /// <summary>
        /// Controlla che la versione del database corrisponda alla versione del programma.
        /// </summary>
        /// <returns></returns>
        public static bool IsVersionedatabaseCorretta()
        {
            string NomeRoutine = "IsVersionedatabaseCorretta";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            bool isVersionCorretta = true;
            double versione;

            if (!TrovaVersioneDatabase(out versione))
            {
                return false;
            }
            if (versione != ClsFramework.Versione_Double())
            {

                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, clsErrori.enumTipoErrore.AGGIORNARE_DB_VERSIONE, ClsStrutture.enumTipoErrore.ERRORE, ClsFramework.Versione_StringConPunto());

                return false;
            }

            return isVersionCorretta;
        }

        /// <summary>
        /// Returns true meaning "up to date". It first refreshes the path file through
        /// ScriviCartellaAggiornamenti. If that write fails, it still returns true. Because
        /// AggiornamentiDisponibili runs only once per process, a second call returns true even
        /// when an update was found the first time.
        /// </summary>
        public static bool IsProgrammaAggiornato()
        {
            string NomeRoutine = "IsProgrammaAggiornato";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            try
            {
                // Se Non ho scritto il percorso nei parametri di installazione non devo verificare la presenza di aggiornamenti.
                if (ScriviCartellaAggiornamenti())
                {
                    if (AggiornamentiDisponibili())
                    {
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
                else
                {
                    return true;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella procedura di controllo aggiornamenti:" + Errore.Message.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        /// <summary>
        /// Opens the path with its default associated program through Process.Start, but only when
        /// it exists as a file. For a folder or a missing file it starts nothing and still returns
        /// true. False is returned only when an exception occurs, and the message is shown only if
        /// bVisMsg is set.
        /// </summary>
        public static bool ApriFileCartellaConProgrammaPredefinito(string pathFile, bool bVisMsg)
        {
            string NomeRoutine = "ApriFileCartellaConProgrammaPredefinito";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            bool bRoutineOk = false;
            try
            {
                if (new FileInfo(pathFile).Exists)
                {
                    Process.Start(pathFile);
                }
                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                if (bVisMsg)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di apertura file\\cartella con programma predefinito: " + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                }
                else
                {
                    //Niente
                }
            }
            return bRoutineOk;
        }

        /// <summary>
        /// Instance method that removes, through EntityDinamica.DeleteTabDinamica, the
        /// dynamic-table data for the given instance id and table. Errors are reported and not
        /// rethrown, and the caller gets no result.
        /// </summary>
        public void LiberaDaInstid(string nomeTabella, long inst)
        {
            string NomeRoutine = "CreaCartellaSeInesistente";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            try
            {
                EntityDinamica.DeleteTabDinamica(inst, nomeTabella);
            }

            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
            }
        }

        /// <summary>
        /// Adds exception reporting around EseguiLetturaParametriConnessione. strConnessione is
        /// passed by value, so any connection string built further down does not reach the caller's
        /// variable.
        /// </summary>
        public static bool LeggiParametriConnessione(string strConnessione, bool bVisualizzaMsgFileInesistente, bool bCreaFileConnessioneSeNonEsistente)
        {
            string NomeRoutine = "LeggiParametriConnessione";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {
                return EseguiLetturaParametriConnessione(strConnessione, bVisualizzaMsgFileInesistente, bCreaFileConnessioneSeNonEsistente);
            }

            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;

            }
        }

        public static bool SetParametriConnectionString(string tipoDB, string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb)
        {
            return ClsSecurityDB.SetParametriConnectionString(tipoDB, NomeServer, NomeDb, UtenteDb, passwordDb, tipoDB);
        }

        /// <summary>
        /// Forwards directly to ClsSecurityDB and returns its result and outputs unchanged.
        /// </summary>
        public static bool GetParametriConnectionString(out string tipoDB, out string NomeServer, out string NomeDb, out string UtenteDb, out string passwordDb)
        {
            return ClsSecurityDB.GetParametriConnectionString(out tipoDB, out NomeServer, out NomeDb, out UtenteDb, out passwordDb);
        }

        /// <summary>
        /// Fills the five static connection fields from ClsSecurityDB and then checks the required
        /// values. The integrated-security type needs a server and a database; every other type
        /// also needs a user id. On any failure, including an exception, it returns false and
        /// clears gTipoDB without raising a message. b starts true and is only ever set to false,
        /// so later steps run only while every earlier step has passed.
        /// </summary>
        public static bool EseguiLetturaParametriConnessione(string strConnessione, bool bVisualizzaMsgFileInesistente, bool bCreaFileConnessioneSeNonEsistente)
        {
            string NomeRoutine = "EseguiLetturaParametriConnessione";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            string encryptedCfgFile = string.Empty;
            string binPath = string.Empty;
            bool b = true; //Altrimenti li legge tutti e 3!!
            try
            {
                //Se restituisce false vuol dire che è stata scelta la connessione locale a sql express
                if (!ClsSecurityDB.EseguiLetturaParametriConnessione(out gTipoDB, out gNomeServer, out gNomeDb, out gUserid, out gPasswordDb))
                {
                    b = false;
                }

                if (b)
                {
                    //si usa anche per le funzioni nel file assemblyISQL
                    strConnessione = "Driver={SQL Server};Server=" + gNomeServer + ";Database=" + gNomeDb + ";UID=" + gUserid + ";PWD=" + gPasswordDb + ";APP=BusinessFile;";

                    //Se è selezionata integradted sec cambia la stringa e gli obbligatori
                    if (gTipoDB == ClsSecurityDB.TIPO_DB_SQL_SERVER_INTSEC)
                    {                      //provider ad harccoded      
                        // For the integrated-security type the connection string is replaced
                        // entirely, and the user id is no longer required.
                        strConnessione = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" + gNomeDb + ";Data Source=" + gPasswordDb + ";APP=BusinessFile;";
                        if (string.IsNullOrEmpty(gNomeServer) || string.IsNullOrEmpty(gNomeDb))
                        {
                            b = false;
                        }
                    }
                    else
                    {
                        if (string.IsNullOrEmpty(gNomeServer) || string.IsNullOrEmpty(gNomeDb) || (string.IsNullOrEmpty(gUserid)))
                        {
                            b = false;
                        }
                    }
                }

                //Ciapa qua se il parametro b è false che sia LETTURA FALLITA || ORACLE RICHIEDE LE TRE GESTIONE
                if (!b)
                {

                    gTipoDB = "";
                }
                return b;
            }
            catch (Exception Errore)
            {
                b = false;
                return b;
            }
        }

        public static bool TestConnessione()
        {
            return TnetSql.TestStringaConnessione(TnetSql.ConnectionString);
        }

        /// <summary>
        /// Opens no connection itself. It reads the parameters into the static fields, asking for
        /// messages, and reports LETTURA_FALLITA if the read returns false.
        /// </summary>
        public static bool CreaConnessioneAlDb(bool bCreaFileConnessioneSeNonEsistente)
        {
            string NomeRoutine = "CreaConnessioneAlDb";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            string strConnessione = string.Empty;
            try
            {
                if (!ClsFramework.LeggiParametriConnessione(strConnessione, true, bCreaFileConnessioneSeNonEsistente))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, clsErrori.enumTipoErrore.LETTURA_FALLITA, ClsStrutture.enumTipoErrore.INTERNAL_FW);
                    return false;
                }



                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di creazione connessione al database: " + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;

            }
        }


        /// <summary>
        /// Restituisce la concatenazione dei tipi di file amessi
        /// dati in input gli appartenenti ad un gruppo
        /// </summary>
        /// <param name="estensioniGestite"></param>
        /// <returns></returns>
        public static bool TipiFileGestiti(out string estensioniGestite)
        {
            string NomeRoutine = "TipiFileGestiti";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            string gruppi;
            bool bRoutineOk = false;
            try
            {
                bRoutineOk = false;

                estensioniGestite = string.Empty;
                GetGruppiAppartenenzaUtente(ClsFramework.Login, out gruppi, true, false);

                TipiFileGestiti_Collection collezioneEstensioni = new TipiFileGestiti_Collection();
                foreach (TipiFileGestiti currentEstensione in DB.TipiFileGestiti.GetEstensioneByGruppi(gruppi))
                {
                    // The first extension is written without a separator; each later one is
                    // preceded by a comma, so the list never starts or ends with a comma.
                    if (estensioniGestite.Equals(string.Empty))
                    {
                        estensioniGestite = currentEstensione.Estensione;
                    }
                    else
                    {
                        estensioniGestite = estensioniGestite + "," + currentEstensione.Estensione;
                    }

                }

                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                estensioniGestite = string.Empty;

                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di ottenimento tipi di file gestiti:", ClsStrutture.enumTipoErrore.INTERNAL_FW);
            }

            return bRoutineOk;
        }

        /// <summary>
        /// Restituisce la descrizione della ditta con il codice passato come parametro
        /// </summary>
        /// <param name="codiceDitta"></param>
        /// <returns></returns>
        public static bool TrovaDescrizioneDitta(string codiceDitta, out string descrReturned)
        {
            string NomeRoutine = "TrovaDescrizioneDitta";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            bool bRoutineOk = false;
            try
            {
                descrReturned = string.Empty;

                Ditte ditta = Ditte.GetByPk(codiceDitta);
                if (ditta != null)
                {
                    descrReturned = ditta.Descrizione;
                }

                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                descrReturned = string.Empty;

                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di ricerca descrizione ditta:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
            }

            return bRoutineOk;
        }

        /// <summary>
        /// legge una stringa da una chiave del registro di windows
        /// </summary>
        /// <param name="rootKey"></param>   
        /// <param name="keyPath"></param>
        /// <param name="valueName"></param>
        /// <returns></returns>
        /// ALLA FINE QUESTA ROUTINE NON VIENE PIU' CHIAMATA PER MOTIVI INTERNI A BUSINESSFILE
        private static string ReadRegKey(IntPtr rootKey, string keyPath, string valueName)
        {
            string NomeRoutine = "ReadRegKey";
            string nomeFunzione = GetChiamante(NomeClasse, "ReadRegKey");

            return null;
        }



        /// <summary>
        /// Controlla se il gruppo passato in input è un gruppo amministratore
        /// </summary>
        /// <param name="codGruppo"></param>
        /// <returns></returns>
        public static bool IsGruppoAmministratore(string codGruppo)
        {
            string NomeRoutine = "IsGruppoAmministratore";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            bool bRoutineOk = false;
            try
            {
                if (Gruppi_Anagrafe.IsGruppoAmministratore(codGruppo) < 1)
                {
                    bRoutineOk = false;
                }
                else
                {
                    bRoutineOk = true;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di verifica gruppo amministratore: " + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
            }

            return bRoutineOk;
        }

        public static bool Log_ChiudiFileDiLog(long ideFile, bool bVisMsg)
        {
            string NomeRoutine = "Log_ChiudiFileDiLog";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            bool bRoutineOk = false;
            try
            {

                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                if (bVisMsg)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di chiusura file di log:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                }
                else
                {
                    //Niente
                }
            }
            return bRoutineOk;
        }

        /// <summary>
        /// Permette di scrivere una riga nel file di log
        /// </summary>
        /// <param name="ideFile"></param>
        /// <param name="rigaDaScrivere"></param>
        /// <param name="bVisMsg"></param>
        /// <returns></returns>
        public static bool Log_ScriviFileDiLog(long ideFile, string rigaDaScrivere, bool bVisMsg)
        {
            string NomeRoutine = "Log_ScriviFileDiLog";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            bool bRoutineOk = false;
            try
            {
                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                if (bVisMsg)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di scrittura su file di log:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                }
                else
                {
                    //Niente
                }
            }
            return bRoutineOk;
        }

        /// <summary>
        /// Builds a comma-separated list of the user's group codes from Gruppi_AssociazioneUtenti.
        /// With bCreaStringaPerSQL set, each code is wrapped in single quotes, so groups A and B
        /// give 'A','B'; without it they give A,B. The method returns true even when the user has
        /// no groups. It raises a message for that case only when the last flag is set.
        /// </summary>
        public static bool GetGruppiAppartenenzaUtente(string utente, out string strGruppiSepDaVirgola, bool bCreaStringaPerSQL, bool bVisMsgUtenteAssociatoANessunGruppo)
        {
            string NomeRoutine = "GetGruppiAppartenenzaUtente";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            bool bRoutineOk = false;
            strGruppiSepDaVirgola = string.Empty;
            try
            {
                foreach (Gruppi_AssociazioneUtenti currentItem in Gruppi_AssociazioneUtenti.GetBy_Utente(utente))
                {
                    // An empty accumulator marks the first item, which is written without a
                    // leading comma.
                    if (strGruppiSepDaVirgola.Equals(string.Empty))
                    {
                        if (bCreaStringaPerSQL)
                        {
                            strGruppiSepDaVirgola = "'" + currentItem.CodGruppo + "'";
                        }
                        else
                        {
                            strGruppiSepDaVirgola = currentItem.CodGruppo;
                        }
                    }
                    else
                    {
                        if (bCreaStringaPerSQL)
                        {
                            strGruppiSepDaVirgola = strGruppiSepDaVirgola + ",'" + currentItem.CodGruppo + "'";
                        }
                        else
                        {
                            strGruppiSepDaVirgola = strGruppiSepDaVirgola + "," + currentItem.CodGruppo;
                        }
                    }
                }

                if (strGruppiSepDaVirgola.Equals(string.Empty))
                {
                    if (bVisMsgUtenteAssociatoANessunGruppo)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "L'utente " + utente + " non risulta essere associato a nessun gruppo di utenti", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                    }
                }

                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di ricerca gruppi di appartenenza dell'utente:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
            }

            return bRoutineOk;
        }

        /// <summary>
        /// Apre il file o la cartella passata in input, normalmente Excel
        /// </summary>
        /// <param name="pathFile"></param>
        /// <returns></returns>
        public static bool ApriCartellaConProgrammaPredefinito(string pathFile, bool bVisMsg)
        {
            string NomeRoutine = "ApriCartellaConProgrammaPredefinito";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            bool bRoutineOk = false;
            try
            {
                //Application
                Microsoft.Office.Interop.Excel.ApplicationClass ex_App = new Microsoft.Office.Interop.Excel.ApplicationClass();

                //Workbook
                ex_App.Workbooks.Open(pathFile, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                                          Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                                          Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing);

                //Mostro Excel
                ex_App.Visible = true;

                bRoutineOk = true;
            }
            catch (Exception Errore)
            {
                if (bVisMsg)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di apertura file-cartella con programma predefinito:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                }
                else
                {
                    //Niente
                }
            }
            return bRoutineOk;
        }

        /// <summary>
        /// Copies CartellaAggiornamenti from the first Parametri row into the path file in
        /// PATH_APPLICAZIONE, overwriting any earlier content. With no rows nothing is written and
        /// it still returns true. A null folder value throws on Trim and is reported, returning
        /// false.
        /// </summary>
        public static bool ScriviCartellaAggiornamenti()
        {
            string NomeRoutine = "ScriviCartellaAggiornamenti";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {
                string CartellaAggiornamenti;

                Parametri_Collection listaParametri = Parametri.GetAllCollection();

                if (listaParametri.Count > 0)
                {
                    CartellaAggiornamenti = listaParametri[0].CartellaAggiornamenti;

                    // An empty or blank folder is stored as a single space.
                    // AggiornamentiDisponibili trims this back to empty and reports that the path
                    // is missing.
                    if (CartellaAggiornamenti.Trim().Equals(string.Empty)) CartellaAggiornamenti = " ";

                    File.WriteAllText(PATH_APPLICAZIONE + NOME_FILE_PATHAGGIORNAMENTI, CartellaAggiornamenti);
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella procedura di controllo aggiornamenti: '" + Errore.Message.ToString() + "'. Verificare Aggiornamento db alla versione corrente. ", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        /// <summary>
        /// Seeds the distribution folder with a counter of "0" when the folder exists and has no
        /// counter file. An existing file is never overwritten. A null or missing folder returns
        /// true without writing anything.
        /// </summary>
        public static bool ScriviNuovoFileAggNumber(string percorsoAggiornamenti)
        {
            string NomeRoutine = "ScriviNuovoFileAggNumber";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {
                //Se il percorso non è stato ancora impostato nel file clone, non tento
                if (percorsoAggiornamenti != null && Directory.Exists(percorsoAggiornamenti))
                {
                    string pathFileAggNumber = Path.Combine(percorsoAggiornamenti, NOME_FILE_AGGIORNAMENTI);

                    if (!File.Exists(pathFileAggNumber))
                    {
                        File.WriteAllText(pathFileAggNumber, "0");
                    }
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella procedura di controllo aggiornamenti: '" + Errore.Message.ToString() + "'. Verificare Aggiornamento db alla versione corrente. ", ClsStrutture.enumTipoErrore.INTERNAL_FW);
            }

            return false;
        }

        /// <summary>
        /// The return value tells whether the read succeeded; the permission itself is returned in
        /// bPermessi. It reads AggiornamentiAutomatici from the first Parametri row through
        /// ClsBoolean.GetBool. With no rows the permission is false and the method still returns
        /// true.
        /// </summary>
        public static bool AggiornamentiAutomaticiPermessi(out bool bPermessi)
        {
            string NomeRoutine = "AggiornamentiAutomaticiPermessi";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            try
            {
                bPermessi = false;

                Parametri_Collection listaParametri = Parametri.GetAllCollection();

                if (listaParametri.Count > 0)
                {
                    bPermessi = ClsBoolean.GetBool(listaParametri[0].AggiornamentiAutomatici);
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di verifica aggiornamenti automatici permessi:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                bPermessi = false;
                return false;
            }
        }

        /// <summary>
        /// Joins the date and time parts with underscores and no zero padding. Day 5, month 3, hour
        /// 9, minute 7, second 3 and millisecond 45 give 5_3_&lt;year&gt;_9_7_3_45. Because of the
        /// missing padding, sorting these strings as text does not follow time order. Two calls
        /// within the same millisecond return the same string.
        /// </summary>
        public static string GetDataSistemaFormattata()
        {
            DateTime dt = DateTime.Now;
            return dt.Day.ToString() + "_" + dt.Month.ToString() + "_" + dt.Year.ToString() + "_" + dt.Hour.ToString() + "_" + dt.Minute.ToString() + "_" + dt.Second.ToString() + "_" + dt.Millisecond.ToString();
        }

        /// <summary>
        /// Legge il valore numerico dalla prima riga del file degli aggiornamenti
        /// </summary>
        /// <param name="bInviaMessaggio"></param>
        /// <param name="pathAggNumber"></param>
        /// <param name="valoreAggNumber"></param>
        /// <returns></returns>
        private static bool GetValoreFileDegliAggiornamenti(bool bInviaMessaggio, string pathAggNumber, ref int valoreAggNumber)
        {
            string[] lines = File.ReadAllLines(pathAggNumber);
            if (lines.Length == 0)
            {
                if (bInviaMessaggio)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, "", "Nel file VELTADEXAggNumber.txt  non risulta che ci siano righe", ClsStrutture.enumTipoErrore.ATTENZIONE);
                }
                return false;
            }

            if (!int.TryParse(lines[0], out valoreAggNumber))
            {
                if (bInviaMessaggio)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, "", "Nel file VELTADEXAggNumber.txt la prima riga non ha un valore numerico valido", ClsStrutture.enumTipoErrore.ATTENZIONE);
                }
                return false;
            }

            return true;
        }

        /// <summary>
        /// Confronta il numero di aggiornamento locale con quello della cartella
        /// che distribuisce gli aggiornamenti.
        /// Se è disponibile un aggiornamento restituisce true
        /// </summary>
        /// <returns></returns>
        public static bool AggiornamentiDisponibili()
        {
            string NomeRoutine = "AggiornamentiDisponibili";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            try
            {
                if (bTestSwAggiornato)
                {
                    return false;
                }
                bTestSwAggiornato = true;


                bool AggiornamentiAutomaticiPermessi;
                ClsFramework.AggiornamentiAutomaticiPermessi(out AggiornamentiAutomaticiPermessi);

                if (!AggiornamentiAutomaticiPermessi)
                {
                    return false;
                }

                // The search pattern is the exact file name, so a normal folder yields zero or one
                // match. The branch for more than one match stops the check rather than guessing
                // which file to use.
                string[] fileAggNumber = Directory.GetFiles(PATH_APPLICAZIONE, NOME_FILE_AGGIORNAMENTI);

                if (fileAggNumber.Length == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nella cartella " + PATH_APPLICAZIONE + " non è stato trovato il file VELTADEXAggNumber.txt", ClsStrutture.enumTipoErrore.ATTENZIONE);
                    // A missing local counter is created with "1" and the check continues with it.
                    // A distribution folder seeded with "0" by ScriviNuovoFileAggNumber therefore
                    // reports no update until its counter exceeds 1.
                    File.WriteAllText(PATH_APPLICAZIONE + NOME_FILE_AGGIORNAMENTI, "1");
                    fileAggNumber = new string[] { PATH_APPLICAZIONE + NOME_FILE_AGGIORNAMENTI };
                }
                else if (fileAggNumber.Length > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nella cartella " + PATH_APPLICAZIONE + " è stato trovato più di un file che corrisponde al pattern VELTADEXAggNumber.txt", ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return false;
                }

                int valoreFileAggNumberLocale = 0;
                if (!GetValoreFileDegliAggiornamenti(true, fileAggNumber[0], ref valoreFileAggNumberLocale))
                {
                    return false;
                }

                // The array is reused for the path file lookup. From here on it holds the path
                // file, not the counter file.
                fileAggNumber = Directory.GetFiles(PATH_APPLICAZIONE, NOME_FILE_PATHAGGIORNAMENTI);

                if (fileAggNumber.Length == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nella cartella " + PATH_APPLICAZIONE + " non è stato trovato il file VELTADEXPathAggiornamenti.txt", ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return false;
                }
                else if (fileAggNumber.Length > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nella cartella " + PATH_APPLICAZIONE + " è stato trovato più di un file che corrisponde al pattern VELTADEXPathAggiornamenti.txt", ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return false;
                }

                string[] lines = File.ReadAllLines(fileAggNumber[0]);
                if (lines.Length == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, "", "Nel file VELTADEXPathAggiornamenti.txt  non risulta che ci siano righe", ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return false;
                }

                // Only the first line is used, trimmed. The single space written by
                // ScriviCartellaAggiornamenti for an empty setting becomes empty here and is
                // reported.
                string PathAggiornamenti = lines[0].Trim();
                if (PathAggiornamenti.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, "", "Nel file VELTADEXPathAggiornamenti.txt  non risulta che ci siano righe", ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return false;
                }

                // A missing or unreachable network folder ends the check with false, so the
                // program is treated as up to date.
                if (!Directory.Exists(PathAggiornamenti))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "La cartella che distribuisce gli aggiornamenti (" + PathAggiornamenti + ") non esiste o non è raggiungibile.", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                    return false;
                }

                fileAggNumber = Directory.GetFiles(PathAggiornamenti, NOME_FILE_AGGIORNAMENTI);

                if (fileAggNumber.Length == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nella cartella " + PathAggiornamenti + " non è stato trovato il file VELTADEXAggNumber.txt", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                    return false;
                }
                else if (fileAggNumber.Length > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nella cartella " + PathAggiornamenti + " è stato trovato più di un file che corrisponde al pattern VELTADEXAggNumber.txt", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                    return false;
                }

                int valoreFileAggNumberServer = 0;
                // Uses the two-argument overload, which always reports problems with the server
                // counter as INTERNAL_FW.
                if (!GetValoreFileDegliAggiornamenti(fileAggNumber[0], ref valoreFileAggNumberServer))
                {
                    return false;
                }

                if (valoreFileAggNumberLocale < valoreFileAggNumberServer)
                {
                    // The module check only decides whether to add the extra instruction about
                    // closing local sessions of the BUSINESS module.
                    ClsSecurity cs = new ClsSecurity(null);
                    bool attivoBUSINESS = cs.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.BUSINESS);

                    string msg = "Attenzione! Sono stati rilevati degli aggiornamenti di Business File che devono essere obbligatoriamente installati." + Environment.NewLine +
                        Environment.NewLine +
                        "Prerequisiti per eseguire l’aggiornamento: " + Environment.NewLine +
                        Environment.NewLine +
                        "- Prima di confermare il messaggio, accertarsi di chiudere eventuali procedure che utilizzano Business File" + Environment.NewLine +
                        Environment.NewLine;

                    if (attivoBUSINESS)
                    {
                        msg += "- Chiudere tutte le sessioni locali del programma Business" + Environment.NewLine +
                               Environment.NewLine;
                    }

                    msg += "SE SI PROSEGUE SENZA ESEGUIRE L’AGGIORNAMENTO, NON VERRÀ GARANTITO IL CORRETTO FUNZIONAMENTO DEL PROGRAMMA" + Environment.NewLine +
                     Environment.NewLine;

                    // The warning is raised as ERRORE, and true is returned to
                    // IsProgrammaAggiornato, which then reports the program as not up to date.
                    ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, msg, ClsStrutture.enumTipoErrore.ERRORE);

                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di verifica aggiornamenti disponibili:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        /// <summary>
        /// Same parsing as the overload above, but it always reports problems as INTERNAL_FW and
        /// includes the routine name. File read exceptions still propagate to the caller.
        /// </summary>
        private static bool GetValoreFileDegliAggiornamenti(string pathAggNumber, ref int valoreAggNumber)
        {
            string NomeRoutine = "GetValoreFileDegliAggiornamenti";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            string[] lines = File.ReadAllLines(pathAggNumber);
            if (lines.Length == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nel file VELTADEXAggNumber.txt non risulta che ci siano righe", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }

            if (!int.TryParse(lines[0], out valoreAggNumber))
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Nel file VELTADEXAggNumber.txt la prima riga non ha un valore numerico valido", ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }

            return true;
        }


        /// <summary>
        /// Creates the subkey with write access when RegWinEsistenzaChiave says it is missing;
        /// otherwise it opens it writable. It then stores the value as a string. The opened keys
        /// are not closed here. Writing under HKEY_LOCAL_MACHINE usually needs administrator
        /// rights, and a refusal is reported through the catch.
        /// </summary>
        public static bool RegWinSettaValoreStringa(RegistryKey hKey, string subKey, string nomeStringa, string valore)
        {
            string NomeRoutine = "RegWinSettaValoreStringa";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {
                if (!ClsFramework.RegWinEsistenzaChiave(hKey, subKey))
                {
                    // CreateSubKey also opens a key that already exists, so this branch still
                    // works if the key appeared after the existence check.
                    var chiave = hKey.CreateSubKey(subKey, RegistryKeyPermissionCheck.ReadWriteSubTree);
                    chiave.SetValue(nomeStringa, valore);
                }
                else
                {
                    var chiave = hKey.OpenSubKey(subKey, RegistryKeyPermissionCheck.ReadWriteSubTree);
                    chiave.SetValue(nomeStringa, valore);
                }
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di settaggio valore stringa del registro di windows:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }

        }

        /// <summary>
        /// Opens the subkey read-only only to test that it exists. The opened key is not closed. An
        /// exception such as missing access is reported and also returns false.
        /// </summary>
        public static bool RegWinEsistenzaChiave(RegistryKey hKey, string subKey)
        {
            string NomeRoutine = "RegWinEsistenzaChiave";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            try
            {

                if (hKey.OpenSubKey(subKey) == null)
                {
                    return false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di verifica esistenza chiave nel registro di windows:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }

        /// <summary>
        /// Returns true whenever no exception escapes, and signals a missing result through
        /// bChiaveInesistente. That flag is true both when the key is missing and when the value is
        /// missing. In those cases valoreRet is null, not empty, because RegWinApriChiave sets it
        /// to null first.
        /// </summary>
        public static bool RegWinTrovaValoreStringa(RegistryKey hKey, string subKey, string stringa, out string valoreRet, out bool bChiaveInesistente)
        {
            string NomeRoutine = "RegWinTrovaValoreStringa";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);
            bChiaveInesistente = true;
            valoreRet = string.Empty;
            try
            {
                if (!RegWinApriChiave(hKey, subKey, stringa, out valoreRet))
                {
                    bChiaveInesistente = true;
                }
                else
                {
                    bChiaveInesistente = false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di ottenimento valore stringa del registro di windows:" + Errore.ToString(), ClsStrutture.enumTipoErrore.ATTENZIONE);
                return false;
            }
        }

        /// <summary>
        /// Returns false without a message when the subkey or the value is missing. Otherwise it
        /// returns the value's ToString(): a DWORD becomes its decimal text, and a multi-string
        /// value becomes the array type name rather than its contents.
        /// </summary>
        private static bool RegWinApriChiave(RegistryKey hKey, string subKey, string stringa, out string valoreRet)
        {
            string NomeRoutine = "RegWinApriChiave";
            string nomeFunzione = GetChiamante(NomeClasse, NomeRoutine);

            object oValoreRegistro = null;
            valoreRet = null;
            try
            {
                RegistryKey obKey = hKey.OpenSubKey(subKey);

                // OpenSubKey returns null for a missing key, and the is test is false for null, so
                // this branch also handles the missing-key case.
                if (obKey is RegistryKey)
                {
                    oValoreRegistro = obKey.GetValue(stringa);
                    if (oValoreRegistro == null)
                    {
                        return false;
                    }
                    valoreRet = oValoreRegistro.ToString();
                }
                else
                {
                    return false;
                }


                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderFramework, nomeFunzione, "Si è verificata la seguente eccezione nella routine di apertura chiave del registro di windows:" + Errore.ToString(), ClsStrutture.enumTipoErrore.INTERNAL_FW);
                return false;
            }
        }


        /// <summary>
        /// Se non è inserito il path degli aggiornamenti restituisce NULL.
        /// LettoDaDb.
        /// </summary>
        /// <returns></returns>
        public static string LeggiPercorsoAggiornamenti()
        {
            string LeggiPercorsoAggiornamenti = null;

            Parametri_Collection listaParametri = Parametri.GetAllCollection();

            if (listaParametri.Count > 0)
            {
                LeggiPercorsoAggiornamenti = listaParametri[0].CartellaAggiornamenti;
            }

            return LeggiPercorsoAggiornamenti;
        }

    }
}
