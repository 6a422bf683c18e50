/*
 * Lets the user edit a list of extra category fields (CorpoCategoria) in a Telerik grid and
 * returns the edited list to the caller. SetCategoria keeps two cloned copies of the input: an
 * untouched snapshot and a working list. On load, ReloadGrid binds the grid to the working list,
 * rebuilds the cmbTipo and cmbMetadato combo columns, then applies column settings. Cell
 * validation derives length and default value from the chosen type or metadato, and row validation
 * turns a new row into a CorpoCategoria and keeps the user in it if it is invalid. Salva rebuilds
 * the working list from the grid rows, and GetCategoria returns it, or the snapshot if the user
 * discards changes on exit.
 */
#region

using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;
using ClsGestioneMessaggi = GestoreMessaggi.ClsGestioneMessaggi;
using clsMessaggioCustom = UtilityInterfaccia.clsMessaggioCustom;
using DialogResultBF = GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF;
using MessageBoxButtonsBF = GestoreMessaggi.ClsGestioneMessaggi.MessageBoxButtonsBF;

#endregion

namespace TelerikWinFormGriglie
{
    public partial class Frm_InserCampiExtraCategoria : TelerikBase
    {
        /// <summary>
        /// Passed with each method name to GetChiamante to build the label given to GeneraErrore.
        /// </summary>
        private const string NomeClasse = "Frm_InserCampiExtraCategoria";
        private GridViewRowInfo rigaCorrenteGestioneNuovaTabBase;

        /// <summary>
        /// Working list bound as the grid's DataSource and returned by GetCategoria; Salva replaces
        /// it with a list built from the grid rows, and a confirmed exit replaces it with the
        /// snapshot.
        /// </summary>
        private List<CorpoCategoria> lstcorpoCategoriaCorrente;
        /// <summary>
        /// Snapshot cloned from the caller's list in SetCategoria; btnEsci_Click restores it when
        /// the user leaves with unsaved changes.
        /// </summary>
        private List<CorpoCategoria> lstcorpoCategoriaOrigine;

        /// <summary>
        /// Detached copy of the cells of the row being validated, taken in grd_CellValidating when
        /// validation reaches a different row index.
        /// </summary>
        private GridViewRowInfo riga;
        /// <summary>
        /// Column index to the value the cell held when first validated in the current row; created
        /// anew on each row change and read by Escape and by the restore button.
        /// </summary>
        private Dictionary<int, object> initialValues;

        /// <summary>
        /// Set by every completed cell edit and by row deletion, cleared by Salva; when set,
        /// btnEsci_Click asks before closing.
        /// </summary>
        private bool bIsModified;
        /// <summary>
        /// Reset at the start of each row validation; set when that validation fails or when
        /// AnnullaModifiche cancels an edit.
        /// </summary>
        private bool bAnnullaModifiche;
        private bool bScarica;

        /// <summary>
        /// Reads and stores the form's width and height per login under a fixed key, on load and on
        /// close.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #region Componenti e Form

        private int indexRigaCorrenteGestioneNuovaTabBase;
        private int iLunghezzaGlobale;
        /// <summary>
        /// Placeholder with Descrizione "---" that ValorizzaDataSource appends to each freshly
        /// loaded metadato list, so the combo has an entry for no metadato.
        /// </summary>
        private ClsMetadato metadatoNull = new ClsMetadato();
        /// <summary>
        /// -999 means no row snapshot yet; it is set back after a new row passes validation so the
        /// next row gets a fresh copy in riga.
        /// </summary>
        private int iRowIndex = -999;


        #endregion

        #region Costruttore

        public Frm_InserCampiExtraCategoria()
        {
            this.NomeMetodo = Frm_InserCampiExtraCategoria.NomeClasse;
            string sMetodo = GetChiamante(Frm_InserCampiExtraCategoria.NomeClasse,
                this.NomeMetodo);
            // Errors from InitializeComponent are reported through GeneraErrore instead of
            // propagating, so the form is still constructed.
            try
            {
                InitializeComponent();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, e.ToString());
            }
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Clones every item twice so grid edits touch neither the caller's objects nor the
        /// snapshot; null input gives two empty lists. Call before the form loads, since loading
        /// binds the grid to the working list.
        /// </summary>
        public void SetCategoria(List<CorpoCategoria> lstCorpoCategoria)
        {
            lstcorpoCategoriaOrigine = new List<CorpoCategoria>();
            lstcorpoCategoriaCorrente = new List<CorpoCategoria>();
            if (lstCorpoCategoria != null)
            {
                lstcorpoCategoriaOrigine = lstCorpoCategoria.Select(c => c.Clone()).ToList();
                lstcorpoCategoriaCorrente = lstCorpoCategoria.Select(c => c.Clone()).ToList();
            }
        }

        /// <summary>
        /// Returns the working list itself: the clones from SetCategoria if nothing was saved, the
        /// list built by Salva, or the snapshot after a confirmed exit.
        /// </summary>
        public List<CorpoCategoria> GetCategoria()
        {
            return lstcorpoCategoriaCorrente;
        }

        #endregion

        #region Eventi Interfacci

        /// <summary>
        /// Focusing and selecting the grid before BeginEdit lets a single click open the editor on
        /// the clicked cell.
        /// </summary>
        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            this.NomeMetodo = "grd_CellClick";
            string sMetodo = GetChiamante(Frm_InserCampiExtraCategoria.NomeClasse,
                this.NomeMetodo);
            try
            {
                this.grd.Focus();
                this.grd.Select();
                this.grd.BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            // Any finished edit marks the form dirty, even if the value did not change.
            bIsModified = true;
        }

        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            this.NomeMetodo = "grd_CellValidating";
            string sMetodo = GetChiamante(Frm_InserCampiExtraCategoria.NomeClasse,
                this.NomeMetodo);
            try
            {
                // Records only the first value seen per column, so several edits to one cell
                // within the row still restore the earliest value.
                if (grd.CurrentCell != null)
                {
                    int col = e.ColumnIndex;
                    object cellValue = e.Row.Cells[col].Value;
                    if (!initialValues.ContainsKey(col))
                        initialValues.Add(col, cellValue);
                }

                // Copies the row only once per row index; iRowIndex stops further cells in the
                // same row from overwriting the copy.
                if ((e.Row != null) && (e.RowIndex != this.iRowIndex))
                {
                    iRowIndex = e.RowIndex;
                    var newRow = new GridViewRowInfo(e.Row.ViewInfo);
                    foreach (GridViewCellInfo cell in e.Row.Cells)
                    {
                        newRow.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                    }
                    riga = newRow;
                }

                if (e.Row != null)
                {
                    // A type change on a row that has a metadato resolved by GetByPK is reverted
                    // to the old value, because there the type is taken from the metadato.
                    if (e.Row.Cells["cmbTipo"].IsCurrent && e.Value != null)
                    {
                        if (e.Row.Cells["cmbMetadato"].Value != null)
                        {
                            var met = ClsMetadato.GetByPK(e.Row.Cells["cmbMetadato"].Value);
                            if (met != null)
                            {
                                e.Row.Cells["cmbTipo"].Value = e.OldValue;
                            }
                        }
                        else
                        {
                            // With no metadato, length and default value follow the type; only "A"
                            // leaves Lunghezza editable, so choosing any other letter locks the
                            // length at its default.
                            e.Row.Cells["Lunghezza"].Value =
                                Tipo.GetLunghezzaDefaultByTipo(Tipo.GetTipoGenericByLettera(e.Value.ToString()));
                            if (e.Value.ToString() != "A")
                            {
                                e.Row.Cells["Lunghezza"].ReadOnly = true;
                            }
                            else
                            {
                                e.Row.Cells["Lunghezza"].ReadOnly = false;
                            }
                            e.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo(e.Value.ToString());
                        }
                    }

                    // Choosing a metadato that GetByPK finds copies its length and type into the
                    // row and derives the default value from that type.
                    if (e.Row.Cells["cmbMetadato"].IsCurrent && e.Value != null)
                    {
                        var met = ClsMetadato.GetByPK(e.Value);
                        if (met != null)
                        {
                            e.Row.Cells["Lunghezza"].Value = met.Lunghezza;
                            e.Row.Cells["cmbTipo"].Value = met.Tipo;
                            e.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo(met.Tipo.ToString());
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            var sMetodo = GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                // Only a modified new row is validated here; existing rows pass without checks.
                if (e.Row != null)
                {
                    e.Row.ErrorText = string.Empty;
                    bAnnullaModifiche = false;

                    if (!bAnnullaModifiche && e.Row != null && e.Row is GridViewNewRowInfo && e.Row.IsModified)
                    {
                        // Builds the candidate field from the row's cells the same way Salva will,
                        // so validation sees exactly what would be saved.
                        var _l = GetCorpoCategoriaByInterfaccia(e.Row);
                        _l.senderPerGestore = this;
                        string error = string.Empty;

                        if (!_l.ValidaRigaCorpoCategoria(out error))
                        {
                            // Cancelling keeps the user in the row; the "RowNotValidated" tag lets
                            // Escape restore the values in initialValues.
                            e.Cancel = true;
                            bAnnullaModifiche = true;
                            e.Row.ErrorText = "Errore validazione campi";
                            this.grd.Tag = "RowNotValidated";
                        }
                        else
                        {
                            // A valid new row clears the snapshot marker so the next row edited
                            // gets its own copy.
                            iRowIndex = -999;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void grd_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (grd.CurrentRow is GridViewDataRowInfo)
            {
                // Restores only after a failed row validation and outside an editor; the tag is
                // cleared again by grd_CellValidated, so Escape after a successful cell validation
                // does nothing here.
                if (e.KeyData == Keys.Escape && grd.ActiveEditor == null && this.grd.Tag as string == "RowNotValidated")
                {
                    foreach (KeyValuePair<int, object> item in initialValues)
                    {
                        grd.CurrentRow.Cells[item.Key].Value = item.Value;
                    }
                    grd.CurrentRow.ErrorText = string.Empty;
                }
            }
        }

        private void grd_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null)
            {
                // Restore data covers only the current row: moving to another row discards the
                // recorded values.
                initialValues = new Dictionary<int, object>();
            }
        }

        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
            // Any successful cell validation removes the failed-row marker that the Escape handler
            // checks.
            this.grd.Tag = null;
        }


        #endregion

        #region Metodi Privati

        /// <summary>
        /// Converts each row in order, so 3 rows give 3 items; a row whose conversion fails adds
        /// null, because GetCorpoCategoriaByInterfaccia reports and returns null. On any other
        /// exception the result is null.
        /// </summary>
        public List<CorpoCategoria> GetListaCorpoCategoriaByGridViewRows(GridViewRowCollection gridViewRowCollection)
        {
            string sNomeMetodo = "GetListaCorpoCategoriaByGridViewRows";
            string sMetodo = GetChiamante(Frm_InserCampiExtraCategoria.NomeClasse,
                sNomeMetodo);
            List<CorpoCategoria> lstCorpoCategoria;
            try
            {
                lstCorpoCategoria = new List<CorpoCategoria>();
                // ReSharper disable once LoopCanBePartlyConvertedToQuery
                foreach (GridViewRowInfo riga in gridViewRowCollection)
                {
                    CorpoCategoria corpo = GetCorpoCategoriaByInterfaccia(riga);
                    lstCorpoCategoria.Add(corpo);
                }
                return lstCorpoCategoria;
            }
            catch (Exception ex)
            {
                lstCorpoCategoria = null;
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
                return lstCorpoCategoria;
            }
        }

        /// <summary>
        /// Every row becomes an extra field (CampoAggiuntivo true, CampoDiSistema and
        /// ChiavePrimaria false, codes 0, CodGruppo null). Tipo and Metadato come from the combo
        /// columns, not the hidden Tipo and Metadato columns. A failed conversion, such as
        /// Lunghezza above 32767 for Convert.ToInt16, is reported and gives null.
        /// </summary>
        private CorpoCategoria GetCorpoCategoriaByInterfaccia(GridViewRowInfo riga)
        {
            NomeMetodo = "GetCorpoCategoriaByInterfaccia";
            string sMetodo = GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                // Convert.ToInt32 and Convert.ToInt16 turn a null cell into 0, so an empty
                // Posizione, NumCampo, CodCategoria or Lunghezza becomes 0.
                CorpoCategoria rigaCatNew = new CorpoCategoria(this)
                {
                    CampoAggiuntivo = true,
                    CampoDiSistema = false,
                    ChiavePrimaria = false,
                    CodCampo = 0,
                    CodTabella = 0,
                    Posizione = Convert.ToInt32(riga.Cells["Posizione"].Value),
                    NumCampo = Convert.ToInt32(riga.Cells["NumCampo"].Value),
                    CodGruppo = null,
                    TabellaBaseProvenienza = string.Empty,
                    CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value),
                    Descrizione = (riga.Cells["Descrizione"].Value == null)
                        ? string.Empty
                        : riga.Cells["Descrizione"].Value.ToString(),
                    Lunghezza = Convert.ToInt16(riga.Cells["Lunghezza"].Value),
                    Metadato =
                (riga.Cells["cmbMetadato"].Value == null) ? null : riga.Cells["cmbMetadato"].Value.ToString(),
                }; if (riga.Cells["Descrizione"].Value == null)
                {
                    // Writes an empty string back into the grid cell so the Nome fallback below
                    // can call ToString on Descrizione without a null.
                    riga.Cells["Descrizione"].Value = string.Empty;
                }
                // Without a Nome the field takes its Descrizione as name, so a new field named
                // "Prezzo" in Nome Campo also gets Nome "Prezzo".
                rigaCatNew.Nome = (riga.Cells["Nome"].Value == null)
                    ? riga.Cells["Descrizione"].Value.ToString()
                    : riga.Cells["Nome"].Value.ToString();

                // Empty checkbox cells count as false for Obbligatorio, Univoco and Visibile.
                rigaCatNew.Obbligatorio = (riga.Cells["Obbligatorio"].Value == null)
                    ? false
                    : Convert.ToBoolean(riga.Cells["Obbligatorio"].Value);
                rigaCatNew.Tipo = (riga.Cells["cmbTipo"].Value == null) ? null : riga.Cells["cmbTipo"].Value.ToString();

                rigaCatNew.Univoco = (riga.Cells["Univoco"].Value == null)
                    ? false
                    : Convert.ToBoolean(riga.Cells["Univoco"].Value);

                rigaCatNew.ValDefault = (riga.Cells["ValDefault"].Value != null)
                    ? riga.Cells["ValDefault"].Value.ToString()
                    : string.Empty;
                rigaCatNew.Visibile = (riga.Cells["Visibile"].Value == null)
                    ? false
                    : Convert.ToBoolean(riga.Cells["Visibile"].Value);
                return rigaCatNew;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Expects columns named after the CorpoCategoria properties plus the two combo columns; a
        /// missing column throws and is reported, skipping the remaining settings.
        /// </summary>
        public void ImpostazioniGrigliaCategoria(RadGridView grid)
        {
            this.NomeMetodo = "ImpostazioniGrigliaCategoria";
            string sMetodo = GetChiamante(Frm_InserCampiExtraCategoria.NomeClasse,
                this.NomeMetodo);
            try
            {
                // 1: imposta read only
                // 2: imposta visibile
                // 3: imposta colwidth

                // 1
                grid.Columns["CampoDiSistema"].ReadOnly = true;
                grid.Columns["CampoAggiuntivo"].ReadOnly = true;
                grid.Columns["ChiavePrimaria"].ReadOnly = true;
                grid.Columns["CodCampo"].ReadOnly = true;
                grid.Columns["CodCategoria"].ReadOnly = true;
                grid.Columns["CodGruppo"].ReadOnly = true;
                grid.Columns["CodTabella"].ReadOnly = true;
                grid.Columns["Descrizione"].ReadOnly = false;
                grid.Columns["Lunghezza"].ReadOnly = false;
                grid.Columns["Metadato"].ReadOnly = true;
                grid.Columns["Nome"].ReadOnly = true;
                grid.Columns["NumCampo"].ReadOnly = true;
                grid.Columns["Obbligatorio"].ReadOnly = false;
                grid.Columns["Posizione"].ReadOnly = true;
                grid.Columns["Tipo"].ReadOnly = true;
                grid.Columns["Univoco"].ReadOnly = false;
                grid.Columns["ValDefault"].ReadOnly = false;
                grid.Columns["Visibile"].ReadOnly = true;
                grid.Columns["TabellaBaseProvenienza"].ReadOnly = true;


                // 2
                grid.Columns["Tipo"].IsVisible = false;
                grid.Columns["CampoDiSistema"].IsVisible = false;
                grid.Columns["ChiavePrimaria"].IsVisible = false;
                grid.Columns["CodCampo"].IsVisible = false;
                grid.Columns["CodCategoria"].IsVisible = false;
                grid.Columns["CodGruppo"].IsVisible = false;
                grid.Columns["CodTabella"].IsVisible = false;

                grid.Columns["Visibile"].IsVisible = false;
                grid.Columns["CampoAggiuntivo"].IsVisible = false;
                grid.Columns["TabellaBaseProvenienza"].IsVisible = false;

                grid.Columns["Metadato"].IsVisible = false;
                grid.Columns["Nome"].IsVisible = false;
                grid.Columns["NumCampo"].IsVisible = false;
                grid.Columns["Posizione"].IsVisible = false;

                grid.Columns["Descrizione"].IsVisible = true;
                grid.Columns["cmbTipo"].IsVisible = true;
                grid.Columns["cmbMetadato"].IsVisible = true;
                grid.Columns["Lunghezza"].IsVisible = true;
                grid.Columns["Univoco"].IsVisible = true;
                grid.Columns["ValDefault"].IsVisible = true;
                grid.Columns["Obbligatorio"].IsVisible = true;


                // 3
                grid.Columns["cmbMetadato"].HeaderText = "Metadato";
                grid.Columns["cmbTipo"].HeaderText = "Tipo";
                grid.Columns["Descrizione"].HeaderText = "Nome Campo";
                grid.Columns["CampoAggiuntivo"].HeaderText = "Campo Personalizzato";
                grid.Columns["TabellaBaseProvenienza"].HeaderText = "Tabella Base Provenienza";
                // Widths are set after ImpostaLarghezza, which works on this form's grid, so the
                // fixed 150 for the type columns wins over it and over the 200 given in
                // ValorizzaDataSource.
                ClsUtilityTelerik.ImpostaLarghezza(this.grd);

                grid.Columns["Tipo"].Width = 150;
                grid.Columns["cmbTipo"].Width = 150;

                // Each Move places one column at the given index, so the sequence leaves
                // Descrizione, cmbTipo, Lunghezza, cmbMetadato, ValDefault, Univoco and
                // Obbligatorio as the first seven columns.
                grid.Columns.Move(grid.Columns["Descrizione"].Index, 0);
                grid.Columns.Move(grid.Columns["cmbTipo"].Index, 1);
                grid.Columns.Move(grid.Columns["Lunghezza"].Index, 2);
                grid.Columns.Move(grid.Columns["cmbMetadato"].Index, 3);
                grid.Columns.Move(grid.Columns["ValDefault"].Index, 4);
                grid.Columns.Move(grid.Columns["Univoco"].Index, 5);
                grid.Columns.Move(grid.Columns["Obbligatorio"].Index, 6);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        /// <summary>
        /// In edit mode it cancels the edit and rebuilds the grid from the working list; on the new
        /// row it also deletes that row first. In both cases it then selects the previous row, and
        /// otherwise does nothing.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            this.NomeMetodo = "AnnullaModifiche";
            string sMetodo = GetChiamante(Frm_InserCampiExtraCategoria.NomeClasse,
                this.NomeMetodo);
            try
            {
                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
                else if (grid.CurrentRow is GridViewNewRowInfo)
                {
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    grid.CurrentRow.Delete();
                    grid.CurrentRow.Dispose();
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        /// <summary>
        /// Commits the open editor and moves the cursor away from the current row before reading
        /// the rows, so the working list is rebuilt from committed grid values; the dirty flag is
        /// then cleared.
        /// </summary>
        public void Salva()
        {
            NomeMetodo = "Salva";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grd.EndEdit();
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                lstcorpoCategoriaCorrente = GetListaCorpoCategoriaByGridViewRows(grd.Rows);
                bIsModified = false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        /// <summary>
        /// Deletes the current row, reapplies column settings and marks the form dirty; the working
        /// list is rebuilt from the grid only on Salva.
        /// </summary>
        private void EliminaRiga()
        {
            grd.CurrentRow.Delete();
            ImpostazioniGrigliaCategoria(grd);
            bIsModified = true;
        }

        #endregion

        #region Eventi Pulsanti

        private void btnEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEsci_Click";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // With unsaved changes, Yes puts the snapshot back as the working list and closes;
                // any other answer keeps the form open. Without changes the working list is kept
                // as it is.
                if (bIsModified)
                {
                    if (clsMessaggioCustom.show(Utility.clsErrori.enumTipoErrore.ERR_DSP_000099,
                            MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                    {
                        lstcorpoCategoriaCorrente = lstcorpoCategoriaOrigine;
                        Close();
                    }
                }
                else
                {
                    Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        /// <summary>
        /// Moves to the last row and opens the editor on its first cell, ready for a new field.
        /// </summary>
        private void btnNuovoCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovoCampo_Click";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void btnSalvaCampo_Click(object sender, EventArgs e)
        {
            Salva();
        }

        /// <summary>
        /// Acts only when rows are selected or the current row has index -1: a new row at -1 has
        /// its addition cancelled, and any other row gets back the values recorded in
        /// initialValues.
        /// </summary>
        private void btnRipristinaCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristinaCampo_Click";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (grd.CurrentRow != null)
                {
                    if (grd.SelectedRows.Count > 0 || grd.CurrentRow.Index == -1)
                    {
                        if (grd.CurrentRow.Index == -1)
                        {
                            if (grd.CurrentRow is GridViewNewRowInfo)
                            {
                                grd.MasterView.TableAddNewRow.CancelAddNewRow();
                            }
                        }
                        else
                        {
                            foreach (KeyValuePair<int, object> item in initialValues)
                            {
                                grd.CurrentRow.Cells[item.Key].Value = item.Value;
                            }
                            grd.CurrentRow.ErrorText = string.Empty;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void btnCancellaCampo_Click(object sender, EventArgs e)
        {
            // Needs a selected row and a Yes to the confirmation before deleting.
            if (grd.SelectedRows.Count > 0 && clsMessaggioCustom.showOptionSiNo(
                                               Utility.clsErrori.enumTipoErrore.ERR_DSP_000879) ==
                                           DialogResultBF.Yes)
                EliminaRiga();
        }

        /// <summary>
        /// Saves and then closes; the caller reads the result with GetCategoria.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            Salva();
            Close();
        }

        #endregion Eventi Pulsanti

        #region Eventi Form

        /// <summary>
        /// Binding and building the combo columns must come first, since the column settings
        /// address cmbTipo and cmbMetadato by name.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            ValorizzaDataSource(grid);

            ImpostazioniGrigliaCategoria(grid);
        }

        /// <summary>
        /// Setting DataSource to null before rebinding makes the grid reload even when the working
        /// list is the same instance.
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid)
        {
            NomeMetodo = "ValorizzaDataSource";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grid.DataSource = null;
                grid.DataSource = lstcorpoCategoriaCorrente;
                GridViewComboBoxColumn cmb;
                // Old combo columns are removed before new ones are added so repeated reloads do
                // not duplicate them.
                grid.Columns.Remove("cmbTipo");
                grid.Columns.Remove("cmbMetadato");
                cmb = new GridViewComboBoxColumn();
                cmb.FieldName = "cmbTipo";
                grd.Columns.Add(cmb);
                // The type combo lists the generic types, showing Descrizione and storing Lettera,
                // which the validation code compares with "A".
                cmb.DataSource = Tipo.GetTipoGeneric();
                cmb.Width = 200;
                cmb.DisplayMember = "Descrizione";
                cmb.ValueMember = "Lettera";

                cmb = new GridViewComboBoxColumn();

                // The metadato combo shows Descrizione and stores Nome, with the "---" placeholder
                // added to the freshly loaded list.
                ClsMetadato.Metadato_Collection list = new ClsMetadato().GetAllCollection();
                metadatoNull.Descrizione = "---";
                list.Add(metadatoNull);
                cmb.DataSource = list;
                cmb.FieldName = "cmbMetadato";
                grd.Columns.Add(cmb);
                cmb.Width = 200;
                cmb.DisplayMember = "Descrizione";
                cmb.ValueMember = "Nome";

                // Copies each row's stored Tipo and Metadato into the combos; a null Metadato
                // becomes a single space.
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["Tipo"].Value;
                    grid.Rows[i].Cells["cmbMetadato"].Value = grid.Rows[i].Cells["Metadato"].Value == null ? " " : grid.Rows[i].Cells["Metadato"].Value.ToString();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void Frm_InserCampiExtraCategoria_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_InserCampiExtraCategoria_Load";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Fills the grid first, then restores the size saved for this login, if there is
                // one, and centres the form.
                ReloadGrid(grd);
                int w, h;
                if (rec.GetRecent(ClsFramework.Login, "FORM_INSERT_CAMPI_EXTRA_CATEGORIA", out w, out h))
                {
                    Width = w;
                    Height = h;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }

        private void Frm_InserCampiExtraCategoria_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_InserCampiExtraCategoria_FormClosed";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves the final size under the same key that the load reads.
                rec.SetRecent(ClsFramework.Login, "FORM_INSERT_CAMPI_EXTRA_CATEGORIA", Width, Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString());
            }
        }
    }
    #endregion
}
