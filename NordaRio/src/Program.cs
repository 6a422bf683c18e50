/*
 * A console entry point that takes a database name and a company code (ditta) as arguments. It
 * logs in with them and requires read-write or administration rights on that company. It then
 * reads notifications for the active companies listed by ClsFE_Consolle, going back a configured
 * number of days. A ProcessExit handler records the program's closing in the log, and every
 * failure, including an exception, ends in an error message and a return.
 */
using System;
using GestoreFramework;
using Utility;
using GestoreMessaggi;
using System.IO;
using System.Security;
using System.Collections.Concurrent;
using System.Diagnostics.Eventing.Reader;
using System.Diagnostics.Eventing;
using System.Runtime.CompilerServices;
using Microsoft.Win32;
using static Utility.ClsStrutture;
namespace NordaRio
{
    class Program
    {
        /// <summary>
        /// Controlla Notifiche
        /// </summary>
        /// <param name="args">
        /// [0] dbnome
        /// [1] ditta
        /// </param>
        static void Main(string[] args)
        {
            ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.console;

            // Registered before any work, so the close record is written however Main ends, early
            // returns included.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
            ClsGestioneMessaggi.CreateFileLog(Path.Combine(Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog), "VELTADEX_FE_Controlla_Notifiche.log"));
            try
            {
                // Only a null array stops here; an array with fewer than two items throws on the
                // reads below, and the catch reports it as a login failure.
                if (args == null)
                {
                    return;
                }
                bool multiLogin = false;
                string dbnome = args[0];
                string ditta = args[1];
                bool sqlCommandClose = false;
                // sqlCommandClose is passed by reference to both this call and ImpostaDatiLogin,
                // so the state it carries is shared between them.
                if (ClsSecurity.ValidaLoginBusinessFile(dbnome, "", ditta, out multiLogin, false, false, enumTipoProvenienzaLog.PJ_FE_ControllaNotifiche, ref sqlCommandClose))
                {
                    enumPermessi Permessi;
                    Permessi = ClsSecurity.GetPermessoUtenteVersoDitta(dbnome, ditta);
                    // Only read-write or administration rights go on to set up the login data; any
                    // other permission ends with an error.
                    if (Permessi == enumPermessi.lettScritt || Permessi == enumPermessi.amministrazione)
                    {
                        if (!ClsSecurity.ImpostaDatiLogin(dbnome, "", ditta, false, enumTipoProvenienzaLog.PJ_FE_ControllaNotifiche, ref sqlCommandClose))
                        {
                            ClsGestioneMessaggi.GeneraErrore("", "", $"Attenzione non è stato possibile impostare la ditta.", enumTipoErrore.Error);
                            return;
                        }
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore("", "", $"Attenzione non si hanno i diritti di lettura e scrittura sulla ditta.", enumTipoErrore.Error);
                        return;
                    }
                    var elencodit = ClsFE_Consolle.GetByDittaInformaticaAttiva();
                    // A configured value of 0 means the default of 15 days, so the reading window
                    // starts at today minus 15 days.
                    int nGiorni = ClsParametri.getNumeroGiorniRecuperoEmail();
                    if (nGiorni == 0)
                    {
                        nGiorni = 15;
                    }
                    System.DateTime dtinizio = System.DateTime.Today.AddDays(-nGiorni);
                    // Notifications are read only when at least one active company was returned.
                    if (elencodit != null && elencodit.Count > 0)
                    {
                        string messaggioErrore = "";
                        Cls_FE_GestioneNotifiche.LetturaNotifiche(elencodit, dtinizio, ref messaggioErrore, false);
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore("", "", $"Attenzione login non effettuato.", enumTipoErrore.Error);
                }
            }
            catch (Exception)
            {
                ClsGestioneMessaggi.GeneraErrore("", "", $"Attenzione login non effettuatoi.", enumTipoErrore.Error);
                return;
            }
        }
        /// <summary>
        /// Registra l'evento di chiusura prima di arrestare forzatamente
        /// l'esecutibile(chiusura console)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsGDPR_Log.InsertLogChiudi(enumTipoProvenienzaLog.PJ_FE_ControllaNotifiche);
        }
    }
}
