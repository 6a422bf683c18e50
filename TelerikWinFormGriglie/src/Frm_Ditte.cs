/*
 * Lets the user edit the list of companies (ClsDitte) in a Telerik grid and open rights and
 * association forms for the selected company. Load and ReloadGrid fetch every company into
 * lstDitte and bind that list to the grid. Cell and row validation events check code length and
 * duplicates against lstDitte, and when a modified row is left, SalvaRiga inserts or updates it.
 * The menu handlers call the save, reload, delete and rights methods; the rights actions save the
 * current row before opening their forms. Every method sets the inherited NomeMetodo before
 * building its NomeFunzione error label, so that shared field holds the last method entered.
 */
#region New Using
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using GestoreFramework;
using UtilityInterfaccia;
using Telerik.WinControls.Data;
using CodiceErrore = Utility.clsErrori.enumTipoErrore;
#endregion

namespace TelerikWinFormGriglie
{
    public partial class Frm_Ditte : UtilityInterfaccia.TelerikBase
    {
        #region Dichiarazioni
        /// <summary>
        /// Passed to GetChiamante together with each method name to build the label that tags
        /// logged errors with where they came from.
        /// </summary>
        private const String NomeClasse = "Frm_Ditte";

        /// <summary>
        /// Companies from the last successful GetDitte call. It is bound as the grid's DataSource
        /// and is the comparison set for the duplicate checks in grd_CellValidated. Each reload
        /// replaces the whole list rather than merging into it.
        /// </summary>
        List<ClsDitte> lstDitte;
        /// <summary>
        /// Stores and restores the window size for each login under the key "FORM_DITTE". It is
        /// read in Frm_Ditte_Load and written in Frm_Ditte_FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Table and category rights fetched for the current row's company and handed to
        /// Frm_DirittiGruppo. It is set to null before each fetch, so no list from an earlier
        /// company can survive a failed fetch.
        /// </summary>
        List<ClsDirittiDitta> lstDirittiDitta;
        /// <summary>
        /// Group rights fetched for the current row's company and handed to Frm_DirittiGruppiDitta.
        /// It is cleared before each fetch, the same way as lstDirittiDitta.
        /// </summary>
        List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta;
        /// <summary>
        /// Filled through the out parameter of ValidaCampoCorrente with the current row's Codice,
        /// then passed to the association form.
        /// </summary>
        private string codiceDittaCorrente;

        #endregion
        public Frm_Ditte()
        {
            // The constructor has no method name of its own, so the class name doubles as the
            // method label.
            NomeMetodo = NomeClasse;
            string NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            // An exception from InitializeComponent is logged and not rethrown. The form object is
            // still created, but some controls may not be set up.
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Eccezione nel caricamento della form:" + Environment.NewLine + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }

        #region Gestione Eventi Form
        /// <summary>
        /// Records the closing size so the next Frm_Ditte_Load can restore it. Width and Height are
        /// read before the window is destroyed.
        /// </summary>
        private void Frm_Ditte_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = NomeClasse;
            string NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Uses the same login and key that Frm_Ditte_Load reads. Changing either one on
                // only one side loses the stored size.
                rec.SetRecent(ClsFramework.Login, "FORM_DITTE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Binds the company list, restores the saved window size if one exists, and then sizes the
        /// grid columns. The column sizing runs last so it works on the columns that binding
        /// created.
        /// </summary>
        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Ditte_Load";
            string NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<ClsDitte> localDitte = new List<ClsDitte>();
                // If GetDitte returns false, lstDitte stays null and the grid stays unbound. The
                // later duplicate checks then receive a null list.
                if (new ClsDitte().GetDitte(out localDitte))
                {
                    lstDitte = localDitte;
                    ReloadGrid(grd);
                }

                int w = 0; int h = 0;
                // GetRecent returns false when nothing is stored, and the designer size of 642x266
                // is kept. When it returns true, the form is resized and re-centred, because the
                // new size would shift the old position.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DITTE", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    CenterToScreen();
                }

                ClsUtilityTelerik.ImpostaLarghezza(grd);

            }
            catch (Exception ex)
            {

                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        #endregion

        #region "RadMenu"
        /// <summary>
        /// Commits the pending cell edit, saves the current row, and closes the form only if
        /// SalvaRiga reports success. On failure the form stays open with the error already shown.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // Switching the current column away and back ends any open cell editor, so the
                // typed value is written to the row before it is saved. An exception, for example
                // from a grid with fewer than two columns, is ignored and the save still runs.
                grd.Columns[0].IsCurrent = true;
                grd.Columns[1].IsCurrent = true;
                grd.Columns[0].IsCurrent = true;
            }
            catch (Exception) { }
            if (SalvaRiga(grd.CurrentRow))
            {
                Close();
            }
        }
        /// <summary>
        /// Moves to the grid's last row and opens the editor on its first cell. The designer puts
        /// the add-new row at the bottom, so this lands on the new-row slot.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                // Throws if no row is current after the move; the catch below logs the error.
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Errore in nuova riga:" + Environment.NewLine + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Does not save directly. Moving to the next row makes the grid validate the row being
        /// left, and grd_RowValidating calls SalvaRiga when that row was modified.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                ClsWinFormGriglie.MoveCursorToNextRow(grd);


            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Errore in inserimento nuova riga" + Environment.NewLine + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Discards any unsaved grid edits by fetching the list again from storage and rebinding
        /// it.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ReloadGrid(grd);
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// All work is done in EliminaRiga. This wrapper only logs an exception from it, such as
        /// one from reading a null Codice cell.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, System.EventArgs e)
        {
            NomeMetodo = "btnEliminaRiga_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                EliminaRiga();
            }
            catch (System.Exception ex)
            {

                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }

        /// <summary>
        /// Closes without saving. FormClosed still runs, so the window size is recorded.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Opens the association form for the current row's company. The form opens only when
        /// ValidaCampoCorrente returns true and gives back the Codice.
        /// </summary>
        private void btnAssociaAnagDittaImpInf_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAssociaAnagDittaImpInf_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Frm_AssocDitteAnagImprInf frm1 = new Frm_AssocDitteAnagImprInf();
                String Errore = String.Empty;
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "Codice", out codiceDittaCorrente))
                {
                    // Errore is never reassigned after being set to empty, so this branch always
                    // opens the form.
                    if (Errore == String.Empty)
                    {
                        frm1.SetDitta(codiceDittaCorrente);
                        frm1.ShowDialog();
                        // The form is shown modally, so Dispose runs only after the user closes
                        // it.
                        frm1.Dispose();
                    }
                    else
                    {
                        #region Gestione Messaggi di Log
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, Errore, Utility.ClsStrutture.enumTipoErrore.GENERICO);
                        #endregion
                    }
                }
            }
            catch (System.Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Opens the rights form for base tables. The row is saved first inside
        /// ImpostaDirittiTabellaBase_Categorie.
        /// </summary>
        private void btnDirittiTabellaBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiTabellaBase_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaDirittiTabellaBase_Categorie(Utility.ClsStrutture.enumOggettiPerDiritti.TABELLABASE);
            }
            catch (System.Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Same path as btnDirittiTabellaBase_Click, but for categories, which changes the menu
        /// type letter sent to the rights lookup.
        /// </summary>
        private void btnDirittiCategoria_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiCategoria_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaDirittiTabellaBase_Categorie(Utility.ClsStrutture.enumOggettiPerDiritti.CATEGORIE);
            }
            catch (System.Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }

        /// <summary>
        /// Opens the group-rights form for the current row's company after saving that row.
        /// </summary>
        private void btnDirittiGruppi_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiGruppi_Click";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaDirittiGruppi_Ditte();
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        #endregion

        #region Gestione Eventi Griglia

        /// <summary>
        /// Ends any open editor, fetches all companies again, and rebinds the grid. The grid
        /// parameter is passed only to EndEditor; the fetch and binding always act on the form's
        /// grd field.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            NomeMetodo = "ReloadGrid";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            // Sits outside the try, so an exception from EndEditor reaches the caller instead of
            // being logged here.
            ClsWinFormGriglie.EndEditor(grid);
            try
            {
                List<ClsDitte> localDitte = new List<ClsDitte>();
                // On failure the previous lstDitte and binding are left as they were.
                if (new ClsDitte().GetDitte(out localDitte))
                {
                    lstDitte = localDitte;
                    grd.DataSource = lstDitte;
                    // Column settings are applied only after binding has created columns, because
                    // ImpostazioniGriglia looks up the "Codice" column by name.
                    if (grd.Columns.Count > 0)
                    {
                        ImpostazioniGriglia();
                    }
                }
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Reapplies the title and the Codice header after each bind or delete. If the "Codice"
        /// column is missing, the lookup throws and is logged as a grid setup error.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //formattazione colonne caricate
                this.Text = "GESTIONE DITTE";
                grd.Columns["Codice"].HeaderText = "Codice ditta";
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Errore in impostazione griglia" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
        }
        /// <summary>
        /// Writes one grid row to storage and returns false only when an exception was logged. A
        /// null row returns true without doing anything. For example, with Codice "D01" and no
        /// stored record, GetByPK returns null, so a new object with Codice "D01" and the row's
        /// Descrizione is passed to Insert. If "D01" already exists, the loaded record gets the new
        /// Descrizione and is passed to Update.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row)
        {
            NomeMetodo = "SalvaRiga";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    ClsDitte objDitta = new ClsDitte();
                    if (row.Cells["Codice"].Value != null)
                    {
                        // The lookup runs only when a Codice value exists. Otherwise objDitta
                        // keeps the empty new instance and goes down the Update path.
                        objDitta = objDitta.GetByPK(row.Cells["Codice"].Value);
                    }
                    bool nuovo = false;
                    if (objDitta == null)
                    {
                        nuovo = true;
                        objDitta = new ClsDitte();
                        // Runs only when GetByPK returned null, which needs a non-null Codice, so
                        // ToString here has a value.
                        objDitta.Codice = row.Cells["Codice"].Value.ToString();
                    }
                    // A null Descrizione leaves the field as loaded, or empty on a new object,
                    // instead of clearing it.
                    if (row.Cells["Descrizione"].Value != null)
                        objDitta.Descrizione = row.Cells["Descrizione"].Value.ToString();
                    if (nuovo)
                    {
                        objDitta.Insert();
                    }
                    else
                    {
                        objDitta.Update();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
                return false;
            }

        }
        /// <summary>
        /// Deletes the current company after a chain of checks, in this order: it must not be the
        /// logged-in company, it must not be linked through ClsBusDitte, the user must answer yes,
        /// and the password form must allow it. Any check that fails stops the deletion. The grid
        /// is reset to its first row at the end whether or not anything was deleted.
        /// </summary>
        private void EliminaRiga()
        {
            NomeMetodo = "EliminaRiga";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (grd.SelectedRows.Count > 0)
            {
                if (grd.CurrentRow != null)
                {
                    // The company of the current session, ClsFramework.CodiceDitta, can't be
                    // deleted. The else branch reports ERRORE_DITTA_CORRENTE with that code.
                    if (!grd.CurrentRow.Cells["Codice"].Value.ToString().Equals(ClsFramework.CodiceDitta))
                    {
                        ClsBusDitte lstDittaAssociata = ClsBusDitte.GetByDittaBed(grd.CurrentRow.Cells["Codice"].Value);

                        // A non-null result means the company is still linked. The message shows
                        // the linked DittaBusiness and AziendaBusiness values and nothing is
                        // deleted.
                        if (lstDittaAssociata != null)
                        {
                            #region Gestione Messaggi di Log
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.INFO_DITTA_IMPIEGATA, ClsStrutture.enumTipoErrore.INFORMAZIONE, lstDittaAssociata.DittaBusiness, lstDittaAssociata.AziendaBusiness);
                            #endregion
                            return;
                        }
                        else
                        {
                            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(CodiceErrore.INFO_ELIMINARE_DITTA, grd.CurrentRow.Cells["Codice"].Value.ToString()) == ClsGestioneMessaggi.DialogResultBF.Yes)
                            {
                                // A second confirmation through a password form. Only GetProcedi
                                // returning true lets the deletion continue.
                                Frm_RichiediPassword frmRP = new Frm_RichiediPassword();
                                frmRP.SetProvenienza(Utility.ClsStrutture.enumProvenienzaFormRichiestaPassword.Ditta);
                                frmRP.ShowDialog();

                                if (frmRP.GetProcedi())
                                {
                                    // Checked again because the modal dialogs above ran in
                                    // between.
                                    if (grd.CurrentRow != null)
                                    {
                                        ClsDitte ditta = new ClsDitte();
                                        if (grd.CurrentRow.Cells["Codice"].Value != null)
                                            ditta = ditta.GetByPK(grd.CurrentRow.Cells["Codice"].Value);

                                        // A null ditta means the row was never stored, so only the
                                        // grid row is removed. A stored row is removed from the
                                        // grid only after Delete succeeds.
                                        if (ditta != null)
                                        {
                                            if (ditta.Delete())
                                            {
                                                // The row is removed from the grid only after
                                                // storage confirms the delete, so grid and storage
                                                // stay in step.
                                                grd.Rows[grd.CurrentRow.Index].Delete();
                                                try
                                                {
                                                    ClsWinFormGriglie.MoveCursorToFirstRow(grd);
                                                    // ActiveEditor can be null when no cell is in edit
                                                    // mode. Any exception from these two calls is
                                                    // ignored because the deletion has already happened.
                                                    grd.ActiveEditor.EndEdit();
                                                }
                                                catch (System.Exception) { }
                                            }
                                            else
                                                #region Gestione Messaggi di Log
                                                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_DURANTE_ELIMINA, ClsStrutture.enumTipoErrore.GENERICO);
                                            #endregion
                                        }
                                        else
                                            grd.Rows[grd.CurrentRow.Index].Delete();
                                        // Rebinds lstDitte, which is not fetched again here, after
                                        // the row has been removed.
                                        grd.DataSource = lstDitte;
                                    }
                                }
                            }
                        }
                    }
                    else
                        #region Gestione Messaggi di Log
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_DITTA_CORRENTE, ClsStrutture.enumTipoErrore.GENERICO, ClsFramework.CodiceDitta);
                    #endregion
                }
            }
            // Runs on every path that reaches the end of the method, including a refused deletion,
            // so the title, header and cursor position are always reset.
            if (grd.Columns.Count > 0)
            {
                ImpostazioniGriglia();
                ClsWinFormGriglie.MoveCursorToFirstRow(grd);
            }
        }

        /// <summary>
        /// Stops edits to the Codice of any row whose code already exists in storage, so the key of
        /// a saved company can't be changed. A new row's Codice stays editable until the row is
        /// saved.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grd_CellBeginEdit";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (e.Row != null)
            {
                if (e.Row != null)
                {
                    if (e.Row != null)
                    {
                        if (e.Column.FieldName.Equals("Codice"))
                        {
                            if (e.Row.Cells["Codice"].Value != null)
                            {
                                // Does a storage lookup each time an edit of Codice starts.
                                // Descrizione is also made read-only, but only on rows where an
                                // edit of Codice was attempted.
                                if (new ClsDitte().GetByPK(e.Row.Cells["Codice"].Value) != null)
                                {
                                    e.Row.Cells["Codice"].ReadOnly = true;
                                    e.Row.Cells["Descrizione"].ReadOnly = true;
                                    e.Cancel = true;
                                }
                            }
                        }

                    }

                }

            }
        }
        /// <summary>
        /// Validates the row being left and saves it when it is valid. Each branch of the condition
        /// below requires IsModified, so an unchanged row is never saved. For a new row, an empty
        /// Codice and empty Descrizione cancel silently; an empty Codice alone, or an empty
        /// Descrizione, cancels with a message.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (e.Row != null)
            {
                // The checks below read grd.CurrentRow, while the save uses e.Row.
                grd.CurrentRow.ErrorText = string.Empty;
                e.Cancel = false;

                if ((grd.CurrentRow.DataBoundItem == null && grd.CurrentRow.IsModified) ||
                    ((grd.CurrentRow as GridViewNewRowInfo) != null && grd.CurrentRow.DataBoundItem == null && grd.CurrentRow.IsModified) ||
                    (grd.CurrentRow.DataBoundItem != null && grd.CurrentRow.IsModified))
                {
                    if (e.Row as GridViewNewRowInfo != null)
                    {
                        // A new row left with both fields empty is cancelled without a message, so
                        // leaving an untouched add-new row shows no error.
                        if (e.Row.Cells["Codice"].Value == null || e.Row.Cells["Codice"].Value.Equals(String.Empty))
                        {
                            if (e.Row.Cells["Descrizione"].Value == null || e.Row.Cells["Descrizione"].Value.Equals(String.Empty))
                            {
                                e.Cancel = true;
                                return;
                            }
                        }
                        if (e.Row.Cells["Codice"].Value == null || e.Row.Cells["Codice"].Value.Equals(String.Empty))
                        {
                            // Cancelling keeps the user on the row until a Codice is entered.
                            e.Cancel = true;
                            #region Gestione Messaggi di Log
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_CODICE, ClsStrutture.enumTipoErrore.INFORMAZIONE);
                            #endregion
                            return;
                        }
                    }

                    if (e.Row as GridViewNewRowInfo != null)
                    {
                        if (e.Row.Cells["Descrizione"].Value == null || e.Row.Cells["Descrizione"].Value.Equals(String.Empty))
                        {
                            e.Cancel = true;
                            #region Gestione Messaggi di Log
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_DESCRIZIONE, ClsStrutture.enumTipoErrore.INFORMAZIONE);
                            #endregion
                            // Reopens the Descrizione editor so the user can type the missing
                            // value at once.
                            e.Row.Cells["Descrizione"].BeginEdit();
                        }
                    }

                    if (!e.Cancel)
                    {
                        // The result of SalvaRiga is not checked. A failed save has already shown
                        // its error, and the row is not cancelled.
                        SalvaRiga(e.Row);
                    }


                }
            }
        }

        /// <summary>
        /// Runs after each cell edit. It builds a ClsDitte from the row's current Codice and
        /// Descrizione and checks it against lstDitte: first the 15-character limit on Codice, then
        /// a duplicate check for Codice, then one for Descrizione. Failures show a message and
        /// reopen the cell editor but do not cancel anything.
        /// </summary>
        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
            NomeMetodo = "grd_CellValidated";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            ClsDitte objDitta = new ClsDitte();
            if (e.Row != null)
            {
                e.Row.ErrorText = string.Empty;
                if (e.Row.Cells["Codice"].Value != null)
                    objDitta.Codice = e.Row.Cells["Codice"].Value.ToString();
                if (e.Row.Cells["Descrizione"].Value != null)
                    objDitta.Descrizione = e.Row.Cells["Descrizione"].Value.ToString();
                if (e.Column.FieldName.Equals("Codice") && e.Row.Cells["Codice"].Value != null)
                {
                    if (e.Row.Cells["Codice"].Value.ToString() != string.Empty)
                    {
                        // For example, a 16-character code triggers ERRORE_LUNGHEZZA_CODICE and
                        // reopens the Codice editor, while a 15-character code passes.
                        if (e.Row.Cells["Codice"].Value.ToString().Length > 15)
                        {
                            #region Gestione Messaggi di Log
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_LUNGHEZZA_CODICE, ClsStrutture.enumTipoErrore.INFORMAZIONE);
                            #endregion
                            e.Row.ErrorText = clsErrori.GetErrorDescription(CodiceErrore.ERRORE_LUNGHEZZA_CODICE);
                            e.Row.Cells["Codice"].BeginEdit();
                        }
                    }
                }
                // This reset clears the error text just set by the length check, so only the
                // message box and the reopened editor remain from that check.
                e.Row.ErrorText = string.Empty;
                if (e.Row != null)
                {
                    if (e.Row.Cells["Codice"].Value != null)
                    {
                        if (e.Row.IsModified && (e.Row as GridViewNewRowInfo) != null)
                        {
                            // For a modified new row, the check receives a copy of lstDitte with
                            // the candidate appended; lstDitte itself is not changed. On a match
                            // the code is blanked and its editor reopened.
                            if (objDitta.IsEsistente(new List<ClsDitte>(lstDitte) { objDitta }))
                            {
                                #region Gestione Messaggi di Log
                                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Codice esistente.", ClsStrutture.enumTipoErrore.INFORMAZIONE);
                                #endregion
                                e.Row.ErrorText = "Codice esistente.";
                                e.Row.Cells["Codice"].Value = string.Empty;
                                e.Row.Cells["Codice"].BeginEdit();
                            }
                        }
                        else
                        {
                            if (e.Row != null)
                            {
                                // For rows that are not new, the candidate is checked against
                                // lstDitte as it is. That list already holds the row's own bound
                                // item, and how IsEsistente treats that entry decides whether the
                                // message appears.
                                if (objDitta.IsEsistente(lstDitte))
                                {
                                    #region Gestione Messaggi di Log
                                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_CODICE_ESISTENTE, ClsStrutture.enumTipoErrore.INFORMAZIONE);
                                    #endregion
                                    e.Row.ErrorText = clsErrori.GetErrorDescription(CodiceErrore.ERRORE_CODICE_ESISTENTE);
                                    e.Row.Cells["Codice"].BeginEdit();
                                }
                            }
                        }
                    }
                }
                // Clears the error text again before the Descrizione checks, so ErrorText set by
                // the code checks does not carry over.
                e.Row.ErrorText = string.Empty;
                if (e.Row != null)
                {
                    if (e.Row.Cells["Descrizione"].Value != null)
                    {
                        if (e.Row.IsModified && (e.Row as GridViewNewRowInfo) != null)
                        {
                            // Both branches call IsEsistente on lstDitte with the same object as
                            // the code checks. Only the new-row branch returns right after the
                            // message.
                            if (objDitta.IsEsistente(lstDitte))
                            {
                                #region Gestione Messaggi di Log
                                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_DESCRIZIONE_ESISTENTE, ClsStrutture.enumTipoErrore.INFORMAZIONE);
                                #endregion
                                e.Row.ErrorText = clsErrori.GetErrorDescription(CodiceErrore.ERRORE_DESCRIZIONE_ESISTENTE);
                                e.Row.Cells["Descrizione"].BeginEdit();
                                return;
                            }
                        }
                        else
                        {
                            if (e.Row != null)
                            {
                                if (objDitta.IsEsistente(lstDitte))
                                {
                                    #region Gestione Messaggi di Log
                                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_DESCRIZIONE_ESISTENTE, ClsStrutture.enumTipoErrore.INFORMAZIONE);
                                    #endregion
                                    e.Row.ErrorText = clsErrori.GetErrorDescription(CodiceErrore.ERRORE_DESCRIZIONE_ESISTENTE);
                                    e.Row.Cells["Descrizione"].BeginEdit();
                                }
                            }
                        }
                    }
                }

            }
        }
        #endregion

        #region Gestione Sicurezza
        /// <summary>
        /// Saves the current row, then opens the group-rights form for its company. It returns
        /// false without opening anything when the current row is the add-new row or the save
        /// fails. An exception is logged, and procedi stays true.
        /// </summary>
        private bool ImpostaDirittiGruppi_Ditte()
        {
            NomeMetodo = "ImpostaDirittiGruppi_Ditte";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            bool procedi = true;
            try
            {
                // A row that is still being added has no stored company to attach rights to, so
                // the method stops here.
                if (grd.CurrentRow as GridViewNewRowInfo != null)
                {
                    procedi = false;
                    return procedi;
                }
                else
                {
                    if (!SalvaRiga(grd.CurrentRow))
                    {
                        procedi = false;
                        #region Gestione Messaggi di Log
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_IN_SALVATAGGIO_RIGA, ClsStrutture.enumTipoErrore.GENERICO);
                        #endregion
                        return procedi;
                    }
                }
                lstDirittiGruppiDitta = null;
                // A null current row passes the checks above because SalvaRiga returns true for
                // null. It throws here, and the catch below logs the exception.
                lstDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaDitta(grd.CurrentRow.Cells["Codice"].Value.ToString());
                Frm_DirittiGruppiDitta frm1 = new Frm_DirittiGruppiDitta();
                frm1.Provenienza(Utility.ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.DITTE);
                frm1.PassaCodiceDitta(grd.CurrentRow.Cells["Codice"].Value.ToString());
                frm1.SetListaDirittiGruppiDitta(lstDirittiGruppiDitta);
                // The form is modal, so the list and code passed to it stay fixed while it is
                // open.
                frm1.ShowDialog();
                frm1.Dispose();

            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Si è verificata la seguente eccezione nella routine di lancio form impostazione diritti gruppo su tabella di base, categorie o fascicoli:" + Environment.NewLine + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
            return procedi;
        }
        /// <summary>
        /// Shared by the base-table and category buttons. It saves the current row, maps the
        /// requested object type to a menu letter, fetches that company's rights for the letter,
        /// and shows Frm_DirittiGruppo. It returns false when the current row is new or the save
        /// fails.
        /// </summary>
        private bool ImpostaDirittiTabellaBase_Categorie(Utility.ClsStrutture.enumOggettiPerDiritti enumOggettiPerDiritti)
        {
            NomeMetodo = "ImpostaDirittiTabellaBase_Categorie";
            String NomeFunzione = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            bool procedi = true;
            try
            {
                if (grd.CurrentRow as GridViewNewRowInfo != null)
                {
                    procedi = false;
                    return procedi;
                }
                else
                {
                    if (!SalvaRiga(grd.CurrentRow))
                    {
                        procedi = false;
                        #region Gestione Messaggi di Log
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, CodiceErrore.ERRORE_IN_SALVATAGGIO_RIGA, ClsStrutture.enumTipoErrore.GENERICO);
                        #endregion
                        return procedi;
                    }
                }
                // Maps TABELLABASE to "T", CATEGORIE to "C" and FASCICOLI to "F". Any other value
                // leaves the empty string for the lookup.
                string tipiMenu = String.Empty;
                if (enumOggettiPerDiritti.Equals(Utility.ClsStrutture.enumOggettiPerDiritti.TABELLABASE))
                {
                    tipiMenu = "T";
                }
                else if (enumOggettiPerDiritti.Equals(Utility.ClsStrutture.enumOggettiPerDiritti.CATEGORIE))
                {
                    tipiMenu = "C";
                }
                else if (enumOggettiPerDiritti.Equals(Utility.ClsStrutture.enumOggettiPerDiritti.FASCICOLI))
                {
                    tipiMenu = "F";
                }
                lstDirittiDitta = null;
                // Sets a static field on ClsDirittiDitta to this form before the static fetch, so
                // the setting is shared by every caller of that class.
                ClsDirittiDitta.senderStatico = this;
                lstDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaDitta(grd.CurrentRow.Cells["Codice"].Value.ToString(), tipiMenu);
                Frm_DirittiGruppo frm1 = new Frm_DirittiGruppo();
                frm1.SetProvenienza(Utility.ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DITTA);
                frm1.SetCodiceDitta(grd.CurrentRow.Cells["Codice"].Value.ToString());
                frm1.SetListaDirittiDitta(lstDirittiDitta);
                // The same enum value that chose the menu letter is passed on, so the form's mode
                // matches the fetched list.
                frm1.SetTipoGestione(enumOggettiPerDiritti);
                frm1.ShowDialog();
                frm1.Dispose();

            }
            catch (Exception ex)
            {
                #region Gestione Messaggi di Log
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Si è verificata la seguente eccezione nella routine di lancio form impostazione diritti gruppo su tabella di base, categorie o fascicoli:" + Environment.NewLine + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.GENERICO);
                #endregion
            }
            return procedi;
        }
        #endregion
    }
}
