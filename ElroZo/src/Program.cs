/*
 * Starts a command-line tool that takes one XML settings file path, checks that the module is
 * enabled, and reads the file into an OutlookIntegrazione object. It takes user and company from
 * that file or, when either is missing, from the current Windows account, validates the login and
 * initializes the session through ClsSecurity. It then logs the request when a parameter allows it
 * and runs Frm_ImpostazioniArchiviazioni, made transparent when VisualizzaScelte is N. After the
 * form closes it removes the temporary message folder and the XML file. The static fields
 * Id_MsgOutlook, PathBase and PathXML carry values from Main to DeleteMessage.
 */
using System;
using System.Windows.Forms;
using System.Reflection;
using GestoreFramework;
using Utility;
using System.IO;
using System.Security;
using System.Security.Principal;
using GestoreMessaggi;
using UtilityOutlook;

namespace ElroZo
{
    /// <summary>
    /// Point d'entrée principal pour l'application.
    /// </summary>
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            // The handler is registered before any check, so the close trace is written even when
            // Main returns early.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);

            ClsSecurity cSecurity = new ClsSecurity();
            // If the BF03 module is not enabled on this computer, the process stops with a
            // blocking error.
            if (!cSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.BF03))
            {
                ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "Attenzione! Il modulo BF03 non è attivo. Impossibile continuare",
                     ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                Application.Exit();
                return;
            }

            if (args == null || args.Length == 0)
            {
                //Se arriva qui c'è da sempre un errore dentro outlook perchè :  'The add-in will be removed and restored when Outlook is restarted because it is improperly 
	            //	implemented: CustomTaskPanes must not be displayed in a Dialog within Outlook'   !!
                ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "La procedura deve essere eseguita in modalità batch (riga di comando)", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return;
            }

            string sUtente = string.Empty;
            string sDitta = string.Empty;
            string sWindowsUser = string.Empty;
            OutlookIntegrazione cOutInt = null;
            // Only a single argument is read. With two or more, cOutInt stays null and user and
            // company stay empty, which sends Main down the Windows-account path.
            if(args != null && args.Length == 1)
            {
                try
                {
                    // A missing or unreachable path is reported before deserializing. A file that
                    // exists but fails to deserialize into OutlookIntegrazione lands in the catch
                    // below.
                    if (!new System.IO.FileInfo(args[0]).Exists)
                    {
                        ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "Attenzione file delle impostazione di Outlook non esistente o non è raggiungibile. " + Environment.NewLine +
                                                            " File non trovato: '" + args[0] + "'", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                        Application.Exit();
                        return;
                    }
                    cOutInt = (OutlookIntegrazione)ClsUtilityXml.DeSerializeFromFile(args[0], typeof(OutlookIntegrazione));
                }
                catch(Exception XMlEx)
                {
                    ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "Attenzione file delle impostazione di Outlook non è formattato correttamente. " + Environment.NewLine +
                                                        " File non trovato: '" + args[0] + "'" + Environment.NewLine + "ERR: '" + XMlEx.ToString() + "'",
                                         ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    Application.Exit();
                    return;
                }

                // Kept so DeleteMessage can delete the settings file after the form closes.
                PathXML = args[0];

                // Values are trimmed and taken only when non-empty; a null impostazioni leaves
                // both empty.
                if(cOutInt.impostazioni != null)
                {
                    if (!string.IsNullOrEmpty(cOutInt.impostazioni.utente))
                        sUtente = cOutInt.impostazioni.utente.Trim();
                    if (!string.IsNullOrEmpty(cOutInt.impostazioni.ditta))
                        sDitta = cOutInt.impostazioni.ditta.Trim();
                }
            }

            string sPathEseguibile = Assembly.GetExecutingAssembly().Location;
            // If either value is missing, the ones mapped to the Windows account replace both
            // during validation below.
            if (string.IsNullOrEmpty(sUtente) || string.IsNullOrEmpty(sDitta))
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                // An empty result means the account name could not be read, which stops the
                // process.
                sWindowsUser = GetWindowsUsername();
                if (string.IsNullOrEmpty(sWindowsUser))
                {
                    ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "Attenzione, errore nel recupero dell'utente di Windows. Contattare l'amministratore di sistema",
                            ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    Application.Exit();
                    return;
                }
            }

            // Validation messages appear as message boxes. A failure switches to console output
            // for the blocking error, and the previous message type is restored only when
            // validation succeeds.
            ClsStrutture.enumMessaggeType enumMsgType = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MsgBox;
            bool bGestisciCambioUtente = false;
            // A non-empty sWindowsUser marks the fallback path: the Windows name is validated, and
            // user and company come back as out values. Otherwise the file's user and company are
            // validated with an empty password.
            if (!string.IsNullOrEmpty(sWindowsUser))
            {
                bool bCambioUtente2User = false;
                if (!ClsSecurity.ValidaLoginBusinessFile(sWindowsUser, out sUtente, out sDitta, ClsStrutture.enumTipoProvenienzaLog.Outlook, ref bCambioUtente2User))
                {
                    ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Console;
                    ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "Attenzione, l'utente '" + sWindowsUser + "' non è correttamente configurato nella " +
                                        "gestione Utenti di Business File per Outlook Add-in", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    Application.Exit();
                    return;
                }
            }
            else
            {
                bool bCambioUtente2User = false;
                if (!ClsSecurity.ValidaLoginBusinessFile(sUtente, "", sDitta, out bGestisciCambioUtente, true, false, ClsStrutture.enumTipoProvenienzaLog.Outlook, ref bCambioUtente2User))
                    {
                        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Console;
                        ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, "Attenzione, l'utente '" + sUtente + "' non è correttamente configurato nella " +
                                            "gestione Utenti di Business File", ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                        Application.Exit();
                        return;
                    }
            }
            ClsGestioneMessaggi.TipoMessaggio = enumMsgType;

            bool bGestCambioUtente = false;
            // Starts the session with the resolved user and company before any parameter is read
            // or the form is built.
            ClsSecurity.InizializzaDatiAvvio(sUtente, "", sDitta, false, ClsStrutture.enumTipoProvenienzaLog.Outlook, ref bGestCambioUtente);


            // MsgID and PathCartellaTmp replace the empty defaults only when present;
            // DeleteMessage uses both.
            if (cOutInt != null)
            {
                if (!string.IsNullOrEmpty(cOutInt.MsgID))
                    Id_MsgOutlook = cOutInt.MsgID;
                if (!string.IsNullOrEmpty(cOutInt.PathCartellaTmp))
                    PathBase = cOutInt.PathCartellaTmp;
            }
            //SE il parametro di scrivere log è attivo, scrivo
            try
            {
                string sValoreParam = "";
                // Logging happens only when OUTLOOK_REGISTRA_LOG for this company and login reads
                // S, ignoring case and surrounding spaces.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.OUTLOOK_REGISTRA_LOG, 
                                ClsFramework.CodiceDitta, ClsFramework.Login, out sValoreParam) &&
                    sValoreParam.Trim().ToUpper() == "S")
                {
                    DateTime dtDataCreaz = DateTime.Now;
                    // When parsing fails, TryParse sets the date to DateTime.MinValue, so Now is
                    // kept only when DataCreazione is empty.
                    if (cOutInt != null && !string.IsNullOrEmpty(cOutInt.DataCreazione))
                        DateTime.TryParse(cOutInt.DataCreazione, out dtDataCreaz);
                    string sPathAllegato = "";
                    if (cOutInt != null && !string.IsNullOrEmpty(cOutInt.PathFile))
                        sPathAllegato = cOutInt.PathFile;
                    string sMittente = "";
                    if (cOutInt != null && !string.IsNullOrEmpty(cOutInt.Sender))
                        sMittente = cOutInt.Sender;
                    UtilityBF.LogOutlook(Id_MsgOutlook, ClsFramework.Login,ClsFramework.CodiceDitta ,dtDataCreaz,
                                                PathBase, "", "", sPathAllegato, sMittente);
                }
            }
            catch (Exception ex)
            {
                // A logging failure is reported as a blocking error, but Main does not return
                // here.
                ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, ex.ToString(),ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
            }

            string sErr = "";
            // The form reports setup problems through sErr instead of throwing. A non-empty value
            // ends Main before the form is shown or the temporary files are removed.
            Frm_ImpostazioniArchiviazioni writeForm = new Frm_ImpostazioniArchiviazioni(cOutInt, ref sErr);
            if (!string.IsNullOrEmpty(sErr))
            {
                ClsGestioneMessaggi.GeneraErrore("", ClsFramework.NomeDelModulo, sErr, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return;
            }
            else
            {
                if(cOutInt.impostazioni != null)
                {
                    // VisualizzaScelte defaults to S; only N, in any case and with spaces trimmed,
                    // switches to the invisible mode.
                    string sVisSum = "S";
                    if (!string.IsNullOrEmpty(cOutInt.impostazioni.VisualizzaScelte))
                        sVisSum = cOutInt.impostazioni.VisualizzaScelte;
                    if (sVisSum.Trim().ToLower() == "N".ToLower())
                    {
                        writeForm.Opacity = 0;//Non deve essere visible, impossibile con show to dialog
                        writeForm.ShowInTaskbar = false;
                        writeForm.ElaborazioneNonVisibile = true;
                    }
                }

                //Outlook inzializza questo form quando viene chiamato dal ribbon
                //per questo motivo devo usare run!
                Application.Run(writeForm);
                // Runs after the message loop ends, removing the temporary folder and the XML
                // settings file.
                DeleteMessage();

                cOutInt = null;
            }

            writeForm.Dispose();
        }

        /// <summary>
        /// Message id, temporary base folder and settings file path are set in Main and read by
        /// DeleteMessage; an empty value means not set.
        /// </summary>
        private static string Id_MsgOutlook = "";
        private static string PathBase = "";
        private static string PathXML = "";

        /// <summary>
        /// Writes the close trace through ClsGDPR_Log whenever the process exits.
        /// </summary>
        static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            //Traccio acquisizione Outlook chiudi
            ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.Outlook);
        }

        private static void OnProcessExit(object sender, EventArgs e)
        {
            
        }

        private static string[] _args = null;
        /// <summary>
        /// All exceptions are swallowed, so cleanup failures are silent and never stop the exit.
        /// </summary>
        private static void DeleteMessage()
        {
            try
            {
                // Without a message id nothing is removed, not even the XML file.
                if (Id_MsgOutlook == string.Empty)
                    return;
                // The folder removed is named after the id and sits under PathBase, or under
                // PATH_APPLICAZIONE\LOG_EMAIL when PathBase is empty. For example, id AB12 with no
                // PathBase gives PATH_APPLICAZIONE\LOG_EMAIL\AB12.
                string sOutlook_LOG = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                if (PathBase != string.Empty)
                    sOutlook_LOG = PathBase;

                //Directory temporanea
                sOutlook_LOG = Path.Combine(sOutlook_LOG, Id_MsgOutlook);
                // The folder is deleted recursively with its contents. The deletion is logged only
                // under the same OUTLOOK_REGISTRA_LOG rule that Main uses.
                if (Directory.Exists(sOutlook_LOG))
                {
			        //Elimina la directory
                    Directory.Delete(sOutlook_LOG, true);

                    //SE il parametro di scrivere log è attivo, scrivo
                    string sValoreParam = "";
                    if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.OUTLOOK_REGISTRA_LOG,
                                    ClsFramework.CodiceDitta, ClsFramework.Login, out sValoreParam) &&
                        sValoreParam.Trim().ToUpper() == "S")
                        UtilityBF.LogOutlook(Id_MsgOutlook, ClsFramework.Login, ClsFramework.CodiceDitta, DateTime.Now,
                                                    "delete : " + sOutlook_LOG, "", "", "", "");
                }

                // The XML file is removed even when the folder did not exist.
                if (PathXML != string.Empty && File.Exists(PathXML))
                    File.Delete(PathXML);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Get the windows user
        /// </summary>
        private static string GetWindowsUsername()
        {
            string sUsername = string.Empty;
            try
            {
                sUsername = WindowsIdentity.GetCurrent().Name;
                string[] arrNames = sUsername.Split(new char[] { '\\' });
                if (arrNames.Length > 1)
                    sUsername = arrNames[1];
            }
            catch { }
            return sUsername;
        }
    }
}
