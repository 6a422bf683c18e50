/*
 * Runs a tray application that checks for software updates, locally and online, and offers to
 * install them. The form starts hidden in the notification area. A System.Threading.Timer, rebuilt
 * from the stored interval, calls RunProc_1 on a pool thread, which raises a balloon whose Tag
 * records what a click should do. Menu items, buttons and balloon clicks all drive one BFLive
 * instance. Its GetWindowStateNormal flag, set when the window is shown and cleared when it is
 * hidden, decides whether component installs ask the user. Applying a UI update starts another
 * process and exits this one.
 */
using System;
using System.IO;
using System.Text;
using System.Drawing;
using System.Security.Cryptography;
using System.Threading;
using System.Reflection;
using System.Windows.Forms;
using System.Linq;
using System.Diagnostics;
using Telerik.WinControls;
using Telerik.WinControls.Keyboard;
using Telerik.WinControls.Layouts;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.Styles;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;
using VELTADEX.Dll;
using GestoreMessaggi;

namespace VELTADEX.Gui
{
    /// <summary>
    /// Pannello Gestione Parametri
    /// </summary>
    public partial class FormParametri : TelerikBase
    {       
        /// <summary>
        /// Due time and period last applied by StartTimerExecute_proc_1, in milliseconds. Both
        /// start at 0, so the first call always reprograms the timer, and a call with unchanged
        /// values leaves it alone.
        /// </summary>
        private double scheduledTimeProc_1 = 0;
        private double timeBetweenEachRunProc_1 = 0;
        /// <summary>
        /// Periodic update-check timer. It is also the lock object in RunProc_1, so overlapping
        /// callbacks never run the checks at the same time. StartTimer disposes and replaces it.
        /// </summary>
        private System.Threading.Timer _timeExecuteProc_1;

        private ContextMenuStrip contextMenu = new ContextMenuStrip();
        private NotifyIcon notifyIcon = new NotifyIcon();
        /// <summary>
        /// Single BFLive instance shared by every handler and by the timer thread; Exit_Click
        /// disposes it.
        /// </summary>
        private BFLive oBFLive = new BFLive();
        /// <summary>
        /// Placeholder progress window; BFLive_ProgressBarVisible replaces it with a new
        /// FormProgressBar each time progress is shown.
        /// </summary>
        private FormProgressBar oFormProgressBar = new FormProgressBar();
        private const string NOTIFY_ICONTEXT = "BF Live";
        private const string NOTIFY_BALLOONTIP_TITLE = "BF Live";
        /// <summary>
        /// Program started with FILENAME_PROGRAM_EXE_ARGS when a local UI update is applied; in
        /// master mode EseguiAggiornamentiUI runs the setup file with the setup arguments instead.
        /// </summary>
        private const string FILENAME_PROGRAM_EXE = "DraraNex.exe";
        private const string FILENAME_PROGRAM_EXE_ARGS = "/live";
        private const string FILENAME_PROGRAM_SETUP_ARGS = "/install=\"master\"";
        private const string FORM_TITLE = "BF LIVE {0}";
        private const string MENUITEM_1_TEXT = "&Aggiornamenti software";
        private const string MENUITEM_2_TEXT = "&Informazioni di base";
        private const string MENUITEM_3_TEXT = "&Esci";

        /// <summary>
        /// Inizializzazione oggetto.
        /// </summary>
        public FormParametri()
        {   
            // The designer must build the controls first, because InizializzaComponenti wires
            // their events and loads the stored settings into them.
            InitializeComponent();
            InizializzaComponenti();
        }
       
        private void FormParametri_Load(object sender, EventArgs e)
        {
            // Verifica che non sia già presente un processo identico in esecuzione
            if (GetDaemonInstance()) return;
            // Only the first running copy gets here: a duplicate returns above after calling
            // Application.Exit, so it never starts the timer.
            GetVersione();
            // The periodic check is scheduled only if the stored interval is a positive whole
            // number of minutes.
            StartTimer();
        }

        private void FormParametri_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Only a user close is cancelled and turned into hiding in the tray. Closes for other
            // reasons, such as Application.Exit from the Esci menu item or a system shutdown, go
            // through.
            if (e.CloseReason.ToString().ToUpper() == "USERCLOSING")
            {
                this.WindowState = FormWindowState.Minimized;
                // Clearing this flag marks the window as out of view, so component installs may
                // run without prompts when automatic install is enabled.
                oBFLive.GetWindowStateNormal = false;
                this.Hide();
                this.ShowInTaskbar = false;
                this.notifyIcon.Visible = true;
                e.Cancel = true;
            }
        }

        private void FormParametri_Resize(object sender, EventArgs e)
        {
            // Minimising hides the form; with ShowInTaskbar off, the tray icon is the only way
            // back to it.
            if (this.WindowState == FormWindowState.Minimized)
            {
                this.Hide();
            }
        }
        private void FormParametri_Shown(object sender, EventArgs e)
        {
            // Shown fires after the first display, and this immediately minimises and hides the
            // form, so the application starts in the tray.
            this.WindowState = FormWindowState.Minimized;
            oBFLive.GetWindowStateNormal = false;
            this.Hide();
        }

        private void InizializzaComponenti()
        {
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            HelpButton = true;
            MaximizeBox = false;
            // With MinimizeBox off, the window reaches the minimised state mainly through code
            // such as the closing and shown handlers.
            MinimizeBox = false;
            this.MinimumSize = new Size(600, 400);

            this.Shown += new System.EventHandler(this.FormParametri_Shown);
            this.Resize += new System.EventHandler(this.FormParametri_Resize);
            this.Load += new System.EventHandler(this.FormParametri_Load);
            this.FormClosing += new FormClosingEventHandler(FormParametri_FormClosing);
            this.BtnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            this.BtnSalva.Click += new EventHandler(BtnSalva_Click);
            this.notifyIcon.DoubleClick += new System.EventHandler(this.NotifyIcon_DoubleClick);
            this.BtnVerificaEnviroment.Click += new EventHandler(BtnVerificaEnviroment_Click);
            this.BtnVerificaEnviromentOnline.Click += new EventHandler(BtnVerificaEnviromentOnline_Click);
            this.BtnVerificaAggiornamenti.Click += new EventHandler(BtnVerificaAggiornamenti_Click);
            this.BtnForzaScaricoUltimoSetup.Click += new EventHandler(BtnForzaScaricoUltimoSetup_Click);

            // BFLive raises these as static events during downloads; the handlers at the end of
            // the class drive the progress window from them.
            BFLive.ProgressBarValueChange += new BFLive.OnProgressBarValueChange(BFLive_ProgressBarValueChange);
            BFLive.ProgressBarValueMinMaxValue += new BFLive.OnProgressBarValueMinMaxValue(BFLive_ProgressBarValueMinMaxValue);
            BFLive.ProgressBarVisible += new BFLive.OnProgressBarVisible(BFLive_ProgressBarVisible);
            BFLive.ProgressBarLabelTitle += new BFLive.OnProgressBarLabelTitle(BFLive_ProgressBarLabelTitle);
            // Closes the placeholder progress window created with the field, so none is on screen
            // until BFLive asks for one.
            BFLive_ProgressBarVisible(value: false);

            // The 128x128 resource is scaled to a 16x16 icon for the notification area.
            notifyIcon.Icon = new Icon(Properties.Resources.BusinessFile_128x128, new System.Drawing.Size(16, 16));
            notifyIcon.Text = NOTIFY_ICONTEXT;
            notifyIcon.Visible = true;
            notifyIcon.BalloonTipClicked += new System.EventHandler(this.NotifyIcon_BalloonTipClicked);
            // Startup balloon tagged NONE: a click on it matches no branch in
            // NotifyIcon_BalloonTipClicked and so does nothing.
            this.NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1677), ToolTipIcon.Info, EnumTipoNotifica.NONE);
            ToolStripMenuItem menuItem1 = new ToolStripMenuItem(MENUITEM_1_TEXT, null, new System.EventHandler(Aggiornamenti_Click));
            ToolStripMenuItem menuItem2 = new ToolStripMenuItem(MENUITEM_2_TEXT, null, new System.EventHandler(Parametri_Click));
            ToolStripSeparator menuSep1 = new ToolStripSeparator();
            ToolStripMenuItem menuItem3 = new ToolStripMenuItem(MENUITEM_3_TEXT, null, new System.EventHandler(Exit_Click));
            contextMenu.Items.Add(menuItem1);
            contextMenu.Items.Add(menuItem2);
            contextMenu.Items.Add(menuSep1);
            contextMenu.Items.Add(menuItem3);
            notifyIcon.ContextMenuStrip = contextMenu;
            // A stored interval of zero or less shows as 0, which StartTimer treats as no periodic
            // check.
            TxtIntervalloMinAgg.Value = (oBFLive.Setting_IntervalloMinAgg > 0 ? oBFLive.Setting_IntervalloMinAgg : 0);
            chkAbilitaLog.Checked = oBFLive.Setting_AbilitaLog;
            chkAbilitaInstallCompAuto.Checked = oBFLive.Setting_AbilitaInstallCompAuto;
            RadPageView.SelectedPage = PageViewLogin;
        }

        private void BtnForzaScaricoUltimoSetup_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The button is enabled only on a master installation (see Parametri_Click).
                // Answering No to the confirmation leaves without any check.
                if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1676), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

                bool reinstall_ui_flag, reinstall_comp_flag;
                string setup_comp_disponibile;
                
                // The three-output overload is used here. The download runs only when the call
                // succeeds and its second flag is true; a failed online check produces no message
                // in this handler.
                if (oBFLive.ControllaAggiornamentiOnline(out reinstall_ui_flag, out reinstall_comp_flag, out setup_comp_disponibile))
                {
                    if (reinstall_comp_flag)
                    {
                        if (oBFLive.ScaricaSetupLocale(out setup_comp_disponibile))
                        {
                            // Yes runs the downloaded setup with the master install arguments and
                            // ends this program.
                            if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1681), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) ==
                                ClsGestioneMessaggi.DialogResultBF.Yes)
                                this.EseguiAggiornamentiUI(true);
                        }
                        else
                        {
                            // setup_comp_disponibile carries the download error text at this
                            // point.
                            this.GestException(setup_comp_disponibile, ClsStrutture.enumTipoErrore.LOG);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.GestException(ex.ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void BtnVerificaEnviroment_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            string errore;

            try
            {
                // Success is written as a DEBUG message (MSG1671) and the failure text as LOG;
                // both go through GestException.
                if (oBFLive.Handshake(out errore)) this.GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1671), ClsStrutture.enumTipoErrore.DEBUG);
                else this.GestException(errore, ClsStrutture.enumTipoErrore.LOG);
            }
            catch (Exception ex)
            {
                this.GestException(ex.ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void BtnVerificaEnviromentOnline_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            string errore;

            try
            {
                // Same pattern as the local handshake, with MSG1691 for a successful online
                // handshake.
                if (oBFLive.HandshakeOnline(out errore)) this.GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1691), ClsStrutture.enumTipoErrore.DEBUG);
                else this.GestException(errore, ClsStrutture.enumTipoErrore.LOG);
            }
            catch (Exception ex)
            {
                this.GestException(ex.ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void BtnVerificaAggiornamenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // TestPreSalva is true when any control differs from its stored setting. The check
                // then stops with MSG1670, so updates never run while edits are unsaved.
                if (TestPreSalva())
                {
                    Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1670), ClsGestioneMessaggi.MessageBoxButtonsBF.OK);
                    return;
                }

                if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1676), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No) return;
                // After confirmation, this runs the same full check as the tray menu item.
                this.Aggiornamenti_Click(this, new System.EventArgs());
            }
            catch (Exception ex)
            {
                this.GestException(ex.ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        
        private void BtnEsci_Click(object sender, EventArgs e)
        {
            // Only hides the window; the application keeps running in the tray.
            this.Hide();
        }

        private void BtnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {             
                // Only a successful save is acknowledged; Salva logs its own failures and returns
                // false.
                if (Salva()) this.GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1674), ClsStrutture.enumTipoErrore.DEBUG);
            }
            catch (Exception ex)
            {
                // Logs the inner exception when there is one, otherwise the exception itself.
                this.GestException((ex.InnerException ?? ex).ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void Parametri_Click(object sender, EventArgs e)
        {
            // Marks the window as in view, which makes component installs ask for confirmation.
            // The force-setup button is enabled only when IsBFLiveMaster is true.
            oBFLive.GetWindowStateNormal = true;
            this.BtnForzaScaricoUltimoSetup.Enabled = oBFLive.IsBFLiveMaster();
            this.Show();
            // Setting the normal state after Show undoes the minimised state left when the form
            // was hidden.
            this.WindowState = FormWindowState.Normal;
            this.Activate();
        }

        private void Aggiornamenti_Click(object sender, EventArgs e)
        {
            // Manual full update check. It opens the window, prepares the folders, then runs the
            // local check and, whatever that returns, the online check. Because the window is
            // opened first, GetWindowStateNormal is true and every component step below asks the
            // user.
            Cursor.Current = Cursors.WaitCursor;
            bool reinstall_ui_flag = false;
            bool reinstall_comp_flag = false;

            string errore;
            bool aggiornamento_auto_enabled = false, ui_avaible = false;
            string setup_comp_disponibile = null;

            try
            {
                // Setup l'ambiente Live
                this.Parametri_Click(this, new System.EventArgs());

                // controllo le configurazioni di base
                if (oBFLive.CreaRootCartelle(out errore))
                {
                    // Controllo aggiornamenti locali 
                    if (oBFLive.ControllaAggiornamentiLocali(out reinstall_ui_flag, out aggiornamento_auto_enabled, out errore))
                    {
                        // With automatic local updates off, only a DEBUG note is written, and the
                        // online check still follows.
                        if (!aggiornamento_auto_enabled)
                        {
                            this.GestException("Aggiornamenti Locali Automatici non abilitati", ClsStrutture.enumTipoErrore.DEBUG);
                        }
                        else
                        {
                            // A false flag means a local UI update is waiting; a true flag only
                            // reports MSG1668. Accepting starts the local program with /live and
                            // exits this one.
                            if (!reinstall_ui_flag)
                            {
                                // eseguo l'aggiornamento dell'UI rubando il processo se tutto è andato a buon fine
                                if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1667), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                                    this.EseguiAggiornamentiUI(isMaster: false);
                            }
                            else
                            {
                                this.GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1668), ClsStrutture.enumTipoErrore.DEBUG);
                            }
                        }
                    }

                    // Controllo aggiornamenti online 
                    if (oBFLive.ControllaAggiornamentiOnline(out reinstall_ui_flag, out reinstall_comp_flag, out ui_avaible, out errore))
                    {
                        // Nothing more happens here when the online check reports no UI setup
                        // available.
                        if (ui_avaible)
                        {
                            // A false UI flag offers the newer setup, whose release text fills
                            // MSG1678. The user is asked to run it in master mode only after a
                            // successful download.
                            if (!reinstall_ui_flag)
                            {
                                // scaricamento dell'ultima versione dell'UI e rubando il processo se tutto è andato a buon fine
                                if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1678,oBFLive.LeggiReleaseSetupFormat()), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                                {
                                    if (oBFLive.ScaricaSetupLocale(out errore))
                                    {
                                        if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1681), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                                            this.EseguiAggiornamentiUI(true);
                                    }
                                }
                            }
                            else
                            {
                                // When the UI is current, components are considered next unless
                                // their flag also reports them current (MSG1698).
                                this.GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1679), ClsStrutture.enumTipoErrore.DEBUG);
                                
                                if (!reinstall_comp_flag)
                                {
                                    bool flag = true;

                                    // The prompt is skipped only when automatic component install
                                    // is enabled and the window is out of view; otherwise flag
                                    // takes the user's answer.
                                    if (!oBFLive.Setting_AbilitaInstallCompAuto || oBFLive.GetWindowStateNormal)
                                    {
                                        flag = Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1696, oBFLive.LeggiReleaseCompFormat()), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes;
                                    }

                                    if (flag)
                                    {
                                        // Errors from the component download and install land in
                                        // setup_comp_disponibile, not errore, so the final log
                                        // line does not include them.
                                        if (oBFLive.ScaricaSetupComponentiLocale(out setup_comp_disponibile))
                                        {
                                            if (!oBFLive.Setting_AbilitaInstallCompAuto || oBFLive.GetWindowStateNormal)
                                            {
                                                flag = Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1697), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes;
                                            }
                                            if (flag)
                                            {
                                                oBFLive.ElaboraAggiornamentoComponenti(out setup_comp_disponibile);
                                            }
                                        }
                                    }
                                }
                                else
                                {
                                    this.GestException(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1698), ClsStrutture.enumTipoErrore.DEBUG);
                                }
                            }
                        }
                    }
                }

                // errore holds the text left by the last call that wrote it (folder setup, local
                // or online check, or the UI download). Null or empty text logs nothing.
                if (errore!=null && errore.Length > 0) this.GestException(errore, ClsStrutture.enumTipoErrore.LOG);
            }
            catch (Exception ex)
            {
                this.GestException((ex.InnerException ?? ex).ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {                
                Cursor.Current = Cursors.Default;
            }
        }

        private void Exit_Click(object sender, EventArgs e)
        {
            // Only a confirmed exit disposes the context menu, the tray icon, the progress window
            // and BFLive before ending the application. Disposing the icon removes it from the
            // notification area.
            if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1676), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                contextMenu.Dispose();
                notifyIcon.Dispose();
                oFormProgressBar.Dispose();
                oBFLive.Dispose();
                Application.Exit();
            }
        }

        private void NotifyIcon_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicking the tray icon opens the window the same way as the Informazioni di
            // base menu item.
            this.Parametri_Click(sender, e);
        }

        private void NotifyIcon_BalloonTipClicked(object sender, EventArgs e)
        {            
            Cursor.Current = Cursors.WaitCursor;
            string errore = null;
            
            try
            {
                // NotificaMessaggio stores Tag as an int. The three checks are independent ifs,
                // and a NONE tag matches none of them.
                if ((int)(sender as NotifyIcon).Tag == (int)EnumTipoNotifica.LOCAL)
                {                    
                    // LOCAL: the timer found a local update. Accepting starts the local program
                    // and exits.
                    if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1667), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                        this.EseguiAggiornamentiUI(isMaster: false);                    
                }
                if ((int)(sender as NotifyIcon).Tag == (int)EnumTipoNotifica.ONLINE)
                {
                    // ONLINE: the window is opened first, then the UI setup is offered, downloaded
                    // and, after a second Yes, run in master mode.
                    this.Parametri_Click(this, new System.EventArgs());
                    if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1678, oBFLive.LeggiReleaseSetupFormat()), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        if (oBFLive.ScaricaSetupLocale(out errore))
                        {
                            if (Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1681), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) ==
                                ClsGestioneMessaggi.DialogResultBF.Yes)
                                this.EseguiAggiornamentiUI(true);
                        }
                        else
                        {
                            this.GestException(errore, ClsStrutture.enumTipoErrore.LOG);
                        }
                    }
                }
                if ((int)(sender as NotifyIcon).Tag == (int)EnumTipoNotifica.ONLINE_COMP)
                {
                    bool flag = true;

                    // ONLINE_COMP: with automatic component install enabled and the window hidden,
                    // both prompts are skipped and the download and install run unattended;
                    // RunProc_1 triggers this path. Otherwise the window is opened and each step
                    // asks.
                    if (!oBFLive.Setting_AbilitaInstallCompAuto || oBFLive.GetWindowStateNormal)
                    {
                        this.Parametri_Click(this, new System.EventArgs());
                        flag = Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1696, oBFLive.LeggiReleaseCompFormat()), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes;
                    }
                    
                    if (flag)
                    {
                        if (oBFLive.ScaricaSetupComponentiLocale(out errore))
                        {
                            if (!oBFLive.Setting_AbilitaInstallCompAuto || oBFLive.GetWindowStateNormal)
                            {
                                flag = Show(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1697), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes;
                            }
                            if (flag)
                            {
                                oBFLive.ElaboraAggiornamentoComponenti(out errore);
                            }
                        }
                        else
                        {
                            // Only a failed component download is logged here.
                            this.GestException(errore, ClsStrutture.enumTipoErrore.LOG);
                        }
                    }
                }                
            }
            catch (Exception ex)
            {
                this.GestException((ex.InnerException ?? ex).ToString(), ClsStrutture.enumTipoErrore.LOG);
            }
            finally
            {                
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Shows the custom modal message box and returns the button chosen. The wait cursor is
        /// remembered and restored afterwards, so a long handler that asks a question keeps showing
        /// it.
        /// </summary>
        private static ClsGestioneMessaggi.DialogResultBF Show(string messaggio, ClsGestioneMessaggi.MessageBoxButtonsBF tipo)
        {
            bool state = Cursor.Current == Cursors.WaitCursor;
            ClsGestioneMessaggi.frm_Messaggio_Custom oframe = new ClsGestioneMessaggi.frm_Messaggio_Custom(messaggio, tipo);
            oframe.ShowDialog();
            Cursor.Current = state ? Cursors.WaitCursor : Cursors.Default;
            return oframe.ret;
        }

        private void GetVersione()
        {
            // The window title becomes FORM_TITLE filled with the file version of the running
            // assembly.
            string bfliveVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).FileVersion;
            this.Text = string.Format(FORM_TITLE, bfliveVersion);
        }
        private bool GetDaemonInstance()
        {
            // Counts processes named like the entry assembly's file without its extension. More
            // than one means another copy is already running, so this one exits and returns true.
            if (Process.GetProcessesByName(Path.GetFileNameWithoutExtension(Assembly.GetEntryAssembly().Location)).Count() > 1)
            {
                Application.Exit();
                return true;
            }
            return false;
        }

        private void GestException(string messaggio, ClsStrutture.enumTipoErrore enumTipoErrore)
        {
            // Sets the shared message settings before each report: output to file, with display
            // enabled.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.file;
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            ClsGestioneMessaggi.GeneraErrore(this, "", messaggio, enumTipoErrore);            
        }
        
        /// <summary>
        /// Hashes the UTF-16 little-endian bytes of the text with SHA-512 and returns 128
        /// lower-case hex digits, two per byte; for example, byte 0x0A becomes "0a".
        /// </summary>
        private string ComputeHashSHA2(string input)
        {
            UnicodeEncoding UE = new UnicodeEncoding();
            byte[] inbytes = UE.GetBytes(input);

            using (SHA512Managed sha2 = new SHA512Managed())
            {
                StringBuilder hash = new StringBuilder();
                
                byte[] hashValue = sha2.ComputeHash(inbytes);
                foreach (byte b in hashValue)
                {
                    hash.Append($"{b:x2}");
                }
                return hash.ToString();
            }
        }

        #region Metodi Pannelli
        /// <summary>
        /// Writes both check boxes every time as True/False text. The interval is written only when
        /// its box is not empty and differs from the stored value, and only then is the timer
        /// rebuilt. Any failure is logged and returned as false.
        /// </summary>
        private bool Salva()
        {
            bool ret;
            try
            {
                this.RadPageView.Focus();
                oBFLive.SetSetting("abilita_log", this.chkAbilitaLog.Checked.ToString());
                oBFLive.SetSetting("abilita_install_componenti_auto", this.chkAbilitaInstallCompAuto.Checked.ToString());
                
                if (TxtIntervalloMinAgg.Text.Length > 0 && TxtIntervalloMinAgg.Value != decimal.Parse(oBFLive.Setting_IntervalloMinAgg.ToString()))
                {
                    oBFLive.SetSetting("intervallo_min_aggiornamento", TxtIntervalloMinAgg.Value.ToString());
                    StartTimer();                    
                }
                ret = true;
            }
            catch (Exception ex)
            {
                this.GestException((ex.InnerException ?? ex).ToString(), ClsStrutture.enumTipoErrore.LOG);
                ret = false;
            }
            return ret;
        }
        /// <summary>
        /// True means the form holds unsaved changes: at least one of the three controls differs
        /// from its stored setting.
        /// </summary>
        private bool TestPreSalva()
        {
            if (TxtIntervalloMinAgg.Value != decimal.Parse(oBFLive.Setting_IntervalloMinAgg.ToString())) return true;
            if (chkAbilitaLog.Checked != oBFLive.Setting_AbilitaLog) return true;
            if (chkAbilitaInstallCompAuto.Checked != oBFLive.Setting_AbilitaInstallCompAuto) return true;
            return false;
        }
        #endregion

        /// <summary>
        /// Stores the click action for this balloon in Tag as an int, then shows it with a 10000 ms
        /// timeout. Each new balloon replaces the previous tag.
        /// </summary>
        private void NotificaMessaggio(string titolo, string testo, ToolTipIcon icona, EnumTipoNotifica tag)
        {                                    
            notifyIcon.Tag = (int)tag;
            notifyIcon.BalloonTipIcon = icona;
            notifyIcon.BalloonTipTitle = titolo;
            notifyIcon.BalloonTipText = testo;
            notifyIcon.ShowBalloonTip(10000);
        }

        /// <summary>
        /// Downloads the UI update, then starts either the setup file named by BFLive with the
        /// master install arguments or the local program with /live. This application then exits.
        /// </summary>
        private void EseguiAggiornamentiUI(bool isMaster)
        {
            string errore;
            oBFLive.ScaricaAggiornamentoUI(out errore);
            ProcessStartInfo start = new ProcessStartInfo()
            {
                CreateNoWindow = true,
                UseShellExecute = true,
                WorkingDirectory = Environment.CurrentDirectory,                
                FileName = isMaster ? oBFLive.LeggiNomeFileSetup(out errore) : FILENAME_PROGRAM_EXE 
            };
            
            if (isMaster)
                start.Arguments = FILENAME_PROGRAM_SETUP_ARGS;
            else
                start.Arguments = FILENAME_PROGRAM_EXE_ARGS;

            Process.Start(start);            
            Application.Exit();
        }
              
        private void StartTimer()
        {
            int timerStarMinutes = 0;         
            // TryParse leaves 0 when the setting is missing or not an integer.
            int.TryParse(oBFLive.GetSetting("intervallo_min_aggiornamento"), out int timerRepeatMinutes);

            // The old timer is disposed on every call. A zero or negative interval leaves no new
            // timer, so periodic checks stop.
            if (_timeExecuteProc_1 != null) _timeExecuteProc_1.Dispose();

            if (timerRepeatMinutes > 0)
            {                
                TimerCallback timerDelegate = new TimerCallback(RunProc_1);
                // The third TimeSpan field is seconds, so the due time is timerRepeatMinutes
                // minutes plus timerStarMinutes seconds (0 here). For 15 minutes, the first check
                // and every repeat are 15 minutes apart.
                _timeExecuteProc_1 = new System.Threading.Timer(timerDelegate, null, new TimeSpan(0, timerRepeatMinutes, timerStarMinutes), new TimeSpan(0, timerRepeatMinutes, 0));
                // Passes the same due time and period on, so the cached schedule matches what this
                // timer uses.
                StartTimerExecute_proc_1(new TimeSpan(0, timerRepeatMinutes, timerStarMinutes), new TimeSpan(0, (timerRepeatMinutes > 0 ? timerRepeatMinutes : 60), 0));
            }
        }
        private void StartTimerExecute_proc_1(TimeSpan scheduledRunTime, TimeSpan timeBetweenEachRun)
        {
            // Reprograms only when the due time or period changes. With msToNextRun fixed at 1,
            // any due time above 1 ms gives firstRun = due time - 1. For 5 minutes: 300000 - 1 =
            // 299999 ms to the first run, then every 300000 ms.
            if (scheduledTimeProc_1 != scheduledRunTime.TotalMilliseconds || timeBetweenEachRunProc_1 != timeBetweenEachRun.TotalMilliseconds)
            {
                double msToNextRun = 1;
                double msRunTime = scheduledRunTime.TotalMilliseconds;
                double msRepeatTime = timeBetweenEachRun.TotalMilliseconds;
                double firstRun = msToNextRun > msRunTime ? msRepeatTime + (msToNextRun - msRunTime) : msRunTime - msToNextRun;
                // Convert.ToInt32 needs values within Int32. 2147483647 ms is about 35791 minutes,
                // so a larger interval would throw here.
                _timeExecuteProc_1.Change(Convert.ToInt32(firstRun), Convert.ToInt32(msRepeatTime));
                scheduledTimeProc_1 = msRunTime;
                timeBetweenEachRunProc_1 = msRepeatTime;
            }
        }

        /// <summary>
        /// Timer callback on a thread-pool thread. Under the timer lock it disables the check
        /// buttons and runs the local check. It stops after a LOCAL balloon when an automatic local
        /// update is pending; otherwise it runs the online check and reacts to the UI and component
        /// results.
        /// </summary>
        private void RunProc_1(object state)
        {
            bool reinstall_ui_flag = false;
            bool reinstall_comp_flag = false;

            lock (_timeExecuteProc_1)
            {
                bool aggiornamento_auto_enabled = false;
                bool ui_avaible = false;
                string errore = null;

                SetUI_RunProc(elaborazione: true);

                if (oBFLive.ControllaAggiornamentiLocali(out reinstall_ui_flag, out aggiornamento_auto_enabled, out errore))
                {
                    // Returning here skips the online check, so a pending local update takes
                    // precedence; the buttons are re-enabled first.
                    if (aggiornamento_auto_enabled && !reinstall_ui_flag)
                    {
                        this.NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1669), ToolTipIcon.Info, EnumTipoNotifica.LOCAL);
                        SetUI_RunProc(elaborazione: false);
                        return;
                    }

                    if (oBFLive.ControllaAggiornamentiOnline(out reinstall_ui_flag, out reinstall_comp_flag, out ui_avaible, out errore))
                    {
                        // A UI setup that is available and not yet installed gets an ONLINE
                        // balloon; components are considered only otherwise.
                        if (ui_avaible && !reinstall_ui_flag)
                        {
                            this.NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1680), ToolTipIcon.Info, EnumTipoNotifica.ONLINE);
                        }
                        else
                        {
                            // A component balloon needs a UI setup reported available, components
                            // not current, and automatic install off.
                            if (ui_avaible && !reinstall_comp_flag && !oBFLive.Setting_AbilitaInstallCompAuto)
                            {
                                this.NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG1695), ToolTipIcon.Info, EnumTipoNotifica.ONLINE_COMP);
                            }
                            else
                            {
                                if (ui_avaible && !reinstall_comp_flag && oBFLive.Setting_AbilitaInstallCompAuto)
                                {
                                    notifyIcon.Tag = EnumTipoNotifica.ONLINE_COMP;
                                    // Invoke runs the click handler on the UI thread and waits for
                                    // it, so the lock is held until the install finishes. The
                                    // handler skips both prompts only while the window is hidden.
                                    this.Invoke(new Action(() => this.NotifyIcon_BalloonTipClicked(notifyIcon, new EventArgs())));
                                }
                            }                                
                        }                            
                    }
                }
                // Re-enables the buttons on every path that reaches the end, including failed
                // checks.
                SetUI_RunProc(elaborazione: false);
            }
        }
        private void SetUI_RunProc(bool elaborazione)
        {
            // BeginInvoke queues each change on the UI thread without waiting, so the timer thread
            // can call this directly.
            BtnVerificaEnviroment.BeginInvoke(new Action(() => { BtnVerificaEnviroment.Enabled = !elaborazione; }));
            BtnVerificaEnviromentOnline.BeginInvoke(new Action(() => { BtnVerificaEnviromentOnline.Enabled = !elaborazione; }));
            BtnVerificaAggiornamenti.BeginInvoke(new Action(() => { BtnVerificaAggiornamenti.Enabled = !elaborazione; }));
            BtnForzaScaricoUltimoSetup.BeginInvoke(new Action(() => { BtnForzaScaricoUltimoSetup.Enabled = !elaborazione; }));
        }

        #region ProgressBar Events        
        private void BFLive_ProgressBarLabelTitle(string value)
        {
            // Forwards BFLive's progress caption to the current progress window.
            oFormProgressBar.LabelProgressBar = value;
        }
        private void BFLive_ProgressBarValueMinMaxValue(int min, int max)
        {            
            oFormProgressBar.MinProgressBar = min;
            oFormProgressBar.MaxProgressBar = max;
        }        
        private void BFLive_ProgressBarVisible(bool value)
        {
            if(value)
            {
                // A new window is built each time because a closed form cannot be shown again.
                oFormProgressBar = new FormProgressBar();
                oFormProgressBar.Show();
            }
            else
            {
                oFormProgressBar.Close();
            }
        }
        private void BFLive_ProgressBarValueChange(int value)
        {
            // Each progress step also sets the wait cursor.
            Cursor.Current = Cursors.WaitCursor;
            oFormProgressBar.SetProgressBarValue(value);
        }
        #endregion
    }
}
