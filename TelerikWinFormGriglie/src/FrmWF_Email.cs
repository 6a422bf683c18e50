/*
 * Edits e-mail types, each a ClsWF_Email record with a code, a subject and a body. On load the
 * list of all records is bound to the code dropdown, the placeholder list is filled and the
 * selected record is copied into the text boxes; changing the selection reloads them. The clsEmail
 * field holds the record being edited, and an empty wfe_CodiceEmail marks it as new, which turns
 * Save into an insert and makes Delete and Restore cancel the new entry. "Nuovo" swaps the
 * dropdown for a free-text code box. Window size is restored on load and stored on close under a
 * fixed key per login.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_Email : TelerikBase
    {
        #region Campi
        private const string NomeClasse = "FrmWF_Email";
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Record shown in the form, replaced by CaricaEmail and ResetTextDefault; Save, Delete and
        /// Reset read its wfe_CodiceEmail to tell a new record from a stored one.
        /// </summary>
        ClsWF_Email clsEmail = new ClsWF_Email();
        /// <summary>
        /// Target of btnCategorie; set when the subject or body box loses focus and null until one
        /// of them does.
        /// </summary>
        RadTextBox lastTxt;
        #endregion

        #region Costruttori
        public FrmWF_Email()
        {
            InitializeComponent();
        }
        #endregion

        #region Eventi

        /// <summary>
        /// Enters new-code mode: the code dropdown is hidden, txtNuovo takes its place and a blank
        /// record replaces the current one.
        /// </summary>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            txtNuovo.Visible = true;
            ddlTipolgiaEmail.Visible = false;
            ResetTextDefault();
        }
        private void ResetTextDefault()
        {
            txtNuovo.Text = "";
            txtOggetto.Text = "";
            txtTestEmail.Text = "";
            clsEmail = new ClsWF_Email();
        }

        private void FrmWF_Email_Load(object sender, EventArgs e)
        {
            NomeMetodo = "FrmWF_Email_Load";
            string stcNomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // The list is bound before SelectedValue is read below, so the first code found is
                // loaded into the boxes.
                CaricaElencoTipiEMail();
                CaricaParaemtriEmail();

                if (ddlTipolgiaEmail.SelectedValue != null)
                    CaricaEmail(ddlTipolgiaEmail.SelectedValue.ToString());

                int intWidth, intHeight;
                // The window is resized and recentred only when a size was stored for this login
                // and key; otherwise the designer size of 543x270 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_GESTIONE_TIPO_EMAIL", out intWidth, out intHeight))
                {
                    this.Width = intWidth;
                    this.Height = intHeight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Fatale);
            }
        }

        private void FrmWF_Email_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "FrmWF_Email_FormClosed";
            string stcNomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_WF_GESTIONE_TIPO_EMAIL", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }
        private void CaricaElencoTipiEMail()
        {
            // Called again after an insert or delete so the dropdown lists the codes now stored.
            clsWFEmailCollectionBindingSource.DataSource = ClsWF_Email.GetAll();
        }
        private void CaricaParaemtriEmail()
        {
            // Each item shows a label and carries a placeholder token as its value; choosing
            // "Gruppo" and pressing "+" appends " @wmc_CodGruppo@" to the target box.
            ddlElencoCampi.Items.Add(new RadListDataItem("Descrizione flusso", "@wmt_codice_desc@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Codice flusso", "@wmc_codicewmt@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Descrizione attività", "@wmc_codice_desc@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Codice attività", "@wmc_codice@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Nome attività", "@wmc_nome@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Descrizione fascicolo", "@codicefascicolo_desc@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Gruppo", "@wmc_CodGruppo@"));
            ddlElencoCampi.Items.Add(new RadListDataItem("Giorni stimati", "@wmc_ggStima@"));
        }

        private void ddlTipolgiaEmail_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "ddlTipolgiaEmail_SelectedIndexChanged";
            string stcNomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A null selection, as with an empty list, clears the fields and starts a blank
                // record.
                if (ddlTipolgiaEmail.SelectedValue != null)
                    CaricaEmail(ddlTipolgiaEmail.SelectedValue.ToString());
                else
                    ResetTextDefault();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Fatale);
            }
        }
        private void CaricaEmail(string codiceEmail)
        {
            // The record's Testo fills the subject box and Corpo the body; any code typed in
            // txtNuovo is cleared.
            clsEmail = ClsWF_Email.GetByPk(codiceEmail);
            if (clsEmail != null)
            {
                txtNuovo.Text = "";
                txtOggetto.Text = clsEmail.Testo;
                txtTestEmail.Text = clsEmail.Corpo;
            }

        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Reset();
        }
        /// <summary>
        /// For an unsaved new record the form first returns to dropdown mode; in every case the
        /// fields are then reloaded from the selected code, discarding edits.
        /// </summary>
        private void Reset()
        {
            if (string.IsNullOrEmpty(clsEmail.wfe_CodiceEmail))
            {
                txtNuovo.Visible = false;
                ddlTipolgiaEmail.Visible = true;
                ResetTextDefault();
            }
            if (ddlTipolgiaEmail.SelectedValue != null)
                CaricaEmail(ddlTipolgiaEmail.SelectedValue.ToString());
            else
                ResetTextDefault();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            // Nothing is stored for a new record, so Delete only cancels the entry.
            if (string.IsNullOrEmpty(clsEmail.wfe_CodiceEmail))
            {
                Reset();
                return;
            }
            clsWF_MCorpo_Collection send = clsWF_MCorpo.GetAllByCodiceEmail(clsEmail.wfe_CodiceEmail);
            // A type still referenced by clsWF_MCorpo records is refused with an error and left in
            // place.
            if (send != null && send.Count > 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.TipologiaEmailUtilizzataMittente, ClsStrutture.enumTipoErrore.Errore);
                return;
            }
            // The record is deleted only after Yes in a confirmation that names its code.
            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.EliminaTipologiaEmail, new string[] { clsEmail.wfe_CodiceEmail }) != ClsGestioneMessaggi.DialogResultBF.Yes)
                return; ;

            clsEmail.Delete();
            CaricaElencoTipiEMail();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";
            string stcNomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Subject and body are trimmed into the record and both are required before
                // anything is written.
                clsEmail.Corpo = txtTestEmail.Text.Trim();
                clsEmail.Testo = txtOggetto.Text.Trim();
                if (string.IsNullOrEmpty(clsEmail.Corpo) || string.IsNullOrEmpty(clsEmail.Testo))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, clsErrori.enumTipoErrore.CampiObbligatori, ClsStrutture.enumTipoErrore.Errore);
                    return;
                }
                // An empty code means insert: the trimmed txtNuovo text must be non-empty and must
                // not match a stored code.
                if (string.IsNullOrEmpty(clsEmail.wfe_CodiceEmail))
                {
                    if (string.IsNullOrEmpty(txtNuovo.Text.Trim()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, clsErrori.enumTipoErrore.CampoCodiceObbligatorio, ClsStrutture.enumTipoErrore.Errore);
                        return;
                    }
                    if (ClsWF_Email.GetByPk(txtNuovo.Text.Trim()) != null) // E' Un'Insert devo verificare che esito la PK
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, clsErrori.enumTipoErrore.CodiceEmailDuplicato, ClsStrutture.enumTipoErrore.Fatale);
                        return;
                    }
                    else
                        clsEmail.wfe_CodiceEmail = txtNuovo.Text.Trim();

                    // Insert returning -1 is a failure; clearing the code keeps the record new, so
                    // the next Save repeats the checks and the insert.
                    if (clsEmail.Insert() == -1)
                    {
                        clsEmail.wfe_CodiceEmail = "";
                        return;
                    }
                    else
                        CaricaElencoTipiEMail();
                }
                else
                {
                    // A stored record is overwritten under its existing code.
                    clsEmail.Update();
                }
                // After an insert or update the form returns to dropdown mode and reports the save
                // as successful.
                txtNuovo.Visible = false;
                ddlTipolgiaEmail.Visible = true;
                ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, clsErrori.enumTipoErrore.SalvataggioRiuscito, ClsStrutture.enumTipoErrore.Info);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stcNomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Fatale);
            }
        }

        private void btnCategorie_Click(object sender, EventArgs e)
        {
            // With no earlier Leave the body is the target. Example: body "Ciao" with "Codice
            // attività" selected becomes "Ciao @wmc_codice@"; with nothing selected only a space
            // is appended.
            if (lastTxt == null)
                lastTxt = txtTestEmail;
            lastTxt.Text += " " + ddlElencoCampi.SelectedValue;
        }

        /// <summary>
        /// Leave fires when focus moves to the "+" button, so placeholders go into the box last
        /// edited.
        /// </summary>
        private void txtOggetto_Leave(object sender, EventArgs e)
        {
            lastTxt = txtOggetto;
        }

        private void txtTestEmail_Leave(object sender, EventArgs e)
        {
            lastTxt = txtTestEmail;
        }
        #endregion
    }
}
