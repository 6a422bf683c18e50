/*
 * Starts the program either interactively or as a scheduled batch job, depending on whether
 * command-line arguments are present. With no arguments, it shows a login form and then a settings
 * dialog, but only if a login was entered. With arguments, args[0] is the login and args[1] the
 * company; these are validated, permissions are checked and the login data is set before the base
 * tables are fed in bulk. Any further arguments must be integers and are passed along as a list. A
 * process-exit handler reads the static flag set in batch mode to record the closing origin.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;

using Utility;

using GestoreFramework;
using GestoreMessaggi;

using Login;

namespace RalmeLin
{
    static class Program
    {
        /// <summary>
        /// Set only in the batch branch, so it stays false for interactive runs; the exit handler
        /// reads it to choose the origin of the close record.
        /// </summary>
        static bool bFromSchedulazione;

        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]

        static void Main(string[] args)
        {

            // Registered before anything else so the close record is written on every exit path,
            // including the early returns below.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
            // The current message mode is saved so it can be restored after switching to
            // MessageBox; it is restored only on the argument-count error and in the catch.
            ClsStrutture.enumMessaggeType VecchioTipoMsg = ClsGestioneMessaggi.TipoMessaggio;
            try
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                // Both branches write to this log file, so it is created before the branch is
                // chosen.
                ClsGestioneMessaggi.CreateFileLog(Path.Combine(Path.Combine(GestoreFramework.ClsFramework.PathApplicazione, GestoreFramework.ClsFramework.GetCartellaLog), "Log Elaborazione Archiviazione Tabella di base.log"));
                if (args == null || args.Length == 0) //short form
                {
                    // Returns false when no login was left behind, e.g. the form was closed
                    // without logging in, and then the settings dialog is skipped.
                    if (!IstanziaFormLogin()) 
                        return;

                    frmImpostazioni frmImp = new frmImpostazioni();
                    frmImp.ShowDialog();
                    frmImp.Dispose();                  
                }
                else //lanciato da schedulatore
                {
                    // Set before any validation, so even a batch run that fails is recorded at
                    // exit as coming from scheduling.
                    bFromSchedulazione = true;

                    ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;

                    // A single argument, e.g. only a login, is not enough: the error is shown and
                    // the previous message mode is restored before returning.
                    if (args.Length < 2)
                    {
                        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                        string sMessaggio = "\nNumero di parametri da riga di comando per esecuzione batch non corretto";
                        ClsGestioneMessaggi.GeneraErrore("", "", sMessaggio, ClsStrutture.enumTipoErrore.Interno);
                        ClsGestioneMessaggi.TipoMessaggio = VecchioTipoMsg;
                        return;       
                    }

                    bool bLoginOK = false;
                    string sLogin = args[0];
                    string sDitta = args[1];
                    bool bDBVuoto = false;
                    // Batch validation passes an empty password; if it fails, the run stops.
                    if (!ClsSecurity.ValidaLoginBusinessFile(sLogin, "", sDitta, out bLoginOK, false, false, ClsStrutture.enumTipoProvenienzaLog.FromBatch, ref bDBVuoto))
                    {
                        ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione login non effettuato.", ClsStrutture.enumTipoErrore.Interno);
                        return;
                    }

                    ClsStrutture.enumPermessi ePermessi = ClsSecurity.GetPermessoUtenteVersoDitta(sLogin, sDitta);
                    // Only Modifica or SoloLettura lets the run go on; any other permission value
                    // ends it with an error.
                    if (ePermessi == ClsStrutture.enumPermessi.Modifica || ePermessi == ClsStrutture.enumPermessi.SoloLettura)
                    {
                        bool bResSetLogin = false;
                        if (!ClsSecurity.ImpostaDatiLogin(sLogin, "", sDitta, false, ClsStrutture.enumTipoProvenienzaLog.FromBatch, ref bResSetLogin))
                        {
                            ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione non è stato possibile impostare la ditta.", ClsStrutture.enumTipoErrore.Interno);
                            return;
                        }
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione non si hanno i diritti di lettura e scrittura sulla ditta.", ClsStrutture.enumTipoErrore.Interno);
                        return;
                    }

                    ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                    string sLogErrore = "";
                    bool bRes;
                    // With exactly login and company, null is passed instead of a list.
                    if (args.Length == 2)
                    {
                        bRes = ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(null, out sLogErrore);
                    }
                    else
                    {
                        List<int> ls_TestBase = new List<int>();
                        // Arguments from index 2 onward must all parse; for "login ditta 3 x" the
                        // run stops at "x" and nothing is processed.
                        for (int i = 2; i < args.Length; i++)
                        {
                            int tmp = 0;
                            if (int.TryParse(args[i], out tmp))
                                ls_TestBase.Add(tmp);
                            else
                            {
                                ClsGestioneMessaggi.GeneraErrore("", "", "Elaborazione non effettuata. Attenzione parametro non valido:" + args[i].ToString(), ClsStrutture.enumTipoErrore.Interno);
                                return;
                            }
                        }
                        bRes = ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(ls_TestBase, out sLogErrore);
                    }
                    if (!bRes)
                    {
                        // On failure, the error text returned by AlimentaMassiva is appended to
                        // the message.
                        ClsGestioneMessaggi.GeneraErrore(null, "", "Attenzione errore nell'elaborazione delle tabelle di base." + System.Environment.NewLine + sLogErrore, ClsStrutture.enumTipoErrore.Interno);
                        return;
                    }

                    ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata.", ClsStrutture.enumTipoErrore.Interno);
                }

            }
            catch (Exception ex)
            {
                // The full exception text is reported and the saved message mode is restored.
                ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione errore imprevisto." + System.Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
                ClsGestioneMessaggi.TipoMessaggio = VecchioTipoMsg;
            }
        }

        private static bool IstanziaFormLogin()
        {
            // Application.Run blocks until the login form closes, so the result is read from
            // ClsFramework.Login afterwards.
            Application.Run(new FrmLogin(true));

            // A whitespace-only login counts as empty.
            if (ClsFramework.Login.Trim() == "") 
                return false;

            return true;
        }

        #region Gestione di tutti gli eventi exit dell'applicazione
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            if (!bFromSchedulazione)
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.FromGestionale);
            else
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.FromSchedulazione);

        }
        #endregion
    }
}
