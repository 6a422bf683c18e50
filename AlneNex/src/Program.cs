/*
 * Starts the PEC mail archiving module either from the menu or as a scheduled batch. Without
 * arguments, it checks that the computer is enabled for the pec module, shows the login form and
 * then the sender settings form. With an argument, it treats args[0] as an XML file of
 * parametri_mail_pec. It checks, in order, that the file exists, that the computer is enabled,
 * that the parameters are valid and that the user can log in, and then runs
 * clsArchiviaEmailPec.ReadMailPec. In batch mode each failed check and the final result go to a
 * text log through ScriviLogErroriStartBatch instead of dialogs. bFromSchedulazione tells the exit
 * handler which source to log.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Utility;
using Login;
using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;
using System.Xml.Serialization;
using System.IO;
using AlneNex;
using TelerikWinFormGriglie;

namespace AlneNex
{
    static class Program
    {
        /// <summary>
        /// Set only on the batch path and read by CurrentDomain_ProcessExit. It stays false for
        /// menu launches.
        /// </summary>
        static bool bFromSchedulazione = false;
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // Hooked before the try, so the close is logged in both launch modes.
            System.AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
            try
            {
                ClsSecurity oSecure = new ClsSecurity(null);

                // Computed once and used by both branches. The menu branch shows a blocking error;
                // the batch branch writes the failure to the log.
                bool bcomputerAbilitato = oSecure.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.pec);

                if (args == null || args.Length == 0)
                {
                    //Starto da menù     
                    if (!bcomputerAbilitato)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, null, clsErrori.enumTipoErrore.errAccessoModuliHw, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                        Application.Exit();
                        return;
                    }

                    // Returns false when the login form closes without a user being set, and then
                    // the settings form is never shown.
                    if (!IstanziaFormLogin())
                    {
                        return;
                    }

                    Application.Run(new frm_ImpostazionePecMail());                    
                    

                }
                else
                {
                    //Starto da schedulazione, provo a leggere il file per il lancio del batch leggi file di configurazione.

                    bFromSchedulazione = true;


                    //creo il log da scrivere in caso di incidente
                    string logErrori = "";
                    // logErrori starts with a header and a timestamp. Each failing check appends
                    // its own description before the log is written.
                    InizializzaLogErroriLancioApplicazione(ref logErrori);                    

                    // Nothing is deserialized until the file exists. Because no parameters are
                    // known yet, the log goes to the default folder, which is requested by passing
                    // an empty path.
                    if (!System.IO.File.Exists(args[0].ToString()))
                    {
                        logErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreFileXmlNonValido, new string[] { args[0].ToString() });

                        ScriviLogErroriStartBatch("", logErrori);

                        return;
                    }

                    if (!bcomputerAbilitato)
                    {
                        logErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errAccessoModuliHw);

                        ScriviLogErroriStartBatch("", logErrori);

                        return;
                    }

                    //Deserializzo il file  e lo valido 
                    parametri_mail_pec paramAvvio = (parametri_mail_pec)ClsUtilityXml.DeSerializeFromFile(args[0].ToString(), typeof(parametri_mail_pec));

                    string strMessaggio = "";
                    // Every problem in the parameters is reported together in strMessaggio, not
                    // only the first one.
                    bool bValidato = ValidaArgomentiBatch(paramAvvio, out strMessaggio);

                    if (!bValidato)
                    {
                        logErrori += strMessaggio;

                        // paramAvvio.cartella_log is used even when that folder is one of the
                        // missing ones, because ScriviLogErroriStartBatch then falls back to the
                        // application log folder.
                        ScriviLogErroriStartBatch(paramAvvio.cartella_log, logErrori);

                        return;
                    }

                    //Se arrivo qua loggo i valori dell'utente passati da batch
                    string descrUtente = "";

                    bool bPasswordScaduta = false;

                    bool bEsitoLogin = false;

                    // Checks the login with the user and company code from the file, an empty
                    // string in the second position and the scheduler as source. bEsitoLogin is
                    // then passed on to ImpostaDatiLogin.
                    bool bAccessoOk = ClsSecurity.ValidaLoginBusinessFile(paramAvvio.utente, "", paramAvvio.cod_ditta, out bPasswordScaduta, false, false, ClsStrutture.enumTipoProvenienzaLog.schedulatore, ref bEsitoLogin);

                    if (!bAccessoOk)
                    {
                        logErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreDatiNonValidi);

                        ScriviLogErroriStartBatch(paramAvvio.cartella_log, logErrori);

                        return;
                    }

                    //se nn ci sono problemi carico i valori dell'utente in framework
                    ClsSecurity.ImpostaDatiLogin(paramAvvio.utente, "", paramAvvio.cod_ditta, false, ClsStrutture.enumTipoProvenienzaLog.schedulatore, ref bEsitoLogin);

                    //quando arrivo qua eseguo l'operazione
                    if (GestoreFramework.clsArchiviaEmailPec.ReadMailPec(paramAvvio.cartella_appoggio, paramAvvio.mail_esistente, paramAvvio.data_inizio_recupero, paramAvvio.data_fine_recupero,
                        paramAvvio.giornirecupero, null, ref descrUtente, ref strMessaggio))
                    {
                        // On success the log is rebuilt rather than appended to. The "not launched
                        // correctly" header is dropped, and only the processing report and
                        // descrUtente are written.
                        logErrori = "LOG ELABORAZIONE BATCH " + Environment.NewLine + GetData() + Environment.NewLine + descrUtente;
                        ScriviLogErroriStartBatch(paramAvvio.cartella_log, logErrori);

                    }
                    else
                    {
                        // On failure the earlier header is kept, and the message from ReadMailPec
                        // and descrUtente are added after it.
                        logErrori += Environment.NewLine + strMessaggio + Environment.NewLine + descrUtente;
                        ScriviLogErroriStartBatch(paramAvvio.cartella_log, logErrori);

                        return;
                    }




                }

            }
            catch (Exception ex)
            {
                // An unexpected exception in either mode is shown as a blocking error rather than
                // written to the batch log.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
            }
        }

        static void CurrentDomain_ProcessExit(object sender, System.EventArgs e)
        {

            // The close is logged with a different source for menu runs and scheduled runs.
            if (!bFromSchedulazione)
            {
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.desktop);
            }
            else
            {
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.batch);
            }
        }

        static void ScriviLogErroriStartBatch(string pathLog, string logErrori)
        {

            string strErrore = "";
            // An empty or missing path falls back to the application log folder. Directory.Exists
            // also returns false for null, so a null folder from the XML ends up here as well.
            if (pathLog == "" || !System.IO.Directory.Exists(pathLog))
            {
                // Se non inserito o se non esiste, prendo la cartella di log dell'applicazione
                pathLog = System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);
            }
            string strData = "", strOra = "";
            ClsHelper.GetDataCompleta(ref strData, ref strOra);
            // Slashes become underscores and colons are dropped so the date can be part of a file
            // name. A date text such as "aa/bb/cc" gives "ErroriStartBatch_aa_bb_cc.txt". The time
            // is not used, so all runs on the same date share one file name.
            strData = strData.Replace("/", "_").Replace(":", "");

            string nomeFile = "ErroriStartBatch_" + strData + ".txt";
            ClsGestoreFiles.ScriviFile(pathLog, nomeFile, logErrori, false, ref strErrore);

        }
        private static bool IstanziaFormLogin()
        {
            // Application.Run blocks on the login form's own message loop until that form closes.
            // The result is then read from ClsFramework.Login.
            Application.Run(new Login.FrmLogin(true));

            // A login made only of whitespace counts as no login.
            if (ClsFramework.Login.Trim() == "")
            {
                return false;
            }

            return true;
        }
        private static void InizializzaLogErroriLancioApplicazione(ref string logErrori) {
            // Assigns rather than appends, so any earlier content of logErrori is discarded.
            logErrori = "LOG ELABORAZIONE BATCH NON LANCIATA CORRETTAMENTE" + Environment.NewLine;
            logErrori += GetData() + Environment.NewLine;           
        }
        private static string GetData() {
            string data = "";
            string ora = "";
            ClsHelper.GetDataCompleta(ref data, ref ora);
            // Returns "Data: " plus the date, followed by two newlines, which leaves a blank line
            // before the next text. The time is read but discarded.
            return "Data: " + data +  string.Concat(Enumerable.Repeat(Environment.NewLine, 2).ToArray());

        }
        /// <summary>
        /// Checks every field and collects all problems instead of stopping at the first. Each
        /// message is prefixed with a newline, and the result is false when any message was added.
        /// </summary>
        static bool ValidaArgomentiBatch(parametri_mail_pec paramAvvio, out string msgErrore)
        {
            try
            {
                msgErrore = "";



                if (!System.IO.Directory.Exists(paramAvvio.cartella_appoggio))
                {
                    msgErrore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreStringaNonValida
                         , new string[] { paramAvvio.cartella_appoggio });
                }


                if (!System.IO.Directory.Exists(paramAvvio.cartella_log))
                {
                    msgErrore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreDatoNonValido
                        , new string[] { paramAvvio.cartella_log });
                }

                // Only "S" or "I" pass, in either case. A null value throws here and ends in the
                // catch below, which returns false.
                if (paramAvvio.mail_esistente.ToUpper() != "S" && paramAvvio.mail_esistente.ToUpper() != "I")
                {
                    msgErrore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreMailEsistenteNonValida);
                }

                // An equal start and end date is accepted. Only a start date after the end date is
                // rejected.
                if (paramAvvio.data_inizio_recupero > paramAvvio.data_fine_recupero)
                {
                    msgErrore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreDateRecuperoNonValide,
                        new string[] {paramAvvio.data_inizio_recupero.ToString(), paramAvvio.data_fine_recupero.ToString()});
                }

                if (string.IsNullOrEmpty(paramAvvio.utente))
                {
                    msgErrore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreUtenteLogin);
                }

                if (string.IsNullOrEmpty(paramAvvio.cod_ditta))
                {
                    msgErrore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreDitta);
                }

                if (msgErrore != "")
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // The exception text becomes the message, so the caller logs it like any other
                // validation failure.
                msgErrore = (ex.ToString());
                return false;
            }
        }
    }
}
