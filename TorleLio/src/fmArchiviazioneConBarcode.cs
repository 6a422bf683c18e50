/*
 * Collects the settings for a barcode run (split, archive, recognition mode, folders and options)
 * and hands them to an ArchConBarcode object, which does the validation, settings storage and
 * processing. The constructor creates that object and subscribes to its status and message events.
 * Load fills the folder boxes from the saved per-company and per-user settings. Every change of
 * recognition mode or of the split and archive check boxes goes through
 * EditabilitaOpzioniArchiviazione, which keeps the dependent options consistent. The Elabora
 * command then runs in order: confirm, validate, optionally save the folders as defaults, map the
 * options, parse the expected count, and process synchronously while status text arrives through
 * the event handler.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using IntegrazioneSdk;
using Login;
using VelneNex;
using GestoreMessaggi;
using InfoProdottoBF;
using Utility;
using UtilityInterfaccia;

namespace TorleLio
{
    public partial class fmArchiviazioneConBarcode : TelerikBase
    {
        #region Variabili
        /// <summary>
        /// Built in the constructor from the SDK object. Every check, folder lookup, folder save
        /// and the processing itself go through this instance, and its two events drive the status
        /// strip and the message boxes.
        /// </summary>
        ArchConBarcode entity;

        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to build the caller label passed to error
        /// messages.
        /// </summary>
        private const string NomeClasse = "fmArchiviazioneConBarcode";
        private const string USER_REG = "SOLNONEX PROJECR SRL";

        #endregion

        #region Proprietà

        /// <summary>
        /// Holds the designer text of the label as captured in the constructor, so Load appends the
        /// " [da param. pers.]" marker to the plain text rather than to an already marked label.
        /// </summary>
        private string CartellaBaseDefault { get; set; }
        private string CartellaInizioSpezzamentoDefault { get; set; }

        #endregion

        #region Eventi

        // Costruttori
        public fmArchiviazioneConBarcode(Icon icona, ClsIntegrazioneSdk objSdk)
        {
            // Must run first: the controls, including the two labels read at the end of the
            // constructor, do not exist until it has run.
            InitializeComponent();

            // Subscribing before any call on the entity means status and message events raised by
            // later calls from Load or Elabora reach this form.
            entity = new ArchConBarcode(false, objSdk);

            this.Icon = icona;

            entity.StatoElaborazione += StatoElaborazioneHandler;
            entity.UIMsgBox += UIMsgBoxHandler;

            // Read after InitializeComponent so these are the designer texts, not text changed
            // later by Load.
            this.CartellaInizioSpezzamentoDefault = this.lblCartellaInputSpezzamento.Text;
            this.CartellaBaseDefault = this.lblCartellaBaseLavoro.Text;
        }

        private void fmArchiviazioneConBarcode_Load(object sender, EventArgs e)
        {
            // Any exception here is rethrown to whatever raised Load; nothing is shown to the user
            // from this method.
            try
            {

                //Recupero le cartelle
                string cartellaLavoro = "";
                bool cartellaLavoroPersonalizzata = false;
                string cartellaInputSpezzamento = "";
                bool cartellaInputSpezzamentoPersonalizzata = false;
                string impostazioneOpzioniSpezzamento = "";


                // recupero le cartelle di default relative alla specifiche per azienda e utente corrente
                if (entity.GetCartelleBarcode(ref cartellaLavoro, ref cartellaLavoroPersonalizzata, ref cartellaInputSpezzamento, ref cartellaInputSpezzamentoPersonalizzata, ref impostazioneOpzioniSpezzamento))
                {
                    // The boxes are filled only when GetCartelleBarcode returns true; otherwise
                    // they keep the designer state, which sets no text.
                    this.edCartellaBaseLavoro.Text = cartellaLavoro;
                    this.edCartellaInputSpezzamento.Text = cartellaInputSpezzamento;

                    //INEVIDENZIO L'IMPOSTAZIONE PERSONALIZZATA
                    if (cartellaLavoroPersonalizzata)
                        this.lblCartellaBaseLavoro.Text = this.CartellaBaseDefault + " [da param. pers.]";
                    // Each flag is checked independently, so only the folder that comes from
                    // personal parameters gets the marker on its label.
                    if (cartellaInputSpezzamentoPersonalizzata)
                        this.lblCartellaInputSpezzamento.Text = this.CartellaInizioSpezzamentoDefault + " [da param. pers.]";
                    
                }

                // Vediamo il numero di caratteri delle serie documento
                if(entity.SerieDoc3Char())
                    this.lblNoteBarcodeSpecifici.Text = "I barcode dei documenti/ordini saranno analizzati considerando la serie a 3 caratteri";
                else
                    this.lblNoteBarcodeSpecifici.Text = "I barcode dei documenti/ordini saranno analizzati considerando la serie ad 1 carattere";

            }
            catch (Exception exp)
            {
                throw exp;
            }

        }


        /// <summary>
        /// Evento di handling dei messaggi
        /// </summary>
        private void StatoElaborazioneHandler(string testo)
        {
            // NomeMetodo is not declared in this class and is overwritten by each handler before
            // GetChiamante reads it.
            NomeMetodo = "StatoElaborazioneHandler";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                this.stStatoElaborazione.Text = testo;
                // Processing runs synchronously on the UI thread inside btnElabora_Click, so
                // DoEvents is what lets the status strip repaint with each new message.
                Application.DoEvents();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, ex.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        /// <summary>
        /// Evento di handling dei messaggi
        /// </summary>
        private void UIMsgBoxHandler(string testo)
        {
            NomeMetodo = "UIMsgBoxHandler";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Entity messages are shown as information, not as errors; only a failure while
                // showing one is reported as an error.
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodo, testo, ClsStrutture.enumTipoErrore.INFORMA);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, ex.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        #endregion

        #region Metodi e Funzioni

        /// <summary>
        /// Enables the three "if present" archive options only when archiving is on and neither
        /// generic nor custom barcodes are chosen. Example: archive on with Specifici gives
        /// modificabile true, enables multiple archiving and forces Nessuna archiviazione. Generici
        /// gives modificabile false, unchecks and disables multiple archiving and forces Aggiungi
        /// file. None of the controls changed here has a handler wired, so setting them does not
        /// call this method again.
        /// </summary>
        private void EditabilitaOpzioniArchiviazione()
        {
            NomeMetodo = "EditabilitaOpzioniArchiviazione";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                bool modificabile = (this.chkArchiviaFile.Checked && !this.optRiconoscimentoBarcodeGenerici.Checked && !this.optRiconoscimentoBarcodePersonalizzati.Checked);
                this.optSostituisciFile.Enabled = modificabile;
                this.optNessunaArchviazione.Enabled = modificabile;
                this.optAppendFile.Enabled = modificabile;

                //Edit per numero file previsti
                this.edNumeroFilePrevisti.Enabled = this.chkSpezzaFile.Checked;

                //SE NON SPECIFICI GLI IMPOSTO TUTTI COMUNQUE
                if (!this.optRiconoscimentoBarcodeSpecifici.Checked)
                {
                    chkArchiviazioneMultipla.Checked = false;
                    chkArchiviazioneMultipla.Enabled = false;
                    this.optAppendFile.Checked = true;
                }
                else
                    chkArchiviazioneMultipla.Enabled = true;

                // Runs after the branch above, so with Specifici every call resets the choice to
                // Nessuna archiviazione, even one the user made earlier.
                if (optRiconoscimentoBarcodeSpecifici.Checked)
                    optNessunaArchviazione.Checked = true;


            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, exp.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        /// <summary>
        /// Metodo per la chiusura della form corrente
        /// </summary>
        private void ChiudiForm()
        {
            Close();
        }

        #endregion

        #region Controlli ed eventi interni alla Form

        private void cmdEsci_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// metodo richiamabile dai vari eventi di modifica cartella
        /// </summary>
        /// <param name="cartella"></param>
        private void CambioCartella(ref string cartella)
        {
            // On cancel the ref argument is left untouched, so callers write back the text they
            // passed in and the box stays unchanged.
            FolderBrowserDialog folderBrowserDialog = new FolderBrowserDialog();
            folderBrowserDialog.Description = "Scegli cartella";
            folderBrowserDialog.ShowNewFolderButton = true;

            if (folderBrowserDialog.ShowDialog() == DialogResult.OK)
                cartella = folderBrowserDialog.SelectedPath;
        }

        private void cmdCambiaCartellaBaseLavoro_Click(object sender, EventArgs e)
        {
            NomeMetodo = "cmdCambiaCartellaBaseLavoro_Click";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The current text is passed in so that cancelling the dialog leaves the box
                // exactly as it was.
                string cartella = this.edCartellaBaseLavoro.Text;

                CambioCartella(ref cartella);                       //Richiamo la finestra corrente per il cambio cartella
                this.edCartellaBaseLavoro.Text = cartella;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, exp.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        private void cmdCambiaCartellaInputSpezzamento_Click(object sender, EventArgs e)
        {
            NomeMetodo = "cmdCambiaCartellaInputSpezzamento_Click";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string cartella = this.edCartellaInputSpezzamento.Text;

                CambioCartella(ref cartella);                       //Richiamo la finestra corrente per il cambio cartella
                this.edCartellaInputSpezzamento.Text = cartella;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, exp.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        /// <summary>
        /// A radio CheckedChanged fires for the button losing the check as well as the one gaining
        /// it, so a mode switch calls the method twice. It only derives state from the current
        /// checks, so the second call gives the same result.
        /// </summary>
        private void optRiconoscimentoBarcodeSpecifici_CheckedChanged(object sender, EventArgs e)
        {
            EditabilitaOpzioniArchiviazione();
        }

        private void optRiconoscimentoBarcodeGenerici_CheckedChanged(object sender, EventArgs e)
        {
            EditabilitaOpzioniArchiviazione();
        }

        private void optRiconoscimentoBarcodePersonalizzati_CheckedChanged(object sender, EventArgs e)
        {
            EditabilitaOpzioniArchiviazione();
        }

        private void chkArchiviaFile_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            NomeMetodo = "chkArchiviaFile_ToggleStateChanged";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                EditabilitaOpzioniArchiviazione();
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, exp.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        private void chkSpezzaFile_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            NomeMetodo = "chkSpezzaFile_ToggleStateChanged";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                EditabilitaOpzioniArchiviazione();
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, exp.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);
            }
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnElabora_Click";
            string strNomeMetodoDiProvenienza = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Shared by validation and by the settings save; the entity writes the reason for
                // a failure into it.
                string strMsg = "";

                //Confermo
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.PROCEDUREMANUAL, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No)
                    return;


                // ------------------------------------------------------
                //PRIMA DI TUTTO VALIDO LE IMPOSTAZIONI
                // ------------------------------------------------------

                if (!entity.ValidateUIPreElaborazione(this.chkSpezzaFile.Checked, this.chkArchiviaFile.Checked, this.edCartellaBaseLavoro.Text, this.edCartellaInputSpezzamento.Text, ref strMsg))
                {
                    // Validation happens before any default is saved or the wait cursor is set, so
                    // a failure here changes nothing.
                    ClsGestioneMessaggi.GeneraErrore(this, NomeMetodo, strMsg, ClsStrutture.enumTipoErrore.ERRRORE);
                    return;
                }

                // ------------------------------------------------------
                // IMPOSTO IL DEFAULT CARTELLE - se scelto
                // ------------------------------------------------------

                if (this.chkImpostaCartelleComeDefaultTutteDitta.Checked || this.chkImpostaCartelleComeDefaultDittaCorrente.Checked)
                    if (!entity.SettaCartelleBarcode(this.chkImpostaCartelleComeDefaultTutteDitta.Checked, this.chkImpostaCartelleComeDefaultDittaCorrente.Checked, this.edCartellaBaseLavoro.Text, this.edCartellaInputSpezzamento.Text, ref strMsg))
                    {
                        // Both flags are passed so the entity decides the scope of the save. A
                        // failed save stops the run before any processing.
                        ClsGestioneMessaggi.GeneraErrore(this, NomeMetodo, strMsg, ClsStrutture.enumTipoErrore.ERRRORE);
                        return;
                    }


                // ------------------------------------------------------
                // SEGUE ELABORAZIONE
                // ------------------------------------------------------

                Application.UseWaitCursor = true;
                // DoEvents lets the wait cursor appear before the long synchronous call blocks the
                // message loop.
                Application.DoEvents();


                // ------------------------------------------------------
                // ARCHIVIAZIONE ADESSO MULTIPLA 
                // ------------------------------------------------------

                opzioniArchSeFilePresente modalitaOpzArch = opzioniArchSeFilePresente.NON_ARCHIVIARE;

                // Falls back to NON_ARCHIVIARE when no option is checked. Example: with Generici
                // selected, EditabilitaOpzioniArchiviazione has forced Aggiungi file, so the mode
                // becomes AGGIUNGI_FILE.
                if (this.optNessunaArchviazione.Checked)
                    modalitaOpzArch = opzioniArchSeFilePresente.NON_ARCHIVIARE;
                else if (this.optSostituisciFile.Checked)
                    modalitaOpzArch = opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE;
                else if (this.optAppendFile.Checked)
                    modalitaOpzArch = opzioniArchSeFilePresente.AGGIUNGI_FILE;

                // ------------------------------------------------------
                // SEGUE I CONTROLLI EFFETTUATI PER LA CORRETTA ELABORAZIONE POST SPEZZAMENTO
                // ------------------------------------------------------

                int FilePrevisti = 0;
                // Parses the masked box text. The designer default "0" parses to 0, which the
                // label describes as "no check", and "12" gives 12. Empty or non-numeric text
                // stops the run here, after the defaults may already have been saved.
                if (!int.TryParse(this.edNumeroFilePrevisti.Text, out FilePrevisti))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, "È necessario inserire un valore numerico nel campo numero file previsti", ClsStrutture.enumTipoErrore.ERRRORE);
                    return;
                }

                // ------------------------------------------------------
                // 3) ELABORAZIONE VERA E PROPRIA
                // ------------------------------------------------------

                if (!entity.ArchiviazioneTramiteBarcode(this.chkSpezzaFile.Checked, this.chkArchiviaFile.Checked,
                        modalitaOpzArch,
                        this.optRiconoscimentoBarcodeGenerici.Checked, this.optRiconoscimentoBarcodePersonalizzati.Checked,
                        this.radCbSaltaPaginaBianca.Checked,
                        this.edCartellaBaseLavoro.Text, this.edCartellaInputSpezzamento.Text,
                        this.chkInvioEmailProblArchiviazione.Checked, FilePrevisti, chkArchiviazioneMultipla.Checked))
                {
                    // A false result ends the run with no message from this method; the finally
                    // block still clears the wait cursor.
                    return;
                }


                Application.UseWaitCursor = false;
                Application.DoEvents();

                // Shown only when processing returns true.
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodo, "Elaborazione terminata", ClsStrutture.enumTipoErrore.INFORMA);
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strNomeMetodoDiProvenienza, exp.ToString(), ClsStrutture.enumTipoErrore.ERRRORE);

                return;
            }
            finally
            {
                // Runs on every exit from the try, including the early returns that happen before
                // the wait cursor was ever set.
                Application.UseWaitCursor = false;
                Application.DoEvents();
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            ChiudiForm();
        }

        private void btnInfoLicenza_Click(object sender, EventArgs e)
        {
            // Opened modeless with Show, so it does not block this form and is not tied to it as
            // an owner.
            Frm_Info myFrm = new Frm_Info();
            myFrm.WindowState = FormWindowState.Normal;

            myFrm.Show();
        }

        #endregion


    }
}
