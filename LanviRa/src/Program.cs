/*
 * Starts the application in one of two modes chosen by the command line. With no arguments it
 * shows the login form and then, if a user logged in, the settings form. With exactly one argument
 * it runs the mass archiving batch on that path and writes a log for it. The global message type
 * is saved at entry, switched to ERRORE only while an error is raised, and then restored. A
 * ProcessExit handler records the close in the GDPR log, and a static flag that the batch branch
 * sets decides how that close is tagged.
 */
using System;
using System.Windows.Forms;

namespace LanviRa
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            // Saved so that each branch that forces ERRORE to report a failure can put the
            // previous message type back afterwards.
            Utility.ClsStrutture.enumMessaggeType vecchioTipoErrore = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;

            // Registered before anything else so that the closing log entry is also written when
            // one of the early returns below ends the program.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);

            try
            {
                // Abilitiamo quelle cose che ci permettono di lavorare meglio con le dll di terze parti
                // per il resto : http://msdn.microsoft.com/en-us/library/5zw9wzb0.aspx

                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                if (args == null || args.Length == 0)
                {
                    if (!IstanziaFormLogin())
                        return;

                    Application.Run(new frm_Impostazioni());
                    return;
                }
                else
                {
                    string PathFile = "";

                    // Set before the arguments are checked, so even a run with a wrong argument
                    // count is logged as SCHEDULAZIONE on exit.
                    bFromSchedulazione = true;

                    // Example: if args[0] is an existing file D:\Lotti\elenco.txt, the log becomes
                    // D:\Lotti\Log Elaborazione Archiviazione Massiva.log; otherwise the log goes
                    // in the application's log folder.
                    if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(args[0].ToString(), false))
                    {
                        PathFile = System.IO.Path.GetDirectoryName(args[0].ToString());
                    }
                    else
                    {
                        PathFile = System.IO.Path.Combine(GestoreFramework.ClsFramework.PathApplicazione, GestoreFramework.ClsFramework.GetCartellaLog);
                    }

                    PathFile = System.IO.Path.Combine(PathFile, "Log Elaborazione Archiviazione Massiva.log");
                    if (!GestoreMessaggi.ClsGestioneMessaggi.CreateFileLog(PathFile))
                        PathFile = "";

                    // The log file has already been attempted at this point, so a run with, for
                    // example, two arguments still ends with a blocking error raised through the
                    // message manager.
                    if (args.Length != 1)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ERRORE;

                        string msg = "\nNumero di parametri da riga di comando per esecuzione batch non corretto";
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", msg, Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);

                        GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = vecchioTipoErrore;

                        return;
                    }

                    bool bPuliziaIncongruenzeDisabilitata = false;
                    GestoreFramework.ClsArchiviazioneMassiva.ArchiviazioneMassivaBatch(args[0].ToString(), false, Utility.ClsStrutture.enumTipoProvenienzaLog.BATCH, ref bPuliziaIncongruenzeDisabilitata);
                }

            }
            catch (Exception ex)
            {
                // Exit code 1 signals the failure to whatever launched the process; the paths that
                // succeed leave it at 0.
                Environment.ExitCode = 1;
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ERRORE;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "\n" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = vecchioTipoErrore;
            }
        }

        private static void InizializzaLogErroriLancioApplicazione(ref string logErrori)
        {
            logErrori = "LOG DELLE CAUSE ELABORAZIONE BATCH NON LANCIATA CORRETTAMENTE\n";
            logErrori += "Data: " + DateTime.Now.ToString() + "\n\n";
        }

        private static bool IstanziaFormLogin()
        {

            Login.FrmLogin frm = new Login.FrmLogin(true);

            Application.Run(frm);

            if (GestoreFramework.ClsFramework.Login.Trim() == "")
                return false;

            return true;
        }

        /// <summary>
        /// Read only by the ProcessExit handler, to choose the origin of the closing log entry.
        /// </summary>
        private static bool bFromSchedulazione = false;

        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            if (!bFromSchedulazione)
                GestoreFramework.ClsGDPR_Log.InsertLogChiudi(Utility.ClsStrutture.enumTipoProvenienzaLog.MENU);
            else
                GestoreFramework.ClsGDPR_Log.InsertLogChiudi(Utility.ClsStrutture.enumTipoProvenienzaLog.SCHEDULAZIONE);
        }
    }
}
