/*
 * Asks for confirmation before updating the database of the business company codAzBusiness, with
 * the option of running only a simulation. The constructor builds the question, the checkbox and
 * both buttons inline. Annulla closes the form without touching anything. Conferma calls
 * AggiornamentoBusiness with the code, the checkbox state, false and a by-ref message, then
 * reports the outcome and closes the form.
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
    /// <summary>
    /// Conferma dell'aggiornamento del database del gestionale (azienda business), anche solo simulato
    /// </summary>
    public class frm_ConfermaAggiornamentoBusiness : TelerikBase
    {
        private const string NomeClasse = "frm_ConfermaAggiornamentoBusiness";

        /// <summary>
        /// This is set once in the constructor and used twice: in the question text and as the
        /// target of the update.
        /// </summary>
        private readonly string codAzBusiness;
        private RadLabel lblDomanda;
        private RadCheckBox chkSimulazione;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public frm_ConfermaAggiornamentoBusiness(string codAzBusiness)
        {
            this.codAzBusiness = codAzBusiness;
            this.lblDomanda = new RadLabel();
            this.chkSimulazione = new RadCheckBox();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            this.lblDomanda.Location = new System.Drawing.Point(12, 15);
            this.lblDomanda.Text = "Aggiornare il database dell'azienda " + codAzBusiness + "?";
            this.chkSimulazione.Location = new System.Drawing.Point(12, 42);
            this.chkSimulazione.Name = "chkSimulazione";
            this.chkSimulazione.Text = "Solo simulazione";
            this.btnConferma.Location = new System.Drawing.Point(158, 74);
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(250, 74);
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.Text = "&Annulla";
            // Annulla is also the CancelButton, so Esc closes the form the same way without
            // running the update.
            this.btnAnnulla.Click += (sender, e) => Close();
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(350, 110);
            this.Controls.AddRange(new Control[] { this.lblDomanda, this.chkSimulazione, this.btnConferma, this.btnAnnulla });
            this.Name = "frm_ConfermaAggiornamentoBusiness";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Aggiornamento database gestionale";
            this.ResumeLayout(false);
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            string Chiamante = GetChiamante(NomeClasse, "btnConferma_Click");
            // The update runs on the UI thread inside this handler, so the wait cursor is shown
            // for as long as the call lasts.
            Cursor.Current = Cursors.WaitCursor;
            string messaggioAggiornamenti = "";
            // messaggioAggiornamenti starts empty and is passed by ref so the call can fill it.
            // Only the failure branch reads it. The checkbox state decides whether the update is
            // only simulated.
            bool retSuccess = new ClsBusConnessioni(this).AggiornamentoBusiness(codAzBusiness, chkSimulazione.Checked, false, ref messaggioAggiornamenti);
            Cursor.Current = Cursors.Default;
            // Success and failure raise different messages. Only the failure message, raised as a
            // Warning, receives the text collected by the update.
            if (retSuccess)
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.Messaggio234, ClsStrutture.enumTipoErrore.Errore);
            else
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.Messaggio235, ClsStrutture.enumTipoErrore.Warning, new string[] { messaggioAggiornamenti });
            // The form closes after either outcome, so running the update again requires reopening
            // the form.
            Close();
        }
    }
}
