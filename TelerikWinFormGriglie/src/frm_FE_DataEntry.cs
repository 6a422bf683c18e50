/*
 * Lets the user edit a grid of ClsFE_Entity rows for the FE_TipiDocumento table, with combo
 * columns filled from the document-type lookups and from the categories. LoadGriglia fills the
 * combo sources, remembers the table in TipoCorrente and binds the grid to a new collection. Save,
 * row-save and delete go through SalvaRiga and EliminaRiga, which pass TipoCorrente to the
 * entity's Insert, Update and Delete, so LoadGriglia must run first. Grid edits set
 * bEffettuateModifiche, a successful full save clears it, and FormClosing asks for confirmation
 * while it is set. The window size is restored on load and stored on close, per login.
 */
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Windows.Forms;
using UtilityInterfaccia;
using Telerik.WinControls.Data;

using Utility;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_DataEntry : TelerikBase
    {
        private const string NomeClasse = "frm_FE_DataEntry";
        /// <summary>
        /// Reads and writes the window size for the current login under a key shared by Load and
        /// FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Set by LoadGriglia; every insert, update, delete and validation call uses it to choose
        /// the target table.
        /// </summary>
        GestoreFramework.FE_TabellaDecodifica TipoCorrente;

        /// <summary>
        /// The collection bound to the grid; LoadGriglia replaces it with a freshly loaded one on
        /// each call.
        /// </summary>
        ClsFE_Entity_Collection objCorrente = new ClsFE_Entity_Collection();
        /// <summary>
        /// True when a grid cell has changed since the last load or successful full save; read by
        /// FormClosing to ask before closing.
        /// </summary>
        bool bEffettuateModifiche;

        public frm_FE_DataEntry()
        {
            // NomeMetodo and the caller string built from it only label the error message if
            // InitializeComponent throws.
            NomeMetodo = NomeClasse;
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void frm_FE_DataEntry_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_DataEntry_Load";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The grid is loaded before the size is restored, so a failure in loading skips
                // the size restore and is reported as blocking.
                LoadGriglia();

                string StrAction = string.Empty;
                int W;
                int H;
                // When a size was saved earlier for this login, it replaces the designer size and
                // the form is centred again for the new size.
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_FE_DATAENTRY_FATTURE_ELETTRONICHE", out W, out H))
                {
                    this.Width = W;
                    this.Height = H;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void frm_FE_DataEntry_FormClosed(object sender, FormClosedEventArgs e)
        {

            NomeMetodo = "frm_FE_DataEntry_FormClosed";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Stored under the same key that Load reads; a failure here is only informative,
                // since the form is already closed.
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_FE_DATAENTRY_FATTURE_ELETTRONICHE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Informativo);
            }
        }

        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                // A change counts when both values exist and differ after trimming; for example
                // "AB " to "AB" is no change, "AB" to "AC" is a change.
                if (e.OldValue != null && e.Value != null && e.OldValue.ToString().Trim()!= e.Value.ToString().Trim())
                {
                    bEffettuateModifiche = true;
                }
                else
                {
                    // Also a change when exactly one side is null, such as clearing a cell or
                    // filling an empty one.
                    if((e.OldValue == null) != (e.Value == null))
                    {
                        bEffettuateModifiche = true;
                    }
                }
            }
            catch (Exception ex)
            {

            }
        }

        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                ClsFE_Entity fe;
                // The add-new row has no bound item yet, so fe stays null and editing is allowed.
                if (e.Row.DataBoundItem != null)
                {
                    fe = (ClsFE_Entity)e.Row.DataBoundItem;
                }
                else
                {
                    fe = null;
                }

                // The document type cannot be edited once the row has been saved (IsNew false);
                // only new rows may choose it. The column name is matched trimmed and
                // case-insensitively.
                if (e.Column.Name.Trim().ToLower() == "ddlcodfe")
                {
                    if (fe != null)
                    {
                        if (!fe.IsNew)
                        {
                            e.Cancel = true;
                        }
                    }
                }

            }
            catch (Exception ex){}
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Closes only when Salva reports that every row was saved; Salva also clears
            // bEffettuateModifiche then, so FormClosing does not ask again.
            NomeMetodo = "btnSalvaEsci_Click";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Moves to the last row through ClsWinFormGriglie.MoveCursorToLastRow, then opens
                // the editor of the first column, the document type, on the current row.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Answering NO keeps the pending edits; otherwise the grid is reloaded from storage,
            // dropping unsaved changes and clearing bEffettuateModifiche.
            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.InfoRipristina) == ClsGestioneMessaggi.DialogResultBF.NO)
            {
                return;
            }

            LoadGriglia();
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                // Saves only the current row; the result and SalvaRiga's message are shown, but
                // bEffettuateModifiche is not changed here.
                if (SalvaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, strChiamante, clsErrori.enumTipoErrore.ElaborazioneOK, ClsStrutture.enumTipoErrore.Avviso);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, strChiamante, clsErrori.enumTipoErrore.ElaborazioneKO,ClsStrutture.enumTipoErrore.Bloccante, strErrore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                // A message is shown only when EliminaRiga returns false, which happens when an
                // exception is thrown.
                if (!EliminaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, strChiamante, clsErrori.enumTipoErrore.DeleteError, ClsStrutture.enumTipoErrore.Bloccante, strErrore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        

        private void LoadGriglia()
        {
            // Reloading discards grid edits, so the change flag starts clear.
            bEffettuateModifiche = false;
            GestoreFramework.FE_TabellaDecodifica tabellaDecodifica = GestoreFramework.FE_TabellaDecodifica.FE_TipiDocumento;
            GridViewComboBoxColumn colddlCodFE = (GridViewComboBoxColumn)grd.Columns["ddlCodFE"];
            ClsFE_Decodifica_Collection decodifiche = ClsFE_Decodifica.GetAllCollection(tabellaDecodifica);
            // The combo stores the decode's Codice in CodFE and shows its Descrizione, as set in
            // the designer.
            colddlCodFE.DataSource = decodifiche;

            // The category and attributes columns are shown only for the document-types table; for
            // any other table they are hidden.
            if (tabellaDecodifica == GestoreFramework.FE_TabellaDecodifica.FE_TipiDocumento)
            {
                GridViewComboBoxColumn colddlCategoria = (GridViewComboBoxColumn)grd.Columns["ddlCategoria"];
                GridViewCommandColumn colCommandColumn = (GridViewCommandColumn)grd.Columns["DettaglioCampi"];
                colddlCategoria.Width = 200;
                colddlCategoria.WrapText = true;
                // Categories are listed by description; the combo stores Codice in CodCategoria.
                colddlCategoria.DataSource = ClsCategoria.GetTestateNoVersioningOrderBy("Descrizione");
                colddlCategoria.IsVisible = true;
                colCommandColumn.IsVisible = true;
            }
            else
            {
                GridViewComboBoxColumn colddlCategoria = (GridViewComboBoxColumn)grd.Columns["ddlCategoria"];
                GridViewCommandColumn colCommandColumn = (GridViewCommandColumn)grd.Columns["DettaglioCampi"];
                colddlCategoria.IsVisible = false;
                colCommandColumn.IsVisible = false;
            }

            // Must be set before objCorrente is bound, since every later save or delete reads it.
            TipoCorrente = tabellaDecodifica;

            objCorrente = GestoreFramework.ClsFE_Entity.GetAllCollection(tabellaDecodifica);
            grd.DataSource = objCorrente;
        }

        private bool Salva()
        {
            // Moves focus off the grid onto the menu before the rows are read.
            radMenu.Focus();
            NomeMetodo = "Salva";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                bool bErrori = false;
                string strMessages = "";
                // All rows are tried even after a failure, so valid rows are written while the
                // invalid ones are collected in one message.
                foreach(GridViewRowInfo row in grd.MasterView.Rows)
                {
                    if(!SalvaRiga(row, out strErrore))
                    {
                        // The row number is one-based: the row with Index 2 is reported as "Riga
                        // 3".
                        strMessages += "Riga " + (row.Index + 1).ToString() + ": " + strErrore + Environment.NewLine;
                        bErrori = true;
                    }
                }

                if(bErrori)
                {
                    // Keeping the flag set makes FormClosing ask before leaving with rows not
                    // saved.
                    bEffettuateModifiche = true;
                    ClsGestioneMessaggi.GeneraErrore(this, strChiamante, strMessages, ClsStrutture.enumTipoErrore.Avviso);
                    return false;
                }
                else
                {
                    bEffettuateModifiche = false;
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Validates one row, rejects a duplicate CodFE and Serie pair, then inserts or updates it;
        /// returns false with the reason in strErrore, or with it empty when row is null.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row,out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    GestoreFramework.ClsFE_Entity fe = (ClsFE_Entity)row.DataBoundItem;
                    if (fe == null)
                    {
                        strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.AllineamentoNonValidoOOPS);
                        return false;
                    }
                    else
                    {
                        // When Valida fails it fills strErrore itself and the method falls through
                        // to return false.
                        if (fe.Valida(TipoCorrente,false,out strErrore))
                        {
                            GestoreFramework.ClsFE_Entity feSearch = new ClsFE_Entity(this);
                            // Compares against every other grid row: a second row with the same
                            // CodFE and the same Serie as this one is rejected, even if that other
                            // row is not saved yet.
                            foreach (GridViewRowInfo r in grd.MasterView.Rows)
                            {
                                if (!(r.Equals(row)))
                                {
                                    feSearch = (ClsFE_Entity)r.DataBoundItem;
                                    if ((feSearch.CodFE == fe.CodFE) && (feSearch.Serie == fe.Serie))
                                    {
                                        strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.CodicePrecedentementeInserito);
                                        return false;
                                    }
                                }
                            }
                            if (fe.IsNew)
                            {
                                if (fe.Insert(TipoCorrente))
                                {
                                    // Once inserted the entity is no longer new, so the next save
                                    // updates it instead of inserting again and its document type
                                    // becomes read-only.
                                    fe.IsNew = false;
                                    return true;
                                }
                                else
                                {
                                    return false;
                                }
                            }
                            else
                            {
                                return fe.Update(TipoCorrente);
                            }
                        }
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                // The full exception text becomes the row's message, which Salva adds to its list.
                strErrore = ex.ToString();
                return false;
            }

        }

        private bool EliminaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    GestoreFramework.ClsFE_Entity fe = (ClsFE_Entity)row.DataBoundItem;
                    if (fe != null)
                    {
                        // A row never saved is only removed from the grid; a saved row is deleted
                        // from storage first and leaves the grid only when Delete returns true.
                        if (fe.IsNew)
                        {
                            row.Delete();
                        }
                        else
                        {
                            if (fe.Delete(TipoCorrente))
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

        private void grd_CommandCellClick(object sender, EventArgs e)
        {
            try
            {
                // Opens the detail dialog modally for the current row's entity and disposes it
                // after it closes; nothing happens on the add-new row.
                if (grd.CurrentRow.DataBoundItem != null)
                {
                    frm_DataEntryDettaglio frm = new frm_DataEntryDettaglio((ClsFE_Entity)grd.CurrentRow.DataBoundItem);
                    frm.WindowState = FormWindowState.Normal;
                    frm.ShowDialog();
                    frm.Dispose();
                }
            }
            catch (Exception ex)
            {

            }
        }

        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            // Changing the category clears the six NumCampoDoc values of the current row's entity.
            if(e.Column.Name.Trim().ToLower() == "ddlcategoria")
            {
                if(grd.CurrentRow.DataBoundItem != null)
                {
                    ClsFE_Entity curFe = (ClsFE_Entity)grd.CurrentRow.DataBoundItem;
                    curFe.NumCampoDocData = null;
                    curFe.NumCampoDocNum = null;
                    curFe.NumCampoDocSerie = null;
                    curFe.NumCampoDocTipo = null;
                    curFe.NumCampoDocClienteRagioneSociale = null;
                    curFe.NumCampoDocCliente = null;
                }
            }
        }

        private void frm_FE_DataEntry_FormClosing(object sender, FormClosingEventArgs e)
        {
            NomeMetodo = "frm_FE_DataEntry_FormClosing";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Asks only when there are unsaved changes; answering NO cancels the close, so
                // FormClosed and its size saving do not run.
                if(bEffettuateModifiche)
                {
                    if(clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.InfoUscita) == ClsGestioneMessaggi.DialogResultBF.NO)
                    {
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Informativo);
            }
        }
    }
}
