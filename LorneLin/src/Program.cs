/*
 * Entry point that returns a process exit code for updating integration components. A first
 * argument of /s or /d, in any case, logs in silently as Admin on the DEFAULT profile; otherwise
 * the login form must succeed. With /s and configured databases it runs the update through
 * ClsBusIntegra. In all other cases it opens the connection settings form and returns whatever
 * exitCode holds when that form's loop ends, which ExitApplication can set. Messages are written
 * to the console between $$ markers.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace LorneLin
{
    static class Program
    {
        /// <summary>
        /// Shared between Main and ExitApplication; it stays 0 unless the update path or
        /// ExitApplication sets it, and Main returns it.
        /// </summary>
        private static int exitCode;

        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        public static int Main(string[] args)
        {
            bool DatabaseConfigurati;

            // Attiva gli effetti grafici del sistema operativo
            Application.EnableVisualStyles();

            // Attiva il rendering testuale compatibile con i controlli nativi di Windows
            Application.SetCompatibleTextRenderingDefault(false);

            try
            {
                bool LoginEseguita = false;

                if (args != null && args.Length != 0)
                {
                    // Only the first argument selects silent mode, and it is lowercased first, so
                    // /S and /D match too.
                    if (args[0].ToString().ToLower() == "/s" || args[0].ToString().ToLower() == "/d")
                    {
                        bool AggiornaSoloScriptInutile = false;

                        if (ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, true,
                                                        ClsStrutture.enumTipoProvenienzaLog.Autenticazione, ref AggiornaSoloScriptInutile, true))
                        {
                            LoginEseguita = true;
                        }
                        else
                        {
                            // A failed silent login raises the error, prints its description and
                            // ends with -1 without showing any form.
                            ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.LoginErrataIntegraBus);
                            string ErrorDesc = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LoginErrataIntegraBus);
                            Console.WriteLine(ErrorDesc);
                            return -1;
                        }
                    }
                }
                // Prima di Istanziare la From di log devo essere certo ci sia il db impostato.
                if (!LoginEseguita && !IstanziaFormLogin())
                {
                    // Reached when the login form closed without any user being logged in.
                    string ErrorDesc = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LoginErrataIntegraBus);
                    Console.WriteLine(ErrorDesc);
                    return -1;
                }

                Boolean bAggiornaSoloScript = false;

                // Controllo se sono richieste solo gli Script
                if (args != null && args.Length != 0)
                {
                    // /script may appear at any position, but it is compared case-sensitively, so
                    // /SCRIPT is ignored.
                    foreach (string Arg in args)
                    {
                        if (Arg == "/script")
                        {
                            bAggiornaSoloScript = true;
                        }
                    }
                }

                DatabaseConfigurati = false;

                if (args != null && args.Length != 0)
                {
               
                    // Only /s checks the databases; with /d or with no silent switch,
                    // DatabaseConfigurati stays false and the settings form opens.
                    if (args[0].ToString().ToLower() == "/s")
                    {
                         DatabaseConfigurati = ClsBusConnessioni.chekDB_Configurati();
                    }
                }

                if (!DatabaseConfigurati)
                {
                    // Devo definire la connessione, Message Box: Connessioni alle banche dati non impostate...
                    frmImpostazioniConnessioni frmImpostazioni = new frmImpostazioniConnessioni();
                    frmImpostazioni.AggiornaSoloScript = bAggiornaSoloScript;
                    Application.Run(frmImpostazioni);
                }
                else
                {
                    // Lancio i processi di Aggiornamento e Installazione
                    ClsBusIntegra BusInterfacciamento = new ClsBusIntegra();
                    string ErrorDescription = "";
                    bool AggiornamentoEseguito = false;
                    int NumeroArchiviAggiornamento = 0;
                    int NumeroDllAggiornamento = 0;

                    if (BusInterfacciamento.AggiornaIntegrazionBF(ref AggiornamentoEseguito, ref NumeroArchiviAggiornamento, ref NumeroDllAggiornamento,
                                        bAggiornaSoloScript, ref ErrorDescription))
                    {
                        // A call that succeeds without performing an update still yields -1; only
                        // an actual update gives 0.
                        if (AggiornamentoEseguito)
                        {
                            exitCode = 0;
                        }
                        else
                        {
                            exitCode = -1;
                        }

                        ScriviOutExe(ErrorDescription);
                    }
                    else
                    {
                        exitCode = -1;

                        ScriviOutExe(ErrorDescription);
                    }
                }

                return exitCode;
            }
            catch (Exception Ex)
            {
                // The exception is shown as a blocking error and the method falls through to
                // return 1, which differs from the -1 used for login and update failures.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + Ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConfermaAbort);
            }

            return 1;
        }

        private static Boolean IstanziaFormLogin()
        {
            Application.Run(new Login.FrmLogin(true));
            if (ClsFramework.Login.Trim() == "") return false;
            return true;
        }

        /// <summary>
        /// Esce dall'applicazione inserendo il cado di uscita passato alla funzione
        /// </summary>
        public static void ExitApplication(int exitCode, string ErrorDescription)
        {
            // Stored in the static field so that Main returns this code once Application.Exit ends
            // the running message loop.
            Program.exitCode = exitCode;

            ScriviOutExe(ErrorDescription);

            Application.Exit();
        }

        /// <summary>
        /// Example: "Archivio bloccato" is printed as $$Archivio bloccato$$; a null or empty
        /// description prints nothing.
        /// </summary>
        private static void ScriviOutExe(string ErrorDescription)
        {
            if (!String.IsNullOrEmpty(ErrorDescription))
            {
                ErrorDescription = "$$" + ErrorDescription + "$$";
                Console.WriteLine(ErrorDescription);
            }
        }
    }
}
