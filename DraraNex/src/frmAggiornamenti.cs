/*
 * Drives a one-window update run: it reads an update folder path from a text file next to the
 * executable, compares the integer in a version file there with the one in the current directory,
 * and copies the update folder's files over the current directory. On Shown it may relaunch itself
 * elevated, then starts a check-only pass on a BackgroundWorker and, on the UI thread, stops the
 * processes and the Windows service named by the constants, recording in public flags what it
 * stopped. Pressing cmdAggiorna runs the same worker with copying enabled; the worker touches
 * controls only through the _DaThread wrappers, which Invoke onto the UI thread. When the user
 * closes the form, FormClosing restarts whatever the flags say was stopped.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Threading;
using System.ServiceProcess;
using System.Security.Principal;

namespace DraraNex
{
    public partial class frmAggiornamenti : Form
    {
        /// <summary>
        /// File names looked up with Directory.GetFiles, and process names derived from them with
        /// Path.GetFileNameWithoutExtension; NOME_FILE_FEGATEWAY_SVC is a service name passed to
        /// ServiceController, not a file.
        /// </summary>
        private const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";
        private const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";
        private const string NOME_FILE_BFLIVE = "VELTADEX_BFLive_UI.exe";
        private const string NOME_FILE_FEGATEWAY = "ElreVan_Gui.exe";
        private const string NOME_FILE_FEGATEWAY_SVC = "ElreVan Servizio";

        /// <summary>
        /// Semaphore files looked for under CurrentDirectory\FOLDER_ROOT by
        /// IsFEGatewaySvcInElaborazione; if either one exists, the service is not stopped.
        /// </summary>
        protected const string FOLDER_ROOT = "VELTADEX_FE_Gateway";
        protected const string SEMAFORO_BLOCCO_BF_ACQUISTI = "BLOCCO_BF_A.txt";
        protected const string SEMAFORO_BLOCCO_BF_VENDITE = "BLOCCO_BF_V.txt";

        /// <summary>
        /// Custom control codes sent with ServiceController.ExecuteCommand after FormClosing
        /// restarts the service; Windows accepts custom codes only from 128 upward, so the values
        /// sit in that range.
        /// </summary>
        public enum ServiceCustomCommands { StopWorker = 128, RestartWorker = 129, CheckWorker = 130 };

        /// <summary>
        /// InitializeComponent also assigns this as the form's Name, so it has to stay a constant
        /// reachable from there.
        /// </summary>
        private const string NomeClasse = "frmAggiornamenti";

        /// <summary>
        /// Delegate types for the On* handlers below; Control.Invoke needs a concrete delegate to
        /// marshal each call onto the UI thread.
        /// </summary>
        delegate void SettaLabelStati(string testo);
        delegate void SettaLabelAggNumber(string pServer, string pLocal);
        delegate void InizializzaProgressBar(int min, int max);
        delegate void IncrementaProgressBar();
        delegate void IncrementaProgressBarFinoAMax();
        delegate void AzzeraProgressBar();
        delegate void SettaStatoControlli(bool bBlocca);

        /// <summary>
        /// Set by Main for the /live argument and by KillProcess after it kills the
        /// NOME_FILE_BFLIVE process; FormClosing relaunches that executable when it is true.
        /// gatewayLive and gatewayScvLive play the same role for the gateway GUI and the service.
        /// </summary>
        public bool forzaLancioBFLive = false;
        public bool gatewayLive = false;
        public bool gatewayScvLive = false;

        /// <summary>
        /// True for the check-only pass started from Shown, false for a real run from cmdAggiorna;
        /// LancioEsecuzione reads it on the worker thread, so it must be set before Aggiorna is
        /// called.
        /// </summary>
        bool gbSoloControlli = false;

        public frmAggiornamenti()
        {
            InitializeComponent();
        }

        private void frmAggiornamenti_Load(object sender, EventArgs e)
        {
            // Cleared until the worker fills them with the server and local version numbers.
            lblServer.Text = "";
            lblClient.Text = "";
        }

        private void frmAggiornamenti_Shown(object sender, EventArgs e)
        {
            // IsFEGatewaySvcInstalled is true only when the service exists and is Running, so
            // elevation is asked for only when there is a running service to stop.
            if (IsFEGatewaySvcInstalled())
            {
                // VERIFICA SE L'UTENTE CORRENTE HA I PERMESSI NECESSARI... SE NO, APRE APPLICATIVO CON PRIVILEGI ELEVATI
                // ES. PER ARRESTARE IL SERVIZIO E RIAVVIARLO DOPO L'AGGIORNAMENTO
                if (!IsAdministrator())
                {
                    MessageBox.Show("Il suo utente non ha i permessi necessari per eseguire alcune operazioni sui Servizi Locali del PC es. il riavvio di " + NOME_FILE_FEGATEWAY_SVC + "." + Environment.NewLine + Environment.NewLine + "Dopo la conferma, il programma sarà eseguito con privilegi amministrativi. Al termine della procedura sarà possibile aggiornare Business File", "Business File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);

                    // Relaunches this same executable through the shell with the runas verb, which
                    // raises the elevation prompt; UseShellExecute must be true for a verb to
                    // apply. The /live flag is passed on so the elevated instance still relaunches
                    // NOME_FILE_BFLIVE when it closes.
                    ProcessStartInfo psi = new ProcessStartInfo
                    {
                        CreateNoWindow = true,
                        UseShellExecute = true,
                        WorkingDirectory = Environment.CurrentDirectory,
                        FileName = Application.ExecutablePath,
                        Arguments = (forzaLancioBFLive ? "/live" : null),
                        Verb = "runas", 
                    };

                    // If the prompt is refused or the start fails, Process.Start throws; this
                    // instance then stays open, unelevated, without running the checks below.
                    try
                    {
                        Process.Start(psi);
                    }
                    catch
                    {
                        return;
                    }

                    // Application.Exit closes the form with CloseReason.ApplicationExitCall, so
                    // FormClosing restarts nothing here; the elevated instance carries on with the
                    // run.
                    Application.Exit();
                    return;
                }
                this.Text = "INSTALLAZIONE AGGIORNAMENTI (Amministratore)";
            }

            // Check-only pass: the worker reads and shows both version numbers but copies nothing.
            // Aggiorna returns at once, so KillProcess below runs on the UI thread while the
            // worker may still be reading files.
            gbSoloControlli = true;

            // FACCIO UN GIRO A VUOTO CHE NON SPEGNE NIENTE
            Aggiorna();

            // QUI ARRESTO I PROGRAMMI E/O SERVIZI OBBLIGATORI
            if (!KillProcess())
            {
                // Close raises FormClosing with CloseReason.UserClosing, so anything KillProcess
                // had already stopped before the cancelled prompt is started again.
                MessageBox.Show("Attenzione! Se non si arrestano i programmi e/o servizi obbligatori, non è possibile procedere con l'aggiornamento di Business File. Per rieseguire la procedura di aggiornamento, occorre avviare Business File", "Business File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                this.Close();
            }   

        }

        private void frmAggiornamenti_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Only a user close (the window's close box, cmdEsci or Close from code) restarts the
            // stopped components; an Application.Exit close skips all of this.
            if (e.CloseReason == CloseReason.UserClosing)
            { 
                // Relaunches the executable that KillProcess stopped or that /live asked for, with
                // the current directory, the copy target, as working directory.
                if (forzaLancioBFLive)
                {
                    ProcessStartInfo psi = new ProcessStartInfo();
                    psi.CreateNoWindow = true;
                    psi.UseShellExecute = false;
                    psi.WorkingDirectory = Environment.CurrentDirectory;
                    psi.FileName = NOME_FILE_BFLIVE;

                    Process.Start(psi);
                }

                if (gatewayLive)
                {
                    ProcessStartInfo psi = new ProcessStartInfo();
                    psi.CreateNoWindow = true;
                    psi.UseShellExecute = true;
                    psi.WorkingDirectory = Environment.CurrentDirectory;
                    psi.FileName = NOME_FILE_FEGATEWAY;

                    Process.Start(psi);
                }

                // The service is started only if it is Stopped right now; one that is starting or
                // already running is left alone.
                if (gatewayScvLive)
                {
                    try
                    {
                        using (ServiceController svc_fe = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                        {
                            if (svc_fe.Status == ServiceControllerStatus.Stopped)
                            {
                                svc_fe.Start();

                                // WaitForStatus throws a System.ServiceProcess.TimeoutException if
                                // Running is not reached within 30 seconds; the catch below
                                // swallows it and the custom commands are then not sent.
                                svc_fe.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30));

                                // spegne e riaccende il worker del servizio dopo l'avvio
                                svc_fe.ExecuteCommand((int)ServiceCustomCommands.StopWorker);
                                svc_fe.ExecuteCommand((int)ServiceCustomCommands.RestartWorker);
                            }
                        }
                    }
                    catch
                    {
                        // accade qualora non ci sia il servizio "ElreVan Servizio" nel pc
                    }
                }
            }
        
        }

        private void cmdAggiorna_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            // Switches the next worker run from check-only to copy mode.
            gbSoloControlli = false;

            cmdAggiorna.Enabled = false;

            // The five-second Sleep blocks the UI thread before the worker starts; Aggiorna then
            // returns at once, so the lines after it run while the copy is still going, and the
            // worker disables the buttons itself through SettaStatoControlli_DaThread.
            System.Threading.Thread.Sleep(5000);

            Aggiorna();

            cmdAggiorna.Enabled = true;

            Cursor.Current = Cursors.Default;
        }

        private void cmdEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        #region Gestione Thread
        ///////////////////////////////////////////////////////////////
        // Funzioni per gestione file da thread
        //
        private void OnSettaLabelStati(string testo)
        {
            lbStato.Text = testo;
        }
        private void OnSettaLabelAggNumber(string pServer, string pLocal)
        {
            lblServer.Text = pServer;
            lblClient.Text = pLocal;
        }
        private void OnInizializzaProgressBar(int min, int max)
        {
            pbProgresso.Minimum = min;
            pbProgresso.Maximum = max;
        }
        private void OnIncrementaProgressBar()
        {
            pbProgresso.Increment(1);
        }
        private void OnIncrementaProgressBarFinoAMax()
        {
            // Fills the bar at the end even when skipped folders or an interrupted copy left it
            // short.
            pbProgresso.Value = pbProgresso.Maximum;
        }
        private void OnAzzeraProgressBar()
        {
            pbProgresso.Value = pbProgresso.Minimum;
        }
        private void OnSettaStatoControlli(bool bBlocca)
        {
            // Locks both buttons together while the worker runs, so neither a second run nor
            // cmdEsci can start mid-copy; the window's close box is not affected.
            cmdAggiorna.Enabled = !bBlocca;
            cmdEsci.Enabled = !bBlocca;
        }

        private void ValorizzaLabelStati_DaThread(String testo)
        {
            // Invoke runs the handler on the UI thread and blocks the worker until it returns, so
            // label and bar updates happen in call order; each wrapper below follows the same
            // pattern.
            this.Invoke(new SettaLabelStati(OnSettaLabelStati), testo);
        }
        private void ValorizzaLabelAggNumber_DaThread(String pServer, String pLocal)
        {
            this.Invoke(new SettaLabelAggNumber(OnSettaLabelAggNumber), pServer, pLocal);
        }
        private void InizializzaProgressBar_DaThread(int min, int max)
        {
            this.Invoke(new InizializzaProgressBar(OnInizializzaProgressBar), min, max);
        }
        private void IncrementaProgressBar_DaThread()
        {
            this.Invoke(new IncrementaProgressBar(OnIncrementaProgressBar));
        }
        private void IncrementaProgressBarFinoAMax_DaThread()
        {
            this.Invoke(new IncrementaProgressBarFinoAMax(OnIncrementaProgressBarFinoAMax));
        }
        private void AzzeraProgressBar_DaThread()
        {
            this.Invoke(new AzzeraProgressBar(OnAzzeraProgressBar));
        }
        private void SettaStatoControlli_DaThread(bool bBlocca)
        {
            this.Invoke(new SettaStatoControlli(OnSettaStatoControlli), bBlocca);
        }
        #endregion

        private void Aggiorna()
        {
            // A new BackgroundWorker on every call, with no completion handler: LancioEsecuzione
            // reports its own results and errors. The form passed as argument is not read;
            // LancioEsecuzione uses instance fields.
            System.ComponentModel.BackgroundWorker backgroundworker = new System.ComponentModel.BackgroundWorker();

            backgroundworker.DoWork += new DoWorkEventHandler(LancioEsecuzione);

            backgroundworker.RunWorkerAsync(this);
        }

        private string GetPathApplicazione()
        {
            // Returns the folder of the executing assembly with its trailing separator: for
            // C:\Prog\app.exe the last segment app.exe (7 characters) is cut, leaving C:\Prog\.
            // Splitting on both '\\' and DirectorySeparatorChar finds the last segment whichever
            // separator the path uses.
            String path = Assembly.GetExecutingAssembly().Location;
            String[] sArrayRighe = path.Split('\\', Path.DirectorySeparatorChar);
            String fileExe = sArrayRighe[sArrayRighe.Count() - 1];
            path = path.Substring(0, path.Length - fileExe.Length);
            return path;
        }

        private void LancioEsecuzione(object sernder, DoWorkEventArgs e)
        {            
            try
            {
                // Resets the status label and progress bar before any check.
                OperazioneAvviata();

                Boolean bInizioProcedura = false, bInterrotto = false, bErrori = false;

                Cursor.Current = Cursors.WaitCursor;
                SettaStatoControlli_DaThread(true);                
                // bLetturaIniziale is false here, so every validation message in
                // EseguiAggiornamenti is shown; a false result means that method has already told
                // the user why.
                bErrori = !EseguiAggiornamenti(gbSoloControlli, false, ref bInizioProcedura, ref bInterrotto);                
                SettaStatoControlli_DaThread(false);
                Cursor.Current = Cursors.Default;
                // The check-only pass ends here, with controls re-enabled and no summary message.
                if (gbSoloControlli) return;

                OperazioneTerminata();

                // On errors no summary appears, since the failing step showed its own message.
                // Otherwise the flags pick the text: neither set gives the success message;
                // bInizioProcedura (some file failed to copy) and bInterrotto (user answered No)
                // each add a line before the incomplete-update line.
                if (!bErrori)
                {
                    String sMessage = "";
                    if (!(bInizioProcedura | bInterrotto)) sMessage = "Aggiornamento correttamente eseguito";
                    else
                    {
                        if (bInizioProcedura) sMessage = "Alcuni file non sono stati aggiornati\n";
                        if (bInterrotto) sMessage += "Operazione interrotta dall'utente\n";
                        sMessage += "L'aggiornamento NON è stato completamente eseguito";
                    }

                    MessageBox.Show(sMessage, "Business File",
                           MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception ex)
            {
                // Anything escaping EseguiAggiornamenti's own handling, such as a failure in the
                // progress setup before it, is shown here as a full exception dump.
                System.Windows.Forms.MessageBox.Show(ex.ToString(), "Business File", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // Runs even after the normal path re-enabled the buttons, so an exception cannot
                // leave them disabled.
                SettaStatoControlli_DaThread(false);
                Cursor.Current = Cursors.Default;
            }
        }

        private void OperazioneTerminata()
        {
            ValorizzaLabelStati_DaThread("Procedura terminata");
            IncrementaProgressBarFinoAMax_DaThread();
        }

        private void OperazioneAvviata()
        {
            ValorizzaLabelStati_DaThread("");
            // A 0..1 range reset to 0 holds until CopiaFile sets the range to the real file count;
            // OperazioneTerminata then jumps to the maximum.
            InizializzaProgressBar_DaThread(0, 1);
            AzzeraProgressBar_DaThread();
        }

        /// <summary>
        /// Returns false after showing a message on any failed check or exception, true otherwise,
        /// including when nothing is copied. bLetturaIniziale suppresses most messages, though the
        /// duplicate path file and empty path file checks show theirs regardless. bFileNonCopiati
        /// and bInterrotto are only ever set to true, so the caller must start them false.
        /// </summary>
        private Boolean EseguiAggiornamenti(bool bSoloControlli, Boolean bLetturaIniziale, ref Boolean bFileNonCopiati, ref Boolean bInterrotto)
        {
            Object pathDaCuiAggiorna = null;
            Object pathInstallazione = null;
            String pathAggiornamenti;
            Int32 iAggNumberServer = 0;
            Int32 iAggNumberLocal = 0;

            try
            {
                if (!bLetturaIniziale) ValorizzaLabelStati_DaThread("Validazioni in corso...");

                // The text file naming the update folder is looked for next to the executable,
                // while the installation folder below is the current directory; the two can
                // differ.
                pathDaCuiAggiorna = GetPathApplicazione();

                String[] nomeFile = Directory.GetFiles(pathDaCuiAggiorna.ToString(), NOME_FILE_PATHAGGIORNAMENTI);
                if (nomeFile.Length == 0)
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nella cartella " + pathDaCuiAggiorna.ToString() + " non è stato trovato il file " + NOME_FILE_PATHAGGIORNAMENTI);
                    return false;
                }
                else if (nomeFile.Length > 1)
                {
                    System.Windows.Forms.MessageBox.Show("Nella cartella " + pathDaCuiAggiorna.ToString() + " è stato trovato più di un file che corrisponde al pattern " + NOME_FILE_PATHAGGIORNAMENTI);
                    return false;
                }

                // Only the first line counts, trimmed; further lines are ignored, and a blank
                // first line fails the empty check below.
                String[] sArrayRighe = File.ReadAllLines(nomeFile[0]);

                if (sArrayRighe.Length == 0)
                {
                    System.Windows.Forms.MessageBox.Show("Nel file " + NOME_FILE_PATHAGGIORNAMENTI + " non risulta che ci siano righe");
                    return false;
                }

                pathAggiornamenti = sArrayRighe[0].Trim();    // prendo la prima riga

                if (pathAggiornamenti == "")
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Cartella degli aggiornamenti non valorizzata");
                    return false;
                }

                if (!Directory.Exists(pathAggiornamenti))
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Cartella degli aggiornamenti " + pathAggiornamenti + " non esistente/raggiungibile");
                    return false;
                }

                // leggo posizione d'installazione (cartella corrente)
                pathInstallazione = System.Environment.CurrentDirectory;
                // The current directory is the copy target; the elevated relaunch keeps it by
                // passing Environment.CurrentDirectory as WorkingDirectory.
                if (pathInstallazione == null)
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Cartella d'installazione non identificata in questa macchina");
                    return false;
                }

                String pathInstallazione_s = pathInstallazione.ToString();
                if (pathInstallazione_s.Trim() == "")
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Cartella d'installazione non valorizzata in questa macchina");
                    return false;
                }

                if (!Directory.Exists(pathInstallazione_s))
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Cartella d'installazione " + pathInstallazione_s + " non esistente/raggiungibile");
                    return false;
                }

                // leggo aggiornamento cartella di aggiornamenti
                nomeFile = Directory.GetFiles(pathAggiornamenti, NOME_FILE_AGGIORNAMENTI);
                if (nomeFile.Length == 0)
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nella cartella " + pathAggiornamenti + " non è stato trovato il file " + NOME_FILE_AGGIORNAMENTI);
                    return false;
                }
                else if (nomeFile.Length > 1)
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nella cartella " + pathAggiornamenti + " è stato trovato più di un file che corrisponde al pattern " + NOME_FILE_AGGIORNAMENTI);
                    return false;
                }


                // The server number comes from the update folder and the local number from the
                // installation folder; both must parse or the run stops.
                if (!GetValoreFileDegliAggiornamenti(bLetturaIniziale, nomeFile[0], ref iAggNumberServer)) return false;

                // stessa cosa di sopra ma per la locazione d'installazione
                nomeFile = Directory.GetFiles(pathInstallazione_s, NOME_FILE_AGGIORNAMENTI);
                if (nomeFile.Length == 0)
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nella cartella " + pathInstallazione_s + " non è stato trovato il file " + NOME_FILE_AGGIORNAMENTI);
                    return false;
                }
                else if (nomeFile.Length > 1)
                {
                    if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nella cartella " + pathInstallazione_s + " è stato trovato più di un file che corrisponde al pattern " + NOME_FILE_AGGIORNAMENTI);
                    return false;
                }
                if (!GetValoreFileDegliAggiornamenti(bLetturaIniziale, nomeFile[0], ref iAggNumberLocal)) return false;

                // Both numbers are shown even in check-only mode, which is what the pass from
                // Shown is for.
                ValorizzaLabelAggNumber_DaThread(iAggNumberServer.ToString(), iAggNumberLocal.ToString());

                if (!bLetturaIniziale) ValorizzaLabelStati_DaThread("");

                if (bSoloControlli) return true;

                // dialogo di conferma ed eventuale copia
                if (!bLetturaIniziale)
                {
                    // Local 12 against server 12, or local 13 against server 12, asks whether to
                    // force; answering No ends with true and no copy. Local 11 against server 12
                    // goes straight to the lock checks.
                    if (iAggNumberLocal >= iAggNumberServer)
                    {
                        if (MessageBox.Show("Il PC risulta già aggiornato all'ultima versione. Forzare l'aggiornamento?",
                              "Business File",
                              MessageBoxButtons.YesNo,
                              MessageBoxIcon.Question) == DialogResult.No) return true;
                    }

                    // scorro tutti i file della directory dell'aggiornamento e verifico se sono bloccati
                    DirectoryInfo directoryUpd = new DirectoryInfo(pathAggiornamenti);
                    // Each top-level file of the update folder must open for Read with no sharing;
                    // one locked file stops the run before anything is copied. Subfolders are not
                    // checked here.
                    FileInfo[] FilesUpd = directoryUpd.GetFiles("*.*");
                    for (int i = 0; i < FilesUpd.Length; i++)
                    {                        
                        if (IsFileLocked(string.Format("{0}\\{1}",directoryUpd, FilesUpd[i].Name), FileAccess.Read))
                        {
                            System.Windows.Forms.MessageBox.Show(string.Format("Il file e/o componente {0} risulta bloccato da un'altro applicativo nel percorso di Aggiornamento. Chiudere la procedura interessata ed effettuare nuovamente l'aggiornamento", FilesUpd[i].Name), "Business File");                            
                            return false;
                        }
                    }

                    // scorro tutti i file della directory locali e verifico se sono bloccati
                    DirectoryInfo nonIngluseUiDir = new DirectoryInfo(pathInstallazione_s);
                    FileInfo[] FilesCopiaSrn = nonIngluseUiDir.GetFiles("*.*", SearchOption.AllDirectories);

                    // For each update file name, checks the file of that name at the top of the
                    // installation folder for ReadWrite access; a name with no local file counts
                    // as unlocked in IsFileLocked.
                    for (int i = 0; i < FilesUpd.Length; i++)
                    {
                        if (IsFileLocked(string.Format("{0}\\{1}",nonIngluseUiDir, FilesUpd[i].Name), FileAccess.ReadWrite))
                        {
                            System.Windows.Forms.MessageBox.Show(string.Format("Il file e/o componente {0} risulta bloccato da un'altro applicativo nel percorso Locale. Chiudere la procedura interessata ed effettuare nuovamente l'aggiornamento", FilesUpd[i].Name),"Business File");                            
                            return false;
                        }
                    }

                    // CopiaFile returns true whatever happens to single files; copy failures
                    // surface only through the ref flags, which LancioEsecuzione turns into its
                    // summary.
                    if (!CopiaFile(new DirectoryInfo(pathAggiornamenti), pathInstallazione_s, ref bFileNonCopiati, ref bInterrotto)) return false;
                }
                return true;
            }
            catch (Exception err)
            {
                // Any exception, including one from CreateDirectory or a non-IO copy error in
                // CopiaFileDaCartella, lands here and skips the remaining steps.
                MessageBox.Show(err.ToString());
                return false;
            }
        }

        private Boolean CopiaFile(DirectoryInfo pathAggiornamenti, String pathInstallazione, ref Boolean bFileNonCopiati, ref Boolean bInterrotto)
        {
            DirectoryInfo directory = pathAggiornamenti;
            // The progress maximum counts every file in the whole update tree; the loops below
            // visit the root and subfolders down to three levels, and deeper folders are not
            // visited.
            int iFilesCopiaSrt = directory.GetFiles("*.*", SearchOption.AllDirectories).Length;
            InizializzaProgressBar_DaThread(0, iFilesCopiaSrt);
            // scorro solo i file della directory che contiene Aggiornamenti
            String pathOutTemp = "";
            // Root files go straight into pathInstallazione; pathOut returns each folder's
            // destination so the next level nests inside it. Example: update\lib\x\y.dll is copied
            // to install\lib\x\y.dll via pathOutTemp1 = install\lib and pathOutTemp2 =
            // install\lib\x.
            CopiaFileDaCartella(pathAggiornamenti, pathAggiornamenti, pathInstallazione, ref bFileNonCopiati, ref bInterrotto, ref pathOutTemp);

            // prendo solo le cartelle del livello 1, sempre in base all'aggiornamento
            foreach (DirectoryInfo directoryMeno1 in pathAggiornamenti.GetDirectories("*.*", SearchOption.TopDirectoryOnly))
            {
                String pathOutTemp1 = "";
                CopiaFileDaCartella(pathAggiornamenti, directoryMeno1, pathInstallazione, ref bFileNonCopiati, ref bInterrotto, ref pathOutTemp1);

                // prendo solo le cartelle del livello 2, sempre in base all'aggiornamento
                foreach (DirectoryInfo directoryMeno2 in directoryMeno1.GetDirectories("*.*", SearchOption.TopDirectoryOnly))
                {

                    String pathOutTemp2 = "";
                    CopiaFileDaCartella(pathAggiornamenti, directoryMeno2, pathOutTemp1, ref bFileNonCopiati, ref bInterrotto, ref pathOutTemp2);
                    // prendo solo le cartelle del livello 3, sempre in base all'aggiornamento
                    foreach (DirectoryInfo directoryMeno3 in directoryMeno2.GetDirectories("*.*", SearchOption.TopDirectoryOnly))
                    {
                        String pathOutTemp3 = "";
                        CopiaFileDaCartella(pathAggiornamenti, directoryMeno3, pathOutTemp2, ref bFileNonCopiati, ref bInterrotto, ref pathOutTemp3);
                    }
                }

            }
            return true;
        }

        private void CopiaFileDaCartella(DirectoryInfo pathAggiornamento, DirectoryInfo pathDaCuiCopiare, String pathInstallazione, ref Boolean bFileNonCopiati, ref Boolean bInterrotto, ref String pathOut)
        {
            // For the update root the last path segments match, sCartellaDaCapo stays empty and
            // the destination is pathInstallazione itself; any other folder gets its own name
            // appended. Example: root \\srv\agg, source \\srv\agg\lib and target C:\Prog give
            // C:\Prog\lib. Since only the last names are compared, ignoring case, a subfolder
            // named like the root (agg\Agg) is copied into its parent's destination.
            pathOut = "";
            String sDestFile = "";
            String sCartellaDaCapo = "";
            String[] currentAggioranmentoPath = pathAggiornamento.FullName.Split('\\', Path.DirectorySeparatorChar);
            String[] currentFilePath = pathDaCuiCopiare.FullName.Split('\\', Path.DirectorySeparatorChar);
            String sCartellaDestination = "";
            if (currentAggioranmentoPath[currentAggioranmentoPath.Length - 1].ToLower() != currentFilePath[currentFilePath.Length - 1].ToLower()) sCartellaDaCapo = currentFilePath[currentFilePath.Length - 1];
            sCartellaDestination = Path.Combine(pathInstallazione, sCartellaDaCapo);
            pathOut = sCartellaDestination;

            // Creates the destination folder, with any missing parents, before copying.
            if (!Directory.Exists(sCartellaDestination)) Directory.CreateDirectory(sCartellaDestination);
            FileInfo[] FilesFrom = pathDaCuiCopiare.GetFiles("*.*", SearchOption.TopDirectoryOnly);

            foreach (FileInfo file in FilesFrom)
            {
                sDestFile = Path.Combine(sCartellaDestination, file.Name);
                ValorizzaLabelStati_DaThread("Aggiornamento file " + sDestFile);
                // The bar advances for every file before the copy is tried, so skipped and failed
                // files count too.
                IncrementaProgressBar_DaThread();
                try
                {
                    // Files named _draranex.exe, in any case, are left out; every other file
                    // overwrites its destination.
                    if (file.Name.ToLower() != "_draranex.exe") file.CopyTo(sDestFile, true);
                }
                catch (System.IO.IOException err)
                {
                    // Only IOException is handled here; other exceptions propagate to
                    // EseguiAggiornamenti and end the run.
                    bFileNonCopiati = true;

                    DialogResult dr = System.Windows.Forms.DialogResult.None;
                    dr = MessageBox.Show(" Non è possibile aggiornare il file " + sDestFile + " a causa del seguente motivo\n\n " + err.Message + " \n\nSi desidera proseguire con l'aggiornamento degli altri file?", "Messaggio", System.Windows.Forms.MessageBoxButtons.YesNo);
                    if (dr == System.Windows.Forms.DialogResult.No)
                    {
                        bInterrotto = true;
                        // Break ends only this folder's loop; CopiaFile still visits the remaining
                        // folders, and bInterrotto stays true for the summary.
                        break;
                    }
                }
            }
        }
        private Boolean GetValoreFileDegliAggiornamenti(Boolean bLetturaIniziale, String pathAggNumber, ref int valoreAggNumber)
        {
            // The version number is the first line; Int32.TryParse with its default style accepts
            // surrounding spaces and a sign, so " 12 " gives 12 while "12a" or an empty line fails
            // and leaves valoreAggNumber at 0.
            String[] sArrayRighe = File.ReadAllLines(pathAggNumber);
            if (sArrayRighe.Length == 0)
            {
                if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nel file " + NOME_FILE_AGGIORNAMENTI + "  non risulta che ci siano righe");
                return false;
            }
            if (!Int32.TryParse(sArrayRighe[0], out valoreAggNumber))
            {
                if (!bLetturaIniziale) System.Windows.Forms.MessageBox.Show("Nel file " + NOME_FILE_AGGIORNAMENTI + " la prima riga non ha un valore numerico valido");
                return false;
            }
            return true;
        }

        //
        // Verifica se il file è bloccato...
        //
        private Boolean IsFileLocked(string path, FileAccess accesso)
        {
            try
            {
                // Opening with FileShare.None fails if any other handle is open on the file; the
                // empty using block closes the handle again at once.
                using (File.Open(path, FileMode.Open, accesso, FileShare.None)) { }
            }
            catch (IOException ex)
            {
                // The mask (1 << 16) - 1 = 65535 keeps the low 16 bits of the HRESULT, so
                // 0x80070020 becomes 32. Codes 32 and 33 from an IOException, or 5 from any other
                // exception, count as locked; every other failure, such as a missing file, reports
                // unlocked.
                var errorCode = System.Runtime.InteropServices.Marshal.GetHRForException(ex) & ((1 << 16) - 1);
                return errorCode == 32 || errorCode == 33;
            }
            catch (Exception ex)
            {
                var errorCode = System.Runtime.InteropServices.Marshal.GetHRForException(ex) & ((1 << 16) - 1);
                return errorCode == 5;
            }

            //il file non è bloccato
            return false;
        }

        /// <summary>
        /// Arresta prima BF Live e poi FE Gateway
        /// 
        /// prima un processo poi l'altro!
        /// </summary>
        private Boolean KillProcess()
        {
            // Returns false only when the user cancels one of the three prompts or the service is
            // busy; each component is asked about and stopped in turn, and its flag set so
            // FormClosing can restart it. Any exception, including the one ServiceController
            // raises when the service does not exist, is swallowed and reported as success.
            try
            {
                // BF LIVE
                Process[] Processes = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(NOME_FILE_BFLIVE));
                // Only the first process found with this name is killed, and Kill does not wait
                // for it to exit.
                if (Processes.Length != 0 && Processes[0].ProcessName != null)
                {
                    if (MessageBox.Show("Per procedere con l'aggiornamento, occorre chiudere BF Live nella barra applicazioni di Windows. Procedo con la chiusura?",
                                                            "Business File",
                                                            MessageBoxButtons.OKCancel,
                                                            MessageBoxIcon.Question) == DialogResult.OK)
                    {
                        Processes[0].Kill();
                        forzaLancioBFLive = true;
                    }
                    else return false;
                }

                // VELTADEX_FE_Gateway.Gui
                Processes = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(NOME_FILE_FEGATEWAY));
                if (Processes.Length != 0 && Processes[0].ProcessName != null)
                {
                    if (MessageBox.Show("Per procedere con l'aggiornamento, occorre chiudere FE Gateway nella barra applicazioni di Windows. Procedo con la chiusura?",
                                                            "Business File",
                                                            MessageBoxButtons.OKCancel,
                                                            MessageBoxIcon.Question) == DialogResult.OK)
                    {
                        Processes[0].Kill();
                        gatewayLive = true;
                    }
                    else return false;
                }

                // VELTADEX_FE_Gateway.Svc
                using (ServiceController svc_fe = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                {
                    if (svc_fe.Status == ServiceControllerStatus.Running)
                    {
                        if (MessageBox.Show("Per procedere con l'aggiornamento, occorre chiudere il servizio locale '" + NOME_FILE_FEGATEWAY_SVC + "' di Windows. Procedo con la chiusura?",
                                                                "Business File",
                                                                MessageBoxButtons.OKCancel,
                                                                MessageBoxIcon.Question) == DialogResult.OK)
                        {
                            // PRIMA VERIFICA SE IL SERVIZIO E' NELLE CONDIZIONI DI ESSERE ARRESTATO (es. deve aver finito di elaborare)
                            bool bIsElab;
                            // A true result means the semaphore check ran; bIsElab then says
                            // whether the service is busy. If the check itself throws, the result
                            // is false, the service is left running and KillProcess still returns
                            // true.
                            if (IsFEGatewaySvcInElaborazione(out bIsElab))
                            {
                                if (bIsElab) return false;  // non sono nelle condizioni di arrestarlo...

                                svc_fe.Stop();
                                // The flag is set before the wait, so the service is restarted on
                                // close even if it stops slowly.
                                gatewayScvLive = true;

                                // Polls once a second, calling Refresh because Status is cached;
                                // there is no timeout, so a service that never stops keeps the UI
                                // thread in this loop.
                                while (svc_fe.Status != ServiceControllerStatus.Stopped)
                                {
                                    System.Threading.Thread.Sleep(1000);
                                    svc_fe.Refresh();
                                }
                            }
                        }
                        else return false;
                    }
                }


            }
            catch
            {
            }
            return true;
        }
        private Boolean IsAdministrator()
        {
            try
            {
                // Under UAC the unelevated token of an administrator account does not report the
                // Administrator role, so this stays false until the process runs elevated; any
                // error also gives false.
                WindowsIdentity currentUser = WindowsIdentity.GetCurrent();
                if (currentUser != null)
                {
                    WindowsPrincipal principal = new WindowsPrincipal(currentUser);
                    return principal.IsInRole(WindowsBuiltInRole.Administrator);
                }   
            }
            catch
            {
            }

            return false;
        }

        /// <summary>
        /// The out value says whether a semaphore file exists; the return value is false only when
        /// the check threw. Either file being present shows an error and reports busy.
        /// </summary>
        private Boolean IsFEGatewaySvcInElaborazione(out bool isElaborazione)
        {
            isElaborazione = false;
            try
            {
                // Verifico lo stato del semaforo!!
                String sDirQueues = Path.Combine(Environment.CurrentDirectory, FOLDER_ROOT);

                String sSemaforoA = Path.Combine(sDirQueues, SEMAFORO_BLOCCO_BF_ACQUISTI);
                String sSemaforoV = Path.Combine(sDirQueues, SEMAFORO_BLOCCO_BF_VENDITE);

                if (File.Exists(sSemaforoA) || File.Exists(sSemaforoV))
                {
                    MessageBox.Show("Attenzione! Non è possibile in questo momento arrestare il servizio FE Gateway perchè in elaborazione di un flusso dati. Riprovare quando il servizio ha terminato", "Business File", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    isElaborazione = true;
                    return true;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore nella procedura di controllo del file semaforo per il servizio FE Gateway Svc. Err: " + ex.ToString(), "Business File", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }

            return true;
        }

        private Boolean IsFEGatewaySvcInstalled()
        {
            try
            {
                // Reading Status throws for a missing service, caught below; a Stopped or pending
                // service also gives false, so this is true only for a running one.
                using (ServiceController svc_fe = new ServiceController(NOME_FILE_FEGATEWAY_SVC))
                {
                    if (svc_fe.Status == ServiceControllerStatus.Running) return true;
                }
            }
            catch { }
            return false;
        }
    }
}
