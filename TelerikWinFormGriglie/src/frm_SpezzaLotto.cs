/*
 * Dialog built in code, with no designer, that asks for a document count and has
 * ClsASLottiTestata.SpezzaLotto split the given lot at that count. The lot code and description
 * come from the constructor, and the description also appears in the title. Confirm, also bound to
 * Enter, runs the split and closes only on success; Cancel, also bound to Esc, just closes.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Divide un lotto: i documenti oltre il numero indicato passano in un nuovo lotto
    /// </summary>
    public class frm_SpezzaLotto : TelerikBase
    {
        private readonly int codLotto;
        private readonly string descLotto;
        private RadLabel lblNumero;
        private RadSpinEditor spnNumero;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public frm_SpezzaLotto(int codLotto, string descLotto)
        {
            this.codLotto = codLotto;
            this.descLotto = descLotto;
            this.lblNumero = new RadLabel();
            this.spnNumero = new RadSpinEditor();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            this.lblNumero.Location = new System.Drawing.Point(12, 15);
            this.lblNumero.Text = "Documenti nel lotto";
            this.spnNumero.Location = new System.Drawing.Point(160, 12);
            // The count must be at least 1, and the upper bound is int.MaxValue, so checking the
            // count against the lot's real size is left to SpezzaLotto.
            this.spnNumero.Minimum = 1;
            this.spnNumero.Maximum = int.MaxValue;
            this.spnNumero.Name = "spnNumero";
            this.spnNumero.Size = new System.Drawing.Size(100, 20);
            this.btnConferma.Location = new System.Drawing.Point(82, 48);
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(174, 48);
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += (sender, e) => Close();
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(274, 84);
            this.Controls.AddRange(new Control[] { this.lblNumero, this.spnNumero, this.btnConferma, this.btnAnnulla });
            this.Name = "frm_SpezzaLotto";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Dividi lotto " + descLotto;
            this.ResumeLayout(false);
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // The spin value is a decimal cast to int; a false result keeps the dialog open for
            // another try.
            if (ClsASLottiTestata.SpezzaLotto(codLotto, descLotto, (int)spnNumero.Value))
                Close();
        }
    }
}
