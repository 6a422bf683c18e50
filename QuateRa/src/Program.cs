/*
 * Runs a Windows Forms app that first logs in, then shows frmAssociaDitte and returns an exit
 * code. A first argument other than "/d" triggers a silent login with fixed arguments; otherwise a
 * login form is shown. A failed login returns -1 and an exception returns 1. ExitApplication
 * stores a code in shared static state, and Main returns that code once the message loop ends.
 */
using System;
using System.Windows.Forms;

namespace QuateRa
{
    static class Program
    {

        /// <summary>
        /// Set by ExitApplication before Application.Exit and returned by Main; stays 0 if the main
        /// form closes by other means.
        /// </summary>
        private static int exitCode = 0;

        /// <summary>
        /// Punto de entrada principal para la aplicación.
        /// </summary>
        [STAThread]
        static int Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            try
            {
                // The check ignores case, so "/D" also takes the login-form path, as does a
                // missing argument.
                if (args != null && args.Length > 0 && args[0].ToString().ToLower() != "/d")
                {
                    bool bRilasciaLicenza = false;
                    if (!GestoreFramework.ClsSecurity.ImpostaDatiLogin
                    ("Admin",
                    "",
                    "DEFAULT",
                    false,
                    false,
                    true,
                    Utility.ClsStrutture.enumTipoProvenienzaLog.Altro,
                    ref bRilasciaLicenza))
                    {
                        // On a failed silent login the error is raised and also printed to the
                        // console, and the main form never opens.
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", Utility.clsErrori.enumTipoErrore.Login);
                        Console.WriteLine(Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.Login));
                        return -1;                    
                    }
                }
                else if (!Program.IstanziaFormLogin())
                {
                    Console.WriteLine(Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.Login));
                    return -1;
                                  
                }


                Application.Run(new frmAssociaDitte());
                return Program.exitCode;
            }
            catch (Exception ex)
            {
                // Exceptions from either login path or the main form end here, so Main returns 1.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + System.Environment.NewLine + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Default);
            }
            
            return 1;
        }

        private static void ScriviOutExe(string ErrorDescription)
        {
            if (!String.IsNullOrEmpty(ErrorDescription))
            {
                // For example, "x" prints "$$x$$"; null or empty prints nothing.
                ErrorDescription = "$$" + ErrorDescription + "$$";
                Console.WriteLine(ErrorDescription);
            }
        }

        private static bool IstanziaFormLogin()
        {
            Application.Run(new Login.FrmLogin(true));

            // Success is judged after the form closes, from a non-blank login name in the
            // framework state.
            if (GestoreFramework.ClsFramework.Login.Trim() == "")
                return false;

            return true;
        }

        public static void ExitApplication(int exitCode, string ErrorDescription)
        {
            Program.exitCode = exitCode;
            Program.ScriviOutExe(ErrorDescription);
            Application.Exit();
        }
       

    }
}
