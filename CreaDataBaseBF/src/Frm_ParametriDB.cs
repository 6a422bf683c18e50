/*
 * Collects SQL Server connection data and three folder paths, then creates a new database from
 * them. Load fills the authentication list and default values. Changing the authentication type
 * enables or disables the user and password boxes. Each folder button checks the typed path and
 * rewrites it through ClsFunzioni.ImpostaCartella. Salva runs ElaboraProcessiInstallazione: it
 * saves the folders, creates the database, saves the folders into the database, then closes the
 * application. The closing handlers ask for confirmation and share the exitCode field.
 */
using GestoreFiles;
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Utility;

namespace CreaDataBaseBF
{
    public partial class Frm_ParametriDB : UtilityInterfaccia.TelerikBase
    {
        #region PROPRIETA
        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to build the caller string passed to the error
        /// reports.
        /// </summary>
        private const string NomeClasse = "Frm_ParametriDB";
        #endregion

        #region ENUMERAZIONI
        #endregion

        /// <summary>
        /// Starts at 1 and is set to 0 only when the user closes the form. Application.Exit at the
        /// end of a successful save reports ApplicationExitCall, so exitCode keeps 1 in that case.
        /// </summary>
        public int exitCode = 1;
        public Frm_ParametriDB()
        {
            InitializeComponent();
        }

        #region FUNZIONI

        private void Frm_ParametriDB_Load(object sender, EventArgs e)
        {
            // The first argument is the shown text and the second is the value; the values are
            // what CmbTipoDB_SelectedIndexChanged and ElaboraProcessiInstallazione compare and
            // pass on.
            cmbTipoDB.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
            cmbTipoDB.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));
            cmbTipoDB.SelectedValue = "SQLSERVER";

            txtServer.Text = "";
            txtPASSWORD.Text = "";
            // Default database name proposed to the user; server and credentials start empty.
            txtDATABASE.Text = "BusinessFile";
            txtUTENTE.Text = "";
            TxtCartellaAggiornamenti.Clear();
            TxtCartellaIndicizzati.Clear();
            TxtCartelleLocali.Clear();
        }
        #endregion

        #region GESTIONE EVENTI

        private void Frm_ParametriDB_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Form.Close() from BtnEsci_Click also reports UserClosing, so the Esci menu item sets
            // exitCode to 0 as well.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                //Imposta la variabile exitcode per indicare la chiusura
                exitCode = 0;
            }
        }

        private void Frm_ParametriDB_FormClosing(object sender, FormClosingEventArgs e)
        {
            //Controlla se l'utente sta chiudendo la Form (ALT+F4 oppure tramite la X a destra)
            if (e.CloseReason == CloseReason.UserClosing)
            {
                // Runs for the X button, ALT+F4 and Esci alike. Answering No cancels the close, so
                // FormClosed never runs and exitCode is unchanged.
                if (UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.MESSAGEBOX_SU_CHIUSURA_APPLICAZIONE, ClsGestioneMessaggi.MessageBoxButtonsBF.yesNo) == ClsGestioneMessaggi.DialogResultBF.dlgNo) 
                { 
                    e.Cancel = true;//Blocca la chiusura della Form
                    return;
                }    
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            // Goes through Frm_ParametriDB_FormClosing, so the user is still asked to confirm.
            this.Close();
        }


        private void BtnSalva_Click(object sender, EventArgs e)
        {
            // Must be set before GetChiamante so any error report names this handler.
            NomeMetodo = "BtnSalva_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            // The finally block restores the default cursor even when ElaboraProcessiInstallazione
            // returns early or throws. That method also sets the wait cursor again at its own
            // start.
            this.Cursor = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                ElaboraProcessiInstallazione();
            }
            catch (Exception Generale)
            {
                // Any exception is reported with its full ToString text as a T_CATCH error, and
                // the form stays open.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Generale.ToString(), ClsStrutture.enumTipoErrore.T_CATCH);
            }
            finally
            {
                this.Cursor = System.Windows.Forms.Cursors.Default;
            }
        }

        private void CmbTipoDB_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            try
            {
                // Both boxes are re-enabled first, so switching back from "Integrata" to "MSSQL
                // Server" makes them editable again.
                txtPASSWORD.Enabled = true;
                txtUTENTE.Enabled = true;

                // With integrated security the credentials are cleared and locked, so
                // ElaboraProcessiInstallazione passes empty UID and PWD.
                if (cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    txtPASSWORD.Text = "";
                    txtPASSWORD.Enabled = false;
                    txtUTENTE.Text = "";
                    txtUTENTE.Enabled = false;
                }

            }
            catch { }
        }

        /// <summary>
        /// Metodo che apre una finestre per la ricerca della cartella nel proprio pc
        /// </summary>
        private void BtnCartelleLocali_Click(object sender, EventArgs e)
        {
            NomeMetodo = "BtnCartelleLocali_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                // A non-empty path must exist before it is rewritten. An empty box skips the check
                // and goes straight to ImpostaCartella. For a path that does not exist, the error
                // message gets the path as its argument and the text stays as typed.
                if (!TxtCartelleLocali.Text.Equals(string.Empty))
                {

                    if (ClsGestoreFiles.EsistenzaCartella(TxtCartelleLocali.Text, false))
                    {
                        TxtCartelleLocali.Text = ClsFunzioni.ImpostaCartella(TxtCartelleLocali.Text);
                    }
                    else
                    {

                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.CARTELLA_SORGENTE_CHIAMATA_NON_ESISTENTE, ClsStrutture.enumTipoErrore.T_NESSUNA_ECCEZIONE, new string[] { TxtCartelleLocali.Text });

                        // Gives keyboard focus back to the inner text box so the user can correct
                        // the path.
                        TxtCartelleLocali.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    TxtCartelleLocali.Text = ClsFunzioni.ImpostaCartella(TxtCartelleLocali.Text);
                }

            }
            catch (Exception Generale)
            {

                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Generale.ToString(), ClsStrutture.enumTipoErrore.T_CATCH);
                TxtCartelleLocali.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Metodo che apre una finestre per la ricerca della cartella nel proprio pc
        /// </summary>
        private void BtnCartellaAggiornamenti_Click(object sender, EventArgs e)
        {
            // Same flow as BtnCartelleLocali_Click, applied to the updates folder box.
            NomeMetodo = "BtnCartellaAggiornamenti_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                if (!TxtCartellaAggiornamenti.Text.Equals(string.Empty))
                {

                    if (ClsGestoreFiles.EsistenzaCartella(TxtCartellaAggiornamenti.Text, false))
                    {
                        TxtCartellaAggiornamenti.Text = ClsFunzioni.ImpostaCartella(TxtCartellaAggiornamenti.Text);
                    }
                    else
                    {

                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.CARTELLA_SORGENTE_CHIAMATA_NON_ESISTENTE, ClsStrutture.enumTipoErrore.T_NESSUNA_ECCEZIONE, new string[] { TxtCartellaAggiornamenti.Text });

                        TxtCartellaAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    TxtCartellaAggiornamenti.Text = ClsFunzioni.ImpostaCartella(TxtCartellaAggiornamenti.Text);
                }

            }
            catch (Exception Generale)
            {

                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Generale.ToString(), ClsStrutture.enumTipoErrore.T_CATCH);
                TxtCartellaAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Metodo che apre una finestre per la ricerca della cartella nel proprio pc
        /// </summary>
        private void BtnCartellaIndicizzati_Click(object sender, EventArgs e)
        {
            // Same flow as BtnCartelleLocali_Click, applied to the indexed files folder box.
            NomeMetodo = "BtnCartellaIndicizzati_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                if (!TxtCartellaIndicizzati.Text.Equals(string.Empty))
                {

                    if (ClsGestoreFiles.EsistenzaCartella(TxtCartellaIndicizzati.Text, false))
                    {
                        TxtCartellaIndicizzati.Text = ClsFunzioni.ImpostaCartella(TxtCartellaIndicizzati.Text);
                    }
                    else
                    {

                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.CARTELLA_SORGENTE_CHIAMATA_NON_ESISTENTE, ClsStrutture.enumTipoErrore.T_NESSUNA_ECCEZIONE, new string[] { TxtCartellaIndicizzati.Text });

                        TxtCartellaIndicizzati.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    TxtCartellaIndicizzati.Text = ClsFunzioni.ImpostaCartella(TxtCartellaIndicizzati.Text);
                }

            }
            catch (Exception Generale)
            {

                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Generale.ToString(), ClsStrutture.enumTipoErrore.T_CATCH);
                TxtCartellaIndicizzati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }
        #endregion
        #region METODI

        private void ElaboraProcessiInstallazione()
        {
            // All connection values are read once here, before any dialog is shown.
            string _server = txtServer.Text;
            string _database = txtDATABASE.Text;
            string _UID = txtUTENTE.Text;
            string _PWD = txtPASSWORD.Text;
            string _tipoDB = cmbTipoDB.SelectedValue.ToString();
            Boolean SalvaCartelle = false;

            ClsGestioneDB clsGestioneDB = new ClsGestioneDB(null);

            // The question is asked only when all three trimmed folder boxes are empty. If even
            // one box has text, for example only Locali, SalvaCartelle becomes true and the blank
            // boxes are passed on as they are.
            if (    TxtCartelleLocali.Text.Trim().Length == 0 &&
                    TxtCartellaAggiornamenti.Text.Trim().Length == 0 &&
                    TxtCartellaIndicizzati.Text.Trim().Length == 0)
            {
                // No stops here with nothing saved. Yes goes on and creates the database without
                // saving any folders.
                if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MESSAGEBOX_SU_VALORIZZAZIONE_CARTELLE, new string[0]) == ClsGestioneMessaggi.DialogResultBF.dlgNo)
                    return;
            }
            else
                SalvaCartelle = true;

            this.Cursor = Cursors.WaitCursor;

            if (SalvaCartelle)
            {
                // The folders are saved before the database is created. If this returns false, the
                // database is not created.
                if (!clsGestioneDB.SalvaImpostazioniIniziali(TxtCartelleLocali.Text, TxtCartellaIndicizzati.Text, TxtCartellaAggiornamenti.Text))
                    return;
            }

            // Uses a second ClsGestioneDB instance only for the creation step; the using block
            // disposes it when the block ends.
            using (ClsGestioneDB objgestioneDB = new ClsGestioneDB(null))
            { 
                 // On failure the method returns with the folder settings from the first save
                 // already written and the form still open.
                 if(!objgestioneDB.CreaNuovoDatabase(_server, _database, _UID, _PWD, _tipoDB))
                    return;
            }    

            if (SalvaCartelle)
            {
                // This second save runs only after the database exists, so it must stay after
                // CreaNuovoDatabase.
                if (!clsGestioneDB.SalvaImpostazioniInizialiCartelleDb(TxtCartelleLocali.Text, TxtCartellaIndicizzati.Text, TxtCartellaAggiornamenti.Text))
                    return;
            }
            // Reached only when every step succeeded. Any earlier return leaves the form open, and
            // BtnSalva_Click then restores the cursor.
            Application.Exit();
        }
        #endregion

    }
}
