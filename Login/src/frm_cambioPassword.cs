/*
 * Dialog where the logged-in user replaces their password. Conferma checks the new password
 * against its confirmation and then asks ClsSecurity to change it for ClsFramework.Login. On
 * success it clears the user's forced-change flag, stamps the change date on the user row and
 * closes.
 */
using System;
using System.Windows.Forms;
using Utility;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;

namespace Login
{
    /// <summary>
    /// Cambio della password dell'utente collegato
    /// </summary>
    public class frm_cambioPassword : RadForm
    {
        private const string NomeClasse = "frm_cambioPassword";

        /// <summary>
        /// Read by the caller after the dialog closes; it stays false on cancel and on every failed
        /// attempt.
        /// </summary>
        public bool bPwdCambiata = false;

        private RadLabel lblVecchia;
        private RadLabel lblNuova;
        private RadLabel lblConferma;
        private RadTextBox txtVecchia;
        private RadTextBox txtNuova;
        private RadTextBox txtConferma;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public frm_cambioPassword()
        {
            InitializeComponent();
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            string NomeFunzione = FrmLogin.GetChiamante(NomeClasse, "btnConferma_Click");

            // On a failed check the dialog stays open so the user can correct the fields.
            if (!ClsSecurity.ValidaPassword(txtNuova.Text, txtConferma.Text))
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "La nuova password e la conferma non coincidono.", ClsStrutture.enumTipoErrore.ATTENZIONE);
                return;
            }

            ClsSecurity.senderStatico = this;
            if (ClsSecurity.ChangePassword(ClsFramework.Login, txtVecchia.Text, txtNuova.Text))
            {
                // The user row is updated only after ChangePassword returns true; on false nothing
                // is written and the dialog stays open for another try.
                DB.Utenti utente = DB.Utenti.GetByPk(ClsFramework.Login);
                utente.ObbligoCambioPwd = "N";
                utente.DataModificaPassword = DateTime.Now;
                utente.Update();

                bPwdCambiata = true;
                this.Close();
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void InitializeComponent()
        {
            this.lblVecchia = new RadLabel();
            this.lblNuova = new RadLabel();
            this.lblConferma = new RadLabel();
            this.txtVecchia = new RadTextBox();
            this.txtNuova = new RadTextBox();
            this.txtConferma = new RadTextBox();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            // 
            // lblVecchia, lblNuova, lblConferma
            // 
            this.lblVecchia.Location = new System.Drawing.Point(12, 15);
            this.lblVecchia.Size = new System.Drawing.Size(130, 18);
            this.lblVecchia.Text = "Password attuale";
            this.lblNuova.Location = new System.Drawing.Point(12, 41);
            this.lblNuova.Size = new System.Drawing.Size(130, 18);
            this.lblNuova.Text = "Nuova password";
            this.lblConferma.Location = new System.Drawing.Point(12, 67);
            this.lblConferma.Size = new System.Drawing.Size(130, 18);
            this.lblConferma.Text = "Conferma password";
            // 
            // txtVecchia, txtNuova, txtConferma
            // 
            this.txtVecchia.Location = new System.Drawing.Point(150, 12);
            this.txtVecchia.Name = "txtVecchia";
            this.txtVecchia.PasswordChar = '*';
            this.txtVecchia.Size = new System.Drawing.Size(186, 20);
            this.txtVecchia.TabIndex = 0;
            this.txtNuova.Location = new System.Drawing.Point(150, 38);
            this.txtNuova.Name = "txtNuova";
            this.txtNuova.PasswordChar = '*';
            this.txtNuova.Size = new System.Drawing.Size(186, 20);
            this.txtNuova.TabIndex = 1;
            this.txtConferma.Location = new System.Drawing.Point(150, 64);
            this.txtConferma.Name = "txtConferma";
            this.txtConferma.PasswordChar = '*';
            this.txtConferma.Size = new System.Drawing.Size(186, 20);
            this.txtConferma.TabIndex = 2;
            // 
            // btnConferma, btnAnnulla
            // 
            this.btnConferma.Location = new System.Drawing.Point(158, 100);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 3;
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(250, 100);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 4;
            this.btnAnnulla.Text = "A&nnulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // frm_cambioPassword
            // 
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(350, 136);
            this.Controls.Add(this.lblVecchia);
            this.Controls.Add(this.lblNuova);
            this.Controls.Add(this.lblConferma);
            this.Controls.Add(this.txtVecchia);
            this.Controls.Add(this.txtNuova);
            this.Controls.Add(this.txtConferma);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_cambioPassword";
            this.Text = "CAMBIO PASSWORD";
            this.ResumeLayout(false);
        }
    }
}
