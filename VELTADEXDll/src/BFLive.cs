/*
 * Runs the update cycle for an installed application. It keeps settings and last-run timestamps in
 * XML files beside the entry assembly, compares counter files against a shared updates folder, and
 * asks a web service for newer releases. It downloads and unzips packages over FTP into a hidden
 * temporary folder and distributes component files. The constructor creates the folders and seed
 * files first. Online checks fill the release, component release and licence properties that the
 * download methods then send, so a check must come before its download. Downloads report progress
 * through static events, and failures come back as false with the text in err.
 */
using System;
using System.Diagnostics;
using System.Net;
using System.IO;
using System.Xml;
using System.Collections.Generic;
using System.Reflection;

using GestoreFramework;
using Utility;
using GestoreMessaggi;

using GestoreFiles;
using IntegrazioneSdk;
using VELTADEX_Utility_Cript;
using VELTADEX.Dll.svc;

namespace VELTADEX.Dll
{
	/// <summary>
	/// Besides the files on disk, the only state kept between calls is the release, licence, script
	/// flag and path properties. Later methods read what earlier ones stored there. Every instance
	/// shares the static progress events and the same settings file.
	/// </summary>
	public class BFLive : IBFLive, IDisposable
    {
        #region Fields
        /// <summary>
        /// Name of the executable that ScaricaAggiornamentoUI replaces in the installation folder.
        /// The next constant is the underscore-prefixed name it looks for in the updates folder as
        /// the replacement.
        /// </summary>
        private const string FILENAME_PROGRAM_AGG_EXE = "DraraNex.exe";
        private const string FILENAME_PROGRAM_AGG__EXE = "_DraraNex.exe";
        /// <summary>
        /// Started by DistribuisciAggBus as a bare file name, so it is located by the operating
        /// system's process search rules, not joined to the Integrazione folder built there.
        /// </summary>
        private const string FILENAME_PROGRAM_INTEGRABUS_EXE = "LorneLin.exe";
        /// <summary>
        /// Settings file beside the entry assembly. GetSetting, SetSetting and the Setting_
        /// properties read or write it, and CreaFileLog and AggiornaSchemaLog seed its default
        /// keys.
        /// </summary>
        private const string FILE_PARAMETER = "RenteRel_UI.xml";
        /// <summary>
        /// Last-run file inside the Log folder. It holds the dt_ca and dt_sa elements that
        /// ScriviUltimoAggLog stamps with the time of the last successful check or download.
        /// </summary>
        private const string FILE_LOGS_ULTIME_ELABO = "ULTIME_ELABORAZIONI.xml";
        /// <summary>
        /// Counter file whose first line is an integer. AggiornamentiLocali compares the copy in
        /// the shared updates folder with the copy in the application folder, and DistribuisciAggBf
        /// increments the shared copy after distributing files.
        /// </summary>
        private const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";
        private const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";
        /// <summary>
        /// Fixed name of the archive written by ScaricaFtp and read by EstraiFileFtp inside the
        /// temporary folder. Each download overwrites it.
        /// </summary>
        private const string NOME_FILE_TMP_SETUP_ZIP = "setup.zip";
        
        /// <summary>
        /// Folder layout under the application directory: the root holds the Log folder and the
        /// hidden __temp download folder.
        /// </summary>
        private const string FOLDER_ROOT = "VELTADEX_BF_Live";
        private const string FOLDER_LOGS = "Log";
        private const string FOLDER_HIDDEN_TMP = "__temp";
        /// <summary>
        /// Subfolder names that LeggiCartellaSpecificaComponenti looks for, ignoring case, among
        /// the direct subfolders of the extracted download.
        /// </summary>
        private const string FOLDER_COMP_BUSINESSFILE = "BUSINESSFILE";
        private const string FOLDER_COMP_BUSINESS = "BUSINESS";

        /// <summary>
        /// Folder under the entry assembly's directory. DistribuisciAggBus copies the Business
        /// package here before starting the integration executable, and the folder must already
        /// exist.
        /// </summary>
        private const string FOLDER_INTEGRAZIONE = "Integrazione";
        /// <summary>
        /// Subfolders whose contents ElaboraCopiaLocaleXmlAggiornamentoBf copies from a source
        /// folder into same-named folders beside the entry assembly.
        /// </summary>
        private const string FOLDER_AGG_BUSINESS_AZIENDA_XML = "AggBusiness";
        private const string FOLDER_AGG_BUSINESS_ARCPROC_XML = "AggBusinessArcProc";

        /// <summary>
        /// Progress bar titles. {0} receives the text from LeggiReleaseSetupFormat or
        /// LeggiReleaseCompFormat; when that is null because the release is still 0, string.Format
        /// inserts an empty string and the title shows "()".
        /// </summary>
        private const string PROGRESS_BAR_LABEL_TITLE_SETUP = "DOWNLOAD DEL NUOVO SETUP ({0}) ...ATTENDERE PREGO";
        private const string PROGRESS_BAR_LABEL_TITLE_COMP = "DOWNLOAD AGGIORNAMENTO COMPONENTI ({0}) ...ATTENDERE PREGO";

        /// <summary>
        /// Directory of the entry assembly, fixed in the constructor. Every local path in the class
        /// is built from it, so it is assigned before CreaRootCartelle runs.
        /// </summary>
        private readonly string ApplicationDirectory;

        /// <summary>
        /// SDK helper used only by Handshake. Dispose sets it to null, so a Handshake after Dispose
        /// throws inside its try and returns false with the exception text in err.
        /// </summary>
        private ClsIntegrazioneSdk oSdk;
        #endregion

        #region Events
        /// <summary>
        /// The four progress events are static, so every instance raises to the same subscribers.
        /// ScaricaFtp invokes them without a null check. A host that lets the bar show must
        /// subscribe all four first, or the invocation throws and the download ends with that
        /// exception in err.
        /// </summary>
        public delegate void OnProgressBarValueMinMaxValue(int min, int max);
        public static event OnProgressBarValueMinMaxValue ProgressBarValueMinMaxValue;
        public delegate void OnProgressBarValueChange(int value);
        public static event OnProgressBarValueChange ProgressBarValueChange;
        public delegate void OnProgressBarVisible(bool value);
        public static event OnProgressBarVisible ProgressBarVisible;
        public delegate void OnProgressBarLabelTitle(string nomeFile);
        public static event OnProgressBarLabelTitle ProgressBarLabelTitle;
        #endregion

        #region Properties
        /// <summary>
        /// Each Setting_ property reloads the settings file through GetSetting on every read. A
        /// missing key yields null, which Convert turns into 0 or false. Text that is not a number
        /// or a boolean throws FormatException straight to the caller, since the conversion sits
        /// outside GetSetting's try.
        /// </summary>
        public string Setting_Ditta
        {
            get { return GetSetting("ditta"); }
        }
        public int Setting_IntervalloMinAgg
        {
            get { return Convert.ToInt32(GetSetting("intervallo_min_aggiornamento")); }
        }
        public bool Setting_AbilitaLog
        {
            get { return Convert.ToBoolean(GetSetting("abilita_log")); }
        }
        public bool Setting_AbilitaInstallCompAuto
        {
            get { return Convert.ToBoolean(GetSetting("abilita_install_componenti_auto")); }
        }

        /// <summary>
        /// True when the host window is in normal state. It turns on the balloon messages sent
        /// through GestException and forces the download progress bar to show.
        /// </summary>
        public bool GetWindowStateNormal { get; set; }
        /// <summary>
        /// Database release as an integer. LeggiParametriBuildLicenza fills it, and
        /// LeggiParametriIntegrazioneBusWs overwrites it with the version offered by the service.
        /// ElaboraSetupLocale sends it, and the release format methods print it.
        /// </summary>
        public int GetBfRelease { get; set; }
        /// <summary>
        /// Component release. LeggiParametriBuildLicenza fills it,
        /// LeggiParametriAggiornamentoCompBusWs replaces it with the offered idComp, and
        /// ElaboraAggiornamentoComponenti stores it as the installed component version after a
        /// successful distribution.
        /// </summary>
        public int GetBfComponentiRelease { get; set; }
        /// <summary>
        /// Licence text built as an XML fragment by LeggiParametriBuildLicenza. It is null until
        /// that has run, and the setup downloads send it as it stands.
        /// </summary>
        public string GetBfLicenza { get; set; }
        /// <summary>
        /// Set from the soloScript attribute of a component answer. When true, DistribuisciAggBus
        /// adds the /script switch to the integration executable's arguments.
        /// </summary>
        public bool GetAggiornamentiBusComponentiSoloScript { get; set; }
        /// <summary>
        /// Name of the daily log file used by the most recent ScriviLog call with logging enabled.
        /// It is null before any such call.
        /// </summary>
        public string GetNomeFileLog { get; private set; }
        /// <summary>
        /// Shared updates folder and local application folder. AggiornamentiLocali sets them once
        /// both counter files are valid, and ScaricaAggiornamentoUI does nothing until both are
        /// set.
        /// </summary>
        public string GetPercorsoAggiornamento { get; set; }
        public string GetPercorsoInstallazione { get; set; }
        #endregion

        #region Constructors
        /// <summary>
        /// Clears the release and licence state, then creates the working folders and seed files.
        /// The error from CreaRootCartelle is discarded, so a failure there, such as a settings
        /// file that is not valid XML, shows up only later when settings are read.
        /// </summary>
        public BFLive()
        {
            GetBfRelease = 0;
            GetBfLicenza = null;
            GetBfComponentiRelease = 0;
            GetAggiornamentiBusComponentiSoloScript = false;
            oSdk = new ClsIntegrazioneSdk();
            ApplicationDirectory = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
            string err;
            CreaRootCartelle(out err);
        }
        #endregion

        #region Methods Public
        /// <summary>
        /// Scrive riga di errore nel file di Log
        /// </summary>
        /// <param name="testo"></param>
        /// <returns></returns>
        public bool ScriviLog(string testo)
        {
            // Convenience overload that discards the error text and returns only whether the line
            // was written.
            string err;
            return ScriviLog(testo, out err);
        }
        /// <summary>
        /// When logging is disabled it writes nothing and returns true. Otherwise it names the file
        /// from the current day, month and year without padding, for example day 5 of month 3 gives
        /// 5_3_ plus the year and .txt, so each day gets its own file. Each line is the timestamp,
        /// a tab, the text and a newline.
        /// </summary>
        public bool ScriviLog(string testo, out string err)
        {
            err = null;
            
            if (Setting_AbilitaLog)
            {
                string nomeFile = DateTime.Now.Day.ToString() + "_" + DateTime.Now.Month.ToString() + "_" + DateTime.Now.Year.ToString();
                // Minutes and seconds use the 00 pattern, so 7 becomes 07, while day, month and
                // hour are not padded. A time of 9:07:03 is written as 9:07:03.
                string dataOra = DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString() + " " + DateTime.Now.Hour.ToString() + ":" + DateTime.Now.Minute.ToString("00.##") + ":" + DateTime.Now.Second.ToString("00.##");
                string cartella = Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS);
                dataOra += "\t" + testo + Environment.NewLine;
                GetNomeFileLog = nomeFile + ".txt";

                // The write goes through the SDK helper. Its failure is the only case that returns
                // false, with the helper's message left in err.
                if (!ClsIntegrazioneSdk.ScriviFile(cartella, GetNomeFileLog, dataOra, false, false, ref err))
                    return false;
            }
            return true;
        }
        /// <summary>
        /// Esegue il controllo dei parametri di connessione
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool Handshake(out string err)
        {
            // Succeeds only when the SDK call returns true and yields at least one entry. A
            // successful call with a null or empty list falls to the failure path, where err is
            // logged and may still be null.
            err = null;
            ScriviLog("--------------------Initialize()");
            ClsDitte.Ditte_Collection settaggi = new ClsDitte.Ditte_Collection();

            try
            {
                if (oSdk.SDK_BFLive_GetElencoDitte(out settaggi, out err))
                {
                    ScriviLog("Handshake avvenuto con successo");
                    if (settaggi != null && settaggi.Count > 0)
                    {
                        ScriviLog("--------------------Exit()" + Environment.NewLine);
                        return true;
                    }
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()" + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Esegue il controllo dei parametri di connessione online
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool HandshakeOnline(out string err)
        {
            // The probe is ElaboraSetupLocaleTest, which empties the temporary folder and
            // downloads and extracts a test package, so it has the same side effects as a real
            // download.
            err = null;
            try
            {
                ScriviLog("--------------------Initialize()");
                // Success is judged by err being null rather than by the probe's return value. A
                // service answer with an esito other than 1 or 0 leaves err null and therefore
                // counts as success.
                if (ElaboraSetupLocaleTest(out err))
                    ScriviLog("Verifica configurazione ambiente Online avvenuta con successo");

                if (err == null)
                {
                    ScriviLog("--------------------Exit()" + Environment.NewLine);
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()" + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Esegue la Login
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool Login(out string err)
        {
            // Signs in through ClsSecurity.ImpostaDatiLogin with fixed values and ignores the
            // expired-password flag it reports. A false result sets err from the STD_LOGIN_KO
            // description. An exception is shown as a warning balloon and leaves err null, so
            // callers must check the return value, not err.
            err = null;
            try
            {
                bool isPasswordScaduta = false;
                if (ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, true, ClsStrutture.enumTipoProvenienzaLog.PC, ref isPasswordScaduta))
                    return true;
                else
                    err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.STD_LOGIN_KO);
            }
            catch (System.Exception ex)
            {
                GestException(ex.ToString(), ClsStrutture.enumTipoErrore.WARNING);
            }
            return false;
        }
        /// <summary>
        /// Legge parametro dal file di configurazione
        /// </summary>
        /// <returns></returns>
        public string GetSetting(string key)
        {
            // Reloads the file on each call and returns the inner text of the first element named
            // by the lower-cased key anywhere in the document. The caller's key is
            // case-insensitive, but an element written with capitals in the file is never found.
            string iFileName = Path.Combine(ApplicationDirectory, FILE_PARAMETER);
            string value = null;
            try
            {
                if (!string.IsNullOrEmpty(key))
                {
                    XmlDocument doc = new XmlDocument();
                    // A missing or malformed file throws here. The catch shows it as a warning
                    // balloon and the method returns null, the same result as an empty key or an
                    // absent element.
                    doc.Load(iFileName);
                    XmlNodeList xnList = doc.GetElementsByTagName(key.ToLower());
                    if (doc != null && doc.GetElementsByTagName(key.ToLower()) != null)
                    {
                        if (doc.GetElementsByTagName(key.ToLower()).Item(0) != null)
                            value = doc.GetElementsByTagName(key.ToLower()).Item(0).InnerText;
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestException(ex.ToString(), ClsStrutture.enumTipoErrore.WARNING);
            }
            return value;
        }
        /// <summary>
        /// Scrive parametro nel file di configurazione
        /// </summary>
        /// <returns></returns>
        public void SetSetting(string key, string value)
        {
            // Only replaces the text of an element that already exists and then saves. A key with
            // no element is ignored and never added. Errors are shown as a warning balloon and are
            // not returned to the caller.
            string iFileName = Path.Combine(ApplicationDirectory, FILE_PARAMETER);
            try
            {
                if (!string.IsNullOrEmpty(key))
                {
                    XmlDocument doc = new XmlDocument();
                    doc.Load(iFileName);
                    if (doc != null && doc.GetElementsByTagName(key.ToLower()) != null)
                    {
                        if (doc.GetElementsByTagName(key.ToLower()).Item(0) != null)
                        {
                            doc.GetElementsByTagName(key.ToLower()).Item(0).InnerText = value;
                            doc.Save(iFileName);
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestException(ex.ToString(), ClsStrutture.enumTipoErrore.WARNING);
            }
        }
        /// <summary>
        /// Crea cartelle di lavoro per il servizio BFLive per le varie attività
        /// </summary>
        /// <returns></returns>
        public bool CreaRootCartelle(out string err)
        {
            // The order matters. The root must exist before the Log folder, and the Log folder
            // before the last-run file inside it. The settings file comes last because
            // AggiornaSchemaLog loads it as XML, and a malformed file throws there, returning
            // false with the text in err.
            err = null;
            string rootFolder = Path.Combine(ApplicationDirectory, FOLDER_ROOT);
            try
            {
                CreaCartellaRoot(rootFolder);
                CreaCartellaRoot(Path.Combine(rootFolder, FOLDER_LOGS));
                CreaFileLog(Path.Combine(Path.Combine(rootFolder, FOLDER_LOGS), FILE_LOGS_ULTIME_ELABO));
                CreaFileLog(Path.Combine(ApplicationDirectory, FILE_PARAMETER));
                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Scrive la data dell'ultimo aggiornamento scaricato correttamente in base al tasto key
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public bool ScriviUltimoAggLog(string key)
        {
            // Writes the current local time as dd/MM/yyyy HH:mm:ss into the first element named by
            // the lower-cased key; this class uses dt_ca and dt_sa. Returns false when the key is
            // empty, the element is absent or loading fails, so a last-run file missing the
            // element is not repaired.
            string iFileName = Path.Combine(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_LOGS), FILE_LOGS_ULTIME_ELABO);
            try
            {
                if (!string.IsNullOrEmpty(key))
                {
                    XmlDocument doc = new XmlDocument();
                    doc.Load(iFileName);
                    if (doc != null && doc.GetElementsByTagName(key.ToLower()) != null)
                    {
                        if (doc.GetElementsByTagName(key.ToLower()).Item(0) != null)
                        {
                            doc.GetElementsByTagName(key.ToLower()).Item(0).InnerText = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss");
                            doc.Save(iFileName);
                            return true;
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestException(ex.ToString(), ClsStrutture.enumTipoErrore.WARNING);
            }
            return false;
        }
        /// <summary>
        /// Verifica aggiornamento locali
        /// </summary>
        /// <param name="isAggiornato"></param>
        /// <returns>Ritorna false se c'è da eseguire un aggiornamento locale</returns>
        public bool ControllaAggiornamentiLocali(out bool isAggiornato, out bool isAbilitato, out string err)
        {
            // Delegates to AggiornamentiLocali and only logs the outcome. A pending update shows
            // up in isAggiornato, not in the return value, which is true whenever err stays null.
            // Success stamps dt_ca. Unless automatic updates are off, it also leaves the two path
            // properties set for ScaricaAggiornamentoUI.
            err = null;
            isAggiornato = true;
            isAbilitato = true;
            try
            {
                ScriviLog("--------------------Initialize()");
                if (AggiornamentiLocali(out isAggiornato, out isAbilitato, out err))
                {
                    //se abilitato
                    if (isAbilitato)
                    {
                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4044));
                        if (!isAggiornato)
                            ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5029));
                        else
                            ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5003));
                    }
                    else
                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4045));
                }
                if (err == null)
                {
                    ScriviUltimoAggLog("dt_ca");
                    ScriviLog("--------------------Exit()" + Environment.NewLine);
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()" + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Verifica aggiornamento VersioneDB e Removes in remoto
        /// Restituisce un codice di Reset ed il parametro della versione del database e del componente.
        /// L’applicazione che chiama il nodo Output, se non ci fossero aggiornamenti da fare verrebbe visualizzato.
        /// <XmlResult status="" message="" verDatabase="" verComponenti="" verDitte=""/>
        /// status=”1” OK
        /// status=”0” KO altrimento visualizzare il messaggio presente nel campo message
        /// </summary>
        /// <returns>Ritorna false se c'è da eseguire un aggiornamento Online</returns>
        public bool ControllaAggiornamentiOnline(out bool isAggiornato, out bool isMaster, out string err)
        {
            // Same check for callers that do not need the component result; that flag is
            // discarded.
            bool isComponenteAggiornato;
            return ControllaAggiornamentiOnline(out isAggiornato, out isComponenteAggiornato, out isMaster, out err);
        }
        /// <summary>
        /// Runs in stages. Only a master PC queries the web service, and components are queried
        /// only when the setup release is already current. At most one of isAggiornato and
        /// isComponenteAggiornato can end false. The queries refresh GetBfRelease,
        /// GetBfComponentiRelease and GetBfLicenza, which the later download methods send.
        /// </summary>
        public bool ControllaAggiornamentiOnline(out bool isAggiornato, out bool isComponenteAggiornato, out bool isMaster, out string err)
        {
            err = null;
            isAggiornato = true;
            isComponenteAggiornato = true;
            isMaster = false;
            try
            {
                ScriviLog("--------------------Initialize()");

                // If the master check returns false without setting err, the whole online stage is
                // skipped and the method still reports success. A non-master PC logs SA12_5005 and
                // also succeeds.
                if (ClsBFLive.EseguiAggiornamentoMaster(out isMaster, out err))
                {
                    if (isMaster)
                    {
                        if (AggiornamentiOnline(out isAggiornato, out err))
                        {
                            ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5004));
                            if (!isAggiornato)
                                ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5015, LeggiReleaseSetupFormat()));
                            else
                            {
                                ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5002));

                                // Reached only when the setup is current. A component answer can
                                // replace GetBfComponentiRelease and set the script-only flag used
                                // later by DistribuisciAggBus.
                                if (AggiornamentiOnlineComponenti(out isComponenteAggiornato, out err))
                                {
                                    ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5031));
                                    if (!isComponenteAggiornato)
                                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5028, LeggiReleaseCompFormat()));
                                    else
                                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5030));
                                }
                            }
                        }
                    }
                    else
                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5005));
                }
                if (err == null)
                {
                    ScriviUltimoAggLog("dt_ca");
                    ScriviLog("--------------------Exit()" + Environment.NewLine);
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()" + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Scarica il Setup dell'applicazione da un indirizzo Ftp
        /// parametri:
        /// user
        /// password
        /// file
        /// url
        /// </summary>
        /// <returns>Ritorna l'esito dell'operazione compiuta</returns>
        public bool ScaricaSetupLocale(out string err)
        {
            // Downloads the setup for GetBfRelease and GetBfLicenza as they currently stand, so an
            // online check should have filled them. With release 0 and a null licence the service
            // is asked with those values. On a successful service answer the temporary folder is
            // emptied before the transfer. Success stamps dt_sa.
            err = null;
            try
            {
                ScriviLog("--------------------Initialize()");
                if (ElaboraSetupLocale(out err))
                    ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5052));

                if (err == null)
                {
                    ScriviUltimoAggLog("dt_sa");
                    ScriviLog("--------------------Exit()" + Environment.NewLine);
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()." + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Scarica il Setup dei Componenti dell'applicazione da un indirizzo Ftp
        /// parametri:
        /// user
        /// password
        /// file
        /// url
        /// </summary>
        /// <returns>Ritorna l'esito dell'operazione compiuta</returns>
        public bool ScaricaSetupComponentiLocale(out string err)
        {
            // Works like ScaricaSetupLocale but also sends GetBfComponentiRelease and extracts the
            // component package into the temporary folder, where ElaboraAggiornamentoComponenti
            // later finds it. It stamps the same dt_sa element as the setup download.
            err = null;
            try
            {
                ScriviLog("--------------------Initialize()");
                if (ElaboraComponentiSetupLocale(out err))
                    ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5053));
 
                if (err == null)
                {
                    ScriviUltimoAggLog("dt_sa");
                    ScriviLog("--------------------Exit()" + Environment.NewLine);
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()." + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Scarica il programma per l'Aggiornamento dal percorso Aggiornamento
        /// </summary>
        /// <returns>Ritorna l'esito dell'operazione compiuta</returns>
        public bool ScaricaAggiornamentoUI(out string err)
        {
            // Replaces the installed executable with the underscore-prefixed copy from the updates
            // folder in three steps: back up the installed file under a dated name, delete it,
            // then copy the new one in. Each step runs only if the previous one succeeded, and
            // only when VerificaAssemblyExe reports the new file as newer. Returns true once both
            // paths are set, whether or not anything was copied.
            err = null;
            try
            {
                if (!string.IsNullOrEmpty(GetPercorsoAggiornamento) && !string.IsNullOrEmpty(GetPercorsoInstallazione))
                {
                    string percorsoAggiornamento = Path.Combine(GetPercorsoAggiornamento, FILENAME_PROGRAM_AGG__EXE);
                    string percorsoInstallazione = Path.Combine(GetPercorsoInstallazione, FILENAME_PROGRAM_AGG_EXE);
                    // The date parts are not padded, so month 1 day 12 and month 11 day 2 both
                    // produce the year followed by 112 and an underscore before the executable
                    // name.
                    string percorsoSalvataggio = Path.Combine(GetPercorsoInstallazione, string.Format("{0}{1}{2}_{3}", DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, FILENAME_PROGRAM_AGG_EXE));

                    bool isForzaAggiornamenti = false;
                    if (ClsGestoreFiles.EsistenzaFile(percorsoAggiornamento, isForzaAggiornamenti))
                    {
                        if (VerificaAssemblyExe(percorsoAggiornamento, percorsoInstallazione))
                        {
                            // Copia in locale col nuovo nome e backup dei file
                            if (ClsGestoreFiles.CopiaFile(percorsoInstallazione, percorsoSalvataggio, TipoImpersonator.TipoImpersonator_NoImpersonator))
                            {
                                // Elimina vecchio File in locale
                                if (ClsGestoreFiles.DeleteFile(percorsoInstallazione, isForzaAggiornamenti))
                                {
                                    //Rinomino l'eseguibile come definitivo 
                                    ClsGestoreFiles.CopiaFile(percorsoAggiornamento, percorsoInstallazione, TipoImpersonator.TipoImpersonator_NoImpersonator);
                                }
                            }
                        }
                    }
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Elabora aggiornamento Componenti
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool ElaboraAggiornamentoComponenti(out string err)
        {
            // Works on the package already extracted into the temporary folder. The BUSINESSFILE
            // subfolder goes to the shared updates folder. Then, on PCs enabled for the
            // BUSCONNESSIONI module, the BUSINESS subfolder goes through the integration
            // executable. The stored component release is raised to GetBfComponentiRelease only if
            // every step that ran succeeded.
            err = null;
            try
            {
                ScriviLog("--------------------Initialize()");
          
                // Distribuisco BusinessFile
                bool isDistribuzionePositiva = true;
                string cartellaDistribuzione = null;
                // The single & evaluates both sides, but the flag is still true here, so the test
                // depends only on finding the BUSINESSFILE folder. When it is absent nothing is
                // distributed and err keeps what the lookup left, which is null unless listing the
                // folder failed.
                if (LeggiCartellaSpecificaComponenti(FOLDER_COMP_BUSINESSFILE, out cartellaDistribuzione, out err) & isDistribuzionePositiva)
                    if (!DistribuisciAggBf(cartellaDistribuzione, out err))
                        isDistribuzionePositiva = false;

                // Distribuisco Business Se Modulo Presente
                using (ClsSecurity oSec = new ClsSecurity())
                {
                    // The Business step needs the module enabled, a successful BusinessFile step
                    // and an existing BUSINESS folder. A missing folder skips the step without
                    // marking failure.
                    if (oSec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.BUSCONNESSIONI))
                        if (isDistribuzionePositiva &&
                                LeggiCartellaSpecificaComponenti(FOLDER_COMP_BUSINESS, out cartellaDistribuzione, out err) &&
                            !DistribuisciAggBus(cartellaDistribuzione, out err))
                            isDistribuzionePositiva = false;
                }
                
                // The final result comes from err, not from the flag. A skipped step with null err
                // counts as success, while a failed component-version write leaves its message in
                // err and makes the method return false.
                if (isDistribuzionePositiva)
                    if (AggiornaVersioneComponenti(GetBfComponentiRelease, out err))
                    {
                        string msgFinale = string.Format("L'aggiornamento dei componenti alla versione {0} è stato completato con successo", LeggiReleaseCompFormat());
                        ScriviLog(msgFinale);

                        if (GetWindowStateNormal)
                            GestException(msgFinale, ClsStrutture.enumTipoErrore.SALVATAGGIO);
                    }

                if (string.IsNullOrEmpty(err))
                {
                    ScriviUltimoAggLog("dt_sa");
                    ScriviLog("--------------------Exit()" + Environment.NewLine);
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            ScriviLog(err);
            ScriviLog("--------------------Exit()." + Environment.NewLine);
            return false;
        }
        /// <summary>
        /// Leggi parametri di versione e aggiornamento Business File 
        /// se non è presente alcun parametro l'applicazione se
        /// si tratta di una prima installazione.
        /// </summary>
        /// <returns></returns>
        public string LeggiParametriVersione()
        {
            // Returns the text from ClsFramework.VersioneConFix_StringConPunto unchanged. No
            // settings file or class state is involved.
            return ClsFramework.VersioneConFix_StringConPunto();
        }
        /// <summary>
        /// Verifica se si tratta del PC Master
        /// </summary>
        /// <returns></returns>
        public bool IsBFLiveMaster()
        {
            // The error text from the master check is discarded, so callers see only the isMaster
            // flag as the call left it.
            bool isMaster;
            string err;
            ClsBFLive.EseguiAggiornamentoMaster(out isMaster, out err);
            return isMaster;
        }
        /// <summary>
        /// Legge il nome del file eseguibile di installazione in locale
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        public string LeggiNomeFileSetup(out string err)
        {
            // Looks in the temporary folder without clearing it and returns the full path of the
            // first file whose extension is .exe in any letter case, in the order the file helper
            // lists them. Returns null when there is none or on error. It finds something only
            // after a setup archive has been extracted there.
            err = null;
            try
            {
                string[] files = ClsGestoreFiles.GetFilesDirectories(LeggiPathFolderDownload(false, out err), false);
                foreach (string iFile in files)
                    if (Path.GetExtension(iFile).ToLower() == ".exe")
                        return Path.GetFullPath(iFile);
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return null;
        }
        #endregion

        #region Methods Private
        /// <summary>
        /// Gestione aggiornamemnto Business File
        /// pre setup se non ci sono programmi aperti
        /// </summary>
        private bool DistribuisciAggBf(string cartellaSorgente, out string err)
        {
            // Copies the extracted BusinessFile package into the shared updates folder, but only
            // when ControlloApplicazioneFilePacchettoFix finds a new or newer file; otherwise it
            // logs SA12_5021 and returns true. After a copy it raises the shared counter, which is
            // the number AggiornamentiLocali compares against each application folder's copy.
            err = null;
            try
            {
                // An empty or null updates path is an error. A path that does not exist skips the
                // whole block and reaches the final return false with err still null.
                string cartellaAggiornamenti = ClsFramework.LeggiPercorsoAggiornamenti();
                if (cartellaAggiornamenti != null && cartellaAggiornamenti.Length > 0)
                {
                    if (ClsGestoreFiles.EsistenzaCartella(cartellaAggiornamenti, false))
                    {
                        bool isForzaAggiornamenti;
                        if (ControlloApplicazioneFilePacchettoFix(cartellaSorgente, cartellaAggiornamenti, out isForzaAggiornamenti, out err))
                        {
                            if (isForzaAggiornamenti)
                            {
                                if (ClsGestoreFiles.CopiaDirectory(cartellaSorgente, cartellaAggiornamenti, true, ref err, false, true))
                                {
                                    // After the copy, exactly one counter file must exist. When
                                    // none exists it is created with 0, and more than one match is
                                    // an error.
                                    string[] filesFix = Directory.GetFiles(cartellaAggiornamenti, NOME_FILE_AGGIORNAMENTI);
                                    if (filesFix.Length == 0)
                                    {
                                        if (!ClsGestoreFiles.ScriviFile(cartellaAggiornamenti, NOME_FILE_AGGIORNAMENTI, "0", false, ref err))
                                            return false;
                                    }
                                    else if (filesFix.Length > 1)
                                    {
                                        err = string.Format("Nella cartella {0} è stato trovato più di un file che corrisponde al pattern {1}", cartellaAggiornamenti, NOME_FILE_AGGIORNAMENTI);
                                        return false;
                                    }

                                    //legge il file di Aggiornamenti e aumenta il numero di 1
                                    string iFilePath = Path.Combine(cartellaAggiornamenti, NOME_FILE_AGGIORNAMENTI);
                                    string[] lstResult = File.ReadAllLines(iFilePath);

                                    if (lstResult.Length == 0)
                                    {
                                        err = string.Format("Il file {0} è vuoto", iFilePath);
                                        return false;
                                    }

                                    int fileNumber = 0;
                                    if (!Int32.TryParse(lstResult[0], out fileNumber))
                                    {
                                        err = string.Format("Nel file {0} non è presente un valore numerico valido", iFilePath);
                                        return false;
                                    }

                                    // The first line is incremented and written back, so a counter
                                    // of 4 becomes 5, and a freshly created file goes from 0 to 1.
                                    string nuovoNumFile = Convert.ToString(++fileNumber);
                                    ClsGestoreFiles.FileWriteAllText(iFilePath, nuovoNumFile, false);
                                    
                                    ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4050));
                                    if (GetWindowStateNormal)
                                        GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4050), ClsStrutture.enumTipoErrore.SALVATAGGIO);
                                    return true;
                                }
                                // Reached only when the directory copy fails. err then wraps the
                                // copy error together with the target folder.
                                err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_F002_REMOTO, cartellaAggiornamenti, err);
                            }
                            else
                            {
                                ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5021, cartellaAggiornamenti));
                                if (GetWindowStateNormal)
                                    GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5021, cartellaAggiornamenti), ClsStrutture.enumTipoErrore.SALVATAGGIO);
                                return true;
                            }
                        }
                        else
                            err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_STD_LEGGI_DATI, err);
                    }
                }
                else
                    err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_WS_VERIFICA_AGGIORNAMENTO_4);
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Gestione aggiornamenti Business Connessioni
        /// </summary>
        private bool DistribuisciAggBus(string cartellaSorgente, out string err)
        {
            // When the installation is not integrated there is nothing to do, and the method
            // succeeds with err cleared. Otherwise it copies the package into the Integrazione
            // folder and runs the integration executable without a window, judging the result from
            // its exit code and its standard output.
            err = null;
            try
            {
                bool isIntegrato = ClsBusConnessioni.BusIsIntegrato(ref err);

                if (isIntegrato)
                {
                    // 2) COPIA SU CARTELLA LE PROCEDURE DI AGGIORNAMENTO
                    // Impostazione Percorso dove vengono i dati integrazione
                    //
                    string cartellaIntegrazione = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), FOLDER_INTEGRAZIONE);
                    // A missing Integrazione folder or a failed copy skips the process and ends in
                    // the final return false, with err holding whatever the copy or BusIsIntegrato
                    // left there.
                    if (cartellaIntegrazione.Length > 0)
                    {
                        if (ClsGestoreFiles.EsistenzaCartella(cartellaIntegrazione, false))
                        {
                            if (ClsGestoreFiles.CopiaDirectory(cartellaSorgente, cartellaIntegrazione, true, ref err, false, true))
                            {
                                //
                                //------------------------------------------------------
                                //3) CHIAMATA AL MODULO PER Integrazione
                                //------------------------------------------------------
                                //
                                ProcessStartInfo info = new ProcessStartInfo
                                {
                                    CreateNoWindow = true,
                                    UseShellExecute = false,
                                    FileName = FILENAME_PROGRAM_INTEGRABUS_EXE,
                                    WindowStyle = ProcessWindowStyle.Hidden,
                                    RedirectStandardOutput = true
                                };
                                //
                                // Eventuali Parametri
                                //
                                EnumExitCode exitCode = EnumExitCode.SUCCESSO;
                                // /s is always passed. The /script switch is appended when the
                                // last component answer flagged a script-only update, giving "/s
                                // /script".
                                string parametri = "/s ";
                                string processErroRetValue = null;

                                if (GetAggiornamentiBusComponentiSoloScript)
                                    parametri += "/script";

                                info.Arguments = parametri;

                                using (Process processEseguito = Process.Start(info))
                                {
                                    // Standard output is read to the end before WaitForExit.
                                    // Waiting first could block if the child fills the redirected
                                    // output pipe while nothing is reading it.
                                    processErroRetValue = DecodificaErrore(processEseguito.StandardOutput.ReadToEnd());
                                    processEseguito.WaitForExit();
                                    // With this cast, exit code 255 becomes ERRORE, 254 becomes
                                    // WARNING and 253 becomes EXECUTE, while 0 and 1 map directly
                                    // to ANNULLATO and SUCCESSO.
                                    exitCode = (EnumExitCode)(sbyte)processEseguito.ExitCode; // Unix passes the exit code on as one byte (-1 as 255)

                                    // Exit ERRORE always fails with SA12_4049, and so does
                                    // ANNULLATO when there is output. ANNULLATO with empty output
                                    // falls through to the success message. Output with WARNING
                                    // logs SA12_4048 but still returns true, and every other
                                    // combination logs SA12_4047.
                                    if ((processErroRetValue != null && processErroRetValue.Length > 0) || exitCode == EnumExitCode.ERRORE)
                                    {
                                        if (exitCode == EnumExitCode.ANNULLATO || exitCode == EnumExitCode.ERRORE)
                                        {
                                            ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4049, processErroRetValue));
                                            if (GetWindowStateNormal)
                                                GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4049, processErroRetValue), ClsStrutture.enumTipoErrore.WARNING);
                                            return false;
                                        }
                                    }
                                    if (processErroRetValue != null && processErroRetValue.Length > 0 && exitCode == EnumExitCode.WARNING)
                                    {
                                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4048, processErroRetValue));
                                        if (GetWindowStateNormal)
                                            GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4048, processErroRetValue), ClsStrutture.enumTipoErrore.SEVERE);
                                    }
                                    else
                                    {
                                        ScriviLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4047));
                                        if (GetWindowStateNormal)
                                            GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_4047), ClsStrutture.enumTipoErrore.SALVATAGGIO);
                                    }
                                }
                                return true;
                            }
                        }
                    }
                }
                else
                {
                    err = null;
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        private string DecodificaErrore(string processError)
        {
            // Removes every "$$" marker and trims the result, so "$$Missing table$$ " becomes
            // "Missing table". Null or empty output gives null, which the caller treats as no
            // message.
            string esito = null;
            if (processError != null && processError.Length > 0)
                esito = processError.Replace("$$", "").Trim();
            return esito;
        }
        private bool AggiornaVersioneComponenti(int versione, out string err)
        {
            // Stores the given component release through ClsParametri.SetVersioneComp and passes
            // its result and error through unchanged. An exception becomes false with the text in
            // err.
            err = null;
            try
            {
                return ClsParametri.SetVersioneComp(versione, out err);
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Elaborazione aggiornamenti a livello locale
        /// </summary>
        /// <returns></returns>
        private bool AggiornamentiLocali(out bool isAggiornato, out bool isAbilitato, out string err)
        {
            // Compares two counter files: the one in the shared updates folder named in the
            // framework settings and the one in the application folder. If the framework reports
            // its setting and automatic updates are off, it returns true at once, with
            // isAggiornato true and the path properties untouched.
            err = null;
            isAggiornato = true;
            isAbilitato = true;
            string pathFolderOrigine = ApplicationDirectory;
            try
            {
                //leggi se le impostazioni aggiornamenti automatici BF sono attive
                if (ClsFramework.AggiornamentiAutomaticiPermessi(out isAbilitato)) if (!isAbilitato) return true;

                //leggi path aggiornamenti registro --dentro aggiornamenti ci sono le directory dei componenti dove da scaricare
                string pathFolderDestinazione;
                // A missing updates path fails with a message. Despite its name, the destination
                // variable holds the shared source of updates, and the origin variable holds the
                // local application folder.
                if (!VerificaPercorsoAggiornamenti(out pathFolderDestinazione, out err)) return false;
                
                //legge file risorsa attivo
                int numberFileOrigine;
                // Each folder must contain exactly one counter file whose first line parses as an
                // integer. VerificaFileTxt rejects anything else and stops the check before the
                // paths are stored.
                if (!VerificaFileTxt(Directory.GetFiles(pathFolderDestinazione, NOME_FILE_AGGIORNAMENTI), pathFolderDestinazione, out numberFileOrigine, out err)) 
                    return false;

                //legge file da copiare presente in locale
                int numberFileDestinazione;
                if (!VerificaFileTxt(Directory.GetFiles(pathFolderOrigine, NOME_FILE_AGGIORNAMENTI), pathFolderOrigine, out numberFileDestinazione, out err)) 
                    return false;

                // The paths are stored only after both counters are valid. ScaricaAggiornamentoUI
                // reads them later.
                GetPercorsoAggiornamento = pathFolderDestinazione;
                GetPercorsoInstallazione = pathFolderOrigine;

                // confronta i due file se sono diversi deve aggiornare i file.
                if (numberFileOrigine > numberFileDestinazione)
                    isAggiornato = false;

                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Legge tramite Web Service se ci sono aggiornamenti
        /// </summary>
        /// <returns></returns>
        private bool AggiornamentiOnline(out bool isAggiornato, out string err)
        {
            // Reads build, licence and component build, which also refreshes GetBfRelease,
            // GetBfComponentiRelease and GetBfLicenza, and then asks the web service whether a
            // newer setup exists. The double build goes through Convert.ToInt32, which rounds to
            // the nearest integer with ties to even. If reading fails, the service is not called
            // and that error is returned.
            err = null;
            isAggiornato = true;
            try
            {
                using (AggiornamentoBF oAgg = new AggiornamentoBF())
                {
                    double Build; string Licenza; int Build_Comp;
                    //leggo release db e licenza
                    if (LeggiParametriBuildLicenza(out Build, out Licenza, out Build_Comp, out err))
                    {
                        XmlNode xmlNodeRisultato = oAgg.VerificaAggiornamenti(Convert.ToInt32(Build), Licenza);
                        return LeggiParametriIntegrazioneBusWs(xmlNodeRisultato, ref isAggiornato, out err);
                    }
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Legge tramite Web Service se ci sono aggiornamenti
        /// </summary>
        /// <returns></returns>
        private bool AggiornamentiOnlineComponenti(out bool isAggiornato, out string err)
        {
            // Uses the same preparation, then asks the service for newer components for the build
            // and the component build. A positive answer sets
            // GetAggiornamentiBusComponentiSoloScript and GetBfComponentiRelease.
            err = null;
            isAggiornato = true;
            try
            {
                using (AggiornamentoBF oAgg = new AggiornamentoBF())
                {
                    double Build; string Licenza; int Build_Comp;
                    //leggo release db e licenza
                    if (LeggiParametriBuildLicenza(out Build, out Licenza, out Build_Comp, out err))
                    {
                        XmlNode xmlNodeRisultato = oAgg.VerificaAggiornamentiComponenti(Convert.ToInt32(Build), Build_Comp, Licenza);
                        return LeggiParametriAggiornamentoCompBusWs(xmlNodeRisultato, ref isAggiornato, out err);
                    }
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Gestione aggiornamemnto Business File
        /// pre setup se non ci sono programmi aperti
        /// </summary>
        private bool ControlloApplicazioneFilePacchettoFix(string cartellaSorgente, string cartellaAggiornamenti, out bool isForzaAggiornamenti, out string err)
        {
            // Matches files by name alone, searched in all subfolders on both sides and compared
            // ignoring case, so the folder a file sits in is not considered. A remote name with no
            // local match, or a match that VerificaAssemblyExe reports as newer, sets
            // isForzaAggiornamenti, which then stays true. Returns true unless listing or version
            // reading throws.
            err = null;
            isForzaAggiornamenti = false;
            try
            {
                string[] filesRemoti = Directory.GetFiles(cartellaSorgente, "*", SearchOption.AllDirectories);
                string[] fileLocali = Directory.GetFiles(cartellaAggiornamenti, "*", SearchOption.AllDirectories);

                foreach (string fileRemoto in filesRemoti)
                {
                    // variabile per il nome del file da non controllare
                    bool isNotFileTxt = true;
                    // Every local file with the same name is checked until one reports the remote
                    // file as newer. The inner break leaves only this loop, so the scan continues
                    // with the next remote file.
                    foreach (string fileLocale in fileLocali)
                    {
                        if (Path.GetFileName(fileRemoto).ToLower() == Path.GetFileName(fileLocale).ToLower())
                        {
                            isNotFileTxt = false;
                            if (VerificaAssemblyExe(fileRemoto, fileLocale))
                            {
                                isForzaAggiornamenti = true;
                                break;
                            }
                        }
                    }
                    // aggiornamento nel caso in cui ci sia un nuovo file nella directory di aggiornamento
                    if (isNotFileTxt)
                    {
                        isForzaAggiornamenti = true;
                        break;
                    }
                }
                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Scarica il setup di prova per verificare la configurazione online
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool ElaboraSetupLocaleTest(out string err)
        {
            // Requests the test package instead of a release-specific one and handles the answer
            // exactly like a real download, including emptying the temporary folder and
            // extracting.
            err = null;
            try
            {
                using (AggiornamentoBF oAgg = new AggiornamentoBF())
                {
                    XmlNode xmlNodeRisultato = oAgg.ScaricaAggiornamentoTest();
                    if (LeggiParametriFtpWs(xmlNodeRisultato, string.Format(PROGRESS_BAR_LABEL_TITLE_SETUP, LeggiReleaseSetupFormat()), out err))
                        return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Scarica il setup della release corrente
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool ElaboraSetupLocale(out string err)
        {
            // Sends GetBfRelease and GetBfLicenza as they stand, so their values come from
            // whatever ran last, usually an online check.
            err = null;
            try
            {
                using (AggiornamentoBF oAgg = new AggiornamentoBF())
                {
                    XmlNode xmlNodeRisultato = oAgg.ScaricaAggiornamento(GetBfRelease, GetBfLicenza);
                    if (LeggiParametriFtpWs(xmlNodeRisultato, string.Format(PROGRESS_BAR_LABEL_TITLE_SETUP, LeggiReleaseSetupFormat()), out err))
                        return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Scarica il setup dei componenti della release corrente
        /// </summary>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool ElaboraComponentiSetupLocale(out string err)
        {
            // Also sends GetBfComponentiRelease and titles the progress bar with the four-part
            // component release.
            err = null;
            try
            {
                using (AggiornamentoBF oAgg = new AggiornamentoBF())
                {
                    XmlNode xmlNodeRisultato = oAgg.ScaricaAggiornamentoComponenti(GetBfRelease, GetBfComponentiRelease, GetBfLicenza);
                    if (LeggiParametriFtpWs(xmlNodeRisultato, string.Format(PROGRESS_BAR_LABEL_TITLE_COMP, LeggiReleaseCompFormat()), out err))
                        return true;
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Copia intera cartella puntage in locale di BF
        /// </summary>
        /// <param name="cartellaSorgente"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool ElaboraCopiaLocaleXmlAggiornamentoBf(string cartellaSorgente, out string err)
        {
            // Each of the two subfolders is copied only if it exists in the source, so a source
            // with neither succeeds without copying anything. A failed copy appends an explanation
            // to the copy error and returns at once, so the second folder is not attempted after
            // the first fails.
            err = null;
            try
            {
                if (ClsGestoreFiles.EsistenzaCartella(Path.Combine(cartellaSorgente, FOLDER_AGG_BUSINESS_AZIENDA_XML), false))
                {
                    string cartellaLocaleAggBusiness = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), FOLDER_AGG_BUSINESS_AZIENDA_XML);
                    if (!ClsGestoreFiles.CopiaDirectory(Path.Combine(cartellaSorgente, FOLDER_AGG_BUSINESS_AZIENDA_XML)
                        , cartellaLocaleAggBusiness, true, ref err, false, true))
                    {
                        err += " Attenzione! Sono presenti alcuni file .xml di aggiornamento per il database Azienda di Business. Errore nella copia in locale nella cartella " + FOLDER_AGG_BUSINESS_AZIENDA_XML;
                        return false;
                    }
                }
                if (ClsGestoreFiles.EsistenzaCartella(Path.Combine(cartellaSorgente, FOLDER_AGG_BUSINESS_ARCPROC_XML), false))
                {
                    string cartellaLocaleAggBusinessArcProc = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), FOLDER_AGG_BUSINESS_ARCPROC_XML);
                    if (!ClsGestoreFiles.CopiaDirectory(Path.Combine(cartellaSorgente, FOLDER_AGG_BUSINESS_ARCPROC_XML)
                        , cartellaLocaleAggBusinessArcProc, true, ref err, false))
                    {
                        err += " Attenzione! Sono presenti alcuni file .xml di aggiornamento per il database Arc Proc di Business. Errore nella copia in locale nella cartella " + FOLDER_AGG_BUSINESS_ARCPROC_XML;
                        return false;
                    }
                }
                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Ritorna il percorso della cartella specifica passata dell'aggiornamento dei componenti
        /// </summary>
        /// <param name="costanteNomeSpecificoCartella">Utilizzare le costanti stesse della classe</param>
        /// <param name="percorsoCartellaElaborare">ImpostO Percorso Cartella da elaborare</param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool LeggiCartellaSpecificaComponenti(string costanteNomeSpecificoCartella, out string percorsoCartellaElaborare, out string err)
        {
            // Returns the first direct subfolder of the temporary folder whose name matches,
            // ignoring case. No match returns false with err null, which callers treat as a
            // skipped step. A null folder from LeggiPathFolderDownload makes GetDirectories throw,
            // and that text is reported in err.
            err = null;
            percorsoCartellaElaborare = null;
            try
            {
                foreach (string currentDirectory in Directory.GetDirectories(LeggiPathFolderDownload(false, out err)))
                {
                    if (new DirectoryInfo(currentDirectory).Name.ToUpper() == costanteNomeSpecificoCartella.ToUpper())
                    {
                        percorsoCartellaElaborare = currentDirectory;
                        return true;
                    }
                }
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Scarica file oggetto nuova versione
        /// </summary>
        /// <param name="ftpUtente"></param>
        /// <param name="ftpNomeFile"></param>
        /// <param name="ftpPassword"></param>
        /// <param name="ftpUrl"></param>
        /// <param name="pathFolderDownload"></param>
        /// <returns></returns>
        private bool ScaricaFtp(string ftpUtente, string ftpNomeFile, string ftpPassword, string ftpUrl, string pathFolderDownload, string progressBarLabelTitle, out string err)
        {
            // Makes two FTP requests to the URL built as url/file. The first only asks for the
            // size, used as the progress bar maximum. The second streams the file into setup.zip
            // in the given folder in 10240-byte blocks, and each block moves the bar to the number
            // of bytes written so far.
            err = null;
            try
            {
                FtpWebRequest ftpRequest = (FtpWebRequest)WebRequest.Create(ftpUrl + "/" + ftpNomeFile);
                ftpRequest.Credentials = new NetworkCredential(ftpUtente, ftpPassword);
                ftpRequest.Method = WebRequestMethods.Ftp.GetFileSize;
                long fileSize = ftpRequest.GetResponse().ContentLength;
                bool mostraBarra = false;
                // The bar is shown when automatic component install is off or the window is in
                // normal state. It stays hidden only when the window is not normal and automatic
                // install is on.
                if (!Setting_AbilitaInstallCompAuto || GetWindowStateNormal)
                    mostraBarra = true;

                if (mostraBarra)
                {
                    ProgressBarVisible(true);
                    ProgressBarLabelTitle(progressBarLabelTitle);
                    // Convert.ToInt32 throws OverflowException for a size above Int32.MaxValue,
                    // about 2 GB. When the bar is shown, the method then ends in the catch before
                    // any data is transferred.
                    ProgressBarValueMinMaxValue(0, Convert.ToInt32(fileSize));
                }

                ftpRequest = (FtpWebRequest)WebRequest.Create(ftpUrl + "/" + ftpNomeFile);
                ftpRequest.Credentials = new NetworkCredential(ftpUtente, ftpPassword);
                ftpRequest.Method = WebRequestMethods.Ftp.DownloadFile;

                using (Stream reader = ftpRequest.GetResponse().GetResponseStream())
                {
                    // File.Create truncates an existing setup.zip, so a leftover archive from an
                    // earlier transfer is replaced rather than appended to.
                    using (Stream writer = File.Create(Path.Combine(pathFolderDownload, NOME_FILE_TMP_SETUP_ZIP)))
                    {
                        byte[] buffer = new byte[10240];
                        int read;
                        while ((read = reader.Read(buffer, 0, buffer.Length)) > 0)
                        {
                            writer.Write(buffer, 0, read);
                            if (mostraBarra)
                                ProgressBarValueChange(Convert.ToInt32((writer.Position)));
                        }
                    }
                }
                if (mostraBarra)
                    ProgressBarVisible(false);
                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Estrae i file Ftp
        /// </summary>
        /// <param name="pathFolderDownload"></param>
        /// <returns></returns>
        private bool EstraiFileFtp(string pathFolderDownload, out string err)
        {
            // Extracts setup.zip into the folder that holds it through ClsZip.EstraiFileToPath. A
            // false result from that call, or an exception, returns false with err set.
            err = null;
            try
            {
                if (ClsZip.EstraiFileToPath(Path.Combine(pathFolderDownload, NOME_FILE_TMP_SETUP_ZIP), ref pathFolderDownload, ref err))
                    return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Crea Cartella Root non nascosta
        /// </summary>
        /// <param name="nomeCartella"></param>
        /// <returns></returns>
        private string CreaCartellaRoot(string nomeCartella)
        {
            // Visible-folder shortcut used for the root and Log folders.
            return CreaCartellaRoot(nomeCartella, false);
        }
        /// <summary>
        /// Crea Cartella Root
        /// </summary>
        /// <param name="nomeCartella"></param>
        /// <returns></returns>
        private string CreaCartellaRoot(string nomeCartella, bool hidden)
        {
            // Creates the folder, including any missing parents, when it is absent. The hidden
            // attribute is applied only at creation, so an existing visible folder stays visible.
            // The path is returned unchanged so calls can be chained, as LeggiPathFolderDownload
            // does.
            if (!Directory.Exists(nomeCartella))
            {
                DirectoryInfo newDirectory = Directory.CreateDirectory(nomeCartella);
                if (hidden)
                    newDirectory.Attributes |= FileAttributes.Hidden;
            }
            return nomeCartella;
        }
        /// <summary>
        /// Crea i file di log
        /// </summary>
        /// <param name="filePath"></param>
        /// <returns></returns>
        private string CreaFileLog(string filePath)
        {
            // Creates the file only when it is missing and fills it with a skeleton for the two
            // known names. The last-run file gets an ultime_elaborazioni root with empty dt_ca and
            // dt_sa elements. The settings file gets a configuration root with
            // intervallo_min_aggiornamento set to 60. Any other name stays empty.
            if (!File.Exists(filePath))
            {
                // The new empty file is closed before XmlDocument.Save reopens the same path for
                // writing.
                FileStream stream = File.Create(filePath);
                stream.Close();
                stream.Dispose();

                if (Path.GetFileName(filePath).ToLower() == FILE_LOGS_ULTIME_ELABO.ToLower())
                {
                    XmlDocument doc = new XmlDocument();
                    if (doc != null)
                    {
                        XmlDeclaration xmldecl;
                        xmldecl = doc.CreateXmlDeclaration("1.0", "UTF-8", null);

                        XmlElement root = doc.CreateElement("ultime_elaborazioni");
                        XmlElement dt_ca = doc.CreateElement("dt_ca");
                        XmlElement dt_sa = doc.CreateElement("dt_sa");


                        doc.AppendChild(xmldecl);
                        root.AppendChild(dt_ca);
                        root.AppendChild(dt_sa);
                        doc.AppendChild(root);
                        doc.Save(filePath);

                    }
                }

                if (Path.GetFileName(filePath).ToLower() == FILE_PARAMETER.ToLower())
                {
                    XmlDocument doc = new XmlDocument();
                    if (doc != null)
                    {
                        XmlDeclaration xmldecl;
                        xmldecl = doc.CreateXmlDeclaration("1.0", "UTF-8", null);

                        XmlElement root = doc.CreateElement("configuration");
                        XmlElement intervallo_min_aggiornamento = doc.CreateElement("intervallo_min_aggiornamento");
                        intervallo_min_aggiornamento.InnerXml = "60";

                        doc.AppendChild(xmldecl);
                        root.AppendChild(intervallo_min_aggiornamento);
                        doc.AppendChild(root);
                        doc.Save(filePath);

                    }
                }
            }
            // Runs for existing files as well, so a settings file that lacks some keys has them
            // added on every start.
            AggiornaSchemaLog(filePath);
            return filePath;
        }
        private void AggiornaSchemaLog(string filePath)
        {
            // Only the settings file is touched. Each missing key is appended with its default:
            // intervallo_min_aggiornamento 60, abilita_log False, abilita_install_componenti_auto
            // True. The //key search covers the whole document, so a key found anywhere counts as
            // present.
            if (Path.GetFileName(filePath).ToLower() == FILE_PARAMETER.ToLower())
            {
                XmlDocument doc = new XmlDocument();
                XmlNode nodeElement = null;
                string key = null;
                // A file that is not valid XML throws here to the caller. The file is saved below
                // even when nothing was added, and even when no configuration root exists.
                doc.Load(filePath);

                XmlNode nodeRoot = doc.SelectSingleNode("//configuration");
                if (nodeRoot != null)
                {
                    key = "intervallo_min_aggiornamento";
                    nodeElement = nodeRoot.SelectSingleNode("//" + key);
                    if (nodeElement == null)
                    {
                        nodeElement = doc.CreateElement(key);
                        nodeElement.InnerXml = "60";
                        nodeRoot.AppendChild(nodeElement);
                    }

                    key = "abilita_log";
                    nodeElement = nodeRoot.SelectSingleNode("//" + key);
                    if (nodeElement == null)
                    {
                        nodeElement = doc.CreateElement(key);
                        nodeElement.InnerXml = "False";
                        nodeRoot.AppendChild(nodeElement);
                    }

                    key = "abilita_install_componenti_auto";
                    nodeElement = nodeRoot.SelectSingleNode("//" + key);
                    if (nodeElement == null)
                    {
                        nodeElement = doc.CreateElement(key);
                        nodeElement.InnerXml = "True";
                        nodeRoot.AppendChild(nodeElement);
                    }
                }
                doc.Save(filePath);
            }
        }
        /// <summary>
        /// Pulisce il contenuto di una cartella
        /// </summary>
        /// <param name="nomeCartella"></param>
        /// <returns></returns>
        private string EliminaFile(string nomeCartella)
        {
            // Deletes every file and every subfolder with its contents but keeps the folder
            // itself. A read-only or locked file throws and stops the cleanup at that point.
            DirectoryInfo dir = new DirectoryInfo(nomeCartella);

            foreach (FileInfo fi in dir.GetFiles())
                fi.Delete();

            foreach (DirectoryInfo di in dir.GetDirectories())
                di.Delete(true);
            
            return nomeCartella;
        }
        /// <summary>
        /// Legge parametri da DB
        /// </summary>
        private bool LeggiParametriBuildLicenza(out double build, out string licenza, out int build_comp, out string err)
        {
            // Builds the licence as an XML fragment by inserting the licence fields into element
            // text with string.Format. It then reads the database and component versions from the
            // framework and copies all three values into the public properties that later
            // downloads send. It returns true unless something throws.
            err = null;
            licenza = null;
            build = 0;
            build_comp = 0;
            try
            {
                using (ClsSecurity oSec = new ClsSecurity())
                {
                    ClsDatiLicenza oLic = oSec.GetdatiLicenza();
                    oLic.CodiceControllo = string.Empty;
                    oSec.LeggiLicenzaDaDB();

                    if (oLic != null)
                    {
                        licenza = string.Format("<DatiLicenza>\r\n" +
                                                "<RagSocCliente>{0}</RagSocCliente>\r\n" +
                                                "<RagSocRivenditore>{1}</RagSocRivenditore>\r\n" +
                                                "<PartIvaCliente>{2}</PartIvaCliente>\r\n" +
                                                "<PartIvaRivenditore>{3}</PartIvaRivenditore>\r\n" +
                                                "<DataScadenza>{4}</DataScadenza>\r\n" +
                                                "<Codice>{5}</Codice></DatiLicenza>", 
                            oLic.RagSocCliente, oLic.RagSocRivenditore, 
                            oLic.PivaCliente, oLic.PivaRivenditore,
                            oLic.DataScadenza, oLic.Codice);
                    }
                }
                // The database version arrives as a double; GetBfRelease takes Convert.ToInt32 of
                // it, which rounds to the nearest integer.
                ClsFramework.TrovaVersioneDatabase(out build);
                ClsFramework.TrovaVersioneComponenti(out build_comp);
                GetBfRelease = Convert.ToInt32(build);
                GetBfComponentiRelease = Convert.ToInt32(build_comp);
                GetBfLicenza = licenza;
                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        private bool LeggiParametriFtpWs(XmlNode xmlNode, string progressBarLabelTitle, out string err)
        {
            // Handles a download answer. Esito 1 means the four Parametri attributes hold
            // encrypted values, which are decrypted and must all be non-empty. Esito 0 copies the
            // service message into err. Any other esito returns false with err null, and a missing
            // node throws and is reported in err.
            err = null;
            try
            {
                RisultatoWs esito = (RisultatoWs)Convert.ToInt32(xmlNode.SelectSingleNode("//Risultato/@esito").InnerXml);
                if (esito == RisultatoWs.RESULT_SUCCESS)
                {
                    string param1 = null;
                    string param2 = null;
                    string param3 = null;
                    string param4 = null;
                    ClsHelperCripty.DencryptData(xmlNode.SelectSingleNode("//Parametri/@param1").InnerXml, ref param1, ref err);
                    ClsHelperCripty.DencryptData(xmlNode.SelectSingleNode("//Parametri/@param2").InnerXml, ref param2, ref err);
                    ClsHelperCripty.DencryptData(xmlNode.SelectSingleNode("//Parametri/@param3").InnerXml, ref param3, ref err);
                    ClsHelperCripty.DencryptData(xmlNode.SelectSingleNode("//Parametri/@param4").InnerXml, ref param4, ref err);
                    // A decryption failure is noticed only through an empty result. err is then
                    // replaced with the wrong-credentials description.
                    if (string.IsNullOrEmpty(param1) || string.IsNullOrEmpty(param2) || string.IsNullOrEmpty(param3) || string.IsNullOrEmpty(param4))
                    {
                        err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_WS_CREDENZIALI_FTP_ERRATI);
                        return false;
                    }

                    string pathFolderDownload = LeggiPathFolderDownload(true, out err);
                    // As used here, param1 is the base URL, param2 the file name, param3 the user
                    // and param4 the password. The temporary folder is emptied first, so the
                    // previous download is gone before the new one starts.
                    if (pathFolderDownload != null && ScaricaFtp(param3,
                                                                        param2,
                                                                        param4,
                                                                        param1,
                                                                        pathFolderDownload, progressBarLabelTitle, out err))
                    {
                        if (EstraiFileFtp(pathFolderDownload, out err))
                            return true;
                    }
                }
                else if (esito == RisultatoWs.RESULT_ERROR)
                    err = xmlNode.SelectSingleNode("//Risultato/Errore/@messaggio").InnerXml.Trim();
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Legge la risposta del Web Service sulle integrazioni e verifica la compatibilità
        /// </summary>
        /// <param name="xmlNode"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool LeggiParametriIntegrazioneBusWs(XmlNode xmlNode, ref bool isAggiornato, out string err)
        {
            // On esito 1, the inner XML of Risultato is prefixed with an XML declaration and
            // reloaded as its own document. Risultato must therefore hold a single top-level
            // element, since LoadXml needs exactly one root. If that root has no children,
            // isAggiornato stays true and the method succeeds.
            err = null;
            try
            {
                RisultatoWs esito = (RisultatoWs)Convert.ToInt32(xmlNode.SelectSingleNode("//Risultato/@esito").InnerXml);
                if (esito == RisultatoWs.RESULT_SUCCESS)
                {
                    string xml1 = "<?xml version=\"1.0\" encoding=\"ISO-8859-1\"?>";
                    string xml2 = xmlNode.SelectSingleNode("//Risultato").InnerXml.Insert(0, xml1);
                    XmlDocument xmlDoc = new XmlDocument();
                    xmlDoc.LoadXml(xml2);

                    if (xmlDoc.DocumentElement.ChildNodes.Count > 0)
                    {
                        #region Controllo Compatibilita
                        List<ClsIntegrazioneBF_BUS> lstInfoElab = new List<ClsIntegrazioneBF_BUS>();
                        double currentRel = Convert.ToDouble(xmlDoc.DocumentElement.SelectSingleNode("//Integrazioni/BusinessFile/@vers").Value);
                        ClsBusIntegra.VerificaCompatibilitaPreIstallazione(xmlDoc, currentRel, ref lstInfoElab, ref err);
                        if (lstInfoElab != null && lstInfoElab.Count > 0)
                        {
                            foreach (ClsIntegrazioneBF_BUS rsltCheck in lstInfoElab)
                            {
                                // Any entry that is blocked or incompatible stops the check with
                                // SA12_5033, carrying the offered version and that entry's detail.
                                // The release property is then left unchanged.
                                if (rsltCheck.AggiornamentoBloccato || !rsltCheck.Compatibile)
                                {
                                    err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SA12_5033, Convert.ToString(currentRel), rsltCheck.Dettaglio);
                                    return false;
                                }
                            }
                        }
                        #endregion
                        // A compatible answer means a newer release exists: GetBfRelease takes the
                        // offered version, which ScaricaSetupLocale then downloads, and
                        // isAggiornato becomes false.
                        GetBfRelease = (int)currentRel;
                        isAggiornato = false;
                        err = null;
                    }
                    return true;
                }
                else if (esito == RisultatoWs.RESULT_ERROR)
                    err = xmlNode.SelectSingleNode("//Risultato/Errore/@messaggio").InnerXml.Trim();
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Legge la risposta del Web Service sull'aggiornamento dei componenti
        /// </summary>
        /// <param name="xmlNode"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool LeggiParametriAggiornamentoCompBusWs(XmlNode xmlNode, ref bool isAggiornato, out string err)
        {
            // On esito 1, the answer signals an update only when Componente carries both
            // soloScript and idComp. soloScript goes through Int16 to bool, so 0 means false and
            // any other number true. idComp becomes GetBfComponentiRelease and isAggiornato
            // becomes false. The reparsed document makes a malformed Risultato throw, which is
            // reported in err.
            err = null;
            try
            {
                RisultatoWs esito = (RisultatoWs)Convert.ToInt32(xmlNode.SelectSingleNode("//Risultato/@esito").InnerXml);
                if (esito == RisultatoWs.RESULT_SUCCESS)
                {
                    string xml1 = "<?xml version=\"1.0\" encoding=\"ISO-8859-1\"?>";
                    string xml2 = xmlNode.SelectSingleNode("//Risultato").InnerXml.Insert(0, xml1);
                    XmlDocument xmlDoc = new XmlDocument();
                    xmlDoc.LoadXml(xml2);

                    if (xmlNode.SelectSingleNode("//Risultato/Componente/@soloScript") != null &&
                        xmlNode.SelectSingleNode("//Risultato/Componente/@idComp") != null)
                    {
                        GetAggiornamentiBusComponentiSoloScript = Convert.ToBoolean(Convert.ToInt16(xmlNode.SelectSingleNode("//Risultato/Componente/@soloScript").InnerXml));
                        GetBfComponentiRelease = Convert.ToInt32(xmlNode.SelectSingleNode("//Risultato/Componente/@idComp").InnerXml);
                        isAggiornato = false;
                    }
                    return true;
                }
                else if (esito == RisultatoWs.RESULT_ERROR)
                    err = xmlNode.SelectSingleNode("//Risultato/Errore/@messaggio").InnerXml.Trim();
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Legge parametio LeggiPathFolderDownload
        /// </summary>
        /// <returns></returns>
        private string LeggiPathFolderDownload(bool eliminaContenuto, out string err)
        {
            // Returns the hidden __temp folder under the root, creating it if needed. With
            // eliminaContenuto set it empties the folder first, which LeggiParametriFtpWs asks for
            // before each transfer. Returns null with err on failure.
            err = null;
            try
            {
                if (eliminaContenuto)
                    return EliminaFile(CreaCartellaRoot(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP), true));
                else
                    return CreaCartellaRoot(Path.Combine(Path.Combine(ApplicationDirectory, FOLDER_ROOT), FOLDER_HIDDEN_TMP), true);
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return null;
        }
        /// <summary>
        /// Verifica file txt
        /// </summary>
        /// <param name="pathFile"></param>
        /// <param name="pathFolder"></param>
        /// <param name="valoreFile"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool VerificaFileTxt(string[] pathFile, string pathFolder, out int valoreFile, out string err)
        {
            // Requires exactly one path in pathFile and an integer on the first line of that file.
            // Int32.TryParse accepts surrounding spaces, so " 12 " gives 12, while "12a" fails.
            // The error texts name the counter file rather than the full path.
            err = null;
            valoreFile = 0;
            try
            {
                if (pathFile.Length == 0)
                {
                    err = string.Format("Nella cartella {0} non è stato trovato il file {1}", pathFolder
                        , NOME_FILE_AGGIORNAMENTI);
                    return false;
                }

                if (pathFile.Length > 1)
                {
                    err = string.Format("Nella cartella {0} è stato trovato più di un file che corrisponde al pattern {1}", pathFolder
                        , NOME_FILE_AGGIORNAMENTI);
                    return false;
                }

                string[] lstResult = File.ReadAllLines(pathFile[0]);
                if (lstResult.Length == 0)
                {
                    err = string.Format("Il file {0} è vuoto", NOME_FILE_AGGIORNAMENTI);
                    return false;
                }
                if (!Int32.TryParse(lstResult[0], out valoreFile))
                {
                    err = string.Format("Nel file {0} non è presente un valore numerico valido", NOME_FILE_AGGIORNAMENTI);
                    return false;
                }
                return true;
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Verifica che il percorso degli aggiornamenti sia corretto
        /// </summary>
        /// <param name="pathFolder"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        private bool VerificaPercorsoAggiornamenti(out string pathFolder, out string err)
        {
            // An InvalidOperationException while reading the path is reported as a database
            // connection failure. Any other exception keeps its own text.
            err = null;
            pathFolder = null;
            try
            {
                string pathFolderDestinazione = ClsFramework.LeggiPercorsoAggiornamenti();
                if (string.IsNullOrEmpty(pathFolderDestinazione))
                {
                    err = "Attenzione! Non è stato trovato il percorso degli Aggiornamenti. Verificare nei Parametri generali di Business File";
                    return false;
                }
                pathFolder = pathFolderDestinazione;
                return true;
            }
            catch (InvalidOperationException)
            {
                err = "Connessione al Database fallita! Verificare i parametri di connessione a Business File";
            }
            catch (System.Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Controlla Build o data esecuzione della versione dell'assembly
        /// Solo se uno dei due non corrisponde lo ritiene valido dell'aggiornamento
        /// </summary>
        /// <param name="pathOrigine"></param>
        /// <param name="pathDestinazione"></param>
        /// <returns></returns>
        private bool VerificaAssemblyExe(string pathOrigine, string pathDestinazione)
        {
            string vers_f_origine = FileVersionInfo.GetVersionInfo(pathOrigine).FileVersion; // build
            string vers_f_destinazione = FileVersionInfo.GetVersionInfo(pathDestinazione).FileVersion; // build

            // If either file has no version and both files exist, only the last-write day is
            // compared. Any different day, earlier or later, counts as an update, and files
            // written on the same day do not.
            if (vers_f_origine == null || vers_f_destinazione == null)
            {
                // Verifica data installazione è minore verifica se data Origine sia diversa da data Destinazione
                // in questo caso se trovata diversa aggiorna versione
                if (File.Exists(pathOrigine) && File.Exists(pathDestinazione))
                {
                    if (File.GetLastWriteTime(pathOrigine).ToString("yyyyMMdd") == File.GetLastWriteTime(pathDestinazione).ToString("yyyyMMdd"))
                        return false;
                    else
                        return true;
                }
            }

            //converto il numero di versione e lo rendo significativo
            vers_f_origine = vers_f_origine.Replace(".", "");
            vers_f_destinazione = vers_f_destinazione.Replace(".", "");
            // Convert.ToInt32 throws when the version contains non-digit parts or more digits than
            // an int can hold. The callers' try blocks catch that.
            if (Convert.ToInt32(vers_f_origine) > Convert.ToInt32(vers_f_destinazione))
            {
                ScriviLog(string.Format("File {0} deve essere aggiornato dalla ver. {1} alla ver. {2}", 
                    Path.GetFileName(pathOrigine), vers_f_destinazione, vers_f_origine));
                return true;
            }
            return false;
        }
        public string LeggiReleaseSetupFormat()
        {
            // Formats GetBfRelease as three groups of two digits taken from its last six digits,
            // each printed without leading zeros: 120305 gives 12.3.5. A five-digit number is
            // padded with a leading space, which Convert.ToInt32 accepts, so 90305 gives 9.3.5.
            // Zero or a negative release returns null.
            string releaseFormat = null;
            if (GetBfRelease > 0)
            {
                string strRelDB = GetBfRelease.ToString().PadLeft(6);
                releaseFormat = Convert.ToInt32(strRelDB.Substring(strRelDB.Length - 6, 2)).ToString() + "."
                              + Convert.ToInt32(strRelDB.Substring(strRelDB.Length - 4, 2)).ToString() + "."
                              + Convert.ToInt32(strRelDB.Substring(strRelDB.Length - 2, 2)).ToString();
            }
            return releaseFormat;
        }
        public string LeggiReleaseCompFormat()
        {
            // Produces the same three groups plus the component release as a fourth part, so
            // 120305 with component 7 gives 12.3.5.7. The check is on GetBfRelease only, so a
            // component release of 0 still prints as a final .0.
            string releaseFormat = null;
            if (GetBfRelease > 0)
            {
                string strRelDB = GetBfRelease.ToString().PadLeft(6);
                releaseFormat = Convert.ToInt32(strRelDB.Substring(strRelDB.Length - 6, 2)).ToString() + "."
                              + Convert.ToInt32(strRelDB.Substring(strRelDB.Length - 4, 2)).ToString() + "."
                              + Convert.ToInt32(strRelDB.Substring(strRelDB.Length - 2, 2)).ToString() + "."
                              + GetBfComponentiRelease.ToString();
            }
            return releaseFormat;
        }
        private void GestException(string messaggio, ClsStrutture.enumTipoErrore enumTipoErrore)
        {
            // Before each message it sets the static message settings to a visible balloon; those
            // settings stay in place after the call. The enumTipoErrore value passed in sets the
            // severity of the balloon.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.BALLOON;
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            ClsGestioneMessaggi.GeneraErrore(this, string.Empty, messaggio, enumTipoErrore);
        }
        #endregion

        #region Mapping Element and Enum
        /// <summary>
        /// Codice di uscita del processo in esecuzione al momento
        /// </summary>
        private enum EnumExitCode : int
        {
            /// <summary>
            /// These are the values seen after the sbyte cast in DistribuisciAggBus. Process exit
            /// codes 0 and 1 map directly, while 255, 254 and 253 map to ERRORE, WARNING and
            /// EXECUTE.
            /// </summary>
            ANNULLATO = 0,
            SUCCESSO = 1,
            ERRORE = -1,
            WARNING = -2,
            EXECUTE = -3
        }
        /// <summary>
        /// Esito ritornato dal WebService remoto
        /// </summary>
        private enum RisultatoWs : int
        {
            /// <summary>
            /// Value of the esito attribute in web service answers. The parsing methods treat any
            /// other number as neither success nor error.
            /// </summary>
            RESULT_SUCCESS = 1,
            RESULT_ERROR = 0
        }
        #endregion

        #region Disposing
        public void Dispose()
        {
            // Only drops the SDK reference. The static event subscribers and the files on disk are
            // left as they are.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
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
