/*
 * Main reads the command-line switches and either shows a message box or opens the FrmAggiornaBf
 * form. With no arguments it shows a warning that the program must be started with installation
 * parameters. A single help switch shows the command list and exits. Any other set of arguments
 * goes to ElaboraParametriInput. That method sets default flags on the form, overrides them from
 * the switches, and then runs the form as the application's main window, which blocks until it is
 * closed.
 */
using System;
using System.Windows.Forms;

namespace MidaNix
{
    static class Program
    {
        /// <summary>
        ///  Il punto di ingresso principale dell’applicazione.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            //Se ha parametri
            if (args != null && args.Length > 0)
            {
                // Help is recognised only when it is the sole argument. For example, "/? /n" skips
                // this branch, and in ElaboraParametriInput "/?" matches no case and is ignored,
                // so the form opens.
                if (args.Length == 1)
                {
                    //prova a visualizzare l'help
                    if (VisualizzaAiutoParametriInput(args[0]))
                    {
                        //elenco dei comandi disponibili
                        MessageBox.Show("Business File - VELTADEX_AggiornamentoBf" + Environment.NewLine +
                                        "LanveRen Srl" + Environment.NewLine +
                                        Environment.NewLine +
                                        "/n (nuova installazione)" + Environment.NewLine +
                                        "/u (aggiornamento installazione)" + Environment.NewLine +
                                        "/c (creazione del database)" + Environment.NewLine +
                                        "/b (copia di backup del db)" + Environment.NewLine +
                                        "/a (aggiornamento del db)" + Environment.NewLine +
                                        "/i (installa integrazione con business)" + Environment.NewLine +
                                        "/r (distribuisci aggiornamenti a tutti i client)" + Environment.NewLine +
                                        "/s (installazione standard)" + Environment.NewLine +
                                        "/p (installazione personalizzata)" + Environment.NewLine +
                                        "/? (Help inline)",
                                        "Comandi", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);

                        // esce dall'applicazione, per evitare che scatti solamente con i parametri non corretti
                        return;
                    }

                }

                //elabora i parametri
                ElaboraParametriInput(args);
            }
            else
            {
                //informazioni di help
                MessageBox.Show("Business File - VELTADEX_AggiornamentoBf" + Environment.NewLine +
                                "LanveRen Srl" + Environment.NewLine +
                                Environment.NewLine +
                                "Attenzione! Il programma deve essere eseguito da consolle windows con i parametri di installazione es. /?",
                                "Comandi", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }

        }

        private static bool VisualizzaAiutoParametriInput(string param)
        {
            // The comparison is exact and case-sensitive, unlike the switch parsing, which
            // lowercases. So a lone "-H" is not treated as help and opens the form with the
            // default flags.
            return ((param == "-h") || (param == "--help") || (param == "/?"));
        }

        private static void ElaboraParametriInput(string[] args)
        {
            // Both calls must come before the form below is created.
            // SetCompatibleTextRenderingDefault throws if any window already exists in the
            // application.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // The form is configured fully through its Param_ properties before Application.Run,
            // so every flag is set before the form starts running.
            FrmAggiornaBf f = new FrmAggiornaBf();

            //impostazioni per i valori di default dei checkbox
            f.Param_NuovaInstallazione = true;
            // Every optional operation starts off and is enabled only by its own switch. A new
            // installation is the default mode unless "/u" is given.
            f.Param_CreaDb = false;
            f.Param_BackupDb = false;
            f.Param_AggiornaDb = false;
            f.Param_Integrazione = false;
            f.Param_DistribuisciAgg = false;

            //Installazione personalizzata di default
            f.Param_InstallazioneStandard = false;


            //elabora tutti i parametri
            foreach (string stringa in args)
            {
                // Lowercasing makes switches case-insensitive, so "/A" counts as "/a". Arguments
                // are applied left to right and the last one wins. For example, "/u /n" leaves
                // Param_NuovaInstallazione true, and "/s /p" leaves Param_InstallazioneStandard
                // false. Strings matching no case fall through without effect.
                switch (stringa.ToLower())
                {
                    case "/n":
                        //nuova installazione
                        f.Param_NuovaInstallazione = true;
                        break;
                    // "/u" only clears the new-installation flag. It enables no operation, so "/u"
                    // alone opens the form with all operation flags false.
                    case "/u":
                        //aggiorna installazione
                        f.Param_NuovaInstallazione = false;
                        break;
                    case "/c":
                        //crea l'elenco dbs
                        f.Param_CreaDb = true;
                        break;
                    case "/b":
                        //backup dbs
                        f.Param_BackupDb = true;
                        break;
                    case "/a":
                        //aggiorna dbs
                        f.Param_AggiornaDb = true;
                        break;
                    case "/i":
                        //integrazione
                        f.Param_Integrazione = true;
                        break;
                    case "/r":
                        //distribuisci aggiornamenti
                        f.Param_DistribuisciAgg = true;
                        break;
                    // "/s" and "/p" write the same flag with opposite values, so only whichever
                    // comes later in the arguments has any effect.
                    case "/s":
                        //installazione completa
                        f.Param_InstallazioneStandard = true;
                        break;
                    case "/p":
                        //installazione personalizzata
                        f.Param_InstallazioneStandard = false;
                        break;
                }
                
            }

            //inizia il programma
            Application.Run(f);
         
        }

        private static void DummyElaboraParametriInput(string[] args)
        {
            string l = null;

            foreach (string stringa in args)
            {
                l = l + stringa + Environment.NewLine;
            }

            MessageBox.Show(l);
        }

    }


}
