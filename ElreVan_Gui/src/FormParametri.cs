/*
 * Runs a tray-resident settings window for a background Windows service. It reads stored settings
 * from a single FEGateway instance into the Telerik editors, writes them back one key at a time
 * through SDK_SetSetting, and tests the environment and the credentials on demand. The service is
 * queried, started and stopped through ServiceController, and its running state, kept in
 * isSvcAttivo, decides whether the manual processing buttons are enabled. Each processing button
 * refuses to run while the editors differ from the stored settings, so saving must come first.
 * Closing the window hides it to the notification area, and only the tray menu's exit item ends
 * the process.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Drawing;
using System.Threading;
using System.Reflection;
using System.Diagnostics;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using System.ServiceProcess;
using UtilityInterfaccia;
using System.Security.Cryptography;
using ClsGestioneMessaggi = GestoreMessaggi.ClsGestioneMessaggi;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;
using VELTADEX.Dll;
using Utility;

namespace VELTADEX.Gui
{
    public partial class FormParametri : TelerikBase
    {
        /// <summary>
        /// True only when the last GetInfoServizio query found the service Running. It keeps its
        /// previous value for pending states and is set false when the service cannot be found. It
        /// drives both the manual buttons and the message shown after saving.
        /// </summary>
        private bool isSvcAttivo;

        /// <summary>
        /// The tray menu and icon stay alive while the form is hidden; Exit_Click disposes both
        /// just before Application.Exit.
        /// </summary>
        private ContextMenuStrip contextMenu = new ContextMenuStrip();
        private NotifyIcon notifyIcon = new NotifyIcon();

        /// <summary>
        /// The one gateway used to read settings, write them and run every SDK operation. This form
        /// sets its GetWindowStateNormal and ElaboraFepaMancantiDoceasy flags, and Exit_Click
        /// disposes it.
        /// </summary>
        private readonly FEGateway oFEGateway = new FEGateway();

        /// <summary>
        /// Every ServiceController here is created with this name, so it must match the installed
        /// service. When no service has this name the controller throws InvalidOperationException,
        /// which both service methods turn into a not-installed message.
        /// </summary>
        private const string NOME_SERVIZIO = "ElreVan Servizio";

        private const string NOTIFY_ICONTEXT      = "Business File FE Gateway";
        private const string NOTIFY_BALLOONTIP_TITLE = "Business File FE Gateway";
        private const string NOTIFY_BALLOONTIP_TEXT  = "Avviato con successo";

        /// <summary>
        /// Title format; GetVersione fills {0} with the executing assembly's file version.
        /// </summary>
        private const string FORM_TITLE = "FE GATEWAY {0}";

        private const string MENUITEM_1_TEXT = "&Informazioni di base";
        private const string MENUITEM_2_TEXT = "&Esci";

        public FormParametri ()
        {
            // The designer controls must exist before InizializzaComponenti wires their events and
            // fills them from the stored settings.
            InitializeComponent();
            InizializzaComponenti();
        }

        private void FormParametri_Load(object sender, EventArgs e)
        {
            // When another copy of this executable is already running, GetDaemonInstance has
            // already requested application exit, so the rest of the setup is skipped.
            if (GetDaemonInstance()) return;

            GetVersione();

            // The service state is read first because DisabilitaPulsantiSchedulabili derives each
            // button's Enabled value from isSvcAttivo.
            GetInfoServizio();
            DisabilitaPulsantiSchedulabili();
        }

        private void FormParametri_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Only a user close (title bar button, Alt+F4 or BtnEsci) becomes hide-to-tray. Closes
            // for other reasons proceed normally, such as the ApplicationExitCall that follows
            // Exit_Click.
            if (e.CloseReason.ToString().ToUpper() == "USERCLOSING")
            {
                WindowState         = FormWindowState.Minimized;
                oFEGateway.GetWindowStateNormal  = false;
                Hide();
                ShowInTaskbar       = false;
                notifyIcon.Visible  = true;
                // Cancelling keeps the form and the gateway alive, so the tray icon can reopen the
                // window.
                e.Cancel            = true;
            }
        }

        private void FormParametri_Resize(object sender, EventArgs e)
        {
            // Minimizing hides the window entirely; with ShowInTaskbar false it comes back only
            // through the tray icon.
            if (WindowState == FormWindowState.Minimized) Hide();
        }

        private void FormParametri_Shown(object sender, EventArgs e)
        {
            // The window starts hidden in the tray. The user opens it by double-clicking the icon
            // or choosing the first menu item.
            WindowState        = FormWindowState.Minimized;
            oFEGateway.GetWindowStateNormal = false;
            Hide();
        }

        private void InizializzaComponenti ()
        {
            StartPosition       = FormStartPosition.CenterScreen;
            ShowInTaskbar       = false;
            HelpButton          = true;
            MaximizeBox         = false;
            MinimizeBox         = false;
            MinimumSize         = new Size(600, 670);

            Resize +=             FormParametri_Resize;
            Load +=               FormParametri_Load;
            FormClosing +=        FormParametri_FormClosing;

            BtnEsci.Click +=      BtnEsci_Click;
            BtnSalva.Click +=     BtnSalva_Click;

            notifyIcon.DoubleClick     +=      NotifyIcon_DoubleClick;

            BtnAvviaServizio.Click +=             BtnAvviaServizio_Click;
            BtnVerificaCredenziali.Click +=       BtnVerificaCredenziali_Click;
            BtnVerificaEnviroment.Click +=        BtnVerificaEnviroment_Click;
            BtnElaboraFattureEmesse.Click +=      BtnElaboraFattureEmesse_Click;
            BtnElaboraFattureRicevute.Click +=    BtnElaboraFattureRicevute_Click;
            BtnElaboraFattureRicevuteScartate.Click += BtnElaboraFattureRicevuteScartate_Click;
            BtnElaboraNotificheFattureEmesse.Click += BtnElaboraNotificheFattureEmesse_Click;
            BtnScaricaFepaMancanti.Click +=       BtnScaricaFepaMancanti_Click;

            notifyIcon.Icon         = new Icon(VELTADEX.Properties.Resources.BusinessFile_128x128, new Size(16, 16));
            notifyIcon.Text         = NOTIFY_ICONTEXT;
            notifyIcon.Visible      = true;
            notifyIcon.BalloonTipIcon      = ToolTipIcon.Info;
            notifyIcon.BalloonTipTitle     = NOTIFY_BALLOONTIP_TITLE;
            notifyIcon.BalloonTipText      = NOTIFY_BALLOONTIP_TEXT;
            // The balloon is requested once at startup with a 10000 ms timeout to signal that the
            // tray icon is active.
            notifyIcon.ShowBalloonTip(10000);

            // The first item reopens the window through Parametri_Click, and the third asks for
            // confirmation before exiting; the separator sits between them.
            var menu1   = new ToolStripMenuItem(MENUITEM_1_TEXT, null, Parametri_Click);
            var menu2   = new ToolStripSeparator();
            var menu3   = new ToolStripMenuItem(MENUITEM_2_TEXT, null, Exit_Click);

            contextMenu.Items.Add(menu1);
            contextMenu.Items.Add(menu2);
            contextMenu.Items.Add(menu3);

            notifyIcon.ContextMenuStrip     = contextMenu;

            // imposto i valori sulla base dell'ultimo login
            TxtUsername.Text                      =   oFEGateway.Setting_Username;
            // The password editor is always left empty. Salva writes the password setting only
            // when something was typed, so the stored value survives a save with the box empty.
            TxtPassword.Clear();
            TxtDittaBusinessFile.Text             =   oFEGateway.Setting_Ditta;
            TxtPathCartellaLavoro.DialogType      =   BrowseEditorDialogType.FolderBrowserDialog;
            // An empty stored path, or a stored number of zero or below, is replaced by a default:
            // the startup folder, 0 for the intervals, 10 for the day counts, 60 for the category
            // id and 1 for the protocol field numbers. For example, a stored
            // Setting_IdCategFeRicevute of 0 shows as 60 and is written as 60 by the next save.
            TxtPathCartellaLavoro.Value           =   oFEGateway.Setting_PathCartellaLavoro.Length > 0 ? oFEGateway.Setting_PathCartellaLavoro : Application.StartupPath;
            TxtIntervalloMinFattureEme.Value      =   oFEGateway.Setting_IntervalloMinFatture > 0 ? oFEGateway.Setting_IntervalloMinFatture : 0;
            TxtIntervalloMinFattureRic.Value      =   oFEGateway.Setting_IntervalloMinFattureRic > 0 ? oFEGateway.Setting_IntervalloMinFattureRic : 0;
            TxtNumeroGiorniIndieFattureSdiPecEmesse.Value =  oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecEmesse > 0 ? oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecEmesse : 10;
            TxtIntervalloRitSecInvioFattureEme.Value =  oFEGateway.Setting_IntervalloRitSecInvioFattureEmessa > 0 ? oFEGateway.Setting_IntervalloRitSecInvioFattureEmessa : 0;
            TxtIDCatFeRicevute.Value              =   oFEGateway.Setting_IdCategFeRicevute > 0 ? oFEGateway.Setting_IdCategFeRicevute : 60;
            TxtNumCampoAnnoProtocollo.Value       =   oFEGateway.Setting_NumCampoAnnoProtocollo > 0 ? oFEGateway.Setting_NumCampoAnnoProtocollo : 1;
            TxtNumCampoNumeroProtocollo.Value     =   oFEGateway.Setting_NumCampoNumeroProtocollo > 0 ? oFEGateway.Setting_NumCampoNumeroProtocollo : 1;
            TxtNumeroGiorniIndieFattureSdiPecRicevute.Value = oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecRicevute > 0 ? oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecRicevute : 10;
            // Item 0 is a placeholder with Value 0, and Salva refuses to save while it is
            // selected. The other two items carry the integer of an EnumTipoDriverFornitore
            // member, and the PEC item is preselected when no provider id is stored.
            CboProviderInvioFeEmesse.Items.Add(new RadListDataItem() { Text = "Seleziona...", Value = 0 });
            CboProviderInvioFeEmesse.Items.Add(new RadListDataItem() { Text = "Pec/Sdi", Value = Convert.ToInt32(FEGateway.EnumTipoDriverFornitore.PEC) });
            CboProviderInvioFeEmesse.Items.Add(new RadListDataItem() { Text = "DocEasy", Value = Convert.ToInt32(FEGateway.EnumTipoDriverFornitore.DOC) });
            CboProviderInvioFeEmesse.SelectedValue                =   oFEGateway.Setting_IdProviderInvioFattureEmesse > 0 ? oFEGateway.Setting_IdProviderInvioFattureEmesse : Convert.ToInt32(FEGateway.EnumTipoDriverFornitore.PEC);
            ChkFirmaFattElettrEmesse.Checked      =   oFEGateway.Setting_FirmaFattElettrEmessa;
            ChkArchiviaInBusinessFile.Checked     =   oFEGateway.Setting_ArchiviaFepaBf;
            // The handler is subscribed after Checked is set, so loading the stored value does not
            // raise the confirmation prompt.
            ChkArchiviaInBusinessFile.ToggleStateChanging += SelezionaCheckBox_ToggleStateChanging;

            // The window always opens on the login page.
            RadPageView.SelectedPage              =   PageViewLogin;
        }

        private void SelezionaCheckBox_ToggleStateChanging(object sender, StateChangingEventArgs args)
        {
            // Checked still holds the old value while the state is changing, so the prompt appears
            // only when the box is being unchecked. Answering No sets args.Cancel, which keeps the
            // box checked.
            if ((sender as RadCheckBox).Name == "ChkArchiviaInBusinessFile" && ChkArchiviaInBusinessFile.Checked)
            {
                if (Show("Attenzione! Si è scelto di non archiviare le Fatture Ricevute in Business File. Continuare?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.No)
                    args.Cancel = true;
            }
        }

        private void BtnVerificaEnviroment_Click(object sender, EventArgs e)
        {
            // The finally block restores the cursor whatever the outcome, and every handler here
            // that sets the wait cursor follows this pattern.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // On failure SDK_Handshake returns false with a message in errore, which is shown
                // as an error; exceptions are shown with their full text.
                if (oFEGateway.SDK_Handshake(out string errore))
                {
                    GestException("Verifica configurazione Ambiente riuscita", enumTipoErrore.Informazione);
                }
                else
                {
                    GestException(errore, enumTipoErrore.Errore);
                }
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnAvviaServizio_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Both branches check the button's Tag, which GetInfoServizio sets to START or
                // STOP from the last known state, so a click moves the service only in the
                // direction the button label shows. If the real state no longer matches the Tag,
                // nothing changes and the state is simply read again.
                using (var sc = new ServiceController(NOME_SERVIZIO))
                {
                    if (sc.Status == ServiceControllerStatus.Stopped && (sender as RadButton).Tag.ToString() == "START")
                    {
                        sc.Start();
                        // WaitForStatus refreshes the status and throws
                        // System.ServiceProcess.TimeoutException after 30 seconds; the generic
                        // catch reports it.
                        sc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30));
                        // Two custom commands are sent, in this order, once the service is
                        // running. The platform accepts custom command codes only from 128 to 255,
                        // and their effect depends on the service's OnCustomCommand.
                        sc.ExecuteCommand(128);
                        sc.ExecuteCommand(129);
                    }

                    // After a successful start Status is Running but the Tag is still START, so
                    // this branch cannot also fire on the same click.
                    if (sc.Status == ServiceControllerStatus.Running && (sender as RadButton).Tag.ToString() == "STOP")
                    {
                        sc.Stop();
                        sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30));
                    }

                    // Reading the state again updates the label, the Tag and isSvcAttivo before
                    // the manual buttons are enabled or disabled.
                    GetInfoServizio();
                    DisabilitaPulsantiSchedulabili();
                }
            }
            catch (InvalidOperationException)
            {
                // ServiceController throws InvalidOperationException when no service with that
                // name exists.
                GestException("Il servizio non è installato o non è possibile identificarlo con il nome " + NOME_SERVIZIO, enumTipoErrore.Errore);
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnVerificaCredenziali_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // All three fields are required. The check is on length only, so whitespace-only
                // values pass and reach SDK_Login.
                if (TxtUsername.Text.Length > 0 && TxtPassword.Text.Length > 0 && TxtDittaBusinessFile.Text.Length > 0)
                {
                    // The password is passed as its SHA-512 hex digest, the same form Salva
                    // stores.
                    if (oFEGateway.SDK_Login(TxtUsername.Text, ComputeHashSHA2(TxtPassword.Text), TxtDittaBusinessFile.Text, out string errore))
                    {
                        GestException("Test credenziali riuscito", enumTipoErrore.Informazione);
                    }
                    else
                    {
                        GestException(errore, enumTipoErrore.Errore);
                    }
                }
                else GestException("Tutti i campi sono obbligatori", enumTipoErrore.Avviso);
            }
            catch (Exception exc)
            {
                // For a wrapped error, the inner exception's text is shown instead of the outer
                // one.
                GestException((exc.InnerException ?? exc).ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            // Close raises FormClosing with UserClosing, so this button hides the window to the
            // tray rather than quitting.
            Close();
        }

        private void BtnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // When the service is running, the message adds that the service must be stopped
                // and restarted to pick up the new parameters. When Salva returns false it has
                // already shown its own message, so nothing more is shown.
                if (Salva()) GestException(isSvcAttivo ? "I dati sono stati salvati. Affinchè la procedura configuri i nuovi parametri, occorre Arrestare e Riavviare il servizio" : "I dati sono stati salvati", enumTipoErrore.Informazione);
            }
            catch (Exception exc)
            {
                GestException((exc.InnerException ?? exc).ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void Parametri_Click(object sender, EventArgs e)
        {
            // The service state is read again on every reopen, since it may have changed while the
            // window was hidden.
            GetInfoServizio();
            DisabilitaPulsantiSchedulabili();

            Show();
            WindowState                     = FormWindowState.Normal;
            // The gateway's flag mirrors the window state: true here, and false wherever the form
            // is hidden.
            oFEGateway.GetWindowStateNormal = true;
            Activate();
        }

        private void Exit_Click(object sender, EventArgs e)
        {
            // Confirms, then disposes the tray menu, the icon and the gateway before
            // Application.Exit. The resulting close reason is not UserClosing, so FormClosing lets
            // the form close.
            if (Show("Proseguo con l'operazione di uscita?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                contextMenu.Dispose();
                notifyIcon.Dispose();
                oFEGateway.Dispose();

                Application.Exit();
            }
        }

        private void NotifyIcon_DoubleClick(object sender, EventArgs e)
        {
            Parametri_Click(sender, e);
        }

        /// <summary>
        /// Shows the custom message box modally and returns its ret field once the dialog closes.
        /// </summary>
        private static ClsGestioneMessaggi.DialogResultBF Show(string messaggio, ClsGestioneMessaggi.MessageBoxButtonsBF tipo)
        {
            var fmessaggio                  = new ClsGestioneMessaggi.frm_Messaggio_Custom(messaggio, tipo);
            fmessaggio.ShowDialog();

            return fmessaggio.ret;
        }

        private void GetVersione()
        {
            // The file version of the executing assembly, not its assembly version, goes into the
            // title.
            var fileversione    = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).FileVersion;
            Text                = string.Format(FORM_TITLE, fileversione);
        }

        private bool GetDaemonInstance()
        {
            // Counts the processes named after the entry executable's file name without its
            // extension. This process is one of them, so a count above one means another copy is
            // running and this one exits.
            if (Process.GetProcessesByName(Path.GetFileNameWithoutExtension(Assembly.GetEntryAssembly().Location)).Count() > 1)
            {
                Application.Exit();
                return true;
            }

            return false;
        }

        private void GetInfoServizio()
        {
            try
            {
                // Only Stopped and Running change anything. A pending state such as StartPending
                // leaves the label, the Tag and isSvcAttivo as they were.
                using (var sc = new ServiceController(NOME_SERVIZIO))
                {
                    if (sc.Status == ServiceControllerStatus.Stopped)
                    {
                        isSvcAttivo = false;
                        LabelStatoServizio.Text = "Stato del servizio : Non avviato";
                        BtnAvviaServizio.Text   = "A&vvia il servizio";
                        BtnAvviaServizio.Tag    = "START";
                    }

                    if (sc.Status == ServiceControllerStatus.Running)
                    {
                        isSvcAttivo = true;
                        LabelStatoServizio.Text = "Stato del servizio : In esecuzione";
                        BtnAvviaServizio.Text   = "A&rresta il servizio";
                        BtnAvviaServizio.Tag    = "STOP";
                    }
                }
            }
            catch (InvalidOperationException)
            {
                isSvcAttivo = false;
                GestException("Il servizio non è installato o non è possibile identificarlo con il nome " + NOME_SERVIZIO, enumTipoErrore.Errore);
            }
        }

        private void DisabilitaPulsantiSchedulabili()
        {
            // Each update is posted with BeginInvoke and runs later on the UI thread, reading
            // isSvcAttivo at that time. The five manual buttons are disabled while the service
            // runs and enabled otherwise.
            BtnElaboraFattureEmesse.BeginInvoke(       new Action(() => { BtnElaboraFattureEmesse.Enabled = !isSvcAttivo; }));
            BtnElaboraNotificheFattureEmesse.BeginInvoke(new Action(() => { BtnElaboraNotificheFattureEmesse.Enabled = !isSvcAttivo; }));
            BtnElaboraFattureRicevute.BeginInvoke(     new Action(() => { BtnElaboraFattureRicevute.Enabled = !isSvcAttivo; }));
            BtnElaboraFattureRicevuteScartate.BeginInvoke(new Action(() => { BtnElaboraFattureRicevuteScartate.Enabled = !isSvcAttivo; }));
            BtnScaricaFepaMancanti.BeginInvoke(        new Action(() => { BtnScaricaFepaMancanti.Enabled = !isSvcAttivo; }));
        }

        private void GestException(string messaggio, enumTipoErrore enumTipoErrore)
        {
            // The static TipoMessaggio and VisualizzaMessaggio settings apply to the whole
            // process. They are set on each call so the message appears as a visible Funzione-type
            // message whatever earlier code left there, with the form passed as owner.
            GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Funzione;
            GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = true;
            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, string.Empty, messaggio, enumTipoErrore);
        }

        private string ComputeHashSHA2(string input)
        {
            // UnicodeEncoding produces UTF-16 little-endian bytes, two per character, so this
            // digest differs from one computed over the UTF-8 bytes of the same text.
            byte[] messageBytes = new UnicodeEncoding().GetBytes(input);

            using (SHA512Managed sha512hashstring = new SHA512Managed())
            {
                StringBuilder hashValue = new StringBuilder();

                foreach (byte b in sha512hashstring.ComputeHash(messageBytes))
                {
                    // Each of the 64 digest bytes becomes two lowercase hex digits, so the result
                    // is always 128 characters; for example, byte 0x0A becomes 0a.
                    hashValue.Append($"{b:x2}");
                }

                return hashValue.ToString();
            }
        }

        private bool Salva()
        {
            try
            {
                // Focus moves to the page view before any editor value is read.
                RadPageView.Focus();

                // Text and numeric settings are written only when their editor is non-empty, so an
                // empty box keeps the stored value.
                if (TxtUsername.Text.Length > 0) oFEGateway.SDK_SetSetting("username", TxtUsername.Text);

                if (TxtPassword.Text.Length > 0) oFEGateway.SDK_SetSetting("password", ComputeHashSHA2(TxtPassword.Text));

                if (TxtDittaBusinessFile.Text.Length > 0) oFEGateway.SDK_SetSetting("ditta", TxtDittaBusinessFile.Text);

                if (TxtPathCartellaLavoro.Value.Length > 0) oFEGateway.SDK_SetSetting("path_cartella_lavoro", TxtPathCartellaLavoro.Value);

                if (TxtIntervalloMinFattureEme.Text.Length > 0) oFEGateway.SDK_SetSetting("intervallo_min_fatture", TxtIntervalloMinFattureEme.Value.ToString());

                if (TxtIntervalloMinFattureRic.Text.Length > 0) oFEGateway.SDK_SetSetting("intervallo_min_fatture_ricevute", TxtIntervalloMinFattureRic.Value.ToString());

                if (TxtNumeroGiorniIndieFattureSdiPecEmesse.Text.Length > 0) oFEGateway.SDK_SetSetting("numero_gg_indietro_fatture_sdi_pec_emesse", TxtNumeroGiorniIndieFattureSdiPecEmesse.Value.ToString());

                if (TxtIntervalloRitSecInvioFattureEme.Text.Length > 0) oFEGateway.SDK_SetSetting("intervallo_ritardo_sec_invio_fatture", TxtIntervalloRitSecInvioFattureEme.Value.ToString());

                // This check runs after the settings above have been written, so returning false
                // leaves those writes in place. The provider, signature and archive settings that
                // follow are not written.
                if (CboProviderInvioFeEmesse.SelectedIndex == 0)
                {
                    Show("Attenzione! Selezionare un Provider per l'invio e la ricezione delle Fatture Elettroniche", ClsGestioneMessaggi.MessageBoxButtonsBF.Ok);
                    return false;
                }

                oFEGateway.SDK_SetSetting("id_provider_invio_fatture_emesse", CboProviderInvioFeEmesse.SelectedValue.ToString());
                // Booleans are stored through bool.ToString, which gives "True" or "False".
                oFEGateway.SDK_SetSetting("firma_fatt_elettr_emesse", ChkFirmaFattElettrEmesse.Checked.ToString());
                oFEGateway.SDK_SetSetting("archivia_fepa_bf", ChkArchiviaInBusinessFile.Checked.ToString());

                if (TxtIDCatFeRicevute.Text.Length > 0) oFEGateway.SDK_SetSetting("id_categ_fe_ricevute", TxtIDCatFeRicevute.Value.ToString());

                if (TxtNumCampoAnnoProtocollo.Text.Length > 0) oFEGateway.SDK_SetSetting("numcampo_anno_protocollo", TxtNumCampoAnnoProtocollo.Value.ToString());

                if (TxtNumCampoNumeroProtocollo.Text.Length > 0) oFEGateway.SDK_SetSetting("numcampo_numero_protocollo", TxtNumCampoNumeroProtocollo.Value.ToString());

                if (TxtNumeroGiorniIndieFattureSdiPecRicevute.Text.Length > 0) oFEGateway.SDK_SetSetting("numero_gg_indietro_fatture_sdi_pec_ricevute", TxtNumeroGiorniIndieFattureSdiPecRicevute.Value.ToString());

                return true;
            }
            catch (Exception exc)
            {
                // Any exception from a write is shown and Salva returns false; settings written
                // before the failure stay written.
                GestException((exc.InnerException ?? exc).ToString(), enumTipoErrore.Errore);
            }

            return false;
        }

        private bool TestPreSalva()
        {
            // Returns true at the first editor whose value differs from the stored setting; the
            // password is not compared.
            if (TxtUsername.Text != oFEGateway.Setting_Username) return true;
            if (TxtDittaBusinessFile.Text != oFEGateway.Setting_Ditta) return true;
            if (TxtPathCartellaLavoro.Value != oFEGateway.Setting_PathCartellaLavoro) return true;
            if (TxtIntervalloMinFattureEme.Value != oFEGateway.Setting_IntervalloMinFatture) return true;
            if (TxtIntervalloMinFattureRic.Value != oFEGateway.Setting_IntervalloMinFattureRic) return true;
            if (TxtNumeroGiorniIndieFattureSdiPecEmesse.Value != oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecEmesse) return true;
            if (TxtIntervalloRitSecInvioFattureEme.Value != oFEGateway.Setting_IntervalloRitSecInvioFattureEmessa) return true;
            if (TxtIDCatFeRicevute.Value != oFEGateway.Setting_IdCategFeRicevute) return true;
            if (TxtNumCampoAnnoProtocollo.Value != oFEGateway.Setting_NumCampoAnnoProtocollo) return true;
            if (TxtNumCampoNumeroProtocollo.Value != oFEGateway.Setting_NumCampoNumeroProtocollo) return true;
            if (TxtNumeroGiorniIndieFattureSdiPecRicevute.Value != oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecRicevute) return true;
            // Convert.ToInt32 turns the placeholder's Value 0 into 0, so selecting it counts as a
            // change whenever a provider id is stored.
            if (Convert.ToInt32(CboProviderInvioFeEmesse.SelectedValue) != oFEGateway.Setting_IdProviderInvioFattureEmesse) return true;
            if (ChkFirmaFattElettrEmesse.Checked != oFEGateway.Setting_FirmaFattElettrEmessa) return true;
            if (ChkArchiviaInBusinessFile.Checked != oFEGateway.Setting_ArchiviaFepaBf) return true;

            return false;
        }

        /// <summary>
        /// Each manual processing handler follows the same order: stop if TestPreSalva finds
        /// unsaved edits, ask for confirmation, create the root folders, run one SDK operation,
        /// then report the result.
        /// </summary>
        private void BtnElaboraFattureEmesse_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare", ClsGestioneMessaggi.MessageBoxButtonsBF.Ok);
                return;
            }
            if (Show("Proseguo con l'operazione selezionata?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // A failure to create the root folders is reported, but processing still starts.
                if (!oFEGateway.SDK_CreaRootCartelle(out string errore)) GestException(errore, enumTipoErrore.Errore);

                // Success needs both a true return and an empty errore; a true return with a
                // message is reported as an error.
                if (oFEGateway.SDK_ElaboraFattureEmesse(out errore) && string.IsNullOrEmpty(errore)) GestException("Elaborazione Fatture Emesse completata", enumTipoErrore.Informazione);
                else GestException(errore, enumTipoErrore.Errore);
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnElaboraFattureRicevute_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare", ClsGestioneMessaggi.MessageBoxButtonsBF.Ok);
                return;
            }
            if (Show("Proseguo con l'operazione selezionata?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (!oFEGateway.SDK_CreaRootCartelle(out string errore)) GestException(errore, enumTipoErrore.Errore);

                // Same flow, using SDK_ElaboraFattureRicevute.
                if (oFEGateway.SDK_ElaboraFattureRicevute(out errore) && string.IsNullOrEmpty(errore)) GestException("Elaborazione Fatture Ricevute completata", enumTipoErrore.Informazione);
                else GestException(errore, enumTipoErrore.Errore);
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnElaboraFattureRicevuteScartate_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare", ClsGestioneMessaggi.MessageBoxButtonsBF.Ok);
                return;
            }
            if (Show("Proseguo con l'operazione selezionata?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (!oFEGateway.SDK_CreaRootCartelle(out string errore)) GestException(errore, enumTipoErrore.Errore);

                // Same flow, using SDK_ElaboraFattureRicevuteScartate.
                if (oFEGateway.SDK_ElaboraFattureRicevuteScartate(out errore) && string.IsNullOrEmpty(errore)) GestException("Elaborazione Fatture Ricevute Scartate completata", enumTipoErrore.Informazione);
                else GestException(errore, enumTipoErrore.Errore);
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnScaricaFepaMancanti_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare", ClsGestioneMessaggi.MessageBoxButtonsBF.Ok);
                return;
            }
            if (Show("Proseguo con l'operazione selezionata?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (!oFEGateway.SDK_CreaRootCartelle(out string errore)) GestException(errore, enumTipoErrore.Errore);

                // The flag is set only around this SDK_ElaboraFattureRicevute call, the same call
                // BtnElaboraFattureRicevute_Click makes without it. The finally block resets it
                // even after an exception, so later runs see it false.
                oFEGateway.ElaboraFepaMancantiDoceasy = true;

                if (oFEGateway.SDK_ElaboraFattureRicevute(out errore) && string.IsNullOrEmpty(errore)) GestException("Elaborazione Scarico Fatture Ricevute Mancanti completata", enumTipoErrore.Informazione);
                else GestException(errore, enumTipoErrore.Errore);
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                oFEGateway.ElaboraFepaMancantiDoceasy = false;
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnElaboraNotificheFattureEmesse_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare", ClsGestioneMessaggi.MessageBoxButtonsBF.Ok);
                return;
            }
            if (Show("Proseguo con l'operazione selezionata?", ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (!oFEGateway.SDK_CreaRootCartelle(out string errore)) GestException(errore, enumTipoErrore.Errore);

                // Same flow, using SDK_ElaboraNotificheFattureEmesse, with the same rule: success
                // needs a true return and an empty errore.
                if (oFEGateway.SDK_ElaboraNotificheFattureEmesse(out errore) && string.IsNullOrEmpty(errore)) GestException("Elaboazione Notifiche Fatture Emesse completato", enumTipoErrore.Informazione);
                else GestException(errore, enumTipoErrore.Errore);
            }
            catch (Exception exc)
            {
                GestException(exc.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
