/*
 * Note editor for a ClsFE_Consolle record. The constructor copies the record's Note into the text
 * box; Salva writes the text back to the record and calls Update; Elimina and Ripristina change
 * only the text box. On load, the form size saved for the current login is restored, and it is
 * stored again on close.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Telerik.WinControls.Layouts;
using Telerik.WinControls;
using Telerik.WinControls.Data;

using GestoreFramework;
using Utility;


using GestoreMessaggi;
using System.Drawing.Imaging;
using ZalvoLia;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_Consolle_EditNote : TelerikBase
    {
        private const string NomeClasse = "frm_FE_Consolle_EditNote";

        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Replaced by the record passed to the constructor.
        /// </summary>
        ClsFE_Consolle clsCorrente = new ClsFE_Consolle();

        public frm_FE_Consolle_EditNote(ClsFE_Consolle _clsCorrente)
        {
            NomeMetodo = NomeClasse;
            string _chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();

                clsCorrente = _clsCorrente;

                txtNote.Text = _clsCorrente.Note;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, _chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.bloccante);
            }
        }

        private void frm_FE_Consolle_EditNote_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_EditNote_Load";
            string _chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                int intWidth;
                int intHeigth;

                // When GetRecent returns false, the designer's 582x406 client size and
                // CenterScreen start stay in effect.
                if (rec.GetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_EDITNOTE", out intWidth, out intHeigth))
                {
                    this.Width = intWidth;
                    this.Height = intHeigth;

                    // Resizing keeps the top-left corner, so the form is re-centred for the new
                    // size.
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, _chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.bloccante);
            }
        }

        private void frm_FE_Consolle_EditNote_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string _chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Uses the same key that Load reads. A failure here is reported as recoverable,
                // since the form is already closed.
                rec.SetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_EDITNOTE", this.Width, this.Height);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, _chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.errRecuperabile);
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void Salva()
        {
            try
            {
                // Note is assigned before Update, so if the update fails the record still holds
                // the edited text.
                clsCorrente.Note = txtNote.Text;

                string strERRORE = "";

                // Update signals failure by returning false and putting its message in strERRORE.
                if (!clsCorrente.Update(ref strERRORE))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.mappingfailed, ClsStrutture.enumTipoErrore.bloccante, strERRORE);
                }
            }
            catch (Exception)
            {
                // Unexpected exceptions are not reported here; they pass up to the click handler.
                throw;
            }          
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            Salva();
            // Salva only shows an error and returns, so the form closes even when Update failed.
            Close();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            // Clears only the text box; nothing is saved until Salva.
            txtNote.Text = "";
        }
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // After a Salva, clsCorrente.Note holds the last saved text, not the text the form
            // opened with.
            txtNote.Text = clsCorrente.Note;
        }
    }
}
