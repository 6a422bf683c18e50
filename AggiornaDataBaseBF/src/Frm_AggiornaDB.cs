/*
 * Collects the connection settings for one database (server, database name, authentication type,
 * user, password), prefilled at load from the stored connection parameters, and runs maintenance
 * jobs on it from the menu. The jobs are the main update (optionally simulated), category and
 * base-table refresh, varchar-to-nvarchar conversion, lot index transfer, certificate expiry
 * update and password conversion. Load computes which optional jobs are permitted from the licence
 * and the database version, and the simulation checkbox handler applies those flags, so optional
 * jobs can only be enabled while simulation is off. Long jobs report progress through events whose
 * handlers drive two progress bars and pump the message loop.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient;
using Utility;
using ClsGestioneMessaggi = GestoreMessaggi.ClsGestioneMessaggi;
using clsErrori = Utility.clsErrori;
using UtilityInterfaccia;
using GestoreFramework;


namespace AggiornaDataBaseBF
{
    public partial class Frm_AggiornaDB : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to build the caller label used in error messages.
        /// </summary>
        private const string NomeClasse = "Frm_AggiornaDB";
        /// <summary>
        /// Read by Load and btnSalva_Click, so it must be set before the form is shown. When true,
        /// the secondary commands are collapsed and a non-simulated update ends the application.
        /// </summary>
        public bool InstallazionePersonalizzata { get; set; }
        /// <summary>
        /// Starts at 1 and is set to 0 only in FormClosed when the close reason is UserClosing;
        /// public so the code that showed the form can read it afterwards.
        /// </summary>
        public int exitCode = 1;
        /// <summary>
        /// Filled by the out parameters of AggiornaDatabase; btnSalva_Click launches the
        /// registration program only when ver2 is greater than ver1 after a real update.
        /// </summary>
        private decimal ver1 = 0;
        private decimal ver2 = 0;

        /// <summary>
        /// Permission flags computed in Load and read only by chkSimulazione_ToggleStateChanged: a
        /// command is enabled only when its flag is true and simulation is unchecked.
        /// </summary>
        private bool RiversaIndiciLotti;
        private bool AggiornaScadenzaCertificati;
        private bool AggiornaPassword;

        #region Metodi di Inizializzazione

        /// <summary>
        /// The property is reset after InitializeComponent, so a caller wanting the installer mode
        /// must set it after construction and before Load.
        /// </summary>
        public Frm_AggiornaDB()
        {
            InitializeComponent();
            this.InstallazionePersonalizzata = false;

        }

        private void Frm_AggiornaDB_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "Frm_AggiornaDB_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Each item pairs a display text with the value that LeggiIni selects by and that
            // every job receives as the database type string; "SQLSERVER_INTSEC" is the value that
            // disables user and password entry.
            cmbTipoDB.Items.Add(new Telerik.WinControls.UI.RadListDataItem("MSSQL Server", "SQLSERVER"));
            cmbTipoDB.Items.Add(new Telerik.WinControls.UI.RadListDataItem("Integrata", "SQLSERVER_INTSEC"));
            // Kept hidden until the lot or certificate jobs show them for the length of their run.
            prBarFile.Visible = false;
            prBarCategorie.Visible = false;

            // Must follow the item additions above, because LeggiIni selects the combo entry by
            // value. The permission flags set below are only applied when the simulation checkbox
            // next toggles.
            LeggiIni(Chiamante);

            this.RiversaIndiciLotti = false;
            this.AggiornaScadenzaCertificati = false;

            // Short-circuit order matters: the module check runs only if the licence was read from
            // the database first; both jobs share this single licence condition.
            ClsSecurity objSicurezza = new ClsSecurity(null);
            if (objSicurezza.LeggiLicenzaDaDB(false) == true && objSicurezza.IsModuloPresenteSuLic(ClsStrutture.enumModuli.MMO, true))
            {
                this.RiversaIndiciLotti = true;
                this.AggiornaScadenzaCertificati = true;
            }


            // Ver stays 0 when TrovaVersioneDatabase throws, because the exception is swallowed,
            // so the password command then stays off. Example: 80000 enables it, 79999 does not.
            double Ver=0;
            if (InstallazionePersonalizzata) //se l'avvio è stato fatto dall'installer faccio vedere solo alcune funzioni
            {
                // Collapsed items stay hidden whatever Enabled value the simulation handler later
                // gives them.
                btnAggiornaCategorie.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                btnConvertiNvarchar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                btnRiversaIndiciLotti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                btnAggiornaScadenzaCertificati.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                btnAggiornaPassword.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            }
            try
            {
                ClsFramework.TrovaVersioneDatabase(out Ver);
            }
            catch (Exception)
            {
            }

            this.AggiornaPassword = false;
            if (Ver >= 80000)
            {
                this.AggiornaPassword = true;
            }
        }

        /// <summary>
        /// Fills the connection fields from the stored parameters. A successful read in which all
        /// five values are empty counts as missing data and shows a warning instead.
        /// </summary>
        private void LeggiIni(string Chiamante)
        {
            // Cleared first so that a failed read leaves the server and database fields blank.
            this.txtDATABASE.Text = string.Empty;
            this.txtServer.Text = string.Empty;

            string tipoDb, server, database, utente, password;
            bool IsDatiCorrect = ClsFramework.GetParametriConnectionString(out tipoDb, out server, out database, out utente, out password);
            if (IsDatiCorrect && string.IsNullOrEmpty(tipoDb) && string.IsNullOrEmpty(server) && string.IsNullOrEmpty(database) && string.IsNullOrEmpty(utente) && string.IsNullOrEmpty(password))
            {
                IsDatiCorrect = false;
            }
                
            if (IsDatiCorrect)
            {
                this.txtDATABASE.Text = database;
                this.txtServer.Text = server;
                // Works only because Load has already added the two items; a stored type matching
                // neither value leaves no item selected.
                this.cmbTipoDB.SelectedValue = tipoDb;
                this.txtPASSWORD.Text = password; 
                this.txtUTENTE.Text = utente;
                // After a good read the form starts in simulation mode, so the first update
                // defaults to a simulation and every optional command stays disabled.
                chkSimulazione.Checked = true;
            }
            else
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NON_CORRETTA, ClsStrutture.enumTipoErrore.AVVERTENZA, new string[] { });
            }
        }
       

        #endregion

        #region Command events

        /// <summary>
        /// Close still passes through FormClosing, so the exit confirmation can cancel it.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Handles the file-level progress of the lot job. Maximum is replaced before Value1 is
        /// assigned, so the new count is measured against the new total. Example: total 50, 10
        /// done, phase "P" gives "P Elaborazione  10 di 50"; with total 0 only the phase text
        /// shows. Application.DoEvents repaints because the job runs on the UI thread.
        /// </summary>
        private void objUtility_ElaborazioneFileLotto(object sender, EventArgs e)
        {
            try
            {
                if (this.prBarFile.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
                {
                    this.prBarFile.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
                }
                this.prBarFile.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                this.prBarFile.Text = ((EventArgsElaborazione)e).DescrizioneFase;
                if (this.prBarFile.Maximum > 0)
                {
                    this.prBarFile.Text = this.prBarFile.Text + " Elaborazione  " + this.prBarFile.Value1.ToString() + " di " + this.prBarFile.Maximum.ToString();
                }
                Application.DoEvents();
            }
            catch (Exception)
            {
                this.prBarFile.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
            }
        }

        /// <summary>
        /// Same logic as the file handler, but driving the upper bar with the lot-level progress.
        /// </summary>
        private void objUtility_ElaborazioneLotto(object sender, EventArgs e)
        {
            try
            {
                if (this.prBarCategorie.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
                {
                    this.prBarCategorie.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
                }
                this.prBarCategorie.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                this.prBarCategorie.Text = ((EventArgsElaborazione)e).DescrizioneFase;
                if (this.prBarCategorie.Maximum > 0)
                {
                    this.prBarCategorie.Text = this.prBarCategorie.Text + " Elaborazione  " + this.prBarCategorie.Value1.ToString() + " di " + this.prBarCategorie.Maximum.ToString();
                }
                Application.DoEvents();
            }
            catch (Exception)
            {
                this.prBarCategorie.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
            }
        }
        
        /// <summary>
        /// Does nothing unless ChekLottiDaRiversare returns true; the count it fills in through ref
        /// is shown in the confirmation prompt.
        /// </summary>
        private void btnRiversaIndiciLotti_Click(object sender, EventArgs e)
        {
            string MessaggioErrore = "";
            int count =0;
            if (UtilityAggiornamento.ChekLottiDaRiversare(ref count)==true)
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CONFERMA_RIVERSA_LOTTI, new string[] { count.ToString() }) == ClsGestioneMessaggi.DialogResultBF.NO)
                {
                    return;
                }

                // Static events on the class, subscribed before RiversaLotti so its progress
                // reaches the two bars.
                UtilityAggiornamento.OnElaborazioneLotto += new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneLotto);
                UtilityAggiornamento.OnElaborazioneFileLotto += new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneFileLotto);

                this.prBarFile.Visible =true;
                this.prBarCategorie.Visible=true;
                bool errore = false;

                if (UtilityAggiornamento.RiversaLotti(ClsStrutture.enumTipoProvenienzaLog.AggiornaDb,
                                                        ref errore,
                                                        ref MessaggioErrore) == true)
                {
                    // Both outcomes report through GeneraErrore: a plain message on success, a
                    // warning carrying MessaggioErrore on failure.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CONTRASSEGNO_REPERTORIO_RICHIESTO, ClsStrutture.enumTipoErrore.MESSAGGIO, new string[] { });
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NONRIUSCITO, ClsStrutture.enumTipoErrore.AVVERTENZA, new string[] { MessaggioErrore.ToString() });
                }


                // Bars are hidden again whichever result came back.
                this.prBarFile.Visible = false;
                this.prBarCategorie.Visible = false;
            }


        }

        
        /// <summary>
        /// Uses an instance of UtilityAggiornamento, so these subscriptions belong to that object
        /// rather than to static events. Its countdown event drives the upper bar and its file
        /// event drives the lower one.
        /// </summary>
        private void btnAggiornaScadenzaCertificati_Click(object sender, EventArgs e)
        {
            string MessaggioErrore = "";


            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CONFERMA_SCADENZA_CERTIFICATI, new string[] { }) == ClsGestioneMessaggi.DialogResultBF.NO)
            {
                return;
            }
           
            UtilityAggiornamento objUtility = new UtilityAggiornamento();

            objUtility.CountdownCompleted += new EventHandler(objUtility_CountdownCompleted);
            objUtility.CountElaboratiFile += new EventHandler(objUtility_CountElaboratiFile); 
            this.prBarFile.Visible = true;
            this.prBarCategorie.Visible = true;

            if (objUtility.AggiornaScadenzaCertificati(ref MessaggioErrore) == true)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CONTRASSEGNO_REPERTORIO_RICHIESTO, ClsStrutture.enumTipoErrore.MESSAGGIO, new string[] { });
            }
            else
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NONRIUSCITO, ClsStrutture.enumTipoErrore.AVVERTENZA, new string[] { MessaggioErrore.ToString() });
            }

            this.prBarFile.Visible = false;
            this.prBarCategorie.Visible = false;
        }

        /// <summary>
        /// ConvertiPwd fills Risultato by ref, and that text is what the information message
        /// displays.
        /// </summary>
        private void btnAggiornaPassword_Click(object sender, EventArgs e)
        {
            string MessaggioErrore = "";
            string Risultato = "";

            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CONFERMA_GENERICA, new string[] { }) == ClsGestioneMessaggi.DialogResultBF.NO)
            {
                return;
            }

            GestoreFramework.ClsGDPR_Helper.ConvertiPwd(ref Risultato, ref MessaggioErrore);
            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, Risultato, ClsStrutture.enumTipoErrore.INFORMAZIONE);
        }


        /// <summary>
        /// Manage Events raised by an object of UtilityAggiornamento
        /// </summary>
        private void objUtility_CountElaboratiFile(object sender, EventArgs e)
        {
            this.prBarFile.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
            if (this.prBarFile.Value1 == 0)
            {
                this.prBarFile.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
            }
            this.prBarFile.Text = "File Elaborati : " + this.prBarFile.Value1.ToString() + " di " + this.prBarFile.Maximum.ToString();
            Application.DoEvents();
        }

        /// <summary>
        /// Like the file handler, a zero count sets the total, but here the caption is refreshed
        /// only for nonzero counts, so the zero event leaves the text unchanged.
        /// </summary>
        private void objUtility_CountdownCompleted(object sender, EventArgs e)
        {
           this.prBarCategorie.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
            if (this.prBarCategorie.Value1 == 0)
            {
                this.prBarCategorie.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
            }
            else
            {
                this.prBarCategorie.Value1 = this.prBarCategorie.Value1;
                this.prBarCategorie.Text = "Categorie Elaborate:" + this.prBarCategorie.Value1.ToString() + " di " + this.prBarCategorie.Maximum.ToString();
            }
            Application.DoEvents();
        }

        /// <summary>
        /// A login through ImpostaDatiLogin with fixed arguments must succeed before anything runs;
        /// after that, the work also requires ClsFramework.Login to be non-empty.
        /// </summary>
        private void btnAggiornaCategorie_Click(object sender, EventArgs e)
        {
            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CONFERMA, new string[] { }) == ClsGestioneMessaggi.DialogResultBF.NO)
            {
                return;
            }
            bool errore = false;
            bool isLElaborazioneOk = ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, true, ClsStrutture.enumTipoProvenienzaLog.AggiornaDb, ref errore);

            if (isLElaborazioneOk == false)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_ESECUZIONE_QUERY, ClsStrutture.enumTipoErrore.MESSAGGIO, new string[] { });
                return;
            }
            else
            {
                if (ClsFramework.Login != string.Empty)
                {
                    ClsGestioneDB oDb = new ClsGestioneDB();
                    oDb.senderPerGestore = this;
                    // Categories are refreshed first, then the base tables, both with the
                    // connection values currently typed in the form.
                    oDb.AggiornaCategorie(this.txtServer.Text, this.txtDATABASE.Text, this.txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString());
                    oDb.AggiornaTabelleBase(this.txtServer.Text, this.txtDATABASE.Text, this.txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString());
                }
            }
        }

        /// <summary>
        /// Runs the main update. In simulation mode the user confirms twice, once for the update
        /// and once for the simulation. A failed update in installer mode re-reads the version, and
        /// a real update that raised the version starts the registration program.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            double Versione=0;
            ClsGestioneDB objDB = new ClsGestioneDB();
            objDB.senderPerGestore = this;

            bool bSimulazione;
            if (chkSimulazione.Checked == true)
            {
                bSimulazione = true;
            }
            else
            {
                bSimulazione = false;
            }

            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.AGGIORNA, new string[] { this.txtDATABASE.Text }) == ClsGestioneMessaggi.DialogResultBF.NO)
            {
                return;
            }
            if (bSimulazione == true)
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.SIMULAZIONE, new string[] { this.txtDATABASE.Text }) == ClsGestioneMessaggi.DialogResultBF.NO)
                {
                    return;
                }
            }
            bool errore = false;
            if (objDB.AggiornaDatabase(bSimulazione,
                                            this.txtServer.Text,
                                            this.txtDATABASE.Text, 
                                            this.txtUTENTE.Text, 
                                            this.txtPASSWORD.Text,
                                            this.cmbTipoDB.SelectedValue.ToString(),
                                            out ver1,
                                            out ver2,
                                            ClsStrutture.enumTipoProvenienzaLog.AggiornaDb,
                                            ref errore) == false)
            {
                if (InstallazionePersonalizzata && !bSimulazione)
                {
                    // Example: database version 80100 against an application version of 80100 or
                    // lower exits the application; 80000 against 80100 leaves the form open.
                    ClsFramework.TrovaVersioneDatabase(out Versione);
                    if ((Versione > ClsFramework.Versione_Double()) || (Versione == ClsFramework.Versione_Double()))
                    {
                        Application.Exit();
                    }

                }
                return;
            }
            else
            {
                // Example: ver1 70000 and ver2 80000 starts the registration program; equal values
                // skip it.
                if (bSimulazione == false && (ver2 > ver1) )
                {
                    //faccio anche l'aggiornamento delle sicurezze
                    System.Diagnostics.Process p = new System.Diagnostics.Process();
                    try
                    {
                        // WaitForExit blocks the form until the registration program ends. Any
                        // start failure is swallowed, so the installer-mode exit below still runs.
                        p.StartInfo.FileName = "RegistrazioneBF.exe";
                        p.Start();
                        p.WaitForExit();
                    }
                    catch
                    {
                    }
                    finally
                    {
                        p.Dispose();
                    }
                }
            }
            //Solo in caso di installazione personalizzata (richiamo da installer) devo far vedere solo alcuni comandi
            if (InstallazionePersonalizzata && !bSimulazione)
            {
                Application.Exit();
            }

            
        }

        /// <summary>
        /// Runs the conversion after a confirmation, with the connection values currently in the
        /// form.
        /// </summary>
        private void btnConvertiNvarchar_Click(object sender, EventArgs e)
        {
            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CONVERTINVARCHAR, new string[] { }) == ClsGestioneMessaggi.DialogResultBF.NO)
            {
                return;
            }
            ClsGestioneDB objDB = new ClsGestioneDB();
            objDB.senderPerGestore = this;
            objDB.ConversioneCharToNvarCharSuDatabase(this.txtServer.Text, this.txtDATABASE.Text, this.txtUTENTE.Text, this.txtPASSWORD.Text, cmbTipoDB.SelectedValue.ToString());
        }

        #endregion

        #region Gestione modifiche

        private void cmbTipoDB_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            //Verifico se il tipo utilizza autenticazione Windows e, in questo caso, abilito o meno il gruppo di Login a Database
            try
            {

                // Both fields are re-enabled first so that switching back from integrated security
                // restores them.
                this.txtPASSWORD.Enabled = true;
                this.txtUTENTE.Enabled = true;

                // For integrated security the stored user and password are cleared and locked. A
                // missing selection makes SelectedValue null; the resulting exception is swallowed
                // and both fields stay enabled.
                if (this.cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC") 
                {
                    this.txtPASSWORD.Text = "";
                    this.txtPASSWORD.Enabled = false;
                    this.txtUTENTE.Text = "";
                    this.txtUTENTE.Enabled = false;
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Recomputes every optional command on each toggle. Category refresh and conversion depend
        /// only on the checkbox; the other three also need their flags from Load, so a false flag
        /// keeps a command disabled even with simulation off.
        /// </summary>
        private void chkSimulazione_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {

            this.btnAggiornaCategorie.Enabled = !this.chkSimulazione.Checked;
            this.btnConvertiNvarchar.Enabled = !this.chkSimulazione.Checked;

            if (this.RiversaIndiciLotti)
            {
                this.btnRiversaIndiciLotti.Enabled = !this.chkSimulazione.Checked;
            }
            else
            {
                this.btnRiversaIndiciLotti.Enabled = false;
            }

            if (this.AggiornaScadenzaCertificati)
            {
                this.btnAggiornaScadenzaCertificati.Enabled = !this.chkSimulazione.Checked;
            }
            else
            {
                this.btnAggiornaScadenzaCertificati.Enabled = false;
            }

            if (this.AggiornaPassword)
            {
                this.btnAggiornaPassword.Enabled = !this.chkSimulazione.Checked;
            }
            else
            {
                this.btnAggiornaPassword.Enabled = false;
            }

        }

        
        #endregion

        /// <summary>
        /// Runs only after FormClosing allowed the close; other close reasons leave exitCode at 1.
        /// </summary>
        private void Frm_AggiornaDB_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                exitCode = 0;
            }
        }

        /// <summary>
        /// Only user-initiated closes ask for confirmation; answering no cancels the close, so
        /// FormClosed does not run.
        /// </summary>
        private void Frm_AggiornaDB_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.ESCI, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.NO)
                {
                    e.Cancel = true;
                    return;
                } 
            }
        }

    }
}
