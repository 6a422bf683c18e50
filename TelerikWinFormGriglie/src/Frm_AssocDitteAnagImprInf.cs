/*
 * Lets the user edit, for one ditta code, the list of its associations with anagrafe ditte entries
 * used for impronta informatica. The caller sets the code with SetDitta before the form loads.
 * Load then fetches the associations into lstAssociazione, binds them to the grid through
 * ReloadGrid (SetPreferences then BindToCustomObjects), and restores the saved window size. Grid
 * edits act on that in-memory list. Salva hands the whole list and the code to SetAssociazione.
 * Cell validation rejects a combo value already used by another row and keeps a single row marked
 * Predefinito.
 */
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using TelerikWinFormGriglie;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// CLASSE DI TIPO FORM PER L'ASSOCIAZIONE DELLE DITTE CON LE ANAGRAFI DITTE PER IMPRONTA INFORMATICA
    /// </summary>
    public partial class Frm_AssocDitteAnagImprInf : TelerikBase
    {

        #region COSTANTI
        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to build the caller string passed to every
        /// error message.
        /// </summary>
        private const string NomeClasse = "Frm_AssocDitteAnagImprInf";
        #endregion

        #region VARIABILI
        /// <summary>
        /// Used as the grid DataSource, so rows added, edited or deleted in the grid act on this
        /// list, which Salva later persists as a whole.
        /// </summary>
        private List<ClsImprontaInfDitteBFDitteImpronta> lstAssociazione;
        /// <summary>
        /// Stores and restores the window width and height for the logged-in user.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Used to load, display and save the associations; it must be set before Load runs.
        /// </summary>
        private string codDitta;
        #endregion

        #region SETTER
        /// <summary>
        /// Call before the form is shown, since Load reads codDitta immediately.
        /// </summary>
        public void SetDitta(string CodiceDitta)
        {
            this.codDitta = CodiceDitta;
        }

        /// <summary>
        /// Load assigns lstAssociazione through an out parameter, so a list set here is replaced
        /// when the form loads.
        /// </summary>
        public void SetListaAssociazioneGruppoUtenti(List<ClsImprontaInfDitteBFDitteImpronta> listaAssociazione)
        {
            lstAssociazione = listaAssociazione;
        }
        #endregion

        #region COSTRUTTORI
        /// <summary>
        /// COSTRUTTORE DELLA CLASSE GRIGLIA
        /// </summary>
        public Frm_AssocDitteAnagImprInf()
        {
            // The constructor reports under the class name, because no method name applies yet.
            this.NomeMetodo = NomeClasse;
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                // A failure while building the controls is shown as a blocking error instead of
                // propagating to the caller.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }
        #endregion

        #region EVENTI

        /// <summary>
        /// EVENTO AL CHIUDERSI DEL FORM PER SALVARE DIMENSIONI
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_AssocDitteAnagImprInf_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "Frm_AssocDitteAnagImprInf_FormClosed";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // Load reads the same key, so the two strings must stay equal for the size to be
            // restored.
            rec.SetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", this.Width, this.Height);
        }

        /// <summary>
        /// EVENTO DI CARICAMENTO DEL FORM
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_AssocDitteAnagImprInf_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "Frm_AssocDitteAnagImprInf_Load";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The designer disables txt, so the code is display only.
                txt.Text = codDitta;
                ClsImprontaInfDitteBFDitteImpronta objAssociazione = new ClsImprontaInfDitteBFDitteImpronta();

                // The out parameter assigns lstAssociazione even when the call returns false, but
                // the grid is bound only on true and otherwise stays empty.
                if (objAssociazione.GetAssociazione(codDitta, out this.lstAssociazione))
                {
                    ReloadGrid();
                }

                int larghezza, altezza;
                // The size is applied only when a saved record exists, and the form is re-centred
                // after resizing so it stays on screen.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", out larghezza, out altezza))
                {
                    this.Width = larghezza;
                    this.Height = altezza;
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }

        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // The form closes only on a successful save; on failure it stays open with the edits
            // intact.
            if (Salva())
            {
                this.Close();
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnNuovaRiga_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Set cursore sull'ultima riga vuota
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                //Inizio ad editare immediatamente la prima colonna
                this.grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// EVENTO DEL PULSANTE RIPRISTINA
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // This has an effect only while a cell is being edited; see AnnullaModifiche.
            AnnullaModifiche(this.grd);
        }

        /// <summary>
        /// EVENTO DEL PULSANTE ELIMINA RIGA
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Exactly one selected row and a current row are required before the yes/no
            // confirmation is asked; EliminaRiga repeats the same check.
            if (this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null)
            {
                if (clsMessaggioCustom.show(Utility.clsErrori.enumTipoErrore.Response879, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    EliminaRiga();
                }
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion

        #region METODI

        /// <summary>
        /// METODO PER RICARICARE IL GRID CON I DATI
        /// </summary>
        public void ReloadGrid()
        {
            this.NomeMetodo = "ReloadGrid";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Grid preferences are applied before the data is rebound on every reload.
                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void SetPreferences()
        {
            this.NomeMetodo = "SetPreferences";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
                this.grd.ShowGroupPanel = false;
                this.grd.MasterTemplate.EnableGrouping = false;
                this.grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void BindToCustomObjects()
        {
            this.NomeMetodo = "BindToCustomObjects";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The casts depend on the designer column names; a renamed or retyped column makes
                // this fail and report a blocking error.
                Telerik.WinControls.UI.GridViewCheckBoxColumn predefinito = (Telerik.WinControls.UI.GridViewCheckBoxColumn)this.grd.Columns["Predefinito"];
                Telerik.WinControls.UI.GridViewComboBoxColumn anagDitta = (Telerik.WinControls.UI.GridViewComboBoxColumn)this.grd.Columns["CodiceAnagrafeDittaImprInf"];

                // The combo column gets its lookup source before the grid is bound, so stored
                // Codice values are shown with their Descrizione.
                ClsASImprontaInfAnagrafiDitte_Collection supporto = ClsASImprontaInfAnagrafiDitte.GetAllCollection();
                anagDitta.DataSource = supporto;

                // With auto-generation on, the grid may add columns for properties of the bound
                // type beyond the three defined in the designer.
                this.grd.MasterTemplate.AutoGenerateColumns = true;

                this.grd.DataSource = lstAssociazione;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// METODO PER ANNULLARE LE MODIFIE DELLE RIGHE NELLA GRIGLIA
        /// </summary>
        /// <param name="grid"></param>
        public void AnnullaModifiche(Telerik.WinControls.UI.RadGridView grid)
        {
            // Only an edit in progress is cancelled. The reload rebinds the in-memory list, not
            // the database, so row changes already committed to the list remain. Selection then
            // moves one row up.
            if (grid.IsInEditMode)
            {
                grid.CancelEdit();
                this.ReloadGrid();
                grid.GridNavigator.SelectPreviousRow(1);
            }
        }

        /// <summary>
        /// METODO CHE SALVA NEL DB LE AZIONI EFFETTUATE NELLA GRIGLIA
        /// </summary>
        /// <returns></returns>
        private bool Salva()
        {
            bool blnRit = false;
            this.NomeMetodo = "Salva";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Ending the edit first commits a cell still open in the editor to
                // lstAssociazione; without it, the last typed value would not be saved.
                grd.EndEdit();

                ClsImprontaInfDitteBFDitteImpronta objAssociazione = new ClsImprontaInfDitteBFDitteImpronta();

                // Failure here returns false without a message of its own, so any notice must come
                // from SetAssociazione.
                if (!objAssociazione.SetAssociazione(this.lstAssociazione, codDitta))
                    return false;

                blnRit = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                // An exception counts as a failed save, so Salva ed esci keeps the form open.
                blnRit = false;
            }

            return blnRit;
        }

        /// <summary>
        /// METODO PER ELIMINARE LA RIGA SELEZIONATA NEL GRID
        /// </summary>
        private void EliminaRiga()
        {
            if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
            {
                // Deleting the grid row removes the item from the bound list. The database changes
                // only when Salva runs.
                grd.Rows[grd.CurrentRow.Index].Delete();
                ReloadGrid();
            }
        }
        #endregion

        private void grd_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            NomeMetodo = "grd_CellValidating";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A null value skips both checks and is accepted.
                if (e.Value == null)
                    return;

                if (e.Column.Name == "Predefinito")
                {
                    // Checking a row here clears Predefinito on every other row.
                    ValidaPredefinito(e.Value, e.RowIndex);
                }

                if (e.Column.Name == "CodiceAnagrafeDittaImprInf")
                {
                    // For example, if row 2 chooses a code already held by row 0, a warning is
                    // shown and Cancel keeps the cell in edit with the value rejected. Values are
                    // compared as strings, and the row being edited is skipped.
                    for (int i = 0; i < lstAssociazione.Count; i++)
                    {
                        if (i != e.RowIndex && string.Equals(Convert.ToString(lstAssociazione[i].CodiceAnagrafeDittaImprInf), Convert.ToString(e.Value)))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Response86, Utility.ClsStrutture.enumTipoErrore.Avviso);
                            e.Cancel = true;
                            return;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void ValidaPredefinito(object Value, int RowIndex)
        {
            NomeMetodo = "ValidaPredefinito";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (Value == null)
                    return;
                // A blank value is ignored before Convert.ToBoolean, which would throw on an empty
                // string.
                if (Value.ToString().Trim().Length == 0)
                    return;

                // Only a true value triggers the reset. With rows 0, 1 and 2 and row 1 checked,
                // rows 0 and 2 are set Off, so at most one row stays predefinito; unchecking
                // changes no other row.
                if (Convert.ToBoolean(Value))
                {
                    for (int i = 0; i < grd.Rows.Count; i++)
                    {
                        if (i != RowIndex)
                            grd.Rows[i].Cells["Predefinito"].Value = Telerik.WinControls.Enumerations.ToggleState.Off;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void grd_CellClick(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            // A click runs the same exclusivity rule with the value the cell holds at click time,
            // in addition to the check made during validation.
            if (e.Column.Name == "Predefinito")
                ValidaPredefinito(e.Value, e.RowIndex);
        }

        private void Frm_AssocDitteAnagImprInf_FormClosing(object sender, FormClosingEventArgs e)
        {

        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "SalvaRiga";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves without closing. The result is ignored here, since a failure is reported
                // inside Salva or SetAssociazione.
                Salva();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }
    }
}
