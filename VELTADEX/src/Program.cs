/*
 * Starts the program in one of two ways. With command-line arguments, it either shows a help box
 * or attaches to the parent console and runs each batch mode named in the arguments; each mode
 * gets its own ClsSyncPec, which writes a log. With no arguments, it runs the login form, and it
 * opens FormSyncPec only if ClsFramework then holds a non-blank Login and CodiceDitta.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using TelerikWinFormGriglie;

namespace VELTADEX
{
    class Program
    {
        /// <summary>
        /// P/Invoke entry points into kernel32 for detaching from or attaching to a console.
        /// </summary>
        public static class Helper
        {
            [DllImport("kernel32.dll")]
            public static extern bool FreeConsole();
            [DllImport("kernel32.dll")]
            public static extern bool AttachConsole(int input);
        }
        [STAThread]
        static void Main(string[] args)
        {
            // Help is shown only when there is exactly one argument and it is a help switch. "/?"
            // given alongside other arguments goes to ElaboraParametriInput, where it matches no
            // case and is skipped.
            if (args != null && args.Length != 0)
            {
                // visualizzo l'help?
                if (args.Length == 1 && VisualizzaAiutoParametriInput(args[0]))
                    MessageBox.Show(
                        String.Concat("Business File - LanlaFen" +
                                                         Environment.NewLine + "Contoso Software" +
                                                         Environment.NewLine + Environment.NewLine + "/a (sincronizza pec Attive)" + 
                                                         Environment.NewLine + "/p (sincronizza pec Passive)" + 
                                                         Environment.NewLine + "/n (importa notifiche fatture passive)" +
                                                         Environment.NewLine , 
                                                         Environment.NewLine,
                                                         "[opzioni]", 
                                                         Environment.NewLine,
                                                        "   [/s] (sposta notifiche in cartella temporanea)", 
                                                        Environment.NewLine,
                                                        "   [/e] (elimina notifiche da posta in arrivo)",
                                                        Environment.NewLine,
                                                        "/? (Help inline)"), 
                        "Comandi", 
                        MessageBoxButtons.OK, 
                        MessageBoxIcon.Information);
                else
                {
                    // -1 attaches to the console of the parent process. This is tried only on
                    // NT-family platforms, and its return value is ignored.
                    if (Environment.OSVersion.Platform == PlatformID.Win32NT) Helper.AttachConsole(-1);
                    ElaboraParametriInput(args);
                }
            }
            else
            {
                //Avvio frm di programma
                Application.EnableVisualStyles();
                // This must run before the first window is created.
                Application.SetCompatibleTextRenderingDefault(false);
                // FrmLogin is disposed when the using block ends, after its message loop has
                // returned.
                using (Login.FrmLogin f = new Login.FrmLogin(true))
                {
                    // Blocks until the login form closes; the outcome is read back afterwards from
                    // static state in GestoreFramework.ClsFramework.
                    Application.Run(f);

                    //Controllo se ho fatto l'accesso
                    if (GestoreFramework.ClsFramework.Login.Trim() == "" || GestoreFramework.ClsFramework.CodiceDitta.Trim() == "")
                    {
                        // A blank Login or CodiceDitta raises the login error and ends Main
                        // without opening the main form.
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, null, Utility.clsErrori.enumTipoErrore.erLogin, Utility.ClsStrutture.enumTipoErrore.Errore, new string[0]);
                        return;
                    }
                }

                // Starts a second message loop on the same thread, reached only after the login
                // check has passed.
                Application.Run(new FormSyncPec());
            }
        }

        /// <summary>
        /// The comparison is exact and case-sensitive, so "-H" or "/H" are not treated as help.
        /// </summary>
        private static bool VisualizzaAiutoParametriInput(string param)
        {
            if (param == "-h" || param == "--help" || param == "/?")
                return true;
            return false;
        }

        /// <summary>
        /// Handles each argument in order through a lower-cased switch. Any value without a case,
        /// including "/s" and "/e", is skipped, so modes can be combined ("/a /p") and repeated.
        /// The move and delete options are read only from args[1], whatever the position of the
        /// current argument: "/a /s" moves for /a, "/a /p /s" applies no option to either mode, and
        /// "/s /a" applies none because args[1] is then "/a".
        /// </summary>
        private static void ElaboraParametriInput(string[] args)
        {
            string strErrore = null;

            //Elaboro i parametri di input
            foreach (string smodo in args)
            {
                strErrore = null;

                switch (smodo.ToLower())
                {
                    //sincronizza le pec Attive
                    case "/a":
                        // A new ClsSyncPec, constructed with null, is created and disposed for
                        // each mode argument, so flags set for one mode do not carry over to the
                        // next.
                        using (GestoreFramework.ClsSyncPec oClsSyncPec = new GestoreFramework.ClsSyncPec(null))
                        {
                            // imposto log
                            oClsSyncPec.ScriviLog("****************************************************************************");
                            // The time is logged as 24-hour HH:mm:ss, with no date.
                            oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotificheAttive() iniziata");

                            // se passato opzione sposta eseguo 
                            if (args.Count() > 1 && args[1].ToLower() == "/s")
                            {
                                // /s and /e cannot both apply because both test the same args[1].
                                // When neither is given, the two flags keep whatever ClsSyncPec
                                // sets on its own.
                                oClsSyncPec.IsSpostaEmail = true;
                                oClsSyncPec.IsEliminaEmail = false;
                            }

                            // se passato opzione elimina eseguo
                            if (args.Count() > 1 && args[1].ToLower() == "/e")
                            {
                                oClsSyncPec.IsEliminaEmail = true;
                                oClsSyncPec.IsSpostaEmail = false;
                            }

                            // A failure is only written to the log with the returned message, and
                            // processing goes on with the next argument. Main returns void, so the
                            // exit code does not reflect the failure.
                            if (!oClsSyncPec.ElaboraNotificheAttive(out strErrore))
                                oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotificheAttive() errore: " + strErrore);

                            // log
                            oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotificheAttive() terminata");
                            // The banner and the blank line separate one run from the next in the
                            // log.
                            oClsSyncPec.ScriviLog("****************************************************************************");
                            oClsSyncPec.ScriviLog("");
                        }
                        break;

                    //Sincronizza le pec Passive
                    case "/p":
                        using (GestoreFramework.ClsSyncPec oClsSyncPec = new GestoreFramework.ClsSyncPec(null))
                        {
                            // imposto log
                            oClsSyncPec.ScriviLog("****************************************************************************");
                            oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotifichePassive() iniziata");

                            // se passato opzione sposta eseguo 
                            if (args.Count() > 1 && args[1].ToLower() == "/s")
                            {
                                oClsSyncPec.IsSpostaEmail = true;
                                oClsSyncPec.IsEliminaEmail = false;
                            }

                            // se passato opzione elimina eseguo
                            if (args.Count() > 1 && args[1].ToLower() == "/e")
                            {
                                oClsSyncPec.IsEliminaEmail = true;
                                oClsSyncPec.IsSpostaEmail = false;
                            }

                            // Handled as in the /a mode, but through ElaboraNotifichePassive.
                            if (!oClsSyncPec.ElaboraNotifichePassive(out strErrore))
                                oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotifichePassive() errore: " + strErrore);

                            // log
                            oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraNotifichePassive() terminata");
                            oClsSyncPec.ScriviLog("****************************************************************************");
                            oClsSyncPec.ScriviLog("");
                        }
                        break;

                    //Sincronizza Archiviazione FT passive
                    case "/n":
                        using (GestoreFramework.ClsSyncPec oClsSyncPec = new GestoreFramework.ClsSyncPec(null))
                        {
                            // Set by ElaboraArchiviazioneFePassive to mark a successful run that
                            // found nothing to process.
                            bool blnNorows = false;

                            // imposto log
                            oClsSyncPec.ScriviLog("****************************************************************************");
                            oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraArchiviazioneFePassive() iniziata");

                            // imposto le variabili per attivita batch
                            oClsSyncPec.IsSpostaEmail = false;
                            // This mode ignores /s and /e and always clears both flags before
                            // running.
                            oClsSyncPec.IsEliminaEmail = false;

                            // The no-records message is logged only on success, because the else
                            // branch is reached only when the call returns true.
                            if (!oClsSyncPec.ElaboraArchiviazioneFePassive(out blnNorows, out strErrore))
                                oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraArchiviazioneFePassive() errore: " + strErrore);
                            else if (blnNorows)
                                oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Nessun record trovato da elaborare!");

                            // log
                            oClsSyncPec.ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione ElaboraArchiviazioneFePassive() terminata");
                            oClsSyncPec.ScriviLog("****************************************************************************");
                            oClsSyncPec.ScriviLog("");
                        }
                        break;
                }

            }
        }
    }
}
