/*
 * Lets the user edit three groups of settings, save them, and run encryption, decryption or
 * integrity checks over document categories. The general page is filled from a ClsGDPR_Parametri
 * record. The group combo loads the matching ClsGDPR_ParametriCategorie rows into grdCategorie.
 * grdDocumentiCriptati shows the full TestaCategoria list. Change events on controls and grids
 * raise one of three dirty flags; Salva clears each flag as its area is saved, and the close
 * handler and the group switch check these flags to ask before saving. Category runs report
 * progress through the static ClsCategoria.OnElaborazioneStato event, subscribed before each run
 * and removed on close.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frm_ImpostazioniGDPR : UtilityInterfaccia.TelerikBase
    {
        #region Metodi privati
        /// <summary>
        /// Used as the form's Name in InitializeComponent and as the class label passed to
        /// GetChiamante for error reports.
        /// </summary>
        private const string NomeClasse = "frm_ImpostazioniGDPR";
        /// <summary>
        /// Stores and restores the window size per login under the key "FORM_IMPOSTAZIONI_GDPR";
        /// read in Load, written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// The settings record being edited; ID 0 makes Salva insert it, any other ID updates it.
        /// Replaced whenever LoadTipologiaLogAccessi runs.
        /// </summary>
        public ClsGDPR_Parametri GDPR_Param = new ClsGDPR_Parametri();
        /// <summary>
        /// Rows for the group selected in cmbGruppi and bound to grdCategorie; LoadGriglia replaces
        /// the whole collection on each group change.
        /// </summary>
        public ClsGDPR_ParametriCategorie_Collection GDPR_ParmCategorie = new ClsGDPR_ParametriCategorie_Collection();
        /// <summary>
        /// Every category row, bound to grdDocumentiCriptati; loaded once in Load and saved in full
        /// by SalvaImpostazioniCategorieDocumenti.
        /// </summary>
        public TestaCategoria_Collection ElencoCategorie = new TestaCategoria_Collection();
        /// <summary>
        /// Set by grdCategorie edits; cleared when the grid is reloaded or its rows are saved.
        /// </summary>
        private bool bModificheEffettuateCategorie;
        /// <summary>
        /// Set by any change on the general page, including changes made in code, so Load clears it
        /// after filling the controls.
        /// </summary>
        private bool bModificheEffettuateImpostazioni;
        /// <summary>
        /// Set by grdDocumentiCriptati edits; the encrypt and decrypt buttons require these edits
        /// to be saved before they run.
        /// </summary>
        private bool bModificheEffettuateCriptaggio;

        #endregion

        #region Costruttori
        /// <summary>
        /// Costruttore
        /// </summary> 
        public frm_ImpostazioniGDPR()
        {
            // NomeMetodo comes from the base class and serves only as the method label in error
            // reports.
            NomeMetodo = NomeClasse;
            string sChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // If this throws, the exception is shown through GeneraErrore instead of being
                // rethrown, so the caller still gets a form instance.
                InitializeComponent();

            }
            catch (Exception ex)
            {

                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }

        #endregion

        #region Metiodi

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Fills all three pages, then clears the dirty flags. Setting control values raises the
        /// TextChanged, ToggleStateChanged and SelectedIndexChanged handlers, and each of those
        /// would otherwise mark the form as modified before the user has done anything.
        /// </summary>
        private void frm_ImpostazioniGDPR_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Parametri_Load";
            string sChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The three category-operation buttons stay off until
                // pgViewParametri_SelectedPageChanged enables them on the encryption page.
                btnCriptoDescripto.Enabled = false;
                btnDecryp.Enabled = false;
                btnVerificaCategoria.Enabled = false;
                ImpostazioniGenerali();
                ImpostazioniCategorieSensibili();

                ElencoCategorie = TestaCategoria.GetAllCollection();
                this.grdDocumentiCriptati.MasterTemplate.DataSource = ElencoCategorie;
                bModificheEffettuateCategorie = false;
                bModificheEffettuateCriptaggio = false;
                bModificheEffettuateImpostazioni = false;
                 // Builds the fixed help text on the password rules. The box is disabled in the
                 // designer, so it is display-only and is shown only while strong passwords are
                 // checked.
                 txtDescrizionePassStrong.Text = "La password non può contenere il nome utente " + Environment.NewLine;
                txtDescrizionePassStrong.Text += "La password deve contenere almeno un carattere appartenente a 3 delle seguenti 5 categorie di caratteri: " + Environment.NewLine;
                txtDescrizionePassStrong.Text += "  - Caratteri Maiuscoli dell’alfabeto inglese [A-Z] " + Environment.NewLine;
                txtDescrizionePassStrong.Text += "  - Caratteri minuscoli dell’alfabeto inglese [a-z] " + Environment.NewLine;
                txtDescrizionePassStrong.Text += "  - Cifre decimali [0-9] " + Environment.NewLine;
                txtDescrizionePassStrong.Text += "  - Caratteri non alfanumerici  (es. ! , $ , # , %)  " + Environment.NewLine;
                txtDescrizionePassStrong.Text += "  - Caratteri Unicode (es. € )  " + Environment.NewLine;
                txtDescrizionePassStrong.Visible = chkPasswordStrong.Checked;
                // A stored size is applied only when GetRecent returns true; otherwise the
                // designer size of 772×614 is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_GDPR", out int iWidth, out int iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }
        /// <summary>
        /// Order matters: SetGDPR_Parametri uses the GDPR_Param that LoadTipologiaLogAccessi has
        /// just read, and the combo must have its items bound before its SelectedValue is set.
        /// </summary>
        private void ImpostazioniGenerali()
        {
            LoadTipologiaLogAccessi();
            SetGDPR_Parametri();
        }

        /// <summary>
        /// Reads the stored settings into GDPR_Param and binds the log-type combo to the TipoLog
        /// enum, mapping each numeric value to its member name.
        /// </summary>
        private void LoadTipologiaLogAccessi()
        {
            GDPR_Param = ClsGDPR_Parametri.Get();
            Dictionary<int, string> dizionario = new Dictionary<int, string>();
            // Casting each enum value to int assumes an int-compatible TipoLog. Dictionary.Add
            // requires distinct numeric values, so two members sharing a value would throw here;
            // the Load handler catches that exception.
            foreach (int i in Enum.GetValues(typeof(ClsStrutture.TipoLog)))
            {
                dizionario.Add(i, Enum.GetName(typeof(ClsStrutture.TipoLog), i));

            }
            // A BindingSource over a dictionary yields KeyValuePair items, so "Value" shows the
            // enum name and "Key" becomes SelectedValue, the number saved in TipologiaLogAccessi.
            cmbTipologiaLogAccessi.DataSource = new BindingSource(dizionario, null);
            cmbTipologiaLogAccessi.DisplayMember = "Value";
            cmbTipologiaLogAccessi.ValueMember = "Key";
        }
        /// <summary>
        /// Copies GDPR_Param into the controls. Setting chkModuloGDPR to true raises its toggle
        /// handler, which enables grpImpostazioni; when the stored flag is false the group stays
        /// disabled as set in the designer.
        /// </summary>
        private void SetGDPR_Parametri()
        {
            txtGiorniMaxNoLogin.Text = GDPR_Param.GiorniMaxNoLogin.ToString();
            txtGiorniScadenzaPassword.Text = GDPR_Param.GiorniScadenzaPassword.ToString();
            txtLunghezzaMinimaPassword.Text = GDPR_Param.LunghezzaMinimaPassword.ToString();
            txtNumeroPasswordUsate.Text = GDPR_Param.NumeroPasswordUsate.ToString();
            chkModuloGDPR.Checked = GDPR_Param.ModuloGDPR;
            chkPasswordStrong.Checked = GDPR_Param.PasswordStrong;
            cmbTipologiaLogAccessi.SelectedValue = GDPR_Param.TipologiaLogAccessi;

        }
        /// <summary>
        /// Copies the controls back into GDPR_Param and returns false with one line per invalid
        /// field. Each field is checked on its own, so every error is collected in one message, and
        /// the valid fields are already written into GDPR_Param even when another field fails. For
        /// example, with "abc" in txtGiorniMaxNoLogin and valid values elsewhere, it returns false
        /// with a single error line but has still updated the other three numbers.
        /// </summary>
        private bool GetGDPR_Parametri(ref string strErrore)
        {
            bool returnValue = true;
            strErrore = "";
            // The designer limits these boxes to 8 characters, so a digits-only value is at most
            // 99,999,999 and fits in Int32.
            if (ClsFunzioni.IsNumeric(txtGiorniMaxNoLogin.Text))
            {
                GDPR_Param.GiorniMaxNoLogin = Convert.ToInt32(txtGiorniMaxNoLogin.Text);
            }
            else
            {
                strErrore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CampoNumericoNonValido, new string[] { "Giorni massimo senza login" }) + Environment.NewLine;
                returnValue = false;
            }
            if (ClsFunzioni.IsNumeric(txtGiorniScadenzaPassword.Text))
            {
                GDPR_Param.GiorniScadenzaPassword = Convert.ToInt32(txtGiorniScadenzaPassword.Text);
            }
            else
            {
                strErrore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CampoNumericoNonValido, new string[] { "Giorni Scadenza Password" }) + Environment.NewLine;
                returnValue = false;
            }
            if (ClsFunzioni.IsNumeric(txtLunghezzaMinimaPassword.Text))
            {
                GDPR_Param.LunghezzaMinimaPassword = Convert.ToInt32(txtLunghezzaMinimaPassword.Text);
            }
            else
            {
                strErrore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CampoNumericoNonValido, new string[] { "Lunghezza Minima Password" }) + Environment.NewLine;
                returnValue = false;
            }
            if (ClsFunzioni.IsNumeric(txtNumeroPasswordUsate.Text))
            {
                GDPR_Param.NumeroPasswordUsate = Convert.ToInt32(txtNumeroPasswordUsate.Text);
            }
            else
            {
                strErrore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CampoNumericoNonValido, new string[] { "Numero Password Usate" }) + Environment.NewLine;
                returnValue = false;
            }
            GDPR_Param.ModuloGDPR = chkModuloGDPR.Checked;
            GDPR_Param.PasswordStrong = chkPasswordStrong.Checked;
            // A null selection leaves TipologiaLogAccessi at its current value and adds no error.
            if (cmbTipologiaLogAccessi.SelectedValue != null)
            {
                if (ClsFunzioni.IsNumeric(cmbTipologiaLogAccessi.SelectedValue.ToString()))
                {
                    GDPR_Param.TipologiaLogAccessi = Convert.ToInt32(cmbTipologiaLogAccessi.SelectedValue.ToString());
                }
                else
                {
                    strErrore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CampoNumericoNonValido, new string[] { "Tipologia log " }) + Environment.NewLine;
                    returnValue = false;
                }
            }
            return returnValue;
        }

        /// <summary>
        /// FormClosed runs after the window has closed, so the returns below only skip the
        /// remaining saves and the size memo; they cannot keep the form open.
        /// </summary>
        private void frm_ImpostazioniGDPR_FormClosed(object sender, FormClosedEventArgs e)
        {
            // The event is static on ClsCategoria, so it is detached first, even if a later step
            // fails, to stop the event from holding a reference to this closed form.
            ClsCategoria.OnElaborazioneStato -= objUtility_ElaborazioneStato;
            NomeMetodo = "Frm_Parametri_FormClosed";
            string sChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Commits any cell still being edited so its CellEndEdit handler sets the dirty
                // flag before the flags are checked.
                grdCategorie.EndEdit();
                grdDocumentiCriptati.EndEdit();
                string strErrore = "";
                // Asks separately about the category log rows, and only when they have changed. A
                // "No" answer counts as success and the close goes on.
                if (!SalvaImpostazioniCategorie(true, true, ref strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                    return;
                }
                // One question covers both the general settings and the encryption flags; Salva
                // then writes all three areas.
                if (bModificheEffettuateCriptaggio || bModificheEffettuateImpostazioni)
                {
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ModificheEffettuate) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        return;
                    }
                    else
                    {
                        if (!Salva())
                        {
                            return;
                        }
                    }

                }
                // Reached only when nothing was left unsaved or the save succeeded.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_GDPR", Width, Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }
        /// <summary>
        /// Enables or disables the detailed settings together with the module checkbox. The
        /// information message appears only when the module was on in the loaded or last saved
        /// record and is now being turned off.
        /// </summary>
        private void chkModuloGDPR_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            grpImpostazioni.Enabled = chkModuloGDPR.Checked;
             bModificheEffettuateImpostazioni = true;
            if (GDPR_Param.ModuloGDPR && !chkModuloGDPR.Checked)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DisattivazioneGDPR, ClsStrutture.enumTipoErrore.InformazioneErrore);
            }
        }
        /// <summary>
        /// Puts the default values into the controls: strong passwords on, minimum length 8, expiry
        /// 42 days, last 24 passwords blocked, 180 days without login, log type 0. Nothing is
        /// stored until Salva runs.
        /// </summary>
        private void btnReset_Click(object sender, EventArgs e)
        {
            chkPasswordStrong.Checked = true;
            txtLunghezzaMinimaPassword.Text = "8";
            txtGiorniScadenzaPassword.Text = "42";
            txtNumeroPasswordUsate.Text = "24";
            txtGiorniMaxNoLogin.Text = "180";
            // Besides rebinding the combo, this reloads GDPR_Param from storage. The reset values
            // survive because GetGDPR_Parametri reads them back from the controls at save time.
            LoadTipologiaLogAccessi();
            cmbTipologiaLogAccessi.SelectedValue = 0;
            bModificheEffettuateImpostazioni = true;
        }

        private void ImpostazioniCategorieSensibili()
        {

            LoadGruppi();
        }

        /// <summary>
        /// Loads the groups and adds one blank ClsGruppi entry at the end of the list.
        /// </summary>
        private void LoadGruppi()
        {
            ClsGruppi gruppo = new ClsGruppi();
            List<ClsGruppi> lstGruppo;
            gruppo.GetGruppi(out lstGruppo);
            lstGruppo.Add(new ClsGruppi());

            cmbGruppi.SelectedValue = "";
            cmbGruppi.DisplayMember = "DescrizioneEstesa";
            cmbGruppi.ValueMember = "CodGruppo";
            // DataSource is bound last, so any selection change caused by the binding reaches
            // cmbGruppi_SelectedIndexChanged with DisplayMember and ValueMember already set.
            cmbGruppi.DataSource = lstGruppo;
        }

        /// <summary>
        /// Saves every row of GDPR_ParmCategorie, inserting new rows and updating the others. A
        /// failing row does not stop the loop; each message is added to sError and the result
        /// becomes false. With bControllaModifiche set, it returns true without saving when nothing
        /// changed or when the user answers no to the prompt.
        /// </summary>
        private bool SalvaImpostazioniCategorie(bool bControllaModifiche, bool bMessaggio, ref string sError)
        {
            try
            {
                grdCategorie.EndEdit();

                if (bControllaModifiche && !bModificheEffettuateCategorie)
                {
                    return true;
                }

                if (bControllaModifiche)
                {
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ModificheEffettuate) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        return true;
                    }
                }

                bool bEssito = true;

                foreach (var parm in GDPR_ParmCategorie)
                {
                    string strErrore = "";
                    if (parm.IsNew)
                    {
                        if (!parm.Insert(ref strErrore))
                        {
                            bEssito = false;
                            sError += strErrore + Environment.NewLine;
                        }
                    }
                    else
                    {
                        if (!parm.Update(ref strErrore))
                        {
                            bEssito = false;
                            sError += strErrore + Environment.NewLine;
                        }
                    }
                }

                // When bMessaggio is set, this message is shown before the result is returned,
                // whatever the per-row outcome.
                if (bMessaggio)
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ErroreSalva, ClsStrutture.enumTipoErrore.InformazioneErrore);

                return bEssito;
            }
            catch (Exception ex)
            {
                // An exception adds its full text to sError; rows already saved stay saved.
                sError += ex;
                return false;
            }
        }

        /// <summary>
        /// Updates every TestaCategoria row, changed or not, and collects each failure message in
        /// sError without stopping.
        /// </summary>
        private bool SalvaImpostazioniCategorieDocumenti(ref string sError)
        {
            try
            {
                grdDocumentiCriptati.EndEdit();
                bool bEssito = true;

                foreach (var parm in ElencoCategorie)
                {
                    string strErrore = "";

                    if (!parm.Update(ref strErrore))
                    {
                        bEssito = false;
                        sError += strErrore + Environment.NewLine;
                    }

                }

                return bEssito;
            }
            catch (Exception ex)
            {
                sError += ex;
                return false;
            }
        }

        /// <summary>
        /// GDPR_ParmCategorie still holds the previous group's rows at this point, so pending edits
        /// are offered for saving before LoadGriglia replaces them. If the user declines, those
        /// edits are discarded.
        /// </summary>
        private void cmbGruppi_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            string strErrore = "";
            if (!SalvaImpostazioniCategorie(true, true, ref strErrore))
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                return;
            }

            LoadGriglia();
        }

        /// <summary>
        /// Reloads the rows for the selected group from storage and clears the category dirty flag.
        /// A null selection leaves the grid and collection as they were.
        /// </summary>
        private void LoadGriglia()
        {
            if (cmbGruppi.SelectedValue == null)
            {
                return;
            }

            string strCodiceGruppo = cmbGruppi.SelectedValue.ToString();

            GDPR_ParmCategorie = ClsGDPR_ParametriCategorie.GetAllByCodiceGruppo(strCodiceGruppo);
            grdCategorie.MasterTemplate.DataSource = GDPR_ParmCategorie;
            bModificheEffettuateCategorie = false;
        }

        private void AddHeaderCheckBox()
        {
            CustomCheckBoxColumn checkColumn = new CustomCheckBoxColumn();
            checkColumn.Name = "Select";
            checkColumn.HeaderText = "All";
            grdCategorie.Columns.Insert(0, checkColumn);
        }

        /// <summary>
        /// Blocks editing of the category description; the column name is trimmed and compared
        /// without regard to case.
        /// </summary>
        private void grdCategorie_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {

            if (e.Column.Name.Trim().ToLower() == ("DescrizioneCategoria").ToLower())
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Marks the rows as modified on any finished edit, even if the value is unchanged.
        /// </summary>
        private void grdCategorie_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            bModificheEffettuateCategorie = true;
        }

        /// <summary>
        /// Saves in a fixed order: general settings, then all encryption rows, then the current
        /// group's log rows, clearing each dirty flag as its step succeeds. On failure it shows the
        /// error and stops, so earlier steps stay saved and keep their flags cleared, while later
        /// flags stay set.
        /// </summary>
        private bool Salva()
        {
            string strErrore = "";
            string sChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (!GetGDPR_Parametri(ref strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                    return false;
                }
                // ID 0 means the settings record has never been stored.
                if (GDPR_Param.ID == 0)
                {
                    if (!GDPR_Param.Insert(ref strErrore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, sChiamante, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                        return false;
                    }
                }
                else
                {
                    if (!GDPR_Param.Update(ref strErrore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, sChiamante, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                        return false;
                    }

                }
                bModificheEffettuateImpostazioni = false;
                if (!SalvaImpostazioniCategorieDocumenti(ref strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                    return false;

                }
                bModificheEffettuateCriptaggio = false;

                // Called with both switches off, so it saves without asking and without showing
                // its own message.
                if (!SalvaImpostazioniCategorie(false, false, ref strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, strErrore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                    return false;
                }
                bModificheEffettuateCategorie = false;
                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
                return false;
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";
            string sChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (!Salva())
                {
                    return;
                }
                // After a successful save the encryption module state is refreshed and the log
                // rows are reloaded from storage, so the grid shows the stored state.
                ClsEncryptionSecurity.valorizzaInitGDPR();
                LoadGriglia();
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, clsErrori.enumTipoErrore.ErroreSalva, ClsStrutture.enumTipoErrore.InformazioneErrore);


            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }

        private void chkPasswordStrong_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            bModificheEffettuateImpostazioni = true;
            txtDescrizionePassStrong.Visible = chkPasswordStrong.Checked;
        }

        private void txtLunghezzaMinimaPassword_TextChanged(object sender, EventArgs e)
        {
            bModificheEffettuateImpostazioni = true;
        }

        private void txtGiorniScadenzaPassword_TextChanged(object sender, EventArgs e)
        {
            bModificheEffettuateImpostazioni = true;
        }

        private void txtNumeroPasswordUsate_TextChanged(object sender, EventArgs e)
        {
            bModificheEffettuateImpostazioni = true;
        }

        private void txtGiorniMaxNoLogin_TextChanged(object sender, EventArgs e)
        {
            bModificheEffettuateImpostazioni = true;
        }

        private void cmbTipologiaLogAccessi_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            bModificheEffettuateImpostazioni = true;
        }

        private void grdDocumentiCriptati_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            bModificheEffettuateCriptaggio = true;
        }

        /// <summary>
        /// The category-operation buttons are enabled only on the encryption page, and only when
        /// ClsEncryptionSecurity.GDPR_Modulo is true; chkModuloGDPR is not read here.
        /// </summary>
        private void pgViewParametri_SelectedPageChanged(object sender, EventArgs e)
        {
            btnCriptoDescripto.Enabled = false;
            btnDecryp.Enabled = false;
            btnVerificaCategoria.Enabled = false;

            if (((RadPageView)sender).SelectedPage.Name == pageImpostaCategoriaDocumenti.Name)
            {
                if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                {
                    btnCriptoDescripto.Enabled = true;
                    btnDecryp.Enabled = true;
                    btnVerificaCategoria.Enabled = true;
                }
            }
        }

        /// <summary>
        /// Encrypts the documents of the current category or of every flagged category. The run
        /// works on the UI thread, and progress reaches the bar through
        /// objUtility_ElaborazioneStato.
        /// </summary>
        private void btnCriptoDescripto_Click(object sender, EventArgs e)
        {
            prBarElaborazione.Text = " ";
            prBarElaborazione.Visible = true;
            // Removing before adding keeps exactly one subscription however many times the button
            // is clicked.
            ClsCategoria.OnElaborazioneStato -= objUtility_ElaborazioneStato;
            ClsCategoria.OnElaborazioneStato += objUtility_ElaborazioneStato;
            grdDocumentiCriptati.EndEdit();
            // Pending flag edits must be confirmed and saved, which means Salva for all three
            // areas, before the run starts; declining cancels the run.
            if (bModificheEffettuateCriptaggio)
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CriptaggioDocAttenzione) != ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    return;
                }
                else
                {
                    if (!Salva())
                    {
                        return;
                    }
                }

            }
            TestaCategoria categoria = null;
            try
            {
                // A missing current row or an unexpected bound type throws here and is reported as
                // an error without running anything.
                categoria = (TestaCategoria)grdDocumentiCriptati.CurrentRow.DataBoundItem;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
                return;
            }
            // The three-way dialog returns OnlyThis, All or another result. Any other result skips
            // both branches and goes straight to hiding the progress bar.
            ClsGestioneMessaggi.DialogResultBF dialog = clsMessaggioCustom.showOptionCorrenteTutteAnnulla(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiediCriptaggioCategoria, new string[] { categoria.Descrizione }));
            int Totale = 0;
            int CorrenteProgressivo = 0;

            if (dialog == ClsGestioneMessaggi.DialogResultBF.OnlyThis)
            {
                // This branch goes ahead only when the row's DocumentiCriptati flag is true;
                // otherwise it shows the CategoriaGiaCriptata message and stops.
                if (!categoria.DocumentiCriptati)
                {
                    string Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CategoriaGiaCriptata, new string[] { categoria.Descrizione });
                    ClsGestioneMessaggi.GeneraErrore(this, null, Errore, ClsStrutture.enumTipoErrore.InformazioneErrore);
                    return;
                }
                string strErrore = "";
                // Totale and CorrenteProgressivo are filled by reference, so the report shows how
                // many items were processed out of how many, for example 37 of 40.
                if (!ClsCategoria.CriptaCategoria(categoria.Codice.Value, ref Totale, ref CorrenteProgressivo, ref strErrore))
                {
                    string sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CriptaggioCategoriaCompletataConErrori, new string[] { categoria.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() } )+ Environment.NewLine + strErrore;
                    ClsGestioneMessaggi.GeneraErrore(this, null, sErrore, ClsStrutture.enumTipoErrore.InformazioneErrore);
                    return;
                }
                string strSuccesso = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CriptaggioCategoriaSuccesso, new string[] { categoria.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine + strErrore;
                ClsGestioneMessaggi.GeneraErrore(this, null, strSuccesso, ClsStrutture.enumTipoErrore.InformazioneErrore);
                return;
            }
            bool bfound = false;
            // Runs every row whose DocumentiCriptati flag is true and builds a single summary.
            // Each outcome is judged by whether strErrore is empty, not by the return value of
            // CriptaCategoria.
            if (dialog == ClsGestioneMessaggi.DialogResultBF.All)
            {
                string sErrori = "";
                foreach (var parm in ElencoCategorie)
                {
                    if (parm.DocumentiCriptati)
                    {
                        bfound = true;
                        sErrori += "Elaborazione categoria: '" + parm.Descrizione + "'" + Environment.NewLine;
                        string strErrore = "";
                        ClsCategoria.CriptaCategoria(parm.Codice.Value, ref Totale, ref CorrenteProgressivo, ref strErrore);
                        if (String.IsNullOrEmpty(strErrore))
                        {
                            sErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CriptaggioCategoriaSuccesso, new string[] { parm.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine + strErrore + Environment.NewLine;
                        }
                        else
                        {
                            sErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CriptaggioCategoriaCompletataConErrori, new string[] { parm.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine + strErrore + Environment.NewLine;
                        }


                    }
                }
                // Adds the NessunaCategoriaCriptata text when no row had the flag set.
                if (!bfound)
                {
                    sErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NessunaCategoriaCriptata);
                    
                }
                ClsGestioneMessaggi.GeneraErrore(this, null, sErrori, ClsStrutture.enumTipoErrore.InformazioneErrore);

            }

           
            prBarElaborazione.Text = " ";
            prBarElaborazione.Visible = false;

        }
        /// <summary>
        /// Mirrors the encrypt handler: it saves pending flag edits, takes the current row, asks
        /// OnlyThis, All or cancel, and runs DECriptaCategoria.
        /// </summary>
        private void btnDecryp_Click(object sender, EventArgs e)
        {
            grdDocumentiCriptati.EndEdit();
            if (bModificheEffettuateCriptaggio)
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.DecriptaggioDocAttenzione) != ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    return;
                }
                else
                {
                    if (!Salva())
                    {
                        return;
                    }
                }

            }

            TestaCategoria categoria = null;
            try
            {
                categoria = (TestaCategoria)grdDocumentiCriptati.CurrentRow.DataBoundItem;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
                return;
            }
            prBarElaborazione.Text = " ";
            prBarElaborazione.Visible = true;
            ClsCategoria.OnElaborazioneStato -= objUtility_ElaborazioneStato;
            ClsCategoria.OnElaborazioneStato += objUtility_ElaborazioneStato;
            ClsGestioneMessaggi.DialogResultBF dialog = clsMessaggioCustom.showOptionCorrenteTutteAnnulla(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiediDecriptaggioCategoria, new string[] { categoria.Descrizione }));
            int Totale = 0;
            int CorrenteProgressivo = 0;

            if (dialog == ClsGestioneMessaggi.DialogResultBF.OnlyThis)
            {
                // This branch goes ahead only when the row's DocumentiCriptati flag is false;
                // otherwise it shows the CategoriaGiaDecriptata message and stops.
                if (categoria.DocumentiCriptati)
                {
                    string Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CategoriaGiaDecriptata, new string[] { categoria.Descrizione });
                    ClsGestioneMessaggi.GeneraErrore(this, null, Errore, ClsStrutture.enumTipoErrore.InformazioneErrore);
                    return;
                }
                string strErrore = "";
                if (!ClsCategoria.DECriptaCategoria(categoria.Codice.Value, ref Totale, ref CorrenteProgressivo, ref strErrore))
                {
                    string sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DecriptaggioCategoriaCompletataConErrori, new string[] { categoria.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine + strErrore;
                    ClsGestioneMessaggi.GeneraErrore(this, null, sErrore, ClsStrutture.enumTipoErrore.InformazioneErrore);
                   
                }
                else
                {
                    string strSuccesso = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DecriptaggioCategoriaSuccesso, new string[] { categoria.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine + strErrore;
                    ClsGestioneMessaggi.GeneraErrore(this, null, strSuccesso, ClsStrutture.enumTipoErrore.InformazioneErrore);
                   
                }
                prBarElaborazione.Text = " ";
                prBarElaborazione.Visible = true;
                return;

            }
            if (dialog == ClsGestioneMessaggi.DialogResultBF.All)
            {
                bool bfound = false;
                string sErrori = "";
                // Runs every row whose DocumentiCriptati flag is false. The counters are reset
                // before each category so that each line of the summary shows only that category's
                // counts.
                foreach (var parm in ElencoCategorie)
                {
                    if (!parm.DocumentiCriptati)
                    {
                        bfound = true;
                        sErrori += "Elaborazione categoria: '" + parm.Descrizione + "'" + Environment.NewLine;
                        string strErrore = "";
                        Totale = 0;
                        CorrenteProgressivo = 0;
                        ClsCategoria.DECriptaCategoria(parm.Codice.Value, ref Totale, ref CorrenteProgressivo, ref strErrore);
                        if (String.IsNullOrEmpty(strErrore))
                        {
                            string sOk = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DecriptaggioCategoriaSuccesso, new string[] { parm.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine;
                            sErrori += sOk;
                        }
                        else
                        {
                            string sKO = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DecriptaggioCategoriaCompletataConErrori, new string[] { parm.Descrizione, CorrenteProgressivo.ToString(), Totale.ToString() }) + Environment.NewLine + strErrore;
                            sErrori += sKO;
                        }


                    }
                }
                if (!bfound)
                {
                    sErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NessunaCategoriaCriptata);

                }
                ClsGestioneMessaggi.GeneraErrore(this, null, sErrori, ClsStrutture.enumTipoErrore.InformazioneErrore);

            }
            prBarElaborazione.Text = " ";
            prBarElaborazione.Visible = true;

        }

        private void grpOpzioni_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Checks the current category or every category with VerificaCategoria. Unlike encrypt and
        /// decrypt, it does not ask to save pending edits first.
        /// </summary>
        private void btnVerificaCategoria_Click(object sender, EventArgs e)
        {

            TestaCategoria categoria = null;
            try
            {
                categoria = (TestaCategoria)grdDocumentiCriptati.CurrentRow.DataBoundItem;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
                return;
            }

            ClsGestioneMessaggi.DialogResultBF dialog = clsMessaggioCustom.showOptionCorrenteTutteAnnulla(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiediVerificaIntegritaCategoria, new string[] { categoria.Descrizione }));

            prBarElaborazione.Visible = true;
            prBarElaborazione.Visible = true;
            ClsCategoria.OnElaborazioneStato -= objUtility_ElaborazioneStato;
            ClsCategoria.OnElaborazioneStato += objUtility_ElaborazioneStato;
            if (dialog == ClsGestioneMessaggi.DialogResultBF.OnlyThis)
            {


                string strErrore = "";
                // On failure, the text filled in by VerificaCategoria is shown as it stands; on
                // success, the CategoriaScaricabile message is shown.
                if (!ClsCategoria.VerificaCategoria(categoria.Codice.Value, ref strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, strErrore, ClsStrutture.enumTipoErrore.InformazioneErrore);
                    return;
                }

                string strSuccesso = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CategoriaScaricabile, new string[] { categoria.Descrizione }) + Environment.NewLine + strErrore;
                ClsGestioneMessaggi.GeneraErrore(this, null, strSuccesso, ClsStrutture.enumTipoErrore.InformazioneErrore);
                return;

            }

            if (dialog == ClsGestioneMessaggi.DialogResultBF.All)
            {
                string sErrori = "";
                bool bFound = false;
                // Every row is checked whatever its flag, so bFound becomes true as soon as the
                // list has a single row.
                foreach (var parm in ElencoCategorie)
                {
                    bFound = true;
                    sErrori += "Elaborazione categoria: '" + parm.Descrizione + "'" + Environment.NewLine;
                    string strErrore = "";
                    ClsCategoria.VerificaCategoria(parm.Codice.Value, ref strErrore);
                    if (!String.IsNullOrEmpty(strErrore))
                    {
                        sErrori += strErrore;
                    }
                    else
                    {
                        string sOk = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CategoriaScaricabile, new string[] { parm.Descrizione }) + Environment.NewLine + strErrore;
                        sErrori += sOk;
                    }

                }
                // This text is added only when ElencoCategorie is empty.
                if (!bFound)
                {
                    sErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NessunaCategoriaCriptata);

                }
                ClsGestioneMessaggi.GeneraErrore(this, null, sErrori, ClsStrutture.enumTipoErrore.InformazioneErrore);
            }
            prBarElaborazione.Text = " ";
            prBarElaborazione.Visible = false;
        }
        /// <summary>
        /// Updates the bar from EventArgsElaborazione. For example, a total of 10, a count of 3 and
        /// a phase text P produce "P Elaborazione  3 di 10". When the total is 0, only the phase
        /// text is shown.
        /// </summary>
        private void objUtility_ElaborazioneStato(object sender, EventArgs e)
        {
            try
            {
                // Maximum is updated before Value1 so that the new count falls within the bar's
                // range.
                if (this.prBarElaborazione.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
                {
                    this.prBarElaborazione.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
                }
                this.prBarElaborazione.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                prBarElaborazione.Text = ((EventArgsElaborazione)e).DescrizioneFase;
                if (prBarElaborazione.Maximum > 0)
                {
                    prBarElaborazione.Text += " Elaborazione  " + prBarElaborazione.Value1.ToString() + " di " + prBarElaborazione.Maximum.ToString();
                }
                // Processes pending window messages so the bar repaints during the synchronous
                // run. Other queued UI input is also handled at this point.
                Application.DoEvents();

            }
            catch (Exception)
            {
                // Any failure, including arguments of a different type, replaces the progress text
                // with a fixed notice instead of ending the run.
                this.prBarElaborazione.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
            }
        }
        #endregion
    }
}
