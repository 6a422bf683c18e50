/*
 * Entry point that runs the registration form and returns its exitCode as the process exit code,
 * printing a $$-delimited note to the console when the user cancelled.
 */
using System;
using System.Windows.Forms;
using Utility;
using GestoreFramework;

namespace RegistrazioneBF
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static int Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // Registered before the form runs, so the closing log entry is written when the
            // process exits.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
            Frm_Registrazione frm = new Frm_Registrazione();

            Application.Run(frm);

            int exitCode = frm.exitCode;
            // Only 0 prints text; -1 and -2 pass an empty string, which ScriviOutExe ignores, and
            // other codes print nothing.
            switch (exitCode)
            {
                case 0:
                    ScriviOutExe("Operazione annullata da Utente");
                    break;
                case -1:
                    ScriviOutExe(string.Empty);
                    break;
                case -2:
                    ScriviOutExe(string.Empty);
                    break;
                default:
                    break;
            }

            return frm.exitCode;

        } // Main()

        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.Applicazione);
        }

        private static void ScriviOutExe(string errorDescription)
        {
            // Wraps the text in $$ markers on standard output, so 0 yields "$$Operazione annullata
            // da Utente$$"; empty or null text writes nothing.
            if (!string.IsNullOrEmpty(errorDescription))
            {
                errorDescription = "$$" + errorDescription + "$$";
                Console.WriteLine(errorDescription);
            }
        }

    }
}
