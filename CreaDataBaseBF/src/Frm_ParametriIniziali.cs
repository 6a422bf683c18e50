/*
 * A settings dialog that collects six folder paths: source, unlinked files, reindexed files,
 * modified files, the base folder for indexed files and the updates folder. On load the first four
 * can be prefilled from the command line. Each browse button passes the current text box value to
 * ClsFunzioni.ImpostaCartella and writes the result back; the last two buttons first check that an
 * already typed path exists. Salva hands all six paths to ClsGestioneDB and ends the application
 * on success, while Esci closes the form after confirmation. Errors go through ClsGestioneMessaggi
 * with a caller string built from the class and method names.
 */
#region Namespaces

using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;

#endregion

namespace CreaDataBaseBF
{
    public partial class Frm_ParametriIniziali : TelerikBase
    {
        #region Variabili locali

        /// <summary>
        /// Combined with NomeMetodo by TelerikBase.GetChiamante to label which handler raised an
        /// error report.
        /// </summary>
        private const string NomeClasse = "Frm_ParametriIniziali";

        #endregion

        #region Contructors

        /// <summary>
        /// Costruttore di default
        /// </summary>
        public Frm_ParametriIniziali()
        {
            InitializeComponent();
            // The Load handler is attached here rather than in the designer code, so the
            // command-line prefill runs after InitializeComponent has created the text boxes.
            this.Load += new EventHandler(Frm_ParametriIniziali_Load);
        }

        /// <summary>
        /// Load della form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_ParametriIniziali_Load(object sender, EventArgs e)
        {
            // GetCommandLineArgs puts the executable path at index 0, so a length above 4 means at
            // least four real arguments. For example "app.exe A B C D" gives length 5 and fills
            // source A, unlinked B, reindexed C, modified D. With three or fewer arguments nothing
            // is filled, and the base indexed-files and updates paths never come from the command
            // line.
            string[] args = Environment.GetCommandLineArgs();
            if (args.Length > 4)
            {
                txtCartellaSorgente.Text = args[1].ToString();
                txtScollegati.Text = args[2].ToString();
                txtReindicizzati.Text = args[3].ToString();
                txtModificati.Text = args[4].ToString();
            }
        }

        #endregion

        #region Eventi

        /// <summary>
        /// Associa un percorso alla cartella sorgente dello zip
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCartellaSorgente_Click(object sender, EventArgs e)
        {
            // NomeMetodo is set before GetChiamante so the caller string names this handler in any
            // error message.
            NomeMetodo = "btnCartellaSorgente_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The current text is passed in so the folder selection can start from it;
                // whatever ImpostaCartella returns replaces the text box content.
                txtCartellaSorgente.Text = ClsFunzioni.ImpostaCartella(txtCartellaSorgente.Text);
            }
            catch (Exception ex)
            {
                // Any exception is reported as unexpected with its full text, and the text box
                // keeps its previous value.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.inaspettato);
            }
        }

        /// <summary>
        /// Cartella di file scollegati
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnScollegati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnScollegati_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtScollegati.Text = ClsFunzioni.ImpostaCartella(txtScollegati.Text);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.inaspettato);
            }
        }

        /// <summary>
        /// Same pattern as btnCartellaSorgente_Click, applied to the reindexed files folder.
        /// </summary>
        private void btnReindicizzati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnReindicizzati_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtReindicizzati.Text = ClsFunzioni.ImpostaCartella(txtReindicizzati.Text);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.inaspettato);
            }
        }

        /// <summary>
        /// Same pattern as btnCartellaSorgente_Click, applied to the modified files folder.
        /// </summary>
        private void btnModificati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnModificati_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtModificati.Text = ClsFunzioni.ImpostaCartella(txtModificati.Text);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.inaspettato);
            }
        }

        /// <summary>
        /// Viene impostato il path dove archiviare la base file dei documenti salvati
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnPathBaseFileSalvati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnPathBaseFileSalvati_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Se già viene inidicato un percorso controlla esistenza se no errore
                if (!txtPathBaseFileSalvati.Text.Equals(string.Empty))
                {
                    // A non-empty path must already exist before the folder selection opens; empty
                    // text skips this check and goes straight to ImpostaCartella in the else
                    // branch.
                    if (ClsGestoreFiles.EsistenzaCartella(txtPathBaseFileSalvati.Text, false))
                    {
                        txtPathBaseFileSalvati.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileSalvati.Text);
                    }
                    else
                    {
                        // When the typed folder does not exist, a modal NoFolder error shows that
                        // path, the text is left unchanged and focus returns to the inner text box
                        // so the user can correct it.
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NoFolder, ClsStrutture.enumTipoErrore.modale, new string[] { txtPathBaseFileSalvati.Text });
                        txtPathBaseFileSalvati.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                    txtPathBaseFileSalvati.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileSalvati.Text);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.inaspettato);
                // Unexpected errors also move focus back to the path box, matching the
                // missing-folder case.
                txtPathBaseFileSalvati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Viene impostato il path dove archiviare il path degli aggiornamenti
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnPathAggiornamenti_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnPathAggiornamenti_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Se già viene inidicato un percorso controlla esistenza se no errore
                if (!txtPathAggiornamenti.Text.Equals(string.Empty))
                {
                    // Same existence check as the base indexed-files path: only a non-empty path
                    // that exists, or an empty one, reaches the folder selection.
                    if (ClsGestoreFiles.EsistenzaCartella(txtPathAggiornamenti.Text, false))
                    {
                        txtPathAggiornamenti.Text = ClsFunzioni.ImpostaCartella(txtPathAggiornamenti.Text);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NoFolder, ClsStrutture.enumTipoErrore.modale, new string[] { txtPathAggiornamenti.Text });
                        txtPathAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                    txtPathAggiornamenti.Text = ClsFunzioni.ImpostaCartella(txtPathAggiornamenti.Text);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.inaspettato);
                txtPathAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Esce dalla form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // The form closes only if the user answers Si; any other answer leaves it open with
            // the entered values intact.
            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.richiestaUscita, new string[0]) == ClsGestioneMessaggi.DialogResultBF.Si)
                this.Close();
        }

        /// <summary>
        /// Bottone per il salvataggio delle impostazioni
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // The clicked menu item is passed to the ClsGestioneDB constructor.
            ClsGestioneDB ClsDB = new ClsGestioneDB(sender);
            // The six paths are passed in on-screen order. On true, Application.Exit ends the
            // whole program rather than only this form; on false the dialog stays open so the user
            // can adjust the values and try again.
            if (ClsDB.SalvaImpostazioniIniziali(txtCartellaSorgente.Text, txtScollegati.Text, txtReindicizzati.Text, txtModificati.Text, txtPathBaseFileSalvati.Text, txtPathAggiornamenti.Text))
                Application.Exit();

        }
        #endregion
    }
}
