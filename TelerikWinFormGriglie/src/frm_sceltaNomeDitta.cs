/*
 * Small fixed dialog that asks for a new code. Conferma stores the trimmed text in CodiceNew and
 * closes. Annulla or Esc closes and leaves CodiceNew empty, and Enter presses Conferma through
 * AcceptButton.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Codice della nuova ditta (duplicazione di una ditta dell'impronta informatica)
    /// </summary>
    public class frm_sceltaNomeDitta : TelerikBase
    {
        /// <summary>Codice scelto; vuoto se annullato</summary>
        public string CodiceNew = string.Empty;

        private RadLabel lblCodice;
        private RadTextBox txtCodice;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public frm_sceltaNomeDitta()
        {
            InitializeComponent();
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // The text is trimmed, so blank input also leaves CodiceNew empty; callers read
            // CodiceNew to learn the choice.
            CodiceNew = txtCodice.Text.Trim();
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            this.lblCodice = new RadLabel();
            this.txtCodice = new RadTextBox();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            this.lblCodice.Location = new System.Drawing.Point(12, 15);
            this.lblCodice.Text = "Nuovo codice";
            this.txtCodice.Location = new System.Drawing.Point(110, 12);
            this.txtCodice.Name = "txtCodice";
            this.txtCodice.Size = new System.Drawing.Size(226, 20);
            this.txtCodice.TabIndex = 0;
            this.btnConferma.Location = new System.Drawing.Point(158, 48);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 1;
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(250, 48);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 2;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(350, 84);
            this.Controls.Add(this.lblCodice);
            this.Controls.Add(this.txtCodice);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_sceltaNomeDitta";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Duplica ditta";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
