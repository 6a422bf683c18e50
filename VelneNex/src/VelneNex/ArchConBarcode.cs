/*
 * Splits scanned multi-document files at pages that carry a barcode, then archives each resulting
 * file in the document system according to what its barcode encodes. ArchiviazioneTramiteBarcode
 * drives a run. It prepares a folder named after the system date, optionally runs SpezzaFiles over
 * the input folder, and then runs ArchiviazioneAutomatica over the split output, or over the input
 * itself when splitting is off. Both phases read through a BarcodeReader from
 * InizializzaBarcodeReader, which also refreshes the shared percTolleranza and numMaxPagine
 * fields. Each phase fills per-file log text returned by ref, which the driver writes to log files
 * and may mail.
 */
using System;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Data.OleDb;
using System.Linq;
using Vintasoft.Barcode;
using Vintasoft.Barcode.GS1;
using SytaVan;
using IntegrazioneSdk;
using GestoreFramework;
using Utility;

namespace VelneNex
{
    /// <summary>
    /// Keeps one run's settings as instance state: the batch flag, the SDK handle, the confidence
    /// tolerance and the page threshold. The SDK object given to the constructor backs the lookups,
    /// file moves, deletions and archiving calls, and several calls pass the static LoginBF and
    /// DittaBF values of ClsIntegrazioneSdk alongside it.
    /// </summary>
    public class ArchConBarcode
    {

        #region costanti

        /// <summary>
        /// Subfolder names created under the dated work folder by GetCartelleDiLavoro: split
        /// output, originals that were fully split or copied, excluded originals, logs, and files
        /// that could not be archived.
        /// </summary>
        private const string CARTELLA_SPEZZATI = "Spezzati";
        private const string CARTELLA_LAVORATI = "Lavorati";
        private const string CARTELLA_ESCLUSI = "Esclusi";
        private const string CARTELLA_LOG = "Log";
        private const string CARTELLA_ARCHIVIATI = "Archiviati";
        private const string CARTELLA_NON_ARCHIVIATI = "NonArchiviati";

        /// <summary>
        /// Log file names written into the Log subfolder when the SDK asks for separate files. The
        /// numeric prefixes make a name-sorted listing follow the order in which a run writes them.
        /// FILE_ERRORI_BLOCCANTI gets a date suffix when no Log folder is available.
        /// </summary>
        private const string FILE_ERRORI_BLOCCANTI = "ErroriBloccanti.txt";
        private const string FILE_LAVORATI = "1. Lavorati.txt";
        private const string FILE_ESCLUSI = "2. Esclusi.txt";
        private const string FILE_SUPERANO_MA_NUM_PAGINE = "3. SuperanoMaxNumPagine.txt";
        private const string FILE_ARCHIVIATI = "4. Archiviati.txt";
        private const string FILE_NON_ARCHIVIATI = "5. NonArchiviati.txt";
        /// <summary>
        /// BarcodeLog.txt replaces the numbered files when objSdk.ScriviUnicoFile returns true for
        /// the current login and company, and each section of a run is appended to it in turn.
        /// MessaggiSistema.txt receives SDK messages in batch runs after
        /// SettaTipoErroriBusinessFileALog.
        /// </summary>
        private const string FILE_LOG_TOTALE = "BarcodeLog.txt";
        private const string FILE_MSG_BUSINESSFILE = "MessaggiSistema.txt";

        private const string PID = "<PRODUCT_ID>";

        /// <summary>
        /// IsFilePdf compares this against the lower-cased extension, so .PDF and .Pdf files also
        /// take the page-by-page path.
        /// </summary>
        private const string ESTENSIONE_PDF = ".pdf";

        private const string CRC = "<CRC_KEY>";

        /// <summary>
        /// When bBatch is true, no progress or message-box event is raised, and the flag that
        /// ScriviLogErroriBloccanti calls bApriFile is passed as false. numMaxPagine is only a
        /// reporting threshold. At 0 the over-limit log stays empty, and no file is ever rejected
        /// for its length.
        /// </summary>
        private bool bBatch = false;
        private short numMaxPagine = 0;
        /// <summary>
        /// Selects the warning text that GestioneCancellazioneSpezzatureFile logs when it discards
        /// a file's partial splits: a failed PDF creation, or a page holding more than one accepted
        /// barcode.
        /// </summary>
        private enum causeCancellazioneFileSpezzati
        {
            MANCATA_SPEZZATURA,
            PIU_BARCODE_IN_PAGINA
        }
        /// <summary>
        /// A newline, a rule of 60 dashes, then a newline. It is appended after every log entry and
        /// section header, so entries stay apart in both the numbered logs and the combined log.
        /// </summary>
        private static readonly string SEPARATORE_LOG = System.Environment.NewLine +
                                                        "------------------------------------------------------------" +
                                                        System.Environment.NewLine;

        #endregion

        #region variabili

        /// <summary>
        /// Public, so callers can reach the same SDK instance this class uses for its lookups, file
        /// moves, deletions and archiving.
        /// </summary>
        public ClsIntegrazioneSdk objSdk;
        /// <summary>
        /// Minimum confidence a read barcode must reach. It starts at 101 and is overwritten by
        /// InizializzaBarcodeReader from the SDK settings at the start of each phase.
        /// VerificaPresenzaBarcodeValidi drops any barcode whose library confidence is below it.
        /// </summary>
        private double percTolleranza = 101d;

        #endregion

        #region eventi

        /// <summary>
        /// Raised with progress text only when bBatch is false. It is invoked without a null check,
        /// so an interactive caller must subscribe before starting a run.
        /// </summary>
        public delegate void StatoElaborazioneHandler(string testo);
        public event StatoElaborazioneHandler StatoElaborazione;

        /// <summary>
        /// Shows user-facing messages in interactive mode, such as an empty input folder or a
        /// split-count mismatch. Like StatoElaborazione, it needs a handler whenever bBatch is
        /// false.
        /// </summary>
        public delegate void MsgBoxHandler(string testo);
        public event MsgBoxHandler UIMsgBox;

        #endregion


        #region metodi

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="bBatch"></param>
        /// <param name="objSdk"></param>
        public ArchConBarcode(bool bBatch, ClsIntegrazioneSdk objSdk)
        {
            // Stores the mode and the SDK handle first, because every later method reads them. The
            // barcode library registration below runs once per instance, before any reader is
            // built in InizializzaBarcodeReader.
            this.bBatch = bBatch;
            this.objSdk = objSdk;

            // Calls the SDK's TabellaEsistente with the CRC constant. The boolean it returns is
            // discarded, and construction continues either way.
            objSdk.TabellaEsistente(CRC);

            // Registrazione VintaSoft
            string NomeUtente = "Example Company";
            string Email = "licenze@company.example";
            string ChiaveOrdinatiNuova = "<VINTASOFT_LICENSE_KEY>";

            // si aggiunge una chiave supplementare se il SO è un server
            if (clsUtilitySecurity.checkOperatingSystemServer())
            {
                // On a server operating system both the email and the key are replaced before
                // registration, while the user name stays the same.
                Email = "company.example";
                ChiaveOrdinatiNuova = "<VINTASOFT_SERVER_LICENSE_KEY>";
            }

            // Registers the credentials in VintaSoft's global settings. The readers created later
            // by InizializzaBarcodeReader run under this registration.
            BarcodeGlobalSettings.RegisterBarcodeReader(NomeUtente, Email, ChiaveOrdinatiNuova);

        }



        /// <summary>
        /// Fa delle validazioni pre caricamento elaborazione da maschera
        /// </summary>
        /// <param name="bSpezza"></param>
        /// <param name="bArchivia"></param>
        /// <param name="cartellaBaseLavoro"></param>
        /// <param name="cartellaInput"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool ValidateUIPreElaborazione(bool bSpezza, bool bArchivia, string cartellaBaseLavoro, string cartellaInput, ref string msgErrore)
        {
            // Clears the message first, so a true result always comes with an empty string. The
            // checks run in order: at least one operation, then the base folder, then the input
            // folder. The first failure sets the text and returns false; for example, both flags
            // false returns false without touching the disk.
            msgErrore = "";

            if (!bSpezza && !bArchivia)
            {
                msgErrore = "Scegliere almeno un tipo d'operazione da eseguire tra spezza file ed archiviazione file";
                return false;
            }

            if (!Directory.Exists(cartellaBaseLavoro))
            {
                msgErrore = "La cartella di base: " + cartellaBaseLavoro + " non è esistente/raggiungibile";
                return false;
            }

            if (!Directory.Exists(cartellaInput))
            {
                msgErrore = "La cartella di input: " + cartellaInput + " non è esistente/raggiungibile";
                return false;
            }

            return true;
        }


        /// <summary>
        /// Ottiene e setta i percorsi per Barcode
        /// </summary>
        /// <param name="cartellaBase"></param>
        /// <param name="bCartellaBaseDaRegistroBF"></param>
        /// <param name="cartellaInizioSpezzamento"></param>
        /// <param name="bCartellaSpezzamentoDaRegistroBF"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool GetCartelleBarcode(ref string cartellaBase, ref bool bCartellaBaseDaRegistroBF, ref string cartellaInizioSpezzamento, ref bool bCartellaSpezzamentoDaRegistroBF, ref string msgErrore)
        {
            // Reads the base and splitting folders saved for the current login and company. The
            // two bool refs report, per folder, the DaRegistroBF flag the SDK returns. msgErrore
            // is not filled, so a false result carries no detail.
            if (!objSdk.GetCartellePerBarcodeUtente(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF, ref cartellaBase, ref bCartellaBaseDaRegistroBF, ref cartellaInizioSpezzamento, ref bCartellaSpezzamentoDaRegistroBF))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// documenti serie alfanumerica
        /// </summary>
        /// <returns></returns>
        public bool SerieDoc3Char()
        {
            // Tells the DOC_MAG, ORDINI and CRM_OFFERTE decoding which layout to use. True means a
            // two-digit year followed by a three-character series. False means a four-digit year
            // followed by a one-character series.
            return objSdk.BarcodeUtilizzaSerieTreCaratteri;
        }

        /// <summary>
        /// Setta i percorsi per Barcode
        /// </summary>
        /// <param name="bPerUtente"></param>
        /// <param name="bPerUtenteDitta"></param>
        /// <param name="cartellaBase"></param>
        /// <param name="cartellaInizioSpezzamento"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool SettaCartelleBarcode(bool bPerUtente, bool bPerUtenteDitta, string cartellaBase, string cartellaInizioSpezzamento, ref string msgErrore)
        {
            // Saves the two folders through the SDK, either for the user alone or for the user and
            // company, depending on the flags. msgErrore is not filled here, so a false result
            // carries no detail.
            if (!objSdk.AssociaCartellePerBarcodeAUtente(ClsIntegrazioneSdk.LoginBF, bPerUtente, bPerUtenteDitta, ClsIntegrazioneSdk.DittaBF, cartellaBase, cartellaInizioSpezzamento))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Effettua le operazioni di archiviazione automatica di file tramite barcode
        /// </summary>
        /// <param name="bSpezzaFile"></param>
        /// <param name="bArchiviazione"></param>
        /// <param name="nSostituisciIlFileSePresente">se true, se c'è già un file archiviato automaticamente lo sostituisc</param>
        /// <param name="bArchiviazioneBarcodeGenerici"></param>
        /// <param name="bArchiviazioneBarcodePersonalizzati"></param>
        /// <param name="bsaltaPaginaBianca"></param>
        /// <param name="cartellaBaseLavoro"></param>
        /// <param name="cartellaInput"></param>
        /// <param name="bInvioEmailProblemi"></param>
        /// <param name="numFilesPrevisti"></param>
        public bool ArchiviazioneTramiteBarcode(bool bSpezzaFile, bool bArchiviazione, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, bool bsaltaPaginaBianca, string cartellaBaseLavoro, string cartellaInput, bool bInvioEmailProblemi, int numFilesPrevisti, bool ArchiviazioneMultipla)
        {
            // All log buffers start empty. The phase methods fill the dettaglio* strings, and
            // IsNullOrEmpty checks on them later decide which logs are written and attached.
            // cartellaLog stays empty until GetCartelleDiLavoro sets it, which makes
            // ScriviLogErroriBloccanti fall back to the application log folder when a run fails
            // early.
            string erroriBloccanti = "";
            string erroreBloccante = "";
            string logFileTot = "";
            string logFileLavorati = "";
            string logFileScartati = "";
            string dettaglioScartati = "";
            string logFileArchiviati = "";
            string dettaglioArchiviati = "";
            string logFileNonArchiviati = "";
            string dettaglioNonArchiviati = "";
            string logFileSuperanoNumMaxPagine = "";
            string dettaglioSuperanoNumMaxPagine = "";
            string dataOraIni = "";
            string msgErrore = "";
            string cartellaSpezzati = "";
            string cartellaLavorati = "";
            string cartellaEsclusi = "";
            string cartellaLog = "";
            string cartellaNonArchiviati = "";
            string cartellaDaProcessare = "";
            // Collects only log paths that report problems: excluded files, files over the page
            // limit, and files not archived. The closing mail goes out only if this list is
            // non-empty and mailing was requested.
            List<string> fileDaAllegare = new List<string>();

            try
            {
                // The finally block raises the closing status, so every return path in interactive
                // mode ends with the same final message, early returns included.
                if (!bBatch)
                {
                    StatoElaborazione("Inizio elaborazione");
                }

                // reperisce   la data
                ClsIntegrazioneSdk.GetDataEstesa(ref dataOraIni, ref msgErrore);

                // il controllo deve essere fatto all'inizion, oppure occorre modificare il codice in Schedulazione perché la riga'di intestazione della mail di escezioni sarebbe errata perché precede quella del LOG di errore
                if (Directory.GetFiles(cartellaInput).Length == 0)
                {
                    // Counts every top-level file, including those that TogliFileEsclusi removes
                    // later. A folder holding only such files therefore passes this check and goes
                    // on with nothing to process. A truly empty folder returns false before any
                    // work folder or log is created.
                    if (!bBatch)
                    {
                        UIMsgBox("Nella cartella di input non sono presenti files" + Environment.NewLine + "Elaborazione terminata");
                    }
                    return false;
                }

                // log degli erroi bloccanti
                erroriBloccanti = "LOG DELLE CAUSE ELABORAZIONE NON CONCLUSA CORRETTAMENTE" + Environment.NewLine;

                // The blocking-error text is built up front but written only if a step fails. Each
                // failure appends its own detail and passes the whole text to
                // ScriviLogErroriBloccanti before returning false.
                erroriBloccanti += "Data: " + dataOraIni;
                erroriBloccanti += SEPARATORE_LOG;
                
                // ottiene i riferimenti alle cartelle di lavori
                if (!GetCartelleDiLavoro(bSpezzaFile, bArchiviazione, cartellaBaseLavoro, ref cartellaSpezzati, ref cartellaLavorati, ref cartellaEsclusi, ref cartellaLog, ref cartellaNonArchiviati, ref msgErrore))
                {
                    // When the folders cannot be prepared, cartellaLog may still be empty. The
                    // blocking log then goes to the application log folder under a date-stamped
                    // name.
                    erroreBloccante = "Cartelle di lavoro non correttamente create/trovate, dettaglio errore:\t" + msgErrore;

                    erroriBloccanti += erroreBloccante;
                    ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, "", "", "", !bBatch, bInvioEmailProblemi, ref msgErrore);
                    return false;
                }

                // verifica mappatura sia per input che per output
                if (!bArchiviazioneBarcodePersonalizzati)
                {
                    // Skipped for personalized barcodes. Inside this branch the argument reduces
                    // to !bArchiviazioneBarcodeGenerici, so in generic mode the call performs no
                    // checks and returns true. For example, generic=true with personalized=false
                    // passes false.
                    if (!TestMappaturaBusiness(!bArchiviazioneBarcodeGenerici && !bArchiviazioneBarcodePersonalizzati, ref msgErrore))
                    {
                        erroreBloccante = "Verifica mappatura con gestionale non correttamente avvenuta, dettaglio errore:\t" + msgErrore;
                        erroriBloccanti += erroreBloccante;
                        ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, "", "", "", !bBatch, bInvioEmailProblemi, ref msgErrore);
                        return false;
                    }
                }

                // REGISTRO MESSAGGI SISTEMA SU FILE
                if (bBatch)
                {
                    // Batch only. SDK messages are redirected to MessaggiSistema.txt in the Log
                    // folder. The message type is a static setting, so it stays in effect for
                    // later calls in the same process.
                    SettaTipoErroriBusinessFileALog(Path.Combine(cartellaLog, FILE_MSG_BUSINESSFILE));
                }

                // Set once the splitting section has written the combined log. Archiving then
                // passes !bFinitoScriviInUnicoFileFile, so only the first section to write that
                // file passes the true flag.
                bool bFinitoScriviInUnicoFileFile = false;


                // spezzamento File Mixed
                if (bSpezzaFile)
                {
                    if (!bBatch)
                    {
                        StatoElaborazione("Spezzamento file in corso...");
                    }

                    // log files lavorati
                    logFileTot = "LOG DEI FILE TRATTATI IN FASE DI SPEZZAMENTO FILE" + Environment.NewLine;
                    // Headers are built before splitting starts so the start time precedes the
                    // per-file lines. The end time is added after SpezzaFiles returns.
                    logFileTot += "Data inizio: " + dataOraIni;
                    logFileTot += SEPARATORE_LOG;
                    logFileTot += "I file trattati sono stati spostati nella cartella: " + cartellaLavorati + Environment.NewLine;
                    logFileTot += "La cartella dei file da processare è: " + cartellaSpezzati + Environment.NewLine + Environment.NewLine;

                    // log files scartati
                    logFileScartati = "LOG DEI FILE SCARTATI IN FASE DI SPEZZAMENTO FILE" + Environment.NewLine;
                    logFileScartati += "Data inizio: " + dataOraIni;
                    logFileScartati += SEPARATORE_LOG;
                    logFileScartati += "I file scartati sono stati spostati nella cartella: " + cartellaEsclusi +
                                       string.Concat(Enumerable.Repeat(Environment.NewLine, 3).ToArray<string>());

                    // log files che superano il numero massimo pagine
                    logFileSuperanoNumMaxPagine = "LOG DEI FILE CHE SUPERANO IL NUMERO MASSIMO DI PAGINE" + Environment.NewLine;
                    logFileSuperanoNumMaxPagine += "Data inizio: " + dataOraIni;
                    logFileSuperanoNumMaxPagine += SEPARATORE_LOG;
                    logFileSuperanoNumMaxPagine += "I seguenti file non sono stati scartati ma superano il numero massimo di pagine: " +
                                                   string.Concat(Enumerable.Repeat(Environment.NewLine, 3).ToArray<string>());

                    // SpezzaFiles returns false only when the barcode reader cannot be
                    // initialized. Problems with single files are logged and the loop moves on.
                    // The three detail buffers it fills decide which log files exist afterwards.
                    if (!SpezzaFiles(cartellaInput,
                                     cartellaSpezzati,
                                     cartellaLavorati,
                                     cartellaEsclusi,
                                     bArchiviazioneBarcodePersonalizzati,
                                     bsaltaPaginaBianca,
                                     ref erroreBloccante,
                                     ref logFileLavorati,
                                     ref dettaglioScartati,
                                     ref dettaglioSuperanoNumMaxPagine))
                    {
                        erroriBloccanti += erroreBloccante;
                        ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, "", "", "", !bBatch, bInvioEmailProblemi, ref msgErrore);
                        return false;
                    }

                    // aggiunge la data di fine al log files lavorati
                    ClsIntegrazioneSdk.GetDataEstesa(ref dataOraIni, ref msgErrore);
                    // dataOraIni was just refreshed and now holds the end time. The same variable
                    // is reused, so each "Data fine" shows when this phase completed.
                    logFileTot += logFileLavorati;
                    logFileTot += SEPARATORE_LOG;
                    logFileTot += "Data fine: " + dataOraIni;
                    logFileTot += SEPARATORE_LOG;

                    // aggiunge la data di fine al log files scartati
                    logFileScartati += dettaglioScartati;
                    logFileScartati += SEPARATORE_LOG;
                    logFileScartati += "Data fine: " + dataOraIni;
                    logFileScartati += SEPARATORE_LOG;

                    // aggiunge la data di fine al log files che superano il numero massimo pagine
                    logFileSuperanoNumMaxPagine += dettaglioSuperanoNumMaxPagine;
                    logFileSuperanoNumMaxPagine += SEPARATORE_LOG;
                    logFileSuperanoNumMaxPagine += "Data fine: " + dataOraIni;
                    logFileSuperanoNumMaxPagine += SEPARATORE_LOG;

                    // scrive su file
                    if (!objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                    {
                        // Separate-file mode. The processed log is written only when at least one
                        // file was split or copied, and the excluded and over-limit logs only when
                        // they have entries. Only those last two are queued as mail attachments.
                        if (!string.IsNullOrEmpty(logFileLavorati))
                        {
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LAVORATI, logFileTot, !bBatch, ref msgErrore);
                        }
                        if (!string.IsNullOrEmpty(dettaglioScartati))
                        {
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_ESCLUSI, logFileScartati, !bBatch, ref msgErrore);
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_ESCLUSI));
                        }
                        if (!string.IsNullOrEmpty(dettaglioSuperanoNumMaxPagine))
                        {
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_SUPERANO_MA_NUM_PAGINE, logFileSuperanoNumMaxPagine, !bBatch, ref msgErrore);
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_SUPERANO_MA_NUM_PAGINE));
                        }
                    }
                    else
                    {
                        // Combined mode. The three sections are appended to BarcodeLog.txt in
                        // order: the first write passes true and the next two pass false. The
                        // combined file is attached to the mail only when some file was excluded;
                        // over-limit entries alone do not add it.
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileTot, false, true, ref msgErrore);
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileScartati, false, false, ref msgErrore);
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileSuperanoNumMaxPagine, false, false, ref msgErrore);

                        bFinitoScriviInUnicoFileFile = true;

                        if (!string.IsNullOrEmpty(dettaglioScartati))
                        {
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_LOG_TOTALE));
                        }
                    }

                    // Per il processing di archiviazione la cartella va impostata a sotto cartella spezzati
                    cartellaDaProcessare = cartellaSpezzati;

                    // controlla se il numero dei files prodotto dalla funzione Spezza è congruente con il numero previsto
                    if (!bBatch && numFilesPrevisti > 0)
                    {
                        // Counts everything now in Spezzati, including files left by earlier runs
                        // on the same day, because the folder is named by date. For example, 3
                        // expected and 5 found shows a message, and nothing is undone.
                        int NumFiles = Directory.GetFiles(cartellaSpezzati).Count();

                        if (NumFiles != numFilesPrevisti)
                        {
                            UIMsgBox("Il numero di file generati dalla fase di spezzamento (" + NumFiles + ") differisce da quelli previsti (" + numFilesPrevisti + ")");
                        }
                    }
                }
                else
                {
                    // Per il processing di archiviazione la cartella va impostata a quella iniziale
                    cartellaDaProcessare = cartellaInput;
                }


                // archiviazione File Mixed
                if (bArchiviazione)
                {
                    // The archiving phase takes its own start time, after splitting has finished.
                    if (!bBatch)
                    {
                        StatoElaborazione("Archiviazione file in corso...");
                    }

                    // reperisce la data
                    ClsIntegrazioneSdk.GetDataEstesa(ref dataOraIni, ref msgErrore);

                    // log files archiviati
                    logFileArchiviati = "LOG DEI FILE ARCHIVIATI IN FASE DI ARCHIVIAZIONE FILE" + Environment.NewLine;
                    logFileArchiviati += "Data inizio: " + dataOraIni;
                    logFileArchiviati += SEPARATORE_LOG;

                    // log files non archiviati
                    logFileNonArchiviati = "LOG DEI FILE NON ARCHIVIATI IN FASE DI ARCHIVIAZIONE FILE" + Environment.NewLine;
                    logFileNonArchiviati += "Data inizio: " + dataOraIni;
                    logFileNonArchiviati += SEPARATORE_LOG;
                    // cartellaNonArchiviati is set by GetCartelleDiLavoro only when archiving is
                    // enabled, which is always the case inside this branch.
                    logFileNonArchiviati += "I file non archiviati sono stati spostati dalla cartella " + cartellaDaProcessare + " alla cartella: " + cartellaNonArchiviati + Environment.NewLine;
                    logFileNonArchiviati += SEPARATORE_LOG;

                    // Returns false only when the reader or the generic category cannot be set up.
                    // A file that fails to archive is moved to NonArchiviati and recorded in the
                    // detail buffer, and the loop continues.
                    if (!ArchiviazioneAutomatica(bArchiviazioneBarcodeGenerici,
                                                 bArchiviazioneBarcodePersonalizzati,
                                                 nSostituisciIlFileSePresente,
                                                 cartellaDaProcessare,
                                                 cartellaNonArchiviati,
                                                 ref erroreBloccante,
                                                 ref dettaglioArchiviati,
                                                 ref dettaglioNonArchiviati,
                                                 bsaltaPaginaBianca,
                                                 ArchiviazioneMultipla))
                    {
                        erroriBloccanti += erroreBloccante;
                        // Both detail buffers are passed, so the blocking log also lists any
                        // archived and non-archived entries they hold. In combined mode the
                        // blocking text is additionally appended to BarcodeLog.txt.
                        ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, dettaglioArchiviati, dettaglioNonArchiviati, cartellaNonArchiviati, !bBatch, bInvioEmailProblemi, ref msgErrore);

                        if (objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                        {
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, erroriBloccanti, !bBatch, !bFinitoScriviInUnicoFileFile, ref msgErrore);
                        }

                        return false;
                    }

                    // aggiunge i buffer ai log files
                    logFileArchiviati += dettaglioArchiviati;
                    logFileNonArchiviati += dettaglioNonArchiviati;

                    // reperisce la data
                    ClsIntegrazioneSdk.GetDataEstesa(ref dataOraIni, ref msgErrore);

                    // aggiunge la data di fine al log files archiviati
                    logFileArchiviati += SEPARATORE_LOG;
                    logFileArchiviati += "Data fine: " + dataOraIni;
                    logFileArchiviati += SEPARATORE_LOG;

                    // aggiunge la data di fine al log files non archiviati
                    logFileNonArchiviati += SEPARATORE_LOG;
                    logFileNonArchiviati += "Data fine: " + dataOraIni;
                    logFileNonArchiviati += SEPARATORE_LOG;

                    // scrive su file
                    if (!objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                    {
                        // In separate-file mode the archived log is always written, even with no
                        // entries. The non-archived log is written and attached only when some
                        // file failed.
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_ARCHIVIATI, logFileArchiviati, !bBatch, ref msgErrore);
                        if (!string.IsNullOrEmpty(dettaglioNonArchiviati))
                        {
                            ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_NON_ARCHIVIATI, logFileNonArchiviati, !bBatch, ref msgErrore);

                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_NON_ARCHIVIATI));
                        }
                    }
                    else
                    {
                        // Appends to the combined log. The true/false flag depends on whether the
                        // splitting section already wrote to it in this run.
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileArchiviati, false, !bFinitoScriviInUnicoFileFile, ref msgErrore);
                        ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, logFileNonArchiviati, false, false, ref msgErrore);

                        if (!string.IsNullOrEmpty(dettaglioNonArchiviati))
                        {
                            fileDaAllegare.Add(Path.Combine(cartellaLog, FILE_LOG_TOTALE));
                        }
                    }
                }

                // finalizza il file di log unico
                if (objSdk.ScriviUnicoFile(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF))
                {
                    // A closing empty write to the combined log after both phases. It is issued
                    // even when neither phase wrote to that file in this run.
                    ClsIntegrazioneSdk.ScriviFile(cartellaLog, FILE_LOG_TOTALE, "", !bBatch, false, ref msgErrore);
                }


                // invio la mail degli errori
                if (fileDaAllegare.Count > 0 & bInvioEmailProblemi)
                {
                    // Uses the attachment list built during the run. A run with no excluded,
                    // over-limit or non-archived files sends nothing.
                    InvioMail(fileDaAllegare);
                }


                return true;
            }
            catch (Exception ex)
            {
                // Any unexpected exception appends its full text to the blocking log, together
                // with the archived and non-archived details collected so far, and the run returns
                // false.
                erroriBloccanti += ex.ToString();
                ScriviLogErroriBloccanti(cartellaLog, erroriBloccanti, dettaglioArchiviati, dettaglioNonArchiviati, cartellaNonArchiviati, !bBatch, bInvioEmailProblemi, ref msgErrore);

                return false;
            }
            finally
            {
                if (!bBatch)
                {
                    StatoElaborazione("Elaborazione terminata");
                }
            }
        }

        #region SPEZZAMENTO FILE

        /// <summary>
        /// Esegue lo spezzamento dei files Mixed
        /// </summary>
        /// <param name="cartellaPartenza"></param>
        /// <param name="cartellaFileSpezzati"></param>
        /// <param name="cartellaFileLavorati"></param>
        /// <param name="cartellaFileEsclusi"></param>
        /// <param name="erroriBloccanti"></param>
        /// <param name="logFileLavorati"></param>
        /// <param name="logFileScartati"></param>
        /// <param name="logFileSuperanoNumMaxPagine"></param>
        private bool SpezzaFiles(string cartellaPartenza, string cartellaFileSpezzati, string cartellaFileLavorati, string cartellaFileEsclusi, bool bCercaBarcodePersonalizzati, bool bsaltaPaginaBianca, ref string erroriBloccanti, ref string logFileLavorati, ref string logFileScartati, ref string logFileSuperanoNumMaxPagine)
        {
            string msgErrore = "";

            //reader barcode
            BarcodeReader readerBarcode;
            // Builds a fresh reader for this phase. The call also reloads percTolleranza and
            // numMaxPagine into the fields, and the page-limit check below reads numMaxPagine.
            if (!InizializzaBarcodeReader(out readerBarcode, ref percTolleranza, ref numMaxPagine, ref msgErrore))
            {
                erroriBloccanti = "Inizializzazione lettore barcode non correttamente avvenuta, dettaglio errore:\t" + msgErrore;
                return false;
            }

            // toglie i files di configurazione
            string[] files = Directory.GetFiles(cartellaPartenza, "*.*", SearchOption.TopDirectoryOnly).TogliFileEsclusi();
            // Only top-level files of the input folder are scanned, minus those TogliFileEsclusi
            // filters out. A file is normally either copied and skipped because it is in use,
            // moved to Esclusi, or split or copied into Spezzati with its original moved to
            // Lavorati.
            foreach (string file in files)
            {
                // A file in use is copied to Esclusi, not moved. The original stays in the input
                // folder and is seen again on the next run.
                if (objSdk.IsFileInUso(file))
                {
                    logFileScartati += Path.GetFileName(file) + ":\t file in uso";
                    logFileScartati += SEPARATORE_LOG;

                    objSdk.CopiaFileNoMsgVideo(file, Path.Combine(cartellaFileEsclusi, Path.GetFileName(file)), ref msgErrore);
                    continue;
                }

                if (IsFilePdf(file))
                {
                    int numeroPagine = 0;
                    // A PDF whose page count cannot be read is moved to Esclusi without any split
                    // being attempted.
                    if (!GetNumeroPaginePdf(file, ref numeroPagine, ref msgErrore))
                    {
                        logFileScartati += Path.GetFileName(file) + ":\t errore nel reperimento numero pagine";
                        logFileScartati += SEPARATORE_LOG;

                        objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                        continue;
                    }


                    // ipag_Iniziale is the first page index of the segment being collected; 0
                    // means no barcode has been seen yet. iNumSpezzatura is the suffix of the next
                    // output file. For example, 10 pages with barcodes at indexes 0 and 4 give
                    // file_1 for the range 1 to 4 and file_2 for 5 to 10, as passed to CreaPdf.
                    int ipag_Iniziale = 0;
                    bool bFileScartato = false; // il file è già stato spostato nella cartella dei file esclusi durante la scansione delle pagine
                    int iNumSpezzatura = 0;

                    // per le pagine del singolo file
                    for (int ipag_Corrente = 0; ipag_Corrente < numeroPagine; ipag_Corrente++)
                    {
                        // trovo il barcode  per la pagina corrente
                        List<ClsInfoBarcode> infoBarcodes = null;
                        // A read error, a null list and an empty list all count as no barcode on
                        // this page. Page indexes here are zero-based, and the index goes
                        // unchanged to the PDF image extraction.
                        if (!CercaBarcodesValidiInPagina(true, file, ipag_Corrente, readerBarcode, bCercaBarcodePersonalizzati, ref msgErrore, out infoBarcodes) || infoBarcodes == null || infoBarcodes.Count == 0)
                        {
                            // le pagine senza barcode restano nella spezzatura in corso; se è la prima pagina del file, il file deve essere spostato nella cartella dei file esclusi
                            if (ipag_Corrente != 0)
                            {
                                continue;
                            }
                            // With personalized barcodes, the SDK's reason for not mapping a code
                            // is appended when it is not blank.
                            logFileScartati += Path.GetFileName(file) + ":\t nella prima pagina del file non è stato trovato un barcode valido" + (bCercaBarcodePersonalizzati && msgErrore.Trim() != "" ? " - dettaglio: " + msgErrore : "");
                            logFileScartati += SEPARATORE_LOG;
                            objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                            bFileScartato = true;
                            break;
                        }

                        // se nella pagina ci sono più barcode validi e riconosciuti, bisogna togliere tutte le spezzature generate e spostare il file nella cartella dei file esclusi
                        if (infoBarcodes.Count > 1)
                        {
                            // Adding 1 to the zero-based index gives the page number shown in the
                            // log. For example, two accepted barcodes at index 2 log "la pagina
                            // 3". Splits already written for this file are deleted before the
                            // original is excluded.
                            GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, ipag_Corrente + 1, ArchConBarcode.causeCancellazioneFileSpezzati.PIU_BARCODE_IN_PAGINA, ref logFileScartati);
                            objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                            bFileScartato = true;
                            break;
                        }

                        // la pagina con barcode chiude la spezzatura precedente
                        if (ipag_Iniziale > 0)
                        {
                            string fileCopiato = "";
                            // The segment runs from the page after the previous barcode up to the
                            // current barcode page index, and the output takes the current suffix.
                            // On failure, the earlier splits are removed so no partial set is left
                            // behind for archiving.
                            if (!CreaPdf(cartellaFileSpezzati, file, ipag_Iniziale, ipag_Corrente, iNumSpezzatura, bsaltaPaginaBianca, ref fileCopiato, ref msgErrore))
                            {
                                GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, ipag_Corrente + 1, ArchConBarcode.causeCancellazioneFileSpezzati.MANCATA_SPEZZATURA, ref logFileScartati);
                                objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                                bFileScartato = true;
                                break;
                            }

                            logFileLavorati += Path.GetFileName(file) + ":\t file spezzato dalla pagina " + ipag_Iniziale + " a pagina " + ipag_Corrente + ", creato il nuovo file " + fileCopiato;
                            logFileLavorati += SEPARATORE_LOG;

                            // The segment length is ipag_Corrente + 1 - ipag_Iniziale; segment 1
                            // to 4 gives 4. It is logged only when numMaxPagine is positive and
                            // smaller, and the file is kept either way.
                            if (numMaxPagine > 0 && (ipag_Corrente + 1 - ipag_Iniziale) > numMaxPagine)
                            {
                                logFileSuperanoNumMaxPagine += fileCopiato + ":\t numero pagine: " + (ipag_Corrente + 1 - ipag_Iniziale).ToString();
                                logFileSuperanoNumMaxPagine += SEPARATORE_LOG;
                            }
                        }

                        // la nuova spezzatura inizia dalla pagina successiva a quella con il barcode
                        ipag_Iniziale = ipag_Corrente + 1;
                        iNumSpezzatura++;
                    }
                    // faccio operazioni dopo aver scorso tutte le pagine, cosi creo il file avendo isolato la parte relativa alla pagina successiva a quella che contiene un barcode
                    if (ipag_Iniziale > 0 && !bFileScartato)
                    {
                        // creo il pdf per l'ultimo segmento di pagina che non ha generato alcun file
                        string fileCopiato = "";
                        // The trailing segment ends at numeroPagine, so a file whose only barcode
                        // is on its first page becomes one split from 1 to the page count. A PDF
                        // reporting zero pages skips both the loop and this block, and stays in
                        // the input folder with no log line.
                        if (!CreaPdf(cartellaFileSpezzati, file, ipag_Iniziale, numeroPagine, iNumSpezzatura, bsaltaPaginaBianca, ref fileCopiato, ref msgErrore))
                        {
                            GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, numeroPagine, ArchConBarcode.causeCancellazioneFileSpezzati.MANCATA_SPEZZATURA, ref logFileScartati);
                            objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                        }
                        else
                        {
                            logFileLavorati += Path.GetFileName(file) + ":\t file spezzato dalla pagina " + ipag_Iniziale + " a pagina " + numeroPagine + ", creato il nuovo file " + fileCopiato;
                            
                            logFileLavorati += SEPARATORE_LOG;

                            // The trailing length is numeroPagine + 1 - ipag_Iniziale; for
                            // example, 10 pages starting at 5 gives 6.
                            if (numMaxPagine > 0  && (numeroPagine + 1 - ipag_Iniziale) > numMaxPagine)
                            {
                                logFileSuperanoNumMaxPagine += fileCopiato + ":\t numero pagine: " + (numeroPagine + 1 - ipag_Iniziale).ToString();
                                logFileSuperanoNumMaxPagine += SEPARATORE_LOG;
                            }
                            // The original leaves the input folder only after its last segment has
                            // been created. A failure inside the loop has already moved it to
                            // Esclusi.
                            objSdk.SpostaFile(file, cartellaFileLavorati, ref msgErrore);
                        }
                    }
                }
                else
                {
                    List<ClsInfoBarcode> infoBarcodes = null;
                    // Non-PDF files are read as images: every frame is scanned, the page argument
                    // is ignored, and barcodes from all frames end up in one list. For example, a
                    // two-frame TIFF with a code on each frame yields two entries and is excluded
                    // as having several barcodes.
                    if (!CercaBarcodesValidiInPagina(false, file, 1, readerBarcode, bCercaBarcodePersonalizzati, ref msgErrore, out infoBarcodes) || infoBarcodes == null || infoBarcodes.Count == 0)
                    {
                        logFileScartati += Path.GetFileName(file) + ":\t nel file non è stato trovato un barcode valido" + (bCercaBarcodePersonalizzati && msgErrore.Trim() != "" ? " - dettaglio: " + msgErrore : "");
                        logFileScartati += SEPARATORE_LOG;

                        objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                    }
                    else
                    {
                        if (infoBarcodes.Count > 1)
                        {
                            // Images never produce splits, so this cleanup only removes name_N
                            // files left by earlier runs, and the log names page 1.
                            GestioneCancellazioneSpezzatureFile(file, cartellaFileSpezzati, 1, ArchConBarcode.causeCancellazioneFileSpezzati.PIU_BARCODE_IN_PAGINA, ref logFileScartati);
                            objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                        }
                        else
                        {
                            // An image with one barcode is copied whole into Spezzati under its
                            // own name. The original goes to Lavorati only if the copy succeeded;
                            // otherwise it goes to Esclusi and the copy error is logged.
                            if (!objSdk.CopiaFileNoMsgVideo(file, Path.Combine(cartellaFileSpezzati, Path.GetFileName(file)), ref msgErrore))
                            {
                                logFileScartati += Path.GetFileName(file) + ":\t il file possiede barcode ma si è verificato un problema in fase di spostamento nella cartelle di lavoro, dettaglio errore\t:";
                                logFileScartati += msgErrore;

                                logFileScartati += SEPARATORE_LOG;

                                objSdk.SpostaFile(file, cartellaFileEsclusi, ref msgErrore);
                            }
                            else
                            {
                                logFileLavorati += Path.GetFileName(file) + ":\t file copiato nella cartella " + cartellaFileSpezzati;
                                logFileLavorati += SEPARATORE_LOG;

                                objSdk.SpostaFile(file, cartellaFileLavorati, ref msgErrore);
                            }
                        }
                    }
                }
            }
            // Returns true even when every file was excluded. Results for single files exist only
            // in the log buffers.
            return true;
        }

        /// <summary>
        /// Gestisce la cancellazione delle spezzature dopo un errore in fase di spezzamento
        /// </summary>
        /// <param name="file"></param>
        /// <param name="cartellaFileSpezzati"></param>
        /// <param name="pagina"></param>
        /// <param name="causa"></param>
        /// <param name="logFileScartati"></param>
        private void GestioneCancellazioneSpezzatureFile(string file, string cartellaFileSpezzati, int pagina, causeCancellazioneFileSpezzati causa, ref string logFileScartati)
        {
            // Builds the message from the cause, then deletes every name_N split of the file. The
            // log line differs depending on whether the cleanup threw, left some files behind, or
            // removed them all.
            string eccezioni = "";
            string msgErrore = "";
            string causaScartoOggetto = "";

            switch (causa)
            {
                case causeCancellazioneFileSpezzati.MANCATA_SPEZZATURA:
                    causaScartoOggetto = "il sistema non è riuscito a spezzare totalmente il file";
                    break;
                case causeCancellazioneFileSpezzati.PIU_BARCODE_IN_PAGINA:
                    causaScartoOggetto = "la pagina " + pagina + " ha più di un barcode valido";
                    break;
            }

            // A false return means the folder scan itself threw. Files that could not be deleted
            // come back through eccezioni with a true return.
            if (!CancellaTutteLeSpezzatureDelFile(file, cartellaFileSpezzati, ref eccezioni, ref msgErrore))
            {
                logFileScartati += Path.GetFileName(file) + ":\t ATTENZIONE: " + causaScartoOggetto + "  " + Environment.NewLine + "Nella cartella dei file lavorati potrebbero esserci delle spezzature che non si è riusciti ad eliminare. Nella cartella " + cartellaFileSpezzati + " cancellare eventuali file il cui nome inizia per " + Path.GetFileName(file);
                logFileScartati += SEPARATORE_LOG;
            }
            else
            {
                logFileScartati += Path.GetFileName(file) + ":\t ATTENZIONE: " + causaScartoOggetto;

                if (eccezioni != "")
                {
                    // eccezioni lists, one per line, the names that could not be deleted and must
                    // be removed by hand.
                    logFileScartati += Environment.NewLine + "Nella cartella " + cartellaFileSpezzati + " bisogna cancellare manualmente i seguenti file" + Environment.NewLine + eccezioni;
                }
                else
                {
                    logFileScartati += " ma la cartelle di lavoro sono state correttamente ripulite";
                }

                logFileScartati += SEPARATORE_LOG;
            }
        }

        #endregion

        #region ARCHIVIAZIONE FILE

        /// <summary>
        /// Effettua l'archiviazione automatica dei file tramite barcode
        /// </summary>
        /// <param name="cartellaFileSpezzati"></param>
        /// <param name="cartellaNonArchiviati"></param>
        /// <param name="erroriBloccanti"></param>
        /// <param name="logFileArchiviati"></param>
        /// <param name="logFileNonArchiviati"></param>
        /// <param name="bSaltaPaginaBianca"></param>
        /// <param name="bArchiviazioneMultipla"></param>
        /// <returns></returns>
        private bool ArchiviazioneAutomatica(bool bArchiviazioneBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, opzioniArchSeFilePresente nSostituisciIlFileSePresente, string cartellaFileSpezzati, string cartellaNonArchiviati, ref string erroriBloccanti, ref string logFileArchiviati, ref string logFileNonArchiviati, bool bSaltaPaginaBianca, bool bArchiviazioneMultipla)
        {
            // codCategoriaArchBarcodeGenerici stays 0 unless generic mode is on. In that mode
            // TrovaCodiceCategoriaArchBarcodeGenerici rejects 0, so archiving never starts with an
            // unset category.
            string msgErrore = "";
            BarcodeReader reader;
            int codCategoriaArchBarcodeGenerici = 0;

            //reader barcode
            if (!InizializzaBarcodeReader(out reader, ref percTolleranza, ref numMaxPagine, ref msgErrore))
            {
                erroriBloccanti = "Inizializzazione lettore barcode per archiviazione automatica non correttamente avvenuta, dettaglio errore:\t" + msgErrore;
                return false;
            }

            //Trovo il codice della categoria da utilizzare in caso di barcode generici
            if (bArchiviazioneBarcodeGenerici && !TrovaCodiceCategoriaArchBarcodeGenerici(ref codCategoriaArchBarcodeGenerici, ref msgErrore))
            {
                erroriBloccanti = "Errore in fase di recupero codice categoria per archiviazione tramite barcode generici, dettaglio errore:\t" + msgErrore;
                return false;
            }

            //file in scansione
            string[] files = Directory.GetFiles(cartellaFileSpezzati, "*.*", SearchOption.TopDirectoryOnly).TogliFileEsclusi();
            // Each file is either deleted after successful archiving or moved to NonArchiviati
            // with a reason. Only index 0 of a PDF is read, while images have all their frames
            // read.
            foreach (string file in files)
            {
                //verifica barcode nella prima pagina
                List<ClsInfoBarcode> infoBarcodes = null;
                if (!CercaBarcodesValidiInPagina(IsFilePdf(file), file, 0, reader, bArchiviazioneBarcodePersonalizzati, ref msgErrore, out infoBarcodes) || infoBarcodes == null || infoBarcodes.Count == 0)
                {
                    logFileNonArchiviati += Path.GetFileName(file) + ":\t nella prima pagina del file non è stato trovato un barcode valido per archiviare" + (bArchiviazioneBarcodePersonalizzati && msgErrore.Trim() != "" ? " - dettaglio: " + msgErrore : "");
                    logFileNonArchiviati += SEPARATORE_LOG;

                    objSdk.SpostaFile(file, cartellaNonArchiviati, ref msgErrore);
                }
                else if (infoBarcodes.Count > 1)
                {
                    // Several accepted barcodes on the first page are not disambiguated. The file
                    // is set aside instead of being archived under one of them.
                    logFileNonArchiviati += Path.GetFileName(file) + ":\t nella prima pagina del file è stato trovato più di un barcode valido per archiviare";
                    logFileNonArchiviati += SEPARATORE_LOG;

                    objSdk.SpostaFile(file, cartellaNonArchiviati, ref msgErrore);
                }
                else if (!ArchiviaTramiteBarcode(file, infoBarcodes.First(), nSostituisciIlFileSePresente, bArchiviazioneBarcodeGenerici, codCategoriaArchBarcodeGenerici, bArchiviazioneBarcodePersonalizzati, bArchiviazioneMultipla, ref msgErrore))
                {
                    // msgErrore holds the reason returned by ArchiviaTramiteBarcode. The barcode
                    // value is appended so the failing code can be checked against its
                    // configuration.
                    logFileNonArchiviati += Path.GetFileName(file) + ":\t" + msgErrore + "; barcode: " + infoBarcodes.First().Barcode;
                    logFileNonArchiviati += SEPARATORE_LOG;

                    objSdk.SpostaFile(file, cartellaNonArchiviati, ref msgErrore);
                }
                else
                {
                    // Only personalized barcodes fill the category description, so generic and
                    // specific runs log just the barcode.
                    logFileArchiviati += Path.GetFileName(file) + ":\tfile correttamente archiviato; barcode: " + infoBarcodes.First().Barcode + (string.IsNullOrEmpty(infoBarcodes.First().DescrCategoria) ? "" : " - categoria: " + infoBarcodes.First().DescrCategoria);

                    logFileArchiviati += SEPARATORE_LOG;

                    // After success the file is removed from the processing folder, which is the
                    // input folder itself when splitting was off. The existence check keeps the
                    // delete from running on a file that is no longer there.
                    if (File.Exists(file))
                    {
                        objSdk.CancellaFile(file, ref msgErrore);
                    }
                }
            }

            return true;
        }


        /// <summary>
        /// Archivia il file tramite comando SDK verso il BF
        /// </summary>
        /// <param name="file"></param>
        /// <param name="barcode"></param>
        /// <param name="codCategoriaArchBarcodeGenerici"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool ArchiviaTramiteBarcode(string file, ClsInfoBarcode barcode, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneBarcodeGenerici, int codCategoriaArchBarcodeGenerici, bool bArchiviazioneBarcodePersonalizzati, bool bArchiviazioneMultipla, ref string msgErrore)
        {
            // Mode precedence: with neither flag set, the specific object decoding is used;
            // generic wins when both flags are set; personalized is used only on its own. An
            // exception in the chosen path becomes the message and a false result.
            try
            {
                if (!bArchiviazioneBarcodeGenerici && !bArchiviazioneBarcodePersonalizzati)
                {
                    return ArchiviaTramiteBarcode_Specifici(file, barcode.Barcode, nSostituisciIlFileSePresente, bArchiviazioneMultipla, ref msgErrore);
                }
                else if (bArchiviazioneBarcodeGenerici)
                {
                    return ArchiviaTramiteBarcode_Generici(file,  barcode.Barcode, codCategoriaArchBarcodeGenerici, ref msgErrore);
                }
                else if (bArchiviazioneBarcodePersonalizzati)
                {
                    return ArchiviaTramiteBarcode_Personalizzati(file, barcode, ref msgErrore);
                }
                else
                {
                    msgErrore = "Nessuna modalità di archiviazione è stata selezionata";
                    return false;
                }
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Verifica se il barcode è generico
        /// </summary>
        /// <param name="barcode"></param>
        /// <returns></returns>
        private bool IsBarcodeGenerico(string barcode)
        {
            // A generic barcode has '#' as its fifth character, index 4. The same index starts the
            // two-character object code that specific barcodes use.
            return barcode.Substring(4, 1) == "#";
        }

        /// <summary>
        /// Archiviazione di tipo dinamico specifica, in cui l'utente può definire quali oggetti il sistema potrà/dovrà cercare per taggare il file
        /// </summary>
        /// <param name="file"></param>
        /// <param name="barcode"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool ArchiviaTramiteBarcode_Specifici(string file, string barcode, opzioniArchSeFilePresente nSostituisciIlFileSePresente, bool bArchiviazioneMultipla, ref string msgErrore)
        {
            string nomeOggetto = "";
            try
            {
                bool bPredefinito = false;
                string codOggettoBarcode = "";
                string codTipoOggetto = "";
                string codSerie = "";
                string codRegistro = "";
                List<int> codiciCategorieTrovate = null;
                // The save object owns the list of save keys. Each case below adds keys to
                // salvataggio through a SytaVan.CLEHHCRAR helper, and the list is assigned back
                // before the category lookup.
                ClsBusSalvataggio objBusSalv = new ClsBusSalvataggio();
                // dittaBF comes from AziendaBusiness and dittaBusiness from DittaBusiness. The key
                // builders receive both, in that order.
                string dittaBF = objSdk.AziendaBusiness;
                string dittaBusiness = objSdk.DittaBusiness;
                string msgLogListaCategoria = "";

                //barcode generico -> non gestito tramite configurazioni BF
                if (IsBarcodeGenerico(barcode))
                {
                    // Generic codes are rejected here, so the rest of this path only sees barcodes
                    // whose indexes 4–5 hold an object code.
                    msgErrore = "possiede un barcode generico";
                    return false;
                }

                // verifica minima
                if (!ValidaLunghezzaBarcode(barcode, 6, "", ref msgErrore)) return false;

                //reperisce il codice oggetto gestionale dato il codice barcode
                codOggettoBarcode = barcode.Substring(4, 2);
                // The two characters at indexes 4–5 are mapped by the SDK to an object name such
                // as ANAGRAFE_CLIENTI or DOC_MAG, and that name drives the switch below. Six
                // characters is the minimum length that contains them.
                if (!objSdk.GetCodiceOggettoGestionaleDatoCodiceBarcode(codOggettoBarcode, ref nomeOggetto, ref bPredefinito))
                {
                    msgErrore = "Errore in fase di ottenimenento codice oggetto gestionale dato il codice barcode " + codOggettoBarcode;
                    return false;
                }


                //serie fino al 7.9 di 2 char, poi tre char
                bool bSerieDoc3Char = SerieDoc3Char();


                #region logica in base all'oggetto gestionale

                // Each case fills salvataggio by ref and sets codTipoOggetto, codSerie and
                // codRegistro, which later filter the category lookup. Objects without a series or
                // register use '*' for those values.
                List<ClsInfoSalvataggio> salvataggio = objBusSalv.ListaInfoSalvataggio;

                // Becomes true only for PRIMA_NOTA when multiple archiving is requested. It is
                // passed to both the category lookup and the indexing call.
                bool bIndicizzazioneMultipla = false;
                switch (nomeOggetto)
                {
                    #region ANAGRAFE_CLIENTI

                    // Customer or supplier code: nine digits at indexes 6–14, so at least 15
                    // characters. The SDK derives the object type from that code, and the lead
                    // linked to it is passed as a one-element list.
                    case "ANAGRAFE_CLIENTI":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe clienti/fornitori", ref msgErrore)) return false;

                        // Convert.ToInt32 throws on text that is not digits. The outer catch then
                        // returns false with the exception text as the message; the same holds for
                        // every numeric field below.
                        int codCliFor = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";

                        //tipo rapporto desunto dal barcode
                        if (!objSdk.SDK_BAR_TipologiaOggettoAnagrafeClientiFornitori(dittaBusiness, codCliFor, ref codTipoOggetto, ref msgErrore))
                        {
                            return false;
                        }

                        // prendo il LEAD associato al clifor
                        int codLead = 0;
                        if(!objSdk.SDK_GetLeadsFromClieForn(dittaBusiness, codCliFor, 0, ref codLead, ref msgErrore)){return false;}
                        List<int> codLeadss = new List<int>();
                        codLeadss.Add(codLead);

                        SytaVan.CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codCliFor, codLeadss, ref salvataggio);

                        break;
                    #endregion

                    #region ANAGRAFE_MAG

                    case "ANAGRAFE_MAG":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 24, "anagrafe articoli", ref msgErrore)) return false;
                        // The article code is 18 characters at indexes 6–23 with leading blanks
                        // trimmed, so a code padded on the left matches the stored article. The
                        // type is empty, and series and register are '*'.
                        string codArt = barcode.Substring(6, 18).TrimStart((char[])null);
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        SytaVan.CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codArt, ref salvataggio);
                        break;
                    #endregion
                    #region COMMESSE
                    // Job code: nine digits at indexes 6–14, saved without further lookups.
                    case "COMMESSE":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe commesse", ref msgErrore)) return false;
                        int CodCommessa = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        SytaVan.CLEHHCRAR.Commesse_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, CodCommessa, ref salvataggio);
                        break;
                    #endregion


                    #region DOC_MAG
                    // Layout, 21 characters minimum. Index 6 holds the document type. Then comes
                    // either a two-digit year at 7–8, prefixed with "20", and a three-character
                    // series at 9–11, or a four-digit year at 7–10 and a one-character series at
                    // 11. The document number is nine digits at 12–20; for example, digits 25 at
                    // 7–8 become 2025.
                    case "DOC_MAG":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 21, "documenti di magazzino", ref msgErrore)) return false;
                        {
                            codTipoOggetto = barcode.Substring(6, 1);          //HH_tipork.ForetTipo 
                            int codSerie_esercizio = 0;
                            if (bSerieDoc3Char)
                            {
                                codSerie_esercizio = Convert.ToInt32("20" + barcode.Substring(7, 2)); 
                                codSerie = barcode.Substring(9,3);   // HH_seriedoc.Forser
                            }
                            else
                            {
                                codSerie_esercizio = Convert.ToInt32(barcode.Substring(7, 4));          //HH_seriedoc.esecv
                                codSerie = barcode.Substring(11,1);   // HH_seriedoc.Forser
                            }
                            codRegistro = "*";
                            int codUt = 0;
                            DataTable dtbArticoli = new DataTable();
                            DataTable dtbCommesse = new DataTable();
                            DataTable dtbCentri = new DataTable();
                            int CodPn = 0;
                            DateTime DatPn = new DateTime(1900, 1, 1);


                            // trascodifiche
                            if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref codTipoOggetto)) return false;
                            // Type and series pass through the configured transcodings, so the raw
                            // barcode characters may differ from the codes used in the lookups
                            // below. Values with no transcoding are kept as read.
                            if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref codSerie)) return false;

                            // The same document key (type, year, series and number) goes to every
                            // query. IsNotePrelievo and IsFatturaDifferita receive the type after
                            // transcoding, and any failed query ends the method with the SDK's
                            // message.
                            if (!objSdk.SDK_BAR_DocMag_ClienteFornitore(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), IsNotePrelievo(codTipoOggetto), out codUt, out msgErrore))
                            {
                                return false;
                            }

                            int codDestinazione = 0;
                            if (!objSdk.SDK_BAR_DocMag_Destinazione(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), IsNotePrelievo(codTipoOggetto), out codDestinazione, out msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_DocMag_DistinctArticoli(IsFatturaDifferita(codTipoOggetto), dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), out dtbArticoli, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_DocMag_DistinctCommesse(IsFatturaDifferita(codTipoOggetto), dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)),  out dtbCommesse, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_DocMag_DistinctCentri(IsFatturaDifferita(codTipoOggetto), dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), out dtbCentri, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_DocMag_RiferimentiPN(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), ref CodPn, ref DatPn, ref msgErrore))
                            {
                                return false;
                            }

                            // lead legato al clifor
                            int codLead_DM = 0;
                            // The lead lookup uses the document's customer together with its
                            // destination.
                            if (!objSdk.SDK_GetLeadsFromClieForn(dittaBusiness, codUt, codDestinazione, ref codLead_DM, ref msgErrore)) { return false; }
                            List<int> codLead_DMs = new List<int>();
                            codLead_DMs.Add(codLead_DM);

                            // Builds the keys from the customer, lead, distinct articles, jobs,
                            // cost centres and the linked journal entry reference. DatPn keeps its
                            // initial value unless the SDK fills it.
                            SytaVan.CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(dittaBF,
                                                                                        dittaBusiness,
                                                                                        codTipoOggetto,
                                                                                        codSerie_esercizio,
                                                                                        codSerie,
                                                                                        Convert.ToInt32(barcode.Substring(12, 9)),
                                                                                        codUt,
                                                                                        codLead_DMs,
                                                                                        dtbArticoli, dtbCommesse, dtbCentri, CodPn, DatPn, false, false, false, false, false, ref salvataggio);
                        }

                        break;

                    #endregion

                    #region ORDINI
                    // Same 21-character layout and year/series rules as DOC_MAG. Here the lead
                    // lookup takes the order's customer and its destination customer.
                    case "ORDINI":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 21, "ordini", ref msgErrore)) return false;
                        {
                            codTipoOggetto = barcode.Substring(6, 1);          //HH_tipork.ForetTipo 
                            int codSerie_esercizio = 0;
                            if (bSerieDoc3Char)
                            {
                                codSerie_esercizio = Convert.ToInt32("20" + barcode.Substring(7, 2));   //HH_seriedoc.esecv
                                codSerie = barcode.Substring(9,3);   // HH_seriedoc.Forser
                            }
                            else
                            {
                                codSerie_esercizio = Convert.ToInt32(barcode.Substring(7, 4));          //HH_seriedoc.esecv
                                codSerie = barcode.Substring(11,1);   // HH_seriedoc.Forser
                            }
                            codRegistro = "*";
                            int codUt = 0;
                            int codUtDestinatario = 0;
                            DataTable dtbArticoli = new DataTable();
                            DataTable dtbCommesse = new DataTable();
                            DataTable dtbCentri = new DataTable();

                            // trascodifiche
                            if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref codTipoOggetto)) return false;
                            if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref codSerie)) return false;


                            if (!objSdk.SDK_BAR_Ordini_ClienteFornitore(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), out codUt, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_Ordini_Destinazione(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)),out codUtDestinatario, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_Ordini_DistinctArticoli(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)),  ref dtbArticoli, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_Ordini_DistinctCommesse(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)),  ref dtbCommesse, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_Ordini_DistinctCentri(dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), ref dtbCentri, ref msgErrore))
                            {
                                return false;
                            }

                            // prendo il LEAD associato al clifor
                            int codLead_O = 0;
                            if (!objSdk.SDK_GetLeadsFromClieForn(dittaBusiness, codUt, codUtDestinatario, ref codLead_O, ref msgErrore)) { return false; }
                            List<int> codLead_Os = new List<int>();
                            codLead_Os.Add(codLead_O);

                            SytaVan.CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codTipoOggetto, codSerie_esercizio, codSerie, Convert.ToInt32(barcode.Substring(12, 9)), codUt, codLead_Os, false, false, false, false, false, dtbArticoli, dtbCommesse, dtbCentri, ref salvataggio);
                        }
                        break;
                    #endregion

                    #region CONTRATTI
                    // Contract code: nine digits at indexes 6–14. Transcoding runs on an empty
                    // type and a '*' series, which stay the same unless a transcoding is
                    // configured for those values.
                    case "CS_CONTRATTI":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "contratti", ref msgErrore)) return false;
                        codTipoOggetto = "";
                        codSerie = "*";
                        codRegistro = "*";
                        
                        int codContratto = Convert.ToInt32(barcode.Substring(6, 9));
                        int codUt_contratto = 0;
                        int CodCommessa_contratti = 0;
                        DataTable dtbArticoli_contratti = new DataTable();
                        DataTable dtbCentri_contratti = new DataTable();
                        DataTable dtbCommesse_contratti = new DataTable();

                        // trascodifiche
                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref codTipoOggetto)) return false;
                        if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref codSerie)) return false;

                        // One SDK call returns both the customer and the job tied to the contract.
                        // The articles table is the only table passed to the key builder.
                        if (!objSdk.SDK_BAR_CS_Contratti_ClienteFornitore_Commessa(dittaBusiness, codContratto, out codUt_contratto, out CodCommessa_contratti, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_CS_Contratti_DistinctArticoli(dittaBusiness, codContratto,  ref dtbArticoli_contratti, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CS_GestContratti_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codContratto, codUt_contratto, dtbArticoli_contratti, CodCommessa_contratti, ref salvataggio);

                        break;
                    #endregion

                    #region PRIMA_NOTA
                    // Layout, 23 characters minimum: the entry date as eight characters in
                    // ddMMyyyy order at indexes 6–13, then the entry number as nine digits at
                    // 14–22. ParseExact throws on a malformed date, and the catch turns that into
                    // a false return.
                    case "PRIMA_NOTA":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 23, "prima nota", ref msgErrore)) return false;
                        DateTime datPn = DateTime.ParseExact(barcode.Substring(6, 8), "ddMMyyyy", null);
                        int codPn = Convert.ToInt32(barcode.Substring(14, 9));
                        DataTable dtbClieFor_PN = new DataTable();
                        DataTable dtbDocMag_PN = new DataTable();
                        DataTable dtbSerieRegPN = new DataTable();
                        List<int> codLeads = null;

                        // The type comes from the SDK, and register and series come from the
                        // entry's register data. The category filter therefore uses database
                        // values, not barcode characters.
                        if (!objSdk.SDK_BAR_TipologiaOggettoPrimaNota(dittaBusiness, datPn, codPn, ref codTipoOggetto, ref msgErrore))
                        {
                            return false;
                        }

                        // reperisco i dati di serie registro per avere serie e registro 
                        if (!objSdk.SDK_BAR_SerieRegistroPrimaNota(dittaBusiness, datPn, codPn, ref dtbSerieRegPN, ref msgErrore))
                        {
                            return false;
                        }

                        // in base al registro reperisco la serie
                        if (!SytaVan.CLEHHCRAR.PrimaNota_CercaInfoRegistro(dtbSerieRegPN, ref codRegistro, ref codSerie, ref msgErrore))
                            return false;

                        if (!objSdk.SDK_BAR_PrimaNota_GetClientiFornitori(dittaBusiness, datPn, codPn, ref dtbClieFor_PN, ref msgErrore))
                        {
                            return false;
                        }

                        if (!objSdk.SDK_BAR_PrimaNota_GetDocumentiDiMagazzino(dittaBusiness, datPn, codPn, out dtbDocMag_PN, out msgErrore))
                        {
                           return false;
                        }

                        if (!objSdk.SDK_BAR_PrimaNota_GetLeads(dittaBusiness, datPn, codPn, out codLeads, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codPn, datPn, false, false, dtbClieFor_PN, codLeads, dtbDocMag_PN, ref salvataggio);
                        // Journal entries are the only case that turns on multiple indexing, and
                        // only when the caller asked for multiple archiving.
                        if (bArchiviazioneMultipla)
                        {
                            bIndicizzazioneMultipla = true;
                        }

                        break;


                    #endregion

                    #region CENTRI DI COSTO
                    // Cost-centre code: nine digits at indexes 6–14, saved without further
                    // lookups.
                    case "CENTRO_DI_COSTO":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe centri di costo", ref msgErrore)) return false;

                        int codCdc = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        SytaVan.CLEHHCRAR.CentriDiCosto_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codCdc, ref salvataggio);
                        break;
                    #endregion

                    #region CESPITI

                    // Asset code: nine digits at indexes 6–14, saved without further lookups.
                    case "ANAGRAFE_CESPITI":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe cespiti", ref msgErrore)) return false;

                        int codCespite = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        SytaVan.CLEHHCRAR.Cespiti_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codCespite, ref salvataggio);
                        break;

                    #endregion

                    #region VETTORI

                    // Carrier code: nine digits at indexes 6–14. The SDK resolves the supplier
                    // linked to the carrier before the keys are built.
                    case "VETTORI":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe vettori", ref msgErrore)) return false;

                        int codVett = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        int codForn = 0;
                        // ottengo il codice del fornitore di Business
                        if (!objSdk.SDK_BAR_Vettori_GetFornitore(dittaBusiness, codVett, out codForn, ref msgErrore))
                        {
                            return false;
                        }

                        // Il codice del fornitore può arrivare -1, in caso di errore. Per come è fatta la funzione di salvataggio si ottiene comunque un'informazione corretta sul cliofor del vettore.
                        if (codForn < 0) codForn = 0; 

                        SytaVan.CLEHHCRAR.Vettori_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codVett, codForn, ref salvataggio);
                        break;

                    #endregion

                    #region OFFERTE - LEAD - OPPORTUNITA - ATTIVITA
                    #region CRM OFFERTA
                    // Type, year and series follow the DOC_MAG layout. By default, indexes 12–20
                    // split into a six-digit offer number and a three-digit revision; when the
                    // customization check returns true, they split seven plus two. For example,
                    // 000123045 gives offer 123 and revision 45 by default, or offer 1230 and
                    // revision 45 otherwise.
                    case "CRM_OFFERTE":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 21, "offerte crm", ref msgErrore)) return false;
                        {
                            codTipoOggetto = barcode.Substring(6, 1);          
                            int esercizio_Of = 0;
                            if (bSerieDoc3Char)
                            {
                                esercizio_Of = Convert.ToInt32("20" + barcode.Substring(7, 2));   
                                codSerie = barcode.Substring(9,3);   
                            }
                            else
                            {
                                esercizio_Of = Convert.ToInt32(barcode.Substring(7, 4));          
                                codSerie = barcode.Substring(11,1);   
                            }
                            codRegistro = "*";
                            int codOfferta_CRM = Convert.ToInt32(barcode.Substring(12, 6));      // caso non GARDENIA
                            int codRevisione_CRM = Convert.ToInt32(barcode.Substring(18, 3));

                            int codLead_CRM = 0;
                            DataTable dtbArticoli_CRM = new DataTable();

                            #region CASO GARDENIA
                            if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
                            {
                                codOfferta_CRM = Convert.ToInt32(barcode.Substring(12, 7));
                                codRevisione_CRM = Convert.ToInt32(barcode.Substring(19, 2));
                            }
                            #endregion

                            // trascodifiche
                            if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, ref codTipoOggetto)) return false;
                            if (!TranscodificheBarcode_Decodifica(ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, ref codSerie)) return false;

                            // The offer yields its lead and its distinct articles. The customer is
                            // then found through the lead, not through the offer.
                            if (!objSdk.SDK_BAR_CRM_Offerte_Lead(dittaBusiness, codTipoOggetto, esercizio_Of, codSerie, codOfferta_CRM, codRevisione_CRM, out codLead_CRM, ref msgErrore))
                            {
                                return false;
                            }

                            if (!objSdk.SDK_BAR_CRM_Offerte_DistinctArticoli(dittaBusiness, codTipoOggetto, esercizio_Of, codSerie, codOfferta_CRM, codRevisione_CRM, ref dtbArticoli_CRM, ref msgErrore))
                            {
                                return false;
                            }

                            // cliente associato al lead dell'offerta
                            int codUt_CRM_Of = 0;
                            if (!objSdk.SDK_GetClienteAssociatoALead(dittaBusiness, codLead_CRM, ref codUt_CRM_Of, ref msgErrore))
                            {
                                return false;
                            }

                            SytaVan.CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(dittaBF,
                                                                                            dittaBusiness, 
                                                                                            codTipoOggetto,
                                                                                            esercizio_Of,
                                                                                            codSerie,
                                                                                            codOfferta_CRM,
                                                                                            codRevisione_CRM,
                                                                                            codLead_CRM,
                                                                                            codUt_CRM_Of,
                                                                                            dtbArticoli_CRM, 
                                                                                            false,
                                                                                            false,
                                                                                            false,
                                                                                            false,
                                                                                            ref salvataggio);
                        }
                        break;
                    #endregion

                    #region CRM LEAD
                    // Lead code: nine digits at indexes 6–14. The customer associated with the
                    // lead is added to the keys.
                    case "CRM_LEADS":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "anagrafe leads", ref msgErrore)) return false;
                        int codLead_Lead = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        int codCliFor_Lead = 0;
                        if(!objSdk.SDK_GetClienteAssociatoALead(dittaBusiness, codLead_Lead, ref codCliFor_Lead, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Leads_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, codLead_Lead, codCliFor_Lead, ref salvataggio);
                        break;
                    #endregion

                    #region CRM OPPORTUNITA
                    // Opportunity code: nine digits at indexes 6–14. The lead, the article and
                    // then the lead's customer are resolved in turn.
                    case "CRM_OPPORT":

                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "opportunità", ref msgErrore)) return false;

                        int cod_Opportunita = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        int cod_Lead_Opp = 0;
                        if (!objSdk.SDK_BAR_CRM_Opportunita_Lead(dittaBusiness, cod_Opportunita, out cod_Lead_Opp, ref msgErrore))
                        {
                            return false;
                        }

                        string cod_Art = null;
                        if (!objSdk.SDK_BAR_CRM_Opportunita_Articolo(dittaBusiness, cod_Opportunita, out cod_Art, ref msgErrore))
                        {
                            return false;
                        }

                        // A null article from the SDK becomes an empty string before the keys are
                        // built.
                        if (string.IsNullOrEmpty(cod_Art)) cod_Art = "";

                        int codCliOpp = 0;
                        if (!objSdk.SDK_GetClienteAssociatoALead(dittaBusiness, cod_Lead_Opp, ref codCliOpp, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Opportunita_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, cod_Opportunita, cod_Lead_Opp, cod_Art, codCliOpp, ref salvataggio);
                        break;
                    #endregion

                    #region CRM ATTIVITA

                    // Activity code: nine digits at indexes 6–14. The lead and then the customer
                    // are resolved in turn, and any failed lookup ends the method.
                    case "CRM_ATTIVITA":
                        // verifica minima
                        if (!ValidaLunghezzaBarcode(barcode, 15, "attività", ref msgErrore)) return false;

                        int cod_Att = Convert.ToInt32(barcode.Substring(6, 9));
                        codSerie = "*";
                        codRegistro = "*";
                        codTipoOggetto = "";

                        int cod_LeadAtt = 0;
                        if (!objSdk.SDK_BAR_CRM_Attivita_Lead(dittaBusiness, cod_Att, out cod_LeadAtt, ref msgErrore))
                        {
                            return false;
                        }

                        int codCliAtt = 0;
                        if (!objSdk.SDK_GetClienteAssociatoALead(dittaBusiness, cod_LeadAtt, ref codCliAtt, ref msgErrore))
                        {
                            return false;
                        }

                        SytaVan.CLEHHCRAR.CRM_Attivita_CreazioneChiaviSalvataggio(dittaBF, dittaBusiness, cod_Att, cod_LeadAtt, codCliAtt, ref salvataggio);
                        break;
                    #endregion
                    #endregion
                    // An object name that the SDK maps but this switch does not handle stops
                    // archiving for the file with an explicit message.
                    default:
                        msgErrore = "Il codice oggetto gestionale " + nomeOggetto + " non è gestito nell'archiviazione tramite barcode";
                        return false;
                }
                #endregion

                #region CATEGORIE DI ARCHIVIAZIONE

                // aggiorno il salvataggio
                objBusSalv.ListaInfoSalvataggio = salvataggio;
                // The save object is completed with user, company, object name, type, series,
                // register and BARCODE origin. The category lookup and the indexing calls both
                // read these values.
                objBusSalv.UtenteBUS = objSdk.UtenteBusiness;
                objBusSalv.AziendaBus = dittaBF;
                objBusSalv.DittaBUS = dittaBusiness;
                
                objBusSalv.CodiceOggetto = nomeOggetto;
                objBusSalv.TipoOggetto = codTipoOggetto;
                objBusSalv.Serie = codSerie;
                objBusSalv.Registro = codRegistro;
                objBusSalv.Provenienza = enumTipoProvenienza.BARCODE;


                // Reperisce le categorie associate per la replica dell'archiviazione
                msgLogListaCategoria = "";
                // A failed call and an empty result produce the same message, naming the object,
                // type, series and register that were used, so a missing category mapping can be
                // traced.
                if (!objSdk.SDKGetCategorieAssociate(objBusSalv, false,  bIndicizzazioneMultipla, out codiciCategorieTrovate, out msgLogListaCategoria))
                {
                    msgErrore = "Non è stata trovata una categoria per l'archiviazione tramite barcode per l'oggetto='" + nomeOggetto + "' - tipo oggetto='" + codTipoOggetto + "' - serie='" + codSerie + "' - registro='" + codRegistro + "' " + msgLogListaCategoria;
                    return false;

                }
                if(codiciCategorieTrovate.Count == 0)
                {
                    msgErrore = "Non è stata trovata una categoria per l'archiviazione tramite barcode per l'oggetto='" + nomeOggetto + "' - tipo oggetto='" + codTipoOggetto + "' - serie='" + codSerie + "' - registro='" + codRegistro + "' " + msgLogListaCategoria;
                    return false;
                }

                // State for each category: how many files were already archived automatically,
                // their ids, and flags for signed files, lot-linked files and files archived from
                // a signature.
                int archiviaPer_NumFilesGia = 0;
                List<int> codiciFilesTrovati = null;
                bool bGiaFileinArchiviaSign = false;
                bool bGiaFileinArchivLotto = false;
                bool bHaArchiviatoPartendoDaFirma = false;
                bool bDoveArchiviare_Sostituisci_o_Lascia = true;

                // Holds the first category returned. Without multiple archiving, it is the only
                // category processed.
                int categoriaDaUsare = -1; // Categoria standard da uilizzare non per replica
                bool bReplicaSuPiuCategorie = true;

                if (codiciCategorieTrovate.Count > 0)
                {
                    categoriaDaUsare = codiciCategorieTrovate[0];
                }


                List<int> categorieDaUsarePerReplica = new List<int>();
                // With multiple archiving, every distinct category is processed in the order the
                // SDK returned them.
                if (bArchiviazioneMultipla)
                {
                    // Reperisce solamente i codici delle categorie
                    categorieDaUsarePerReplica = codiciCategorieTrovate.Distinct().ToList();
               }
                else
                {
                    // Usa solo la prima categoria associata
                    categorieDaUsarePerReplica.Add(categoriaDaUsare);
                }

                // A failure in one category does not stop the others. Each failure appends to
                // msgErrore, and the final result is false if any category failed.
                bool tuttoAndatoBene = true; // se va in errore archivia comunque eventuali file rimasti
                for (int n = 0; n < categorieDaUsarePerReplica.Count(); n++)
                {
                    int CategoriaArchiviazione = categorieDaUsarePerReplica[n];

                    // Verifica se ci sono vecchi Files in Categoria Archiviata Automaticamente
                    msgLogListaCategoria = "";
                    // Existing automatic archives are checked per category, so the skip, replace
                    // or add decision can differ from one category to another.
                    if (!objSdk.SDKCheckVecchiFilesArchiviatiAutomaticamente(objBusSalv, CategoriaArchiviazione, out codiciFilesTrovati, out bGiaFileinArchiviaSign, out bGiaFileinArchivLotto, out bHaArchiviatoPartendoDaFirma, out msgLogListaCategoria))
                    {
                        msgErrore += "Il sistema non è riuscito a verificare se c'erano già altri file archiviati per l'oggetto in esame " + msgLogListaCategoria;
                        tuttoAndatoBene = false;
                        continue;
                    }

                    archiviaPer_NumFilesGia = codiciFilesTrovati.Count;
                    // Inizializzo le variabili della logica decisionale
                    bDoveArchiviare_Sostituisci_o_Lascia = true;

                    // Decision per category. NON_ARCHIVIARE skips whenever any automatic file
                    // exists. Otherwise the category is skipped for more than one file under
                    // SOSTITUISCI_SE_PRESENTE, or for signed, lot-linked or signature-derived
                    // files. Exactly one file under SOSTITUISCI_SE_PRESENTE is replaced, and every
                    // other case archives a new copy.
                    if (nSostituisciIlFileSePresente == opzioniArchSeFilePresente.NON_ARCHIVIARE)
                    {
                        if (archiviaPer_NumFilesGia > 0)
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato il file possiede già dei file archiviati tramite barcode";
                            tuttoAndatoBene = false;
                            continue;
                        }
                    }
                    else
                    {
                        if (archiviaPer_NumFilesGia > 1 && nSostituisciIlFileSePresente == opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE)
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato possiede già più di 1 file archiviato automaticamente tramite barcode";
                            tuttoAndatoBene = false;
                            continue;
                        }
                        else if (bGiaFileinArchiviaSign)
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato possiede dei file firmati che erano stati archiviati automaticamente tramite barcode";
                            tuttoAndatoBene = false;
                            continue;
                        }
                        else if (bGiaFileinArchivLotto || bHaArchiviatoPartendoDaFirma)
                        {
                            msgErrore += "L'oggetto al quale doveva essere associato possiede dei file associati a lotti che erano stati archiviati automaticamente tramite barcode";
                            tuttoAndatoBene = false;
                            continue;
                        }
                        else if (archiviaPer_NumFilesGia > 0 && nSostituisciIlFileSePresente == opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE)
                        {
                            bDoveArchiviare_Sostituisci_o_Lascia = false;
                        }
                    }

                    // bReplicaSuPiuCategorie stays true for every category except the last in the
                    // list. For example, three categories pass true, true, false.
                    if(bDoveArchiviare_Sostituisci_o_Lascia)
                        {
                            if (n == (categorieDaUsarePerReplica.Count() -1))
                            {
                                bReplicaSuPiuCategorie = false;
                            }

                            // Nuovo archiviamento del file 
                            msgLogListaCategoria = "";
                            int documentiTrovati = -1;
                            if (!objSdk.SDKIndicizzazioneAutomatica(objBusSalv, file, false, CategoriaArchiviazione, null, barcode, bIndicizzazioneMultipla, bReplicaSuPiuCategorie, out documentiTrovati, out msgLogListaCategoria))
                            {
                                msgErrore += "Il sistema non è riuscito ad archiviare automaticamente il file " + msgLogListaCategoria;
                                tuttoAndatoBene = false;
                            }
                        }
                        else
                        {
                            // Sostituisci file già archiviato con quello in scansione
                            Dictionary<int, string> filesSostituzione = new Dictionary<int, string>();
                            // Aggiungo solo l'ultimo file perchè per come è fatto funziona cosi questa classe perchè si suppone che
                            // il massimo di file previsto sia 1 visto che possiamo sostiutire solo un file alla volta.
                            filesSostituzione.Add(codiciFilesTrovati[0], file);

                            // This branch is reached only with SOSTITUISCI_SE_PRESENTE and exactly
                            // one existing file, so index 0 is the file being replaced.
                            msgLogListaCategoria = "";
                            if (!objSdk.SDKAggiornaPrecedenteArchiviazioneAutomatica(objBusSalv, CategoriaArchiviazione, filesSostituzione, out msgLogListaCategoria))
                            {
                                msgErrore += "Il sistema non è riuscito ad sostituire automaticamente il file che era già associato " + msgLogListaCategoria;
                                tuttoAndatoBene = false;
                            }
                        }
                }
                // True only if no category reported an error. A file archived in some categories
                // but not in others still returns false, and the caller moves it to NonArchiviati.
                return tuttoAndatoBene;
                #endregion
            }
            catch (Exception ex)
            {
                msgErrore =ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Archiviazione di tipo dinamica generica, in cui l'utente lavora solo con i file 
        /// che possiedono un barcode generico (indipendentemente che siano o meno riconosciuti nella mappatura)
        /// </summary>
        /// <param name="file"></param>
        /// <param name="barcode"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool ArchiviaTramiteBarcode_Generici(string file,  string barcode, int codCategoriaArchBarcodeGenerici, ref string msgErrore)
        {
            try
            {
                //Barcode generico
                if (!IsBarcodeGenerico(barcode))
                {
                    // Only barcodes with '#' at index 4 are accepted. The whole barcode value is
                    // the single filter, stored under the field name the SDK exposes as
                    // CampoBarcodeNtsp.
                    msgErrore = "non possiede un barcode generico";
                    return false;
                }

                #region archiviazione
                int idDocumento = 0;

                //variabili restituite ma non utilizzate
                Dictionary<string, object> elencoFiltri = new Dictionary<string, object>();
                // variabile per la regola speciale archiviazione limitata
                elencoFiltri.Add(ClsIntegrazioneSdk.CampoBarcodeNtsp, barcode);

                // effettua l'archiviazione
                if (!objSdk.SDKArchiviaDocumentoInCategoria(codCategoriaArchBarcodeGenerici, elencoFiltri, file, false, out idDocumento, out msgErrore))
                {
                    msgErrore = "Il sistema non è riuscito ad archiviare il file" + msgErrore;
                    return false;
                }
                #endregion

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Archiviazione di tipo dinamica generica, in cui l'utente lavora solo con i file di cui ha definito
        /// riconoscimento del barcode tramite regole
        /// </summary>
        /// <param name="file"></param>
        /// <param name="barcode"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool ArchiviaTramiteBarcode_Personalizzati(string file, ClsInfoBarcode barcode, ref string msgErrore)
        {
            try
            {
                int idDocumento = 0;
               // Category and mapping were found while the barcode was read, in
               // VerificaPresenzaBarcodeValidi, so the value is not decoded again here.
               if (!objSdk.SDK_ArchiviaDocumentoInCategoriaDaBarcode(objSdk.UtenteBusiness, objSdk.AziendaBusiness, objSdk.DittaBusiness, barcode.CodCategoria, barcode.CodMappatura, barcode.Barcode, file, false, true, out idDocumento, out msgErrore))
                {
                    msgErrore = "Il sistema non è riuscito ad archiviare il file " + msgErrore;
                    return false;
                }
               return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Valida la lunghezza del barcode
        /// </summary>
        /// <param name="barcode"></param>
        /// <param name="lunghezzaMinima"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool ValidaLunghezzaBarcode(string barcode, int lunghezzaMinima, string tipologiaOggetto, ref string msgErrore)
        {
            // Checks only the length, not the content. For example, a 14-character
            // ANAGRAFE_CLIENTI barcode fails with the limit 15 plus the object type. The
            // 6-character base check passes an empty type, so no suffix is added.
            if (barcode.Length < lunghezzaMinima)
            {
                msgErrore = "Il codice barcode non è valido in quanto ha meno di " + lunghezzaMinima + " caratteri";
                if (tipologiaOggetto != "")
                {
                    msgErrore += " e il file appartiene alla tipologia " + tipologiaOggetto;
                }
                return false;
            }
            return true;
        }

        private bool TrovaCodiceCategoriaArchBarcodeGenerici(ref int codCategoria, ref string msgErrore)
        {
            try
            {
                // Only the category code is used, and 0 is treated as not configured.
                string configurazioneFile = ""; // xml di configurazioen; non serve più, infatti non eseguo controlli di esistenza
                if (!objSdk.GetCategoriaGenericaBarcode(out codCategoria, out configurazioneFile, out msgErrore))
                {
                    msgErrore = "Errore della procedura dell'oggetto barcode " + msgErrore;
                    return false;
                }
                if (codCategoria == 0)
                {
                    msgErrore = "Categoria non correttamente settata nei parametri";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Test mappatura
        /// </summary>
        /// <param name="bVerificheMappatura"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool TestMappaturaBusiness(bool bVerificheMappatura, ref string msgErrore)
        {
            try
            {
                // The checks run in order (company, user, then database connection) and stop at
                // the first one that fails. With the flag false, nothing is checked.
                if (bVerificheMappatura)
                {
                    // testo la presenza della ditta
                    if (!objSdk.ChekEsisteCodiceDitta(objSdk.DittaBusinessFile))
                    {
                        msgErrore = "Il sistema non è riuscito a trovare l'azienda Business associata alla ditta " + objSdk.DittaBusinessFile + " di Business File";
                        return false;
                    }

                    // testo la presenza dell'utente
                    if (!objSdk.ChekEsisteUtente(objSdk.UtenteBusinessFile))
                    {
                        msgErrore = "Il sistema non è riuscito a trovare l'utente Business associato all'utente " + objSdk.UtenteBusinessFile + " di Business File";
                        return false;
                    }

                    // testo la presenza del sistema informativo
                    if (!objSdk.ChekConnessione(objSdk.AziendaBusiness,out msgErrore))
                    {
                        msgErrore = "Il sistema non è riuscito a trovare i parametri di connessione al database del gestionale per l'azienda con codice " + objSdk.AziendaBusiness + " " + msgErrore;
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        #endregion

        #region PDF

        /// <summary>
        /// Verifica se il file è un pdf
        /// </summary>
        /// <param name="fileName"></param>
        private bool IsFilePdf(string fileName)
        {
            return Path.GetExtension(fileName).ToLower() == ESTENSIONE_PDF;
        }

        /// <summary>
        /// Ottengo il numero di pagine di un pdf
        /// </summary>
        /// <param name="pdfFileName"></param>
        /// <param name="numeroPagine"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool GetNumeroPaginePdf(string pdfFileName, ref int numeroPagine, ref string msgErrore)
        {
            // Opens the PDF only to read PageCount. The viewer is disposed in finally, and any
            // disposal error is ignored.
            PdfImageViewer viewer = null;
            try
            {
                viewer = new PdfImageViewer(pdfFileName);
                numeroPagine = viewer.PageCount;
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
            finally
            {
                try { viewer.Dispose(); }
                catch { }
            }
        }

        /// <summary>
        /// Cerca i barcode validi nella pagina indicata del file (pdf) o in tutti i frame dell'immagine
        /// </summary>
        /// <param name="bPdf"></param>
        /// <param name="file"></param>
        /// <param name="pagina"></param>
        /// <param name="readerBarcode"></param>
        /// <param name="bCercaBarcodePersonalizzati"></param>
        /// <param name="msgErrore"></param>
        /// <param name="barcodes"></param>
        /// <returns></returns>
        private bool CercaBarcodesValidiInPagina(bool bPdf, string file, int pagina, BarcodeReader readerBarcode, bool bCercaBarcodePersonalizzati, ref string msgErrore, out List<ClsInfoBarcode> barcodes)
        {
            // Returns false only when an exception escapes, and then sets barcodes to null.
            // Extraction problems (a page without images, an unreadable frame count or an
            // unselectable frame) return true with an empty or partial list, and callers treat
            // false, null and empty alike.
            Image image = null;
            try
            {
                barcodes = new List<ClsInfoBarcode>();
                bool bImmaginePresente = false;
                if (bPdf)
                {
                    // pagina goes straight to the viewer's page methods, and is not used when bPdf
                    // is false.
                    if (!SelectImageFromPdfPage(file, pagina, ref bImmaginePresente, ref image, ref msgErrore))
                    {
                        return true;
                    }
                    if (!bImmaginePresente)
                    {
                        return true;
                    }
                }
                else
                {
                    // Non-PDF files are loaded as a single image, and GetNumeroFrameInImage then
                    // handles multi-frame formats such as TIFF.
                    image = Image.FromFile(file);
                }

                int numeroFrame = 0;
                if (!GetNumeroFrameInImage(image, ref numeroFrame, ref msgErrore))
                {
                    return true;
                }

                // Barcodes from every frame are appended to the same list, so the same code found
                // on two frames counts twice.
                for (int frame = 0; frame < numeroFrame; frame++)
                {
                    if (!SelectFrame(image, frame, ref msgErrore))
                    {
                        return true;
                    }
                    VerificaPresenzaBarcodeValidi(readerBarcode, image, bCercaBarcodePersonalizzati, ref barcodes, ref msgErrore);
                }
                return true;
            }
            catch (Exception ex)
            {
                barcodes = null;
                msgErrore = ex.ToString();
                return false;
            }
            finally
            {
                // The image is disposed here on every path, including the stacked bitmap built by
                // GetImageFromPage.
                if (image != null)
                {
                    image.Dispose();
                }
            }
        }

        /// <summary>
        /// Ottiene l'immagine della pagina del pdf
        /// </summary>
        /// <param name="pdfFileName"></param>
        /// <param name="pagina"></param>
        /// <param name="image"></param>
        /// <returns></returns>
        private bool SelectImageFromPdfPage(string pdfFileName, int pagina, ref bool bImmaginePresente,ref Image imageFromPdf, ref string msgErrore)
        {
            // Reads only embedded raster images. A page with no image names is reported as having
            // no image, so a barcode drawn as vector content is not seen. The viewer is opened per
            // call and disposed after extraction.
            bImmaginePresente = false;
            PdfImageViewer viewer;
            try { viewer = new PdfImageViewer(pdfFileName); }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
            try
            {
                if (viewer.GetImageNames(pagina).Length > 0)
                {
                    bImmaginePresente = true;
                }
                else
                {
                    return true; 
                }
                // May be null when every image on the page fails to load. The frame count then
                // fails, and the page yields no barcodes.
                imageFromPdf = GetImageFromPage(viewer, pagina, ref msgErrore);
            }
            finally { viewer.Dispose(); }
            return true;
        }

        private Image GetImageFromPage(PdfImageViewer viewer, int pageIndex, ref string msgErrore)
        {
            // Loads every named image on the page. An image that fails to load is skipped, and its
            // error is appended to msgErrore.
            string[] imageNames = viewer.GetImageNames(pageIndex);

            ArrayList images = new ArrayList();
            for (int i = 0; i < imageNames.Length; i++)
            {
                try
                {
                    images.Add(viewer.GetImage(pageIndex, imageNames[i]));
                }
                catch (Exception ex)
                {
                    msgErrore += "Errore nel reperimento immagine " + imageNames[i] + " nella pagina " + pageIndex + Environment.NewLine + ex.ToString();
                }
            }

            if (images.Count == 0)
                return null;

            // A single image is returned as loaded, without being copied.
            if (images.Count == 1)
                return (Image)images[0];

            // Several images are stacked vertically on one white 24-bit bitmap. Width is the
            // widest image plus 3; height is the sum of the heights plus (count + 1) × 5. For
            // example, images of 100×50 and 80×30 give a 103×95 bitmap, drawn at y = 1 and y = 56.
            const int spacing = 5;
            int height = 0;
            int width = 0;
            int imageCount = images.Count;
            for (int i = 0; i < imageCount; i++)
            {
                Image image = (System.Drawing.Image)images[i];
                if (width < image.Width)
                    width = image.Width;
                height += image.Height;
            }
            width += 3;
            height += (imageCount + 1) * spacing;

            Bitmap newImage = new Bitmap(width, height, PixelFormat.Format24bppRgb);
            Graphics gr = Graphics.FromImage(newImage);
            gr.FillRectangle(Brushes.White, new System.Drawing.Rectangle(0, 0, width, height));

            int currentHeight = 1;
            for (int i = 0; i < imageCount; i++)
            {
                Image image = (Image)images[i];
                gr.DrawImageUnscaled(image, new Point(1, currentHeight));
                currentHeight += image.Height + spacing;
                // Each source image is disposed right after it is drawn, so only the composed
                // bitmap remains.
                image.Dispose();
            }

            gr.Dispose();

            return newImage;
        }

        /// <summary>
        /// Ottiene il numero di frame nell'immagine
        /// </summary>
        /// <param name="image"></param>
        /// <param name="numeroFrame"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool GetNumeroFrameInImage(Image image, ref int numeroFrame, ref string msgErrore)
        {
            try
            {
                // Uses the first frame dimension the image reports. A bitmap built from a PDF page
                // has one frame.
                FrameDimension dim = new FrameDimension(image.FrameDimensionsList[0]);
                numeroFrame = image.GetFrameCount(dim);
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Seleziona il frame relativo all'immagine
        /// </summary>
        /// <param name="image"></param>
        /// <param name="frameNumber"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool SelectFrame(Image image, int frameNumber, ref string msgErrore)
        {
            try
            {
                FrameDimension dim = new FrameDimension(image.FrameDimensionsList[0]);
                // Changes the active frame in place, and the next ReadBarcodes call reads that
                // frame.
                image.SelectActiveFrame(dim, frameNumber);
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Ottiene la lista dei barcode trovato in un'immagine
        /// </summary>
        /// <param name="readerBarcode"></param>
        /// <param name="image"></param>
        /// <param name="bCercaBarcodePersonalizzati"></param>
        /// <param name="barcodes"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool VerificaPresenzaBarcodeValidi(BarcodeReader readerBarcode, Image image, bool bCercaBarcodePersonalizzati, ref List<ClsInfoBarcode> barcodes, ref string msgErrore)
        {
            try
            {
                // reperisco i barcode dall'immagine e rimuovo quelli ripetuti; in caso di errore la lettura viene ritentata una volta
                IBarcodeInfo[] barcodesRaw;
                // A read exception gets one retry. A second failure returns false with that
                // exception's text and leaves the list as it was.
                try
                {
                    barcodesRaw = readerBarcode.ReadBarcodes(image);
                }
                catch
                {
                    try
                    {
                        barcodesRaw = readerBarcode.ReadBarcodes(image);
                    }
                    catch (Exception ex)
                    {
                        msgErrore = ex.ToString();
                        return false;
                    }
                }

                if (barcodesRaw != null && barcodesRaw.Length > 0)
                {
                    // Duplicates within this frame are removed with CompareBarcodeInfo before
                    // filtering.
                    CompareBarcodeInfo comparer = new CompareBarcodeInfo();
                    barcodesRaw = barcodesRaw.Distinct(comparer).ToArray();
                }

                // verifico la presenza dei barcode validi
                string valBarcode = "";
                double confidence = 0;
                string MsgEccezioni = "";
                // A barcode is kept only if GetBarcodeInfo accepts its text, its library
                // confidence is not below percTolleranza, and it is Code 128 or PDF417. For
                // example, a tolerance of 80.6 sets the reader minimum to 80, so a code at 80.3 is
                // read but dropped here.
                for (int i = 0; i < barcodesRaw.Length; i++)
                {
                    // solamente barcode validi e che possiedono la confidence prevista
                    if (GetBarcodeInfo(barcodesRaw[i], ref valBarcode, ref confidence, ref MsgEccezioni) && !(barcodesRaw[i].Confidence < percTolleranza))
                    {
                        // solamente barcode 128 e PDF417
                        if (barcodesRaw[i].BarcodeType == BarcodeType.Code128 || barcodesRaw[i].BarcodeType == BarcodeType.PDF417)
                        {
                            // Standard mode requires the value to start with the header from
                            // GetIntestazioneBarcodeVELTADEX and to be longer than it.
                            // Personalized mode keeps any code for which the SDK finds a category
                            // and mapping, with no header check.
                            if (!bCercaBarcodePersonalizzati)
                            {
                                // se possiedono l'intestazione formale aggiungo alla lista
                                if (valBarcode.Length > ClsIntegrazioneSdk.GetIntestazioneBarcodeVELTADEX.Length &&
                                    valBarcode.Substring(0, ClsIntegrazioneSdk.GetIntestazioneBarcodeVELTADEX.Length) == ClsIntegrazioneSdk.GetIntestazioneBarcodeVELTADEX)
                                {
                                    ClsInfoBarcode infoBarcode = new ClsInfoBarcode();
                                    infoBarcode.Barcode = valBarcode;
                                    barcodes.Add(infoBarcode);
                                }
                            }
                            else
                            {
                                ClsInfoBarcode infoBarcode = new ClsInfoBarcode();
                                int codCategoria = 0;
                                int codMappatura = 0;
                                string descrCategoria = "";
                                // A failed personalized lookup leaves its message in msgErrore,
                                // and the callers add it to the exclusion or non-archived log
                                // line.
                                if (objSdk.SDK_GetCategoriaBarcodePersonalizzati(objSdk.UtenteBusiness, objSdk.AziendaBusiness, objSdk.DittaBusiness, valBarcode, out codCategoria, out codMappatura, out descrCategoria, ref msgErrore))
                                {
                                    infoBarcode.Barcode=valBarcode;
                                    infoBarcode.CodCategoria = codCategoria;
                                    infoBarcode.DescrCategoria = descrCategoria;
                                    infoBarcode.CodMappatura = codMappatura;
                                    barcodes.Add(infoBarcode);
                                }
                            }
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Ottiene dal singolo barcode trovato tutte le informazioni che sono utili per archiviare
        /// </summary>
        /// <param name="info"></param>
        /// <param name="valoreBarcode"></param>
        /// <param name="confidence"></param>
        /// <param name="msgEccezioni"></param>
        private bool GetBarcodeInfo(IBarcodeInfo info, ref string valoreBarcode, ref double confidence, ref string msgEccezioni)
        {
            // Sets the value display before reading Value, so the GS1 and character checks below
            // see the text as rendered with that setting. Any value that the GS1 codec recognizes
            // as a GS1 format is rejected.
            info.ShowNonDataFlagsInValue = true;   

            //reperisce il barcode
            valoreBarcode = info.Value;

            // non ci sono barcode da trattare come GS1
            if (GS1Codec.GetSymbologyFormat(valoreBarcode) != null)
            {
                msgEccezioni = "Il barcode possiede una codifica GS1";
                return false;
            }

            // non si devono gestire barcode con caratteri non consentiti
            char carattereNonConsentito = ' ';
            // Characters below space, other than tab, line feed and carriage return, reject the
            // barcode. For example, code 27 is rejected and code 9 passes.
            if (BarcodePossiedeCaratteriNonConsentiti(valoreBarcode, ref carattereNonConsentito))
            {
                msgEccezioni = "Il barcode possiede un carattere non consentito:\t" + carattereNonConsentito.ToString();
                return false;
            }

            // il valore di confidence cambia in base al valore impostato
            if (info.Confidence == 101)
            {
                // 101 maps to -1 and other values are rounded. VerificaPresenzaBarcodeValidi does
                // not compare this output; it reads info.Confidence directly.
                confidence = -1;
            }
            else
            {
                confidence = Math.Round(info.Confidence);
            }

            return true;
        }

        /// <summary>
        /// Verifica se il testo possiede caratteri non validi
        /// </summary>
        /// <param name="text"></param>
        /// <param name="carattereNonConsentito"></param>
        /// <returns></returns>
        private bool BarcodePossiedeCaratteriNonConsentiti(string text, ref char carattereNonConsentito)
        {
            if (text != null)
            {
                for (int i = 0; i < text.Length; i++)
                {
                    if ((text[i] < ' ') && (text[i] != '\n') && (text[i] != '\r') && (text[i] != '\t'))
                    {
                        carattereNonConsentito = text[i];
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Inizializza il lettore dei barcode
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="percTolleranza"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool InizializzaBarcodeReader(out BarcodeReader reader, ref double percTolleranza, ref short numMaxPagine, ref string msgErrore)
        {
            try
            {
                // Each call builds a new reader with automatic recognition, scan interval 3, five
                // expected barcodes, all four scan directions, and only Code 128 and PDF417.
                // percTolleranza and numMaxPagine are the class fields passed by ref, so the call
                // refreshes them for the whole instance. MinConfidence takes the floor of the
                // tolerance, so 80.6 becomes 80.
                reader = new BarcodeReader();
                reader.Settings.AutomaticRecognition = true;
                reader.Settings.ScanInterval = 3;   
                reader.Settings.ExpectedBarcodes = 5;

                // recupero la % di precisione
                if (!objSdk.GetPercentualeTolleranzaBarcode(ref percTolleranza, ref msgErrore))
                {
                    msgErrore = "Errore in fase di ottenimenento percentuale tolleranza " + msgErrore;
                    return false;
                }

                // reperisco il numero massimo di pagine
                if (!objSdk.GetNumeroMassimoPagine(ref numMaxPagine, ref msgErrore))
                {
                    msgErrore = "Errore in fase di ottenimenento numero massimo pagine singolo file " + msgErrore;
                    return false;
                }

                // il valore deve essere passato come intero
                reader.Settings.MinConfidence = (int)Math.Floor(percTolleranza);

                // devo dirgli di non prendere in considerazione i barcode GS1
                reader.Settings.TryTransmitGS1Value = false;

                // direz scansione
                reader.Settings.ScanDirection = ScanDirection.LeftToRight | ScanDirection.RightToLeft |
                                                    ScanDirection.TopToBottom | ScanDirection.BottomToTop;

                // Symbology da leggere
                reader.Settings.ScanBarcodeTypes = BarcodeType.Code128 | BarcodeType.PDF417;

                return true;
            }
            catch (Exception ex)
            {
                // reader is set to null so the out parameter is assigned on the failure path.
                reader = null;
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Ottiene e setta le cartelle di lavoro
        /// </summary>
        /// <param name="cartellaFileSpezzati"></param>
        /// <param name="cartellaFileTrattati"></param>
        /// <param name="cartellaFileEsclusi"></param>
        /// <param name="cartellaLog"></param>
        /// <param name="cartellaFileNonArchiviati"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool GetCartelleDiLavoro(bool bCreaCartelleLavoroPerSpezzamentoFile, bool bEffettuaArchiviazioneFile, string cartellaBaseLavori, ref string cartellaFileSpezzati, ref string cartellaFileTrattati, ref string cartellaFileEsclusi, ref string cartellaLog, ref string cartellaFileNonArchiviati, ref string msgErrore)
        {
            try
            {
                // The work folder is named after the formatted system date, so runs on the same
                // day share its subfolders. Log is always created; the splitting folders are
                // created only with splitting, and NonArchiviati only with archiving. Otherwise
                // those refs keep their incoming values.
                string cartellaLogLavoro = Path.Combine(cartellaBaseLavori, ClsIntegrazioneSdk.GetDataSistemaFormattata());
                if (!Directory.Exists(cartellaLogLavoro))
                {
                    Directory.CreateDirectory(cartellaLogLavoro);
                }
                cartellaLog = Path.Combine(cartellaLogLavoro, CARTELLA_LOG);
                if (!Directory.Exists(cartellaLog))
                {
                    Directory.CreateDirectory(cartellaLog);
                }

                if (bCreaCartelleLavoroPerSpezzamentoFile)
                {
                    cartellaFileSpezzati = Path.Combine(cartellaLogLavoro, CARTELLA_SPEZZATI);
                    if (!Directory.Exists(cartellaFileSpezzati))
                    {
                        Directory.CreateDirectory(cartellaFileSpezzati);
                    }
                    cartellaFileTrattati = Path.Combine(cartellaLogLavoro, CARTELLA_LAVORATI);
                    if (!Directory.Exists(cartellaFileTrattati))
                    {
                        Directory.CreateDirectory(cartellaFileTrattati);
                    }
                    cartellaFileEsclusi = Path.Combine(cartellaLogLavoro, CARTELLA_ESCLUSI);
                    if (!Directory.Exists(cartellaFileEsclusi))
                    {
                        Directory.CreateDirectory(cartellaFileEsclusi);
                    }
                }

                if (bEffettuaArchiviazioneFile)
                {
                    cartellaFileNonArchiviati = Path.Combine(cartellaLogLavoro, CARTELLA_NON_ARCHIVIATI);
                    if (!Directory.Exists(cartellaFileNonArchiviati))
                    {
                        Directory.CreateDirectory(cartellaFileNonArchiviati);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Setta le cartelle di lavoro senza LOG
        /// </summary>
        /// <param name="cartellaFileSpezzati"></param>
        /// <param name="cartellaFileTrattati"></param>
        /// <param name="cartellaFileEsclusi"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool GetCartelleDiLavoro(string cartellaBaseLavori, ref string cartellaFileSpezzati, ref string cartellaFileTrattati, ref string cartellaFileEsclusi, ref string msgErrore)
        {
            try
            {
                // A variant without Log or NonArchiviati: it uses the same dated folder and
                // creates the three splitting subfolders when they are missing.
                string cartellaLogLavoro = Path.Combine(cartellaBaseLavori, ClsIntegrazioneSdk.GetDataSistemaFormattata());
                if (!Directory.Exists(cartellaLogLavoro))
                {
                    Directory.CreateDirectory(cartellaLogLavoro);
                }
                cartellaFileSpezzati = Path.Combine(cartellaLogLavoro, CARTELLA_SPEZZATI);
                if (!Directory.Exists(cartellaFileSpezzati))
                {
                    Directory.CreateDirectory(cartellaFileSpezzati);
                }
                cartellaFileTrattati = Path.Combine(cartellaLogLavoro, CARTELLA_LAVORATI);
                if (!Directory.Exists(cartellaFileTrattati))
                {
                    Directory.CreateDirectory(cartellaFileTrattati);
                }
                cartellaFileEsclusi = Path.Combine(cartellaLogLavoro, CARTELLA_ESCLUSI); 
                if (!Directory.Exists(cartellaFileEsclusi))
                {
                    Directory.CreateDirectory(cartellaFileEsclusi);
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Crea il PDF partendo da uno più grande
        /// </summary>
        /// <param name="cartellaSpezzature"></param>
        /// <param name="fileDaCopiare"></param>
        /// <param name="daPagina"></param>
        /// <param name="aPagina"></param>
        /// <param name="numSpezzatura"></param>
        /// <param name="bSaltaPaginaBianca"></param>
        /// <param name="pathFinale"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        private bool CreaPdf(string cartellaSpezzature, string fileDaCopiare, int daPagina, int aPagina, int numSpezzatura, bool bSaltaPaginaBianca, ref string pathFinale, ref string msgErrore)
        {
            try
            {
                // The output name is the source name plus "_" and the split number, with the
                // original extension; for example, lotto.pdf with number 2 gives lotto_2.pdf in
                // Spezzati. The SDK builds the PDF from the page range and may skip blank pages.
                pathFinale = Path.Combine(cartellaSpezzature, Path.GetFileNameWithoutExtension(fileDaCopiare) + "_" + numSpezzatura + Path.GetExtension(fileDaCopiare));
                return objSdk.SDKCreaPdf(fileDaCopiare, daPagina, aPagina, pathFinale, bSaltaPaginaBianca, ref msgErrore);
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Elimina tutte le spezzature di un file dalla cartella
        /// </summary>
        /// <param name="nomeFile"></param>
        /// <param name="cartella"></param>
        /// <param name="eccezioni"></param>
        /// <param name="msgErrore"></param>
        private bool CancellaTutteLeSpezzatureDelFile(string nomeFile, string cartella, ref string eccezioni, ref string msgErrore)
        {
            try
            {
                // Matches only name_<digits>.ext. For fattura.pdf, fattura_1.pdf and
                // fattura_12.pdf match, while fattura_a.pdf and fattura_.pdf do not. Failed
                // deletions are collected in eccezioni, and the method still returns true.
                string prefisso = Path.GetFileNameWithoutExtension(nomeFile) + "_";
                string[] files = Directory.GetFiles(cartella, prefisso + "*" + Path.GetExtension(nomeFile))
                    .Where(f => Path.GetFileNameWithoutExtension(f).Length > prefisso.Length && Path.GetFileNameWithoutExtension(f).Substring(prefisso.Length).All(char.IsDigit))
                    .ToArray();
                foreach (string file in files)
                {
                    if (!objSdk.CancellaFile(file, ref eccezioni))
                    {
                        eccezioni += Path.GetFileName(file) + Environment.NewLine;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Scrive l'errore bloccante su un apposito file log
        /// </summary>
        /// <param name="cartellaLog"></param>
        /// <param name="erroriBloccanti"></param>
        /// <param name="fileArchiviati"></param>
        /// <param name="fileNonArchiviati"></param>
        /// <param name="cartellaNonArchiviati"></param>
        /// <param name="bInvioMail"></param>
        /// <param name="msgErrore"></param>
        private void ScriviLogErroriBloccanti(string cartellaLog, string erroriBloccanti, string fileArchiviati, string fileNonArchiviati, string cartellaNonArchiviati, bool bApriFile, bool bInvioMail, ref string msgErrore)
        {
            try
            {
                // The details are appended to the local parameter, so the caller's string does not
                // change.
                if (fileArchiviati != "")
                {
                    erroriBloccanti += Environment.NewLine + "Tuttavia i seguenti file sono stati archiviati" + Environment.NewLine + fileArchiviati;
                }

                if (fileNonArchiviati != "")
                {
                    erroriBloccanti += Environment.NewLine + "I seguenti file non sono stati archiviati e sono stati spostati nella cartella " + cartellaNonArchiviati + Environment.NewLine + fileNonArchiviati;
                }

                string cartellaTemp = "";
                string fileNameProblem = "";
                // An empty cartellaLog means folder preparation never completed. The text then
                // goes to the application log folder as ErroriBloccanti_ followed by the formatted
                // date.
                if (cartellaLog != "")
                {
                    cartellaTemp = cartellaLog;
                    fileNameProblem = FILE_ERRORI_BLOCCANTI;
                }
                else
                {
                    cartellaTemp = Path.Combine(ClsIntegrazioneSdk.PathApplicazione, ClsIntegrazioneSdk.GetCartellaLog);
                    fileNameProblem = Path.GetFileNameWithoutExtension(FILE_ERRORI_BLOCCANTI) + "_" + ClsIntegrazioneSdk.GetDataSistemaFormattata() + Path.GetExtension(FILE_ERRORI_BLOCCANTI);
                }

                //scrivo su file
                ClsIntegrazioneSdk.ScriviFile(cartellaTemp, fileNameProblem, erroriBloccanti, bApriFile, ref msgErrore);

                // invio la mail degli errori
                if (bInvioMail)
                {
                    // Sends this single log as the attachment, separately from the mail sent at
                    // the end of the run.
                    InvioMail(new List<string>() { Path.Combine(cartellaTemp, fileNameProblem) });
                }
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
            }
        }

        /// <summary>
        /// Invia la mail di errori sull'archiviazione
        /// </summary>
        /// <param name="fileDaAllegare"></param>
        private void InvioMail(List<string> fileDaAllegare)
        {
            string email = "";
            // If the recipient lookup fails or returns no address, the method returns without
            // sending anything.
            if (!objSdk.GetDestinatariEmailProblemiArchBarcode(ClsIntegrazioneSdk.LoginBF, ClsIntegrazioneSdk.DittaBF, out email))
            {
                return;
            }

            if (string.IsNullOrEmpty(email))
            {
                return;
            }

            // The subject carries the current local time, and the body points to the attachments.
            string oggettoMail = "Problemi archiviazione barcode - data: " + DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss");
            string testoMail = "Il dettaglio dei problemi riscontrati è contenuto negli allegati";
            
            UtilityBF.InvioEmail(email, fileDaAllegare, oggettoMail, testoMail);
        }

        /// <summary>
        /// Imposta nel Message file BF l'indirizzo del file di LOG
        /// </summary>
        private void SettaTipoErroriBusinessFileALog(string pathFile)
        {
            // Creates the SDK log file at pathFile, then sets the static message type to Log, so
            // later messages follow that setting for the rest of the process.
            objSdk.SDK_LOG_CreateFileLog(pathFile);
            ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.Log;
        }

        /// <summary>
        /// Decodifica il testo del barcode tramite le transcodifiche configurate
        /// </summary>
        /// <param name="tipo"></param>
        /// <param name="testo"></param>
        /// <returns></returns>
        private bool TranscodificheBarcode_Decodifica
             (ClsBarcodeTranscodifiche.enumTipologieTranscodifiche tipo, ref string testo)
        {

            // Only the number-to-text direction is looked up. When no entry exists the text keeps
            // its barcode value, and a failed lookup returns false.
            bool trovatoNelDatabase = false;
            string sTesto = "";

            // Il database si espone solo num->Testo
            if (!objSdk.StringaSostitutivaInBarcode(true, tipo, testo, ref trovatoNelDatabase, ref sTesto)) return false;
            if (trovatoNelDatabase == true)
            {
                testo = sTesto;
            }

            return true;
        }

        /// <summary>
        /// Verifica se il tipo documento è una nota di prelievo
        /// </summary>
        /// <param name="tipork"></param>
        /// <returns></returns>
        private bool IsNotePrelievo(string tipork)
        {
            // True only for the type "W". It receives codTipoOggetto after transcoding.
            if(tipork == "W")
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        private bool IsFatturaDifferita(string tipork)
        {
            // True for five type values. Like IsNotePrelievo, it receives the type after
            // transcoding.
            return tipork == "D" || tipork == "K" || tipork == "P" || tipork == "£" || tipork == "(";
        }
        #endregion

        #region UI


        /// <summary>
        /// Registra la chiusura distinguendo se il form è stato aperto dalla schedulazione
        /// </summary>
        /// <param name="bFromSchedulazione"></param>
        public static void InsertLogChiudi(bool bFromSchedulazione)
        {
            // Records the close in the GDPR log, with either the scheduled or the non-scheduled
            // origin.
            if (!bFromSchedulazione)
            {
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.NoSchedulazione);
            }
            else
            {
                ClsGDPR_Log.InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog.Schedulazione);
            }
        }


        #endregion

        #endregion
    }
}
