/*
 * Updates the application database, either interactively or silently, and reports the outcome to
 * the launching process through the exit code and a console line. With no arguments, or with "/p"
 * as the only argument, it runs Frm_AggiornaDB and sets the custom-install flag for "/p". With
 * "/s" as the first argument it calls ClsGestioneDB.AggiornaDatabase directly and derives the code
 * from the result, the collected error messages, the database version and the progressive values
 * returned. On every path the form instance holds exitCode, and Main turns it into a "$$...$$"
 * console message and returns it.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using enumMessageType = Utility.ClsStrutture.enumMessaggeType;
using GestoreMessaggi;
using GestoreFramework;
using Utility;

namespace AggiornaDataBaseBF
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static int Main(string[] args)
        {            
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // Registered before either branch runs, so the silent path logs its close as well as
            // the interactive one.
            AppDomain.CurrentDomain.ProcessExit += CurrentDomain_ProcessExit;

            // Stays null unless at least one error is collected. Concatenating onto null yields
            // only the appended text, so a single error "X" gives "X" plus a newline.
            string _err = null;

            Frm_AggiornaDB f = new Frm_AggiornaDB();

            // The comparison ignores case, so "/P" also selects the custom install, but only when
            // it is the sole argument.
            bool customInstall = (args != null && args.Length == 1 && args[0].ToLower() == "/p");
            if ((args != null && args.Length == 0) || customInstall)
            {
                f.InstallazionePersonalizzata = customInstall;

                Application.Run(f);
            }
            else if (args[0].ToLower() == "/s")
            {
                //Nel SILENT MODE non ci interessano le opzioni 
                bool eseguitaConversione = false;
                bool chiediMasterDetail = false;
                bool sovrascriviUtenti =  true;

                decimal nProgressivoMDLocale = 0;
                decimal nProgressivoMD = 0;


                // The error list is cleared before the update so that _err collects only the
                // messages raised by this run.
                ClsGestioneMessaggi.TipoMessaggio = enumMessageType.Errore;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                using (ClsGestioneDB clsDatabase = new ClsGestioneDB())
                {

                    // Silent mode asks for no options, so empty strings and the Framework log
                    // source are passed. A false result marks the run as failed with -1.
                    if (!clsDatabase.AggiornaDatabase(sovrascriviUtenti
                        , chiediMasterDetail
                        , "" // non serve il fileID azienda nel caso di aggiornamento modulo userchoice.
                        , ""
                        , ""
                        , ""
                        , ""
                        , out nProgressivoMDLocale
                        , out nProgressivoMD
                        , ClsStrutture.enumTipoProvenienzaLog.Framework 
                        , ref eseguitaConversione ))

                        f.exitCode = -1;
                    
                    List<ClsErrore> arrErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();

                    //controllo se sono stati riscontrati errori, quindi salvo la descrizione nella stringa _err che verrà salvata nel file
                    if (arrErrori != null)
                    {
                        foreach (ClsErrore errore in arrErrori)
                        {
                            _err += errore.Descrizione + Environment.NewLine;
                        }

                        if (_err != null)
                        { 
                            double nVersioneDatabase = 0;
                            ClsFramework.TrovaVersioneDatabase(out nVersioneDatabase);

                            // A failed run is changed from -1 to -2 when the stored database
                            // version is equal to or above the framework version. Both codes still
                            // print _err.
                            if (f.exitCode == -1) // se ritorna -1 allora e' errore
                                if (nVersioneDatabase > ClsFramework.Versione_Double() || nVersioneDatabase == ClsFramework.Versione_Double())//se ritorna 0 allora e' gia' aggiornato
                                    f.exitCode = -2;
                        }
                    }

                    // rientro se una conversione è stata eseguita.
                    // esco da passare nuovo fileRegistrazioneBF.
                    if (nProgressivoMD > nProgressivoMDLocale)
                        f.exitCode = -3;
                    }
            }
           
            // -3 takes priority over -1 and -2 because it is assigned last. Codes with no case
            // here print nothing.
            switch (f.exitCode)
            {
                case -3: {ScriviOutExe("RegistrazioneBF.exe"); break;}
                case -2:
                // With -1 and an empty error list, _err is null, so ScriviOutExe prints nothing.
                case -1: {ScriviOutExe(_err); break;}
                case 0: {ScriviOutExe("Operazione annullata da Utente"); break;}                
            }

            return f.exitCode;
        }

        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            // usato per loggare la chiusura del GestoreBF caso di chiusura tramite pulsante x.
            ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.Chiudi);
        }

        /// <summary>
        /// Frames the text with "$$" on both sides, so "abc" becomes "$$abc$$". Null or empty text
        /// writes nothing.
        /// </summary>
        private static void ScriviOutExe(string errorDescription)
        {
            if (!String.IsNullOrEmpty(errorDescription))
            {
                errorDescription = "$$" + errorDescription + "$$";
                Console.WriteLine(errorDescription);
            }
        }
    }
}
