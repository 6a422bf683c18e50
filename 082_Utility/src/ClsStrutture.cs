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
    public class ClsStrutture
    {

 
        public static string ToDescriptionStringOld(enumEventoLog val)
        {
            System.ComponentModel.DescriptionAttribute[] attributes = (System.ComponentModel.DescriptionAttribute[])val.GetType().GetField(val.ToString()).GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false);
            if (attributes.Length == 0)
            { return string.Empty; }
            else
            { return attributes[0].Description; }
        }

        public static string GetDescriptionFromEnumValue(Enum value)
        {
            FieldInfo fi = value.GetType().GetField(value.ToString());

            System.ComponentModel.DescriptionAttribute attributes =
                (System.ComponentModel.DescriptionAttribute)fi.GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false).SingleOrDefault();
            if (attributes != null)
                return attributes.Description;
            return value.ToString();
        }

        #region GESTIONE IMPOSTAZIONI GENERALI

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
        
        public enum enumMessaggeType { MESSAGGEBOX = 0, ARRAY_DI_MESSAGGI = 1, LOG_DI_MESSAGGI = 2 }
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
            STAMPA_HTML
        }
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
            EXPORT = 9
        };
        public enum enumTipoCancellazione
        {
            CancellaTutteRevisioni,
            CancellaRevisioneCorrente,
            ChiediUtente
        };
        public enum enumFlagBrowseForFile
        {
            BFF_ESPLORA_HELP_NASCONDISOLALETTURA = 0
        }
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
        public enum enumProvenienzaChiamataDirittiLotti { DA_LOTTI, DA_GRUPPI }
        public enum enumNavigazioneRecordset
        {
            MOVE_FIRST = 0,
            MOVE_PREV = 1,
            MOVE_NEXT = 2,
            MOVE_LAST = 3
        }
        public enum enumOggettiPerDiritti
        {
            DIRITTI_SU_TABELLABASE = 0,
            DIRITTI_SU_CATEGORIA = 1,
            DIRITTI_SU_FASCICOLO = 2
        }
        public enum enumProvenienzaZoom
        {
            TABELLEBASE = 0,
            CATEGORIE = 1,
            FASCICOLI = 2
        }
        public enum enumTipoVisualizzazione
        {
            NON_SPECIFICATO = -1,

            GHOST = 1,
            BYTE_MEM = 3
        }
        public enum enumZoomVisualizzatore
        {
            ZOOM_NON_SPECIFICATO = -500,
            ZOOM_FIT = -999,
            ZOOM_MAX_WIDTH = -1002,
            ZOOM_MAX_HEIGHT = -1003,
            ZOOM_DIM_REALI = -501
        }

        public enum enumStatoLotto
        {
            LT_NON_VALIDO = 0,
            LT_APERTO = 1,
            LT_CHIUSO = 2,
            LT_FIRMATO = 3
        }
        public enum enumPermessiLotto
        {
            PL_NESSUNO = 0,
            PL_GESTIONE = 1,
            PL_FIRMA = 2,
            PL_COMPLETI = 3
        }
        public enum enumTipologiaProgressivo
        {
            TESTATA_TABELLABASE,
            RECORD_TABELLABASE,
            TESTATA_CATEGORIA,
            RECORD_CATEGORIA,
            TESTATA_FASCICOLI,
            RECORD_BUS_SALVATAGGIODOC,
            CODICE_LOTTO
        }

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
        public enum enumDirezioni
        {
            SU,
            GIU
        };
        public enum enumOperazione { Insert, Update, Delete };
        public enum enumTipoDiOggetto { ANAGRAFE, CATEGORIA, FASCICOLO };
        public enum enumTipoInserimentoTabellaBaseInProspettiva { NUOVO_GRUPPO, MODIFICA_GRUPPO_INSERITO };
        public enum enumPermessi { NESSUN_PERMESSO = 0, LETTURA = 1, LETTURA_COPIA_FILE = 2, SCRITTURA_LETTURA = 3, LETTURA_DOC = 4 };
        public enum enumTipoErrore { ATTENZIONE, ERRORE, INFORMAZIONE };
        public enum enumTipoFunzione { MODIFICA_STRUTTURA_ANAGRAFE, ELIMINAZIONE_TABELLA_BASE, ALIMENTA_TABELLA_BASE, CREA_MODELLO_EXCEL_ANAGRAFE, MODIFICA_STRUTTURA_CATEGORIA = 5, ELIMINAZIONE_CATEGORIA, INDICIZZA_CATEGORIA, RICERCA_MODIFICA_DOCUMENTI, FILTRO_CATEGORIE_IN_FASCICOLI };
        public enum enumTipoAperturaFormFascicoli { APERTURA, FASCICOLAZIONE_DA_RICERCA_DOCUMENTI, FASCICOLAZIONE_DA_RICERCA_ESTESA, FASCICOLAZIONE_DA_INDICIZZAZIONE };
        public enum enumTipoGestioneAlberoRicerca { SELEZIONE_CAMPI, RISULTATO_RICERCA };

        public enum enumTipoGestioneStrutturaTabellaBase { NUOVA_TABELLA, MODIFICA_STRUTTURA_TABELLA }
        public enum enumTipoGestioneStrutturaProspettiva { NUOVA_PROSPETTIVA, MODIFICA_STRUTTURA_PROSPETTIVA }
        public enum enumMacrotipologiaGestioneProspettiva { INSERIMENTO_IN_PROSPETTIVA_A_FORM, RICERCA_MODIFICA_IN_PROSPETTIVA };
        public enum enumTipoAperturaProspettiva { INS, RICMOD };
        public enum enumTipoCaricamentoFiles { CARICA_FILES_DA_INSERIMENTO, CARICA_FILES_DA_MODIFICA, CARICA_FILES_DA_SALVATAGGIO, CARICA_FILES_DA_CAMBIO_CARTELLA };
        public enum enumTipoScollegamento { CANCELLAZIONE, MODIFICA };
        public enum enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie { DA_GRUPPI, DA_DITTE, DA_OGGETTO_VERSO_GRUPPI, DA_OGGETTO_VERSO_DITTE };
        public enum enumProvenienzaChiamataMascheraDirittiGruppiDitte { DA_GESTIONE_GRUPPI, DA_GESTIONE_DITTE };
        public enum enumDirezioneFunzione { ENTRATA, uscita };
        public enum FormChiamante { Nessuna, Fascicoli, SDK, Ricerca, Indicizzazione, Lotti, RicercaEstesa, ConsolleWorkFlow }
        public enum enumProvenienzaSalvataggio { INSERIMENTO_STANDALONE, MODIFICA_STANDALONE, INSERIMENTO_FROM_SDK , MODIFICA_DA_SDK, NUOVO_DA_ARCHIVIAZIONE_AUTOMATICA}
        public enum Prefisso { P_, T_, BUS_ }
        public static Prefisso GetPrefissoCategoria() { return Prefisso.P_; }
        public static Prefisso GetPrefissoTabellaBase() { return Prefisso.T_; }
        public enum enumProvenienzaAlimentaTabelleBase { DOCUMENTI, TABELLEBASE };
        public enum enumTipoStringaDaValori { PER_INSERT, PER_WHERE_DI_SELECT, PER_SET_UPDATE, PER_SET_UPDATE_NULL };
        public enum enumProvenienzaFormSeleziona { TIPIFILEGESTITI, ASSOCIAZIONEGRUPPIUTENTI, UTENTE, GRUPPI, DATABASE_BUSINESS, ASSOCIAZIONE_CATEGORIAOGGETTO };
        public enum enumProvenienzaFormAssociazioneGruppi { UTENTI, GRUPPI };
        public enum enumProvenienzaFormRichiestaPassword { IMPOSTANUOVAPASSWORDLOGIN, VALIDAPASSWORD, CONFERMA_CON_PASSWORD, IMPOSTAPASSWORD };
        public enum enumTipoImpostazionePassword { NUOVA_PASSWORD, CAMBIA_PASSWORD, CONFERMA_PASSWORD };
        public enum enumTipoStringaRes { RES_STR_NOMEPROGRAMMA };
        public enum enumTipoBitmapRes { RES_BMP_SFONDOPROGRAMMA };
        public enum enumTipoTabella { ANAGRAFE, CATEGORIA };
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
            NONE = 999
        }
        public enum enumTipoProvenienzaLog { INTERFACCIA, SDK , SCHEDULAZIONE, OUTLOOK, INDEFINITA};
        public enum enumTipoProgramma { PGM_BUSINESSFILE, PGM_GISFILE, PGM_DOCUMENTALEGENERICO };
        public enum enumTipoCartella { indicizzati, FIRMATI };
    }
}
