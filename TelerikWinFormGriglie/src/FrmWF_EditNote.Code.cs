/*
 * Edits the user note of the ClsWF_Attivita passed to the constructor: the note is copied into
 * txtNote, and the menu items save it back, reload it from the object, or clear the box. The
 * window size is stored per login under the key "FORM_WF_ATTIVITA_EDITNOTE" when the form closes
 * and restored on the next Load. Errors in the constructor, Load and FormClosed are passed to
 * ClsGestioneMessaggi rather than thrown.
 */
using System;
using System.Windows.Forms;

using GestoreFramework;
using GestoreMessaggi;
using Utility;
using static Utility.ClsStrutture;

using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_EditNote : TelerikBase
    {
        const string NomeClasse = "FrmWF_EditNote";

        public GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();
        /// <summary>
        /// The constructor replaces this instance with the caller's object, so saved changes land
        /// on the caller's object.
        /// </summary>
        ClsWF_Attivita clsCorrente = new ClsWF_Attivita();

        public FrmWF_EditNote(ClsWF_Attivita _clsCorrente)
        {
            this.NomeMetodo = NomeClasse;
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                clsCorrente = _clsCorrente;
                txtNote.Text = _clsCorrente.NoteUtente;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.enumTipoErroreCritico);
            }
        }

        private void FrmWF_EditNote_Load(object sender, EventArgs e)
        {
            NomeMetodo = "FrmWF_EditNote_Load";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int w, h;

                // Width and height are applied only when GetRecent returns true; otherwise the
                // form keeps its designer size.
                if (this.rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_WF_ATTIVITA_EDITNOTE", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.enumTipoErroreCritico);
            }
        }

        private void FrmWF_EditNote_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "FrmWF_EditNote_FormClosed";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_WF_ATTIVITA_EDITNOTE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString());
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        void Salva()
        {
            try
            {
                // The object is changed before Update runs, so after a failed Update it still
                // holds the edited text, and Ripristina then shows that text.
                clsCorrente.NoteUtente = txtNote.Text;

                string LastError = "";
                // Update returns false on failure and fills LastError through ref; that text
                // becomes the message argument.
                if (!clsCorrente.Update(ref LastError))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.UPDATE_ELEMENT_ERROR, enumTipoErrore.enumTipoErroreGenerico, new string[] { LastError });
                    LastError = "";
                    return;
                }
            }
            catch (Exception) { throw; }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Salva reports a failure itself and returns nothing, so the form closes whether or
            // not the update succeeded.
            Salva();
            this.Close();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            // Only the text box is cleared; the object is unchanged until Salva runs.
            txtNote.Text = "";
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            txtNote.Text = clsCorrente.NoteUtente;
        }
    }
}
