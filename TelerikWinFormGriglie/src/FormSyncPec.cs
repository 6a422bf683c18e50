/*
 * Lets the user sync the PEC mailboxes of the current company over IMAP, either for notifications
 * of active invoices or passive invoices, or to archive past passive invoices. Load takes the
 * login and company and reads the archive mailbox folders. Elaborazioni_Click and Operazioni_Click
 * warn when the move option needs a folder that is missing. The start buttons check the IMAP
 * connection and the folder with TestPreSalva, ask for confirmation, then start one of two
 * BackgroundWorkers and disable the toolbar. WorkerCompleted re-enables it. Closing while a worker
 * runs only hides the form; closePending makes WorkerCompleted finish the close.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using static GestoreMessaggi.ClsGestioneMessaggi;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using static Utility.ClsStrutture;

#endregion

namespace TelerikWinFormGriglie
{
    public partial class FormSyncPec : TelerikBase
    {
        // Messaggi
        private const string NOOPZIONE = "Non è possibile selezionare questa opzione perchè non è stata definita la Cartella MailBox Archivio nei parametri di {0} della PEC nell'Impronta Informatica";

        /// <summary>
        /// Shown in the folder label when the archive folder of the selected flow is not set.
        /// </summary>
        private const string DACONFIGURARE = "da configurare";
        private const string PARAMETRI_INVIO = "Invio";
        /// <summary>
        /// These two labels fill the {0} of NOOPZIONE and of the connection test message, naming
        /// the send parameters (active invoices) or the receive parameters (passive invoices).
        /// </summary>
        private const string PARAMETR_RICEZIONE = "Ricezione";

        /// <summary>
        /// Background worker
        /// </summary>
        private BackgroundWorker BackgroundWorker1;
        /// <summary>
        /// BackgroundWorker1 runs the notification processing started by BtnElabora.
        /// BackgroundWorker2 runs the archiving of past passive invoices started by
        /// BtnPregressoFePassive.
        /// </summary>
        private BackgroundWorker BackgroundWorker2;


        /// <summary>
        /// Set by FormClosing when a worker is still busy. WorkerCompleted reads it and closes the
        /// form once the worker ends.
        /// </summary>
        private bool closePending;

        /// <summary>
        /// _UserName
        /// </summary>
        public string _UserName { get; set; }

        /// <summary>
        /// _CodiceDitta
        /// </summary>
        public string _CodiceDitta { get; set; }

        /// <summary>
        /// Archive mailbox folders for active and passive invoices. Load sets them to null, and
        /// LeggiParametriDitteImpInf fills them only from non-empty values. A null or empty folder
        /// means the move option cannot be used for that flow.
        /// </summary>
        public string _CartellaImapAttivo { get; set; }
        public string _CartellaImapPassivo { get; set; }

        #region COSTRUTTORE

        /// <summary>
        /// InitializeComponent must run first, because InizializzaComponenti sets properties and
        /// attaches handlers on the controls it creates.
        /// </summary>
        public FormSyncPec()
        {
            this.InitializeComponent();
            this.InizializzaComponenti();
        }

        /// <summary>
        /// Both workers are created here, before any handler is attached to them further down.
        /// </summary>
        private void InizializzaComponenti()
        {
            // Background worker
            BackgroundWorker1 = new BackgroundWorker();
            BackgroundWorker2 = new BackgroundWorker();

            //
            //  FormPEC
            //
            this.StartPosition = FormStartPosition.CenterScreen;
            this.ShowInTaskbar=false;
            this.HelpButton = true;
            this.MinimumSize=new Size(600,300);
            // Default choice: notifications of active invoices, moved to the archive folder. The
            // label says "to configure" until Load has read the parameters.
            this.OpPecFattureAttive.IsChecked=true;
            this.opSpostaEmail.IsChecked=true;
            this.LblNomeCartellaImap.Text=DACONFIGURARE;
			// 
            this.Load+=this.FormSyncPec_Load;
            // 
            this.FormClosing+=this.FormSyncPec_FormClosing;
            //
            // Click Elaborazioni
            // 
            this.OpPecFattureAttive.Click+=this.Elaborazioni_Click;
            // Both flow options share one handler, which tells them apart by control Name.
            this.OpPecFatturePassive.Click+=this.Elaborazioni_Click;
            //
            // Click operazioni
            // 
            this.opEliminaEmail.Click+=this.Operazioni_Click;
            // Both operation options share one handler, which tells them apart by control Name.
            this.opSpostaEmail.Click+=this.Operazioni_Click;
            // 
            // Click su Pulsanti
            // 
            this.BtnTestConnessioneImap.Click += this.BtnTestConnessione_Click;
            this.BtnElabora.Click+=this.BtnElabora_Click;
            this.BtnPregressoFePassive.Click+=this.BtnPregressoFePassive_Click;
            this.BtnEsci.Click+=this.BtnEsci_Click;
            this.BtnAnnulla.Click+=this.BtnAnnulla_Click;
            // 
            // ClsSyncPec
            // 
            ClsSyncPec.OnProgressUpdate+=this.OnUpdateLabel;
            // ClsSyncPec.OnProgressUpdate is static, so the handler is removed on FormClosed.
            // Otherwise the static event would keep calling OnUpdateLabel on a closed form.
            this.FormClosed+=(s, ev) => ClsSyncPec.OnProgressUpdate-=this.OnUpdateLabel;
            // 
            // BackgroundWorker
            // 
            this.BackgroundWorker1.DoWork+=this.BackgroundWorker1_DoWork;
            this.BackgroundWorker1.RunWorkerCompleted+=this.BackgroundWorker1_RunWorkerCompleted;
            // WorkerSupportsCancellation must be true for CancelAsync, called by FormClosing and
            // BtnAnnulla; otherwise CancelAsync throws InvalidOperationException.
            this.BackgroundWorker1.WorkerSupportsCancellation=true;

            this.BackgroundWorker2.DoWork+=this.BackgroundWorker2_DoWork;
            this.BackgroundWorker2.RunWorkerCompleted+=this.BackgroundWorker2_RunWorkerCompleted;
            this.BackgroundWorker2.WorkerSupportsCancellation=true;
        }

        #endregion

        #region EVENTI

        /// <summary>
        /// FormClosing
        /// </summary>
        private void FormSyncPec_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Seè il Backgound worker è in esecuzione
            if (this.BackgroundWorker1.IsBusy)
            {
                // Imposta la richiesta di chiusura 
                this.closePending = true;

                // annulla richiesta careicamento
                this.BackgroundWorker1.CancelAsync();

                // Blocca la chiusura della pagina corrente
                e.Cancel = true;

                // Nascondi la pagina corrente e aspetta asincronicamente la chiusura del background worker1
                this.Hide();

                // Esci dalla funzione e attendi che il worker completi il proprio lavoro
                return;
            }

            // Seè il Backgound worker è in esecuzione
            if (this.BackgroundWorker2.IsBusy)
            {
                // Imposta la richiesta di chiusura 
                this.closePending = true;

                // annulla richiesta careicamento
                this.BackgroundWorker2.CancelAsync();

                // Blocca la chiusura della pagina corrente
                e.Cancel = true;

                // Nascondi la pagina corrente e aspetta asincronicamente la chiusura del background worker2
                this.Hide();

                // Esci dalla funzione e attendi che il worker completi il proprio lavoro
                return;
            }
        }

        /// <summary>
        /// Form Load
        /// </summary>
        private void FormSyncPec_Load(object sender, EventArgs e)
        {
            // Login and company come from the framework each time the form loads. The folders are
            // reset to null so that LeggiDatiIniziali reads them again for this company.
            this._UserName=ClsFramework.Login;
            this._CodiceDitta=ClsFramework.CodiceDitta;
            this._CartellaImapAttivo=null;
            this._CartellaImapPassivo=null;
            ClsSyncPec.UpdateLabel($"Stato: nessuno. Ditta: {this._CodiceDitta}");
            this.AbilitaPulsatiToolbar(true);
            this.LeggiDatiIniziali();
        }

        /// <summary>
        /// Recupera i dati di configurazione necessari
        /// </summary>
        private bool LeggiDatiIniziali()
        {
            // Returns true even when the parameters could not be read, since that error is only
            // shown. It returns false only on an exception, which is not shown: only the cursor is
            // reset. The callers shown ignore the result.
            try
            {
                string err;
                // On failure the folders keep their previous values; the message is shown and the
                // label update below still runs.
                if (!this.LeggiParametriDitteImpInf(this._CodiceDitta, out err)) 
                { 
                    GestException(err, enumTipoErrore.Errore);
                }

                // aggiorno il nome della cartella di destinazione
                if (OpPecFattureAttive.IsChecked == true && !string.IsNullOrEmpty(_CartellaImapAttivo))
                {
                    // If the folder of the checked flow is empty, the label keeps its current text
                    // here; Elaborazioni_Click is what sets it back to "to configure".
                    this.LblNomeCartellaImap.Text = _CartellaImapAttivo;
                }
                if (this.OpPecFatturePassive.IsChecked == true && !string.IsNullOrEmpty(_CartellaImapPassivo))
                {
                    this.LblNomeCartellaImap.Text = _CartellaImapPassivo;
                }
                return true;
            }
            catch (Exception)
            {
                // Any exception in the read is dropped here, apart from resetting the cursor.
                Cursor.Current = Cursors.Default;
            }
            return false;
        }

        /// <summary>
        /// Click elaborazioni
        /// </summary>
        private void Elaborazioni_Click(object sender, EventArgs e)
        {
            // verifica la configurazione dei parametri
            this.LeggiDatiIniziali();

            // The parameters are read again first, so the warning and the label use the current
            // configuration. The warning appears only when the move option is selected, but the
            // label is updated either way.
            if ((sender as RadRadioButton).Name=="OpPecFattureAttive")
            {
                if (string.IsNullOrEmpty(this._CartellaImapAttivo) && this.opSpostaEmail.IsChecked==true)
                {
                    // Only a warning: the option stays selected, and TestPreSalva blocks the start
                    // later.
                    this.GestException(string.Format(NOOPZIONE,PARAMETRI_INVIO),enumTipoErrore.Esclamativa);
                }

                if (string.IsNullOrEmpty(this._CartellaImapAttivo))
                {
                    this.LblNomeCartellaImap.Text=DACONFIGURARE;
                }
                else
                {
                    this.LblNomeCartellaImap.Text=this._CartellaImapAttivo;
                }
            }
            
             // Same checks as above, using the passive folder and the receive parameter label.
             if ((sender as RadRadioButton).Name=="OpPecFatturePassive")
            {
                if (string.IsNullOrEmpty(this._CartellaImapPassivo) && this.opSpostaEmail.IsChecked==true)
                {
                    this.GestException(string.Format(NOOPZIONE,PARAMETR_RICEZIONE),enumTipoErrore.Esclamativa);
                }

                if (string.IsNullOrEmpty(this._CartellaImapPassivo))
                {
                    this.LblNomeCartellaImap.Text=DACONFIGURARE;
                }
                else
                {
                    this.LblNomeCartellaImap.Text=this._CartellaImapPassivo;
                }
            }
        }

        /// <summary>
        /// Click operazioni
        /// </summary>
        private void Operazioni_Click(object sender, EventArgs e)
        {
            // Only the move option needs an archive folder; deleting needs none. The folders used
            // are those from the last read, which this handler does not repeat.
            if ((sender as RadRadioButton).Name=="opSpostaEmail")
            {
                if (string.IsNullOrEmpty(this._CartellaImapAttivo) && this.OpPecFattureAttive.IsChecked==true)
                {
                    this.GestException(string.Format(NOOPZIONE,PARAMETRI_INVIO),enumTipoErrore.Esclamativa);
                }
                if (string.IsNullOrEmpty(this._CartellaImapPassivo) && this.OpPecFatturePassive.IsChecked==true)
                {
                    this.GestException(string.Format(NOOPZIONE,PARAMETR_RICEZIONE),enumTipoErrore.Esclamativa);
                }
            }
        }


        /// <summary>
        /// Pulsante Visibilità
        /// </summary>
        /// <param name="abilita"></param>
        private void AbilitaPulsatiToolbar(bool abilita)
        {
            // Pulsante Visibilità
            this.radMenu.BeginInvoke(new Action(() => {
				// The buttons are changed through radMenu.BeginInvoke, so the change is queued on
				// the UI thread and runs later. The options below change at once. Annulla is
				// visible exactly when the other buttons are disabled.
				this.BtnTestConnessioneImap.Enabled=abilita;
                this.BtnElabora.Enabled=abilita;
                this.BtnPregressoFePassive.Enabled=abilita;
                this.BtnEsci.Enabled=abilita;
                this.BtnAnnulla.Visible=!abilita;
            }));

            // Opzioni
            this.OpPecFattureAttive.Enabled=abilita;
            this.OpPecFatturePassive.Enabled=abilita;

            // Operazioni
            this.opEliminaEmail.Enabled=abilita;
            this.opSpostaEmail.Enabled=abilita;
        }

        /// <summary>
        /// Pulsante elabora
        /// </summary>
        private void BtnElabora_Click(object sender, EventArgs e)
        {
            // Order: check connection and folder, ask for confirmation, start worker 1 if it is
            // free, then disable the toolbar. Returning early at either check leaves the toolbar
            // enabled.
            Cursor.Current=Cursors.WaitCursor;
            try
            {
                // Esegui il salvataggio
                if (!this.TestPreSalva())
                {
                    return;
                }

                // Mostra messaggio di conferma
                if (Show("In base al numero di PEC contenute nel server IMAP, l'operazione potrebbe richiedere da pochi minuti ad alcune ore di elaborazione. Continuare?", MessageBoxButtonsBF.YesNo)==DialogResultBF.No)
                {
                    return;
                }

                Cursor.Current=Cursors.WaitCursor;

                // RunWorkerAsync throws InvalidOperationException on a busy worker, so a run that
                // is still going, for example after Annulla, is not started again.
                if (!this.BackgroundWorker1.IsBusy)
                {
                    this.BackgroundWorker1.RunWorkerAsync();
                }

                // The toolbar stays disabled until WorkerCompleted or BtnAnnulla enables it again.
                this.AbilitaPulsatiToolbar(false);
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Pulsante elabora elabora pregresso FE passive
        /// </summary>
        private void BtnPregressoFePassive_Click(object sender, EventArgs e)
        {
            // Same flow as BtnElabora_Click, but with worker 2. TestPreSalva checks the flow
            // currently checked, not the passive flow in particular.
            Cursor.Current=Cursors.WaitCursor;
            try
            {
                // Esegui il salvataggio
                if (!this.TestPreSalva())
                {
                    return;
                }

                // Mostra messaggio di conferma
                if (Show("La procedura selezionata scaricherà tutte le notifiche delle fatture passive non ancora archiviate inserendole nell'apposita categoria. Continuare?", MessageBoxButtonsBF.YesNo)==DialogResultBF.No)
                {
                    return;
                }

                Cursor.Current=Cursors.WaitCursor;

                // Same busy check as for worker 1.
                if (!this.BackgroundWorker2.IsBusy)
                {
                    this.BackgroundWorker2.RunWorkerAsync();
                }

                this.AbilitaPulsatiToolbar(false);
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Pulsante test connessione
        /// </summary>
        private void BtnTestConnessione_Click(object sender, EventArgs e)
        {
            // Runs the same check used before each start, then reports success or the first error.
            Cursor.Current=Cursors.WaitCursor;

            try
            {
                using (ClsSyncPec impInf = new ClsSyncPec(null)) 
                {                
                    string err;
                    if (this.VerificaCollegamentoImap( out err))
                    {                     
                        // The message names the send or receive parameters, based on whether the
                        // active option is checked.
                        string messaggio = $"Il test di collegamento al server Imap con i Parametri di {(this.OpPecFattureAttive.IsChecked==true ? PARAMETRI_INVIO:PARAMETR_RICEZIONE) } della PEC è riuscito correttamente";
                        GestException(messaggio, enumTipoErrore.Informazione);
                    }
                    else
                    {
                        this.GestException(err,enumTipoErrore.Errore);
                    }
                }
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current=Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante Esci
        /// </summary>
        private void BtnEsci_Click(object sender, EventArgs e)
        {
            // Close goes through FormSyncPec_FormClosing, which only hides the form if a worker is
            // still running.
            this.Close();
        }

        /// <summary>
        /// BtnAnnulla
        /// </summary>
        private void BtnAnnulla_Click(object sender, EventArgs e)
        {
            // Cancellation is only asked for. Each worker stops only if the processing it runs
            // checks CancellationPending. The toolbar is enabled at once, without waiting for the
            // workers to end.
            this.BackgroundWorker1.CancelAsync();
            this.BackgroundWorker2.CancelAsync();
            this.AbilitaPulsatiToolbar(true);
        }

        #endregion

        #region METODI

        /// <summary>
        /// Richiede la verifica del collegamento Imap
        /// </summary>
        private bool VerificaCollegamentoImap(out string err)
        {
            // Reads every parameter record of the company. For each record and each checked flow
            // whose six IMAP fields are all set, it tests a connection with the trimmed values.
            // The first failed test returns false with its err. If no record had complete fields
            // for a checked flow, err says the data are missing. On an exception the error is
            // shown here, err stays null and false is returned.
            List<ClsFE_Parametri> listaFE_Parametri = null;

            Cursor.Current=Cursors.WaitCursor;

            err=null;
            bool recordRiletto = false;
            try
            {
                using (ClsSyncPec impInf = new ClsSyncPec(null))
                {
                    if (!impInf.LeggiParametriDitteImpInf(this._CodiceDitta, out listaFE_Parametri, out err))
                    {
                        return false;
                    }

                    // Scorre tutti i parametri trovati
                    foreach (ClsFE_Parametri fE_Parametri in listaFE_Parametri)
                    {
                        // Imap PEC attivi
                        if (this.OpPecFattureAttive.IsChecked==true)
                        {
                            if (!String.IsNullOrEmpty(fE_Parametri.imapAddress)
                                && !string.IsNullOrEmpty(fE_Parametri.imapPort)
                                && !string.IsNullOrEmpty(fE_Parametri.mailbox)
                                && !string.IsNullOrEmpty(fE_Parametri.mailboxArchivio)
                                && !string.IsNullOrEmpty(fE_Parametri.userNamePec)
                                && !string.IsNullOrEmpty(fE_Parametri.passwordPec)
                               )
                            {
                                recordRiletto = true;

                                // The port text is converted with Convert.ToInt32, so "993" gives
                                // 993. Text that is not a number throws FormatException, which the
                                // catch below handles.
                                ClsImpInf impInfFatture = new ClsImpInf()
                                {
                                    Indirizzo = fE_Parametri.imapAddress.Trim(),
                                    Porta = Convert.ToInt32(fE_Parametri.imapPort),
                                    Mailbox = fE_Parametri.mailbox.Trim(),
                                    MailboxArchivio = fE_Parametri.mailboxArchivio.Trim(),
                                    UserName = fE_Parametri.userNamePec.Trim(),
                                    Password = fE_Parametri.passwordPec.Trim()
                                };

                                if (!impInf.VerificaCollegamentoImap(impInfFatture, out err))
                                {
                                    return false;
                                }
                            }
                        }

                        // Imap PEC passivi
                        if (this.OpPecFatturePassive.IsChecked==true)
                        {
                            // Mirror of the active block, using the Passive_ fields of the same
                            // record.
                            if (!string.IsNullOrEmpty(fE_Parametri.Passive_ImapAddress)
                                && !string.IsNullOrEmpty(fE_Parametri.Passive_ImapPort)
                                && !string.IsNullOrEmpty(fE_Parametri.Passive_Mailbox)
                                && !string.IsNullOrEmpty(fE_Parametri.Passive_MailboxArchivio)
                                && !string.IsNullOrEmpty(fE_Parametri.Passive_UsernamePec) 
                                && !string.IsNullOrEmpty(fE_Parametri.Passive_PasswordPec))
                            {
                                recordRiletto = true;

                                ClsImpInf impInfFatture = new ClsImpInf()
                                {
                                    Indirizzo = fE_Parametri.Passive_ImapAddress.Trim(),
                                    Porta = Convert.ToInt32(fE_Parametri.Passive_ImapPort),
                                    Mailbox = fE_Parametri.Passive_Mailbox.Trim(),
                                    MailboxArchivio = fE_Parametri.Passive_MailboxArchivio.Trim(),
                                    UserName = fE_Parametri.Passive_UsernamePec.Trim(),
                                    Password = fE_Parametri.Passive_PasswordPec.Trim()
                                };

                                if (!impInf.VerificaCollegamentoImap(impInfFatture, out err))
                                {
                                    return false;

                                }
                            }
                        }
                    }

                    // Nessun dato riletto da Business File
                    if (!recordRiletto)
                    {
                        // Reached when records were read but none was complete for the checked
                        // flow, or when the list was empty.
                        err="Attenzione! Impossibile recuperare i dati Impronta Informatica per la ditta: "+  _CodiceDitta +  Environment.NewLine +   "Impostare i dati o selezionare un'altra ditta di Business File";
                        return false;
                    }
                }

                // True only when every tested connection worked.
                return true;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current=Cursors.Default;
            }

            return false;
        }

        /// <summary>
        /// Richiede la lettura dei parametri dell'impronta informatica 
        /// </summary>
        private bool LeggiParametriDitteImpInf(string codiceDitta, out string err)
        {
            // Only the first record is used: the loop returns true after its first pass. Empty
            // archive values leave the fields as they were, which is null after Load. A failed
            // read, or an empty list with its own message, returns false with err set.
            List<ClsFE_Parametri> listaFE_Parametri = null;

            Cursor.Current=Cursors.WaitCursor;

            err=null;
            bool recordRiletto = false;
            try
            {
                using (ClsSyncPec impInf = new ClsSyncPec(null))
                {
                    if (impInf.LeggiParametriDitteImpInf(codiceDitta, out listaFE_Parametri, out err))
                    {
                        // Scorre tutti i parametri trovati
                        foreach (ClsFE_Parametri fE_Parametri in listaFE_Parametri)
                        {
                            recordRiletto = true;

                            // Imap PEC attivi
                            if (!string.IsNullOrEmpty(fE_Parametri.mailboxArchivio))
                            {
                                this._CartellaImapAttivo= fE_Parametri.mailboxArchivio.Trim();
                            }

                            // Imap PEC passivi
                            if (!string.IsNullOrEmpty(fE_Parametri.Passive_MailboxArchivio))
                            {
                                this._CartellaImapPassivo= fE_Parametri.Passive_MailboxArchivio.Trim();
                            }

                            // Returning here means any further records of the company are not
                            // read.
                            return true;
                        }

                        // Nessun dato riletto da Business File
                        if (!recordRiletto)
                        {
                            err="Attenzione! Impossibile recuperare i dati Impronta Informatica per la ditta: "+  codiceDitta +  Environment.NewLine +   "Impostare i dati o selezionare un'altra ditta di Business File";
                        }
                    }
                }

                // Reached when the read failed or the list was empty.
                return false;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), enumTipoErrore.Errore);
            }
            finally
            {
                Cursor.Current=Cursors.Default;
            }

            return false;
        }

        /// <summary>
        /// TestPreSalva
        /// </summary>
        private bool TestPreSalva()
        {
            // The connection is checked first. The folder is then checked only where the move
            // option is selected for the checked flow, using the folders from the last read.
            using (ClsSyncPec impInf = new ClsSyncPec(null))
            {               
                string err;
                if (!this.VerificaCollegamentoImap( out err))
                {                    
                    this.GestException(err,enumTipoErrore.Errore);
                    return false;
                }

                // Mailbox destinazione
                if (this.OpPecFattureAttive.IsChecked==true && this.opSpostaEmail.IsChecked==true)
                {
                    if (string.IsNullOrEmpty(this._CartellaImapAttivo))
                    {
                        this.GestException(string.Format(NOOPZIONE,PARAMETRI_INVIO),enumTipoErrore.Esclamativa);
                        return false;
                    }
                }

                if (this.OpPecFatturePassive.IsChecked==true  && this.opSpostaEmail.IsChecked==true)
                {
                    if (string.IsNullOrEmpty(this._CartellaImapPassivo))
                    {
                        this.GestException(string.Format(NOOPZIONE,PARAMETR_RICEZIONE),enumTipoErrore.Esclamativa);
                        return false;
                    }
                }
            }
            return true;
        }

        #endregion

        #region METODI DI SERVIZIO
        /// <summary>
        /// Mostra la richiesta Domanda
        /// </summary>
        private static DialogResultBF Show(string messaggio, MessageBoxButtonsBF tipo)
        {
            // Modal dialog: the answer is read from its ret field after ShowDialog returns.
            frm_Messaggio_Custom frm_Messaggio_Custom = new frm_Messaggio_Custom(messaggio, tipo);
            frm_Messaggio_Custom.ShowDialog();
            return frm_Messaggio_Custom.ret;
        }

        /// <summary>
        /// Genera l'eccezione
        /// </summary>
        private void GestException(string messaggio, enumTipoErrore enumTipoErrore)
        {
            // TipoMessaggio and VisualizzaMessaggio are shared static settings, so they are set
            // again before every message so that it is shown with default handling.
            GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.NotSet;
            GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = true;
            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, string.Empty, messaggio, enumTipoErrore);
        }

        /// <summary>
        /// Aggiorna la label dello stato operazione
        /// </summary>
        /// <param name="messaggio"></param>
        private void OnUpdateLabel(string messaggio)
        {
            // Progress may come from a worker thread. Invoke runs the update on the UI thread and
            // waits for it, while on the UI thread the label is set directly.
            if (this.InvokeRequired)
            {
                this.Invoke((Action)(() => this.LblStatusStripMessage.Text=messaggio));
            }
            else
            {
                this.LblStatusStripMessage.Text=messaggio;
            }
        }

        #endregion

        #region BACKGROUND WORKER

        /// <summary>
        /// BackgroundWorker1_DoWork
        /// </summary>
        private void BackgroundWorker1_DoWork(object sender, DoWorkEventArgs e)
        {
            // Ottiene il worker
            BackgroundWorker backgroundWorker = sender as BackgroundWorker;

            // Stored in e.Result at the end. WorkerCompleted does not read it: failures are
            // reported through messages.
            bool ret = true;

            try
            {
                using (ClsSyncPec impInf = new ClsSyncPec(null))
                {
                    // Opzione di spostamento
                    if (this.opSpostaEmail.IsChecked==true)
                    {
                        // Move and delete exclude each other. If neither option is checked, both
                        // flags keep the values ClsSyncPec gives them.
                        impInf.IsSpostaEmail=true;
                        impInf.IsEliminaEmail=false;
                    }


                    // Opzione di eliminazione
                    if (this.opEliminaEmail.IsChecked==true)
                    {
                        // Answering No returns before any processing and without setting e.Result.
                        // The run then completes with no error and no cancellation, so
                        // WorkerCompleted shows the success status.
                        if (Show("Attenzione! E' stata selezionata la cancellazione delle e-mail dalla casella PEC. Al termine dell'elaborazione le e-mail verranno spostate nel Cestino. Continuare?", MessageBoxButtonsBF.YesNo)==DialogResultBF.No)
                        {
                            return;
                        }

                        impInf.IsEliminaEmail=true;
                        impInf.IsSpostaEmail=false;
                    }

                    // Elabora Notifiche attive
                    if (this.OpPecFattureAttive.IsChecked==true)
                    {
                        impInf.ScriviLog("****************************************************************************");
                        impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraNotificheAttive() iniziata");
                        // The worker and the DoWork arguments are passed to the processing, which
                        // is the only way cancellation from BtnAnnulla or from closing the form
                        // can reach it.
                        if (!impInf.ElaboraNotificheAttive(this._CodiceDitta, backgroundWorker, e, out string errori))
                        {
                            impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraNotificheAttive() errore: " + errori);
                            this.GestException(errori, enumTipoErrore.Errore);
                            ret = false;
                        }
                        impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraNotificheAttive() terminata");
                        impInf.ScriviLog("****************************************************************************");
                        impInf.ScriviLog("");
                        // This message is shown even after an error, following the error message.
                        this.GestException("Elaborazione terminata!", enumTipoErrore.Informazione);
                    }
                    // Elabora Notifiche passive 
                    else if (this.OpPecFatturePassive.IsChecked==true)
                    {
                        impInf.ScriviLog("****************************************************************************");
                        impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraNotifichePassive() iniziata");
                        if (!impInf.ElaboraNotifichePassive(this._CodiceDitta,backgroundWorker,e,out string errori))
                        {
                            impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraNotifichePassive() errore: " + errori);
                            this.GestException(errori, enumTipoErrore.Errore);
                            ret = false;
                        }
                        impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraNotifichePassive() terminata");
                        impInf.ScriviLog("****************************************************************************");
                        impInf.ScriviLog("");
                        this.GestException("Elaborazione terminata!", enumTipoErrore.Informazione);
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are caught here, so they do not reach RunWorkerCompleted as e.Error;
                // the failure is reported only through this message.
                this.GestException(ex.ToString(), enumTipoErrore.Errore);
                ret = false;
            }

            // Set on every path except the early return after the delete confirmation.
            e.Result = ret;
        }

        /// <summary>
        /// BackgroundWorker1_RunWorkerCompleted
        /// </summary>
        private void BackgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Both workers end in WorkerCompleted, which handles a pending close, a cancellation,
            // an error or success in the same way.
            this.WorkerCompleted(sender, e);
        }

        /// <summary>
        /// BackgroundWorker2_DoWork
        /// </summary>
        private void BackgroundWorker2_DoWork(object sender, DoWorkEventArgs e)
        {
            // Ottiene il worker
            BackgroundWorker backgroundWorker = sender as BackgroundWorker;

            // Same pattern as worker 1, with no choice of options: it always runs the archiving of
            // past passive invoices.
            bool ret = true;

            try
            {
                using (ClsSyncPec impInf = new ClsSyncPec(null))
                {
                    impInf.ScriviLog("****************************************************************************");
                    impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraArchiviazioneFePassive() iniziata");
                    // When the archiving succeeds but nothing was found, the user is told that no
                    // records needed processing.
                    if (!impInf.ElaboraArchiviazioneFePassive(this._CodiceDitta, backgroundWorker, e, out bool nessunRecordTrovato, out string errori))
                    {
                        impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraArchiviazioneFePassive() errore: " + errori);
                        this.GestException(errori, enumTipoErrore.Errore);
                        ret = false;
                    }
                    else
                    {
                        // verifico se non ci sono righe da elaborare
                        if (nessunRecordTrovato)
                        {
                            impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Nessun record trovato da elaborare!");
                            this.GestException("Non ci sono record da elaborare. Tutte le notifiche risultano presenti in Business File", enumTipoErrore.Informazione);
                        }
                    }

                    impInf.ScriviLog($"({DateTime.Now.ToString("HH:mm:ss")}) Esecuzione ElaboraArchiviazioneFePassive() terminata");
                    impInf.ScriviLog("****************************************************************************");
                    impInf.ScriviLog("");
                    // As for worker 1, this message follows both success and failure.
                    this.GestException("Elaborazione terminata!", enumTipoErrore.Informazione);
                }
            }
            catch (Exception ex)
            {
                this.GestException(ex.ToString(), enumTipoErrore.Errore);
                ret = false;
            }

            e.Result = ret;
        }

        /// <summary>
        /// BackgroundWorker2_RunWorkerCompleted
        /// </summary>
        private void BackgroundWorker2_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            this.WorkerCompleted(sender, e);
        }

        /// <summary>
        /// WorkerCompleted
        /// </summary>
        private void WorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // RunWorkerCompleted runs on the UI thread after the worker is no longer busy, so this
            // Close passes FormClosing and the form really closes. The toolbar is not enabled
            // again on this path.
            if (this.closePending)
            {
                this.Close();
                this.closePending = false;
                return;
            }
            else if (e.Cancelled)
            {
                // Cancelled is true only if the processing marked the DoWork arguments as
                // cancelled.
                this.LblStatusStripMessage.Text = $"Stato: processo annullato";
            }
            else if (e.Error != null)
            {
                // Only exceptions that escaped DoWork reach this branch.
                this.LblStatusStripMessage.Text = $"Stato: Errore";
                GestException(e.Error.Message, enumTipoErrore.Errore);
            }
            else
            {
                this.LblStatusStripMessage.Text = $"Stato: terminato con successo";
            }

            // The toolbar is enabled again for cancellation, error and success alike.
            this.AbilitaPulsatiToolbar(true);
            Cursor.Current=Cursors.Default;
        }

        #endregion
    }
}
