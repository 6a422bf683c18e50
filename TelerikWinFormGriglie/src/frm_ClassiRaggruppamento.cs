/*
 * Loads every grouping class into a collection and binds it to the grid, whose columns are
 * generated from the item type, so the user edits rows in place. Cell handlers keep an existing
 * row's Codice read-only, reject a Codice already in the collection and reject any value
 * containing "|". Saving walks the grid rows through SalvaRiga, which updates classes linked to a
 * category or lot and deletes then reinserts the others; deletion refuses linked classes. The
 * window size is read from ClsRecent on Load and written back on FormClosed. Most methods assign
 * NomeMetodo before calling GetChiamante and send caught exceptions to GeneraErrore instead of
 * rethrowing them.
 */
using System;
using System.Linq;
using System.Collections.Generic;

using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI;
//
// Framework si trova nella dll GestoreBF. Il tipo di classe Framework punta al file delle definizioni BF.Iperfile definito nel file di configurazione
//
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using static GestoreMessaggi.ClsGestioneMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class frm_ClassiRaggruppamento : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Class part of the call chain passed to GetChiamante; the constructor also uses it as its
        /// method name.
        /// </summary>
        private const String NomeClasse = "frm_ClassiRaggruppamento";
        /// <summary>
        /// The grid's data source, replaced on each ReloadGrid. CellValidating searches this same
        /// list for duplicate codes. It starts as an empty collection, so that search still works
        /// if the first load fails.
        /// </summary>
        private ClsClassiRaggruppamento_Collection collClassiRaggruppamento = new ClsClassiRaggruppamento_Collection();
        /// <summary>
        /// Stores and restores the form's width and height per login under the key
        /// FORM_CLASSI_RAGGRUPPAMENTO.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #region initializing

        /// <summary>
        /// InitializeComponent must run before ReloadGrid because grd is created there. Any
        /// exception is reported as critical and swallowed, so the form is still constructed even
        /// with an empty or unbound grid.
        /// </summary>
        public frm_ClassiRaggruppamento()
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = NomeClasse;
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                
                this.InitializeComponent();
                this.ReloadGrid();
                
                //
                // Selezione l'ultima riga nel caso in cui in griglia ci siano righe al caricamento
                //
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// Recupera tutte le classi di raggruppamento e ricarica la griglia
        /// </summary>
        public void ReloadGrid()
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "ReloadGrid";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A fresh collection replaces the old one, so every unsaved edit on every row is
                // discarded; btnAnnullaRiga relies on this to restore data.
                collClassiRaggruppamento = ClsClassiRaggruppamento.GetAllCollection();

                // Grid preferences are set before binding, so the generated columns follow the
                // Fill sizing mode.
                this.SetPreferences();
                this.BindToCustomObjects();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// Imposta le vista e le funzionalità del controllo griglia
        /// </summary>
        private void SetPreferences()
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "SetPreferences";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                // Grouping is off and its panel is hidden, so the grid shows a flat list of
                // classes.
                this.grd.ShowGroupPanel = false;
                this.grd.MasterTemplate.EnableGrouping = false;
                this.grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        #endregion initializing

        #region data binding methods

        /// <summary>
        /// Binds the RadGridView instance to custom data objects.
        /// </summary>
        private void BindToCustomObjects()
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "BindToCustomObjects";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Columns are generated from the bound item's properties; the handlers below look
                // columns up by the name Codice.
                this.grd.MasterTemplate.AutoGenerateColumns = true;
               
                this.grd.DataSource = collClassiRaggruppamento;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }
        #endregion data binding methods

        #region Eventi Griglia

        /// <summary>
        /// Cancels editing of the Codice column on a row that already has a bound item, so codes of
        /// existing classes stay fixed. A row being added has no bound item yet, so its code can
        /// still be typed.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "grd_CellBeginEdit";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Column.Name == "Codice")
                {
                    if (this.grd.MasterView.CurrentRow != null)
                    {
                        // A null DataBoundItem casts to null without error; a bound item of
                        // another type would throw and be reported through the catch.
                        if ((ClsClassiRaggruppamento)this.grd.MasterView.CurrentRow.DataBoundItem != null)
                        {
                            e.Cancel = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// Leaves the edit unchecked when the row, the column or the cell's stored value is null.
        /// Otherwise it applies the duplicate-code check to Codice and the "|" check to every
        /// column.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "grd_CellBeginEdit";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Row == null) return;

                if (e.Column == null) return;

                if (e.Row.Cells[e.Column.Name].Value == null) return;

                // Both sides are compared as strings, so a null old value counts as "". Example:
                // changing "A01" to "A01" skips the search, while changing it to "B02" runs it.
                if (e.Column.Name == "Codice" && Convert.ToString(e.OldValue) != Convert.ToString(e.Value)){ 
                
                    // The match is exact and case-sensitive. It covers every loaded item,
                    // including rows added in this session, which are in the bound collection.
                    List<ClsClassiRaggruppamento> rowsCodice = collClassiRaggruppamento.FindAll(x => x.Codice == Convert.ToString(e.Value));
                    if (rowsCodice != null && rowsCodice.Count > 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_CONTROLLO_CLASSE_DUPLICATION, Utility.ClsStrutture.enumTipoErrore.CRITICO,  new string[1] {Convert.ToString(e.Value) });
                        // The old value is put back in the cell before the change is rejected.
                        e.Row.Cells[e.Column.Name].Value = e.OldValue;
                        e.Cancel = true;
                        return;
                    }
                }

                // Any value containing the pipe, for example "AB|C", is rejected in whatever
                // column it is typed.
                if (Convert.ToString(e.Value).Contains("|"))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_CONTROLLO_CLASSE_CARATTERI_ERRATI, Utility.ClsStrutture.enumTipoErrore.CRITICO, new string[1] { "|" });
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        #endregion

        /// <summary>
        /// Moves the cursor with MoveCursorToLastRow, then opens the first cell of the current row
        /// for editing. If there is no current row, the resulting exception is reported rather than
        /// thrown.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "btnNuovaRiga_Click";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                this.grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// Restores by reloading the whole collection, so changes on all rows are lost, not just
        /// those on the current one.
        /// </summary>
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "btnAnnullaRiga_Click";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.ReloadGrid();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// The selection count is only a guard. EliminaRigheSelezionate then works on the current
        /// row alone.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "EliminaRigheSelezionate";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.grd.SelectedRows.Count > 0)
                {
                    this.EliminaRigheSelezionate();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        private void EliminaRigheSelezionate()
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "EliminaRigheSelezionate";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    ClsClassiRaggruppamento classe = (ClsClassiRaggruppamento)this.grd.MasterView.CurrentRow.DataBoundItem;

                    if (classe != null)
                    {
                        //Controllo se è associata
                        if (classe.IsInCategoria() || classe.IsInLotto())
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, StrChiamate,clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_NON_ELIMINABILE, classe.Codice), Utility.ClsStrutture.enumTipoErrore.CRITICO);
                        }
                        else
                        {
                            //chiedo se si vuole eliminare
                            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_CONFERMA_ELIMINAZIONE) == DialogResultBF.Yes)
                            {
                                // The object is deleted before the grid row is removed. If Delete
                                // throws, the catch is reached and the row stays visible.
                                classe.Delete();
                                this.grd.MasterView.CurrentRow.Delete();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// The form closes only when Salva reports success. On failure Salva has already shown the
        /// error, and the form stays open.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "Salva";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// Reports success or failure for the current row. A null or unbound current row is saved
        /// as nothing and still gets the success message.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "btnSalvaRiga_Click";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = String.Empty;

                if (this.SalvaRiga(this.grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_SALVATAGGIO_AVVENUTO_CORRETTAMENTE, Utility.ClsStrutture.enumTipoErrore.INFORMAZIONE);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_ERRORE_SALVATAGGIO, Utility.ClsStrutture.enumTipoErrore.CRITICO, strErrore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        /// <summary>
        /// Returns true when the row is null or has no bound item, since there is nothing to save.
        /// It returns false with the exception text in strErrore when saving fails. It shows
        /// nothing itself; its callers report the outcome.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string strErrore)
        {
            //
            // Inizializzo la stringa per gestire gli errori da restituire alla funzione di salvataggio
            //
            strErrore = string.Empty;
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "SalvaRiga";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                //Riga valida e esistente
                if (row != null)
                {
                    ClsClassiRaggruppamento classe = (ClsClassiRaggruppamento)row.DataBoundItem;

                    if (classe != null)
                    {

                        // Linked classes are updated in place. Any unlinked class, new or
                        // existing, is deleted and inserted again.
                        if(classe.IsInCategoria()|| classe.IsInLotto())
                        {
                            classe.Update();
                        }
                        else
                        {
                            //è una nuova riga. cancello e inserisco
                            classe.Delete();
                            classe.Insert();
                        }
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                strErrore = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Saves every grid row in order and returns false at the first failure, after reporting
        /// it.
        /// </summary>
        private bool Salva()
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "Salva";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = String.Empty;

                // Focus is taken off the grid before its rows are read.
                this.radMenu.Focus();

                // The loop stops at the first failure and earlier saves are not undone. Example:
                // with 5 rows and row 3 failing, rows 1–2 are saved and rows 3–5 are not.
                foreach (GridViewRowInfo row in this.grd.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out strErrore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, clsErrori.enumTipoErrore.CLASSE_RAGGRUPPAMENTO_ERRORE_SALVATAGGIO, Utility.ClsStrutture.enumTipoErrore.CRITICO, strErrore);
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
                return false;
            }
        }

        /// <summary>
        /// Closes without saving. FormClosed still stores the window size.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// The result is ignored because Salva reports its own errors. The form stays open either
        /// way.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        #region gestione apertura chiusura maschera

        private void frm_ClassiRaggruppamento_Load(object sender, EventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "frm_ClassiRaggruppamento_Load";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int width, height;

                // The size is applied and the window centred only when GetRecent returns true;
                // otherwise the designer size of 667×512 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITICO);
            }
        }

        private void frm_ClassiRaggruppamento_FormClosed(object sender, FormClosedEventArgs e)
        {
            //
            // Il completamento automatico della serie di chiamata
            //
            NomeMetodo = "frm_ClassiRaggruppamento_FormClosed";
            var StrChiamate = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves the size the form had when it closed, for the next Load. A failure here is
                // reported as non-critical, since the form is already closing.
                rec.SetRecent(ClsFramework.Login, "FORM_CLASSI_RAGGRUPPAMENTO", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, StrChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.NONCRITICO);
            }
        }
        #endregion
    }
}
