/*
 * Runs the scheduled electronic-invoice flows for every configured ditta. These flows import and
 * send issued invoices, poll their delivery notifications, and download, split, protocol and
 * archive received ones, either through the DOC provider's web API or through PEC mailboxes fed by
 * SDI. Each public SDK_Elabora* entry point initializes oSdk, takes a run semaphore under
 * ApplicationDirectory\VELTADEX_FE_Gateway, reads the ClsFE_Parametri list and drives the
 * protected helpers; its finally block releases the semaphore and stamps ULTIME_ELABORAZIONI.xml.
 * Progress goes to a daily text log and to two XML journals, FATTURE_EMESSE.xml and
 * FATTURE_RICEVUTE.xml, keyed by invoice name. Per-ditta values such as GetDittaBfCod, IsPubbAmm
 * and the PEC and API credential fields are instance state, so each entry point sets them before
 * calling the helpers that read them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using IntegrazioneSdk;
using GestoreFramework;
using Utility;
using System.Xml;
using GestoreFiles;
using ZalvoLia;
using NTSConvPdf;
using System.IO;
using static Utility.ClsStrutture;
using Newtonsoft.Json;
using System.Net;
using System.Xml.Serialization;
using System.Reflection;
using Newtonsoft.Json.Linq;
using GestoreMessaggi;
using System.Security.Cryptography;
using FattElettr_1_2;
using System.Threading;

namespace VELTADEX.Dll
{
    public partial class FEGateway : IFE_Gateway, IDisposable
    {
        #region Constants
        #region Costanti Parametri/LOG
        /// <summary>
        /// Settings file beside the executable. SDK_GetSetting and SDK_SetSetting load it from disk
        /// on every call. When the constructor runs, CreaFileLog and AggiornaSchemaLog create it if
        /// missing and add any absent key with its default value.
        /// </summary>
        protected const string FILE_PARAMETER = "ElreVan_Gui.xml";
        /// <summary>
        /// XML journals kept under FE Log. FATTURE_RICEVUTE.xml holds one fattura node per received
        /// invoice or lot body, and FATTURE_EMESSE.xml one per issued invoice.
        /// ULTIME_ELABORAZIONI.xml holds one timestamped element per flow: dt_fa, dt_na, dt_fp and
        /// dt_np.
        /// </summary>
        protected const string FILE_LOGS_FE_RICEVUTE = "FATTURE_RICEVUTE.xml";
        protected const string FILE_LOGS_FE_EMESSE = "FATTURE_EMESSE.xml";
        protected const string FILE_LOGS_ULTIME_ELABO = "ULTIME_ELABORAZIONI.xml";
        #endregion
        #region Costanti Semaforo
        /// <summary>
        /// Semaphore files in the root folder. The GES files are only tested by
        /// ControlloSemaforoBloccoElaborazione, and their presence blocks a run. The BF files are
        /// created at the start of a run and deleted in its finally block. The _A pair belongs to
        /// FE_RICEVUTE and the _V pair to FE_EMESSE.
        /// </summary>
        protected const string SEMAFORO_BLOCCO_GES_ACQUISTI = "BLOCCO_GES_A.txt";
        protected const string SEMAFORO_BLOCCO_BF_ACQUISTI = "BLOCCO_BF_A.txt";

        protected const string SEMAFORO_BLOCCO_GES_VENDITE = "BLOCCO_GES_V.txt";
        protected const string SEMAFORO_BLOCCO_BF_VENDITE = "BLOCCO_BF_V.txt";
        #endregion
        #region Cartelle
        /// <summary>
        /// Folder names combined under ApplicationDirectory\VELTADEX_FE_Gateway. FE Emesse is
        /// scanned for issued invoices to import. The Elaborate and Scartate folders receive moved
        /// or copied files, and FE Log holds the text and XML logs.
        /// </summary>
        protected const string FOLDER_ROOT = "VELTADEX_FE_Gateway";
        protected const string FOLDER_EMESSE = "FE Emesse";
        protected const string FOLDER_RICEVUTE = "FE Ricevute";
        protected const string FOLDER_EMESSE_ELABORATE = "FE Emesse Elaborate";
        protected const string FOLDER_RICEVUTE_ELABORATE = "FE Ricevute Elaborate";
        protected const string FOLDER_EMESSE_SCARTATE = "FE Emesse Scartate";
        protected const string FOLDER_RICEVUTE_SCARTATE = "FE Ricevute Scartate";
        protected const string FOLDER_LOGS = "FE Log";
        /// <summary>
        /// __temp is created hidden under the root. Its FE Ricevute and FE Notifiche subfolders,
        /// each with an Sdi child, are emptied at the start of every download, so nothing placed
        /// there survives into the next read.
        /// </summary>
        protected const string FOLDER_HIDDEN_TMP = "__temp";
        protected const string FOLDER_HIDDEN_TMP_SDI = "Sdi";
        protected const string FOLDER_HIDDEN_NOTIFICHE_EMESSE = "FE Notifiche";
        protected const string FOLDER_HIDDEN_NOTIFICHE_RICEVUTE = "FE Ricevute";
        #endregion
        #region Stato Elaborazione Fepa.XML LOG
        /// <summary>
        /// Values written into the stato element of the XML journals. KO is written first as a
        /// provisional state for each invoice and is overwritten with OK once a later step
        /// succeeds.
        /// </summary>
        protected static class StatoElabFepaLog
        {
            public const string OK = "OK";
            public const string KO = "KO";
            public const string K1 = "K1"; //Fepa.XML:Errore nell'invio con successo della fattura elettronica emessa. Eliminata dalla consolle Fepa.xml
        }
        #endregion
        #endregion ____________________________________________________________
        #region Local variables
        /// <summary>
        /// Directory dell'eseguibile
        /// </summary>
        protected readonly string ApplicationDirectory;
        /// <summary>
        /// SDK BusinessFile
        /// </summary>
        protected IntegrazioneSdk.ClsIntegrazioneSdk oSdk;

        //PEC - Parametri
        private string codDest, codTrasm, nomeXmlCert, imapAddress, userPec, pwdPec, mailbox, indirizzoPec, indirizzoSdi, strPreavvisoNonConsegna, smtpAddress;
        /// <summary>
        /// These fields, together with the string fields above, hold the current ditta's PEC and
        /// SDI parameters. LeggiParametriFattElettrRicevutePecSdi and
        /// LeggiParametriFattElettrEmessePecSdi overwrite them per ditta, and the LetturaNotifiche*
        /// methods read whatever was last stored, so the parameter reader must run first for the
        /// same ditta. Numbers go through Convert.ToInt32, so a null source value becomes 0, which
        /// the &gt; 0 checks in those readers reject.
        /// </summary>
        private int imapPort, maxDimInBytes, protSmtp, smtpPort;
        /// <summary>
        /// Set by a successful CREA in ControlloSemaforoBloccoElaborazione and cleared by ELIMINA.
        /// ELIMINA deletes the BF semaphore file only while this flag is set. A run that failed to
        /// acquire the semaphore therefore leaves a file created by another run in place.
        /// </summary>
        private bool semaforoCreato;
        /// <summary>
        /// Credentials and base URL for the DOC provider API.
        /// LeggiParametriFattElettrRicevuteDocEasy sets them, and LoginApiDocEasy and the other API
        /// methods build their URIs and requests from them.
        /// </summary>
        private string userApiDocEasy, pwdApiDocEasy, urlApiDocEasy;
        #endregion
        #region Constructors
        /// <summary>
        /// Constructor
        /// </summary>
        public FEGateway()
        {
            //Parametri Generali
            semaforoCreato = false;
            // Defaults for the optional DOC behaviours. The full re-download of received invoices
            // is off, ElaboraTuttiStatiFeemDoceasy is passed as elaboraTuttiStati to the consolle
            // read, and the status loop after issued-invoice processing is enabled.
            ElaboraFepaMancantiDoceasy = false;
            ElaboraTuttiStatiFeemDoceasy = false;
            SaltaControlloStatoDocEasy = false;
            // Starts on FE_EMESSE, so any SDK_ScriviLog call made before a run picks its flow goes
            // to the FE_EMESSE_ log file.
            ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_EMESSE;

            oSdk = new ClsIntegrazioneSdk();

            // Folders, settings and logs are all resolved against the entry assembly's folder
            // rather than the current working directory.
            ApplicationDirectory = Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location);

            string error;
            // Creates the folder tree and seeds the XML files. The error text is discarded here,
            // so a failure only shows up later when a file or folder is missing.
            SDK_CreaRootCartelle(out error);
        }
        #endregion
        #region Proprieta
        #region Parametri Generali
        /// <summary>
        /// Each setting property reloads ElreVan_Gui.xml through SDK_GetSetting, with nothing
        /// cached, so edits to the file apply to the next read. Convert.ToInt32 and
        /// Convert.ToBoolean turn a missing key (null) into 0 or false, but an empty element makes
        /// them throw FormatException.
        /// </summary>
        public string Setting_Username { get { return SDK_GetSetting("username"); } }
        public string Setting_Password { get { return SDK_GetSetting("password"); } }
        public string Setting_Ditta { get { return SDK_GetSetting("ditta"); } }
        public string Setting_PathCartellaLavoro { get { return SDK_GetSetting("path_cartella_lavoro"); } }
        /// <summary>
        /// Integer settings follow the same rule. For example, intervallo_min_fatture stored as
        /// "30", the seeded default, returns 30.
        /// </summary>
        public int Setting_IntervalloMinFatture { get { return Convert.ToInt32(SDK_GetSetting("intervallo_min_fatture")); } }
        public int Setting_IntervalloMinFattureRic { get { return Convert.ToInt32(SDK_GetSetting("intervallo_min_fatture_ricevute")); } }
        public int Setting_NumeroGiorniIndieFattureSdiPecEmesse { get { return Convert.ToInt32(SDK_GetSetting("numero_gg_indietro_fatture_sdi_pec_emesse")); } }//C'è una copia corrispondente nell'xml di configurazione e nel file senza EMESSE
        /// <summary>
        /// Every flow compares this with EnumTipoDriverFornitore.DOC (2). Any other value,
        /// including 0 from a missing key, selects PEC. SDK_ElaboraFattureRicevute also uses it to
        /// pick the provider for received invoices.
        /// </summary>
        public int Setting_IdProviderInvioFattureEmesse { get { return Convert.ToInt32(SDK_GetSetting("id_provider_invio_fatture_emesse")); } }
        /// <summary>
        /// When true, InvioFattElettEmesse never sends through PEC and only moves the file. The
        /// seeded default is "True".
        /// </summary>
        public bool Setting_FirmaFattElettrEmessa { get { return Convert.ToBoolean(SDK_GetSetting("firma_fatt_elettr_emesse")); } }
        /// <summary>
        /// Seconds to sleep before each PEC send. For example, 5 gives Thread.Sleep(5000); 0, the
        /// seeded default, skips the pause.
        /// </summary>
        public int Setting_IntervalloRitSecInvioFattureEmessa { get { return Convert.ToInt32(SDK_GetSetting("intervallo_ritardo_sec_invio_fatture")); } }

        //FE RICEVUTE
        public int Setting_IdCategFeRicevute { get { return Convert.ToInt32(SDK_GetSetting("id_categ_fe_ricevute")); } }
        /// <summary>
        /// Field numbers passed unchanged to ArchiviaAutomaticamenteInBF as numCampoAnnoProtocollo
        /// and numCampoNumProtocollo, both from AnalizzaFatture and from the Scartate retry.
        /// </summary>
        public int Setting_NumCampoAnnoProtocollo { get { return Convert.ToInt32(SDK_GetSetting("numcampo_anno_protocollo")); } }
        public int Setting_NumCampoNumeroProtocollo { get { return Convert.ToInt32(SDK_GetSetting("numcampo_numero_protocollo")); } }
        /// <summary>
        /// Number of days of mail to scan back from today in
        /// LetturaNotificheFattElettrRicevutePecSdi. The EMESSE key plays the same role for
        /// issued-invoice notifications.
        /// </summary>
        public int Setting_NumeroGiorniIndieFattureSdiPecRicevute { get { return Convert.ToInt32(SDK_GetSetting("numero_gg_indietro_fatture_sdi_pec_ricevute")); } }//C'è una copia corrispondente nell'xml di configurazione e nel file senza RICEVUTE
        /// <summary>
        /// When true, AnalizzaFatture also archives every extracted invoice body through
        /// ArchiviaAutomaticamenteInBF. The seeded value is "False".
        /// </summary>
        public bool Setting_ArchiviaFepaBf
        {
            get
            {
                return Convert.ToBoolean(SDK_GetSetting("archivia_fepa_bf"));
            }
        }
        #endregion
        #region Impronta Informatica DITTE - Parametri Vari
        /// <summary>
        /// When true, GestException raises a visible message through ClsGestioneMessaggi as well as
        /// writing it to the log.
        /// </summary>
        public bool GetWindowStateNormal { get; set; }
        /// <summary>
        /// Current ditta, overwritten at the top of each per-ditta loop iteration. Helpers read it
        /// in place of a parameter, so a helper called after a loop sees the last ditta processed.
        /// </summary>
        public string GetDittaBfCod { get; set; }
        public string GetDittaBfDescr { get; set; }
        /// <summary>
        /// File name of the current text log. It is set on every non-empty SDK_ScriviLog call and
        /// recorded in the log element of the XML journals. It is null until the first such call.
        /// </summary>
        public string GetNomeFileLog { get; private set; }
        /// <summary>
        /// Cessionario identifiers of the current ditta, set in SDK_ElaboraFattureRicevute.
        /// AnalizzaFatture compares them with the cessionario of each received invoice. The VAT
        /// form is IdPaese plus IdCodice, so IT plus 01234567890 gives IT01234567890.
        /// </summary>
        public string GetCessionarioCommPivaDittaImpInf { get; set; }
        public string GetCessionarioCommCodFiscDittaImpInf { get; set; }
        /// <summary>
        /// True when the ditta's Passive_CodDest has six characters (see IsCodUffPa). It is passed
        /// to the consolle read and to both PEC mailbox reads.
        /// </summary>
        public bool IsPubbAmm { get; set; }//Bool di appoggio
        #endregion
        #region Parametri per DocEasy
        /// <summary>
        /// ElaboraFepaMancantiDoceasy requests the full received-invoice list from provider id 0
        /// and then drops the invoices already imported. ElaboraTuttiStatiFeemDoceasy is passed as
        /// elaboraTuttiStati to the consolle read. SaltaControlloStatoDocEasy skips the status loop
        /// that follows ElaboraFattureEmesse.
        /// </summary>
        public bool ElaboraFepaMancantiDoceasy { get; set; }
        public bool ElaboraTuttiStatiFeemDoceasy { get; set; }
        public bool SaltaControlloStatoDocEasy { get; set; }
        #endregion
        #region Semaforo
        /// <summary>
        /// Flow of the current run. It picks which semaphore pair is used and prefixes the text log
        /// name, for example FE_RICEVUTE_&lt;d&gt;_&lt;M&gt;_&lt;yyyy&gt;.txt. Each entry point
        /// sets it before writing its first log line.
        /// </summary>
        protected EnumTipoElabSemaforo ImpostaFlussoElabDati { get; set; }
        #endregion
        #endregion ____________________________________________________________
        #region Enums
        #region Tipo di collegamento con il provider invio fatture elettroniche emesse
        /// <summary>
        /// Tipo di collegamento con il provider invio fatture elettroniche
        /// </summary>
        public enum EnumTipoDriverFornitore
        {
            /// <summary>
            /// The numeric values matter. Setting_IdProviderInvioFattureEmesse is compared with
            /// (int)DOC, so 2 means DOC and every other number falls back to PEC.
            /// </summary>
            PEC = 1,
            DOC = 2
        }
        #endregion
        #region Tipo del processo di elaborazione
        /// <summary>
        /// Tipo del processo di elaborazione (file semaforo)
        /// </summary>
        public enum EnumTipoElabSemaforo
        {
            /// <summary>
            /// The member name, not the number, appears in the text log file name, because
            /// SDK_ScriviLog concatenates the enum value as a string.
            /// </summary>
            FE_RICEVUTE = 1,
            FE_EMESSE = 2
        }
        #endregion
        #region Enumeratore da utilizzare nelle chiamate dei gestori dei semafori
        /// <summary>
        /// Enumeratore da utilizzare nelle chiamate al gestore dei semafori
        /// </summary>
        protected enum EnumTipoOperSemaforo
        {
            /// <summary>
            /// CREA acquires the run semaphore and ELIMINA releases it. Every entry point calls
            /// ControlloSemaforoBloccoElaborazione with CREA after initialization and with ELIMINA
            /// in its finally block.
            /// </summary>
            CREA = 1,
            ELIMINA = 2
        }
        #endregion
        #endregion ____________________________________________________________
        #region OverLoad From Interface

        #region Methods Di Tipo BOOLEANI

        #region SDK_ELABORAZIONE
        /// <summary>
        /// SDK_ElaboraFattureEmesse
        /// </summary>
        /// <param name="err"></param>
        public bool SDK_ElaboraFattureEmesse(out string err)
        {
            // default of a List is null. It stays null if initialization or the semaphore fails
            // before the parameter read.
            List<ClsFE_Parametri> fe_parametri = default(List<ClsFE_Parametri>);
            err = null;
            try
            {
                //Inizio elaborazione
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_EMESSE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                // Each step runs only when the previous one succeeded. A failing step leaves its
                // message in err and skips the rest, while the finally block still releases the
                // semaphore and stamps the timestamp file.
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {
                    // A GES semaphore makes this return false with err still null, so the method
                    // then returns true without processing anything. A BF semaphore held by
                    // another run returns false with a message.
                    if (ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                    {
                        //Lettura Configurazioni Ditte Impronta Informatica
                        if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                        {
                            SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                            // Imports and sends every file in FE Emesse first. The per-ditta
                            // status loop below runs only when that whole pass returned true.
                            if (ElaboraFattureEmesse(fe_parametri, out err))
                            {
                                SDK_ScriviLog("ElaboraFattureEmesse(). Elaborazione fatture elettroniche attive completata con successo");
                                //Controllo stato DocEasy
                                if (!SaltaControlloStatoDocEasy)
                                {
                                    // Each iteration overwrites err through the out parameters of
                                    // its calls. The value tested after the loop is therefore the
                                    // one left by the last ditta; earlier ditte's errors survive
                                    // only in the per-ditta log line.
                                    foreach (ClsFE_Parametri rfe_parametri in fe_parametri)
                                    {
                                        GetDittaBfCod = rfe_parametri.DittaBfCod;
                                        GetDittaBfDescr = rfe_parametri.DittaBfDescr;
                                        IsPubbAmm = IsCodUffPa(rfe_parametri.Passive_CodDest);
                                        // Depends only on the global setting, so every ditta in
                                        // one run uses the same provider.
                                        EnumTipoDriverFornitore enumTipoProvider = Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC) ? EnumTipoDriverFornitore.DOC : EnumTipoDriverFornitore.PEC;
                                        List<ClsFE_Consolle> fE_Consolle;
                                        //Doceasy
                                        if (enumTipoProvider == EnumTipoDriverFornitore.DOC && LeggiFattElettEmesseConsolle(GetDittaBfCod, Setting_Username, IsPubbAmm, ElaboraTuttiStatiFeemDoceasy, out fE_Consolle, out err))
                                        {
                                            SDK_ScriviLog("LeggiFattElettEmesseConsolle(). Lettura Fatt Elettr Emesse da consolle completata con successo");
                                            foreach (ClsFE_Consolle item in fE_Consolle)
                                            {
                                                var nomeFattura = Path.GetFileNameWithoutExtension(item.NomeFileOriginale);

                                                string statoDocEasy, errControllaStatoDocEasy;
                                                // Convert.ToInt32 on a null ID_Record gives 0.
                                                bool isOk = ControllaStatoDocEasy(GetDittaBfCod, Setting_Username, Convert.ToInt32(item.ID_Record), item.NomeFileOriginale, out statoDocEasy, out errControllaStatoDocEasy);
                                                if (isOk)
                                                {
                                                    SDK_ScriviLog("Fattura: " + item.NomeFileOriginale + ". Controllo stato Doceasy avvenuto con successo: " + statoDocEasy);
                                                    // With stato and descrizione null, only the
                                                    // archiviazione part of the FATTURE_EMESSE.xml node
                                                    // is written, and the processing state keeps its
                                                    // previous value.
                                                    SDK_ScriviFeemLog(nomeFattura, null, null, null, enumTipoProvider, statoDocEasy, DateTime.Now, GetNomeFileLog);
                                                }
                                                else err += Environment.NewLine + errControllaStatoDocEasy;
                                            }
                                        }
                                        //Fepa
                                        if (enumTipoProvider == EnumTipoDriverFornitore.PEC && LeggiParametriFattElettrEmessePecSdi(rfe_parametri, out err))
                                        {
                                            SDK_ScriviLog("LeggiParametriPecSdi(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                            if (ControllaNotifichePecSdi(GetDittaBfCod, Setting_Username, out err))
                                            {
                                                SDK_ScriviLog("ControllaNotifichePecSdi(). Controlla lettura Notifiche Fatt Elettr Emesse completata con successo");
                                            }
                                        }

                                        if (!String.IsNullOrEmpty(err)) SDK_ScriviLog("Errore elaborazione per ditta: " + GetDittaBfCod + ". " + err);
                                    }
                                }
                            }
                        }
                    }
                }

                // The returned bool is decided here, before finally runs. Text the finally block
                // appends to err still reaches the caller but does not change the result.
                return err == null ? true : false;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                //Controllo gestore semaforo del gestionale
                string errSemaforoG;
                // ELIMINA deletes the BF semaphore only if this instance created it. A failed
                // release is appended to err and logged.
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errSemaforoG))
                    if (!String.IsNullOrEmpty(errSemaforoG))
                    {
                        err += errSemaforoG;
                        SDK_ScriviLog(errSemaforoG);
                    }

                // SDK_ScriviLog ignores null or empty text, so a run that ends without errors
                // writes nothing here.
                SDK_ScriviLog(err);

                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);

                // Stamps dt_fa in ULTIME_ELABORAZIONI.xml with the current time and stato OK, or
                // KO with the error text when err is not empty.
                SDK_ScriviUltimoAggLog("dt_fa", err);            
            }
            // Reached only through the catch block, which has already put the exception text into
            // err.
            return false;
        }
        /// <summary>
        /// SDK_ElaboraNotificheFattureEmesse
        /// </summary>
        /// <param name="err"></param>
        public bool SDK_ElaboraNotificheFattureEmesse(out string err)
        {
            List<ClsFE_Parametri> fe_parametri = default(List<ClsFE_Parametri>);
            err = null;
            try
            {
                //Inizio elaborazione
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_EMESSE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                // Same initialization and semaphore sequence as SDK_ElaboraFattureEmesse, but no
                // file is imported. This entry point only refreshes the state of invoices already
                // issued.
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {
                    if (ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                    {
                        //Lettura Configurazioni Ditte Impronta Informatica
                        if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                        {
                            SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                            //Elaborazione
                            foreach (ClsFE_Parametri rfe_parametri in fe_parametri)
                            {
                                GetDittaBfCod = rfe_parametri.DittaBfCod;
                                GetDittaBfDescr = rfe_parametri.DittaBfDescr;
                                IsPubbAmm = IsCodUffPa(rfe_parametri.Passive_CodDest);
                                EnumTipoDriverFornitore enumTipoProvider = Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC) ? EnumTipoDriverFornitore.DOC : EnumTipoDriverFornitore.PEC;
                                List<ClsFE_Consolle> fE_Consolle;

                                //Doceasy
                                if (enumTipoProvider == EnumTipoDriverFornitore.DOC && LeggiFattElettEmesseConsolle(GetDittaBfCod, Setting_Username, IsPubbAmm, ElaboraTuttiStatiFeemDoceasy, out fE_Consolle, out err))
                                {
                                    SDK_ScriviLog("LeggiFattElettEmesseConsolle(). Lettura Fatt Elettr Emesse da consolle completata con successo");
                                    foreach (ClsFE_Consolle item in fE_Consolle)
                                    {
                                        var nomeFattura = Path.GetFileNameWithoutExtension(item.NomeFileOriginale);

                                        string statoDocEasy, errControllaStatoDocEasy;
                                        bool isOk = ControllaStatoDocEasy(GetDittaBfCod, Setting_Username, Convert.ToInt32(item.ID_Record), item.NomeFileOriginale, out statoDocEasy, out errControllaStatoDocEasy);
                                        if (isOk)
                                        {
                                            SDK_ScriviLog("Fattura: " + item.NomeFileOriginale + ". Controllo stato Doceasy avvenuto con successo: " + statoDocEasy);
                                            SDK_ScriviFeemLog(nomeFattura, null, null, null, enumTipoProvider, statoDocEasy, DateTime.Now, GetNomeFileLog);
                                        }
                                        else err += Environment.NewLine + errControllaStatoDocEasy;
                                    }
                                }
                                //Fepa
                                if (enumTipoProvider == EnumTipoDriverFornitore.PEC && LeggiParametriFattElettrEmessePecSdi(rfe_parametri, out err))
                                {
                                    SDK_ScriviLog("LeggiParametriPecSdi(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                    if (ControllaNotifichePecSdi(GetDittaBfCod, Setting_Username, out err))
                                    {
                                        SDK_ScriviLog("ControllaNotifichePecSdi(). Controlla lettura Notifiche Fatt Elettr Emesse completata con successo");
                                    }
                                }
                            }
                        }
                    }
                }

                // Success requires err to be null after the last ditta. Any status-check failure
                // appended above makes the result false.
                return err == null ? true : false;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                //Controllo gestore semaforo del gestionale
                string errSemaforoG;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errSemaforoG))
                    if (!String.IsNullOrEmpty(errSemaforoG))
                    {
                        err += errSemaforoG;
                        SDK_ScriviLog(errSemaforoG);
                    }

                SDK_ScriviLog(err);

                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);

                // Stamps dt_na instead of dt_fa.
                SDK_ScriviUltimoAggLog("dt_na", err);
            }
            return false;
        }
        /// <summary>
        /// SDK_ElaboraFattureRicevute
        /// </summary>
        /// <param name="err"></param>
        public bool SDK_ElaboraFattureRicevute(out string err)
        {
            List<ClsFE_Parametri> fe_parametri = default(List<ClsFE_Parametri>);
            err = null;
            // Received-invoice list from the DOC API. It is kept at method level so the finally
            // block can clear it even after an exception.
            List<DocumentoPassivoApiModel> notifiche = null;
            try
            {
                //Inizio elaborazione
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {
                    if (ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                    {

                        //Lettura Configurazioni Ditte Impronta Informatica
                        if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                        {
                            SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                            //Elaborazione
                            foreach (ClsFE_Parametri item in fe_parametri)
                            {
                                GetDittaBfCod = item.DittaBfCod;
                                GetDittaBfDescr = item.DittaBfDescr;
                                IsPubbAmm = IsCodUffPa(item.Passive_CodDest);
                                // An empty IdPaese plus IdCodice becomes "", so the comparison in
                                // AnalizzaFatture never meets a null on the ditta side. For
                                // example, IT plus 01234567890 yields IT01234567890.
                                GetCessionarioCommPivaDittaImpInf = String.IsNullOrEmpty(item.Cedente_IdPaese + item.Cedente_IdCodice) ? "" : item.Cedente_IdPaese + item.Cedente_IdCodice;
                                GetCessionarioCommCodFiscDittaImpInf = String.IsNullOrEmpty(item.Cedente_CodiceFiscale) ? "" : item.Cedente_CodiceFiscale;
                                // Reuses the issued-invoice provider setting, so one provider
                                // serves both directions.
                                EnumTipoDriverFornitore enumTipoProvider = Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC) ? EnumTipoDriverFornitore.DOC : EnumTipoDriverFornitore.PEC;

                                //Doceasy
                                if (enumTipoProvider == EnumTipoDriverFornitore.DOC && LeggiParametriFattElettrRicevuteDocEasy(item, out err))
                                {
                                    SDK_ScriviLog("LeggiParametriDocEasy(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                    string authorizationTokenDocEasy;
                                    if (LoginApiDocEasy(out authorizationTokenDocEasy, out err))
                                    {
                                        SDK_ScriviLog("LoginApiDocEasy(). Login completato con successo per ditta: " + GetDittaBfCod);
                                        // Passes IdCodice alone, without the country prefix.
                                        if (CambioClientiApiDocEasy(authorizationTokenDocEasy, item.Cedente_IdCodice, out err))
                                        {
                                            SDK_ScriviLog("CambioClientiApiDocEasy(). Impostazione P.Iva: " + item.Cedente_IdCodice + " su Ambiente DocEasy completato con successo per ditta: " + GetDittaBfCod);
                                            // With ElaboraFepaMancantiDoceasy the list starts from
                                            // provider id 0, and FiltraFattureNonElaborate then
                                            // removes names already imported. Without it, the list
                                            // starts from the next provider id stored for the
                                            // ditta.
                                            if (LeggiElencoFattureRicevuteDocEasy(authorizationTokenDocEasy, ref notifiche, ElaboraFepaMancantiDoceasy, out err))
                                            {
                                                SDK_ScriviLog("LeggiElencoFatturePassiveDocEasy(). Elenco fatture elettroniche passive completato. Count: " + notifiche.Count + " per ditta: " + GetDittaBfCod);
                                                if (ElaboraFepaMancantiDoceasy)
                                                    if (FiltraFattureNonElaborate(ref notifiche, out err))
                                                    {
                                                        SDK_ScriviLog("FiltraFattureNonElaborate(). Elaborazione fatture passive non ancora scaricate. Count: " + notifiche.Count + " per ditta: " + GetDittaBfCod);
                                                    }
                                                string cartellaLavoro;
                                                // Downloads each listed file into the emptied
                                                // __temp\FE Ricevute folder and stores the written
                                                // path on the item.
                                                if (LeggiFattureRicevuteDocEasy(authorizationTokenDocEasy, out cartellaLavoro, ref notifiche, out err))
                                                {
                                                    SDK_ScriviLog("LeggiFatturePassiveDocEasy(). Elaborazione fatture elettroniche passive completato. Count: " + notifiche.Count + " per ditta: " + GetDittaBfCod);
                                                    if (ImportaFattElettrRicevuteDocEasy(notifiche, out err))
                                                    {
                                                        SDK_ScriviLog("ImportaFattElettrRicevuteDocEasy(). Elaborazione fatture elettroniche passive completata con successo per ditta: " + GetDittaBfCod);
                                                    }
                                                }
                                            }
                                        }
                                    }

                                    // Only the DOC branch writes this per-ditta error line.
                                    if (!String.IsNullOrEmpty(err)) SDK_ScriviLog("Errore elaborazione per ditta: " + GetDittaBfCod + ". " + err);
                                }
                                //Fepa
                                if (enumTipoProvider == EnumTipoDriverFornitore.PEC && LeggiParametriFattElettrRicevutePecSdi(item, out err))
                                {
                                    SDK_ScriviLog("LeggiParametriPecSdi(). Lettura completata con successo per ditta: " + GetDittaBfCod);
                                    ZalvoLia.DatiNotifiche notifichePecSdi = null;
                                    string nMail = null;
                                    if (LetturaNotificheFattElettrRicevutePecSdi(ref notifichePecSdi, ref nMail, out err))
                                    {
                                        SDK_ScriviLog("LetturaNotificheDaSdiTramitePec(). Elenco fatture elettroniche passive da Sdi/Pec completato. Count: " + notifichePecSdi.notifichePec.Count + " per ditta: " + GetDittaBfCod);
                                        List<DatiNotificheSdi> notificheFatture, notifichePure;
                                        // Splits the SDI notifications into invoice metadata,
                                        // which are imported, and every other kind
                                        // (notifichePure), which this method does not use
                                        // afterwards.
                                        if (LetturaNotificheOggettoFattElettrRicevute(notifichePecSdi, out notificheFatture, out notifichePure, out err))
                                        {
                                            SDK_ScriviLog("LetturaNotificheFatture(). Elaborazione fatture elettroniche passive da Sdi/Pec completato. Count: " + notificheFatture.Count + " per ditta: " + GetDittaBfCod);
                                            if (ImportaFattElettrRicevutePecSdi(notificheFatture, out err))
                                            {
                                                SDK_ScriviLog("ImportaFatturePassive(). Elaborazione fatture elettroniche passive Sdi/Pec completata con successo per ditta: " + GetDittaBfCod);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                return err == null ? true : false;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                //Controllo gestore semaforo del gestionale
                string errSemaforoG;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errSemaforoG))
                    if (!String.IsNullOrEmpty(errSemaforoG))
                    {
                        err += errSemaforoG;
                        SDK_ScriviLog(errSemaforoG);
                    }

                // Clears the list for this run, even after an exception.
                if (notifiche != null)
                    notifiche.Clear();

                SDK_ScriviLog(err);

                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);

                // Stamps dt_fp.
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }
        /// <summary>
        /// SDK_ElaboraFattureRicevuteScartate
        /// </summary>
        /// <param name="err"></param>
        public bool SDK_ElaboraFattureRicevuteScartate(out string err)
        {
            List<ClsFE_Parametri> fe_parametri = default(List<ClsFE_Parametri>);
            err = null;
            try
            {
                // Shares the FE_RICEVUTE semaphore, so this run cannot overlap a received-invoice
                // run or a deletion.
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {
                    if (ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                    {
                        //Lettura Configurazioni Ditte Impronta Informatica
                        if (oSdk.SDK_FEGateway_GetParametriDitteImpInf(out fe_parametri, out err))
                        {
                            SDK_ScriviLog("LetturaParametriDitteImpInf(). Lettura dati Ditte Impronta Informatica completata con successo");
                            //Elaborazione
                            foreach (ClsFE_Parametri item in fe_parametri)
                            {
                                GetDittaBfCod = item.DittaBfCod;
                                GetDittaBfDescr = item.DittaBfDescr;
                                IsPubbAmm = IsCodUffPa(item.Passive_CodDest);
                                // Retries every file left in FE Ricevute Scartate for this ditta.
                                // A file is matched to the ditta through the database lookup
                                // inside.
                                if (ElaboraFattureRicevuteScartate(GetDittaBfCod, Setting_Username, out err))
                                {
                                    SDK_ScriviLog("ElaboraFattureRicevuteScartate(). Elaborazione fatture ricevute scartate completata con successo per ditta: " + GetDittaBfCod);
                                }
                            }
                        }
                    }
                }
                return err == null ? true : false;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                //Controllo gestore semaforo del gestionale
                string errSemaforoG;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errSemaforoG))
                    if (!String.IsNullOrEmpty(errSemaforoG))
                    {
                        err += errSemaforoG;
                        SDK_ScriviLog(errSemaforoG);
                    }

                SDK_ScriviLog(err);

                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);

                // Stamps dt_fp, the same element used by SDK_ElaboraFattureRicevute.
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }
        /// <summary>
        /// SDK_EliminaFatturaRicevuta
        /// </summary>
        /// <param name="nomeFattura"></param>
        /// <param name="err"></param>
        public bool SDK_EliminaFatturaRicevuta(string nomeFattura, out string err)
        {
            err = null;
            try
            {
                ImpostaFlussoElabDati = EnumTipoElabSemaforo.FE_RICEVUTE;
                SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {
                    if (ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.CREA, out err))
                    {
                        //Elaborazione
                        if (EliminaFatturaRicevuta(nomeFattura, out err))
                        {
                            SDK_ScriviLog("ElaboraFattureRicevuteScartate(). Elaborazione fatture ricevute eliminate completata con successo");
                        }
                    }
                }
                return err == null ? true : false;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                //Controllo gestore semaforo del gestionale
                string errSemaforoG;
                if (!ControlloSemaforoBloccoElaborazione(ImpostaFlussoElabDati, EnumTipoOperSemaforo.ELIMINA, out errSemaforoG))
                    if (!String.IsNullOrEmpty(errSemaforoG))
                    {
                        err += errSemaforoG;
                        SDK_ScriviLog(errSemaforoG);
                    }

                SDK_ScriviLog(err);

                SDK_ScriviLog("--------------------Exit(). Uscita dal processo" + Environment.NewLine);

                // Stamps dt_fp as well.
                SDK_ScriviUltimoAggLog("dt_fp", err);
            }
            return false;
        }
        #endregion

        #region SDK_OPERAZIONI
        /// <summary>
        /// SDK_Handshake
        /// </summary>
        /// <param name="err"></param>
        public bool SDK_Handshake(out string err)
        {
            err = null;
            ClsDitte.Ditte_Collection listaDitteBF = new ClsDitte.Ditte_Collection();
            try
            {
                // Initializes the SDK and reads the ditte list without taking any semaphore. The
                // result is true only when the list has at least one entry, so an empty list
                // returns false with err possibly still null.
                if (oSdk.SDK_FEGateway_Initialize(Setting_Username, Setting_Password, Setting_Ditta, out err))
                {
                    SDK_ScriviLog("--------------------Initialize(). Inizializzazione SDK completata con successo");
                    if (oSdk.SDK_BFile_GetElencoDitte(out listaDitteBF, out err))
                    {
                        SDK_ScriviLog("SDK_Handshake(). Collegamento con Ambiente di Business File avvenuto con successo");
                        if (listaDitteBF != null && listaDitteBF.Count > 0)
                            return true;
                    }
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// SDK_Login
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <param name="ditta"></param>
        /// <param name="err"></param>
        public bool SDK_Login(string username, string password, string ditta, out string err)
        {
            bool bLogin = true;
            err = null;

            try
            {
                // Exceptions are routed to GestException rather than err, so a false result can
                // come with err still null.
                bLogin = oSdk.SDK_FEGateway_Initialize(username, password, ditta, out err);
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
                bLogin = false;
            }
            return bLogin;
        }
        /// <summary>
        /// SDK_GetSetting
        /// </summary>
        /// <param name="key"></param>
        public string SDK_GetSetting(string key)
        {
            string file = Path.Combine(ApplicationDirectory, FILE_PARAMETER);
            string settingvalue = null;
            try
            {
                // Tag names are lower-cased before lookup, so the key "Username" finds <username>.
                // The first matching element anywhere in the document wins. A missing element, or
                // any load error handled by GestException, returns null.
                if (!String.IsNullOrEmpty(key))
                {
                    XmlDocument xcfg = new XmlDocument();
                    xcfg.Load(file);
                    xcfg.GetElementsByTagName(key.ToLower());
                    if (xcfg != null && xcfg.GetElementsByTagName(key.ToLower()) != null && xcfg.GetElementsByTagName(key.ToLower()).Item(0) != null)
                    {
                        settingvalue = xcfg.GetElementsByTagName(key.ToLower()).Item(0).InnerText;
                    }
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
            }
            return settingvalue;
        }
        /// <summary>
        /// SDK_SetSetting
        /// </summary>
        /// <param name="key"></param>
        /// <param name="value"></param>
        public void SDK_SetSetting(string key, string value)
        {
            string file = Path.Combine(ApplicationDirectory, FILE_PARAMETER);
            try
            {
                // Only updates an element that already exists. An unknown key is ignored without
                // error, and the file is not saved.
                if (!String.IsNullOrEmpty(key))
                {
                    XmlDocument xcfg = new XmlDocument();
                    xcfg.Load(file);
                    if (xcfg != null && xcfg.GetElementsByTagName(key.ToLower()) != null && xcfg.GetElementsByTagName(key.ToLower()).Item(0) != null)
                    {
                        xcfg.GetElementsByTagName(key.ToLower()).Item(0).InnerText = value;
                        xcfg.Save(file);
                    }
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
            }
        }

        /// <summary>
        /// SDK_CreaRootCartelle
        /// </summary>
        /// <param name="err"></param>
        public bool SDK_CreaRootCartelle(out string err)
        {
            err = null;
            //Folder root
            string rootFolder = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
            try
            {
                //Folder Principali
                CreaCartellaRoot(rootFolder);
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_EMESSE));
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_RICEVUTE));
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_EMESSE_ELABORATE));
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_RICEVUTE_ELABORATE));
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_EMESSE_SCARTATE));
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_RICEVUTE_SCARTATE));
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_LOGS));
                CreaFileLog(Path.Combine(Path.Combine(rootFolder, FOLDER_LOGS), FILE_LOGS_FE_EMESSE));
                CreaFileLog(Path.Combine(Path.Combine(rootFolder, FOLDER_LOGS), FILE_LOGS_FE_RICEVUTE));
                CreaFileLog(Path.Combine(Path.Combine(rootFolder, FOLDER_LOGS), FILE_LOGS_ULTIME_ELABO));
                // Creating or revisiting the settings file runs AggiornaSchemaLog, which adds any
                // missing keys with their defaults.
                CreaFileLog(Path.Combine(ApplicationDirectory, FILE_PARAMETER));

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// SDK_ScriviLog
        /// </summary>
        /// <param name="testo"></param>
        public bool SDK_ScriviLog(string testo)
        {
            string err;
            // Overload for callers that do not need the error text.
            return SDK_ScriviLog(testo, out err);
        }
        /// <summary>
        /// SDK_ScriviLog
        /// </summary>
        /// <param name="testo"></param>
        /// <param name="err"></param>
        public bool SDK_ScriviLog(string testo, out string err)
        {
            err = null;

            // Null or empty text writes nothing and returns true, which lets callers pass err
            // without checking it first.
            if (!String.IsNullOrEmpty(testo))
            {
                #region Impostazioni Cartella e Nomi
                // Day, month and year without zero padding, joined by underscores, form the daily
                // file name suffix.
                string data = DateTime.Now.Day.ToString() + "_" + DateTime.Now.Month.ToString() + "_" + DateTime.Now.Year.ToString();
                // Timestamp prefix of each line. Minutes and seconds use the "00.##" format, which
                // pads integers to two digits (7 becomes 07), while hour, day and month stay
                // unpadded.
                string ora = DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString() + " " + DateTime.Now.Hour.ToString() + ":" + DateTime.Now.Minute.ToString("00.##") + ":" + DateTime.Now.Second.ToString("00.##");
                string rootFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS);
                ora = ora + "\t" + testo + Environment.NewLine;
                #region Impostazione Nomi file LOG in base al flusso di elaborazione
                // One text log per flow per day, for example FE_EMESSE_<d>_<M>_<yyyy>.txt. The
                // name is kept in GetNomeFileLog so the XML journals can reference it.
                GetNomeFileLog = ImpostaFlussoElabDati + "_" + data + ".txt";
                if (!ClsIntegrazioneSdk.ScriviFile(rootFolder, GetNomeFileLog, ora, false, false, ref err))
                    return false;
                #endregion
                #endregion
            }
            return true;
        }
        /// <summary>
        /// SDK_ScriviFepaLog
        /// </summary>
        /// <param name="nomeFattura"></param>
        /// <param name="nomeFileLog"></param>
        /// <param name="elimina"></param>
        public bool SDK_ScriviFepaLog(string nomeFattura, string nomeFileLog, bool elimina)
        {
            // Removes the fattura node whose id_fattura equals nomeFattura when elimina is true.
            // AnalizzaFatture uses this to drop the single provisional entry written under a lot's
            // name before it adds one entry per body.
            string rootFolder = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS), FILE_LOGS_FE_RICEVUTE);
            try
            {
                XmlDocument xLogging = new XmlDocument();
                xLogging.Load(rootFolder);
                if (xLogging != null && xLogging.GetElementsByTagName("fatture_ricevute") != null)
                {
                    XmlNode node;
                    node = xLogging.SelectSingleNode("//fatture_ricevute/fattura[id_fattura='" + nomeFattura + "']");
                    if (node != null && elimina)
                        node.ParentNode.RemoveChild(node);
                    // The file is saved even when no node was removed.
                    xLogging.Save(rootFolder);

                    return true;
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
            }
            return false;
        }
        /// <summary>
        /// SDK_ScriviFepaLog
        /// </summary>
        public bool SDK_ScriviFepaLog(
            string nomeFattura,
            int posFattinLotto,
            string piva,
            DateTime dataRicezioneFatt,
            string statoElaborazione,
            string descrStatoElaborazione,
            int annoProtocollo,
            int progProtocollo,
            string nomeFileLog
            )
        {
            // Upserts the fattura node for nomeFattura in FATTURE_RICEVUTE.xml. Callers write a KO
            // entry first and later overwrite it with the outcome of each step.
            string rootFolder = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS), FILE_LOGS_FE_RICEVUTE);
            try
            {
                XmlDocument xLogging = new XmlDocument();
                xLogging.Load(rootFolder);
                if (xLogging != null && xLogging.GetElementsByTagName("fatture_ricevute") != null)
                {
                    XmlNode node;
                    node = xLogging.SelectSingleNode("//fatture_ricevute/fattura[id_fattura='" + nomeFattura + "']");
                    //Se esiste il nodo modifico i campi specifici e stato elaborazione
                    if (node != null)
                    {
                        // Update path: only stato, descrizione and partita_iva change.
                        // posizione_lotto, data_ricezione and the protocol fields keep the values
                        // written when the node was created, even when a later call passes real
                        // protocol numbers.
                        node.SelectSingleNode(".//elaborazione/stato").InnerXml = statoElaborazione;
                        node.SelectSingleNode(".//elaborazione/descrizione").InnerXml = PulisciCaratteriSpeciali(descrStatoElaborazione);
                        node.SelectSingleNode(".//partita_iva").InnerXml = String.IsNullOrEmpty(piva) ? "" : piva;

                        // Appends the current log file name once, so a node touched on several
                        // days lists each day's file, for example FE_RICEVUTE_a.txt,
                        // FE_RICEVUTE_b.txt.
                        if (!node.SelectSingleNode(".//elaborazione/log").InnerXml.Contains(nomeFileLog))
                        {
                            node.SelectSingleNode(".//elaborazione/log").InnerXml = node.SelectSingleNode(".//elaborazione/log").InnerXml + ", " + nomeFileLog;
                        }
                    }
                    else //Se il nodo non esiste lo creo e lo popolo con i dati
                    {
                        // Create path: builds fattura with id, lot position, VAT, receipt date,
                        // protocol year and number, and an elaborazione child holding stato,
                        // descrizione and log, then appends it under the document root.
                        node = xLogging.CreateElement("fattura");
                        XmlElement ID_Fattura = xLogging.CreateElement("id_fattura");
                        ID_Fattura.InnerText = nomeFattura;
                        XmlElement posizione = xLogging.CreateElement("posizione_lotto");
                        posizione.InnerText = posFattinLotto.ToString();
                        XmlElement piva_cedente = xLogging.CreateElement("partita_iva");
                        piva_cedente.InnerText = String.IsNullOrEmpty(piva) ? "" : piva;
                        XmlElement data_ricezione = xLogging.CreateElement("data_ricezione");
                        // DateTime.ToString() without a format uses the current culture.
                        data_ricezione.InnerText = dataRicezioneFatt.ToString();
                        XmlElement anno_protocollo = xLogging.CreateElement("anno_protocollo");
                        anno_protocollo.InnerText = annoProtocollo.ToString();
                        XmlElement progressivo_protocollo = xLogging.CreateElement("progressivo_protocollo");
                        progressivo_protocollo.InnerText = progProtocollo.ToString();
                        XmlElement elaborazione = xLogging.CreateElement("elaborazione");
                        XmlElement stato = xLogging.CreateElement("stato");
                        stato.InnerText = statoElaborazione;
                        XmlElement descrizione = xLogging.CreateElement("descrizione");
                        descrizione.InnerText = PulisciCaratteriSpeciali(descrStatoElaborazione);
                        XmlElement log = xLogging.CreateElement("log");
                        log.InnerText = nomeFileLog;
                        elaborazione.AppendChild(stato);
                        elaborazione.AppendChild(descrizione);
                        elaborazione.AppendChild(log);
                        node.AppendChild(ID_Fattura);
                        node.AppendChild(posizione);
                        node.AppendChild(piva_cedente);
                        node.AppendChild(data_ricezione);
                        node.AppendChild(anno_protocollo);
                        node.AppendChild(progressivo_protocollo);
                        node.AppendChild(elaborazione);
                        xLogging.DocumentElement.AppendChild(node);
                    }
                    xLogging.Save(rootFolder);
                    return true;
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
            }
            return false;
        }
        /// <summary>
        /// SDK_ScriviFeemLog
        /// </summary>
        public bool SDK_ScriviFeemLog(
            string nomeFattura,
            string piva,
            string statoElaborazione,
            string descrStatoElaborazione,
            EnumTipoDriverFornitore? providerArchiviazione,
            string statoArchiviazione,
            DateTime? dataControlloArchiviazione,
            string nomeFileLog
            )
        {
            // Upserts the fattura node in FATTURE_EMESSE.xml. The node carries both a processing
            // state (elaborazione) and a provider state (archiviazione); callers fill the part
            // they know and pass null for the other.
            string rootFolder = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS), FILE_LOGS_FE_EMESSE);
            try
            {
                XmlDocument xLogging = new XmlDocument();
                xLogging.Load(rootFolder);
                if (xLogging != null && xLogging.GetElementsByTagName("fatture_emesse") != null)
                {
                    XmlNode node;
                    node = xLogging.SelectSingleNode("//fatture_emesse/fattura[id_fattura='" + nomeFattura + "']");
                    //Se esiste il nodo modifico i campi specifici e stato elaborazione
                    if (node != null)
                    {
                        // Processing state and VAT change only when both stato and descrizione are
                        // given, so status-only calls leave them untouched.
                        if (!String.IsNullOrEmpty(statoElaborazione) && !String.IsNullOrEmpty(descrStatoElaborazione))
                        {
                            node.SelectSingleNode(".//elaborazione/stato").InnerXml = statoElaborazione;
                            node.SelectSingleNode(".//elaborazione/descrizione").InnerXml = PulisciCaratteriSpeciali(descrStatoElaborazione);
                            node.SelectSingleNode(".//partita_iva").InnerXml = String.IsNullOrEmpty(piva) ? "" : piva;
                        }
                        // nomeFileLog must not be null on this path, because string.Contains(null)
                        // throws. An empty string is always contained, so String.Empty appends
                        // nothing.
                        if (!node.SelectSingleNode(".//elaborazione/log").InnerXml.Contains(nomeFileLog))
                        {
                            node.SelectSingleNode(".//elaborazione/log").InnerXml = node.SelectSingleNode(".//elaborazione/log").InnerXml + ", " + nomeFileLog;
                        }

                        // The archive state is written only when provider, state text and check
                        // date are all present. For example, AggiornaNotifica passes PEC, the
                        // error text and DateTime.Now.
                        if (providerArchiviazione != null && !String.IsNullOrEmpty(statoArchiviazione) && dataControlloArchiviazione != null)
                        {
                            node.SelectSingleNode(".//archiviazione/provider").InnerXml = providerArchiviazione.ToString();
                            node.SelectSingleNode(".//archiviazione/stato").InnerXml = statoArchiviazione.ToString();
                            node.SelectSingleNode(".//archiviazione/data_controllo").InnerXml = dataControlloArchiviazione.ToString();
                        }
                    }
                    else //Se il nodo non esiste lo creo e lo popolo con i dati
                    {
                        // New nodes get every child, with "" for each missing value, so later
                        // updates always find the elaborazione and archiviazione elements they
                        // select.
                        node = xLogging.CreateElement("fattura");
                        XmlElement ID_Fattura = xLogging.CreateElement("id_fattura");
                        ID_Fattura.InnerText = String.IsNullOrEmpty(nomeFattura) ? "" : nomeFattura;
                        XmlElement piva_cedente = xLogging.CreateElement("partita_iva");
                        piva_cedente.InnerText = String.IsNullOrEmpty(piva) ? "" : piva;
                        XmlElement elaborazione = xLogging.CreateElement("elaborazione");
                        XmlElement stato = xLogging.CreateElement("stato");
                        stato.InnerText = String.IsNullOrEmpty(statoElaborazione) ? "" : statoElaborazione;
                        XmlElement descrizione = xLogging.CreateElement("descrizione");
                        descrizione.InnerText = String.IsNullOrEmpty(descrStatoElaborazione) ? "" : PulisciCaratteriSpeciali(descrStatoElaborazione);
                        XmlElement log = xLogging.CreateElement("log");
                        log.InnerText = String.IsNullOrEmpty(nomeFileLog) ? "" : nomeFileLog;
                        XmlElement archiviazione = xLogging.CreateElement("archiviazione");
                        XmlElement provider = xLogging.CreateElement("provider");
                        provider.InnerText = providerArchiviazione != null ? providerArchiviazione.ToString() : "";
                        XmlElement stato_archiviazione = xLogging.CreateElement("stato");
                        stato_archiviazione.InnerText = String.IsNullOrEmpty(statoArchiviazione) ? "" : statoArchiviazione.ToString();
                        XmlElement data_controllo = xLogging.CreateElement("data_controllo");
                        data_controllo.InnerText = dataControlloArchiviazione != null ? dataControlloArchiviazione.ToString() : "";

                        elaborazione.AppendChild(stato);
                        elaborazione.AppendChild(descrizione);
                        elaborazione.AppendChild(log);
                        archiviazione.AppendChild(provider);
                        archiviazione.AppendChild(stato_archiviazione);
                        archiviazione.AppendChild(data_controllo);
                        node.AppendChild(ID_Fattura);
                        node.AppendChild(piva_cedente);
                        node.AppendChild(elaborazione);
                        node.AppendChild(archiviazione);
                        xLogging.DocumentElement.AppendChild(node);
                    }
                    xLogging.Save(rootFolder);
                    return true;
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
            }
            return false;
        }
        /// <summary>
        /// SDK_ScriviUltimoAggLog
        /// </summary>
        /// <param name="key"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public bool SDK_ScriviUltimoAggLog(string key, string errore)
        {
            string file = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS), FILE_LOGS_ULTIME_ELABO);
            try
            {
                // Updates the first element named key, lower-cased. Its text becomes the current
                // time as dd/MM/yyyy HH:mm:ss, and the stato/errore attributes become OK and "",
                // or KO and the error text. An unknown key returns false without saving.
                if (!String.IsNullOrEmpty(key))
                {
                    XmlDocument xcfg = new XmlDocument();
                    xcfg.Load(file);
                    if (xcfg != null && xcfg.GetElementsByTagName(key.ToLower()) != null && xcfg.GetElementsByTagName(key.ToLower()).Item(0) != null)
                    {
                        XmlNode node = xcfg.GetElementsByTagName(key.ToLower()).Item(0);
                        node.InnerText = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss");

                        (node as XmlElement).SetAttribute("stato", "OK");
                        (node as XmlElement).SetAttribute("errore", "");
                        if (!String.IsNullOrEmpty(errore))
                        {
                            (node as XmlElement).SetAttribute("stato", "KO");
                            (node as XmlElement).SetAttribute("errore", errore);
                        }

                        xcfg.Save(file);
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.bloccante);
            }
            return false;
        }
        #endregion
        #endregion
        #region Methods Di Tipo STRINGHE
        /// <summary>
        /// LeggiParametriVersione
        /// </summary>
        public string LeggiParametriVersione()
        {
            return ClsFramework.VersioneConFix_StringConPunto();
        }
        #endregion
        #endregion ____________________________________________________________
        #region Methods Utilizzo Comune
        #region FattElettr
        /// <summary>
        /// FattElettr_GetFattElettrFromP7m
        /// </summary>
        /// <param name="pathFileP7m"></param>
        /// <param name="objFattElettr"></param>
        /// <param name="err"></param>
        protected bool FattElettr_GetFattElettrFromP7m(string pathFileP7m, ref object objFattElettr, ref string err)
        {
            string pathXml = "";
            byte[] fileByte = null;
            // Initial value only. GetVersioneXmlFatturaElettr replaces it with the version read
            // from the extracted XML.
            ClsVersione.VersioneFatturaElettronica versione = ClsVersione.VersioneFatturaElettronica.FPR12;
            try
            {
                #region XML
                //Ottiene path del file originario estratto dal file .xml.p7m
                if (!FattElettr_GetXmlFattElettrFromP7m(pathFileP7m, ref pathXml, ref err)) return false;
                //Ottiene versione del file originario estratto dal file .xml.p7m
                if (!ClsVersione.GetVersioneXmlFatturaElettr(pathXml, out versione)) return false;
                //Ottiene fatt elettr file originario estratto dal file .xml.p7m
                fileByte = Encoding.UTF8.GetBytes(File.ReadAllText(pathXml));
                // The extracted text is read with File.ReadAllText and re-encoded, so the bytes
                // handed on are UTF-8 without any byte-order mark the file carried. If
                // deserialization fails, the method returns before the extracted file is deleted.
                if (!FattElettr_GetObjFattElettrStreamXml(versione, ref fileByte, ref objFattElettr, out err)) return false;
                //Cancello il file
                File.Delete(pathXml);
                #endregion

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// FattElettr_GetXmlFattElettrFromP7m
        /// </summary>
        /// <param name="pathFileP7m"></param>
        /// <param name="pathXml"></param>
        /// <param name="err"></param>
        protected bool FattElettr_GetXmlFattElettrFromP7m(string pathFileP7m, ref string pathXml, ref string err)
        {
            try
            {
                // oSdk chooses the extracted XML path and returns it through pathXml.
                if (!EstraiFileOriginarioDaFileFirmato(pathFileP7m, ref pathXml, ref err)) return false;

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }

            return false;
        }
        /// <summary>
        /// EstraiFileByteDaFileEstensione
        /// </summary>
        /// <param name="pathFile"></param>
        /// <param name="oFattElettr"></param>
        /// <param name="streamFatturaFirmata"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        protected bool EstraiFileByteDaFileEstensione(string pathFile, ref object oFattElettr, out byte[] streamFatturaFirmata, out string err)
        {
            streamFatturaFirmata = null;
            err = null;
            try
            {
                // The extension decides the route. A .p7m file keeps its raw signed bytes as the
                // stream and deserializes the extracted XML; a .xml file has its text re-encoded
                // as UTF-8 and deserialized. Any other extension is logged and returns false with
                // err still null.
                string ext = Path.GetExtension(pathFile);
                // Path.GetExtension returns only the last extension, so X.xml.p7m is routed as
                // .p7m.
                if (ext.ToLower() == ".p7m")
                {
                    //Lettura stream file
                    streamFatturaFirmata = File.ReadAllBytes(pathFile);
                    if (!FattElettr_GetFattElettrFromP7m(pathFile, ref oFattElettr, ref err))
                    {
                        SDK_ScriviLog("Errore estrazione fattura elettronica Sdi/Pec da .p7m " + err);
                        return false;
                    }
                }
                else if (ext.ToLower() == ".xml")
                {
                    streamFatturaFirmata = Encoding.UTF8.GetBytes(File.ReadAllText(pathFile));
                    // Plain XML is always parsed as FPR12, unlike the .p7m route, which detects
                    // the version first.
                    if (!FattElettr_GetObjFattElettrStreamXml(ClsVersione.VersioneFatturaElettronica.FPR12, ref streamFatturaFirmata, ref oFattElettr, out err))
                    {
                        SDK_ScriviLog("Errore estrazione fattura elettronica Sdi/Pec da .xml " + err);
                        return false;
                    }
                }
                else
                {
                    SDK_ScriviLog("Errore nel controllo del file fattura elettronica Sdi/Pec. Il file non è .p7m o .xml ma " + ext.ToLower());
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// EstraiFileOriginarioDaFileFirmato
        /// </summary>
        /// <param name="pathFileFirmato"></param>
        /// <param name="pathFileEstratto"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        protected bool EstraiFileOriginarioDaFileFirmato(string pathFileFirmato, ref string pathFileEstratto, ref string err)
        {
            // Resets err before delegating, so a false result from oSdk carries only its own
            // message.
            err = null;
            try
            {
                if (oSdk.SDK_EstraiFileOriginarioDaFileFirmato(pathFileFirmato, ref pathFileEstratto, ref err))
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #endregion
        #region InvioFattElettrEmesse
        /// <summary>
        /// InvioFattElettEmesse
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="idConsolle"></param>
        /// <param name="nomeFatturaEstensione"></param>
        /// <param name="nomeFatturaCompleto"></param>
        /// <param name="folderEmesseElaborate"></param>
        /// <param name="versioneTracciato"></param>
        /// <param name="enumTipoDriver"></param>
        /// <param name="fattElettrInviate"></param>
        /// <param name="err"></param>
        protected bool InvioFattElettEmesse(string dittaBf, string utenteBf, int idConsolle, string nomeFatturaEstensione, string nomeFatturaCompleto, string folderEmesseElaborate, string versioneTracciato, EnumTipoDriverFornitore enumTipoDriver,
             out int fattElettrInviate, out string err)
        {
            err = null;
            fattElettrInviate = 0;
            try
            {
                // Sends consolle row idConsolle through the selected provider, then moves the
                // source file to FE Emesse Elaborate. With PEC, the send happens only when the
                // sign-all setting is off and the format is not FPA12. Otherwise the file is only
                // moved, fattElettrInviate stays 0 and err explains why. A failed move sets err
                // but still returns true.
                switch (enumTipoDriver)
                {
                    //Invio con PEC
                    case EnumTipoDriverFornitore.PEC:
                        //Controllo che non sia stata selezionata la flag di firma su tutte le fatture in uscita. L'invio (File P7m) inoltrato alla PA tramite Sdi non ammette segnatura del protocollo.
                        //L'invio del file in P7m viene accettato solo per schemi FPR12, altrimenti la PA fa richiesta di un .xml in chiaro
                        if (!Setting_FirmaFattElettrEmessa && versioneTracciato.ToUpper() != "FPA12")
                        {
                            //Controllo l'intervallo di ritardo nell'invio delle fatture
                            if (Setting_IntervalloRitSecInvioFattureEmessa > 0)
                                Thread.Sleep(Setting_IntervalloRitSecInvioFattureEmessa * 1000);

                            //Invio a Sdi
                            if (!oSdk.SDK_FEGateway_InviaFattElettSdi(dittaBf, utenteBf, idConsolle, out fattElettrInviate, out err))
                            {
                                err = "Errore invio a Sdi da consolle: " + err;
                                return false;
                            }
                        }
                        else
                        {
                            // Not a failure: execution goes on to move the file and return true
                            // with this text in err. The caller reports it as a prepared, unsent
                            // invoice.
                            err = "Il file è stato archiviato e non inviato, perchè è stato selezionato l'obbligo di firma su tutte le fatture in uscita. Oppure la fattura elaborata è destinata ad una PA";
                        }
                        //Sposto il file
                        if (!oSdk.SpostaFile(nomeFatturaCompleto, folderEmesseElaborate, true, ref err))
                            err = "Non è stato possibile spostare il file: " + err;
                        break;

                    //Invio con DocEasy
                    case EnumTipoDriverFornitore.DOC:
                        //Invio a DocEasy
                        if (!oSdk.SDK_FEGateway_InviaFattElettDocEasy(dittaBf, utenteBf, idConsolle, out fattElettrInviate, out err))
                        {
                            err = "Errore invio a DocEasy da consolle: " + err;
                            return false;
                        }
                        //Sposto il file
                        if (!oSdk.SpostaFile(nomeFatturaCompleto, folderEmesseElaborate, true, ref err))
                            err = "Non è stato possibile spostare il file: " + err;
                        break;
                    // Reached only for a value outside PEC and DOC.
                    default:
                        err = "Errore nessun provider abilitato";
                        return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #endregion
        #region Fatture Emesse
        /// <summary>
        /// ControllaValiditaFattEmessa
        /// </summary>
        /// <param name="fe_parametri"></param>
        /// <param name="codFiscale"></param>
        /// <param name="partIva"></param>
        /// <param name="nomeFatturaCompleto"></param>
        /// <param name="parametroDittImpInf"></param>
        /// <param name="err"></param>
        protected bool ControllaValiditaFattEmessa(List<ClsFE_Parametri> fe_parametri, string codFiscale, string partIva, string nomeFatturaCompleto, out List<ClsFE_Parametri> parametroDittImpInf, out string err)
        {
            err = null;
            parametroDittImpInf = null;
            try
            {
                #region Controllo in che ditta va caricata la fattura emessa
                // A ditta matches when its codice fiscale equals the invoice's cedente codice
                // fiscale, or when its IdPaese+IdCodice equals the cedente VAT (IT + 01234567890
                // against IT01234567890). Exactly one match is required. No match or several
                // matches make the caller move the file to FE Emesse Scartate.
                parametroDittImpInf = fe_parametri.Where(item => item.Cedente_CodiceFiscale == codFiscale || (item.Cedente_IdPaese + item.Cedente_IdCodice) == partIva).ToList();
                if (parametroDittImpInf.Count > 1)
                {
                    err = "Ci sono corrispondenze multiple con la Ditta Impronta Informatica. Spostata nella cartella: FE Emesse Scartate";
                    return false;
                }
                if (parametroDittImpInf.Count == 0)
                {
                    err = "Non ci sono corrispondenze con la Ditta Impronta Informatica. Spostata nella cartella: FE Emesse Scartate";
                    return false;
                }
                #endregion
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ImportaFattElettManuale
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="nomeFatturaCompleto"></param>
        /// <param name="nomeFatturaEstensione"></param>
        /// <param name="idConsolle"></param>
        /// <param name="err"></param>
        protected bool ImportaFattElettManuale(string dittaBf, string utenteBf, string nomeFatturaCompleto, string nomeFatturaEstensione, out int idConsolle, out string err)
        {
            err = null;
            idConsolle = 0;
            try
            {
                // Loads the file into the consolle and returns the new row id through idConsolle,
                // which the send step uses.
                if (!oSdk.SDK_FEGateway_ImportaFattElettManuale(dittaBf, utenteBf, nomeFatturaCompleto, nomeFatturaEstensione, out idConsolle, out err))
                {
                    err = "Errore importazione manuale nella consolle: " + err;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ControllaStatoDocEasy
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="idConsolle"></param>
        /// <param name="nomeFatturaEstensione"></param>
        /// <param name="statoDocEasy"></param>
        /// <param name="err"></param>
        protected bool ControllaStatoDocEasy(string dittaBf, string utenteBf, int idConsolle, string nomeFatturaEstensione, out string statoDocEasy, out string err)
        {
            err = null;
            statoDocEasy = null;

            SDK_ScriviLog("----------Inizio elaborazione Stato DocEasy Fatture Elettroniche Emesse");
            try
            {
                // Two steps: oSdk refreshes the provider state of consolle row idConsolle, then
                // ClsFEGateway.LeggiStatoDocEasy reads the stored state back by file name for this
                // ditta.
                if (!oSdk.SDK_FEGateway_ControllaStatoDocEasy(dittaBf, utenteBf, idConsolle, out err))
                {
                    SDK_ScriviLog("ControllaStatoDocEasy(). Errore nel controllo stato DocEasy " + err);
                    return false;
                }
                if (!ClsFEGateway.LeggiStatoDocEasy(dittaBf, nomeFatturaEstensione, out statoDocEasy, out err))
                {
                    SDK_ScriviLog("LeggiStatoDocEasy(). Errore nella lettura stato DocEasy " + err);
                    return false;
                }
                Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + nomeFatturaEstensione + " in elaborazione. Controllo Stato Doceasy: " + statoDocEasy);
                // Clears any leftover message, so a true result always comes with err null.
                err = null;
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LeggiFattElettEmesseConsolle
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="isPubbAmm"></param>
        /// <param name="elaboraTuttiStati"></param>
        /// <param name="fE_Consolle"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        protected bool LeggiFattElettEmesseConsolle(string dittaBf, string utenteBf, bool isPubbAmm, bool elaboraTuttiStati, out List<ClsFE_Consolle> fE_Consolle, out string err)
        {
            err = null;
            fE_Consolle = null;
            try
            {
                // Returns oSdk's result and list unchanged; exceptions become false with their
                // text in err.
                return oSdk.SDK_FEGateway_LeggiFattElettEmesseAggiornareConsolle(dittaBf, utenteBf, isPubbAmm, elaboraTuttiStati, out fE_Consolle, out err);
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// IsCodUffPa
        /// </summary>
        /// <param name="coddest"></param>
        /// <returns></returns>
        protected bool IsCodUffPa(string coddest)
        {
            // Six characters is the length of an SDI office code for public administrations, while
            // other recipients use seven. For example, ABC123 gives true and 0000000 gives false.
            // Null or empty gives false.
            if (!String.IsNullOrEmpty(coddest) && coddest.Length == 6) return true;
            return false;
        }
        /// <summary>
        /// PulisciCaratteriSpeciali
        /// </summary>
        /// <param name="descrizioneStato"></param>
        /// <returns></returns>
        protected string PulisciCaratteriSpeciali(string descrizioneStato)
        {
            var descrStatoPulito = descrizioneStato;
            //Pulizia caratteri speciali
            if (!String.IsNullOrEmpty(descrStatoPulito))
            {
                // The journal update paths assign InnerXml, which parses markup, so an unescaped &
                // would throw there. For example, "A & B" becomes "A  B".
                descrStatoPulito = descrStatoPulito.Replace("&", "");
            }
            // Null becomes "", so callers can assign the result directly.
            if (descrStatoPulito == null) descrStatoPulito = "";
            return descrStatoPulito;
        }
        /// <summary>
        /// LeggiParametriFattElettrRicevuteDocEasy
        /// </summary>
        /// <param name="fe_parametri"></param>
        /// <param name="err"></param>
        protected bool LeggiParametriFattElettrRicevuteDocEasy(ClsFE_Parametri fe_parametri, out string err)
        {
            err = null;
            try
            {
                // Stores the ditta's API user and password and the service URL in the shared
                // fields used by every API call. A null fe_parametri returns false with err null.
                if (fe_parametri != null)
                {
                    userApiDocEasy = fe_parametri.UtenteDocEasyApi;
                    pwdApiDocEasy = fe_parametri.PasswordDocEasyApi;
                    // The URL is global, read from ClsParametri, while the credentials come from
                    // each ditta.
                    urlApiDocEasy = ClsParametri.getUrlWsDocEasyApi();

                    if (userApiDocEasy != null && pwdApiDocEasy != null && urlApiDocEasy != null && userApiDocEasy.Length > 0 && pwdApiDocEasy.Length > 0 && urlApiDocEasy.Length > 0)
                    {
                        return true;
                    }
                    else err = "LeggiParametriDocEasy(). Impossibile leggere i parametri per il Provider DocEasy. Controllare in Business File";
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ImportaFattElettrRicevuteDocEasy
        /// </summary>
        /// <param name="fatturePassive"></param>
        /// <param name="err"></param>
        protected bool ImportaFattElettrRicevuteDocEasy(List<DocumentoPassivoApiModel> fatturePassive, out string err)
        {
            err = null;

            EnumTipoDriverFornitore enumTipoProvider = EnumTipoDriverFornitore.DOC;
            string nomeFattura = null;
            int idSdi = 0;
            bool esistente = false;
            object objFattElettr = null;
            byte[] streamFatturaFirmata = null;
            try
            {
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Passive");
                // Each downloaded item is handled on its own: a failing item is logged and
                // skipped. The method returns true with err null at the end, whatever the per-item
                // outcomes.
                foreach (DocumentoPassivoApiModel docp_item in fatturePassive)
                {
                    objFattElettr = null;
                    nomeFattura = docp_item.NomeFile;
                    Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(docp_item.PathFile)) ? "non presente" : nomeFattura) + " ID: " + docp_item.ID + " in elaborazione");
                    SDK_ScriviLog("Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(docp_item.PathFile)) ? "non presente" : nomeFattura) + " ID: " + docp_item.ID + " in elaborazione");
                    // Provisional KO entry keyed by the name without extension, so an item that
                    // stops at any later step still appears as failed. Later calls overwrite the
                    // same node.
                    SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                    //Scrivo sul file log con stato elaborazione in errore valorizzo i campi nomeFattura, data_ricezione, posizione
                    //Non ho ancora idSdi, anno_protocollo, progressivo protocollo

                    //Rimuovo il progressivo dal nome del file prima dell'importazione
                    string unmaskedFileName;
                    // Strips the numeric prefix added at download time
                    // (0000003_IT01234567890_ABC12.xml becomes IT01234567890_ABC12.xml) and
                    // renames the file on disk to match. An item whose download was skipped has no
                    // PathFile, makes UnmaskedNomeFile fail and goes to the else branch.
                    if (UnmaskedNomeFile(docp_item.PathFile, out unmaskedFileName, out err))
                    {
                        #region Rename file
                        GestoreFiles.ClsGestoreFiles.RenameFile(docp_item.PathFile, unmaskedFileName, false);
                        // Rebuilds PathFile with a backslash separator so the later steps open the
                        // renamed file.
                        docp_item.PathFile = Path.GetDirectoryName(docp_item.PathFile) + "\\" + unmaskedFileName;
                        #endregion
                    }
                    else
                    {
                        err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(docp_item.PathFile)) ? "non presente" : nomeFattura) + " ID: " + docp_item.ID + " file non trovato / raggiungibile";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        continue;
                    }

                    if (!File.Exists(docp_item.PathFile))
                    {
                        err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(docp_item.PathFile)) ? "non presente" : nomeFattura) + " ID: " + docp_item.ID + " file non trovato / raggiungibile";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                    }
                    else if (!ClsFEGateway.LeggiNuovoIdSdi(GetDittaBfCod, out idSdi, out err))
                    {
                        // The id comes from ClsFEGateway.LeggiNuovoIdSdi for the ditta and is
                        // drawn before the duplicate check. A failure stops this item.
                        err = "Errore lettura nuovo Id SDI " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                    }
                    //Controlo se fattura già presente con lo stesso provider
                    else if (!ClsFEGateway.VerificaGiaImportataProvider(GetDittaBfCod, nomeFattura, out esistente, out err))
                    {
                        // A failed existence check is only logged; the provisional KO entry stays
                        // in the journal.
                        err = "Errore nel controllo esistenza fattura importata. " + err;
                        SDK_ScriviLog(err);
                    }
                    else if (esistente)
                    {
                        // Already imported with this provider: the downloaded copy is deleted, and
                        // the journal keeps only the provisional entry.
                        err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(docp_item.PathFile)) ? "non presente" : nomeFattura) + " ID: " + docp_item.ID + " non è stata importata in quanto già presente";
                        SDK_ScriviLog(err);
                        ClsGestoreFiles.CancellaFile(docp_item.PathFile, false);
                        //Non scrivo sul file log nessun dato successivo al controllo esist fatt
                    }
                    else if (!EstraiFileByteDaFileEstensione(docp_item.PathFile, ref objFattElettr, out streamFatturaFirmata, out err))
                    {
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                    }
                    else if (!AnalizzaFatture(objFattElettr as FattElettr_1_2.FatturaElettronicaType, GetCessionarioCommPivaDittaImpInf, GetCessionarioCommCodFiscDittaImpInf, GetDittaBfCod, Setting_Username, nomeFattura,
                        streamFatturaFirmata, docp_item.PathFile, null, Setting_IdCategFeRicevute, out err, idSdi, "", docp_item.DataRicezione, "", enumTipoProvider, docp_item.ID.ToString(),
                    Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo)) { }
                }
                // AnalizzaFatture writes its own log and journal entries, so its result is not
                // inspected. err is cleared because per-item errors are already recorded.
                err = null;
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LoginApiDocEasy
        /// </summary>
        /// <param name="authCode"></param>
        /// <param name="err"></param>
        protected bool LoginApiDocEasy(out string authCode, out string err)
        {
            err = null;
            authCode = null;
            Uri uri = new Uri("http://webapi.docprovider.example");
            LoginRequestApiModel parametri = new LoginRequestApiModel();
            try
            {
                // Posts {Username, Password} as UTF-8 JSON to <url>/api/identita/login. The
                // reply's AuthenticationToken is the value later calls send in their
                // Authentication header.
                uri = new Uri(urlApiDocEasy + "/api/identita/login");
                parametri.Username = userApiDocEasy;
                parametri.Password = pwdApiDocEasy;
                var serializedParametri = JsonConvert.SerializeObject(parametri);
                SessionApiModel sessioneApi = new SessionApiModel();
                using (var client = new WebClient())
                {
                    client.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    client.Headers.Add(HttpRequestHeader.Accept, "application/json");
                    var utf8 = Encoding.UTF8;
                    var utf8Bytes = utf8.GetBytes(serializedParametri);
                    var downloadData = client.UploadData(uri, "POST", utf8Bytes);
                    sessioneApi = JsonConvert.DeserializeObject<SessionApiModel>(Encoding.UTF8.GetString(downloadData));
                }
                authCode = sessioneApi.AuthenticationToken;
                return true;
            }
            catch (WebException ex)
            {
                // No HTTP response at all, as in DNS, connection or timeout failures: the
                // exception text is reported.
                if (ex.Response == null)
                {
                    err = ex.ToString();
                    return false;
                }
                using (var reader = new StreamReader(ex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (ex.Response as HttpWebResponse)?.StatusCode;
                    if (statusCode.HasValue)
                    {
                        int code = Convert.ToInt32(statusCode.Value);
                        // A 401 means wrong or missing credentials, and any other status gets a
                        // generic message. TryCatchApiErroreDoceasy then appends the server's own
                        // text.
                        if (code == 401)
                            err = "Login errato o in caso di mancanza di uno dei dati (username e/o password).";
                        else err = String.Format("Errore generico Code ({0}) in /api/identita/login", Convert.ToInt32(statusCode.Value));
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode.Value), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LogoutApiDocEasy
        /// </summary>
        /// <param name="authorizationToken"></param>
        /// <param name="err"></param>
        protected bool LogoutApiDocEasy(string authorizationToken, ref string err)
        {
            Uri uri = new Uri("http://webapi.docprovider.example");
            try
            {
                // Sends GET <url>/api/Identita/logout with the session token. Any completed
                // request returns true; the reply body is deserialized but not examined.
                uri = new Uri(urlApiDocEasy + "/api/Identita/logout");
                ApiErroreRisposta apiErroreRisposta = new ApiErroreRisposta();

                using (var client = new WebClient())
                {
                    client.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    client.Headers.Add("Authentication", authorizationToken);
                    var downloadData = client.DownloadData(uri);
                    apiErroreRisposta = JsonConvert.DeserializeObject<ApiErroreRisposta>(Encoding.UTF8.GetString(downloadData));
                }
                return true;
            }
            catch (WebException ex)
            {
                using (var reader = new StreamReader(ex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (ex.Response as HttpWebResponse)?.StatusCode;
                    if (statusCode.HasValue)
                    {
                        int code = Convert.ToInt32(statusCode.Value);
                        if (code == 401)
                            err = "Errore di autenticazione.";
                        else err = String.Format("Errore generico Code ({0}) in /api/Identita/logout", Convert.ToInt32(statusCode.Value));
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode.Value), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {
                // err is a ref parameter here and is appended to rather than replaced.
                err += ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LeggiElencoFattureRicevuteDocEasy
        /// </summary>
        /// <param name="authorizationToken"></param>
        /// <param name="notifiche"></param>
        /// <param name="scaricaTutte">Se true legge tutto l'elenco fatture a partire dalla prima fattura presente, altrimenti legge dal nuovo id documento del provider</param>
        /// <param name="err"></param>
        /// <returns></returns>
        protected bool LeggiElencoFattureRicevuteDocEasy(string authorizationToken, ref List<DocumentoPassivoApiModel> notifiche, bool scaricaTutte, out string err)
        {
            err = null;
            // Starting id 0 requests the whole list. Otherwise LeggiNuovoIdDocProvider supplies
            // the next provider id stored for this ditta under the DOC key.
            int idDocProvider = 0;
            //Se all'utente è stata impostata la flag di scaricamento tutte le stimo dall'id provider = 0
            if (!scaricaTutte)
            {
                if (!ClsFEGateway.LeggiNuovoIdDocProvider(GetDittaBfCod, EnumTipoDriverFornitore.DOC.ToString(), out idDocProvider, out err))
                    return false;
            }
            // For example, <url>/api/DocumentoPassivo/elenco/0 requests a full listing. The Uri is
            // built before the try, so a malformed base URL throws out of this method.
            Uri uri = new Uri(urlApiDocEasy + "/api/DocumentoPassivo/elenco/" + idDocProvider);//Scarica tutto l'elenco se è la prima volta che viene richiamato
            try
            {
                using (var client = new WebClient())
                {
                    client.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    client.Headers.Add("Authentication", authorizationToken);
                    var downloadData = client.DownloadData(uri);
                    string retVal = Encoding.UTF8.GetString(downloadData);
                    // Replaces the caller's list with the deserialized one.
                    notifiche = JsonConvert.DeserializeObject<List<DocumentoPassivoApiModel>>(retVal);
                }
                return true;
            }
            catch (WebException ex)
            {
                if (ex.Response == null)
                {
                    err = ex.ToString();
                    return false;
                }
                using (var reader = new StreamReader(ex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (ex.Response as HttpWebResponse)?.StatusCode;
                    if (statusCode.HasValue)
                    {
                        switch (Convert.ToInt32(statusCode.Value))
                        {
                            case 401:
                                err = "Richiesta non autorizzata.";
                                break;
                            case 422:
                                err = "Client Error.";
                                break;
                            default:
                                err = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/elenco/(id)", Convert.ToInt32(statusCode.Value));
                                break;
                        }
                    }

                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode.Value), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LeggiFatturePassiveDocEasy
        /// </summary>
        /// <param name="authorizationToken"></param>
        /// <param name="cartellaLavoro"></param>
        /// <param name="fatturePassive"></param>
        /// <param name="err"></param>
        protected bool LeggiFattureRicevuteDocEasy(string authorizationToken, out string cartellaLavoro, ref List<DocumentoPassivoApiModel> fatturePassive, out string err)
        {
            err = null;
            cartellaLavoro = null;
            try
            {
                // Work folder __temp\FE Ricevute, created hidden if missing and emptied of files
                // and subfolders before downloading. Its path is returned through cartellaLavoro.
                string rootFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP);
                CreaCartellaRoot(rootFolder, true);
                cartellaLavoro = EliminaFile(CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_RICEVUTE), true));

                // Iterates by index because the index becomes the file-name prefix.
                for (int i = 0; i <= fatturePassive.Count - 1; i++)
                {
                    var fatturaPassiva = fatturePassive[i];
                    Uri uri = new Uri(urlApiDocEasy + "/api/DocumentoPassivo/" + fatturaPassiva.ID + "/file");
                    byte[] downloadData = null;
                    using (var client = new WebClient())
                    {
                        client.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                        client.Headers.Add("Authentication", authorizationToken);
                        try
                        {
                            downloadData = client.DownloadData(uri);
                        }
                        catch (Exception)
                        {
                            // A failed single download skips the item and leaves its PathFile
                            // unset. The import later reports such an item as not found.
                            continue;
                        }
                    }
                    // A file is written only for a non-empty name without invalid file-name
                    // characters and a non-empty body.
                    if (fatturaPassiva.NomeFile != null && fatturaPassiva.NomeFile.Length > 0 && fatturaPassiva.NomeFile.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 && downloadData != null && downloadData.Length > 0)
                    {
                        // The seven-digit index prefix keeps written names distinct even when two
                        // items share a NomeFile. For example, index 3 and
                        // IT01234567890_ABC12.xml.p7m give 0000003_IT01234567890_ABC12.xml.p7m.
                        var nomeFattura = string.Format("{0:0000000}_{1}", i, fatturaPassiva.NomeFile);
                        File.WriteAllBytes(cartellaLavoro + "\\" + nomeFattura, downloadData);
                        fatturaPassiva.PathFile = cartellaLavoro + "\\" + nomeFattura;
                        // NomeFile is cut at its first dot, giving the bare invoice name used as
                        // the journal key and duplicate key, for example IT01234567890_ABC12.
                        fatturaPassiva.NomeFile = fatturaPassiva.NomeFile.Substring(0, fatturaPassiva.NomeFile.IndexOf("."));
                    }
                    fatturePassive[i] = fatturaPassiva;
                }
                return true;
            }
            catch (WebException ex)
            {
                using (var reader = new StreamReader(ex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (ex.Response as HttpWebResponse)?.StatusCode;
                    if (statusCode.HasValue)
                    {
                        switch (Convert.ToInt32(statusCode.Value))
                        {
                            case 401:
                                err = "Richiesta non autorizzata.";
                                break;
                            case 404:
                                err = "Il documento da notificare non è stato trovato.";
                                break;
                            case 422:
                                err = "La notifica passata non è valida.";
                                break;
                            default:
                                err = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/(id)/file", Convert.ToInt32(statusCode.Value));
                                break;
                        }
                    }

                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode.Value), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// CambioClientiApiDocEasy
        /// </summary>
        /// <param name="authorizationToken"></param>
        /// <param name="cedente_piva"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        protected bool CambioClientiApiDocEasy(string authorizationToken, string cedente_piva, out string err)
        {
            err = null;
            Uri uri = new Uri("http://webapi.docprovider.example");
            try
            {
                // Calls <url>/api/Identita/cambiocliente/<VAT> with the session token, for example
                // .../cambiocliente/01234567890. The caller's list and download requests follow
                // with the same token.
                uri = new Uri(urlApiDocEasy + string.Format("/api/Identita/cambiocliente/{0}", cedente_piva));
                ApiErroreRisposta apiErroreRisposta = new ApiErroreRisposta();

                using (var client = new WebClient())
                {
                    client.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    client.Headers.Add("Authentication", authorizationToken);
                    var downloadData = client.DownloadData(uri);
                    apiErroreRisposta = JsonConvert.DeserializeObject<ApiErroreRisposta>(Encoding.UTF8.GetString(downloadData));
                    // A message in a successful reply is placed in err while the method still
                    // returns true.
                    if (apiErroreRisposta != null && !String.IsNullOrEmpty(apiErroreRisposta.Messaggio))
                        err = apiErroreRisposta.Messaggio;
                }
                return true;
            }
            catch (WebException ex)
            {
                if (ex.Response == null)
                {
                    err = ex.ToString();
                    return false;
                }
                using (var reader = new StreamReader(ex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (ex.Response as HttpWebResponse)?.StatusCode;
                    if (statusCode.HasValue)
                    {
                        int code = Convert.ToInt32(statusCode.Value);
                        if (code == 422)
                            err = "Si sono verificati degli errori durante la fase di cambio.";
                        else err = String.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(id)", Convert.ToInt32(statusCode.Value));
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode.Value), reader.ReadToEnd(), ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// FiltraFattureNonElaborate
        /// </summary>
        /// <param name="notifiche"></param>
        /// <param name="err"></param>
        protected bool FiltraFattureNonElaborate(ref List<DocumentoPassivoApiModel> notifiche, out string err)
        {
            bool esistente = false;
            err = null;
            List<DocumentoPassivoApiModel> temp = new List<DocumentoPassivoApiModel>();
            try
            {
                if (notifiche != null && notifiche.Count > 0)
                {
                    string nomeFattura = null;
                    foreach (DocumentoPassivoApiModel item in notifiche)
                    {
                        if (item != null && item.NomeFile != null)
                        {
                            // The duplicate key is NomeFile up to its first dot. An item is kept
                            // only when the check succeeds and reports it as not imported, so
                            // items whose check fails are dropped too, as are null items or names.
                            nomeFattura = item.NomeFile.Substring(0, item.NomeFile.IndexOf("."));
                            //Controlo se fattura già presente prima
                            if (ClsFEGateway.VerificaGiaImportataProvider(GetDittaBfCod, nomeFattura, out esistente, out err) && !esistente)
                                temp.Add(item);
                        }
                    }
                    // Replaces the contents in place, so the caller's list object is updated.
                    notifiche.Clear();
                    notifiche.AddRange(temp);
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                // Clearing temp does not affect the result, because AddRange already copied its
                // references into notifiche.
                temp.Clear();
            }
            return false;
        }
        /// <summary>
        /// TryCatchApiErroreDoceasy
        /// </summary>
        /// <param name="code"></param>
        /// <param name="response"></param>
        /// <param name="err"></param>
        protected void TryCatchApiErroreDoceasy(int code, string response, ref string err)
        {
            try
            {
                // For any status other than 500, the body is parsed as ApiErroreRisposta and its
                // Messaggio appended. If parsing throws or yields null, as with an empty body, the
                // raw body is appended instead. A 500 adds nothing.
                if (code != 500)
                {
                    ApiErroreRisposta apiErroreRisposta = JsonConvert.DeserializeObject<ApiErroreRisposta>(response);
                    err += Environment.NewLine + "Server Response: " + apiErroreRisposta.Messaggio;
                }
            }
            catch
            {
                err += Environment.NewLine + "Server Response: " + response;
            }
        }
        /// <summary>
        /// UnmaskedNomeFile
        /// </summary>
        /// <param name="maskedFileName"></param>
        /// <param name="unmaskedFileName"></param>
        /// <param name="err"></param>
        protected bool UnmaskedNomeFile(string maskedFileName, out string unmaskedFileName, out string err)
        {
            err = null;
            unmaskedFileName = null;
            try
            {
                // Keeps everything after the first underscore: 0000003_IT01234567890_ABC12.xml
                // gives IT01234567890_ABC12.xml. With no underscore, IndexOf is -1, so the whole
                // name is kept. A null path throws and the method returns false.
                unmaskedFileName = Path.GetFileName(maskedFileName).Substring(Path.GetFileName(maskedFileName).IndexOf("_") + 1);
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LeggiParametriFattElettrRicevutePecSdi
        /// </summary>
        /// <param name="fe_parametri"></param>
        /// <param name="err"></param>
        protected bool LeggiParametriFattElettrRicevutePecSdi(ClsFE_Parametri fe_parametri, out string err)
        {
            err = null;
            try
            {
                if (fe_parametri != null)
                {
                    //Non usare codtrasm perchè si riferisce al Cedente della Ditta
                    codDest = fe_parametri.Passive_CodDest;
                    nomeXmlCert = fe_parametri.Passive_NomeAllegatoCert;
                    imapAddress = fe_parametri.Passive_ImapAddress;
                    // Ports and size go through Convert.ToInt32, so null values become 0 and fail
                    // the checks below.
                    imapPort = Convert.ToInt32(fe_parametri.Passive_ImapPort);
                    userPec = fe_parametri.Passive_UsernamePec;
                    pwdPec = fe_parametri.Passive_PasswordPec;
                    mailbox = fe_parametri.Passive_Mailbox;
                    indirizzoPec = fe_parametri.Passive_IndirizzoPec;
                    indirizzoSdi = fe_parametri.Passive_IndirizzoPecSdi;
                    strPreavvisoNonConsegna = fe_parametri.Passive_PreavvisoIsNonConsegna;
                    maxDimInBytes = Convert.ToInt32(fe_parametri.Passive_MaxDimFattInBytes);
                    protSmtp = Convert.ToInt32(fe_parametri.Passive_ProtocolloSmtp);
                    smtpAddress = fe_parametri.Passive_SmtpPec;
                    smtpPort = Convert.ToInt32(fe_parametri.Passive_PortaPec);

                    // All text fields must be non-empty, and the IMAP port, size limit and SMTP
                    // port must be positive. A null text field throws on .Length and is reported
                    // through the catch.
                    if (codDest.Length > 0 && nomeXmlCert.Length > 0 && imapAddress.Length > 0 && imapPort > 0 && userPec.Length > 0 && pwdPec.Length > 0 &&
                        mailbox.Length > 0 && indirizzoPec.Length > 0 && indirizzoSdi.Length > 0 && strPreavvisoNonConsegna.Length > 0 && maxDimInBytes > 0 &&
                        smtpAddress.Length > 0 && smtpPort > 0)
                    {
                        return true;
                    }
                    else err = "LeggiParametriPecSdi(). Impossibile leggere i parametri per il Provider Sdi/Pec FE Ricevute. Controllare in Business File";
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LetturaNotificheFattElettrRicevutePecSdi
        /// </summary>
        /// <param name="notifiche"></param>
        /// <param name="mailNonCorrettamenteTrattate"></param>
        /// <param name="err"></param>
        protected bool LetturaNotificheFattElettrRicevutePecSdi(ref DatiNotifiche notifiche, ref string mailNonCorrettamenteTrattate, out string err)
        {
            err = null;
            string destFolderFep = null;
            string destFolderFepTemp = null;
            // The window runs from N days before today, where N is
            // numero_gg_indietro_fatture_sdi_pec_ricevute (seeded 60), and the day after today is
            // passed as the end.
            DateTime dataDa = DateTime.Today.AddDays(Setting_NumeroGiorniIndieFattureSdiPecRicevute * -1);
            DateTime dataA = DateTime.Today;

            try
            {
                //Imposta path file estratto
                string rootFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP);
                // Both download folders are emptied before each read, so files from the previous
                // ditta or run are gone. This is the same __temp\FE Ricevute folder the DOC
                // download uses.
                CreaCartellaRoot(rootFolder, true);
                //Ricezione
                destFolderFep = EliminaFile(CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_RICEVUTE), true));
                destFolderFepTemp = EliminaFile(CreaCartellaRoot(Path.Combine(destFolderFep, FOLDER_HIDDEN_TMP_SDI), true));

                GestorePEC gestorePEC = new GestorePEC()
                {
                    PathChilkatAssembly = oSdk.PathChilkatBF()
                };

                // false selects the received-invoice mode. It passes "" where the issued-invoice
                // read passes codTrasm + "_", and codDest where that read passes "". Notifications
                // come back through notifiche, and mails that could not be handled through
                // mailNonCorrettamenteTrattate.
                if (!gestorePEC.LetturaNotifiche(false, imapAddress, imapPort, userPec, pwdPec, mailbox, dataDa, dataA.AddDays(1), "", nomeXmlCert, indirizzoSdi, destFolderFep, destFolderFepTemp, codDest, strPreavvisoNonConsegna, IsPubbAmm, ref notifiche, ref mailNonCorrettamenteTrattate, ref err))
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LetturaNotificheOggettoFattElettrRicevute
        /// </summary>
        /// <param name="notifiche"></param>
        /// <param name="notificheFatture"></param>
        /// <param name="notifichePure"></param>
        /// <param name="err"></param>
        protected bool LetturaNotificheOggettoFattElettrRicevute(DatiNotifiche notifiche, out List<DatiNotificheSdi> notificheFatture, out List<DatiNotificheSdi> notifichePure, out string err)
        {
            err = null;
            notificheFatture = new List<DatiNotificheSdi>();
            notifichePure = new List<DatiNotificheSdi>();
            try
            {
                // A null container or list yields two empty lists and true.
                if (notifiche != null && notifiche.notificheSdi != null)
                {
                    foreach (DatiNotificheSdi notifica in notifiche.notificheSdi)
                    {
                        if (notifica.tipo == DatiNotificheSdi.TipoNotifica.METADATI_FATTURA)
                            notificheFatture.Add(notifica);
                        else notifichePure.Add(notifica);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// ImportaFattElettrRicevutePecSdi
        /// </summary>
        /// <param name="fatturePassive"></param>
        /// <param name="err"></param>
        protected bool ImportaFattElettrRicevutePecSdi(List<DatiNotificheSdi> fatturePassive, out string err)
        {
            err = null;
            EnumTipoDriverFornitore enumTipoProvider = EnumTipoDriverFornitore.PEC;
            string nomeFattura = null;
            int idSdi = 0;
            bool esistente = false;
            object objFattElettr = null;
            byte[] streamFatturaFirmata = null;

            try
            {
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Passive Sdi/Pec");
                // Each SDI invoice notification carries a downloaded file. Items are handled one
                // by one and failures are only logged, so the method ends with true and err null.
                foreach (DatiNotificheSdi item in fatturePassive)
                {
                    FatturePassive fp = item.fatturaPassiva;
                    objFattElettr = null;
                    nomeFattura = fp.nomeFileNoExt;
                    // Unlike the DOC import, the SDI id comes from the notification itself.
                    idSdi = Convert.ToInt32(item.idSdi);
                    Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(fp.pathFile)) ? "non presente" : Path.GetFileName(fp.pathFile)) + ". ID: " + idSdi + " in elaborazione");
                    SDK_ScriviLog("Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(fp.pathFile)) ? "non presente" : Path.GetFileName(fp.pathFile)) + ". ID: " + idSdi + " in elaborazione");
                    //Controlo se fattura già presente prima
                    if (!ClsFEGateway.VerificaGiaImportata(GetDittaBfCod, nomeFattura, idSdi, out esistente, out err))
                    {
                        // Reached when VerificaGiaImportata returns false. The esistente value it
                        // produced then decides between deleting the file and writing a KO entry.
                        err = "Errore nel controllo esistenza fattura importata " + err;
                        SDK_ScriviLog(err);
                        Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(fp.pathFile)) ? "non presente" : Path.GetFileName(fp.pathFile)) + ". ID: " + idSdi + " " + err);
                        //Controllo se esiste
                        if (esistente)
                        {
                            //Cancello il file
                            ClsGestoreFiles.CancellaFile(fp.pathFile, false);
                            //Non scrivo sul file log nessun dato successivo al controllo esist fatt
                        }
                        else
                        {
                            SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        }
                    }
                    else
                    {
                        // Reached when VerificaGiaImportata returns true. A provisional KO entry
                        // is written before the file checks and the import.
                        SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        if (!File.Exists(fp.pathFile))
                        {
                            err = "Fattura: " + (String.IsNullOrEmpty(Path.GetFileName(fp.pathFile)) ? "non presente" : Path.GetFileName(fp.pathFile)) + ". ID: " + idSdi + " file non trovato/raggiungibile";
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        }
                        else if (!EstraiFileByteDaFileEstensione(fp.pathFile, ref objFattElettr, out streamFatturaFirmata, out err))
                        {
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattura, 0, "", DateTime.Now, StatoElabFepaLog.KO, err, 0, 0, GetNomeFileLog);
                        }
                        else if (!AnalizzaFatture(objFattElettr as FattElettr_1_2.FatturaElettronicaType, GetCessionarioCommPivaDittaImpInf, GetCessionarioCommCodFiscDittaImpInf, GetDittaBfCod, Setting_Username, nomeFattura,
                            streamFatturaFirmata, fp.pathFile, null, Setting_IdCategFeRicevute, out err, idSdi, "", item.dataArrivoMail, "", enumTipoProvider, null, Setting_NumCampoAnnoProtocollo,
                            Setting_NumCampoNumeroProtocollo)) { }
                    }
                }
                err = null;
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// LeggiParametriFattElettrEmessePecSdi
        /// </summary>
        /// <param name="fe_parametri"></param>
        /// <param name="err"></param>
        protected bool LeggiParametriFattElettrEmessePecSdi(ClsFE_Parametri fe_parametri, out string err)
        {
            err = null;
            try
            {
                if (fe_parametri != null)
                {
                    // Transmitter code as IdPaese + IdCodice, for example IT01234567890;
                    // LetturaNotificheFattElettrEmessePecSdi passes it with a trailing underscore.
                    // This method does not set codDest or strPreavvisoNonConsegna, so those keep
                    // any earlier value held by the instance.
                    codTrasm = fe_parametri.Tramisttente_IdPaese + fe_parametri.Tramisttente_IdCodice;
                    nomeXmlCert = fe_parametri.nomeXMLAllegatoCertificazione;
                    imapAddress = fe_parametri.imapAddress;
                    imapPort = Convert.ToInt32(fe_parametri.imapPort);
                    userPec = fe_parametri.userNamePec;
                    pwdPec = fe_parametri.passwordPec;
                    mailbox = fe_parametri.mailbox;
                    indirizzoSdi = fe_parametri.indirizzoPecSdi;

                    if (codTrasm.Length > 0 && nomeXmlCert.Length > 0 && imapAddress.Length > 0 && imapPort > 0 && userPec.Length > 0 && pwdPec.Length > 0 &&
                        mailbox.Length > 0 && indirizzoSdi.Length > 0)
                    {
                        return true;
                    }
                    else err = "LeggiParametriFattElettrEmessePecSdi(). Impossibile leggere i parametri per il Provider Sdi/Pec FE Emesse. Controllare in Business File";
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// LetturaNotificheFattElettrEmessePecSdi
        /// </summary>
        /// <param name="err"></param>
        protected bool LetturaNotificheFattElettrEmessePecSdi(out string err)
        {
            err = null;
            string destFolderFep = null;
            string destFolderFepTemp = null;
            // The window uses the EMESSE day count, again ending on the day after today.
            DateTime dataDa = DateTime.Today.AddDays(Setting_NumeroGiorniIndieFattureSdiPecEmesse * -1);
            DateTime dataA = DateTime.Today;
            string mailNonCorrettamenteTrattate = null;
            DatiNotifiche notifiche = null;
            try
            {
                //Imposta path file estratto
                string rootFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP);
                CreaCartellaRoot(rootFolder, true);
                //Ricezione
                destFolderFep = EliminaFile(CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_HIDDEN_NOTIFICHE_EMESSE), true));
                // Uses __temp\FE Notifiche and its Sdi child, both emptied before reading.
                destFolderFepTemp = EliminaFile(CreaCartellaRoot(Path.Combine(destFolderFep, FOLDER_HIDDEN_TMP_SDI), true));

                GestorePEC gestorePEC = new GestorePEC()
                {
                    PathChilkatAssembly = oSdk.PathChilkatBF()
                };

                // true selects the issued-invoice mode and passes codTrasm + "_", for example
                // IT01234567890_. IsPubbAmm and strPreavvisoNonConsegna come from the shared
                // fields.
                if (!gestorePEC.LetturaNotifiche(true, imapAddress, imapPort, userPec, pwdPec, mailbox, dataDa, dataA.AddDays(1), codTrasm + "_", nomeXmlCert, indirizzoSdi, destFolderFep, destFolderFepTemp,
                    "", strPreavvisoNonConsegna, IsPubbAmm, ref notifiche, ref mailNonCorrettamenteTrattate, ref err))
                {
                    return false;
                }

                // Applies every notification to the consolle and keeps the mail files
                // (mantieniFile true). A failure there is only logged, and the read still counts
                // as successful.
                if (!AggiornaNotifica(notifiche, true, out err))
                {
                    SDK_ScriviLog(err);
                }
                if (!String.IsNullOrEmpty(mailNonCorrettamenteTrattate))
                {
                    SDK_ScriviLog(mailNonCorrettamenteTrattate);
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// AggiornaNotifica
        /// </summary>
        /// <param name="notifiche"></param>
        /// <param name="mantieniFile"></param>
        /// <param name="err"></param>
        protected bool AggiornaNotifica(ZalvoLia.DatiNotifiche notifiche, bool mantieniFile, out string err)
        {
            err = null;
            try
            {
                // PEC receipts are applied first, then SDI notifications. Each outcome message,
                // success or failure, is written to the text log.
                foreach (ZalvoLia.DatiNotificaPec datiNotificaPec in notifiche.notifichePec)
                {
                    AggiornaNotificaPec(datiNotificaPec, mantieniFile, out err);
                    SDK_ScriviLog(err);
                }

                foreach (ZalvoLia.DatiNotificheSdi datiNotificaSdi in notifiche.notificheSdi)
                {
                    string nomeFatturaLog;
                    bool overwriteLog;
                    if (!AggiornaNotificaSdi(datiNotificaSdi, mantieniFile, out nomeFatturaLog, out overwriteLog, out err))
                    {
                        // When AggiornaNotificaSdi did not write the journal itself (overwrite
                        // still true) and the invoice name is known, the error text is stored as
                        // the archive state in FATTURE_EMESSE.xml.
                        if (overwriteLog && nomeFatturaLog != null)
                            SDK_ScriviFeemLog(nomeFatturaLog, null, null, null, EnumTipoDriverFornitore.PEC, err, DateTime.Now, GetNomeFileLog);
                    }
                    SDK_ScriviLog(err);
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// impostaNotificaConsolle_PEC
        /// </summary>
        /// <param name="datiNotificaPec"></param>
        /// <param name="bMantieniFile"></param>
        /// <param name="err"></param>
        protected bool AggiornaNotificaPec(DatiNotificaPec datiNotificaPec, bool bMantieniFile, out string err)
        {
            err = null;
            try
            {
                // Finds the consolle invoice through the message id of the email that carried it.
                // Exactly one match within this ditta is required.
                var listaFatture = ClsFE_Consolle.GetByU_MsgIdPec(datiNotificaPec.uniqueMessageId_EmailFattura, ClsFramework.CodiceDitta);
                if (listaFatture == null || listaFatture.Count == 0)
                {
                    err = "Nel sistema non è stata trovata nessuna fattura con id messaggio  = " + datiNotificaPec.uniqueMessageId_EmailFattura;
                    return false;
                }
                if (listaFatture.Count > 1)
                {
                    err = "Nel sistema è stata trovata più di una fattura con id messaggio = " + datiNotificaPec.uniqueMessageId_EmailFattura;
                    return false;
                }
                ClsFE_Consolle fattura = listaFatture[0];

                // The match must also belong to the current ditta, compared trimmed and
                // case-insensitively.
                if (!ClsFramework.CodiceDitta.Trim().ToUpper().Equals(fattura.CodiceDitta.Trim().ToUpper()))
                {
                    err = "La notifica è legata ad una fattura di un'altra ditta Business File";
                    return false;
                }

                int IdFattura = fattura.ID_Record.Value;

                // ACC, ADT, RIF and SCA are treated as final states. Notifications for such
                // invoices are not recorded.
                if (fattura.StatoCodice == "ACC" || fattura.StatoCodice == "ADT" || fattura.StatoCodice == "RIF" || fattura.StatoCodice == "SCA")
                {
                    err = "La notifica è legata alla fattura con id record console: " + IdFattura.ToString() + " che si trova già in uno stato finale";
                    //Non aggiorno lo STATO di elaborazione in Fepa.XML
                    return false;
                }

                int iTipoPec = Convert.ToInt16(datiNotificaPec.tipo);

                // Duplicate check on invoice row, PEC notification type and the notification
                // email's id, so a receipt read again inside the day window is not inserted twice.
                var listaNotificheGestite = ClsFE_Consolle_Notifiche.GetnotifichePAByIdRecordTipoU_IdNotifica(IdFattura, iTipoPec, datiNotificaPec.uniqueMessageId_EmailNotifica);
                if (listaNotificheGestite != null && listaNotificheGestite.Count > 0)
                {
                    err = "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato PEC della fattura con id record console: " + IdFattura.ToString();
                    //Non aggiorno lo STATO di elaborazione in Fepa.XML
                    return false;
                }

                #region Importo la notifica nella tabella
                string strXml = "";
                if (ClsGestoreFiles.EsistenzaFile(datiNotificaPec.pathFileXml, false))
                {
                    XmlDocument xDoc = new XmlDocument();
                    // With no resolver, external DTDs and entities referenced by the file are not
                    // fetched while loading.
                    xDoc.XmlResolver = null;
                    xDoc.Load(datiNotificaPec.pathFileXml);
                    strXml = xDoc.OuterXml;
                }

                int idCat = 0;
                int idDoc = 0;

                // The .eml is archived as a document first. Its category and document id are
                // stored on the notification row.
                if (!InsertFileNotifica(datiNotificaPec.pathFileEml, ref idCat, ref idDoc, bMantieniFile, out err)) { return false; }

                if (!new ClsFE_Consolle_Notifiche()
                {
                    // Tipo "P" marks a PEC receipt; ArchivioNotifica uses "S" for SDI
                    // notifications.
                    ID_Record = IdFattura,
                    Tipo = "P",
                    DataArrivoMail = datiNotificaPec.dataArrivoMail,
                    FileXml = strXml,
                    TipoPec = Convert.ToInt16(iTipoPec),
                    Errori = "",
                    Oggetto = datiNotificaPec.oggetto,
                    U_IdNotifica = datiNotificaPec.uniqueMessageId_EmailNotifica,
                    CodiceCategoria = idCat,
                    ChiaveRecordCategoria = idDoc
                }.Insert(null, false, ref err))
                {
                    err = "Errore in salvataggio notifica nella tabella Business File delle notifiche: " + err;
                    return false;
                }
                #endregion
                // Success is reported through err as well, and AggiornaNotifica writes it to the
                // log.
                err = "La notifica ha AGGIORNATO CORRETTAMENTE lo stato PEC della fattura con id record console: " + IdFattura.ToString();
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// impostaNotificaConsolle_SdI
        /// </summary>
        /// <param name="datiNotificaSdi"></param>
        /// <param name="bMantieniFile"></param>
        /// <param name="nomeFatturaEstensioneLog"></param>
        /// <param name="overwrite"></param>
        /// <param name="err"></param>
        protected bool AggiornaNotificaSdi(DatiNotificheSdi datiNotificaSdi, bool bMantieniFile, out string nomeFatturaEstensioneLog, out bool overwrite, out string err)
        {
            err = null;
            // overwrite starts true and is set false only on the paths that write the journal
            // themselves, which tells AggiornaNotifica not to write it again.
            overwrite = true;
            nomeFatturaEstensioneLog = null;
            try
            {
                // Summary block appended to the success message.
                var err2 = String.Format(@"
                                                -----------------------------------------------
                                                Notifica SDI
                                                Tipo notifica: {0}
                                                Fattura di riferimento: {1}
                                                Id SDI: {2}
                                                Path file EML: {3}
                                                Path file XML: {4}",
                                            datiNotificaSdi.tipo.ToString(),
                                            Path.GetFileNameWithoutExtension(datiNotificaSdi.nomeFileFattura),
                                            datiNotificaSdi.idSdi,
                                            datiNotificaSdi.pathFileEml,
                                            datiNotificaSdi.pathFileXml
                                            );

                // Lookup name: a file name with exactly one dot is used as is
                // (IT01234567890_ABC12.xml). Otherwise the result of
                // GetNomeFilesFromPathWithoutEst is kept.
                string nomeFileFattura = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(datiNotificaSdi.nomeFileFattura);
                if (!String.IsNullOrEmpty(datiNotificaSdi.nomeFileFattura))
                {
                    if (datiNotificaSdi.nomeFileFattura.Where(x => x == '.').Count() == 1)
                    {
                        nomeFileFattura = datiNotificaSdi.nomeFileFattura;
                    }
                }

                // The journal key is the lookup name up to its first dot, for example
                // IT01234567890_ABC12. It stays null when the name has no dot after position 1.
                if (nomeFileFattura != null && nomeFileFattura.IndexOf(".") > 1)
                    nomeFatturaEstensioneLog = nomeFileFattura.Substring(0, nomeFileFattura.IndexOf("."));

                var listaFatture = ClsFE_Consolle.GetByNomeFile(nomeFileFattura, ClsFramework.CodiceDitta);
                if (listaFatture == null || listaFatture.Count == 0)
                {
                    err = "Nel sistema non è stata trovata nessuna fattura con nome: " + nomeFileFattura;
                    return false;
                }

                if (listaFatture.Count > 1)
                {
                    err = "Nel sistema è stata trovata più di una fattura con nome: " + nomeFileFattura;
                    return false;
                }

                ClsFE_Consolle fattura = listaFatture[0];

                if (ClsFramework.CodiceDitta.Trim().ToUpper() != fattura.CodiceDitta.Trim().ToUpper())
                {
                    err = "La notifica è legata ad una fattura di un'altra ditta di Business File";
                    return false;
                }

                int IdFattura = fattura.ID_Record.Value;

                // Final states: the journal gets the current StatoCodice as archive state, and
                // nothing is recorded in the consolle.
                if (fattura.StatoCodice == "ACC" || fattura.StatoCodice == "ADT" || fattura.StatoCodice == "RIF" || fattura.StatoCodice == "SCA")
                {
                    err = "La notifica è legata alla fattura con id record console: " + IdFattura.ToString() + " che si trova già in uno stato finale";
                    SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, fattura.StatoCodice, DateTime.Now, String.Empty);
                    overwrite = false;
                    //Non aggiorno lo STATO di elaborazione in Fepa.XML
                    return false;
                }

                int iSDI = Convert.ToInt32(datiNotificaSdi.tipo);

                //Controlla se la notifica non sia già stata inviata
                var listaNotificheGestite = ClsFE_Consolle_Notifiche.GetNotificheSDI_ByIdRecordTipoU_IdNotifica(IdFattura, iSDI, datiNotificaSdi.uniqueMessageId_EmailNotifica);
                // Duplicate check on invoice row, SDI type and notification email id. The journal
                // is refreshed with the current state, and overwrite is cleared.
                if (listaNotificheGestite != null && listaNotificheGestite.Count > 0)
                {
                    err = "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato SDI della fattura con id record console: " + IdFattura.ToString();
                    SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, fattura.StatoCodice, DateTime.Now, String.Empty);
                    overwrite = false;
                    //Non aggiorno lo STATO di elaborazione in Fepa.XML
                    return false;
                }

                #region Importo la notifica nella tabella
                string strXml = "";
                if (ClsGestoreFiles.EsistenzaFile(datiNotificaSdi.pathFileXml, false))
                {
                    XmlDocument xDoc = new XmlDocument();
                    xDoc.XmlResolver = null;
                    xDoc.Load(datiNotificaSdi.pathFileXml);
                    strXml = xDoc.OuterXml;
                }

                string strErroriDaNotificaSdi = "";
                // Joins the non-empty error lines of the notification, one per line, for the
                // notification row.
                if (datiNotificaSdi.errori != null)
                {
                    foreach (string sErrore in datiNotificaSdi.errori)
                    {
                        if (!String.IsNullOrEmpty(sErrore)) strErroriDaNotificaSdi = strErroriDaNotificaSdi + sErrore + Environment.NewLine;
                    }
                }
                #endregion
                #region Aggiorno i campi di consolle
                bool bAggConsolle;
                // Applies the state transition to the in-memory consolle row. bAggConsolle tells
                // ArchivioNotifica whether a change occurred.
                if (!AggiornaConsolle(datiNotificaSdi, fattura, out bAggConsolle, out err))
                {
                    return false;
                }
                #endregion
                #region Archiviazione
                int idCat = 0;
                int idDoc = 0;
                if (!InsertFileNotifica(datiNotificaSdi.pathFileEml, ref idCat, ref idDoc, bMantieniFile, out err)) { return false; }
                if (!ArchivioNotifica(datiNotificaSdi, fattura, IdFattura, iSDI, strXml, strErroriDaNotificaSdi, bAggConsolle, idCat, idDoc, out err)) { return false; }
                // StatoCodice here is the value after AggiornaConsolle, for example CON after a
                // delivery receipt on an INV invoice.
                SDK_ScriviFeemLog(nomeFatturaEstensioneLog, null, null, null, EnumTipoDriverFornitore.PEC, fattura.StatoCodice, DateTime.Now, GetNomeFileLog);
                #endregion

                err = "La procedura di aggiornamento Notifica SDI è andata a buon fine. " + err2;

                if (bAggConsolle)
                {
                    err += Environment.NewLine + "AGGIORNATO CORRETTAMENTE lo stato SDI della fattura con id record console: " + IdFattura.ToString();
                }
                else
                {
                    err += Environment.NewLine + "Tuttavia la procedura non ha aggiornato lo stato SDI della fattura con id record console: " + IdFattura.ToString() + " perché già si trova in uno stato successivo rispetto a quello della notifica; stato SDI fattura = " + fattura.StatoSDI;
                    //Non aggiorno lo STATO di elaborazione in Fepa.XML
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// InsertFileNotifica
        /// </summary>
        /// <param name="pathFile"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <param name="bMantieniFile"></param>
        /// <param name="err"></param>
        protected bool InsertFileNotifica(string pathFile, ref int idCategoria, ref int idDocumento, bool bMantieniFile, out string err)
        {
            err = null;
            try
            {
                // Category 0 means no notification category is configured, so nothing is saved.
                idCategoria = ClsParametri.getIdCategoriaNotifiche();
                if (idCategoria == 0)
                {
                    idDocumento = 0;
                    err = "La Categoria per le Notifiche non risulta associata";
                    return false;
                }

                // Fresh document in the notification category. The file's stream, full path and
                // name are loaded onto it before saving.
                ClsDocumento documento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                documento.LoadStreamFromfile(pathFile, false);
                documento.PathCompletoFile = pathFile;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                documento.SetNomeFile(nomeFile);
                documento.MantieniFileOriginale = bMantieniFile;

                // Saves under message type nessuno with an empty error list, then restores the
                // caller's type on both outcomes. Errors raised by the save are collected into err
                // instead of being shown.
                enumMessaggeType tipoCorrente = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.nessuno;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if (!documento.SalvaDocumento())
                {
                    List<ClsErrore> listaErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (listaErrori != null)
                    {
                        foreach (ClsErrore sErrore in listaErrori)
                        {
                            err = err + sErrore.Descrizione + Environment.NewLine;
                        }
                    }
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = tipoCorrente;
                    return false;
                }
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipoCorrente;
                idDocumento = documento.IdDocumento.Value;

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// AggiornaConsolle
        /// </summary>
        /// <param name="nSDI"></param>
        /// <param name="fe_consolle"></param>
        /// <param name="bAggConsolle"></param>
        /// <param name="err"></param>
        protected bool AggiornaConsolle(DatiNotificheSdi nSDI, ClsFE_Consolle fe_consolle, out bool bAggConsolle, out string err)
        {
            err = null;
            bAggConsolle = false;
            // Transition table on StatoSDI. A notification updates the row only from the listed
            // source states; otherwise bAggConsolle stays false and the method still returns true,
            // so the notification is archived without changing the invoice. For example,
            // MANCATA_CONSEGNA_PA on a row already at CON changes nothing.
            switch (nSDI.tipo)
            {
                // An SDI rejection applies only from INV and gives SCA.
                case DatiNotificheSdi.TipoNotifica.SCARTO_SDI:
                    if (fe_consolle.StatoSDI == "INV")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "SCA";
                        fe_consolle.StatoCodice = "SCA";
                        bAggConsolle = true;
                    }
                    break;
                // Delivery applies from INV or MAN, gives CON and records the delivery date.
                case DatiNotificheSdi.TipoNotifica.CONSEGNA_PA:
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "CON";
                        fe_consolle.StatoCodice = "CON";
                        fe_consolle.DataPresaInCaricoPA = nSDI.dataConsegna;
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA:
                    if (fe_consolle.StatoSDI == "INV")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "MAN";
                        fe_consolle.StatoCodice = "MAN";
                        bAggConsolle = true;
                    }
                    break;
                // PA acceptance and refusal set StatoPA and StatoCodice but leave StatoSDI as it
                // was.
                case DatiNotificheSdi.TipoNotifica.ACCETTAZIONE_P7M_PA:
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "ACC";
                        fe_consolle.StatoCodice = "ACC";
                        bAggConsolle = true;
                    }
                    break;
                case DatiNotificheSdi.TipoNotifica.RIFIUTO_P7M_PA:
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "RIF";
                        fe_consolle.StatoCodice = "RIF";
                        bAggConsolle = true;
                    }
                    break;
                // Elapsed terms apply from CON, INV or MAN and give ADT.
                case DatiNotificheSdi.TipoNotifica.DECORRENZA_TERMINI:
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "ADT";
                        fe_consolle.StatoCodice = "ADT";
                        bAggConsolle = true;
                    }
                    break;
                // Impossible delivery applies from INV or MAN and gives AMC.
                case DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA:
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "AMC";
                        fe_consolle.StatoCodice = "AMC";
                        bAggConsolle = true;
                    }
                    break;
                // An unknown notification type fails the whole update before anything is archived.
                default:
                    err = "La notifica contiene un codice tipo notifica: " + nSDI.tipo + " che non è gestito dalla procedura";
                    return false;
            }
            return true;
        }
        /// <summary>
        /// ArchivioNotifica
        /// </summary>
        /// <param name="nSDI"></param>
        /// <param name="fe_consolle"></param>
        /// <param name="idFattura"></param>
        /// <param name="iSDI"></param>
        /// <param name="strXml"></param>
        /// <param name="erroriDaNotifica"></param>
        /// <param name="bAggConsolle"></param>
        /// <param name="idCat"></param>
        /// <param name="idDoc"></param>
        /// <param name="err"></param>
        protected bool ArchivioNotifica(DatiNotificheSdi nSDI, ClsFE_Consolle fe_consolle, int idFattura, int iSDI, string strXml, string erroriDaNotifica,
            bool bAggConsolle, int idCat, int idDoc, out string err)
        {
            err = null;
            // Inserts the SDI notification row, passing the consolle row and bAggConsolle to
            // Insert along with it.
            if (!new ClsFE_Consolle_Notifiche()
            {
                ID_Record = idFattura,
                Tipo = "S",
                DataArrivoMail = nSDI.dataArrivoMail,
                FileXml = strXml,
                TipoSDI = Convert.ToInt16(iSDI),
                Errori = erroriDaNotifica,
                Descrizione = nSDI.descrizione,
                U_IdNotifica = nSDI.uniqueMessageId_EmailNotifica,
                CodiceCategoria = idCat,
                ChiaveRecordCategoria = idDoc
            }.Insert(fe_consolle, bAggConsolle, ref err))
            {
                err = "Errore in salvataggio notifica nella tabella Business File delle notifiche: " + err;
                return false;
            }
            return true;
        }
        /// <summary>
        /// ControllaNotifichePecSdi
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        protected bool ControllaNotifichePecSdi(string dittaBf, string utenteBf, out string err)
        {
            err = null;
            SDK_ScriviLog("----------Inizio elaborazione Notifiche Fatture Elettroniche Emesse Pec/Sdi");
            try
            {
                // InitFunzioniGestione must succeed for this ditta and user first. When it fails,
                // the method returns false with its err.
                if (oSdk.InitFunzioniGestione(utenteBf, "", dittaBf, false, out err))
                {
                    if (!LetturaNotificheFattElettrEmessePecSdi(out err))
                    {
                        SDK_ScriviLog("LetturaNotificheFattElettrEmessePecSdi(). Errore nella lettura delle notifiche Pec/Sdi " + err);
                        return false;
                    }
                    err = null;
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #region Fatture Ricevute
        /// <summary>
        /// ElaboraFattureRicevuteScartate
        /// </summary>
        /// <param name="dittabf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="err"></param>
        protected bool ElaboraFattureRicevuteScartate(string dittabf, string utenteBf, out string err)
        {
            err = null;

            string filePath, fileName, nomeFattura;
            int codDitta = default(int), annoProt = default(int), progrProt = default(int);
            string pathCedPrest = default(string);
            DateTime dateE = default(DateTime);
            try
            {
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Scartate");
                string rootFolder = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_RICEVUTE_SCARTATE);

                filePath = null;
                fileName = null;
                nomeFattura = null;

                // Scans FE Ricevute Scartate, where AnalizzaFatture copies files whose archiving
                // failed. Each file is matched by its name without extension to a stored row for
                // this ditta, which supplies protocol year and number.
                DirectoryInfo di = new DirectoryInfo(rootFolder);
                foreach (FileInfo file in di.GetFiles())
                {
                    filePath = file.FullName;
                    fileName = Path.GetFileName(file.FullName);
                    nomeFattura = Path.GetFileNameWithoutExtension(file.FullName); //Nome Fattura senza estensione

                    if (ClsFEGateway.LeggiFattureScartate(dittabf, nomeFattura, out codDitta, out annoProt, out progrProt, out pathCedPrest, out dateE, out err))
                    {
                        SDK_ScriviLog("Fattura: " + nomeFattura + " Ditta: " + dittabf + " idSdi: " + codDitta + " Anno Protocollo: " + annoProt + " Progr Protocollo: " + progrProt + " in elaborazione");
                        int IDDocumentoArchivia;
                        // The same path is passed as both the original file and the plain-XML
                        // file.
                        if (ArchiviaAutomaticamenteInBF(dittabf, utenteBf, filePath, filePath, Setting_IdCategFeRicevute, annoProt, progrProt,
                            Setting_NumCampoAnnoProtocollo, Setting_NumCampoNumeroProtocollo, out IDDocumentoArchivia, out err))
                        {
                            // Only an archived file is deleted. A file that fails again stays in
                            // the folder and is retried on the next run.
                            ClsGestoreFiles.CancellaFile(filePath, false);
                            err = "Fattura: " + fileName + ". Archiviata in Business File con successo";
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattura, 0, pathCedPrest, dateE, StatoElabFepaLog.OK, err, annoProt, progrProt, GetNomeFileLog);
                        }
                        else
                        {
                            err = "Fattura: " + fileName + ". Non archiviata in Business File e spostata sotto la cartella FE Ricevute Scartate Err: " + err;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFattura, 0, pathCedPrest, dateE, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        }

                    }
                    else
                    {
                        // Files of other ditte, or with unknown names, are left untouched.
                        SDK_ScriviLog("Fattura: " + nomeFattura + " file non trovata nella tabella del db");
                    }
                }
                err = null;
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ElaboraFattureEmesse
        /// </summary>
        /// <param name="fe_parametri"></param>
        /// <param name="err"></param>
        protected bool ElaboraFattureEmesse(List<ClsFE_Parametri> fe_parametri, out string err)
        {
            err = null;

            FattElettr_1_2.TipoDocumentoType tipoDoc;
            string rootFolder, filePath, fileName, nomeFattura, versioneTracciato, codFiscale, partIva, codFiscaleCessComm, partIvaCessComm, ragSoc, nome, cognome, numDoc, nPar, destFolderEmesseScartate;
            DateTime data, dtPar;
            decimal dc;
            object objFattElettr;
            byte[] streamFatturaFirmata;
            List<ClsFE_Parametri> fe_parametri_DittImpInf;
            string dittaBf, utBf;
            int idConsolle = 0;
            bool esistente = false, inviata = false;

            try
            {
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche Emesse");
                // Placeholder only; RecuperaDatiFattura overwrites it.
                tipoDoc = FattElettr_1_2.TipoDocumentoType.TD01;
                rootFolder = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                string destFolder = Path.Combine(rootFolder, FOLDER_EMESSE);

                filePath = null;
                fileName = null;
                nomeFattura = null;
                versioneTracciato = null;
                codFiscale = null;
                partIva = null;
                codFiscaleCessComm = null;
                partIvaCessComm = null;
                ragSoc = null;
                nome = null;
                cognome = null;
                numDoc = null;
                nPar = null;
                destFolderEmesseScartate = null;
                data = new DateTime(1900, 1, 1);
                dtPar = new DateTime(1900, 1, 1);
                dc = decimal.Zero;
                objFattElettr = null;

                // Every file in FE Emesse is treated as an issued invoice for any ditta. The ditta
                // is found from the invoice's cedente identifiers.
                DirectoryInfo di = new DirectoryInfo(destFolder);
                foreach (FileInfo file in di.GetFiles())
                {
                    filePath = file.FullName;
                    fileName = Path.GetFileName(file.FullName);
                    nomeFattura = Path.GetFileNameWithoutExtension(file.FullName); //Nome Fattura senza estensione

                    destFolderEmesseScartate = Path.Combine(rootFolder, FOLDER_EMESSE_SCARTATE);

                    Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + fileName + " in elaborazione");
                    SDK_ScriviLog("Fattura: " + fileName + " in elaborazione");
                    // Provisional KO entry for the invoice name, overwritten by the outcome of the
                    // later steps.
                    SDK_ScriviFeemLog(nomeFattura, "", StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);

                    // Unreadable files, and extensions other than .xml or .p7m, are moved to FE
                    // Emesse Scartate.
                    if (!EstraiFileByteDaFileEstensione(filePath, ref objFattElettr, out streamFatturaFirmata, out err))
                    {
                        //Sposto il file
                        SpostaFile(filePath, destFolderEmesseScartate, ref err);
                        SDK_ScriviLog("Fattura: " + fileName + ". Errore nella lettura del file xml: " + err);
                        SDK_ScriviFeemLog(nomeFattura, "", StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);
                    }
                    else if (!RecuperaDatiFattura(objFattElettr as FattElettr_1_2.FatturaElettronicaType, 0,
                        ref codFiscale, ref partIva, ref ragSoc, ref nome, ref cognome, ref tipoDoc, ref numDoc, ref data, ref nPar, ref dtPar, ref dc, ref versioneTracciato, ref partIvaCessComm, ref codFiscaleCessComm, out err))
                    {
                        // Header data are read from body 0 only. They identify the cedente and the
                        // format (versioneTracciato) used by the PEC send rule.
                        err = "Fattura: " + fileName + ". Errore nella lettura dei dati del file xml: " + err;
                        //Sposto il file
                        SpostaFile(filePath, destFolderEmesseScartate, ref err);
                        SDK_ScriviLog(err);
                        SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);
                    }
                    else if (!ControllaValiditaFattEmessa(fe_parametri, codFiscale, partIva, filePath, out fe_parametri_DittImpInf, out err))
                    {
                        err = "Fattura: " + fileName + ". Errore nella convalida della Ditta Impr Informatica: " + err;
                        //Sposto il file
                        SpostaFile(filePath, destFolderEmesseScartate, ref err);
                        SDK_ScriviLog(err);
                        SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);
                    }
                    else
                    {
                        // Exactly one ditta matched, so index 0 is that ditta.
                        dittaBf = fe_parametri_DittImpInf[0].DittaBfCod;
                        utBf = Setting_Username;
                        #region Elaborazione Importazione e Invio

                        #region Importazione
                        // Existence is checked by file name with extension. Besides esistente, the
                        // check returns whether the row was already sent and its consolle id.
                        if (ClsFEGateway.VerificaEsistenzaFattElettrEmessa(dittaBf, fileName, out idConsolle, out esistente, out inviata, out err))
                        {
                            if (!esistente)
                            {
                                // esistente is reused to mean "now in the consolle", so a
                                // successful import makes the invoice eligible for sending below.
                                esistente = ImportaFattElettManuale(dittaBf, utBf, filePath, fileName, out idConsolle, out err);
                                if (esistente)
                                {
                                    err = "Fattura: " + fileName + ". Importazione file xml in consolle avvenuta con successo";
                                    SDK_ScriviLog(err);
                                    SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.OK, err, null, null, null, GetNomeFileLog);
                                }
                                else
                                {
                                    //Sposto il file
                                    SpostaFile(filePath, destFolderEmesseScartate, ref err);
                                    err = "Fattura: " + fileName + ". Errore nell'importazione del file xml nella consolle: " + err;
                                    SDK_ScriviLog(err);
                                    SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);
                                }
                            }
                            else
                            {
                                // Already in the consolle: logged as KO but still sent below if
                                // not yet sent. When it was already sent, nothing moves the file
                                // on this path, so it remains in FE Emesse.
                                SDK_ScriviLog("Fattura: " + fileName + ". Errore nell'importazione del file xml nella consolle: " + err);
                                SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);
                            }
                        }
                        else
                        {
                            SDK_ScriviLog("Fattura: " + fileName + ". Errore nella verifica esistenza del file xml in consolle: " + err);
                            SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.KO, err, null, null, null, GetNomeFileLog);
                        }
                        #endregion

                        //PROVIDER IMPOSTATO E SELEZIONATO
                        EnumTipoDriverFornitore enumTipoProvider = Setting_IdProviderInvioFattureEmesse == Convert.ToInt32(EnumTipoDriverFornitore.DOC) ? EnumTipoDriverFornitore.DOC : EnumTipoDriverFornitore.PEC;

                        #region Invio
                        // Sends only rows present in the consolle and not yet sent.
                        if (esistente && !inviata)
                        {
                            int FattInviate;
                            #region Invio
                            if (InvioFattElettEmesse(dittaBf, utBf, idConsolle, fileName, filePath, Path.Combine(rootFolder, FOLDER_EMESSE_ELABORATE), versioneTracciato, enumTipoProvider, out FattInviate, out err))
                            {
                                // Zero sent with success means the PEC rule held the invoice back.
                                // err then holds the reason given by InvioFattElettEmesse.
                                if (FattInviate > 0)
                                    //Fattura Attiva Inviata correttamente
                                    err = "Fattura: " + fileName + ". Invio fattura elettronica emessa avvenuta con successo utilizzando: " + enumTipoProvider.ToString();
                                else
                                    //Fattura Attiva preparata correttamente pronta all'invio con la procedura Elabora XML
                                    err = "Fattura: " + fileName + ". Elaborazione fattura elettronica avvenuta con successo: " + err;
                                SDK_ScriviLog(err);
                                SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.OK, err, null, null, null, GetNomeFileLog);
                            }
                            else
                            {
                                // On a send failure the consolle row is removed and the journal
                                // gets K1. The file was not moved, so it stays in FE Emesse for
                                // the next run.
                                err = "Fattura: " + fileName + ". Errore nell'invio della fattura elettronica emessa: " + err + ". Utilizzando: " + enumTipoProvider.ToString();

                                //Elimino la fattura dalla consolle
                                ClsFEGateway.EliminaFattElettrEmessaConsolle(idConsolle, ref err);

                                SDK_ScriviLog(err);
                                SDK_ScriviFeemLog(nomeFattura, partIva, StatoElabFepaLog.K1, err, null, null, null, GetNomeFileLog);
                                // continue skips the status check for this file.
                                continue;
                            }
                            #endregion

                            #region Controllo stato DocEasy se provider DocEasy selezionato
                            // DOC only: reads the provider state right after sending and stores it
                            // as the archive state. A failed check stores its error text there
                            // instead.
                            if (enumTipoProvider == EnumTipoDriverFornitore.DOC)
                            {
                                string statoDocEasy;
                                bool isOk = ControllaStatoDocEasy(dittaBf, utBf, idConsolle, fileName, out statoDocEasy, out err);
                                if (isOk)
                                {
                                    SDK_ScriviLog("Fattura: " + fileName + ". Controllo stato Doceasy avvenuto con successo: " + statoDocEasy);
                                    SDK_ScriviFeemLog(nomeFattura, partIva, null, null, enumTipoProvider, statoDocEasy, DateTime.Now, GetNomeFileLog);
                                }
                                else
                                {
                                    SDK_ScriviLog("Fattura: " + fileName + ". Errore nel controllo stato Doceasy: " + err);
                                    SDK_ScriviFeemLog(nomeFattura, partIva, null, null, enumTipoProvider, err, DateTime.Now, GetNomeFileLog);
                                }
                            }
                            #endregion
                        }
                        #endregion
                        #endregion
                    }
                }
                err = null;
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// EliminaFatturaRicevuta
        /// </summary>
        /// <param name="nomeFattura"></param>
        /// <param name="err"></param>
        protected bool EliminaFatturaRicevuta(string nomeFattura, out string err)
        {
            err = null;
            bool processoSuccesso = default(bool);
            try
            {
                SDK_ScriviLog("----------Inizio elaborazione Fatture Elettroniche da Eliminare");

                #region Controlli
                if (String.IsNullOrEmpty(nomeFattura))
                {
                    err = "Il parametro 'Nome Fattura' è un campo obbligatorio per eseguire l'operazione di cancellazione";
                    return false;
                }
                #endregion

                Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + nomeFattura + " in elaborazione");
                // processoSuccesso false means the delete ran but found no row.
                if (ClsFEGateway.EliminaFattElettrRicevuta(nomeFattura, out processoSuccesso, out err))
                {
                    if (processoSuccesso)
                    {
                        Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + nomeFattura + " elaborata correttamente");
                        SDK_ScriviLog("Fattura: " + nomeFattura + " elaborata correttamente");
                    }
                    else
                    {
                        Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + @") Fattura: " + nomeFattura + " non trovata del db. Impossibile eliminare il record");
                        SDK_ScriviLog("Fattura: " + nomeFattura + "  non trovata del db. Impossibile eliminare il record");
                    }
                }
                else
                    err = "Fattura: " + nomeFattura + ". " + "Il processo di cancellazione è terminato senza con errori. " + err;


                // Returns true in every case without an exception. A failed delete is signalled
                // only by err being set.
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #endregion
        #endregion
        #region Analisi e Archiviazione
        /// <summary>
        /// AnalizzaFatture
        /// </summary>
        protected bool AnalizzaFatture(FattElettr_1_2.FatturaElettronicaType objFattElettr,
            string cessionarioPivaDittaImpInf, string cessionarioCodFiscDittaImpInf, string dittabf, string utenteBf, string nomeFattura,
            byte[] streamFile, string pathFile, DatiNotificheSdi notifica, int codCateg, out string err, int idSdi, string versioneTracciato, DateTime dataRicezione,
            string fatturaPassivaNote, EnumTipoDriverFornitore enumTipoProvider, string idDocProvider, int numCampoAnnoProtocollo, int numCampoNumProtocollo)
        {
            err = null;

            FattElettr_1_2.TipoDocumentoType tipoDoc = FattElettr_1_2.TipoDocumentoType.TD01;
            string codFiscale = null, partIva = null, codFiscaleCessComm = null, pivaCessComm = null, ragSoc = null, nome = null, cognome = null, numDoc = null, numPar = null;
            string pathXmlInChiaro = null;//Sarà compreso il path
            string nomeFatturaFile = null, numDocLotto = null, fatturaNomeLotto = null;
            DateTime data = new DateTime(1900, 1, 1);
            DateTime dtPar = new DateTime(1900, 1, 1);
            decimal dc = decimal.Zero;
            int annoLotto = 0, progrLotto = 0, annoProt = 0, progrProt = 0;
            bool lotto = false;

            try
            {
                // A lot is a file with more than one FatturaElettronicaBody. Each body is
                // protocolled, recorded and archived as its own invoice named <name>_0001,
                // <name>_0002 and so on.
                lotto = objFattElettr.FatturaElettronicaBody.Length > 1;

                // Any failing step returns false at once, so later bodies of a lot are not
                // processed, while earlier bodies keep what was already written.
                for (int indexFatturaPassivaBody = 0; indexFatturaPassivaBody <= objFattElettr.FatturaElettronicaBody.Length - 1; indexFatturaPassivaBody++)
                {
                    if (lotto)
                    {
                        #region Invio Notifica
                        // Drops the single provisional entry the caller wrote under the lot's
                        // name. From the second body on, there is nothing left to remove.
                        SDK_ScriviFepaLog(nomeFattura, GetNomeFileLog, true);
                        // Index 0 gives _0001; index 11 gives _0012.
                        fatturaNomeLotto = "_" + (indexFatturaPassivaBody + 1).ToString("0000");
                        nomeFatturaFile = nomeFattura + fatturaNomeLotto;
                        pathXmlInChiaro = Path.GetDirectoryName(pathFile) + "\\" + (nomeFatturaFile + ".xml");
                        #endregion
                    }
                    else
                    {
                        #region Invio Notifica
                        nomeFatturaFile = nomeFattura;
                        pathXmlInChiaro = pathFile;
                        #endregion
                    }

                    #region Send Log error
                    // Provisional KO entry for this body. partIva and the protocol values are
                    // still those of the previous body, or null and 0 for the first.
                    SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                    #endregion

                    #region Controllo Coerenza Dati, riferita alla Ditta Impronta Informatica corrente
                    if (!RecuperaDatiFattura(objFattElettr, indexFatturaPassivaBody, ref codFiscale, ref partIva, ref ragSoc, ref nome, ref cognome, ref tipoDoc, ref numDoc, ref data, ref numPar, ref dtPar, ref dc, ref versioneTracciato, ref pivaCessComm, ref codFiscaleCessComm, out err))
                    {
                        err = "Errore nel recupero dati fattura: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }

                    if (lotto)
                    {
                        // Lot bodies record the lot number, the year of the body date and a
                        // 1-based position. Single invoices use " ", 0 and 0.
                        numDocLotto = numDoc;
                        annoLotto = data.Year;
                        progrLotto = indexFatturaPassivaBody + 1;
                    }
                    else
                    {
                        numDocLotto = " ";
                        annoLotto = 0;
                        progrLotto = 0;
                    }

                    // Coherence check: the invoice's cessionario must be this ditta, compared
                    // trimmed and case-insensitively, so IT01234567890 and it01234567890 match. A
                    // null value on the invoice side skips that check.
                    if (pivaCessComm != null && pivaCessComm.Trim().ToLower() != cessionarioPivaDittaImpInf.Trim().ToLower())
                    {
                        err = "Fattura: " + nomeFatturaFile + " errore nel controllo coerenza. La piva del Cessionario Committente del file xml, differisce da FE Cedente / Cessionario della Ditta Impronta Informatica";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }
                    if (codFiscaleCessComm != null && codFiscaleCessComm.Trim().ToLower() != cessionarioCodFiscDittaImpInf.Trim().ToLower())
                    {
                        err = "Fattura: " + nomeFatturaFile + " errore nel controllo coerenza. Il codice fiscale del Cessionario Committente del file xml, differisce da FE Cedente/Cessionario della Ditta Impronta Informatica";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }
                    #endregion

                    #region Anno di protocollo
                    // The protocol year is taken from the receipt date, or the current year when
                    // dataRicezione is the default value (year 1).
                    annoProt = Convert.ToInt32(dataRicezione.Year != 1 ? dataRicezione.Year : DateTime.Now.Year);
                    #endregion
                    #region Archiviazione
                    #region Se di tipo lotto (Cambio il nome del file con nome del lotto)
                    if (lotto)
                    {
                        // Writes the whole received file, with all its bodies, under a per-body
                        // name such as X_0002.xml.p7m. EstraiFatturaDaArchiviare then derives the
                        // single-body XML path from it.
                        pathXmlInChiaro = GeneraNomeFileAllegatoLotto(pathFile, fatturaNomeLotto, out err);
                        File.WriteAllBytes(pathXmlInChiaro, streamFile);
                    }
                    #endregion
                    #region Preparazione Archiviazione Fattura Rinominata pathXmlInChiaroOut
                    string pathXmlInChiaroOut;
                    // Produces a plain XML holding only this body. pathXmlInChiaroOut is its path,
                    // and it is what gets archived and rendered.
                    if (!EstraiFatturaDaArchiviare(streamFile, objFattElettr, indexFatturaPassivaBody, pathXmlInChiaro, out pathXmlInChiaroOut, out err))
                    {
                        err = (lotto ? "Fattura_Lotto: " : "Fattura: ") + nomeFatturaFile + ". Pos: " + indexFatturaPassivaBody + ". Estrazione fallita: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }
                    #endregion

                    #region NuovoProtocollo
                    // Next protocol number for the ditta and year, drawn only after extraction
                    // succeeded.
                    if (!ClsFEGateway.LeggiNuovoProtocollo(dittabf, annoProt, out progrProt, out err))
                    {
                        err = "Errore nella lettura del db per il protocollo interno: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }
                    #endregion

                    #region Scrittura Importazione Fatture
                    // Records the body with its lot data, protocol, provider and provider id. The
                    // lot's own name is passed only for lots.
                    if (!ClsFEGateway.ScriviFatturaElettrImportata(dittabf, nomeFatturaFile, lotto ? nomeFattura : null, idSdi.ToString(), numDocLotto,
                        annoLotto, progrLotto, codFiscale, partIva, ragSoc, nome, cognome, 0, tipoDoc.ToString(), "", numDoc, 0, "", data, numPar, 0, "", dtPar, dc, dataRicezione, "N", "N",
                        Path.GetFileName(pathFile), versioneTracciato, fatturaPassivaNote, enumTipoProvider.ToString(), idDocProvider, annoProt, progrProt, notifica, out err))
                    {
                        err = "Errore nella scrittura della fattura nel db: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }
                    #endregion

                    #region Scrittura Importazione Lotto
                    // The lot header, with the full original stream, is written once, on the first
                    // body.
                    if (lotto && indexFatturaPassivaBody == 0)
                    {
                        if (!ClsFEGateway.ScriviLottoImportato(nomeFattura, idSdi, streamFile, Path.GetFileName(pathFile), enumTipoProvider.ToString(), idDocProvider, versioneTracciato, out err))
                        {
                            err = "Errore nella scrittura del lotto nel db: " + err;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                            return false;
                        }
                    }
                    #endregion
                    #region Archiviazione automatica in Ambiente di Business File
                    //Se attivata opzione di archiviazione in BF
                    if (Setting_ArchiviaFepaBf)
                    {
                        // Name of the extracted single-body file, used for the copy into FE
                        // Ricevute Scartate when archiving fails.
                        string nomeFatturaDestinataria = Path.GetFileName(pathXmlInChiaroOut);
                        int IDDocumentoArchivia;
                        string pathFinale;

                        // The out error text lands in pathFinale and appears in the failure
                        // message.
                        if (ArchiviaAutomaticamenteInBF(dittabf, utenteBf, pathXmlInChiaro, pathXmlInChiaroOut, codCateg, annoProt, progrProt,
                            numCampoAnnoProtocollo, numCampoNumProtocollo, out IDDocumentoArchivia, out pathFinale))
                        {
                            err = (lotto ? "Fattura_Lotto: " : "Fattura: ") + Path.GetFileName(pathXmlInChiaro) + ". Archiviata in Business File con successo";
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.OK, err, annoProt, progrProt, GetNomeFileLog);
                        }
                        else
                        {
                            //Copio il file sotto scartate
                            string rootFolder = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                            // Rebuilds the source path under __temp\FE Ricevute from the extracted
                            // file's name and copies that file to FE Ricevute Scartate, where
                            // ElaboraFattureRicevuteScartate retries it. The body is still
                            // rendered below.
                            string pathDestFileArchiviaBFScartati = Path.Combine(Path.Combine(Path.Combine(rootFolder, FOLDER_HIDDEN_TMP), "FE Ricevute"), nomeFatturaDestinataria);
                            CopiaFile(pathDestFileArchiviaBFScartati, Path.Combine(rootFolder, FOLDER_RICEVUTE_SCARTATE));

                            err = (lotto ? "Fattura_Lotto: " : "Fattura: ") + nomeFatturaDestinataria + ". Non archiviata in Business File e spostata sotto la cartella FE Ricevute Scartate: " + pathFinale;
                            SDK_ScriviLog(err);
                            SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        }
                    }
                    #endregion
                    #region ElaboraFatturaDaArchiviare
                    // Renders the body to HTML and PDF and moves files into FE Ricevute. A failure
                    // here ends the whole invoice with false.
                    if (ElaboraFatturaDaArchiviare(pathXmlInChiaroOut, pathFile, indexFatturaPassivaBody, out err))
                    {
                        err = (lotto ? "Fattura_Lotto: " : "Fattura: ") + Path.GetFileName(pathXmlInChiaro) + ". Esportazione della fattura nella cartella FE RICEVUTE con successo";
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.OK, err, annoProt, progrProt, GetNomeFileLog);
                    }
                    else
                    {
                        err = (lotto ? "Fattura_Lotto: " : "Fattura: ") + nomeFatturaFile + ". Errore nell'esportazione della fattura nella cartella FE RICEVUTE: " + err;
                        SDK_ScriviLog(err);
                        SDK_ScriviFepaLog(nomeFatturaFile, indexFatturaPassivaBody, partIva, dataRicezione, StatoElabFepaLog.KO, err, annoProt, progrProt, GetNomeFileLog);
                        return false;
                    }
                    #endregion
                    #endregion
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Recupero dati della fattura xml
        /// </summary>
        /// <param name="objFattElettr"></param>
        /// <param name="posizione"></param>
        /// <param name="codFiscale"></param>
        /// <param name="partIva"></param>
        /// <param name="ragSociale"></param>
        /// <param name="nome"></param>
        /// <param name="cognome"></param>
        /// <param name="tipoDoc"></param>
        /// <param name="numDoc"></param>
        /// <param name="dataDoc"></param>
        /// <param name="numPar"></param>
        /// <param name="dataPar"></param>
        /// <param name="totale"></param>
        /// <param name="versioneTracciato"></param>
        /// <param name="partIvaCessComm"></param>
        /// <param name="codFiscaleCessComm"></param>
        /// <param name="err"></param>
        protected bool RecuperaDatiFattura(
             FatturaElettronicaType objFattElettr,
             int posizione,
             ref string codFiscale,
             ref string partIva,
             ref string ragSociale,
             ref string nome,
             ref string cognome,
             ref TipoDocumentoType tipoDoc,
             ref string numDoc,
             ref DateTime dataDoc,
             ref string numPar,
             ref DateTime dataPar,
             ref decimal totale,
             ref string versioneTracciato,
             ref string partIvaCessComm,
             ref string codFiscaleCessComm,
             out string err)
        {
            err = null;

            #region Dichiarazione variabili
            ItemsChoiceType3[] list = null;
            decimal imponibile = decimal.Zero;
            #endregion
            try
            {
                #region Valorizzazione variabili
                // Fields that may be absent from the file are reset, so values from an earlier
                // call do not survive. partIvaCessComm and codFiscaleCessComm are not reset here.
                ragSociale = "";
                nome = "";
                cognome = "";
                totale = decimal.Zero;
                numPar = "";
                dataPar = new DateTime(1900, 1, 1);
                #endregion
                #region Recupera dati anagrafici Fornitore
                versioneTracciato = objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione.ToString();
                codFiscale = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale;
                // Supplier VAT as trimmed IdPaese + IdCodice, for example IT + 01234567890.
                partIva = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim() + objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim();
                // For the cessionario, the VAT id is used if present, otherwise the codice
                // fiscale. With neither, the method returns false with err null.
                if (objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA != null)
                {
                    partIvaCessComm = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim() + objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim();
                }
                else if (objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale != null)
                {
                    codFiscaleCessComm = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale.Trim();
                }
                else
                {
                    return false;
                }
                #endregion
                #region Ragione Sociale o persona fisica
                // ItemsElementName and Items are parallel arrays: the name at index j tells
                // whether Items[j] is Denominazione, Nome or Cognome.
                list = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName;
                for (int j = 0; j <= (list.Length - 1); j++)
                {
                    if (list[j] == ItemsChoiceType3.Denominazione)
                    {
                        ragSociale = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[j];
                    }
                    else if (list[j] == ItemsChoiceType3.Nome)
                    {
                        nome = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[j];
                    }
                    else if (list[j] == ItemsChoiceType3.Cognome)
                    {
                        cognome = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[j];
                    }
                }
                #endregion
                #region Dati della fattura
                // Document data come from the body at posizione, while the header data above are
                // shared by all bodies.
                tipoDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.TipoDocumento;
                numDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Numero;
                dataDoc = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.Data;
                // The fallback total sums ImponibileImporto, Imposta and SpeseAccessorie (when
                // specified) across the summary rows, so rows of 100+22 and 50+11 give 183. The
                // declared ImportoTotaleDocumento wins when present.
                foreach (DatiRiepilogoType datiRipilogo in objFattElettr.FatturaElettronicaBody[posizione].DatiBeniServizi.DatiRiepilogo)
                {
                    imponibile = imponibile + datiRipilogo.ImponibileImporto + datiRipilogo.Imposta;
                    if (datiRipilogo.SpeseAccessorieSpecified)
                    {
                        imponibile = imponibile + datiRipilogo.SpeseAccessorie;
                    }
                }
                if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified)
                {
                    totale = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento;
                }
                else
                {
                    totale = imponibile;
                }
                // Only the first linked invoice is read.
                if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate != null)
                {
                    numPar = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate[0].IdDocumento;
                    if (objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate[0].DataSpecified)
                    {
                        dataPar = objFattElettr.FatturaElettronicaBody[posizione].DatiGenerali.DatiFattureCollegate[0].Data;
                    }
                }
                #endregion
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ArchiviaAutomaticamenteInBF
        /// </summary>
        /// <param name="dittabf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="pathFile"></param>
        /// <param name="pathFileXmlChiaro"></param>
        /// <param name="codCateg"></param>
        /// <param name="vAnnoProtocollo"></param>
        /// <param name="vNumProtocollo"></param>
        /// <param name="numCampoAnnoProtocollo"></param>
        /// <param name="numCampoNumProtocollo"></param>
        /// <param name="idDocumento"></param>
        /// <param name="err"></param>
        protected bool ArchiviaAutomaticamenteInBF(string dittabf, string utenteBf, string pathFile, string pathFileXmlChiaro, int codCateg, int vAnnoProtocollo,
            int vNumProtocollo, int numCampoAnnoProtocollo, int numCampoNumProtocollo, out int idDocumento, out string err)
        {
            err = null;
            idDocumento = 0;
            try
            {
                // Passes the archive request to oSdk unchanged. The new document id comes back
                // through idDocumento.
                if (oSdk.SDK_FEGateway_ArchiviaDocumento(dittabf, utenteBf, codCateg, pathFile, pathFileXmlChiaro, vAnnoProtocollo,
                    vNumProtocollo, numCampoAnnoProtocollo, numCampoNumProtocollo, out idDocumento, out err))
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// GeneraNomeFileAllegatoLotto
        /// </summary>
        /// <param name="strPathNomeFile"></param>
        /// <param name="strProgrNomeFileLotto"></param>
        /// <param name="err"></param>
        protected string GeneraNomeFileAllegatoLotto(string strPathNomeFile, string strProgrNomeFileLotto, out string err)
        {
            err = null;
            string pathFinale = "";
            try
            {
                //Se allegato è P7m, progressivo va prima di estensione .p7m
                if (Path.GetExtension(strPathNomeFile).ToLower() == ".p7m")
                {
                    // For X.xml.p7m the stem is X.xml, and every dot in the stem gets the suffix
                    // before it, so _0002 gives X_0002.xml.p7m. Other files get the suffix before
                    // the extension, so X.xml gives X_0002.xml.
                    pathFinale = Path.GetDirectoryName(strPathNomeFile) + "\\" + Path.GetFileNameWithoutExtension(strPathNomeFile).Replace(".", strProgrNomeFileLotto + ".") + Path.GetExtension(strPathNomeFile);
                }
                else
                {
                    pathFinale = Path.GetDirectoryName(strPathNomeFile) + "\\" + Path.GetFileNameWithoutExtension(strPathNomeFile) + strProgrNomeFileLotto + Path.GetExtension(strPathNomeFile);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            // On an exception the result is "" and err holds the message.
            return pathFinale;
        }
        /// <summary>
        /// ByteArrayToObject
        /// </summary>
        /// <param name="type"></param>
        /// <param name="byteArray"></param>
        /// <param name="innerXml"></param>
        protected object ByteArrayToObject(Type type, byte[] byteArray, ref string innerXml)
        {
            // Parses the bytes as UTF-8 XML while preserving whitespace, returns the document text
            // through innerXml and deserializes the root element as type.
            XmlDocument doc = new XmlDocument();
            doc.PreserveWhitespace = true;
            doc.LoadXml(new UTF8Encoding().GetString(byteArray));
            innerXml = doc.InnerXml;

            XmlNodeReader reader = new XmlNodeReader(doc.DocumentElement);
            XmlSerializer ser = new XmlSerializer(type);
            return ser.Deserialize(reader);
        }
        /// <summary>
        /// ObjectToByteArray
        /// </summary>
        /// <param name="type"></param>
        /// <param name="oggetto"></param>
        protected byte[] ObjectToByteArray(Type type, object oggetto)
        {
            // Serializes with XmlSerializer into memory as UTF-8, rewinds, reads the text back and
            // returns it re-encoded as UTF-8.
            MemoryStream ms1 = new MemoryStream();
            StreamWriter sr = new StreamWriter(ms1, Encoding.UTF8);
            XmlSerializer xmlSerializer = new XmlSerializer(type);
            xmlSerializer.Serialize(sr, oggetto);

            ms1.Seek(0, SeekOrigin.Begin);
            string bytevalue = new StreamReader(ms1).ReadToEnd();

            return new UTF8Encoding().GetBytes(bytevalue);
        }
        /// <summary>
        /// EstraiFatturaDaArchiviare
        /// </summary>
        /// <param name="sFile"></param>
        /// <param name="oFattElettr"></param>
        /// <param name="indexBody"></param>
        /// <param name="destFileOutput"></param>
        /// <param name="destFileOutputXmlInChiaro"></param>
        /// <param name="err"></param>
        protected bool EstraiFatturaDaArchiviare(byte[] sFile, FattElettr_1_2.FatturaElettronicaType oFattElettr, int indexBody, string destFileOutput, out string destFileOutputXmlInChiaro, out string err)
        {
            err = null;
            destFileOutputXmlInChiaro = null;
            FatturaElettronicaType objNuova = null;
            FatturaElettronicaBodyType[] list = null;
            string innerXML = null;

            try
            {
                // Round-trips the invoice through XML to get an independent copy. Array.Resize
                // below replaces the copy's body array, while oFattElettr keeps all its bodies for
                // the remaining iterations of a lot. The incoming sFile bytes are replaced by this
                // serialization.
                sFile = ObjectToByteArray(oFattElettr.GetType(), oFattElettr);
                objNuova = ByteArrayToObject(oFattElettr.GetType(), sFile, ref innerXML) as FatturaElettronicaType;

                list = objNuova.FatturaElettronicaBody;
                // Keeps a single body: the one at indexBody.
                Array.Resize<FatturaElettronicaBodyType>(ref objNuova.FatturaElettronicaBody, 1);
                objNuova.FatturaElettronicaBody[0] = list[indexBody];
                // A .p7m target becomes its plain name, so dir\X_0002.xml.p7m gives
                // dir\X_0002.xml. Any other path is used as is and overwritten.
                if (Path.GetExtension(destFileOutput).ToLower() == ".p7m")
                {
                    destFileOutputXmlInChiaro = Path.Combine(Path.GetDirectoryName(destFileOutput), Path.GetFileNameWithoutExtension(destFileOutput));
                }
                else
                {
                    destFileOutputXmlInChiaro = destFileOutput;
                }
                File.WriteAllBytes(destFileOutputXmlInChiaro, ObjectToByteArray(objNuova.GetType(), objNuova));
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ElaboraFatturaDaArchiviare
        /// </summary>
        /// <param name="sourceFileXml"></param>
        /// <param name="sourceFileXmlSpostare"></param>
        /// <param name="indexFatturaElettronicaBody"></param>
        /// <param name="err"></param>
        protected bool ElaboraFatturaDaArchiviare(string sourceFileXml, string sourceFileXmlSpostare, int indexFatturaElettronicaBody, out string err)
        {
            err = null;
            string destDirectoryXML = Path.GetDirectoryName(sourceFileXml);
            string sourceFileName = Path.GetFileName(sourceFileXml);

            try
            {
                // StampaHtml renders the XML to HTML and returns the HTML file path through
                // destDirectoryXML. The PDF gets the same folder and stem with .pdf.
                if (Cls_FE_GestioneNotifiche.StampaHtml(sourceFileXml, sourceFileName, ref destDirectoryXML, ref err, false, 0, 0))
                {
                    string sourceFileHtml = destDirectoryXML;
                    string destPdfFilename = Path.Combine(Path.GetDirectoryName(destDirectoryXML), Path.GetFileNameWithoutExtension(destDirectoryXML) + ".pdf");

                    string rootFolder = Path.Combine(ApplicationDirectory, FOLDER_ROOT);

                    #region NUOVO CONVERTIHTMLTOPDF

                    // Only the first body moves a source file into FE Ricevute: a .p7m original is
                    // deleted, and the plain XML is moved in its place.
                    if (indexFatturaElettronicaBody == 0)
                    {
                        if (Path.GetExtension(sourceFileXmlSpostare).ToLower() == ".p7m")
                        {
                            ClsGestoreFiles.CancellaFile(sourceFileXmlSpostare, false);
                            sourceFileXmlSpostare = sourceFileXml;
                        }
                        oSdk.SpostaFile(sourceFileXmlSpostare == null ? sourceFileXml : sourceFileXmlSpostare, Path.Combine(rootFolder, FOLDER_RICEVUTE), true, ref err);
                    }

                    // After conversion the HTML and the plain XML are deleted, and the PDF is
                    // moved into FE Ricevute\PDF, created if missing. A failed conversion returns
                    // false with the converter's message.
                    if (ConvertiHtmlToPdf(sourceFileHtml, destPdfFilename, out err))
                    {
                        ClsGestoreFiles.CancellaFile(sourceFileHtml, false);
                        ClsGestoreFiles.CancellaFile(sourceFileXml, false);

                        string destFolderPDF = CreaCartellaRoot(Path.Combine(Path.Combine(rootFolder, FOLDER_RICEVUTE), "PDF"));
                        oSdk.SpostaFile(destPdfFilename, destFolderPDF, true, ref err);
                        return true;
                    }
                    #endregion
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// ConvertiHtmlToPdf
        /// </summary>
        /// <param name="sourceFileHtml"></param>
        /// <param name="destPdfFilename"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool ConvertiHtmlToPdf(string sourceFileHtml, string destPdfFilename, out string err)
        {
            err = null;
            try
            {
                // The HTML file path is given as the document Url, and the PDF is written to
                // destPdfFilename.
                PdfDocument docbuild = new PdfDocument();
                docbuild.Url = sourceFileHtml;
                PdfOutput output = new PdfOutput() { OutputFilePath = destPdfFilename };

                PdfConvert.ConvertHtmlToPdf(docbuild, output);
                return true;
            }
            catch (Exception ex)
            {
                // Appends the exception text and both paths to err.
                err += ex.ToString() + Environment.NewLine + sourceFileHtml + Environment.NewLine + destPdfFilename + Environment.NewLine;
            }
            return false;
        }
        /// <summary>
        /// GestException
        /// </summary>
        /// <param name="messaggio"></param>
        /// <param name="enumTipoErrore"></param>
        protected void GestException(string messaggio, enumTipoErrore enumTipoErrore)
        {
            // Every message is logged; it is also shown through ClsGestioneMessaggi only when
            // GetWindowStateNormal is set.
            if (GetWindowStateNormal)
            {
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.errore;
                GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = true;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", messaggio, enumTipoErrore);
            }
            SDK_ScriviLog(messaggio);
        }
        #region Operazioni IO
        /// <summary>
        /// Genero se necessaria la directory e ritorno al chiamante il path di questa
        /// </summary>
        /// <param name="nomeCartella"></param>
        protected string CreaCartellaRoot(string nomeCartella)
        {
            return CreaCartellaRoot(nomeCartella, false);
        }
        /// <summary>
        /// Creates the folder when missing and returns its path for chaining, as in
        /// EliminaFile(CreaCartellaRoot(...)). The Hidden attribute is set only on creation, so an
        /// existing folder keeps its attributes.
        /// </summary>
        protected string CreaCartellaRoot(string nomeCartella, bool hidden)
        {
            if (!Directory.Exists(nomeCartella))
            {
                DirectoryInfo di = Directory.CreateDirectory(nomeCartella);
                if (hidden)
                    di.Attributes |= FileAttributes.Hidden;
            }
            return nomeCartella;
        }
        /// <summary>
        /// Genero se necessario i file di log principali
        /// </summary>
        /// <param name="filePath"></param>
        /// <returns></returns>
        protected string CreaFileLog(string filePath)
        {
            // Only new files get a skeleton: an XML declaration and a root named for the file
            // (fatture_emesse, fatture_ricevute, ultime_elaborazioni with dt_fa, dt_na, dt_fp and
            // dt_np, or configuration). Other names are created empty.
            if (!File.Exists(filePath))
            {
                FileStream fs = File.Create(filePath);
                // The handle is closed before XmlDocument.Save rewrites the same file.
                fs.Close();
                fs.Dispose();
                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_FE_EMESSE.ToLower())
                {
                    XmlDocument xLogging = new XmlDocument();
                    if (xLogging != null)
                    {
                        XmlDeclaration xmldecl;
                        xmldecl = xLogging.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root;
                        root = xLogging.CreateElement("fatture_emesse");
                        xLogging.AppendChild(xmldecl);
                        xLogging.AppendChild(root);
                        xLogging.Save(filePath);
                    }
                }
                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_FE_RICEVUTE.ToLower())
                {
                    XmlDocument xLogging = new XmlDocument();
                    if (xLogging != null)
                    {
                        XmlDeclaration xmldecl;
                        xmldecl = xLogging.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root;
                        root = xLogging.CreateElement("fatture_ricevute");
                        xLogging.AppendChild(xmldecl);
                        xLogging.AppendChild(root);
                        xLogging.Save(filePath);
                    }
                }
                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_ULTIME_ELABO.ToLower())
                {
                    XmlDocument xLogging = new XmlDocument();
                    if (xLogging != null)
                    {
                        XmlDeclaration xmldecl;
                        xmldecl = xLogging.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root, dtFatAttiva, dtNotAttiva, dtFatPassiva, dtNotPassiva;
                        root = xLogging.CreateElement("ultime_elaborazioni");
                        dtFatAttiva = xLogging.CreateElement("dt_fa");
                        dtNotAttiva = xLogging.CreateElement("dt_na");
                        dtFatPassiva = xLogging.CreateElement("dt_fp");
                        dtNotPassiva = xLogging.CreateElement("dt_np");
                        xLogging.AppendChild(xmldecl);
                        root.AppendChild(dtFatAttiva);
                        root.AppendChild(dtNotAttiva);
                        root.AppendChild(dtFatPassiva);
                        root.AppendChild(dtNotPassiva);
                        xLogging.AppendChild(root);
                        xLogging.Save(filePath);
                    }
                }
                if (Path.GetFileName(filePath).ToLower() == FILE_PARAMETER.ToLower())
                {
                    XmlDocument xLogging = new XmlDocument();
                    if (xLogging != null)
                    {
                        XmlDeclaration xmldecl;
                        xmldecl = xLogging.CreateXmlDeclaration("1.0", "UTF-8", null);
                        XmlElement root;
                        root = xLogging.CreateElement("configuration");
                        xLogging.AppendChild(xmldecl);
                        xLogging.AppendChild(root);
                        xLogging.Save(filePath);
                    }
                }
            }

            // Runs for existing files too, so older settings and timestamp files gain the missing
            // entries.
            AggiornaSchemaLog(filePath);

            return filePath;
        }
        /// <summary>
        /// AggiornaSchemaLog
        /// </summary>
        /// <param name="filePath"></param>
        private void AggiornaSchemaLog(string filePath)
        {
            // Settings: every key read by the Setting_ properties is added when missing. Defaults
            // include 30 for the interval minutes, 2 (DOC) for the provider, True for signing,
            // False for archiving and 0 seconds of send delay. intervallo_ss_conf is removed if
            // present.
            if (Path.GetFileName(filePath).ToLower() == FILE_PARAMETER.ToLower())
            {
                XmlDocument xLogging = new XmlDocument();
                xLogging.Load(filePath);
                XmlNode root;
                XmlNode node;
                string path;

                root = xLogging.SelectSingleNode("//configuration");
                if (root != null)
                {
                    path = "username";
                    // "//" searches the whole document, so an element with that name anywhere
                    // counts as present.
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "";
                        root.AppendChild(node);
                    }

                    path = "password";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "";
                        root.AppendChild(node);
                    }

                    path = "ditta";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "";
                        root.AppendChild(node);
                    }

                    path = "path_cartella_lavoro";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "";
                        root.AppendChild(node);
                    }

                    path = "intervallo_min_fatture";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "30";
                        root.AppendChild(node);
                    };

                    path = "intervallo_min_fatture_ricevute";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "30";
                        root.AppendChild(node);
                    };

                    path = "intervallo_ss_conf";
                    node = root.SelectSingleNode("//" + path);
                    if (node != null)
                    {
                        node.ParentNode.RemoveChild(node);
                    };

                    path = "intervallo_min_notifiche_emesse";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "30";
                        root.AppendChild(node);
                    };

                    path = "numero_gg_indietro_fatture_sdi_pec_emesse";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "60";
                        root.AppendChild(node);
                    }

                    path = "id_provider_invio_fatture_emesse";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "2";
                        root.AppendChild(node);
                    }

                    //FE RICEVUTE
                    path = "id_categ_fe_ricevute";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "61";
                        root.AppendChild(node);
                    }

                    path = "firma_fatt_elettr_emesse";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "True";
                        root.AppendChild(node);
                    }

                    path = "numcampo_anno_protocollo";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "53";
                        root.AppendChild(node);
                    }

                    path = "numcampo_numero_protocollo";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "54";
                        root.AppendChild(node);
                    }

                    path = "numero_gg_indietro_fatture_sdi_pec_ricevute";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "60";
                        root.AppendChild(node);
                    }

                    path = "archivia_fepa_bf";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "False";
                        root.AppendChild(node);
                    }

                    path = "intervallo_ritardo_sec_invio_fatture";
                    node = root.SelectSingleNode("//" + path);
                    if (node == null)
                    {
                        node = xLogging.CreateElement(path);
                        node.InnerXml = "0";
                        root.AppendChild(node);
                    }
                }
                //Salvo il file
                xLogging.Save(filePath);
            }
            // Timestamp file: adds empty stato and errore attributes to each dt_ element that
            // lacks either one. SDK_ScriviUltimoAggLog fills them on each run.
            if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_ULTIME_ELABO.ToLower())
            {
                XmlDocument xLogging = new XmlDocument();
                xLogging.Load(filePath);
                XmlNode root;
                XmlNode node;
                string path;

                root = xLogging.SelectSingleNode("//ultime_elaborazioni");
                if (root != null)
                {
                    //Dt Fatt Attiva
                    path = "dt_fa";
                    node = root.SelectSingleNode("//" + path);
                    if (node != null)
                    {
                        if (node.Attributes["stato"] == null || node.Attributes["errore"] == null)
                        {
                            (node as XmlElement).SetAttribute("stato", "");
                            (node as XmlElement).SetAttribute("errore", "");
                            // AppendChild on a node already under root moves it to the end, so
                            // updated elements change order.
                            root.AppendChild(node);
                        };
                    }
                    //Dt Not Attiva
                    path = "dt_na";
                    node = root.SelectSingleNode("//" + path);
                    if (node != null)
                    {
                        if (node.Attributes["stato"] == null || node.Attributes["errore"] == null)
                        {
                            (node as XmlElement).SetAttribute("stato", "");
                            (node as XmlElement).SetAttribute("errore", "");
                            root.AppendChild(node);
                        }
                    }
                    //Dt Fatt Passiva
                    path = "dt_fp";
                    node = root.SelectSingleNode("//" + path);
                    if (node != null)
                    {
                        if (node.Attributes["stato"] == null || node.Attributes["errore"] == null)
                        {
                            (node as XmlElement).SetAttribute("stato", "");
                            (node as XmlElement).SetAttribute("errore", "");
                            root.AppendChild(node);
                        };
                    }
                    //Dt Not Passiva
                    path = "dt_np";
                    node = root.SelectSingleNode("//" + path);
                    if (node != null)
                    {
                        if (node.Attributes["stato"] == null || node.Attributes["errore"] == null)
                        {
                            (node as XmlElement).SetAttribute("stato", "");
                            (node as XmlElement).SetAttribute("errore", "");
                            root.AppendChild(node);
                        };
                    }
                }
                //Salvo il file
                xLogging.Save(filePath);
            }
        }
        /// <summary>
        /// Elimina il contenuto della cartella
        /// </summary>
        /// <param name="nomeCartella"></param>
        protected string EliminaFile(string nomeCartella)
        {
            // Deletes all files and, recursively, all subfolders, but keeps the folder itself and
            // returns its path for chaining.
            DirectoryInfo di = new DirectoryInfo(nomeCartella);

            foreach (FileInfo file in di.GetFiles())
            {
                file.Delete();
            }

            foreach (DirectoryInfo dir in di.GetDirectories())
            {
                dir.Delete(true);
            }
            return nomeCartella;
        }

        /// <summary>
        /// Copia file da sorgente a destinazione
        /// </summary>
        /// <param name="sourceFileToCopy"></param>
        /// <param name="destDirectoryToCopy"></param>
        protected void CopiaFile(string sourceFileToCopy, string destDirectoryToCopy)
        {
            // The target is the destination folder plus the source file's name.
            destDirectoryToCopy = Path.Combine(destDirectoryToCopy, Path.GetFileName(sourceFileToCopy));
            GestoreFiles.ClsGestoreFiles.CopiaFile(sourceFileToCopy, destDirectoryToCopy, TipoImpersonator.Nessuno);
        }
        /// <summary>
        /// Sposta il file nella cartella di destinazione
        /// </summary>
        /// <param name="sourceFileToMove"></param>
        /// <param name="destDirectoryToCopy"></param>
        /// <param name="err"></param>
        protected void SpostaFile(string sourceFileToMove, string destDirectoryToCopy, ref string err)
        {
            // Moves the file through oSdk with bInherit true. On failure err is prefixed, and
            // callers carry on.
            bool bInherit = true;

            if (!oSdk.SpostaFile(sourceFileToMove, destDirectoryToCopy, bInherit, ref err))
            {
                err = " Non è stato possibile spostare il file. " + err;
            }
        }
        #endregion
        /// <summary>
        /// ControlloSemaforoBloccoElaborazione
        /// </summary>
        /// <param name="enumTipoElabSemaforo"></param>
        /// <param name="enumTipoOperSemaforo"></param>
        /// <param name="err"></param>
        protected bool ControlloSemaforoBloccoElaborazione(EnumTipoElabSemaforo enumTipoElabSemaforo, EnumTipoOperSemaforo enumTipoOperSemaforo, out string err)
        {
            err = null;
            try
            {
                string rootFolder = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
                // FE_RICEVUTE maps to the _A files and FE_EMESSE to the _V files, all in the root
                // folder.
                string fileSemaforoGestionale = Path.Combine(rootFolder, enumTipoElabSemaforo == EnumTipoElabSemaforo.FE_RICEVUTE ? SEMAFORO_BLOCCO_GES_ACQUISTI : SEMAFORO_BLOCCO_GES_VENDITE);
                string fileSemaforo = Path.Combine(rootFolder, enumTipoElabSemaforo == EnumTipoElabSemaforo.FE_RICEVUTE ? SEMAFORO_BLOCCO_BF_ACQUISTI : SEMAFORO_BLOCCO_BF_VENDITE);

                #region Semaforo del Gestionale
                // A GES file blocks the run without setting err, so callers see false with err
                // null.
                if (enumTipoOperSemaforo == EnumTipoOperSemaforo.CREA && File.Exists(fileSemaforoGestionale))
                {
                    SDK_ScriviLog("ControlloSemaforoBloccoElaborazione(). Presenza del Semaforo del Gestionale. Impossibile continuare");
                    return false;
                }
                #endregion
                #region Semaforo del processo di elaborazione
                // A BF file left by another run of the same flow blocks this one with a message.
                if (enumTipoOperSemaforo == EnumTipoOperSemaforo.CREA && File.Exists(fileSemaforo))
                {
                    err = String.Format("Attenzione! E' in corso una precedente elaborazione ({0}). Attendere il suo completamento e verificare la schedulazione del servizio", Path.GetFileName(fileSemaforo));
                    SDK_ScriviLog(err);
                    return false;
                }

                // The run's own file is created, and semaforoCreato set, only after both checks
                // pass.
                if (enumTipoOperSemaforo == EnumTipoOperSemaforo.CREA)
                {
                    using (System.IO.FileStream fs = File.Create(fileSemaforo))
                    {
                        fs.Close();
                    }
                    semaforoCreato = true;
                }
                else if(enumTipoOperSemaforo == EnumTipoOperSemaforo.ELIMINA)
                {
                    // Deletes only the file this instance created, so a run that never acquired it
                    // does not remove one belonging to another run.
                    if (semaforoCreato)
                    {
                        File.Delete(fileSemaforo);
                        semaforoCreato = false;
                    }
                }
                else
                {
                    using (System.IO.FileStream fs = File.Create(fileSemaforo))
                    {
                        fs.Close();
                    }
                }
                #endregion
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }

            return false;
        }
        #endregion
        #endregion ____________________________________________________________
        #region Dispose
        /// <summary>
        /// Dispose
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        /// <summary>
        /// Drops the oSdk reference; this method releases nothing else.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                oSdk = null;
            }
        }
        #endregion
    }
}
