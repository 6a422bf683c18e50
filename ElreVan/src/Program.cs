/*
 * Command-line entry point that turns switches into calls on VELTADEX.Dll.FEGateway. Main shows a
 * help box for a lone help switch and a warning box when started without arguments. Otherwise it
 * hands all arguments to ElaboraParametriInput, which walks them in order. For each of /e, /r, /s
 * and /d it creates its own gateway, may set one flag from the second argument, and runs one SDK_
 * method. It writes timestamped start, error and end lines to the console and disposes that
 * gateway before moving to the next argument.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace ElreVan
{
    class Program
    {
        static void Main(string[] args)
        {
            if (args != null && args.Length > 0)
            {
                // Help is shown only when it is the sole argument; with more arguments a help
                // switch reaches the switch below and matches no case there.
                if (args.Length == 1 && VisualizzaAiutoParametriInput(args[0]))
                {
                    MessageBox.Show
                    (
                        "Business File - SyroVia" + Environment.NewLine + 
                        "Softhouse Esempio" + Environment.NewLine + 
                        Environment.NewLine + 
                        "/e (elabora flusso fatture Emesse)" + Environment.NewLine + 
                        "       [/c] (salta il controllo della Stato al termine dell'invio)" + Environment.NewLine + 
                        "/r (elabora flusso fatture Ricevute)" + Environment.NewLine + 
                        "       [/m] (elabora flusso fatture Ricevute Mancanti)" + Environment.NewLine + 
                        "/s (aggiorna stati fatture Emesse)" + Environment.NewLine + 
                        "       [/a] (allinea tutti gli stati delle fatture Emesse)" + Environment.NewLine + 
                        "/d (elimina fattura Ricevuta)" + Environment.NewLine +
                        "       [nome fattura]" + Environment.NewLine +
                        "/? (Help inline)", 
                        "Comandi", 
                        MessageBoxButtons.OK, 
                        MessageBoxIcon.Information);
                    return;
                }

                // Help returned above, so every other argument list, including a single unknown
                // switch, is processed here.
                ElaboraParametriInput(args);
            }
            else
                MessageBox.Show
                (
                    "Business File - SyroVia" + Environment.NewLine +
                    "Softhouse Esempio" + Environment.NewLine + 
                    Environment.NewLine + 
                    "Attenzione! Il programma deve essere eseguito da consolle windows con i parametri di installazione es. /?",
                    "Comandi",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                );
        }

        private static bool VisualizzaAiutoParametriInput(string param)
        {
            // The match is case-sensitive and done before any lowercasing, so "-H" alone is not
            // help: it goes to ElaboraParametriInput, matches no case and does nothing.
            return param == "-h" || param == "--help" || param == "/?";
        }

        private static void ElaboraParametriInput(string[] args)
        {
            string parametro;

            // Every argument is tested, so "/e /r" runs two separate jobs in that order, each with
            // a new gateway.
            foreach (var param in args)
            {
                // Lowercasing makes "/E" select the same case as "/e", unlike the help check.
                parametro = param.ToLower();

                switch (parametro)
                {
                    case "/e":
                        // The using block disposes the gateway when the case ends, even if an SDK
                        // call throws; exceptions are not caught here and stop the remaining
                        // arguments.
                        using (VELTADEX.Dll.FEGateway fegw = new VELTADEX.Dll.FEGateway())
                        {
                            string msgErrorFE = null;

                            // HH gives 24-hour time, e.g. "CMD -> (14:05:09) ...".
                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraFattureEmesse() iniziata");

                            //Verifica se il flusso di Fatture deve saltare il controllo dello Stato
                            if (args.Count() > 1 && args[1].ToLower() == "/c")
                                fegw.SaltaControlloStatoDocEasy = true;

                            // The modifier is always read from args[1], not from the argument
                            // after the current one: "/e /c" sets the flag, but for "/r /e /c" the
                            // /e pass sees args[1] = "/e" and leaves it unset, and "/c" itself
                            // falls to default.
                            if (!fegw.SDK_ElaboraFattureEmesse(out msgErrorFE))
                                Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraFattureEmesse() errore: " + msgErrorFE);

                            // The end line is written whether the call returned true or false.
                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraFattureEmesse() terminata");
                        }

                        break;

                    case "/r":
                        using (VELTADEX.Dll.FEGateway fegw = new VELTADEX.Dll.FEGateway())
                        {
                            string msgErrorFE = null;

                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraFattureRicevute() iniziata");

                            //Verifica se il flusso di Fatture deve elaborare solo quelle Mancanti
                            if (args.Count() > 1 && args[1].ToLower() == "/m")
                                fegw.ElaboraFepaMancantiDoceasy = true;

                            // A false return prints msgErrorFE; ElaboraFepaMancantiDoceasy was set
                            // only when args[1] is "/m" in any letter case.
                            if (!fegw.SDK_ElaboraFattureRicevute(out msgErrorFE))
                                Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraFattureRicevute() errore: " + msgErrorFE);

                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraFattureRicevute() terminata");
                        }
                        break;

                    case "/s":
                        using (VELTADEX.Dll.FEGateway fegw = new VELTADEX.Dll.FEGateway())
                        {
                            string msgErrorFE = null;

                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraNotificheFattureEmesse() iniziata");

                            //Verifica se il flusso di Fatture deve elaborare tutte quelle Inviate
                            if (args.Count() > 1 && args[1].ToLower() == "/a")
                                fegw.ElaboraTuttiStatiFeemDoceasy = true;

                            // ElaboraTuttiStatiFeemDoceasy was set only when args[1] is "/a"; the
                            // error and end lines follow the same pattern as the other cases.
                            if (!fegw.SDK_ElaboraNotificheFattureEmesse(out msgErrorFE))
                                Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraNotificheFattureEmesse() errore: " + msgErrorFE);

                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_ElaboraNotificheFattureEmesse() terminata");
                        }

                        break;
                    case "/d":
                        using (VELTADEX.Dll.FEGateway fegw = new VELTADEX.Dll.FEGateway())
                        {
                            string msgErrorFE = null;

                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_EliminaFatturaRicevuta() iniziata");

                            // Stays null when there is no second argument or it is empty, and that
                            // null is passed to SDK_EliminaFatturaRicevuta.
                            string FatturaRicevutaDaEliminare = null;
                            
                            // args[1] keeps its original case; with "/d fattura.xml" the name is
                            // "fattura.xml", and the following pass over "fattura.xml" hits
                            // default.
                            if (args.Count() > 1 && !string.IsNullOrEmpty(args[1]))
                                FatturaRicevutaDaEliminare = args[1].ToString();

                            if (!fegw.SDK_EliminaFatturaRicevuta(FatturaRicevutaDaEliminare, out msgErrorFE))
                                Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_EliminaFatturaRicevuta() errore: " + msgErrorFE);

                            Console.WriteLine("CMD -> (" + DateTime.Now.ToString("HH:mm:ss") + ") Esecuzione SDK_EliminaFatturaRicevuta() terminata");
                        }

                        break;
                    // Unrecognised arguments, including modifiers and invoice names, are skipped
                    // without any message.
                    default:
                        break;
                }
            }
        }
    }
}
