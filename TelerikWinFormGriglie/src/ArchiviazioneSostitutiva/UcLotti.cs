/*
 * User control that shows a ClsASLottiTestata as two read-only fields: its CodDescrittivo and a
 * word for its state code. Callers pass the object to SetLotto, which stores it and refreshes both
 * text boxes at once.
 */
using GestoreFramework;
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace TelerikWinFormGriglie.ArchiviazioneSostitutiva
{
    public partial class UcLotti : UserControl
    {
        private ClsASLottiTestata lottoCorrente;

        #region Events

        /// <summary>
        /// Generato quando il lotto corrente è cambiato.
        /// </summary>
        [
        Category("Action"),
        Description("Generato quando il lotto corrente è cambiato.")
        ]
        public event EventHandler currentLottoChanged;

        #endregion

        /// <summary>
        /// The argument must not be null, because WriteLotto reads its members directly.
        /// </summary>
        public void SetLotto(ClsASLottiTestata lotto)
        {
            lottoCorrente = lotto;
            WriteLotto();
        }

        private void WriteLotto()
        {
            txtLotto.Text = lottoCorrente.CodDescrittivo;
            // Cleared first so that a state other than A, C or F leaves the box empty. For
            // example, "X" shows nothing instead of the previous lot's label.
            txtStato.Text = "";

            if (lottoCorrente.Stato == "A")
            {
                txtStato.Text = "Aperto";
            }

            if (lottoCorrente.Stato == "C")
            {
                txtStato.Text = "Chiuso";
            }

            if (lottoCorrente.Stato == "F")
            {
                txtStato.Text = "Firmato";
            }
        }

        public UcLotti()
        {
            InitializeComponent();
        }
    }
}
