/*
 * Password dialog with two modes, chosen by SetProvenienza. In one mode the typed password is
 * checked against the stored password of a login. In the other a new password is entered twice.
 * The login defaults to ClsFramework.Login. After the dialog closes, the caller reads GetProcedi
 * and GetNuovaPassword; they stay false and null unless Conferma succeeds.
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
    /// Richiesta password: conferma di un'operazione con la password dell'utente collegato,
    /// oppure impostazione di una nuova password (inserita due volte)
    /// </summary>
    public class Frm_RichiediPassword : TelerikBase
    {
        private const string NomeClasse = "Frm_RichiediPassword";

        /// <summary>
        /// Defaults to confirmation mode; only IMPOSTAPASSWORD switches the form to new-password
        /// mode.
        /// </summary>
        private ClsStrutture.enumProvenienzaFormRichiestaPassword provenienza = ClsStrutture.enumProvenienzaFormRichiestaPassword.CONFERMA_CON_PASSWORD;
        private readonly string login;
        private bool procedi = false;
        private string nuovaPassword = null;

        private RadLabel lblPassword;
        private RadLabel lblConferma;
        private RadTextBox txtPassword;
        private RadTextBox txtConferma;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public Frm_RichiediPassword() : this(ClsFramework.Login)
        {
        }

        public Frm_RichiediPassword(string login)
        {
            this.login = login;
            InitializeComponent();
        }

        /// <summary>
        /// Call this before showing the form: only new-password mode shows the second box and
        /// changes the label and title.
        /// </summary>
        public void SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword prov)
        {
            provenienza = prov;
            bool bNuova = prov == ClsStrutture.enumProvenienzaFormRichiestaPassword.IMPOSTAPASSWORD;
            lblConferma.Visible = txtConferma.Visible = bNuova;
            lblPassword.Text = bNuova ? "Nuova password" : "Password";
            Text = bNuova ? "Imposta password - " + login : "Conferma con password";
        }

        /// <summary>Vero se la password è stata confermata</summary>
        public bool GetProcedi()
        {
            return procedi;
        }

        /// <summary>Password inserita e confermata; null se annullato</summary>
        public string GetNuovaPassword()
        {
            return nuovaPassword;
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnConferma_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (provenienza == ClsStrutture.enumProvenienzaFormRichiestaPassword.IMPOSTAPASSWORD)
                {
                    // ValidaPassword decides whether the two entries are accepted. On rejection a
                    // warning is shown and the form stays open for another try.
                    if (!ClsSecurity.ValidaPassword(txtPassword.Text, txtConferma.Text))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "La nuova password e la conferma non coincidono.", ClsStrutture.enumTipoErrore.ATTENZIONE);
                        return;
                    }
                }
                else
                {
                    // la password inserita deve essere quella dell'utente collegato
                    string passwordCriptata = "";
                    string errore = "";
                    DB.Utenti utente = DB.Utenti.GetByPk(login);
                    // This fails when the login has no user record, when encryption reports
                    // failure, or when the encrypted text differs from the stored Password. The
                    // typed text is encrypted first, so the comparison is between encrypted forms.
                    // Any encryption error text is appended to the message.
                    if (utente == null || !ClsEncryptionSecurity.EncryptDataOne(txtPassword.Text, ref passwordCriptata, ref errore) || passwordCriptata != utente.Password)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Password errata." + errore, ClsStrutture.enumTipoErrore.ATTENZIONE);
                        return;
                    }
                }
                // Reached in both modes, so in confirmation mode GetNuovaPassword also returns the
                // typed password.
                nuovaPassword = txtPassword.Text;
                procedi = true;
                Close();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// AcceptButton and CancelButton map Enter to Conferma and Esc to Annulla. The confirmation
        /// label and box start hidden until SetProvenienza shows them.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblPassword = new RadLabel();
            this.lblConferma = new RadLabel();
            this.txtPassword = new RadTextBox();
            this.txtConferma = new RadTextBox();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            // 
            // lblPassword, lblConferma
            // 
            this.lblPassword.Location = new System.Drawing.Point(12, 15);
            this.lblPassword.Size = new System.Drawing.Size(130, 18);
            this.lblPassword.Text = "Password";
            this.lblConferma.Location = new System.Drawing.Point(12, 41);
            this.lblConferma.Size = new System.Drawing.Size(130, 18);
            this.lblConferma.Text = "Conferma password";
            this.lblConferma.Visible = false;
            // 
            // txtPassword, txtConferma
            // 
            this.txtPassword.Location = new System.Drawing.Point(150, 12);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(186, 20);
            this.txtPassword.TabIndex = 0;
            this.txtConferma.Location = new System.Drawing.Point(150, 38);
            this.txtConferma.Name = "txtConferma";
            this.txtConferma.PasswordChar = '*';
            this.txtConferma.Size = new System.Drawing.Size(186, 20);
            this.txtConferma.TabIndex = 1;
            this.txtConferma.Visible = false;
            // 
            // btnConferma, btnAnnulla
            // 
            this.btnConferma.Location = new System.Drawing.Point(158, 74);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 2;
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(250, 74);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 3;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            // 
            // Frm_RichiediPassword
            // 
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(350, 110);
            this.Controls.Add(this.lblPassword);
            this.Controls.Add(this.lblConferma);
            this.Controls.Add(this.txtPassword);
            this.Controls.Add(this.txtConferma);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_RichiediPassword";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Conferma con password";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
