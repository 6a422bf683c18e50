/*
 * Lets the user view and edit the seven folder paths stored on one ClsUtenti record:
 * CartellaSorgente, CartellaScollegati, CartellaReindicizzati, CartellaModificati,
 * CartellaEstratti, Barcode_CartellaInputSpezzamento and Barcode_CartellaBase. The caller must
 * pass the record through SetUtente before the form loads, because Load runs ImpostaForm, which
 * copies the record's values into the text boxes. The browse buttons change only the text boxes.
 * "Salva ed esci" first has ControllaEsistenzaCartelle validate every non-empty path, then writes
 * the boxes back to the record and calls its SetUtente. "Ripristina" reloads the boxes from the
 * record, and copying from another user fills them from a second record without saving anything.
 * The window size is stored per login through ClsRecent when the form closes and restored when it
 * loads.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFiles;
using GestoreFramework;
using static Utility.ClsStrutture;

namespace TelerikWinFormGriglie
{
    public partial class Frm_CartelleLavoroUtenti : TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to build the label that every error report from
        /// this form carries.
        /// </summary>
        private const string NomeClasse = "Frm_CartelleLavoroUtenti";

        /// <summary>
        /// The record being edited. It is read by ImpostaForm, by the save handler and by the copy
        /// handler, so it must be set before the form is shown. It is set to null after a
        /// successful save.
        /// </summary>
        private ClsUtenti utenteCorrente;

        /// <summary>
        /// Stores and restores this form's width and height, keyed by the current login and the
        /// "FORM_CARTELLE_LAVORO_UTENTI" key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// If InitializeComponent throws, the exception is reported through GeneraErrore and not
        /// rethrown, so the constructor still returns a form object.
        /// </summary>
        public Frm_CartelleLavoroUtenti()
        {
            NomeMetodo = NomeClasse;
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Only stores the reference. The text boxes are not filled until Load runs, and the values
        /// typed in are written back to this same record on save.
        /// </summary>
        public void SetUtente(ClsUtenti utente)
        {
            utenteCorrente = utente;
        }

        /// <summary>
        /// Throws away unsaved edits by filling the boxes again from utenteCorrente. Only the save
        /// handler writes to that record, so this brings back the values the form opened with.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaForm();
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Nothing is written unless every non-empty path exists. On failure the form stays open,
        /// and focus is on the box that failed.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaEsci_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ControllaEsistenzaCartelle())
                {
                    utenteCorrente.Barcode_CartellaBase = txtBaseLavoro.Text;
                    utenteCorrente.Barcode_CartellaInputSpezzamento = txtSpezzamentoFile.Text;
                    utenteCorrente.CartellaModificati = txtModificati.Text;
                    utenteCorrente.CartellaReindicizzati = txtReindicizzati.Text;
                    utenteCorrente.CartellaScollegati = txtScollegati.Text;
                    utenteCorrente.CartellaSorgente = txtCartellaSorgente.Text;
                    utenteCorrente.CartellaEstratti = txtFileEstratti.Text;
                    
                    // Called only after all seven properties are assigned, so it works on the
                    // complete new set of folders.
                    utenteCorrente.SetUtente();

                    // Cleared just before Close. No handler that runs while closing reads this
                    // field; FormClosed uses only the window size.
                    utenteCorrente = null;
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Checks the boxes in a fixed order and stops at the first path that does not exist. For
        /// that path it shows "&lt;path&gt; non esiste", focuses the box and returns false. An
        /// empty box is skipped, so leaving a folder blank is allowed. Example: the source box is
        /// empty and the box for unlinked files holds a folder that does not exist. The source
        /// check is skipped, the error names the missing folder, and the later boxes are never
        /// checked. An exception also returns false, which blocks the save.
        /// </summary>
        private bool ControllaEsistenzaCartelle()
        {
            NomeMetodo = "ControllaEsistenzaCartelle";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Equals(string.Empty) matches only a truly empty string. Text made only of spaces
                // is treated as a path and checked for existence.
                if (!txtCartellaSorgente.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtCartellaSorgente.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtCartellaSorgente.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtCartellaSorgente.Focus();
                        return false;
                    }
                }

                if (!txtScollegati.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtScollegati.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtScollegati.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtScollegati.Focus();
                        return false;
                    }
                }

                if (!txtReindicizzati.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtReindicizzati.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtReindicizzati.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtReindicizzati.Focus();
                        return false;
                    }
                }

                if (!txtModificati.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtModificati.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtModificati.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtModificati.Focus();
                        return false;
                    }
                }
                if (!txtBaseLavoro.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtBaseLavoro.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtBaseLavoro.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtBaseLavoro.Focus();
                        return false;
                    }
                }
                if (!txtSpezzamentoFile.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtSpezzamentoFile.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtSpezzamentoFile.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtSpezzamentoFile.Focus();
                        return false;
                    }
                }
                if (!txtFileEstratti.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtFileEstratti.Text, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Metodo, txtFileEstratti.Text + " non esiste", enumTipoErrore.BloccaEProcedi);
                        txtFileEstratti.Focus();
                        return false;
                    }
                }


                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
                return false;
            }
        }

        /// <summary>
        /// Closes without writing to the record, so any edits are lost. The FormClosed handler
        /// still records the window size.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// The current text is passed as the starting path. A null or empty result leaves the box
        /// unchanged, so the folder already set stays in place. The next three browse handlers
        /// follow the same pattern.
        /// </summary>
        private void btnCartellaSorgente_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCartellaSorgente_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string nuova = ClsFunzioni.ImpostaCartella(txtCartellaSorgente.Text);
                if (!string.IsNullOrEmpty(nuova))
                {
                    txtCartellaSorgente.Text = nuova;
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        private void btnScollegati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnScollegati_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string nuova = ClsFunzioni.ImpostaCartella(txtScollegati.Text);
                if (!string.IsNullOrEmpty(nuova))
                {
                    txtScollegati.Text = nuova;
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        private void btnReindicizzati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnReindicizzati_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string nuova = ClsFunzioni.ImpostaCartella(txtReindicizzati.Text);
                if (!string.IsNullOrEmpty(nuova))
                {
                    txtReindicizzati.Text = nuova;
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        private void btnModificati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnModificati_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string nuova = ClsFunzioni.ImpostaCartella(txtModificati.Text);
                if (!string.IsNullOrEmpty(nuova))
                {
                    txtModificati.Text = nuova;
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Same pattern as the other browse handlers, applied to the extracted-files box.
        /// </summary>
        private void btnEstratti_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEstratti_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string nuova = ClsFunzioni.ImpostaCartella(txtFileEstratti.Text);
                if (!string.IsNullOrEmpty(nuova))
                {
                    txtFileEstratti.Text = nuova;
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Unlike the source, unlinked, reindexed, modified and extracted-files handlers, this one
        /// assigns the result without checking it. An empty result from ImpostaCartella clears the
        /// box.
        /// </summary>
        private void btnBaseLavoro_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnBaseLavoro_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtBaseLavoro.Text = ClsFunzioni.ImpostaCartella(txtBaseLavoro.Text);
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Assigns the result directly, like the Barcode_CartellaBase handler, so an empty result
        /// clears the input folder box.
        /// </summary>
        private void btnPartenzaSpezzamentoFile_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnPartenzaSpezzamentoFile_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtSpezzamentoFile.Text = ClsFunzioni.ImpostaCartella(txtSpezzamentoFile.Text);
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Fills the boxes first and only then restores the size. If GetRecent returns false, the
        /// size set in the designer is kept, a 692x506 client area.
        /// </summary>
        private void Frm_CartelleLavoroUtenti_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_CartelleLavoroUtenti_Load";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaForm();

                int deltaWidth, deltaHeight;
                // Altezza e larghezza ultima modifica dell'utente
                if (rec.GetRecent(ClsFramework.Login, "FORM_CARTELLE_LAVORO_UTENTI", out deltaWidth, out deltaHeight))
                {
                    // The stored values are used as the full window Width and Height, not added to
                    // the current size.
                    this.Width = deltaWidth;
                    this.Height = deltaHeight;
                    // Centered after resizing, so the window's new size is used when placing it on
                    // screen.
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }
        /// <summary>
        /// Runs on every close, whether after a save or after Esci. The next Load for the same
        /// login restores this size.
        /// </summary>
        private void Frm_CartelleLavoroUtenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_CartelleLavoroUtenti_FormClosed";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Registro la larghezza e l'altezza libera
                rec.SetRecent(ClsFramework.Login, "FORM_CARTELLE_LAVORO_UTENTI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Shows the login of the record in the read-only user box and copies its seven folder
        /// paths into the text boxes. If SetUtente was never called, the null dereference is caught
        /// and reported here.
        /// </summary>
        private void ImpostaForm()
        {
            NomeMetodo = "Frm_CartelleLavoroUtenti_Load";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtUtente.Text = utenteCorrente.Login;
                txtCartellaSorgente.Text = this.utenteCorrente.CartellaSorgente;
                txtScollegati.Text = this.utenteCorrente.CartellaScollegati;
                txtReindicizzati.Text = this.utenteCorrente.CartellaReindicizzati;
                txtModificati.Text = this.utenteCorrente.CartellaModificati;
                txtBaseLavoro.Text = this.utenteCorrente.Barcode_CartellaBase;
                txtSpezzamentoFile.Text = this.utenteCorrente.Barcode_CartellaInputSpezzamento;
                txtFileEstratti.Text = this.utenteCorrente.CartellaEstratti;

            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }
        /// <summary>
        /// Overwrites only the seven folder boxes, not txtUtente, so the login shown is still that
        /// of the user being edited. The copied paths reach the database only if the user then
        /// saves.
        /// </summary>
        private void ImpostaForm(ClsUtenti utenteDaCopiare)
        {
            NomeMetodo = "ImpostaForm";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtCartellaSorgente.Text = utenteDaCopiare.CartellaSorgente;
                txtScollegati.Text = utenteDaCopiare.CartellaScollegati;
                txtReindicizzati.Text = utenteDaCopiare.CartellaReindicizzati;
                txtModificati.Text = utenteDaCopiare.CartellaModificati;
                txtBaseLavoro.Text = utenteDaCopiare.Barcode_CartellaBase;
                txtSpezzamentoFile.Text = utenteDaCopiare.Barcode_CartellaInputSpezzamento;
                txtFileEstratti.Text = utenteDaCopiare.CartellaEstratti;
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }

        /// <summary>
        /// Opens the selection form in user mode and passes the current login to it, then reads the
        /// chosen login after the modal dialog closes. An empty choice leaves the form unchanged.
        /// </summary>
        private void btnCopiaImpostazioniDaAltroUtente_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCopiaImpostazioniDaAltroUtente_Click";
            string Metodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Frm_Seleziona frm = new Frm_Seleziona();
                frm.SetProvenienza(enumProvenienzaFormSeleziona.UTENTE);
                frm.SetUtente(utenteCorrente.Login);
                // Variabile di appoggio
                string u = string.Empty;
                frm.ShowDialog();
                u = frm.GetUtente();

                if (!string.IsNullOrEmpty(u))
                {
                    ClsUtenti utenteDaCopiare = new ClsUtenti();
                    // The out argument replaces utenteDaCopiare with the loaded record. The
                    // instance created on the line above serves only to make the call. The boxes
                    // are filled only when the lookup returns true.
                    if (utenteDaCopiare.GetUtente(u, out utenteDaCopiare))
                    {
                        ImpostaForm(utenteDaCopiare);
                    }
                }

                // Disposed only after GetUtente has read the selection, because the result is read
                // from the dialog object after it has closed.
                frm.Dispose();
            }
            catch (Exception ex)
            {
                // gestione errori
                ClsGestioneMessaggi.GeneraErrore(this, Metodo, ex.ToString(), enumTipoErrore.BloccaEProcedi);
            }
        }
    }
}
