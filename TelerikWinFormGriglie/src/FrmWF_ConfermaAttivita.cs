/*
 * Asks the user to confirm a workflow activity step by retyping the login password, optionally
 * with notes, a destination group, and flags for closing sibling activities or forcing closure.
 * The constructors decide which options exist, and ImpostaVisualizzazioni hides the unused ones;
 * when nothing optional is shown, it collapses the upper split panel. The result fields are filled
 * only after the password validates and, when required, notes are present. The caller reads them
 * after the form closes through GetProcedi, GetNote, GetGruppoSelezionato and the other getters.
 * Closing stores the window size for the current login.
 */
using System;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using System.Windows.Forms;
using System.Collections.Generic;

using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_ConfermaAttivita : TelerikBase
    {
        /// <summary>
        /// Text shown in txtSegnalazione; when empty, that box is hidden.
        /// </summary>
        string Messaggio = "";
        /// <summary>
        /// Set only by a successful confirmation, so it stays empty when the user cancels.
        /// </summary>
        String Note = "";

        #region DICHIARAZIONE VARIABILI
        private const string NomeClasse = "FrmWF_ConfermaAttivita";
        /// <summary>
        /// False until btnConferma_Click passes validation, so closing with Cancel, Escape or the
        /// window box reports no go-ahead.
        /// </summary>
        private bool bProcedi;
        private bool bvisualizzaGruppo;
        private bool bResetGruppi;
        private bool bAnnullamentoFratelli;
        
        private bool bvisualizzaAnnullamentoFratelli;
        private bool bNoteObbligatorie;
        private bool bVisualizzaForzaChiusura;
        private bool bForzaChiusura;
        /// <summary>
        /// Stays null unless the group list is visible and has a current item at confirmation time.
        /// </summary>
        private ClsGruppi cGruppoSelezionato;
        public ClsRecent rec = new ClsRecent();
        #endregion

        public ClsGruppi GetGruppoSelezionato()
        {
            return cGruppoSelezionato;
        }

        public bool GetProcedi()
        {
            return bProcedi;
        }

        public string GetNote()
        {
            return Note;
        }

        public bool GetResetGruppi()
        {
            return bResetGruppi;
        }

        public bool GetAnnullaFratelliAperti()
        {
            return bAnnullamentoFratelli;
        }

        public bool GetForzaChiusura()
        {
            return bForzaChiusura;
        }


        #region COSTRUTTORI

        public FrmWF_ConfermaAttivita()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Variant for sending the activity to another group. The drop-down lists every group
        /// except CodGruppoPartenza, so the user cannot pick the group the activity comes from.
        /// Notes are optional and the sibling and force-closure check boxes stay hidden.
        /// </summary>
        public FrmWF_ConfermaAttivita(bool _bvisualizzaSelezioneGruppo, string CodGruppoPartenza, string _Messaggio)
        {
            InitializeComponent();

            bvisualizzaGruppo = false;
            Messaggio = _Messaggio;
            
            bvisualizzaAnnullamentoFratelli = false;
            bNoteObbligatorie = false;
            bVisualizzaForzaChiusura = false;

            ddlGruppi.Visible = _bvisualizzaSelezioneGruppo;
            lblGruppoDestinazione.Visible = _bvisualizzaSelezioneGruppo;
            if(_bvisualizzaSelezioneGruppo)
            {
                //prendi tutti i gruppi
                var dati = ClsGruppi.GetAllGruppi();
                //rimuovi il gruppo da cui provengo
                dati.RemoveAll(x=>x.CodGruppo == CodGruppoPartenza);
                //assegna i dati
                this.clsGruppiBindingSource.DataSource = dati;
            }
            ImpostaVisualizzazioni();
        }

        /// <summary>
        /// Variant without a group choice. The caller decides whether the sibling and force-closure
        /// check boxes appear and whether notes are mandatory.
        /// </summary>
        public FrmWF_ConfermaAttivita(bool _bvisualizzaGruppo, String _Messaggio, bool _bvisualizzaAnnullamentoFratelli, bool _bNoteObbligatorie, bool _bViewForzaChiusura)
        {
            InitializeComponent();

            bvisualizzaGruppo = _bvisualizzaGruppo;
            Messaggio = _Messaggio;
            bvisualizzaAnnullamentoFratelli = _bvisualizzaAnnullamentoFratelli;
            bNoteObbligatorie = _bNoteObbligatorie;
            bVisualizzaForzaChiusura = _bViewForzaChiusura;

            ddlGruppi.Visible = false;
            lblGruppoDestinazione.Visible = false;

            ImpostaVisualizzazioni();
        }
        #endregion


        #region EVENTI
        private void FrmWF_ConfermaAttivita_Load(object sender, EventArgs e)
        {
            NomeMetodo = "FrmWF_ConfermaAttivita_Load";
            string NomeChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string passw = string.Empty;
                this.CenterToScreen();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
        }

        /// <summary>
        /// Reads the flags and message set by the constructor, so it must run after they are
        /// assigned.
        /// </summary>
        private void ImpostaVisualizzazioni()
        {
            // Resets the sibling option so it never starts checked.
            chChiudiFratelliAperti.Checked = false;
            
            bool bAlmenoUnaVisibile = false;
            if (bvisualizzaGruppo)
            {
                chkAggiornaGruppo.Visible = false;
                bAlmenoUnaVisibile = true;
            }
            else
            {
                chkAggiornaGruppo.Visible = false;
            }

            if (!string.IsNullOrEmpty(Messaggio))
            {
                txtSegnalazione.Text = Messaggio;
                bAlmenoUnaVisibile = true;
            }
            else
            {
                txtSegnalazione.Visible = false;
            }
            if(bvisualizzaAnnullamentoFratelli)
            {
                chChiudiFratelliAperti.Visible = true;
                bAlmenoUnaVisibile = true;
            }
            else
            {
                chChiudiFratelliAperti.Visible = false;
            }
            if (bVisualizzaForzaChiusura)
            {
                chForzaChiusura.Visible = true;
                bAlmenoUnaVisibile = true;
            }
            else
            {
                chForzaChiusura.Visible = false;
            }

            // When no message and neither check box is shown, the upper panel is removed. The form
            // then shrinks to the height of splitPanel2 plus 25 pixels, leaving only the password
            // and notes panel.
            if(!bAlmenoUnaVisibile)
            {
                this.Height = splitPanel2.Height + 25;
                splitContenitorePadre.Controls.Remove(splitPanel1);
                splitContenitorePadre.AutoSize = true;
                splitContenitorePadre.Dock = DockStyle.Fill;
                splitPanel2.Dock = DockStyle.Fill;
                splitPanel2.AutoSize = true;
            }
        }
        private void FrmWF_ConfermaAttivita_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "FrmWF_ConfermaAttivita_FormClosed";
            string NomeChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Saves width and height under the login and this key. A failure here is only a
                // warning, because the form is already closing.
                rec.SetRecent(ClsFramework.Login, "FORM_WF_CONFERMA_APERTURA_ATTIVITA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.AVVISO);
            }
        }
        private void btnConferma_Click(object sender, EventArgs e)
        {
            string errore = string.Empty;
            bool bPasswordCorretta = false;
            bool PasswordMarcata = false;
            bool Mail_bloccatoNumeroTentativiErrati = false;
            bool Mail_passwordScaduta = false;
            // Validates the password typed for the logged-in user. If it is wrong, the window
            // stays open and no result field changes, so the user can retry.
            if(ClsSecurity.ValidaLogin(ClsFramework.Login, txtPassword.Text, out bPasswordCorretta, true, 
                Utility.ClsStrutture.enumTipoProvenienzaLog.LOG_FROM_GUI_SERVER, ref PasswordMarcata,ref Mail_bloccatoNumeroTentativiErrati,ref Mail_passwordScaduta))
            {

                // When notes are mandatory, notes that are empty or only blanks are rejected after
                // the password check, and nothing is recorded.
                if (bNoteObbligatorie && String.IsNullOrEmpty(txtNote.Text.Trim()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, Utility.clsErrori.enumTipoErrore.ERR_FIRMARE_OBBLIGO_NOTE,
                    Utility.ClsStrutture.enumTipoErrore.AVVISO, new string[0]);
                    return;
                }

                // All results are copied from the controls together here, so they reflect the
                // state at the moment of confirmation.
                bProcedi = true;

                Note = txtNote.Text;
                bResetGruppi = chkAggiornaGruppo.Checked;
                bAnnullamentoFratelli = chChiudiFratelliAperti.Checked;
                bForzaChiusura = chForzaChiusura.Checked;
                if (ddlGruppi.Visible)
                {
                    try
                    {
                        // An error while reading the current group is caught and ignored. In that
                        // case cGruppoSelezionato stays null, but the confirmation still counts.
                        if (clsGruppiBindingSource.Current != null)
                        {
                            cGruppoSelezionato = (ClsGruppi)clsGruppiBindingSource.Current;
                        }
                    }
                    catch (Exception)
                    {

                    }
                }
                this.Close();
            }
        }
        /// <summary>
        /// Closes without setting bProcedi, so the caller sees a cancellation.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion
    }
}
