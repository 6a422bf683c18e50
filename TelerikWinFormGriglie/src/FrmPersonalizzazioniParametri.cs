/*
 * Lets the user view and edit parameter values filtered by company (ditta), user and parameter,
 * using three drop-down filters above an editable grid. LoadCombo fills the filters, and
 * LoadGriglia then rebinds the grid's combo columns and loads the values matching the current
 * filter selections. Changing any filter reloads the grid, first offering to save when
 * bEffettuateModifiche is set. Salva passes every grid row to SalvaRiga, which validates the bound
 * object and inserts or updates it, and reports the failing rows together. The window size is
 * restored per login on Load and stored again on close.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class FrmPersonalizzazioniParametri : TelerikBase
    {
        /// <summary>
        /// Paired with NomeMetodo in GetChiamante to build the function name passed to error
        /// reporting.
        /// </summary>
        const string NomeClasse = "FrmPersonalizzazioniParametri";

        /// <summary>
        /// Stores and reads this form's width and height per login, under the key
        /// "FORM_PERSONALIZZAZIONI_PARAMETRI".
        /// </summary>
        public GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();
        /// <summary>
        /// Unsaved-changes flag: cleared by LoadGriglia and by a fully successful Salva, set again
        /// when any row fails to save; ddlFiltro_SelectedIndexChanged checks it before reloading.
        /// </summary>
        bool bEffettuateModifiche;
        /// <summary>
        /// Collection bound to the grid; LoadGriglia replaces it on every reload.
        /// </summary>
        GestoreFramework.ClsElencoParametriValori_Collection objCorrente = new GestoreFramework.ClsElencoParametriValori_Collection();
        private BindingList<GestoreFramework.ClsElencoParametriValori> lstObject;
        /// <summary>
        /// Starts true; LoadCombo clears it while rebinding the filters so their
        /// SelectedIndexChanged events do not reload the grid.
        /// </summary>
        private bool bLoadGriglia = true;
        
        public FrmPersonalizzazioniParametri()
        {
            NomeMetodo = NomeClasse; string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void LoadCombo()
        {
            // Assigning DataSource and SelectedValue below raises SelectedIndexChanged; with this
            // false the handler skips LoadGriglia until all three filters have data, and Load
            // calls LoadGriglia itself afterwards.
            bLoadGriglia = false;

            List<GestoreFramework.ClsUtenti> elenco_utenti;
            GestoreFramework.ClsUtenti.GetUtenti(out elenco_utenti);
            BindingList<GestoreFramework.ClsUtenti> clsStrutturaBinding = new BindingList<GestoreFramework.ClsUtenti>(elenco_utenti);
            // A "*" entry and an empty entry are appended after the loaded users; the empty one is
            // selected below.
            GestoreFramework.ClsUtenti riga_vuota = new GestoreFramework.ClsUtenti();
            riga_vuota.Login = "*";
            elenco_utenti.Add(riga_vuota);
            GestoreFramework.ClsUtenti riga_vuota2 = new GestoreFramework.ClsUtenti();
            riga_vuota2.Login = "";
            elenco_utenti.Add(riga_vuota2);
            ddlUtente.ValueMember = "login";
            ddlUtente.DisplayMember = "login";
            ddlUtente.DataSource = elenco_utenti;
            // Selects the appended empty entry, so the first LoadGriglia passes "" as the user
            // filter.
            ddlUtente.SelectedValue = "";


            List<GestoreFramework.ClsDitte> elenco_ditte;
            new GestoreFramework.ClsDitte().GetDitte(out elenco_ditte);

            // Ditte get the same "*" and empty entries, with Codice and Descrizione both set so
            // the entries also have display text.
            GestoreFramework.ClsDitte riga_vuota_ditte = new GestoreFramework.ClsDitte();
            riga_vuota_ditte.Codice = "*";
            riga_vuota_ditte.Descrizione = "*";
            elenco_ditte.Add(riga_vuota_ditte);
            GestoreFramework.ClsDitte ditta_vuota = new GestoreFramework.ClsDitte();
            ditta_vuota.Codice = "";
            ditta_vuota.Descrizione = "";
            elenco_ditte.Add(ditta_vuota);
            BindingList<GestoreFramework.ClsDitte> elenco_ditte_binding = new BindingList<GestoreFramework.ClsDitte>(elenco_ditte);
            ddlDitta.ValueMember = "Codice";
            ddlDitta.DisplayMember = "Descrizione";

            ddlDitta.DataSource = elenco_ditte;
            // Matches the empty entry's Codice, so the company filter starts as "".
            ddlDitta.SelectedValue = "";

            GestoreFramework.ClsElencoParametri_Collection elenco_parametri = GestoreFramework.ClsElencoParametri.GetAll();
            // One empty parameter with IdParametro 0 is appended and selected, so LoadGriglia
            // first parses "0" into idP = 0.
            GestoreFramework.ClsElencoParametri parametroVuoto = new GestoreFramework.ClsElencoParametri();
            parametroVuoto.DescrizioneParametro = "";
            parametroVuoto.IdParametro = 0;
            elenco_parametri.Add(parametroVuoto);

            ddlParametro.DisplayMember = "DescrizioneParametro";
            ddlParametro.ValueMember = "IdParametro";

            ddlParametro.DataSource = elenco_parametri;
            ddlParametro.SelectedValue = 0;
            
            // Reloads are allowed again only after all three filters have a selection, because
            // LoadGriglia calls ToString on each SelectedValue.
            bLoadGriglia = true;

            ddlUtente.Enabled = true;
            grd.Enabled = true;
            // For non-administrators the user filter and the grid are disabled; the company and
            // parameter filters stay enabled.
            if (!GestoreFramework.ClsFramework.IsAmministratore)
            {
                ddlUtente.Enabled = false;
                grd.Enabled = false;
            }
        }

        private void FrmPersonalizzazioniParametri_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_DataEntry_Load"; string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // LoadCombo must run first: LoadGriglia reads the three filters' selected values.
                LoadCombo();
                LoadGriglia();

                int recentW, recentH;
                // Size is applied and the form re-centred only when GetRecent returns true.
                if (this.rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_PERSONALIZZAZIONI_PARAMETRI", out recentW, out recentH))
                {
                    this.Width = recentW;
                    this.Height = recentH;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void FrmPersonalizzazioniParametri_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_FE_DataEntry_FormClosed"; string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Written under the same key that Load reads back.
                this.rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_PERSONALIZZAZIONI_PARAMETRI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
            }
        }
        
        /// <summary>
        /// Marks the form modified when the trimmed old and new texts differ, or when exactly one
        /// of the two is null; e.g. "abc" to "abc " does not count, null to "" does. Any exception
        /// is swallowed.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.OldValue != null && e.Value != null && e.OldValue.ToString().Trim() != e.Value.ToString().Trim())
                {
                    this.bEffettuateModifiche = true;
                }

                if ((e.OldValue == null) != (e.Value == null))
                {
                    this.bEffettuateModifiche = true;
                }
            }
            catch (Exception)
            {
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

        private bool Salva()
        {
            radMenu.Focus();
            NomeMetodo = "Salva";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string resSalvataggio = string.Empty;
                bool risultato = false;
                string listRes = "";
                // Every row is attempted even after a failure; each failure adds a line with the
                // 1-based row number, e.g. row.Index 2 gives "Riga 3: " plus the SalvaRiga
                // message. risultato becomes true on the first failure.
                foreach (GridViewRowInfo row in this.grd.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out resSalvataggio))
                    {
                        listRes += "Riga " + (row.Index + 1).ToString() + ": " + resSalvataggio + System.Environment.NewLine;

                        risultato = true;
                    }
                }

                // On any failure the modified flag stays set so a later filter change still
                // prompts, and false stops btnSalvaEsci from closing and ddlFiltro from reloading.
                if (risultato)
                {
                    this.bEffettuateModifiche = true;
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, listRes, Utility.ClsStrutture.enumTipoErrore.Avviso);
                    return false;
                }

                this.bEffettuateModifiche = false;
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Salvataggio effettuato.", Utility.ClsStrutture.enumTipoErrore.Avviso);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Returns true only when the row's bound object passes Valida and its Insert or Update
        /// succeeds. strErrore receives the Valida message or the exception text; a null row
        /// returns false with an empty message.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    GestoreFramework.ClsElencoParametriValori parametroValore = (GestoreFramework.ClsElencoParametriValori)row.DataBoundItem;

                    if (parametroValore == null)
                    {
                        strErrore = "Nessun oggetto da salvare";
                    }
                    else
                    {
                        bool bValida = parametroValore.Valida(out strErrore);
                        if (!bValida)
                        {
                            return false;
                        }

                        if (parametroValore.IsNew)
                        {
                            if (parametroValore.Insert())
                            {
                                // Cleared so the next Salva updates this object instead of
                                // inserting it again.
                                parametroValore.IsNew = false;
                                return true;
                            }

                            return false;
                        }
                        return parametroValore.Update();
                    }
                }

                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }
        
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaEsci_Click"; string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The form closes only when every row saved; otherwise Salva has already shown the
                // per-row errors.
                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }
        
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click"; string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Needs a CurrentRow after the move; if there is none, the exception is reported
                // as Bloccante.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                this.grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Answering No keeps the grid as it is; otherwise LoadGriglia reloads from storage,
            // dropping unsaved edits and clearing the modified flag.
            if ((GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF)
                clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.MSG_CONFERMA_RIPRISTINO_RIGA) ==
                                            ClsGestioneMessaggi.DialogResultBF.No)
            {
                return;
            }

            LoadGriglia();
        }
        
        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnElimina_Click"; string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                // Only the current row is passed, even though the grid allows multiple selection.
                if (!EliminaRiga(this.grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Cancellazione non effettuata - " + strErrore, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Rebuilds the data sources of the grid's three combo columns on every LoadGriglia. Users
        /// and ditte get a "*" entry but, unlike the filters, no empty entry; parameters come from
        /// GetAll with nothing added.
        /// </summary>
        private void LoadColonne()
        {
            // "ddlUtente", "ddlDitta" and "ddlParametro" here are the grid column names set in the
            // designer, not the filter drop-downs with the same field names.
            GridViewComboBoxColumn cmbUtente = (GridViewComboBoxColumn)this.grd.Columns["ddlUtente"];
            List<GestoreFramework.ClsUtenti> elenco_utenti;
            GestoreFramework.ClsUtenti.GetUtenti(out elenco_utenti);
            BindingList<GestoreFramework.ClsUtenti> clsStrutturaBinding = new BindingList<GestoreFramework.ClsUtenti>(elenco_utenti);
            GestoreFramework.ClsUtenti riga_vuota = new GestoreFramework.ClsUtenti();
            riga_vuota.Login = "*";
            elenco_utenti.Add(riga_vuota);
            cmbUtente.DataSource = elenco_utenti;

            GridViewComboBoxColumn cmbDitta = (GridViewComboBoxColumn)this.grd.Columns["ddlDitta"];

            List<GestoreFramework.ClsDitte> elenco_ditte_oggetto;
            new GestoreFramework.ClsDitte().GetDitte(out elenco_ditte_oggetto);

            GestoreFramework.ClsDitte riga_vuota_ditte = new GestoreFramework.ClsDitte();
            riga_vuota_ditte.Codice = "*";
            riga_vuota_ditte.Descrizione = "*";
            elenco_ditte_oggetto.Add(riga_vuota_ditte);
            cmbDitta.DataSource = elenco_ditte_oggetto;
            
            GridViewComboBoxColumn ddlParametro = (GridViewComboBoxColumn)this.grd.Columns["ddlParametro"];
            ddlParametro.DataSource = GestoreFramework.ClsElencoParametri.GetAll();            
        }
        
        private void LoadGriglia()
        {
            this.bEffettuateModifiche = false;
                        
            this.LoadColonne();
            int idP = 0;
            // TryParse leaves idP at 0 when the selected value is not an integer; ToString
            // requires each filter to have a selection.
            int.TryParse(ddlParametro.SelectedValue.ToString(), out idP);
            // Filters are passed as company code, user login and parameter id; the result replaces
            // objCorrente and becomes the grid's data source.
            objCorrente = GestoreFramework.ClsElencoParametriValori.GetAllByFiltri(ddlDitta.SelectedValue.ToString(), 
                ddlUtente.SelectedValue.ToString(), idP);
            this.grd.DataSource = objCorrente;
        }
        
        /// <summary>
        /// Rows with IdParametriValori 0 are removed from the grid only; stored rows are removed
        /// from the grid only when Delete does not return -1. The method returns false only when an
        /// exception occurs, so a null row, a null item or a Delete result of -1 all return true.
        /// </summary>
        private bool EliminaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    GestoreFramework.ClsElencoParametriValori parametroValore = (GestoreFramework.ClsElencoParametriValori)row.DataBoundItem;
                    if (parametroValore != null)
                    {
                        if (parametroValore.IdParametriValori == 0)
                        {
                            row.Delete();
                        }
                        else
                        {
                            if (parametroValore.Delete() != -1)
                            {
                                row.Delete();
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Shared by the three filters. With unsaved changes, Yes saves first and aborts the reload
        /// if any row fails, keeping the edited grid; No reloads and discards the edits.
        /// </summary>
        private void ddlFiltro_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (this.bLoadGriglia)
            {
                if (bEffettuateModifiche)
                {
                    if (clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.MSG_ANNULLA_SALVATAGGIO) ==
                    ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        if (!Salva())
                        {
                            return;
                        }
                    }

                }
                LoadGriglia();
            }
        }
    }
}
