/*
 * Starts the barcode archiving application in one of two modes. With no arguments it checks the
 * barcode licence, runs the login form and then the interactive archiving form. With arguments it
 * runs unattended: it takes its parameters from an XML file named by the first argument or from
 * positional command-line values, validates them, checks the licence and calls EsecuzioneBatch. In
 * batch mode, startup and validation failures go to a dated ErroriStartBatch text file in the log
 * folder rather than to a message box. A ProcessExit handler records the close and passes along
 * whether the run came from arguments.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Utility;
using GestoreMessaggi;
using IntegrazioneSdk;
using GestoreFramework;
using VelneNex;
using System.Drawing;
using System.IO;
using Login;

namespace TorleLio
{
    static class Program
    {
        /// <summary>
        /// Set to true as soon as arguments are present, before any validation can return, so the
        /// close log marks every argument-driven run as scheduled even when it stops early.
        /// </summary>
        private static bool bFromSchedulazione = false;

        [STAThread]
        static void Main(string[] args)
        {
            // Registered first, so the close entry is written whichever return path Main takes,
            // including every early return on failed validation.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);

            try
            {
                // A single SDK instance serves the whole run: it goes to the licence check, the
                // interactive form and EsecuzioneBatch, which logs in through it.
                ClsIntegrazioneSdk objSdk = new ClsIntegrazioneSdk();

                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                // Only the interactive branch uses this icon, passing it to the archiving form.
                System.Drawing.Icon ico = Properties.Resources.Barcode;

                string msgErrore = "";
                // Messages start as the error type; EsecuzioneBatch switches them to LOGGER just
                // before the unattended login.
                ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.ERROR;
                //Istanziamento del form di GESTIONE ARCHIVIAZIONE

                if (!ClsFramework.CreaConnessioneAlDb(true))
                {
                    // An invalid database configuration stops both modes before any argument is
                    // read, and even in batch mode it is reported through GeneraErrore, not
                    // through the batch log file.
                    ClsGestioneMessaggi.GeneraErrore(null, "", "File di configurazione per l'accesso al database non valido.", ClsStrutture.enumTipoErrore.BLOCCANTE);
                    Application.Exit();
                    return;
                }

                // A null array counts as no arguments, so it also selects interactive use.
                if (args == null || args.Length == 0)
                {
                    //verifica licenza
                    if (!LicenzaBarcodeValida(false, objSdk))
                        return;

                    //se non ci sono parametri entra in elaborazione semiautomatica permettendo login
                    if (!IstanziaFormLogin())
                        return;

                    //Apro il frame per elaborazione semiautomatica tramite barcode
                    Application.Run(new fmArchiviazioneConBarcode(ico, objSdk));
                }
                else
                {
                    //Elaborazione batch  
                    bFromSchedulazione = true;
                    string logErrori = "";
                    // Fills logErrori with the header and date; every later failure in this branch
                    // appends its cause to this text before writing it out.
                    InizializzaLogErroriLancioApplicazione(ref logErrori);

                    //capisco se arrivo come nel 2015 tramite serie di parametri o come nel 2016 tramite xml
                    string ext = Path.GetExtension(args[0].Trim());
                    bool bDaXml = false;
                    // Only the extension is compared, in lower case. For example 'avvio.XML' gives
                    // '.XML', which lowers to '.xml' and selects the XML path; any other first
                    // value, such as a user name, selects the positional form.
                    if (ext.ToLower() == ".xml")
                        bDaXml = true;
                    
                    if (bDaXml)
                    {
                        //Elaborazione batch con parametri passati tramite xml
                       
                        //Il primo parametro è il path dove risiede il file xml con tutti i parametri al suo interno
                        if (!File.Exists(args[0]))
                        {
                            // A missing parameter file is written to the log and ends the run
                            // without any message box.
                            logErrori += "Attenzione file dei parametri di avvio batch archiviazione tramite barcode non esistente o non raggiungibile";
                            ScriviLogErroriStartBatch(logErrori);
                            return; //INTERROMPE
                        }

                        parametri_barcode paramAvvio = null;
                        try
                        {
                            // The target type is given explicitly. A parse failure is caught right
                            // here and logged with the exception text, so it never reaches the
                            // outer handler.
                            paramAvvio = (parametri_barcode)ClsUtilityXml.DeSerializeFromFile(args[0], typeof(parametri_barcode));
                        }
                        catch (Exception ex)
                        {
                            logErrori += "Attenzione file dei parametri di avvio batch non corretto: " + ex.ToString();
                            ScriviLogErroriStartBatch(logErrori);
                            return; //INTERROMPE
                        }

                        // Validation also sets invio_email_probl_arch to S when it is null or not
                        // N, so the ToUpper call on it below never sees null. The other S/N fields
                        // are checked there too, so below they are compared case-insensitively
                        // with S, and 's' becomes true.
                        if (!ValidaArgomentiBatch(paramAvvio, ref msgErrore))
                        {
                            logErrori += msgErrore;
                            ScriviLogErroriStartBatch(logErrori);
                            return; //INTERROMPE
                        }

                        //verifica licenza
                        if (!LicenzaBarcodeValida(true, objSdk))
                            return;

                        //Parte l'elaborazione batch archiviazioni tramite barcode
                        if (!EsecuzioneBatch(objSdk, paramAvvio.utente, "", paramAvvio.cod_ditta,
                           paramAvvio.spezza_file.ToUpper() == "S",
                           paramAvvio.archivia_file.ToUpper() == "S",
                           paramAvvio.opzione_arch_se_file_presente,
                           paramAvvio.barcode_generici.ToUpper() == "S",
                           paramAvvio.barcode_personalizzati.ToUpper() == "S",
                           paramAvvio.salta_pagina_bianca.ToUpper() == "S",
                           paramAvvio.invio_email_probl_arch.ToUpper() == "S",
                           paramAvvio.cartella_input,
                           paramAvvio.cartella_di_lavoro,
                           paramAvvio.associazione_multicategoria.ToUpper() == "S",
                           logErrori, ref msgErrore))
                        {
                            // EsecuzioneBatch has already written its own log on failure, so this
                            // only ends Main; on success Main ends as well by falling through.
                            return;//INTERROMPE
                        }
                    }
                    else
                    {
                        //Elaborazione batch con parametri passati tramite linea di comando

                        //prima convalido gli argomenti in arrivo     
                        if (!ValidaArgomentiBatchOld_TramiteLineaDiComando(ref args, ref msgErrore))
                        {
                            // The positional check reports every problem it finds as one
                            // newline-separated text, and all of it goes into a single log file.
                            logErrori += msgErrore;
                            ScriviLogErroriStartBatch(logErrori);
                            return; //INTERROMPE
                        }

                        //verifica licenza
                        if (!LicenzaBarcodeValida(true, objSdk))
                            return;

                        //Parte l'elaborazione batch archiviazioni tramite barcode
                        bool bSkipBiancaSoloPerOpzBarGenerici_I = false;
                        // The twelfth value is optional. It is read only when at least 12 values
                        // exist, and a non-numeric value is swallowed and leaves false: '1' gives
                        // true, while '0' or 'x' give false.
                        if (args.Length > 11)
                        {
                            try
                            {
                                bSkipBiancaSoloPerOpzBarGenerici_I = (Convert.ToInt32(args[11]) == 1 ? true : false);
                            }
                            catch (Exception) { }
                        }


                        //Percorso da passare: se è indicato il percorso di ricerca file di archiviazione si usa quello
                        //  altrimenti si usa quello di lavoro
                        string pathInput = args[5];
                        // args[7] is used only as the fallback input folder; the work folder
                        // passed on is args[3].
                        string pathBaseLavoro = args[7];
                        string pathProcessamentoInterno = pathInput;
                        // An empty input-folder argument makes the batch use the args[7] folder as
                        // its input instead.
                        if (string.IsNullOrEmpty(pathInput))
                            pathProcessamentoInterno = pathBaseLavoro;


                        // In the call below, positions map as follows: 0 user, 1 password, 2
                        // company code, 3 work folder, 4 and 6 equal to 1 for splitting and
                        // archiving, 8 this option, 9 and 10 equal to 1 for generic and custom
                        // barcodes, and 11 for skipping blank pages; mail and multi-category are
                        // passed as false.
                        opzioniArchSeFilePresente nOpzArchivazionePresente = opzioniArchSeFilePresente.NON_ARCHIVIARE;
                        // The validator has already checked args[8] as numeric. Values other than
                        // 0, 1 and 2 keep the NON_ARCHIVIARE default, so 5 gives NON_ARCHIVIARE.
                        switch (Convert.ToInt32(args[8]))
                        {
                            case 0:
                                nOpzArchivazionePresente = opzioniArchSeFilePresente.NON_ARCHIVIARE;
                                break;
                            case 1:
                                nOpzArchivazionePresente = opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE;
                                break;
                            case 2:
                                nOpzArchivazionePresente = opzioniArchSeFilePresente.AGGIUNGI_FILE;
                                break;
                        }

                        //parameri Batch
                        if (!EsecuzioneBatch(objSdk, args[0], args[1], args[2], (Convert.ToInt32(args[4]) == 1 ? true : false), (Convert.ToInt32(args[6]) == 1 ? true : false)
                                            , nOpzArchivazionePresente
                                            , (Convert.ToInt32(args[9]) == 1 ? true : false), (Convert.ToInt32(args[10]) == 1 ? true : false), bSkipBiancaSoloPerOpzBarGenerici_I, false/*mantenuto per compatibilità ma sempre false*/,
                                            pathProcessamentoInterno, args[3], false/*mantenuto per compatibilità ma sempre false*/,
                                            logErrori, ref msgErrore))
                        {
                            // Same handling as the XML branch: any failure has already been logged
                            // by EsecuzioneBatch.
                            return;//INTERROMPE
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Catches anything not handled above, in either mode, and reports it as a blocking
                // error with the full exception text.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        //Generico Handler per Form termina
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            // Runs at process end in both modes; bFromSchedulazione tells InsertLogChiudi whether
            // the run was driven by arguments.
            ArchConBarcode.InsertLogChiudi(bFromSchedulazione);
        }

        /// <summary>
        /// Returns false when the SDK reports that this machine lacks the BARCODEREADER module. In
        /// batch mode it writes its own log file; in interactive mode it shows a blocking error.
        /// Either way Main simply returns.
        /// </summary>
        private static bool LicenzaBarcodeValida(bool bBatch, ClsIntegrazioneSdk objSdk)
        {
            //verifica licenza
            if (!objSdk.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.BARCODEREADER))
            {
                string msgErrore = "La macchina non possiede la licenza per l'acquisizione tramite barcode";
                if (bBatch)
                {
                    // A fresh log is started here, so any text the caller has already gathered is
                    // not part of this file.
                    string logErrori = "";
                    InizializzaLogErroriLancioApplicazione(ref logErrori);
                    logErrori += msgErrore;
                    ScriviLogErroriStartBatch(logErrori);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErrore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                }
                return false;
            }
            return true;
        }

        /// <summary>
        /// Replaces the caller's text rather than appending to it. The result is the header line,
        /// then 'Data: ' with the date from GetDataEstesa, then two line breaks, so later messages
        /// start after a blank line.
        /// </summary>
        private static void InizializzaLogErroriLancioApplicazione(ref string logErrori)
        {
            //variabile logerrori viene inizializzata per accogliere eventuali errori riscontrati in fase di avvio applicazioni
            logErrori = "LOG DELLE CAUSE ELABORAZIONE BATCH NON LANCIATA CORRETTAMENTE" + Environment.NewLine;
            string data = "";
            string ora = "";

            //Prendo la data e ora estesa
            ClsIntegrazioneSdk.GetDataEstesa(ref data, ref ora);
            logErrori += "Data: " + data + string.Concat(Enumerable.Repeat<string>(Environment.NewLine, 2));
        }

        /// <summary>
        /// Writes the whole text to a file named ErroriStartBatch_ plus the formatted system date,
        /// inside the log folder under the application path. If the SDK reports a write error, that
        /// error is shown as a blocking message instead.
        /// </summary>
        private static void ScriviLogErroriStartBatch(string logErrori)
        {
            string msgErrore = "";
            ClsIntegrazioneSdk.ScriviFile(Path.Combine(ClsIntegrazioneSdk.PathApplicazione, ClsIntegrazioneSdk.GetCartellaLog),
                                          "ErroriStartBatch_" + ClsIntegrazioneSdk.GetDataSistemaFormattata() + ".txt", logErrori, false, ref msgErrore);

            // Text made only of spaces counts as no error.
            if (msgErrore.Trim() != "")
                ClsGestioneMessaggi.GeneraErrore(null, "", msgErrore, ClsStrutture.enumTipoErrore.BLOCCANTE);
        }

        #region PROCEDURE PRIVATE

        /// <summary>
        /// Runs every check and appends one newline-prefixed message per failure, so the log lists
        /// all problems together; it returns true only when no message was added. Directory.Exists
        /// returns false for a null folder, which gives a message. A null S/N field, however, makes
        /// ToUpper throw, and the catch replaces everything collected with that exception text.
        /// </summary>
        private static bool ValidaArgomentiBatch(parametri_barcode paramAvvio, ref string msgErrore)
        {
            //Valido i parametri passati per avvio del batch
            try
            {
                msgErrore = "";

                if (!Directory.Exists(paramAvvio.cartella_input))
                    msgErrore += Environment.NewLine + "Il percorso della cartella di input (nel file dei parametri di avvio batch): '" + paramAvvio.cartella_input + "' non è esistente/raggiungibile";
                if (!Directory.Exists(paramAvvio.cartella_di_lavoro))
                    msgErrore += Environment.NewLine + "Il percorso della cartella di lavoro (nel file dei parametri di avvio batch): '" + paramAvvio.cartella_di_lavoro + "' non è esistente/raggiungibile";
                if (paramAvvio.spezza_file.ToUpper() != "S" && paramAvvio.spezza_file.ToUpper() != "N")
                    msgErrore += Environment.NewLine + "Il parametro di spezza file (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli"; 
                if (paramAvvio.archivia_file.ToUpper() != "S" && paramAvvio.archivia_file.ToUpper() != "N")
                    msgErrore += Environment.NewLine + "Il parametro di archiviazione file (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli"; 
                if (paramAvvio.barcode_generici.ToUpper() != "S" && paramAvvio.barcode_generici.ToUpper() != "N")
                    msgErrore += Environment.NewLine + "Il parametro barcode generici (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli"; 
                if (paramAvvio.barcode_personalizzati.ToUpper() != "S" && paramAvvio.barcode_personalizzati.ToUpper() != "N")
                    msgErrore += Environment.NewLine + "Il parametro barcode personalizzati (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli"; 
                if (paramAvvio.salta_pagina_bianca.ToUpper() != "S" && paramAvvio.salta_pagina_bianca.ToUpper() != "N")
                    msgErrore += Environment.NewLine + "Il parametro salta pagina bianca (nel file dei parametri di avvio batch) ammette solo valori S o N; modificare il valore assegnatogli"; 
                // Rejects the case where both flags are S; both set to N is allowed.
                if (paramAvvio.barcode_generici.ToUpper() == "S" && paramAvvio.barcode_personalizzati.ToUpper() == "S")
                    msgErrore += Environment.NewLine + "Il flag barcode generici e quello dei barcode personalizzati sono mutuamente esclusivi; solo uno dei 2 può avere il valore S";

                //Se non specificato per default scatta l'invio della mail in caso di anomalie
                if (paramAvvio.invio_email_probl_arch == null || paramAvvio.invio_email_probl_arch.ToUpper() != "N")
                    paramAvvio.invio_email_probl_arch = "S";

                // The mail default above is applied before this test, so it changes paramAvvio
                // even when validation fails. Null or 'yes' become S, while 'n' stays as given and
                // later reads as N.
                if (msgErrore != "")
                    return false;

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Checks the positional arguments and cleans two path arguments in place. More than 12
        /// values fail at once. Fewer than 11 make an index access throw, and the catch returns
        /// false with the exception text. The remaining checks all run, and their messages
        /// accumulate line by line.
        /// </summary>
        private static bool ValidaArgomentiBatchOld_TramiteLineaDiComando(ref string[] args, ref string msgErrore)
        {
            //Valido gli argomenti di avvio nel caso di apertura applicazione passando i parametri da linea di comando
            try
            {
                msgErrore = "";

                //Parametri lanciata l'apertura da batch
                //1) 12 parametri
                if (args.Length > 12)
                {
                    msgErrore += Environment.NewLine + "Numero di parametri da riga di comando per esecuzione batch non corretto";
                    return false;
                }

                //2) Bonifico il percorso impostato in input
                args[3] = args[3].Replace("\"", "").Replace("”", "").Replace("“", "");
                //Parametri non corretti
                if (!Directory.Exists(args[3]))
                    msgErrore += Environment.NewLine + "Il quarto parametro, la cartella di lavoro " + args[3] + " non è esistente/raggiungibile";

                //Devo capire il tipo di impostazione del path batch o creazione automatica in subfolder di default
                int nModoCreazioneCartellaTemp = 0;
                // A failed parse leaves 0, so bScegliPath is false and args[6] is then checked as
                // well.
                if (!Int32.TryParse(args[4], out nModoCreazioneCartellaTemp))
                    msgErrore += Environment.NewLine + "Il quinto parametro deve essere numerico";
                // When args[4] is 1, args[6] is not checked below.
                bool bScegliPath = (nModoCreazioneCartellaTemp == 1);

                //3) Bonifico il percorso impostato in input
                args[5] = args[5].Replace("\"", "").Replace("”", "").Replace("“", "");
                // args[5] has just been stripped of straight and curly double quotes, as args[3]
                // was. The writes go into the array Main holds, so Main later uses the cleaned
                // paths: “C:\in” becomes C:\in.
                if (!Directory.Exists(args[5]))
                    msgErrore += Environment.NewLine + "Il sesto parametro, la cartella di input " + args[5] + " non è esistente/raggiungibile";

                //nel caso l'utente scelga il percorso di esportazione manuale, il cartella in questo caso viene ignorata
                int nCartellaTemp = 0;
                if (!bScegliPath && !Int32.TryParse(args[6], out nCartellaTemp))
                    msgErrore += Environment.NewLine + "Il settimo parametro deve essere numerico";

                //4) Controllo il parametro dell'opzione di archiviazione se il file è già presente
                int nAttivaModuloTemp = 0;
                if (!Int32.TryParse(args[8], out nAttivaModuloTemp))
                    msgErrore += Environment.NewLine + "Il nono parametro deve essere numerico";

                //5) Controllo il parametro da avviare Archiviazioni barcode GENERICHE
                int nArchiviazioneBarcodeGenericiTemp = 0;
                if (!Int32.TryParse(args[9], out nArchiviazioneBarcodeGenericiTemp))
                    msgErrore += Environment.NewLine + "Il decimo parametro deve essere numerico";

                //6) Controllo il parametro da avviare Archiviazioni barcode PERSONALIZZATI
                int nArchiviazioneBarcodePersonalizzatiTemp = 0;
                if (!Int32.TryParse(args[10], out nArchiviazioneBarcodePersonalizzatiTemp))
                    msgErrore += Environment.NewLine + "L' undicesimo parametro deve essere numerico";

                // The pair is rejected only when both values are exactly 1; other numbers such as
                // 2 pass, and Main reads them as false.
                if (nArchiviazioneBarcodeGenericiTemp == 1 && nArchiviazioneBarcodePersonalizzatiTemp == 1)
                    msgErrore += Environment.NewLine + "Solo uno tra archiviazione tramite barcode generici e personalizzati può essere settato";

                if (msgErrore != "")
                    return false;

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Application.Run blocks until the login form closes. Success is judged only by
        /// ClsFramework.Login being non-blank afterwards, and Main then starts a second message
        /// loop for the archiving form.
        /// </summary>
        private static bool IstanziaFormLogin()
        {
            Application.Run(new FrmLogin(true));
            if (ClsFramework.Login.Trim() == "")
                return false;
            return true;
        }

        /// <summary>
        /// Switches messages to the logger and clears earlier errors. It then logs in through the
        /// SDK with the given user and company and runs the barcode archiving before returning. It
        /// returns true once the archiving returns, and false on a login failure or any exception.
        /// In both failure cases it writes the caller's log text plus the cause to file. logErrori
        /// is a value copy, so text appended here does not reach Main.
        /// </summary>
        private static bool EsecuzioneBatch(ClsIntegrazioneSdk objSdk, string utente, string password, string codiceDitta,
                                                  bool bSpezzaFile, bool bArchiviazione, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, bool bSaltaPaginabianca, 
                                                  bool bInvioEmail,
                                                  string pathInput, string pathBaseLavoro, bool bAssociazioneMulticategoria,
                                                  string logErrori, ref string msgErrore)
        {
            //Apertura applicazione da remoto
            try
            {
                //Parte l' archiviazione tramite barcode 
                ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.LOGGER;
                ClsIntegrazioneSdk.AzzeraListaMessaggiErrore();

                string codDittaEffettivaOpaerta = "";
                bool bLoginSapExtraTipo = false;
                //Effettua login automatica
                if (!objSdk.LoginBusinessFile(codiceDitta, utente, password, false, ref bLoginSapExtraTipo, ref codDittaEffettivaOpaerta, false))
                {
                    // When the login call sets bLoginSapExtraTipo, the log says the user lacks
                    // rights in the company code the call actually opened; otherwise a generic
                    // validation failure is logged.
                    if (bLoginSapExtraTipo)
                        logErrori += "L'utente " + utente + " non ha diritti d'accesso nella ditta " + codDittaEffettivaOpaerta;
                    else
                        logErrori += "Errore in fase di validazione login";
                    ScriviLogErroriStartBatch(logErrori);
                    return false; 
                }

                // A new ArchConBarcode is built for each run. In this call the work folder comes
                // before the input folder, the reverse of EsecuzioneBatch's own parameter order.
                new ArchConBarcode(true, objSdk).ArchiviazioneTramiteBarcode(bSpezzaFile, bArchiviazione, nSostituisciIlFileSePresente, bArchiviazioneBarcodeGenerici, bArchiviazioneBarcodePersonalizzati,
                    bSaltaPaginabianca, pathBaseLavoro, pathInput, bInvioEmail, 0, bAssociazioneMulticategoria);

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                ScriviLogErroriStartBatch(logErrori + msgErrore);
                return false; //INTERROMPE 
            }
        }

        #endregion
    }
}
