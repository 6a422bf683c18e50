/*
 * The form lists sheet formats (Descrizione, top, left, height and width in mm, and a TWAIN
 * capability value) in a Telerik grid and writes changes back through ClsFormatoFogli. ReloadGrid
 * rebinds the grid to the full record collection and reapplies column widths; it runs at
 * construction and after saving, deleting or discarding. Edits are persisted in the RowValidating
 * handler, which checks the required cells, refuses a new row whose Descrizione already exists,
 * then updates or inserts. Descrizione is the key given to GetByPK, so CurrentRowChanged leaves it
 * editable only on the new row. Window size is stored on close and restored on load through
 * ClsRecent.
 */
#region using
using System;
using System.ComponentModel;
using System.Windows.Forms;


using Telerik.WinControls.UI;
using System.ComponentModel.Design;
using Utility;
using GestoreMessaggi;
using UtilityInterfaccia;
using static Utility.clsErrori;
using GestoreFramework;

#endregion

namespace TelerikWinFormGriglie
{
    public partial class frm_FormatoFoglio : TelerikBase
    {
        /// <summary>
        /// Combined with NomeMetodo in GetChiamante to label the caller that every catch block
        /// passes to GeneraErrore.
        /// </summary>
        private const string NomeClasse = "frm_FormatoFoglio";
        /// <summary>
        /// Stores and restores the window width and height per login under the key
        /// "FORM_FORMATO_FOGLI".
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Holds the record built from the row under validation; RowValidating sets it back to null
        /// after each insert or update.
        /// </summary>
        private ClsFormatoFogli formatoFogliCorrente;

        /// <summary>
        /// Set by AnnullaModifiche after CancelEdit and cleared by the next RowValidating, which
        /// then skips every check and every save for that single pass.
        /// </summary>
        private bool bAnnullaModifiche;

        #region. .NEW .

        public frm_FormatoFoglio()
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The grid is loaded before the form is shown and the cursor placed on the last
                // row; an exception is reported through GeneraErrore rather than thrown, so the
                // form can still open with an empty grid.
                InitializeComponent();

                ReloadGrid(grdFormatoFogli);
                ClsWinFormGriglie.MoveCursorToLastRow(grdFormatoFogli);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        #endregion



        #region . EVENTI FRAMEWORK BASE .
        private void frm_FormatoFoglio_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_FormatoFoglio_FormClosed";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves the current size under the same login and key that the Load handler reads
                // back.
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_FORMATO_FOGLI", this.Width, this.Height);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }

        private void frm_FormatoFoglio_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FormatoFoglio_Load";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int W0, H0;
                // GetRecent returns false when nothing is stored, and then the size set in the
                // designer is kept.
                Boolean bEsito = rec.GetRecent(ClsFramework.Login, "FORM_FORMATO_FOGLI", out W0, out H0);
                if (bEsito)
                {
                    this.Width = W0;
                    this.Height = H0;
                    // Centering comes after the resize, because changing Width and Height moves
                    // only the right and bottom edges, not the top-left corner.
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }
        #endregion



        #region . TOOL STRIP .

        #region . BarraToolStrip .
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaEsci_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The form closes only when Salva returns true; on failure Salva has already
                // reported the error and the form stays open.
                if (Salva())
                {
                    ReloadGrid(grdFormatoFogli);
                    this.Close();
                }                
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Starts editing column 0 of the row the cursor lands on, so typing begins there
                // at once.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grdFormatoFogli);
                this.grdFormatoFogli.CurrentRow.Cells[0].BeginEdit();

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Leaving the row raises RowValidating, and that handler is where a modified row
                // is checked and written, so moving the cursor is what performs the save.
                ClsWinFormGriglie.MoveCursorToNextRow(this.grdFormatoFogli);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Acts only while the grid is in edit mode; otherwise the click does nothing.
                AnnullaModifiche(this.grdFormatoFogli);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaRiga_Click";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // With no selected rows nothing is deleted and the grid is not reloaded.
                if (this.grdFormatoFogli.SelectedRows.Count > 0)
                {
                    EliminaRigheSelezionate(this.grdFormatoFogli);
                    // Rebinding shows the stored state after the deletes.
                    ReloadGrid(this.grdFormatoFogli);
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion

        #region . FUNZIONI RELATIVE BarraToolStrip  .

        /// <summary>
        /// Returns true when the loop and the reload finish without an exception. The condition
        /// tested is the grid's edit state, not the row's, so in one call either every row is
        /// rebuilt from its cells and updated, or none is.
        /// </summary>
        private Boolean Salva()
        {
            Boolean bEsito = false;
            NomeMetodo = "Salva";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                foreach (GridViewRowInfo gvri in grdFormatoFogli.Rows)
                {
                    if (grdFormatoFogli.IsInEditMode)
                    {
                        // ValorizzaByRecordGriglia returns null after a failure; calling Update on
                        // null throws into the catch below, which makes Salva return false.
                        ValorizzaByRecordGriglia(gvri).Update();
                    }
                }

                ReloadGrid(grdFormatoFogli);
                bEsito = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
                bEsito = false;
            }
            return bEsito;
        }

        /// <summary>
        /// Order matters: the widths are set on columns produced by binding the data source, so
        /// ValorizzaDataSource must run first.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            ValorizzaDataSource(grid);
            ImpostazioniGrigliaFormatoFogli(grid);
        }
        public void ValorizzaDataSource(RadGridView grid)
        {
            NomeMetodo = "ValorizzaDataSource";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsFormatoFogli formatoFoglio = new ClsFormatoFogli();
                // Fetches every record; assigning it to DataSource replaces whatever the grid
                // showed, including edits not yet saved.
                ClsFormatoFogli.FormatiFogli_Collection formatoFoglioCollectionPagination = formatoFoglio.GetAllCollection();

                grid.DataSource = formatoFoglioCollectionPagination;

            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }
        public void ImpostazioniGrigliaFormatoFogli(RadGridView grid)
        {
            NomeMetodo = "ImpostazioniGrigliaFormatoFogli";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                // These names must match properties of the bound items; an exception is caught and
                // reported, leaving the remaining widths unset.
                grid.Columns["Descrizione"].Width = 150;
                grid.Columns["Top_mm"].Width = 80;
                grid.Columns["Left_mm"].Width = 80;
                grid.Columns["Height_mm"].Width = 80;
                grid.Columns["Width_mm"].Width = 80;
                grid.Columns["ValoreCapabilityTwain"].Width = 150;                

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    // The flag is raised so that the RowValidating triggered as the reload and the
                    // selection move the row skips its checks once.
                    bAnnullaModifiche = true;
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }
        public void EliminaRigheSelezionate(RadGridView grid)
        {
            NomeMetodo = "EliminaRigheSelezionate";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                // Each selected row is turned into a record and deleted one at a time; an
                // exception stops the loop, and the deletions already made stay done.
                foreach (GridViewRowInfo gvri in grid.SelectedRows)
                {
                    ValorizzaByRecordGriglia(gvri).Delete();
                }

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }

        /// <summary>
        /// Builds a new ClsFormatoFogli from the row's six cells. Convert.ToDecimal turns a null
        /// size into 0, so an empty Top_mm gives 0, while text such as "abc" throws
        /// FormatException; a null Descrizione or ValoreCapabilityTwain throws on ToString. Any
        /// exception is reported and null is returned.
        /// </summary>
        private ClsFormatoFogli ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
            NomeMetodo = "ValorizzaByRecordGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsFormatoFogli formatoFoglio = new ClsFormatoFogli()
                {
                    Descrizione = riga.Cells["Descrizione"].Value.ToString(),
                    Height_mm = Convert.ToDecimal(riga.Cells["Height_mm"].Value),
                    Left_mm = Convert.ToDecimal(riga.Cells["Left_mm"].Value),
                    ValoreCapabilityTwain = riga.Cells["ValoreCapabilityTwain"].Value.ToString(),
                    Width_mm = Convert.ToDecimal(riga.Cells["Width_mm"].Value),
                    Top_mm = Convert.ToDecimal(riga.Cells["Top_mm"].Value),
                };
                return formatoFoglio;
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); return null; }
        }
        #endregion
        #endregion


        /// <summary>
        /// Collects messages in erroreValidazione: an empty or blank Descrizione adds one, while an
        /// existing record with that Descrizione returns false at once. Returns true only when no
        /// message was collected, and false after reporting any exception.
        /// </summary>
        private Boolean ValidaDatiInsert(GridViewRowInfo gridViewRowInfo, out string erroreValidazione)
        {
            NomeMetodo = "ValoValidaDatiInsertrizzaByRecordGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            erroreValidazione = string.Empty;
            try
            {
                if (gridViewRowInfo.Cells["Descrizione"] != null && 
                    gridViewRowInfo.Cells["Descrizione"].ColumnInfo.Name == "Descrizione")
                {
                    if (String.IsNullOrEmpty((string)gridViewRowInfo.Cells["Descrizione"].Value) ||
                        ((string)gridViewRowInfo.Cells["Descrizione"].Value).Trim() == string.Empty)
                    {
                        erroreValidazione += " Colonna Descrizione: E' obbligatorio inserire un valore.";                        
                    }
                    else
                    {
                        ClsFormatoFogli FormatoFoglio = new ClsFormatoFogli();
                        // GetByPK returns null when no record has that key, so any non-null result
                        // counts as a duplicate.
                        FormatoFoglio = FormatoFoglio.GetByPK((string)gridViewRowInfo.Cells["Descrizione"].Value);

                        if(FormatoFoglio != null)
                        {
                            erroreValidazione += " Colonna Descrizione: Il valore inserito crea una chiave duplicata.";
                            return false;
                        }
                    }                    
                }

                if (erroreValidazione.Equals(string.Empty))
                {
                    return true;
                }

                return false;
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); return false; }
        }

        /// <summary>
        /// Looks the record up by its Descrizione. Reassigning the parameter changes only the local
        /// reference, so the caller's object keeps the grid values later used for Update or Insert.
        /// </summary>
        private Boolean Esiste(ClsFormatoFogli formatoFogliCorrente)
        {
            NomeMetodo = "Esiste";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                formatoFogliCorrente = formatoFogliCorrente.GetByPK(formatoFogliCorrente.Descrizione);
                if (formatoFogliCorrente == null)
                {
                    return false;
                }
                else
                {
                    return true;
                }

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); return false; }
        }

        /// <summary>
        /// Always tests the Descrizione cell; strNomeColonna only appears in the message. A value
        /// of "   " trims to empty, so the message is appended to ErrorText and true is returned;
        /// on an exception it returns false with errore empty.
        /// </summary>
        private Boolean AnnullaIfInsertStringaVuota(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            NomeMetodo = "AnnullaIfInsertStringaVuota";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            errore = string.Empty;
            try
            {
                if (String.IsNullOrEmpty((string)rigaCorrente.Cells["Descrizione"].Value) ||
                        ((string)rigaCorrente.Cells["Descrizione"].Value).Trim() == string.Empty)
                {
                    errore = " Colonna " + strNomeColonna + ": E' obbligatorio inserire un valore.";
                    rigaCorrente.ErrorText += errore;
                    return true;
                }
                else
                {
                    rigaCorrente.ErrorText += string.Empty;
                    return false;
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); return false; }
        }

        #region . Eventi timer/griglia strutture .

        private void grdFormatoFogli_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            NomeMetodo = "grdFormatoFogli_CurrentRowChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Only the new row may set Descrizione; on stored rows it is read-only, so a saved
                // record's key cannot be changed in place.
                if(e.CurrentRow is GridViewNewRowInfo)
                {
                    if(e.CurrentRow.Cells["Descrizione"] != null)
                    {
                        e.CurrentRow.Cells["Descrizione"].ReadOnly = false;
                    }
                }
                else
                {
                    e.CurrentRow.Cells["Descrizione"].ReadOnly = true;
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Errore in nuova riga:" + Environment.NewLine + ex.ToString()); }
        }
        private void grdFormatoFogli_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grdFormatoFogli_RowValidating";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Later steps go on only while ErrorText is still empty, so text left from a
                // previous pass would block the save.
                e.Row.ErrorText = string.Empty;

                // Runs once after AnnullaModifiche; rows that are not modified also pass through
                // with no checks and no save.
                if (bAnnullaModifiche)
                {
                    bAnnullaModifiche = false;
                }
                else if (e.Row.IsModified)
                {
                    string Err;
                    // b is true when Descrizione is empty and becomes the Cancel value, which
                    // keeps the user on the row.
                    bool b = AnnullaIfInsertStringaVuota(e.Row, "Descrizione", out Err);

                    e.Row.ErrorText = Err;

                    if (!e.Row.ErrorText.Equals(string.Empty))
                    {
                        e.Cancel = b;
                        e.Row.ErrorText = Err;
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err);
                    }

                    // ValoreCapabilityTwain is checked only after Descrizione passed, so at most
                    // one required-field message is shown per pass.
                    if(e.Row.ErrorText.Equals(string.Empty))
                    {
                        if (String.IsNullOrEmpty((string)e.Row.Cells["ValoreCapabilityTwain"].Value) ||
                        ((string)e.Row.Cells["ValoreCapabilityTwain"].Value).Trim() == string.Empty)
                        {
                            e.Cancel = true;
                            e.Row.ErrorText = e.Row.ErrorText + " Colonna ValoreCapabilityTwain: E' obbligatorio inserire un valore.";
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, enumTipoErrore.ErroreValoreCapabilityTwainCompilati);
                        }
                        else
                        {
                            e.Row.ErrorText += string.Empty;
                        }
                    }

                    if (e.Row.ErrorText.Equals(string.Empty))
                    {
                        // The duplicate check applies only to new rows, whose Descrizione is still
                        // editable.
                        if (e.Row.IsModified && e.Row is GridViewNewRowInfo)
                        {
                            this.formatoFogliCorrente = ValorizzaByRecordGriglia(e.Row);

                            if (this.formatoFogliCorrente != null)
                            {
                                if (Esiste(formatoFogliCorrente))
                                {
                                    e.Cancel = true;
                                    e.Row.ErrorText += " Record esistente";
                                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, enumTipoErrore.ErroreInsertGiaEsistente);
                                }
                                else
                                {
                                    e.Row.ErrorText += string.Empty;
                                }
                            }
                        }
                    }

                    // Example: a stored row with an edited Width_mm passes the checks, Esiste
                    // finds its Descrizione and Update runs; a new row with a Descrizione not yet
                    // stored is not found, so Insert runs.
                    if (e.Row.ErrorText.Equals(string.Empty))
                    {
                        e.Row.ErrorText = string.Empty;
                        this.formatoFogliCorrente = ValorizzaByRecordGriglia(e.Row);

                        if (formatoFogliCorrente != null)
                        {
                            if (Esiste(formatoFogliCorrente))
                            {
                                formatoFogliCorrente.Update();
                                formatoFogliCorrente = null;
                            }
                            else
                            {
                                formatoFogliCorrente.Insert();
                                formatoFogliCorrente = null;
                            }
                        }
                    }
                }
            }           
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString()); }
        }

        #endregion
    }
}
