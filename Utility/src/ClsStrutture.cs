/*
 * Shared definitions: many enumerations, small holders for login and startup data, a closed set of
 * table-name prefix objects, and two reflection helpers that read an enum value's Description
 * attribute. Most enums give several names to one number, so comparisons, casts and switch
 * statements see only the underlying value, and ToString may return any name that shares it. A
 * member with no initializer takes the previous member's value plus one, even when that previous
 * member is an alias, which is how several later names end up equal to earlier ones. No mutable
 * static state is kept.
 */
using System;
using System.Data.SqlClient;
using System.Linq;
using System.Management;
using System.Reflection;
using System.Resources;
using System.Web.Mail;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.Xml.XPath;
using Telerik.WinControls.UI;

namespace Utility
{
    /// <summary>
    /// Not declared static, yet every member is static or a nested type, so the types are used as
    /// ClsStrutture.Name without an instance.
    /// </summary>
    public class ClsStrutture
    {

 
        /// <summary>
        /// Reads the Description attribute of the field named by val.ToString(). An enumEventoLog
        /// member without one, such as FIRMA, ELIMINAZIONE_FIRMA or STA, gives an empty string. A
        /// number that matches no member, such as (enumEventoLog)50, makes ToString return "50" and
        /// GetField return null, and the call then throws.
        /// </summary>
        public static string ToDescriptionStringOld(enumEventoLog val)
        {
            System.ComponentModel.DescriptionAttribute[] attributes = (System.ComponentModel.DescriptionAttribute[])val.GetType().GetField(val.ToString()).GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false);
            if (attributes.Length == 0)
            { return string.Empty; }
            else
            { return attributes[0].Description; }
        }

        /// <summary>
        /// Version for any enum: returns the Description text, or the member name when there is
        /// none. So enumEventoLog.FIRMA gives "FIRMA" here but "" from ToDescriptionStringOld.
        /// </summary>
        public static string GetDescriptionFromEnumValue(Enum value)
        {
            // When several names share a value, Enum.ToString may pick any of them, so the field
            // looked up here is not fixed. Aliases that repeat the same Description give the same
            // text either way. A value with no name yields a null FieldInfo and an exception on
            // the next statement.
            FieldInfo fi = value.GetType().GetField(value.ToString());

            // SingleOrDefault is enough because DescriptionAttribute cannot be applied twice to
            // one field; with none present it returns null.
            System.ComponentModel.DescriptionAttribute attribute =
                (System.ComponentModel.DescriptionAttribute)fi.GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false).SingleOrDefault();
            if (attribute != null)
                return attribute.Description;
            return value.ToString();
        }

        #region GESTIONE IMPOSTAZIONI GENERALI

        /// <summary>
        /// Three levels with values 0 to 2, each with a display text readable through
        /// GetDescriptionFromEnumValue; 0 is also the default of a field of this type.
        /// </summary>
        public enum TipoLog
        {

            [System.ComponentModel.Description("Nesssuno")]

            Nessuno,
            [System.ComponentModel.Description("Amministratori ")]
            Amministratori,
            [System.ComponentModel.Description("Tutti")]
            Tutti
        }

        #endregion

        /// <summary>
        /// Mutable pair of a group code and a table code; a new instance has both set to 0.
        /// </summary>
        public class clsGruppoTabella
        {
            int _codGruppo;
            int _codTabella;

            public int CodGruppo
            {
                get { return _codGruppo; }
                set { _codGruppo = value; }
            }
            public int CodTabella
            {
                get { return _codTabella; }
                set { _codTabella = value; }
            }
        }

        /// <summary>
        /// A value type: assigning or passing a Login copies it, so setting a property on the copy
        /// leaves the original untouched. Its strings start out null.
        /// </summary>
        public struct Login
        {
            string utente, password, ditta;

            public string Utente
            {
                get { return utente; }
                set { utente = value; }
            }
            public string Password
            {
                get { return password; }
                set { password = value; }
            }
            public string Ditta
            {
                get { return ditta; }
                set { ditta = value; }
            }
        }

        /// <summary>
        /// Startup data held as a value type: default(DatiIniziali) has bAmministratore false and
        /// every string null. A DatiIniziali read through a property is a copy, and the compiler
        /// rejects setting a member directly on that result. Change a local variable and store it
        /// back instead.
        /// </summary>
        public struct DatiIniziali
        {
            bool bamministratore;
            string login;
            string password;
            string codiceDitta;
            string nomeDitta;
            string tipoDB;
            string connection;

            public bool bAmministratore
            {
                get
                {
                    return bamministratore;
                }

                set
                {
                    bamministratore = value;
                }
            }

            public string Login
            {
                get
                {
                    return login;
                }

                set
                {
                    login = value;
                }
            }

            public string Password
            {
                get
                {
                    return password;
                }

                set
                {
                    password = value;
                }
            }

            public string CodiceDitta
            {
                get
                {
                    return codiceDitta;
                }

                set
                {
                    codiceDitta = value;
                }
            }

            public string NomeDitta
            {
                get
                {
                    return nomeDitta;
                }

                set
                {
                    nomeDitta = value;
                }
            }

            public string TipoDB
            {
                get
                {
                    return tipoDB;
                }

                set
                {
                    tipoDB = value;
                }
            }

            public string Connection
            {
                get
                {
                    return connection;
                }

                set
                {
                    connection = value;
                }
            }
        }
        
        /// <summary>
        /// Only three values exist: 0, 1 and 2. Every other name is an alias of one of them, so
        /// Warning == Tutti is true. A switch cannot list two aliases of the same value as separate
        /// cases, because the duplicate case label is a compile error.
        /// </summary>
        public enum enumMessaggeType { MESSAGGEBOX = 0, ARRAY_DI_MESSAGGI = 1, LOG_DI_MESSAGGI = 2,
            UILibrary = MESSAGGEBOX, MessageBox = MESSAGGEBOX, MsgBox = MESSAGGEBOX, BALLOON = MESSAGGEBOX, NotSet = MESSAGGEBOX, errore = MESSAGGEBOX, file = MESSAGGEBOX,
            WinForm = MESSAGGEBOX, Funzione = MESSAGGEBOX, VisualizzaSemprePop = MESSAGGEBOX, Information = MESSAGGEBOX, ERROR = MESSAGGEBOX,
            Array = ARRAY_DI_MESSAGGI, SDK = ARRAY_DI_MESSAGGI, ToGestore = ARRAY_DI_MESSAGGI, MODALITACUMULATIVA = ARRAY_DI_MESSAGGI, Nascosti = ARRAY_DI_MESSAGGI, HIDE = ARRAY_DI_MESSAGGI,
            Hidden = ARRAY_DI_MESSAGGI, nessuno = ARRAY_DI_MESSAGGI, MsgBoxDisabilitato = ARRAY_DI_MESSAGGI, TipoMessaggio_AddInDocumenti = ARRAY_DI_MESSAGGI, messaggioDirectSave = ARRAY_DI_MESSAGGI,
            Tutti = ARRAY_DI_MESSAGGI, Box = ARRAY_DI_MESSAGGI, ChiediConferma = ARRAY_DI_MESSAGGI, ConMessaggioConservaSostitutiva = ARRAY_DI_MESSAGGI, DEBUG_MESSAGE = ARRAY_DI_MESSAGGI,
            Debug = ARRAY_DI_MESSAGGI, EXTENSIVE = ARRAY_DI_MESSAGGI, ErrorInformation = ARRAY_DI_MESSAGGI, Errore = ARRAY_DI_MESSAGGI, HIGH = ARRAY_DI_MESSAGGI, LOGGER = ARRAY_DI_MESSAGGI,
            LogErrori = ARRAY_DI_MESSAGGI, Message = ARRAY_DI_MESSAGGI, MessaggiUtente = ARRAY_DI_MESSAGGI, ValidazioneFormaleFiscale = ARRAY_DI_MESSAGGI, Warning = ARRAY_DI_MESSAGGI,
            XML = ARRAY_DI_MESSAGGI, log = ARRAY_DI_MESSAGGI, popup = ARRAY_DI_MESSAGGI, CSharpException = ARRAY_DI_MESSAGGI, UnMessaggioAlVolta = ARRAY_DI_MESSAGGI, Mute = ARRAY_DI_MESSAGGI,
            FileLog = LOG_DI_MESSAGGI, Log = LOG_DI_MESSAGGI, Diagnostic = LOG_DI_MESSAGGI, ERRORE = LOG_DI_MESSAGGI, Console = LOG_DI_MESSAGGI, console = LOG_DI_MESSAGGI,
            ScriveDb = LOG_DI_MESSAGGI, ScriveLogEScreen = LOG_DI_MESSAGGI }
        /// <summary>
        /// The Described members hold 0 to 7, from NESSUNA to STAMPA_HTML, and each alias repeats
        /// the matching text. FileFirmato and FAT have no initializer, so they count on from
        /// InserimentoID_Stato_DocEasy (6). FileFirmato is therefore 7, the same value as
        /// STAMPA_HTML, and FAT is 8.
        /// </summary>
        public enum enumEventoLogNote
        {
            [System.ComponentModel.Description(" ")]
            NESSUNA,
            [System.ComponentModel.Description("Cancellazione file firmato")]
            CANCELLA_FIRMATO,
            [System.ComponentModel.Description("Aggiorna file firmato")]
            AGGIORNA_FIRMATO,
            [System.ComponentModel.Description("Revisioni superata")]
            REVISIONE_OLD,
            [System.ComponentModel.Description("Revisioni nuova")]
            REVISIONE_NEW,
            [System.ComponentModel.Description("Estrazione file")]
            ESTRAZIONE_FILE,
            [System.ComponentModel.Description("Aggiornati attributi per collegamento Doceasy")]
            AGGIORNAMETO_DOCEASY,
            [System.ComponentModel.Description("Stampa anteprima Html")]
            STAMPA_HTML,
            [System.ComponentModel.Description(" ")] Nessuna = NESSUNA, [System.ComponentModel.Description(" ")] None = NESSUNA, [System.ComponentModel.Description(" ")] nessuna = NESSUNA,
            [System.ComponentModel.Description("Estrazione file")] EstraiFile = ESTRAZIONE_FILE,
            [System.ComponentModel.Description("Aggiornati attributi per collegamento Doceasy")] InserimentoID_Stato_DocEasy = AGGIORNAMETO_DOCEASY,
            FileFirmato, FAT
        }
        /// <summary>
        /// Codes start at 1, so the default 0 of a field of this type matches no member, and a
        /// description lookup on it throws. FIRMA, ELIMINAZIONE_FIRMA and STA follow
        /// DocumentoZippato (EXPORT, 9), so they take 10, 11 and 12, and they have no Description.
        /// </summary>
        public enum enumEventoLog
        {
            [System.ComponentModel.Description("UTENTE NON VALIDO")]
            UTENTE_NON_VALIDO = 1,
            [System.ComponentModel.Description("UTENTE CONNESSO")]
            LOGIN = 2,
            [System.ComponentModel.Description("UTENTE DISCONNESSO")]
            LOGOUT = 3,
            [System.ComponentModel.Description("VISUALIZZAZIONE DOCUMENTO")]
            VISUALIZZAZIONE = 4,
            [System.ComponentModel.Description("INSERIMENTO DOCUMENTO")]
            INSERIMENTO = 5,
            [System.ComponentModel.Description("MODIFICA DOCUMENTO")]
            MODIFICA = 6,
            [System.ComponentModel.Description("CANCELLAZIONE DOCUMENTO")]
            CANCELLAZIONE = 7,
            [System.ComponentModel.Description("STAMPA DOCUMENTO")]
            STAMPA = 8,
            [System.ComponentModel.Description("EXPORT DOCUMENTO")]
            EXPORT = 9,
            [System.ComponentModel.Description("UTENTE NON VALIDO")] LOGIN_BADLOGIN = UTENTE_NON_VALIDO,
            [System.ComponentModel.Description("UTENTE DISCONNESSO")] Logout = LOGOUT,
            [System.ComponentModel.Description("VISUALIZZAZIONE DOCUMENTO")] Visualizzazione = VISUALIZZAZIONE, [System.ComponentModel.Description("VISUALIZZAZIONE DOCUMENTO")] View = VISUALIZZAZIONE,
            [System.ComponentModel.Description("INSERIMENTO DOCUMENTO")] Inserimento = INSERIMENTO, [System.ComponentModel.Description("INSERIMENTO DOCUMENTO")] inInserimentoDocumento = INSERIMENTO,
            [System.ComponentModel.Description("MODIFICA DOCUMENTO")] Modifica = MODIFICA, [System.ComponentModel.Description("MODIFICA DOCUMENTO")] inModificaDocumento = MODIFICA,
            [System.ComponentModel.Description("MODIFICA DOCUMENTO")] AggiornamentoDocumentoTask = MODIFICA,
            [System.ComponentModel.Description("CANCELLAZIONE DOCUMENTO")] Cancellazione = CANCELLAZIONE, [System.ComponentModel.Description("CANCELLAZIONE DOCUMENTO")] CancellazioneFileArchivioSostitutivo = CANCELLAZIONE,
            [System.ComponentModel.Description("STAMPA DOCUMENTO")] Stampa = STAMPA,
            [System.ComponentModel.Description("EXPORT DOCUMENTO")] Export = EXPORT, [System.ComponentModel.Description("EXPORT DOCUMENTO")] SalvataggioFile = EXPORT,
            [System.ComponentModel.Description("EXPORT DOCUMENTO")] DocumentoZippato = EXPORT,
            FIRMA, ELIMINAZIONE_FIRMA, STA
        };
        /// <summary>
        /// Three values, 0 to 2. Every later name aliases CancellaRevisioneCorrente or
        /// ChiediUtente, so code cannot tell IN_ATTESA from ValoreNo, or DEFINITIVAMENTE from
        /// ValoreBatchConsole.
        /// </summary>
        public enum enumTipoCancellazione
        {
            CancellaTutteRevisioni,
            CancellaRevisioneCorrente,
            ChiediUtente,
            ValoreNo = CancellaRevisioneCorrente, NoCancellaEliminaRevisioni = CancellaRevisioneCorrente, NonCancellareFili = CancellaRevisioneCorrente, IN_ATTESA = CancellaRevisioneCorrente,
            ValoreBatchConsole = ChiediUtente, EliminaRevisioneCancellaDocOBatchWindows = ChiediUtente, NonCancellareFinoABaseLine = ChiediUtente, DEFINITIVAMENTE = ChiediUtente
        };
        /// <summary>
        /// BFF_ESPLORA_HELP_NASCONDISOLALETTURA is 0, so combining it with OFN_FILEMUSTEXIST
        /// through | still gives 0x1000.
        /// </summary>
        public enum enumFlagBrowseForFile
        {
            BFF_ESPLORA_HELP_NASCONDISOLALETTURA = 0,
            OFN_FILEMUSTEXIST = 0x1000
        }
        /// <summary>
        /// Values 0 to 9 follow declaration order, so inserting a member in the middle renumbers
        /// every later one and any stored number with it.
        /// </summary>
        public enum enumInfoSuCampoTabellaDiBase
        {
            ICTB_POSIZIONE,
            ICTB_NOME,
            ICTB_TIPO,
            ICTB_LUNGHEZZA,
            ICTB_ISCHIAVEPRIMARIA,
            ICTB_VALDEFAULT,
            ICTB_ISUNIVOCO,
            ICTB_ISOBBLIGATORIO,
            ICTB_ISVISIBILE,
            ICTB_ISAUTOINCREMENTANTE
        }
        /// <summary>
        /// The implicit values run from ICC_POSIZIONE (0) to ICC_ISVISIBILE (13). ICC_ISDISISTEMA
        /// is set to 13 explicitly, so the two compare equal and ToString on 13 may return either
        /// name.
        /// </summary>
        public enum enumInfoSuCampoCategoria
        {
            ICC_POSIZIONE,
            ICC_CODTABBASE,
            ICC_CODCAMPOTABBASE,
            ICC_CODGRUPPO,
            ICC_NOMECAMPO,
            ICC_TIPO,
            ICC_LUNGHEZZA,
            ICC_ISCHIAVEPRIMARIAINTABBASE,
            ICC_VALDEFAULT,
            ICC_ISCAMPOAGGIUNTIVO,
            ICC_DESCRIZIONE,
            ICC_ISUNIVOCO,
            ICC_ISOBBLIGATORIO,
            ICC_ISVISIBILE,
            ICC_ISDISISTEMA = 13
        }
        /// <summary>
        /// DA_LOTTI is 0 and DA_GRUPPI is 1; Gruppi is another name for 1.
        /// </summary>
        public enum enumProvenienzaChiamataDirittiLotti { DA_LOTTI, DA_GRUPPI, Gruppi = DA_GRUPPI }
        /// <summary>
        /// The explicit values 0 to 3 stay fixed even if the members are reordered.
        /// </summary>
        public enum enumNavigazioneRecordset
        {
            MOVE_FIRST = 0,
            MOVE_PREV = 1,
            MOVE_NEXT = 2,
            MOVE_LAST = 3
        }
        /// <summary>
        /// Three explicit values. The aliases on the following lines all map onto them; for example
        /// Cartella equals DIRITTI_SU_FASCICOLO (2) and CATEGORIE equals DIRITTI_SU_CATEGORIA (1).
        /// </summary>
        public enum enumOggettiPerDiritti
        {
            DIRITTI_SU_TABELLABASE = 0,
            DIRITTI_SU_CATEGORIA = 1,
            DIRITTI_SU_FASCICOLO = 2,
            TabellaBase = DIRITTI_SU_TABELLABASE, TABELLABASE = DIRITTI_SU_TABELLABASE, Tabella = DIRITTI_SU_TABELLABASE, DirittiTabelle = DIRITTI_SU_TABELLABASE,
            Categoria = DIRITTI_SU_CATEGORIA, CATEGORIE = DIRITTI_SU_CATEGORIA,
            Fascicolo = DIRITTI_SU_FASCICOLO, FASCICOLI = DIRITTI_SU_FASCICOLO, Cartella = DIRITTI_SU_FASCICOLO
        }
        /// <summary>
        /// ZoomPagina has no initializer and follows Fascicolo (2), so it takes 3;
        /// qQinternoDelleicone then names the same 3.
        /// </summary>
        public enum enumProvenienzaZoom
        {
            TABELLEBASE = 0,
            CATEGORIE = 1,
            FASCICOLI = 2,
            TabellaBase = TABELLEBASE, FILTROTABELLABASE = TABELLEBASE, Master = TABELLEBASE, ASSOCIAZIONE_VALORE_MULTIPLO = TABELLEBASE,
            Categoria = CATEGORIE, FILTROCAT = CATEGORIE, Visualizzatore = CATEGORIE,
            Fascicolo = FASCICOLI,
            ZoomPagina, qQinternoDelleicone = ZoomPagina
        }
        /// <summary>
        /// Only -1, 1 and 3 are named, so the default 0 of a field of this type has no name, and
        /// its ToString gives "0".
        /// </summary>
        public enum enumTipoVisualizzazione
        {
            NON_SPECIFICATO = -1,

            GHOST = 1,
            BYTE_MEM = 3
        }
        /// <summary>
        /// All five values are explicit and negative and are not consecutive, so they cannot be
        /// walked with ++ or compared as a range.
        /// </summary>
        public enum enumZoomVisualizzatore
        {
            ZOOM_NON_SPECIFICATO = -500,
            ZOOM_FIT = -999,
            ZOOM_MAX_WIDTH = -1002,
            ZOOM_MAX_HEIGHT = -1003,
            ZOOM_DIM_REALI = -501
        }

        /// <summary>
        /// 0 is LT_NON_VALIDO, which is also the default of a field of this type. The one-letter
        /// aliases A, C and F equal LT_APERTO, LT_CHIUSO and LT_FIRMATO (1, 2 and 3), and the
        /// lower-case aliases match the same numbers.
        /// </summary>
        public enum enumStatoLotto
        {
            LT_NON_VALIDO = 0,
            LT_APERTO = 1,
            LT_CHIUSO = 2,
            LT_FIRMATO = 3,
            NONVALIDO = LT_NON_VALIDO,
            A = LT_APERTO, APERTO = LT_APERTO, Aperto = LT_APERTO, aperto = LT_APERTO,
            C = LT_CHIUSO, chiuso = LT_CHIUSO,
            F = LT_FIRMATO, firmato = LT_FIRMATO
        }
        /// <summary>
        /// Explicit values 0 to 3; numerically PL_COMPLETI is PL_GESTIONE | PL_FIRMA (1 | 2 = 3),
        /// although the enum has no Flags attribute.
        /// </summary>
        public enum enumPermessiLotto
        {
            PL_NESSUNO = 0,
            PL_GESTIONE = 1,
            PL_FIRMA = 2,
            PL_COMPLETI = 3
        }
        /// <summary>
        /// Seven values, 0 to 6, in order. The aliases reuse them; for example Documenti and
        /// CatPart both equal RECORD_CATEGORIA (3), and CodLotto equals CODICE_LOTTO (6).
        /// </summary>
        public enum enumTipologiaProgressivo
        {
            TESTATA_TABELLABASE,
            RECORD_TABELLABASE,
            TESTATA_CATEGORIA,
            RECORD_CATEGORIA,
            TESTATA_FASCICOLI,
            RECORD_BUS_SALVATAGGIODOC,
            CODICE_LOTTO,
            Tabelle = TESTATA_TABELLABASE, RigaTabella = RECORD_TABELLABASE, Categoria = TESTATA_CATEGORIA,
            RigaCategoria = RECORD_CATEGORIA, Documenti = RECORD_CATEGORIA, CatPart = RECORD_CATEGORIA, Folder = TESTATA_FASCICOLI,
            ArchiviMappatura = RECORD_BUS_SALVATAGGIODOC, GestoreBF_BUS_SalvataggioDoc = RECORD_BUS_SALVATAGGIODOC, CodLotto = CODICE_LOTTO
        }

        /// <summary>
        /// 32 members numbered 0 to 31 purely by position: PARAMETRI_SOLRILIN is 31, and adding or
        /// moving one shifts every value after it.
        /// </summary>
        public enum enumNomeFunzionalitaMenu
        {
            NUOVA_ANAGRAFE,
            MOD_STRUTTURA_ANAGRAFE,
            ELIMINA_ANAGRAFE,
            ALIMENTA_ANAGRAFE,
            EXPORT_EXCEL,
            IMPORT_EXCEL,
            NUOVA_CATEGORIA,
            MOD_STRUTTURA_CATEGORIA,
            ELIMINA_CATEGORIA,
            INDICIZZAZIONE_CATEGORIA,
            RICERCA_E_MODIFICA_IN_CATEGORIA,
            RICERCA_ESTESA_DOC,
            VISUALIZZA_FASCICOLO,
            CAMBIO_DI_DITTA,
            ANAGRAFE_DITTE,
            ANAGRAFE_GRUPPI,
            ANAGRAFE_UTENTI,
            PROFILI_ACQUISIZIONE,
            BACKUP,
            CONNESSIONE_AL_DB,
            ALTRE_IMPOSTAZIONI,
            DITTE_BUSINESS,
            UTENTI_BUSINESS,
            CONNESSIONI_BUSINESS,
            ASSOCIA_CAMPI_A_BUSINESS,
            ALIMENTA_ANAGRAFE_DA_BUSINESS,
            PARAMETRI_ARCHSOST,
            TIPOLOGIEDOC_ARCHSOST,
            CLASSI_RAGGRUPP_ARCHSOST,
            LOTTI_ARCHSOST,
            METADATI_SOLRILIN,
            PARAMETRI_SOLRILIN
        };
        /// <summary>
        /// SU is 0 and GIU is 1; Su and Sopra alias SU, and Giu aliases GIU.
        /// </summary>
        public enum enumDirezioni
        {
            SU,
            GIU,
            Su = SU, Sopra = SU, Giu = GIU
        };
        /// <summary>
        /// Insert 0, Update 1, Delete 2. VISUALIZZAZIONE has no initializer and follows elimina
        /// (Delete, 2), so it is 3.
        /// </summary>
        public enum enumOperazione { Insert, Update, Delete,
            INSERIMENTO = Insert, Inserimento = Insert, inserimento = Insert, Nuovo = Insert, aggiungi = Insert, AGGIUNGERE = Insert,
            MODIFICA = Update, Modifica = Update, modifica = Update, aggiorna = Update, operazioneEdit = Update,
            ELIMINAZIONE = Delete, elimina = Delete,
            VISUALIZZAZIONE };
        /// <summary>
        /// TABELLA_DIZIONARIO equals TIPODOCUMENTO (3), and Categoria and categoria both equal
        /// CATEGORIA (1).
        /// </summary>
        public enum enumTipoDiOggetto { ANAGRAFE, CATEGORIA, FASCICOLO, TIPODOCUMENTO, TABELLA_DIZIONARIO = TIPODOCUMENTO, Categoria = CATEGORIA, categoria = CATEGORIA };
        public enum enumTipoInserimentoTabellaBaseInProspettiva { NUOVO_GRUPPO, MODIFICA_GRUPPO_INSERITO };
        /// <summary>
        /// Five explicit values, 0 to 4, whose order is not by strength: LETTURA_DOC (4) is above
        /// SCRITTURA_LETTURA (3). PermessiParziali follows Cancellazione (3), so it is 4, equal to
        /// LETTURA_DOC, and OO_NO_Default is 5.
        /// </summary>
        public enum enumPermessi { NESSUN_PERMESSO = 0, LETTURA = 1, LETTURA_COPIA_FILE = 2, SCRITTURA_LETTURA = 3, LETTURA_DOC = 4,
            NESSUNO = NESSUN_PERMESSO, NONE = NESSUN_PERMESSO, Nessuno = NESSUN_PERMESSO, nessuno = NESSUN_PERMESSO, Nega = NESSUN_PERMESSO, NoPermessi = NESSUN_PERMESSO,
            eNoPermessi = NESSUN_PERMESSO, nessunAccesso = NESSUN_PERMESSO, p_NONE = NESSUN_PERMESSO, PermessoNegato = NESSUN_PERMESSO,
            Lettura = LETTURA, PermessoLettura = LETTURA, PERMESSO_LETTURA = LETTURA, SoloLettura = LETTURA, Normale = LETTURA, AutoReadOnlyAllDitta = LETTURA, Visibilta = LETTURA,
            Copia = LETTURA_COPIA_FILE, PermessoCopiaFile = LETTURA_COPIA_FILE, PERMESSO_LETTURA_E_STAMPA = LETTURA_COPIA_FILE,
            PERMESSO_LETTURA_E_STAMPAEDOCUMENTI = LETTURA_DOC,
            SCRITTURA = SCRITTURA_LETTURA, Scrittura = SCRITTURA_LETTURA, PermessoScrittura = SCRITTURA_LETTURA, LETTURA_SCRITTURA = SCRITTURA_LETTURA,
            PERMESSO_LETTURA_E_SCRITTURA = SCRITTURA_LETTURA, Modifica = SCRITTURA_LETTURA, lettScritt = SCRITTURA_LETTURA, p_READWRITE = SCRITTURA_LETTURA, GESTIONE = SCRITTURA_LETTURA,
            ControlloTotale = SCRITTURA_LETTURA, FullControl = SCRITTURA_LETTURA, Completo = SCRITTURA_LETTURA, Full_Control_NoConfidential = SCRITTURA_LETTURA, Admin = SCRITTURA_LETTURA,
            Amministratore = SCRITTURA_LETTURA, amministrazione = SCRITTURA_LETTURA, p_ADMIN = SCRITTURA_LETTURA, Super = SCRITTURA_LETTURA, Supervisore = SCRITTURA_LETTURA,
            Proprietario = SCRITTURA_LETTURA, ProprietarioAutore = SCRITTURA_LETTURA, Creatore = SCRITTURA_LETTURA, Manutentore = SCRITTURA_LETTURA, Cancellazione = SCRITTURA_LETTURA,
            PermessiParziali, OO_NO_Default };
        /// <summary>
        /// Only three values exist, 0 to 2; the long tail is aliases. For example, Warning and
        /// CONFERMA are ATTENZIONE (0), Nessuno, none and DEBUG are ERRORE (1), and OK is
        /// INFORMAZIONE (2). (enumTipoErrore)1 is ERRORE, but its ToString may give any of its many
        /// names.
        /// </summary>
        public enum enumTipoErrore { ATTENZIONE, ERRORE, INFORMAZIONE,
            AVVERTENZA = ATTENZIONE, AVVISO = ATTENZIONE, AVVISO_ERRORE = ATTENZIONE, AVVISO_INFORMATIVO = ATTENZIONE, Alert = ATTENZIONE,
            Attenzione = ATTENZIONE, Avvertimento = ATTENZIONE, Avviso = ATTENZIONE, BandierinaRossa = ATTENZIONE, CONFERMA = ATTENZIONE,
            DIALOGO = ATTENZIONE, ERRORENONBLOCCANTE = ATTENZIONE, ErrNonBloccante = ATTENZIONE, Errore_Avviso = ATTENZIONE,
            Errore_NonBloccante = ATTENZIONE, Esclamativa = ATTENZIONE, Ignora = ATTENZIONE, Lieve = ATTENZIONE, NONBLOCCANTE = ATTENZIONE,
            NONCRITICO = ATTENZIONE, NonBloccante = ATTENZIONE, NonCritico = ATTENZIONE, RICHIESTA = ATTENZIONE, WARNING = ATTENZIONE,
            Warning = ATTENZIONE, avvertimento = ATTENZIONE, avviso = ATTENZIONE, eAvviso = ATTENZIONE, errRecuperabile = ATTENZIONE,
            nonBloccante = ATTENZIONE, nonrilevante = ATTENZIONE, A_CONSOLE = ERRORE, A_MSGBOX = ERRORE, A_PANNELLO_SUPERIORE = ERRORE,
            AllineamentoDB = ERRORE, ApplicationError = ERRORE, Applicazione = ERRORE, BASE = ERRORE, BD = ERRORE, BE = ERRORE, BLOCCANTE = ERRORE,
            BLOCCO = ERRORE, BaseBloccante = ERRORE, Blocca = ERRORE, BloccaEProcedi = ERRORE, BloccaRiprova = ERRORE, Bloccante = ERRORE,
            BloccanteConChiusura = ERRORE, BloccanteConfermaAbort = ERRORE, BloccanteMessaggio = ERRORE, BloccanteRiavvio = ERRORE,
            BloccanteRigaComando = ERRORE, BloccanteSQLUtente = ERRORE, BloccanteStandard = ERRORE, BloccanteUscita = ERRORE,
            BloccoEsecuzione = ERRORE, BloccoGenerale = ERRORE, BloccoOperazione = ERRORE, Business = ERRORE, BusinessError = ERRORE,
            CRITIC = ERRORE, CRITICO = ERRORE, Code = ERRORE, Controllato = ERRORE, CorrettezzaApplicativa = ERRORE, CriticalError = ERRORE,
            Critico = ERRORE, Critico_ERRORE = ERRORE, DEBUG = ERRORE, DaWeb = ERRORE, Default = ERRORE, ECCEZIONE = ERRORE, ERROR = ERRORE,
            ERRORE1 = ERRORE, ERROREALLARME = ERRORE, ERROREBLOCCANTE = ERRORE, ERROREGRAVE = ERRORE, ERRORE_APPLICATIVO = ERRORE,
            ERRORE_BLOCCANTE = ERRORE, ERRORE_FONDAMENTALE = ERRORE, ERRORE_GENERICO = ERRORE, ERRORE_INTERNO = ERRORE, ERRRORE = ERRORE,
            ERR_000 = ERRORE, ERR_001 = ERRORE, ERR_BLOCCANTE = ERRORE, Eccezione = ERRORE, EccezioneGenerica = ERRORE, EccezioneNonGestita = ERRORE,
            Err = ERRORE, ErrBloccante = ERRORE, ErrGenerico = ERRORE, Error = ERRORE, Errore = ERRORE, ErroreApplcativo = ERRORE,
            ErroreApplicativoConMessaggio = ERRORE, ErroreConInformazione = ERRORE, ErroreGenerico = ERRORE, ErroreNonRiconosciuto = ERRORE,
            ErroreRiconosciuto = ERRORE, Errore_Bloccante = ERRORE, Errore_metodo_funzione = ERRORE, Errore_violazione_accesso = ERRORE,
            FATAL = ERRORE, FATALE = ERRORE, FUNZIONALE = ERRORE, FUNZIONALITA_MANCANTE = ERRORE, Fatal = ERRORE, Fatale = ERRORE, Finestra = ERRORE,
            GENERICO = ERRORE, GeneraErrore = ERRORE, Generico = ERRORE, Gestito = ERRORE, Grave = ERRORE, IMPOSSIBILECONTINUARE = ERRORE,
            INTERNAL_FW = ERRORE, InformazioneErrore = ERRORE, Interno = ERRORE, Invariato = ERRORE, LOG = ERRORE, LOGIC = ERRORE, LogZilla = ERRORE,
            MESSAGGIO = ERRORE, MESSAGGIO_ALLUTENTE = ERRORE, MESSAGGIO_BASE = ERRORE, MSG_SEMPLICE = ERRORE, Message = ERRORE, Messaggio = ERRORE,
            MessaggioErrore = ERRORE, MsgBox = ERRORE, NO_ASSISTANCE = ERRORE, Nessuno = ERRORE, NoSuccess = ERRORE, NonCancellabile = ERRORE,
            NonControllato = ERRORE, NonDefinito = ERRORE, Normale = ERRORE, REALE = ERRORE, Report = ERRORE, SALVATAGGIO = ERRORE, SEVERE = ERRORE,
            Salva = ERRORE, SegnalazioneApplicativa = ERRORE, Senza_Eccezione = ERRORE, Sistema = ERRORE, Standard = ERRORE, Stop = ERRORE,
            SystemError = ERRORE, T00_Errori_Gestiti = ERRORE, T05_Errori_Funzioni = ERRORE, TEC = ERRORE, TECNICO = ERRORE, TIPO1 = ERRORE,
            TIPO4 = ERRORE, TIPO_ERR_SQL = ERRORE, TITE003 = ERRORE, TRYCATCH = ERRORE, T_CATCH = ERRORE, T_NESSUNA_ECCEZIONE = ERRORE,
            Tecnico = ERRORE, UNHANDLED = ERRORE, Utente = ERRORE, VerbosoConMessaggio = ERRORE, Visualizza = ERRORE, bloccante = ERRORE,
            clsExc = ERRORE, dataNonValida = ERRORE, db = ERRORE, eErrore = ERRORE, eTecnico = ERRORE, eccezione = ERRORE,
            enumTipoErroreCritico = ERRORE, enumTipoErroreGenerico = ERRORE, err_fatal = ERRORE, err_information = ERRORE, err_results = ERRORE,
            errorCompleto = ERRORE, errore = ERRORE, erroreControllato = ERRORE, erroreFatale = ERRORE, erroreGenerico = ERRORE, generico = ERRORE,
            grave = ERRORE, inaspettato = ERRORE, log = ERRORE, modale = ERRORE, nessuno = ERRORE, none = ERRORE, standard = ERRORE,
            tipoFrameWork = ERRORE, BandierinaBlu = INFORMAZIONE, CINFO = INFORMAZIONE, FormalmenteCorretto = INFORMAZIONE, INFO = INFORMAZIONE,
            INFORMA = INFORMAZIONE, INFORMATION = INFORMAZIONE, INFORMATIONAL = INFORMAZIONE, INFORMATIVO = INFORMAZIONE, InfBarra = INFORMAZIONE,
            Info = INFORMAZIONE, InfoSuccess = INFORMAZIONE, Information = INFORMAZIONE, Informativa = INFORMAZIONE, Informativo = INFORMAZIONE,
            Informazione = INFORMAZIONE, InformazioneBreve = INFORMAZIONE, MessaggioInfo = INFORMAZIONE, MessaggioOK = INFORMAZIONE,
            OK = INFORMAZIONE, info = INFORMAZIONE, info_Interno = INFORMAZIONE, info_Utente = INFORMAZIONE, information = INFORMAZIONE,
            informativo = INFORMAZIONE, informazione = INFORMAZIONE };
        /// <summary>
        /// The first four members are 0 to 3. MODIFICA_STRUTTURA_CATEGORIA is set to 5 and the rest
        /// follow as 6 to 9, so FILTRO_CATEGORIE_IN_FASCICOLI is 9 and 4 has no name.
        /// </summary>
        public enum enumTipoFunzione { MODIFICA_STRUTTURA_ANAGRAFE, ELIMINAZIONE_TABELLA_BASE, ALIMENTA_TABELLA_BASE, CREA_MODELLO_EXCEL_ANAGRAFE, MODIFICA_STRUTTURA_CATEGORIA = 5, ELIMINAZIONE_CATEGORIA, INDICIZZA_CATEGORIA, RICERCA_MODIFICA_DOCUMENTI, FILTRO_CATEGORIE_IN_FASCICOLI };
        /// <summary>
        /// Four values, 0 to 3, by position; APERTURA is 0 and also the default.
        /// </summary>
        public enum enumTipoAperturaFormFascicoli { APERTURA, FASCICOLAZIONE_DA_RICERCA_DOCUMENTI, FASCICOLAZIONE_DA_RICERCA_ESTESA, FASCICOLAZIONE_DA_INDICIZZAZIONE };
        public enum enumTipoGestioneAlberoRicerca { SELEZIONE_CAMPI, RISULTATO_RICERCA };

        /// <summary>
        /// Each of these two-choice enums has its first member at 0, which is also the default of
        /// an unset field.
        /// </summary>
        public enum enumTipoGestioneStrutturaTabellaBase { NUOVA_TABELLA, MODIFICA_STRUTTURA_TABELLA }
        public enum enumTipoGestioneStrutturaProspettiva { NUOVA_PROSPETTIVA, MODIFICA_STRUTTURA_PROSPETTIVA }
        public enum enumMacrotipologiaGestioneProspettiva { INSERIMENTO_IN_PROSPETTIVA_A_FORM, RICERCA_MODIFICA_IN_PROSPETTIVA };
        public enum enumTipoAperturaProspettiva { INS, RICMOD };
        /// <summary>
        /// Four values, 0 to 3, by position.
        /// </summary>
        public enum enumTipoCaricamentoFiles { CARICA_FILES_DA_INSERIMENTO, CARICA_FILES_DA_MODIFICA, CARICA_FILES_DA_SALVATAGGIO, CARICA_FILES_DA_CAMBIO_CARTELLA };
        /// <summary>
        /// CANCELLAZIONE is 0, with aliases CANCELLA_FILE and ScollegaFileFisicamente; MODIFICA is
        /// 1.
        /// </summary>
        public enum enumTipoScollegamento { CANCELLAZIONE, MODIFICA, CANCELLA_FILE = CANCELLAZIONE, ScollegaFileFisicamente = CANCELLAZIONE };
        /// <summary>
        /// Four values, 0 to 3; every later name aliases one of them, for example UtenteDiritti
        /// equals DA_DITTE (1) and FormTabelleBaseDirittiDitta equals DA_OGGETTO_VERSO_DITTE (3).
        /// </summary>
        public enum enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie { DA_GRUPPI, DA_DITTE, DA_OGGETTO_VERSO_GRUPPI, DA_OGGETTO_VERSO_DITTE,
            Gruppo = DA_GRUPPI, GestAccessoRestrizioniTabella = DA_GRUPPI, DITTA = DA_DITTE, UtenteDiritti = DA_DITTE,
            Categorie = DA_OGGETTO_VERSO_GRUPPI, FormTabelleBase = DA_OGGETTO_VERSO_GRUPPI, AnagGruppoGestDirittiGruppi = DA_OGGETTO_VERSO_GRUPPI,
            CategorieDitta = DA_OGGETTO_VERSO_DITTE, FormTabelleBaseDirittiDitta = DA_OGGETTO_VERSO_DITTE, AnagGruppiUtentiDitteGruppi = DA_OGGETTO_VERSO_DITTE };
        /// <summary>
        /// Two values; GRUPPO and Gruppo differ only in case and both are 0, while DITTA and DITTE
        /// are 1.
        /// </summary>
        public enum enumProvenienzaChiamataMascheraDirittiGruppiDitte { DA_GESTIONE_GRUPPI, DA_GESTIONE_DITTE, GRUPPO = DA_GESTIONE_GRUPPI, Gruppo = DA_GESTIONE_GRUPPI, DITTA = DA_GESTIONE_DITTE, DITTE = DA_GESTIONE_DITTE };
        public enum enumDirezioneFunzione { ENTRATA, uscita };
        /// <summary>
        /// Eight values, 0 to 7; None equals Nessuna (0), the default, and every other alias maps
        /// onto one of the eight.
        /// </summary>
        public enum FormChiamante { Nessuna, Fascicoli, SDK, Ricerca, Indicizzazione, Lotti, RicercaEstesa, ConsolleWorkFlow,
            None = Nessuna, Fascicolo = Fascicoli, FormFascicoli = Fascicoli, btnFascicoli = Fascicoli, FormLotti = Lotti, viewlotto = Lotti,
            frmRicercaEstesoDettaglioFiltro = RicercaEstesa, Scheda = ConsolleWorkFlow, WorkFlow7 = ConsolleWorkFlow }
        /// <summary>
        /// Five values, 0 to 4, by position.
        /// </summary>
        public enum enumProvenienzaSalvataggio { INSERIMENTO_STANDALONE, MODIFICA_STANDALONE, INSERIMENTO_FROM_SDK , MODIFICA_DA_SDK, NUOVO_DA_ARCHIVIAZIONE_AUTOMATICA}
        /// <summary>
        /// A closed set of prefix objects. The private constructor means only the three instances
        /// built in the first static field line exist, and every other field points to one of them.
        /// Equals and == are not overridden, so comparison is by reference, and Prefisso.Tabella ==
        /// Prefisso.T_ holds; ToString returns the text.
        /// </summary>
        public sealed class Prefisso
        {
            private readonly string prefisso;
            private Prefisso(string prefisso) { this.prefisso = prefisso; }
            public override string ToString() { return prefisso; }
            /// <summary>
            /// Static field initializers run in textual order, so these three must stay above the
            /// alias lines; an alias declared before them would read null.
            /// </summary>
            public static readonly Prefisso P_ = new Prefisso("P_"), T_ = new Prefisso("T_"), BUS_ = new Prefisso("BUS_");
            /// <summary>
            /// Each alias here is the same object as P_, so ToString gives "P_" for PRO_ and BF_ as
            /// well.
            /// </summary>
            public static readonly Prefisso Categoria = P_, CategorieProspettive = P_, PCategorie = P_, Prefisso_Prospettiva = P_, scat = P_, Documenti = P_, PRO_ = P_, BF_ = P_;
            /// <summary>
            /// Each alias here, AS_ included, is the same object as T_; BUS_ has no alias.
            /// </summary>
            public static readonly Prefisso TabBase = T_, P_table = T_, Tabella = T_, Prefisso_Base = T_, sTB = T_, tabelle = T_, AS_ = T_;
        }
        /// <summary>
        /// Both helpers return the shared instances, so their results equal Prefisso.P_ and
        /// Prefisso.T_ by reference.
        /// </summary>
        public static Prefisso GetPrefissoCategoria() { return Prefisso.P_; }
        public static Prefisso GetPrefissoTabellaBase() { return Prefisso.T_; }
        /// <summary>
        /// DOCUMENTI is 0 and TABELLEBASE is 1. TabelleModelliFontiDati follows ConMenuTabelleBase
        /// (1), so it is 2.
        /// </summary>
        public enum enumProvenienzaAlimentaTabelleBase { DOCUMENTI, TABELLEBASE, ConMenuTabelleBase = TABELLEBASE, TabelleModelliFontiDati };
        /// <summary>
        /// Four values, 0 to 3; the aliases Insert, UpdateWhere, Update and UpdateConNull map one
        /// to one onto them.
        /// </summary>
        public enum enumTipoStringaDaValori { PER_INSERT, PER_WHERE_DI_SELECT, PER_SET_UPDATE, PER_SET_UPDATE_NULL, Insert = PER_INSERT, UpdateWhere = PER_WHERE_DI_SELECT, Update = PER_SET_UPDATE, UpdateConNull = PER_SET_UPDATE_NULL };
        /// <summary>
        /// Six values, 0 to 5. UtentiGestionale follows LinkDiff_Categoria
        /// (ASSOCIAZIONE_CATEGORIAOGGETTO, 5), so it is 6.
        /// </summary>
        public enum enumProvenienzaFormSeleziona { TIPIFILEGESTITI, ASSOCIAZIONEGRUPPIUTENTI, UTENTE, GRUPPI, DATABASE_BUSINESS, ASSOCIAZIONE_CATEGORIAOGGETTO,
            TipiFileGestiti = TIPIFILEGESTITI, Utenti = UTENTE, PROVENIENZA_SELEZIONA_UTENTE = UTENTE, PROVENIENZA_SELEZIONA_GRUPPO = GRUPPI, CopiaDaGruppi = GRUPPI,
            ConnessioneBusiness = DATABASE_BUSINESS, selezionaAziendaBusiness = DATABASE_BUSINESS, LinkDiff_OggettoAzienda = DATABASE_BUSINESS,
            selezionaCategoria = ASSOCIAZIONE_CATEGORIAOGGETTO, LinkDiff_Categoria = ASSOCIAZIONE_CATEGORIAOGGETTO, UtentiGestionale };
        public enum enumProvenienzaFormAssociazioneGruppi { UTENTI, GRUPPI, Utenti = UTENTI, PROVENIENZA_UTENTE = UTENTI, Gruppo = GRUPPI, PROVENIENZA_GRUPPO = GRUPPI };
        /// <summary>
        /// Four values, 0 to 3. Utenti and Connessione equal IMPOSTAPASSWORD (3); Ditta, EliminaUO
        /// and the other aliases equal CONFERMA_CON_PASSWORD (2).
        /// </summary>
        public enum enumProvenienzaFormRichiestaPassword { IMPOSTANUOVAPASSWORDLOGIN, VALIDAPASSWORD, CONFERMA_CON_PASSWORD, IMPOSTAPASSWORD, Utenti = IMPOSTAPASSWORD,
            Ditta = CONFERMA_CON_PASSWORD, EliminaUO = CONFERMA_CON_PASSWORD, FormTabelleBase = CONFERMA_CON_PASSWORD, ApriLottoFirmato = CONFERMA_CON_PASSWORD,
            Comandiere = CONFERMA_CON_PASSWORD, Connessione = IMPOSTAPASSWORD, cancellaTuttiDocumenti = CONFERMA_CON_PASSWORD };
        public enum enumTipoImpostazionePassword { NUOVA_PASSWORD, CAMBIA_PASSWORD, CONFERMA_PASSWORD };
        public enum enumTipoStringaRes { RES_STR_NOMEPROGRAMMA };
        public enum enumTipoBitmapRes { RES_BMP_SFONDOPROGRAMMA };
        public enum enumTipoTabella { ANAGRAFE, CATEGORIA };
        /// <summary>
        /// Module codes are explicit, so declaration order does not matter: BF12_TERMINAL_SERVER,
        /// listed after BF16, is still 12. The codes are not consecutive, and NONE is 999.
        /// </summary>
        public enum enumModuli
        {
            BF00_VISUALIZZAZIONE = 0,
            BF01_ARCHIVIAZIONE = 1,
            BF03_ARCHIVIAZIONE_EMAIL = 3,
            BF04_FIRMA_DIGITALE = 4,
            BF05_ARCHIVIAZIONE_CON_BARCODE = 5,
            BF06_FATTURA_ELETTRONICA = 6,
            BF09_WORKFLOW_DOCUMENTALE = 9,
            BF10_INTEGRAZIONE_BUS = 10,
            BF13_INTEGRAZIONE_DOCEASY = 13,
            BF14_SICUREZZA_ESTESA = 14,
            BF15_ClientSBC = 15,
            BF16_PROTOCOLLO = 16,
            BF12_TERMINAL_SERVER = 12,
            BF_S_APP_SERVER = 17,
            BF18_PRIVACY_GDPR=18,
            BF94_BUNDLE_BF01_BF06_BF10_BFK = 94,
            BF96_BUNDLE_BF01_BF06_BF10 = 98,
            BF_K_SDK = 99,
            NONE = 999,
            VISUALIZZATORE = BF00_VISUALIZZAZIONE, VISUALIZZAZIONE = BF00_VISUALIZZAZIONE,
            BASE = BF01_ARCHIVIAZIONE, modulo_base = BF01_ARCHIVIAZIONE, BusinessFile = BF01_ARCHIVIAZIONE, BFile = BF01_ARCHIVIAZIONE, ModuloArchiviazione = BF01_ARCHIVIAZIONE,
            RicercaEstesa = BF01_ARCHIVIAZIONE,
            OUTLOOK = BF03_ARCHIVIAZIONE_EMAIL, BF03 = BF03_ARCHIVIAZIONE_EMAIL, IntegrazioneOutlook = BF03_ARCHIVIAZIONE_EMAIL, ArchiviazioneMail = BF03_ARCHIVIAZIONE_EMAIL,
            MailFissaEmailFissa = BF03_ARCHIVIAZIONE_EMAIL, pec = BF03_ARCHIVIAZIONE_EMAIL,
            CONSERV_SOST = BF04_FIRMA_DIGITALE, FIRMA_DIGITALE = BF04_FIRMA_DIGITALE, FIRMADIGITALE = BF04_FIRMA_DIGITALE, DigitalSign = BF04_FIRMA_DIGITALE, Firma = BF04_FIRMA_DIGITALE,
            Firmatario = BF04_FIRMA_DIGITALE, FIRMA_DIGIT_ARCH_SOSTITUTIVA = BF04_FIRMA_DIGITALE, ARCHSOST = BF04_FIRMA_DIGITALE, ARCH_SOST = BF04_FIRMA_DIGITALE,
            ArchSostitutiva = BF04_FIRMA_DIGITALE, Conservazione = BF04_FIRMA_DIGITALE, VerificaConservazione = BF04_FIRMA_DIGITALE, TSP = BF04_FIRMA_DIGITALE,
            FirmaLetteUffConMarcheTemporali = BF04_FIRMA_DIGITALE, genSignatureServerHR = BF04_FIRMA_DIGITALE,
            BARCODE = BF05_ARCHIVIAZIONE_CON_BARCODE, ArchiviazioneBarcode = BF05_ARCHIVIAZIONE_CON_BARCODE, BARCODEREADER = BF05_ARCHIVIAZIONE_CON_BARCODE,
            CONSERV = BF06_FATTURA_ELETTRONICA, FATTEL = BF06_FATTURA_ELETTRONICA, FATTURAZIONE_ELETTRONICA = BF06_FATTURA_ELETTRONICA, B06 = BF06_FATTURA_ELETTRONICA,
            AbilitaFatturazioneElettronica = BF06_FATTURA_ELETTRONICA, BoxFatture = BF06_FATTURA_ELETTRONICA,
            DOCFLOW = BF09_WORKFLOW_DOCUMENTALE, WORKFLOW = BF09_WORKFLOW_DOCUMENTALE, WorkFlow = BF09_WORKFLOW_DOCUMENTALE, Flussi = BF09_WORKFLOW_DOCUMENTALE, FLUSSI = BF09_WORKFLOW_DOCUMENTALE,
            BUSINESSEASY = BF10_INTEGRAZIONE_BUS, BUSINESS = BF10_INTEGRAZIONE_BUS, IntegrazioneBusiness = BF10_INTEGRAZIONE_BUS, AbilitaIntegrazioneBusiness = BF10_INTEGRAZIONE_BUS,
            AbilitaIntegrazione = BF10_INTEGRAZIONE_BUS, BUSCONNESSIONI = BF10_INTEGRAZIONE_BUS, Integrazione = BF10_INTEGRAZIONE_BUS, NTS_DatiBase = BF10_INTEGRAZIONE_BUS,
            IntegrazioneGestionaleCommesse = BF10_INTEGRAZIONE_BUS, IntegrazioneGestionaleMagazzino = BF10_INTEGRAZIONE_BUS, IntegrazioneGestionaleProtocollo = BF10_INTEGRAZIONE_BUS,
            TERMINAL = BF12_TERMINAL_SERVER,
            DOCEASY = BF13_INTEGRAZIONE_DOCEASY, ModuloDocEasy = BF13_INTEGRAZIONE_DOCEASY,
            SICUREZZAAV = BF14_SICUREZZA_ESTESA,
            CLIENTSBC = BF15_ClientSBC, AbilitaFunzioniGestioneSBC = BF15_ClientSBC,
            PROTOCOLLO = BF16_PROTOCOLLO, Protocollo = BF16_PROTOCOLLO, GestioneProtocollo = BF16_PROTOCOLLO, IntegrazioneProtocollo = BF16_PROTOCOLLO,
            APPSERVER = BF_S_APP_SERVER,
            GDPR = BF18_PRIVACY_GDPR, Gdpr = BF18_PRIVACY_GDPR, Modulo_GDPR = BF18_PRIVACY_GDPR,
            CONSERV_FATTELETT = BF94_BUNDLE_BF01_BF06_BF10_BFK,
            CONSERV_FATTELETT_SENZAFIRMADIGITALE = BF96_BUNDLE_BF01_BF06_BF10,
            SDK = BF_K_SDK, BUSINESSFILESDK = BF_K_SDK,
            NONDEFINITA = NONE,
            /// <summary>
            /// Starts a run at 100 in which each following name adds one: B is 101, B_SOSP 102,
            /// Fascicoli 106 and _bAllegati 122, and fascicoli names 106 again. Inserting a name
            /// inside this run shifts every later value.
            /// </summary>
            AbilitaFunzioniGestione = 100, B, B_SOSP, BF_CRYPT, ChiamataOCX, EsportaDocumenti, Fascicoli, GEST_LOTTI, GRIGLIE, GestionaleDocumentale, GestioneDistinteDiPagamento,
            IntegrazioneXML, Lettura, MMO, MODIFICADOCDAGUIDAUTENTEPOPOPERTIES, MODIMPROFACILE, PreserveIncrementale, TOLOTTI, TorroTia, WorkManagerTesti, integrazionewebex,
            _bNotifiche, _bAllegati, fascicoli = Fascicoli
        }
        /// <summary>
        /// Five values, 0 to 4; every alias maps onto one of them, for example BATCH equals
        /// SCHEDULAZIONE (2) and Chiudi equals INDEFINITA (4).
        /// </summary>
        public enum enumTipoProvenienzaLog { INTERFACCIA, SDK , SCHEDULAZIONE, OUTLOOK, INDEFINITA,
            BF = INTERFACCIA, Applicazione = INTERFACCIA, Utente = INTERFACCIA, MENU = INTERFACCIA, desktop = INTERFACCIA, PC = INTERFACCIA, LOG_FROM_GUI_SERVER = INTERFACCIA,
            NoSchedulazione = INTERFACCIA, DaIntegrazioneSDK = SDK, FromGestionale = SDK,
            Schedulazione = SCHEDULAZIONE, FromSchedulazione = SCHEDULAZIONE, schedulatore = SCHEDULAZIONE, BATCH = SCHEDULAZIONE, batch = SCHEDULAZIONE, FromBatch = SCHEDULAZIONE,
            Servizio = SCHEDULAZIONE, PJ_FE_ControllaNotifiche = SCHEDULAZIONE, Outlook = OUTLOOK,
            Altro = INDEFINITA, AggiornaDb = INDEFINITA, Framework = INDEFINITA, Autenticazione = INDEFINITA, Chiudi = INDEFINITA };
        /// <summary>
        /// BF aliases PGM_BUSINESSFILE (0). CE has no initializer and follows BF, so it is 1, equal
        /// to PGM_GISFILE, and Scanner is 2, equal to PGM_DOCUMENTALEGENERICO.
        /// </summary>
        public enum enumTipoProgramma { PGM_BUSINESSFILE, PGM_GISFILE, PGM_DOCUMENTALEGENERICO, BF = PGM_BUSINESSFILE, CE, Scanner };
        public enum enumTipoCartella { indicizzati, FIRMATI };
        /// <summary>
        /// Stile_interfaccia, Colonna, Rigore and Default_yesno each have a single member with
        /// value 0, which a field of these types holds by default.
        /// </summary>
        public enum Stile_interfaccia { GENERICO };
        public enum Colonna { Colonna1 };
        public enum Rigore { Alto };
        public enum Default_yesno { DEFAULT_YES };
        /// <summary>
        /// RISPOSTA_SI is 0, the default, and RISPOSTA_NO is 1.
        /// </summary>
        public enum enumListConferma { RISPOSTA_SI, RISPOSTA_NO };
    }
}
