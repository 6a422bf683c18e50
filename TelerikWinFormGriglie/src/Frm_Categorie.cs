/*
 * Drives a form that edits one clsCat object: a header (TestataCAT) filled from the top-panel
 * controls, and a list of CorpoCategoria rows that is bound directly as grdCategoria's data
 * source. The form has two modes held in bIsNuovo. Insert mode shows txtNomeCategoria. Edit mode
 * shows cmbCategoria, and picking an entry there loads that record into clsCat and rebuilds the
 * grid through ReloadGrid. Toolbar handlers open modal dialogs that receive clsCat, or one of its
 * lists, and write their results back into clsCat. Both save paths ask for a password first.
 * ValorizzaClasseCategoriaByInterfaccia then copies the controls and grid rows back into clsCat
 * before clsCat.SalvaCategoria runs. Row order lives in the Posizione column and changes through
 * the up/down buttons or two double-clicks, each followed by a grid reload.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using TelerikWinFormGriglie.Properties;
using Utility;
using errori = Utility.clsErrori;
using GestoreMessaggi;
using GestoreFramework;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Categorie : TelerikBase
    {
        /// <summary>
        /// Detached copy of a grid row, taken in grdCategoria_CellValidating;
        /// btnRipristinaCampo_Click copies its cell values back into the current row by column
        /// name.
        /// </summary>
        private GridViewRowInfo riga;
        /// <summary>
        /// Serves as the class part of every error message and is also assigned as the form's Name
        /// in InitializeComponent.
        /// </summary>
        private const string NomeClasse = "Frm_Categorie";
        /// <summary>
        /// Holds the record code in use. It is 0 while inserting, and it is passed to the rights,
        /// visibility, rule and barcode lookups and to several dialogs.
        /// </summary>
        private int iCodiceCategoria;
        private int iCodiceCampo;
        /// <summary>
        /// -999 is the "no row snapshotted" marker. grdCategoria_CellValidating takes a new
        /// snapshot only when the row index differs from this value, and a successful
        /// grdCategoria_RowValidating puts it back to -999 so the next edit snapshots again.
        /// </summary>
        private int iRowIndex = -999;
        /// <summary>
        /// Set from clsCat.GetMaxPosizioneDB when a record is loaded in edit mode, and to 0 when a
        /// new record is started.
        /// </summary>
        private int iPosizione;
        /// <summary>
        /// Set by AnnullaModifiche and by a failed row validation.
        /// </summary>
        private bool bAnnullaModifiche;
        /// <summary>
        /// The single object shared by every handler. Several dialogs (barcode mapping, file-name
        /// rule) hand back an object that replaces it outright, so later saves use whatever those
        /// dialogs returned.
        /// </summary>
        private ClsCategoria clsCat;
        /// <summary>
        /// Becomes true when a cell edit leaves a modified row, except for Obbligatorio edits.
        /// ReloadGrid and row deletions reset it, and btnCancellaCampo_Click passes it to
        /// clsCat.ValidaEliminazioneListaCorpo.
        /// </summary>
        private bool bGridCambiata;
        /// <summary>
        /// Persists the form's width and height under the key "FORM_CATEGORIE" for the current
        /// login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Starts true, but Frm_Categorie_Load calls ModificaCategoria, so the form is already in
        /// edit mode when it first appears.
        /// </summary>
        private bool bIsNuovo = true;
        /// <summary>
        /// One instance reused across reloads: ValorizzaDataSource gives it the description "---"
        /// and appends it to each freshly read metadata collection, so the combo always offers an
        /// empty choice.
        /// </summary>
        private ClsMetadato metadatoNull = new ClsMetadato();
        /// <summary>
        /// -1 means no start row has been picked for the double-click move. Otherwise it holds the
        /// Posizione of the row picked by the first double-click.
        /// </summary>
        int indexPartenza = -1;

        /// <summary>
        /// Builds the controls, creates clsCat bound to this form and binds an empty grid. clsCat
        /// must exist before ReloadGrid, because ValorizzaDataSource reads clsCat.CorpoCAT and
        /// creates an empty list when it is null.
        /// </summary>
        public Frm_Categorie()
        {
            // NomeMetodo is set before GetChiamante so that the error text built here names the
            // constructor.
            NomeMetodo = NomeClasse;
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                clsCat = new ClsCategoria(this);
                ReloadGrid(grdCategoria);

                // l'ultima riga è selezionata in modo predefinito, oltre chiaramente al cursore  
                grdCategoria.GridNavigator.SelectLastRow();
                // Sorts by Posizione after the initial binding, the same sort SpostaCampo later
                // checks for before it allows a move.
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
            }
            catch (Exception ex)
            {
                // A failure while building the form is reported as blocking, unlike the
                // non-blocking report used by the Load handler.
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        #region "Eventi"

        /// <summary>
        /// Applies the toolbar look, restores the saved size, switches to edit mode and fills the
        /// protocol-type list.
        /// </summary>
        private void Frm_Categorie_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Categorie_Load";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Gives six of the toolbar strips their default appearance through
                // ClsUtilityTelerik.
                ImpostaCommandBar();

                // recupero dati per migliore visualizzazione maschera
                if (rec.GetRecent(ClsFramework.Login, "FORM_CATEGORIE", out int f1, out int f2))
                {
                    // Runs only when GetRecent finds a saved entry for this login. Otherwise the
                    // form keeps its designer size of 998 by 534 and its default position.
                    Width = f1;
                    Height = f2;
                    CenterToScreen();
                }

                // bIsNuovo is still true here, so ModificaCategoria takes its branch without a
                // confirmation prompt and moves the form into edit mode with an empty combo.
                ModificaCategoria();

                // The list shows Descrizione and uses Tipo as the value. The entry with empty text
                // and value is the one that later assignments of "" to SelectedValue select when a
                // record has no protocol type.
                ddlCategoriaTipo.DataSource = ClsProtocolloTipo.GetAllCollection();
                ddlCategoriaTipo.ValueMember = "Tipo";
                ddlCategoriaTipo.DisplayMember = "Descrizione";
                ddlCategoriaTipo.Items.Add(new RadListDataItem("", ""));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.NonBloccante);
            }
        }

        /// <summary>
        /// Saves the current size when the form closes, by any path, including the Close calls made
        /// after a successful save.
        /// </summary>
        private void Frm_Categorie_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_Categorie_FormClosed";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_CATEGORIE", Width, Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.NonBloccante);
            }
        }

        /// <summary>
        /// Loads the record chosen in cmbCategoria into clsCat, fills the header controls from it
        /// and rebinds the grid.
        /// </summary>
        private void cmbCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbCategoria_SelectedIndexChanged";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Drops any half-finished double-click move, because the grid is about to show a
                // different record.
                indexPartenza = -1; // Doubleclick mapping riga
                // The three tests short-circuit, so ValorizzaClasseCategoriaByCodice loads a
                // record only when an entry is really selected. Clearing the combo (SelectedIndex
                // -1, SelectedValue null) fails the first two tests and only the final sort runs.
                if (cmbCategoria.SelectedValue != null && cmbCategoria.SelectedIndex != -1 && clsCat.ValorizzaClasseCategoriaByCodice((int)cmbCategoria.SelectedValue))
                {
                    if (clsCat != null)
                    {
                        Cursor.Current = Cursors.WaitCursor;
                        // Shows the selected code in the disabled code box.
                        txtCodiceCategoria.Text = cmbCategoria.SelectedValue.ToString();

                        chkVersion.Checked = clsCat.TestataCAT.Versioning;

                        // Setto campi protocollo
                        if (clsCat.TestataCAT.TipoProtocollo != string.Empty)
                        {
                            // An empty TipoProtocollo selects the blank entry added in
                            // Frm_Categorie_Load, which in turn disables the series box through
                            // ddlCategoriaTipo_SelectedIndexChanged.
                            ddlCategoriaTipo.SelectedValue = clsCat.TestataCAT.TipoProtocollo;
                        }
                        else
                        {
                            ddlCategoriaTipo.SelectedValue = "";
                        }

                        // The change-protocol flag is shown only when the record has a series.
                        // With an empty series, both the text and the check box are cleared.
                        if (clsCat.TestataCAT.SerieProtocollo != string.Empty)
                        {
                            txtSerieProtocollo.Text = clsCat.TestataCAT.SerieProtocollo;
                            chkAbilitaModificaProtocollo.Checked = clsCat.TestataCAT.AmmettiCambioProtocollo;
                        }
                        else
                        {
                            txtSerieProtocollo.Text = "";
                            chkAbilitaModificaProtocollo.Checked = false;
                        }

                        iCodiceCategoria = (int)cmbCategoria.SelectedValue;
                        // Rebinds the grid to the CorpoCAT list just loaded by
                        // ValorizzaClasseCategoriaByCodice.
                        ReloadGrid(grdCategoria);
                        Cursor.Current = Cursors.Default;
                        // In edit mode the form rebuilds clsCat from its own controls at once.
                        // This reads the grid rows back into CorpoCAT, fetches any empty rights,
                        // rule, visibility and barcode lists for this code, and runs
                        // clsCat.ValidaDati.
                        if (!bIsNuovo)
                        {
                            // In modifica
                            iCodiceCategoria = Convert.ToInt32(cmbCategoria.SelectedValue);
                            ValorizzaClasseCategoriaByInterfaccia(ClsStrutture.enumOperazione.Modifica);
                            // Takes the highest stored position for the loaded record.
                            iPosizione = clsCat.GetMaxPosizioneDB();
                            ClsWinFormGriglie.MoveCursorToFirstRow(grdCategoria);
                            grdCategoria.ReadOnly = false;
                        }
                        else
                        {
                            // In inserimento
                            iCodiceCategoria = 0;
                        }
                    }
                    else
                    {
                        iPosizione = 0;
                        grdCategoria.ReadOnly = true;
                    }
                }

                // Runs even when nothing was loaded, so the grid always ends up sorted by
                // Posizione.
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Marks the grid as changed after an edit on a modified row, which later shapes the check
        /// run by clsCat.ValidaEliminazioneListaCorpo.
        /// </summary>
        private void grdCategoria_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            NomeMetodo = "grdCategoria_CellEndEdit";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Toggling Obbligatorio never marks the grid as changed, just as
                // grdCategoria_CellValidating ignores that column.
                if (e.Column.Name == "Obbligatorio")
                {
                    return;
                }
                if (e.Row.IsModified)
                {
                    bGridCambiata = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Validates the current row through CorpoCategoria.ValidaRigaCorpoCategoria. On success it
        /// writes the normalised values back into the row and into clsCat.CorpoCAT; on failure it
        /// keeps the user on the row.
        /// </summary>
        private void grdCategoria_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grdCategoria_RowValidating";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            string messaggio = string.Empty;
            try
            {
                if (grdCategoria.CurrentRow != null)
                {
                    grdCategoria.CurrentRow.ErrorText = string.Empty;
                    e.Cancel = false;
                    bAnnullaModifiche = false;
                    string err = string.Empty;
                    if (!bAnnullaModifiche)
                    {
                        // A CorpoCategoria is built only for a modified row that is either a bound
                        // data row or the new-row with nothing bound yet. Any other row gives null
                        // and skips validation.
                        CorpoCategoria corpoAppValidazione = (!(grdCategoria.CurrentRow is GridViewNewRowInfo) && grdCategoria.CurrentRow.DataBoundItem != null && grdCategoria.CurrentRow.IsModified) || (grdCategoria.CurrentRow is GridViewNewRowInfo && grdCategoria.CurrentRow.DataBoundItem == null && grdCategoria.CurrentRow.IsModified) ? GetCorpoCategoriaByInterfaccia(grdCategoria.CurrentRow) : null;
                        if (corpoAppValidazione != null)
                        {
                            // Hands this form to the row object as the sender used for messages
                            // raised during its validation.
                            corpoAppValidazione.senderPerGestore = this;
                            if (!corpoAppValidazione.ValidaRigaCorpoCategoria(out messaggio))
                            {
                                // Cancelling keeps the grid on the invalid row until it passes or
                                // the edit is undone.
                                e.Cancel = true;
                                bAnnullaModifiche = true;
                                grdCategoria.CurrentRow.ErrorText = err;
                            }
                            else
                            {
                                // Copies the validated values into the row. Tipo and Metadato come
                                // from the cmbTipo and cmbMetadato combos through
                                // GetCorpoCategoriaByInterfaccia, so this step carries the combo
                                // choices into the hidden Tipo and Metadato columns.
                                grdCategoria.CurrentRow.Cells["Tipo"].Value = corpoAppValidazione.Tipo;
                                grdCategoria.CurrentRow.Cells["ChiavePrimaria"].Value = corpoAppValidazione.ChiavePrimaria;
                                grdCategoria.CurrentRow.Cells["Univoco"].Value = corpoAppValidazione.Univoco;
                                grdCategoria.CurrentRow.Cells["Visibile"].Value = corpoAppValidazione.Visibile;
                                grdCategoria.CurrentRow.Cells["Metadato"].Value = corpoAppValidazione.Metadato;
                                grdCategoria.CurrentRow.Cells["CodTabella"].Value = corpoAppValidazione.CodTabella;
                                grdCategoria.CurrentRow.Cells["CodCampo"].Value = corpoAppValidazione.CodCampo;
                                grdCategoria.CurrentRow.Cells["Obbligatorio"].Value = corpoAppValidazione.Obbligatorio;
                                grdCategoria.CurrentRow.Cells["NascondiAdUtente"].Value = corpoAppValidazione.NascondiAdUtente;
                                // Lets the next edit take a fresh snapshot in
                                // grdCategoria_CellValidating.
                                iRowIndex = -999;

                                if (clsCat.CorpoCAT != null)
                                {
                                    // Replaces the entry that has the same Nome. If none exists,
                                    // Find gives null, Remove(null) changes nothing, and the
                                    // validated row is simply appended. Any Nome shared by two
                                    // entries replaces only the first match.
                                    CorpoCategoria c = clsCat.CorpoCAT.Find(x => x.Nome == corpoAppValidazione.Nome);
                                    _ = clsCat.CorpoCAT.Remove(c);
                                    clsCat.CorpoCAT.Add(corpoAppValidazione);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Takes a snapshot of a row when editing moves onto it, and keeps new edits on the
        /// Descrizione column.
        /// </summary>
        private void grdCategoria_CellValidating(object sender, CellValidatingEventArgs e)
        {
            NomeMetodo = "grdCategoria_CellValidating";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A null column can arrive here, and it would make the checks below throw.
                if (e.Column == null)
                {
                    return;
                }
                if (e.Column.Name == "Obbligatorio")
                {
                    return;
                }

                // A snapshot is taken only for a row with a non-empty Nome whose index differs
                // from iRowIndex. For example, the first edit on row 3 (iRowIndex -999) copies row
                // 3. Further edits on row 3 keep that first copy until a successful row validation
                // resets iRowIndex.
                if (e.Row != null && e.Row.Cells["Nome"].Value != null && !e.Row.Cells["Nome"].Value.ToString().Equals(string.Empty) && e.RowIndex != iRowIndex)
                {
                    iRowIndex = e.RowIndex;
                    // Builds a row on the same view that is not added to the grid, so the copied
                    // values stay apart from later edits. The values are copied cell by cell from
                    // the row; e.Value, the value being validated, is not read.
                    GridViewRowInfo row = new GridViewRowInfo(e.Row.ViewInfo);

                    foreach (GridViewCellInfo cell in e.Row.Cells)
                    {
                        row.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                    }
                    riga = row; // riga appena confermata e quindi selezionata 
                }

                // For any data row (index not -1), puts the Descrizione cell into edit mode.
                if (e.Row != null && e.Row.Index != -1)
                {
                    _ = e.Row.Cells["Descrizione"].BeginEdit();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Shows "*" in place of the stored default "01/01/1800". It sets the cell's Value rather
        /// than only its displayed text, so later reads of the cell, including
        /// GetCorpoCategoriaByInterfaccia, see "*".
        /// </summary>
        private void grdCategoria_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            if (e.Row.Cells["ValDefault"] != null && e.Row.Cells["ValDefault"].Value != null && e.Row.Cells["ValDefault"].Value.ToString() == "01/01/1800")
            {
                e.Row.Cells["ValDefault"].Value = "*";
            }
        }

        #endregion

        /// <summary>
        /// Clears the combo to a prompt text and empties clsCat. Exceptions are swallowed.
        /// </summary>
        private void ReloadComboCategoria()
        {
            try
            {
                _ = cmbCategoria.DropDownListElement.Focus();
                // Setting SelectedIndex to -1 raises cmbCategoria_SelectedIndexChanged. That
                // handler loads nothing because nothing is selected.
                cmbCategoria.SelectedIndex = -1;
                cmbCategoria.Text = "Selezionare una categoria";
                cmbCategoria.SelectedValue = null;
                txtCodiceCategoria.Text = string.Empty;
                // After this, clsCat.CorpoCAT is null, so the delete and restore-field handlers
                // return at once until a record is loaded again.
                SvuotaClsCategoria(false);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Opens the association dialog on data kept in step with the current body, then copies the
        /// dialog's changes back into the body.
        /// </summary>
        public void ImpostaCampiArchiviazioneSostitutiva()
        {
            NomeMetodo = "ImpostaCampiArchiviazioneSostitutiva";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Must run before the dialog so it starts from the current CorpoCAT. The reverse
                // copy after ShowDialog brings the edits back.
                clsCat.AggiornaCorpoAssociazioneDaCorpoCategoria();
                Frm_AssociaCampiArchSost frm = new Frm_AssociaCampiArchSost(clsCat.AssociazioneTipoDocumento);
                _ = frm.ShowDialog();
                clsCat.AggiornaCorpoCategoriaDaCorpoAssociazione();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        #region COMANDI SU FORM

        /// <summary>
        /// Applies the default strip styling to the strips that carry the main commands.
        /// </summary>
        private void ImpostaCommandBar()
        {
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarGenerale);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarRiga);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarGrafica);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarDiritti);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarNuova);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarModifica);
        }

        /// <summary>
        /// Moves the current field one place up or down through clsCat.Sposta, then reloads the
        /// grid and puts the selection back on the same grid index.
        /// </summary>
        private void SpostaCampo(ClsStrutture.enumDirezioni direzione)
        {
            NomeMetodo = "SpostaCampo";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Gives the shared grid helper this form as its sender.
                ClsWinFormGriglie.senderInterfaccia = this;
                // The header and new-row have index -1, so a move needs a real data row.
                if (grdCategoria.CurrentRow == null || grdCategoria.CurrentRow.Index == -1)
                {
                    return;
                }
                // A move needs the grid sorted by Posizione. If it is not, the user may sort it,
                // but the method returns in either case, so the button has to be pressed again.
                if (!ClsWinFormGriglie.IsGridOrdinato(grdCategoria, "Posizione"))
                {
                    if (clsMessaggioCustom.show(errori.enumTipoErrore.ORDINAMENTO_SPOSTAMENTO_CAMPO, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
                    }
                    return;
                }

                // The grid index is kept so the selection returns to the same screen row after the
                // reload, whatever field ends up there.
                int index = grdCategoria.CurrentRow.Index;
                // The Posizione value, read through its text form, is the key that clsCat.Sposta
                // uses to find the field.
                int codiceCorpo = Convert.ToInt32(grdCategoria.CurrentRow.Cells["Posizione"].Value.ToString());

                grdCategoria.ClearSelection();

                clsCat.Sposta(codiceCorpo, direzione);

                ReloadGrid(grdCategoria);
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
                grdCategoria.ClearSelection();
                grdCategoria.Rows[index].IsSelected = true;
                grdCategoria.CurrentRow = grdCategoria.Rows[index];
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Puts the form into edit mode: it shows the combo and rename check box, empties clsCat,
        /// rebinds the combo, swaps which save buttons are active, and fetches rights for the code
        /// now in the combo.
        /// </summary>
        private void AbilitaGestioneModificaCategoria()
        {
            NomeMetodo = "AbilitaGestioneModificaCategoria";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                chkRinomina.Visible = true;
                chkRinomina.Checked = false;
                txtRinomina.Text = string.Empty;
                cmbCategoria.Visible = true;
                txtNomeCategoria.Visible = false;

                // bIsNuovo is set before the combo is rebound, so any selection change raised by
                // the binding is handled as an edit.
                bIsNuovo = false;
                SvuotaClsCategoria(false);
                // LoadComboCategoria also clears the grid rows.
                _ = LoadComboCategoria();

                // Edit-mode saving and deleting become active with their highlighted images. The
                // two insert-mode save buttons below get the dimmed images.
                btnSalvaModifica.Enabled = true;
                btnEliminaCategoria.Enabled = true;
                btnSalvaModifica.Image = Resources.Salva_rollOver_;
                btnEliminaCategoria.Image = Resources.EliminaTabellaBase_rollOver_;

                btn_SalvaCreaNuova.Enabled = false;
                btn_SalvaNuovaEsci.Enabled = false;
                btn_SalvaCreaNuova.Image = Resources.SalvaCreaNuova_rollOut_;
                btn_SalvaNuovaEsci.Image = Resources.SalvaEsci_rollOut_;

                // Convert.ToInt32 turns a null SelectedValue into 0, so with nothing selected
                // after rebinding, the rights below are fetched for code 0.
                iCodiceCategoria = Convert.ToInt32(cmbCategoria.SelectedValue);
                clsCat.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                clsCat.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Empties clsCat. With bDuplica false, it drops the header, body and user visibility. With
        /// bDuplica true, it keeps the non-system body rows, numbered again from 1, with their user
        /// visibility carried over. Both paths drop rights, rule and barcode lists.
        /// </summary>
        private void SvuotaClsCategoria(bool bDuplica)
        {
            if (!bDuplica)
            {
                clsCat.TestataCAT = null;
                clsCat.CorpoCAT = null;
                clsCat.UtenteVisibilita = null;
            }
            else
            {
                int codiceCategoria = 0;
                // Visibility is read from the source record only when its header carries a code.
                // Otherwise UtenteVisibilita keeps its current content.
                if (clsCat.TestataCAT.Codice != null)
                {
                    codiceCategoria = clsCat.TestataCAT.Codice.Value;
                    clsCat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(codiceCategoria);
                }

                clsCat.TestataCAT = null;

                int numCampo = 0;
                List<CorpoCategoria> listaAppo = new List<CorpoCategoria>();
                // Assumes CorpoCAT is not null when duplicating; btnDuplicazioneCategoria_Click
                // reaches here only after a record has been bound.
                foreach (var item in clsCat.CorpoCAT)
                {
                    if (!item.CampoDiSistema)
                    {
                        numCampo++;

                        if (clsCat.UtenteVisibilita != null && clsCat.UtenteVisibilita.Count > 0)
                        {
                            // Only entries not yet marked Copiato move. Suppose two non-system
                            // fields appear in list order as NumCampo 2 then 1. The first becomes
                            // 1, and its entries move from 2 to 1 and are marked. The second
                            // becomes 2, and only its own unmarked entries with CodCampo 1 move to
                            // 2, not the ones just moved.
                            List<ClsUtenteVisibilita> listaAppUtente = clsCat.UtenteVisibilita.Where(x => x.CodCampo == item.NumCampo && !x.Copiato).ToList();
                            foreach (var Utente in listaAppUtente)
                            {
                                Utente.CodCampo = numCampo;
                                Utente.Copiato = true;
                            }
                        }

                        // System fields are left out, so the kept fields become 1, 2, 3 and so on
                        // in list order. CodCategoria 0 ties them to no stored record.
                        item.NumCampo = numCampo;
                        item.CodCategoria = 0;
                        listaAppo.Add(item);
                    }
                }
                clsCat.CorpoCAT = null;
                clsCat.CorpoCAT = listaAppo;
            }
            // These lists are dropped in both modes; ValorizzaClasseCategoriaByInterfaccia fetches
            // them again for the current code whenever they are null or empty.
            clsCat.DirittiDitta = null;
            clsCat.DirittiGruppi = null;
            clsCat.RegolaNomeFile = null;
            clsCat.BarcodeMappatura = null;
        }

        /// <summary>
        /// Puts the form into insert mode, either blank or, with bDuplica true, keeping the current
        /// body. It resets the header controls, swaps the active save buttons and fetches rights
        /// for code 0.
        /// </summary>
        private void AbilitaGestioneNuovaCategoria(bool bDuplica)
        {
            NomeMetodo = "AbilitaGestioneNuovaCategoria";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Must come before ReloadGrid so the grid binds the trimmed duplicate list or, for
                // a blank record, the new empty list ValorizzaDataSource creates.
                SvuotaClsCategoria(bDuplica);

                grdCategoria.Rows.Clear();
                ReloadGrid(grdCategoria);
                iPosizione = 0;

                chkRinomina.Visible = false;

                // Clears the header options so nothing from the previous record carries into the
                // new one.
                chkVersion.Checked = false;

                ddlCategoriaTipo.SelectedValue = "";
                txtSerieProtocollo.Text = "";
                chkAbilitaModificaProtocollo.Checked = false;

                txtRinomina.Visible = false;
                cmbCategoria.Visible = false;
                txtCodiceCategoria.Text = string.Empty;
                txtNomeCategoria.Text = string.Empty;
                txtNomeCategoria.Visible = true;

                // Switches ValorizzaClasseCategoriaByInterfaccia to reading the name from
                // txtNomeCategoria.
                bIsNuovo = true;

                ClsWinFormGriglie.MoveCursorToFirstRow(grdCategoria);
                _ = txtNomeCategoria.Focus();

                // The edit-mode buttons are dimmed and disabled, and the two insert-mode save
                // buttons are enabled with highlighted images.
                btnSalvaModifica.Enabled = false;
                btnEliminaCategoria.Enabled = false;
                btnSalvaModifica.Image = Resources.Salva_rollOut_;
                btnEliminaCategoria.Image = Resources.EliminaTabellaBase_rollOut_;

                btn_SalvaCreaNuova.Enabled = true;
                btn_SalvaNuovaEsci.Enabled = true;
                btn_SalvaCreaNuova.Image = Resources.SalvaCreaNuova_rollOver_;
                btn_SalvaNuovaEsci.Image = Resources.SalvaEsci_rollOver_;

                iCodiceCategoria = 0; // In inserimento
                // Code 0 is passed as the object code, so the rights lists start from whatever the
                // lookup gives for an unsaved record.
                clsCat.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                clsCat.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Copies the form into clsCat: header fields from the controls, body from the grid rows,
        /// and any empty related lists fetched for iCodiceCategoria. It then runs
        /// clsCat.ValidaDati. It returns false on a missing name, an empty grid, failed validation
        /// or any exception.
        /// </summary>
        private bool ValorizzaClasseCategoriaByInterfaccia(ClsStrutture.enumOperazione operazione)
        {
            NomeMetodo = "ValorizzaClasseCategoriaByInterfaccia";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // SalvaCategoria always passes Nuovo. A header that already exists is kept and
                // only overwritten field by field below.
                if (operazione == ClsStrutture.enumOperazione.Nuovo)
                {
                    if (clsCat.TestataCAT == null)
                        clsCat.TestataCAT = new TestaCategoria(this);

                    txtCodiceCategoria.Text = string.Empty;
                }

                string appoNomeCategoria = string.Empty;
                // The name comes from txtNomeCategoria in insert mode, or from the combo's
                // selected text in edit mode. A missing name is reported as non-blocking in the
                // first case and blocking in the second.
                if (bIsNuovo)
                {
                    if (txtNomeCategoria.Text == null || txtNomeCategoria.Text.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_NOME_CATEGORIA, ClsStrutture.enumTipoErrore.NonBloccante);
                        return false;
                    }
                    appoNomeCategoria = txtNomeCategoria.Text;
                }
                else
                {
                    if (cmbCategoria.SelectedItem.Text == null || cmbCategoria.SelectedItem.Text.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_NOME_CATEGORIA, ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }

                    appoNomeCategoria = cmbCategoria.SelectedItem.Text;

                    // The rename text replaces the combo name only when the box is checked, the
                    // text is not blank, and it differs, ignoring case, from "Nuovo nome
                    // Categoria". The placeholder "Nuovo nome categoria" that
                    // chkRinomina_ToggleStateChanged writes therefore never becomes the name.
                    if (chkRinomina.Checked && !string.IsNullOrEmpty(txtRinomina.Text.Trim()) && !txtRinomina.Text.Equals("Nuovo nome Categoria", StringComparison.OrdinalIgnoreCase))
                    {
                        appoNomeCategoria = txtRinomina.Text;
                    }
                }

                clsCat.TestataCAT.Descrizione = appoNomeCategoria;
                clsCat.TestataCAT.Versioning = chkVersion.Checked;
                // Choosing the blank type still gives a non-null value of "", so TipoProtocollo
                // becomes "" while the series and flag are copied from their controls. The series
                // is stored in upper case.
                if (ddlCategoriaTipo.SelectedValue != null)
                {
                    clsCat.TestataCAT.TipoProtocollo = ddlCategoriaTipo.SelectedValue.ToString();
                    clsCat.TestataCAT.SerieProtocollo = txtSerieProtocollo.Text.ToUpper();
                    clsCat.TestataCAT.AmmettiCambioProtocollo = chkAbilitaModificaProtocollo.Checked;
                }
                else
                {
                    clsCat.TestataCAT.TipoProtocollo = "";
                    clsCat.TestataCAT.SerieProtocollo = "";
                    clsCat.TestataCAT.AmmettiCambioProtocollo = false;
                }

                // In edit mode the header code always follows the combo selection.
                if (!bIsNuovo)
                {
                    clsCat.TestataCAT.Codice = Convert.ToInt32(cmbCategoria.SelectedValue);
                }

                // A record with no body rows is refused before any list is fetched.
                if (grdCategoria.Rows.Count <= 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, "Errore Categoria: StrutturaProspettive non presente, valorizzare il corpo.", ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                // Rebuilds the whole body from the grid rows, in grid order, replacing the list
                // object that clsCat held.
                clsCat.CorpoCAT = GetListaCorpoCategoriaByGridViewRows(grdCategoria.Rows);

                // Each related list is fetched for iCodiceCategoria only when it is null or empty,
                // so lists already edited through the dialogs are kept. In insert mode the code
                // used is 0.
                if (clsCat.DirittiGruppi == null || clsCat.DirittiGruppi.Count == 0)
                {
                    clsCat.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                }

                if (clsCat.DirittiDitta == null || clsCat.DirittiDitta.Count == 0)
                {
                    clsCat.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
                }

                if (clsCat.RegolaNomeFile == null || clsCat.RegolaNomeFile.Count == 0)
                {
                    clsCat.RegolaNomeFile = ClsRegolaNomeFile.GetRegolaFile(iCodiceCategoria);
                }

                if (clsCat.UtenteVisibilita == null || clsCat.UtenteVisibilita.Count == 0)
                {
                    clsCat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(iCodiceCategoria);
                }

                if (clsCat.BarcodeMappatura == null || clsCat.BarcodeMappatura.Count == 0)
                {
                    clsCat.BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(iCodiceCategoria);
                }

                // Validation runs last, on the fully filled object, with the same operation that
                // was passed in.
                if (!clsCat.ValidaDati(operazione, false))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Converts each selected row into a CorpoCategoria. A row that fails conversion comes back
        /// from GetCorpoCategoriaByInterfaccia as null and is added to the list as null.
        /// </summary>
        private List<CorpoCategoria> GetListaCorpoCategoriaByGridViewRows(GridViewSelectedRowsCollection gridViewSelectedRowsCollection)
        {
            // The local NomeMetodo hides the form's member, so the form-wide NomeMetodo keeps the
            // caller's name.
            string NomeMetodo = "GetListaCorpoCategoriaByGridViewRows";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<CorpoCategoria> listaAppo = new List<CorpoCategoria>();
                foreach (GridViewRowInfo row in gridViewSelectedRowsCollection)
                {
                    CorpoCategoria rigaAppo = GetCorpoCategoriaByInterfaccia(row);
                    listaAppo.Add(rigaAppo);
                }
                return listaAppo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Converts every grid row, in grid order. ValorizzaClasseCategoriaByInterfaccia uses this
        /// overload to rebuild CorpoCAT.
        /// </summary>
        public List<CorpoCategoria> GetListaCorpoCategoriaByGridViewRows(GridViewRowCollection gridViewRowCollection)
        {
            string NomeMetodo = "GetListaCorpoCategoriaByGridViewRows";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<CorpoCategoria> listaAppo = new List<CorpoCategoria>();
                foreach (GridViewRowInfo row in gridViewRowCollection)
                {
                    CorpoCategoria rigaAppo = GetCorpoCategoriaByInterfaccia(row);
                    listaAppo.Add(rigaAppo);
                }
                return listaAppo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public CorpoCategoria GetCorpoCategoriaByInterfaccia(GridViewRowInfo riga)
        {
            // Declared locally like the list builders, so the shared NomeMetodo is not changed.
            string NomeMetodo = "GetCorpoCategoriaByInterfaccia";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            // Convert.ToInt32 and Convert.ToInt16 turn an empty (null) cell into 0. A Lunghezza
            // above 32767 raises an overflow, which is caught below and gives null.
            try
            {
                // Flag cells that are null become false. Tipo and Metadato are read from the
                // cmbTipo and cmbMetadato combo columns, not from the hidden Tipo and Metadato
                // columns. Text cells that are null become empty strings, except Tipo and
                // Metadato, which stay null. Visibile is always true.
                CorpoCategoria rigaAppo = new CorpoCategoria(this)
                {
                    CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value),
                    NumCampo = Convert.ToInt32(riga.Cells["NumCampo"].Value),
                    CampoDiSistema = riga.Cells["CampoDiSistema"].Value != null && Convert.ToBoolean(riga.Cells["CampoDiSistema"].Value), // può capitare che il valore null sia indesiderato
                    CampoAggiuntivo = riga.Cells["CampoAggiuntivo"].Value != null && Convert.ToBoolean(riga.Cells["CampoAggiuntivo"].Value), // può capitare che il valore null sia indesiderato
                    NascondiAdUtente = riga.Cells["NascondiAdUtente"].Value != null && Convert.ToBoolean(riga.Cells["NascondiAdUtente"].Value), // può capitare che il valore null sia indesiderato
                    ChiavePrimaria = riga.Cells["ChiavePrimaria"].Value != null && Convert.ToBoolean(riga.Cells["ChiavePrimaria"].Value), // può capitare che il valore null sia indesiderato
                    CodCampo = Convert.ToInt32(riga.Cells["CodCampo"].Value),
                    CodGruppo = Convert.ToInt32(riga.Cells["CodGruppo"].Value),
                    Descrizione = riga.Cells["Descrizione"].Value == null ? string.Empty : riga.Cells["Descrizione"].Value.ToString(),
                    CodTabella = Convert.ToInt32(riga.Cells["CodTabella"].Value),
                    Posizione = Convert.ToInt32(riga.Cells["Posizione"].Value),
                    Nome = riga.Cells["Nome"].Value == null ? string.Empty : riga.Cells["Nome"].Value.ToString(),
                    Lunghezza = Convert.ToInt16(riga.Cells["Lunghezza"].Value),
                    Obbligatorio = riga.Cells["Obbligatorio"].Value != null && Convert.ToBoolean(riga.Cells["Obbligatorio"].Value),// può capitare che il valore null sia indesiderato
                    Tipo = riga.Cells["cmbTipo"].Value == null ? null : riga.Cells["cmbTipo"].Value.ToString(),
                    Univoco = riga.Cells["Univoco"].Value != null && Convert.ToBoolean(riga.Cells["Univoco"].Value), // può capitare che il valore null sia indesiderato
                    ValDefault = riga.Cells["ValDefault"].Value != null ? riga.Cells["ValDefault"].Value.ToString() : string.Empty,
                    Metadato = riga.Cells["cmbMetadato"].Value == null ? null : riga.Cells["cmbMetadato"].Value.ToString(),
                    TabellaBaseProvenienza = riga.Cells["TabellaBaseProvenienza"].Value == null ? string.Empty : riga.Cells["TabellaBaseProvenienza"].Value.ToString(),
                    Visibile = true
                };
                return rigaAppo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Undoes the current row edit. While editing, it cancels and reloads. On the new-row, it
        /// also deletes and disposes that row. In both cases it then moves the selection one row
        /// up. In any other state it does nothing.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (grid.IsInEditMode)
            {

                grid.CancelEdit();
                bAnnullaModifiche = true;
                ReloadGrid(grid);
                _ = grid.GridNavigator.SelectPreviousRow(1);
            }
            else if (grid.CurrentRow is GridViewNewRowInfo)
            {
                grid.CancelEdit();
                bAnnullaModifiche = true;
                grid.CurrentRow.Delete();
                grid.CurrentRow.Dispose();
                ReloadGrid(grid);
                _ = grid.GridNavigator.SelectPreviousRow(1);
            }
        }

        /// <summary>
        /// Saves the form as a new record after a password check. It returns false when the
        /// password step is not confirmed or the form cannot be copied into clsCat. The result of
        /// clsCat.SalvaCategoria only decides whether the follow-up actions run.
        /// </summary>
        public bool SalvaCategoria(bool bSalvaCreaNuova, bool bSalvaEsci)
        {
            NomeMetodo = "SalvaCategoria";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                bool proc = true;
                Frm_RichiediPassword f = new Frm_RichiediPassword();
                // GetProcedi reports whether the password dialog allows the save to go on.
                f.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.Comandiere);
                _ = f.ShowDialog();
                proc = f.GetProcedi();
                f.Dispose();
                if (proc)
                {
                    if (ValorizzaClasseCategoriaByInterfaccia(ClsStrutture.enumOperazione.Nuovo))
                    {
                        if (clsCat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo))
                        {
                            if (bSalvaCreaNuova)
                            {
                                // After a successful save the form is reset for another blank
                                // record. With bSalvaEsci it closes instead, which also stores the
                                // size in Frm_Categorie_FormClosed.
                                AbilitaGestioneNuovaCategoria(false);
                            }
                            if (bSalvaEsci)
                            {
                                Close();
                            }
                        }
                    }
                    else
                    {
                        return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Opens the shared rights dialog for company rights on the current record and replaces
        /// clsCat.DirittiDitta with the list it returns. In edit mode a combo selection is
        /// required. In insert mode the combo is hidden, so the check is skipped.
        /// </summary>
        public void ImpostaDirittiDitta()
        {
            NomeMetodo = "ImpostaDirittiDitta";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.Report);
                        return;
                    }
                }

                Frm_DirittiGruppo frmDirittiGruppo = new Frm_DirittiGruppo();
                if (bIsNuovo)
                {
                    // An unsaved record is passed as code 0. A saved one passes its header code,
                    // where Convert.ToInt32 would turn a null Codice into 0.
                    frmDirittiGruppo.SetCodiceTabellaBase(0);
                }
                else
                {
                    frmDirittiGruppo.SetCodiceTabellaBase(Convert.ToInt32(clsCat.TestataCAT.Codice));
                }

                frmDirittiGruppo.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.CategorieDitta);
                frmDirittiGruppo.SetTipoGestione(ClsStrutture.enumOggettiPerDiritti.Categoria);
                // The dialog starts from the list held in clsCat, so edits made earlier in this
                // session are shown again.
                frmDirittiGruppo.SetListaDirittiDitta(clsCat.DirittiDitta);
                _ = frmDirittiGruppo.ShowDialog();
                clsCat.DirittiDitta = frmDirittiGruppo.GetListaDirittiDitta();
                frmDirittiGruppo.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, "Si è verificata la seguente eccezione nella routine di lancio form per impostare i diritti ditta associati alla tabella base attuale:" + ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Same flow as ImpostaDirittiDitta but for group rights. It passes the code through
        /// SetCodiceCategoria and stores the result in clsCat.DirittiGruppi. A missing selection is
        /// reported as non-blocking here.
        /// </summary>
        public void ImpostaDirittiGruppo()
        {
            NomeMetodo = "ImpostaDirittiGruppo";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.NonBloccante);
                        return;
                    }
                }

                Frm_DirittiGruppo frmDirittiGruppo = new Frm_DirittiGruppo();
                if (bIsNuovo)
                {
                    frmDirittiGruppo.SetCodiceCategoria(0);
                }
                else
                {
                    frmDirittiGruppo.SetCodiceCategoria(Convert.ToInt32(clsCat.TestataCAT.Codice));
                }

                frmDirittiGruppo.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Categorie);
                frmDirittiGruppo.SetTipoGestione(ClsStrutture.enumOggettiPerDiritti.Categoria);
                frmDirittiGruppo.SetListaDirittiGruppi(clsCat.DirittiGruppi);
                _ = frmDirittiGruppo.ShowDialog();
                clsCat.DirittiGruppi = frmDirittiGruppo.GetListaDirittiGruppi();
                frmDirittiGruppo.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private bool ValidaEliminazioneCategoria(GridViewRowInfo riga)
        {
            NomeMetodo = "ValidaEliminazione";
            _ = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            return false;
        }

        /// <summary>
        /// Saves edits to the selected record after a password check. On success it puts the form
        /// back into edit mode with nothing selected and resets a stored filter layout tied to the
        /// code.
        /// </summary>
        public bool SalvaModificaCategoria()
        {
            NomeMetodo = "SalvaModificaCategoria";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                bool proc = true;
                Frm_RichiediPassword f = new Frm_RichiediPassword();
                f.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.Comandiere);
                _ = f.ShowDialog();
                proc = f.GetProcedi();
                f.Dispose();
                if (proc)
                {
                    // Builds clsCat from the controls with the Modifica operation, which also
                    // takes the header code from the combo.
                    if (!ValorizzaClasseCategoriaByInterfaccia(ClsStrutture.enumOperazione.Modifica))
                    {
                        return false;
                    }

                    clsCat.senderPerGestore = this;
                    if (clsCat.SalvaCategoria(ClsStrutture.enumOperazione.Modifica))
                    {
                        // Rebinding the combo here reassigns iCodiceCategoria from the combo's new
                        // selection before the check below.
                        AbilitaGestioneModificaCategoria();
                        _ = cmbCategoria.DropDownListElement.Focus();
                        cmbCategoria.SelectedIndex = -1;
                        cmbCategoria.Text = "Selezionare una tabella";
                        SvuotaClsCategoria(false);

                        if (iCodiceCategoria != 0)
                        {
                            // The layout key embeds the code. For example, a value of 12 gives
                            // "frmfiltrodinamico_grd_KEY_P_12". A value of 0 skips the reset.
                            ClsRecentLayout.ResetFilterLayout(String.Format("frmfiltrodinamico_grd_KEY_P_{0}", iCodiceCategoria));
                        }
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        #endregion

        #region "TOOLBAR"

        /// <summary>
        /// In edit mode it requires a selected record. It then runs the association dialog and
        /// rebinds the grid so the body changes it made show up.
        /// </summary>
        private void btnAssociaCampiArchiviazioneSostitutiva_Click(object sender, EventArgs e)
        {
            if (cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", errori.enumTipoErrore.MANCA_SELEZIONE_CATEGORIA, ClsStrutture.enumTipoErrore.NonBloccante);
                    return;
                }
            }
            ImpostaCampiArchiviazioneSostitutiva();
            ReloadGrid(grdCategoria);
        }

        /// <summary>
        /// Only closes the form; Frm_Categorie_FormClosed then stores the size.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnModificaCategoria_Click(object sender, EventArgs e)
        {
            ModificaCategoria();
        }

        /// <summary>
        /// Switches to edit mode. If the form is already in edit mode, it asks for confirmation
        /// first, since the loaded record's unsaved changes are dropped. From insert mode it
        /// switches directly. Errors name the click handler because NomeMetodo is set to that text.
        /// </summary>
        private void ModificaCategoria()
        {
            NomeMetodo = "btnModificaCategoria_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!bIsNuovo)
                {
                    if (clsMessaggioCustom.show(errori.enumTipoErrore.MODIFICA_CATEGORIA_CAMPI_NON_SALVATI, ClsGestioneMessaggi.MessageBoxButtonsBF.OkCancel).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                    {
                        AbilitaGestioneModificaCategoria();
                        bIsNuovo = false;
                        SvuotaClsCategoria(false);
                        // Leaves the combo with no selection, so the grid stays empty until a
                        // record is picked.
                        ReloadComboCategoria();
                    }
                }
                else
                {
                    AbilitaGestioneModificaCategoria();
                    bIsNuovo = false;
                    ReloadComboCategoria();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Starts a new record from the one on screen. SvuotaClsCategoria(true) keeps its
        /// non-system fields, numbered again, plus their user visibility, while header, rights,
        /// rule and barcode data are dropped.
        /// </summary>
        private void btnDuplicazioneCategoria_Click(object sender, EventArgs e)
        {
            if (cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", errori.enumTipoErrore.MANCA_SELEZIONE_CATEGORIA, ClsStrutture.enumTipoErrore.NonBloccante);
                    return;
                }
            }

            // Focus is moved to the name box first, and AbilitaGestioneNuovaCategoria then makes
            // that box visible and clears it.
            txtNomeCategoria.TextBoxElement.TextBoxItem.HostedControl.Select();
            _ = txtNomeCategoria.TextBoxElement.TextBoxItem.Focus();
            AbilitaGestioneNuovaCategoria(true);
        }

        /// <summary>
        /// Starts a blank record. It asks for confirmation only when insert mode already has grid
        /// rows, or when the name box holds text.
        /// </summary>
        private void btnNuovaCategoria_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaCategoria_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // For example, in edit mode with a record loaded but an empty name box, the first
                // test fails (bIsNuovo is false), the second fails too, and the form switches with
                // no prompt.
                if ((bIsNuovo && grdCategoria.Rows.Count > 0) || !txtNomeCategoria.Text.Equals(string.Empty))
                {
                    if (clsMessaggioCustom.show(errori.enumTipoErrore.NUOVA_CATEGORIA_CAMPI_NON_SALVATI, ClsGestioneMessaggi.MessageBoxButtonsBF.OkCancel).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                    {
                        AbilitaGestioneNuovaCategoria(false);
                        // The rows are cleared again after the rebind, so no row from the previous
                        // binding stays visible.
                        grdCategoria.Rows.Clear();
                    }
                }
                else
                {
                    AbilitaGestioneNuovaCategoria(false);
                    grdCategoria.Rows.Clear();
                }

                // Puts the caret in the inner text box so the user can type the new name at once.
                txtNomeCategoria.TextBoxElement.TextBoxItem.HostedControl.Select();
                _ = txtNomeCategoria.TextBoxElement.TextBoxItem.Focus();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Saves the new record and, on success, resets the form for another one.
        /// </summary>
        private void btnSalvaCreaNuova_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaCreaNuova_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                _ = SalvaCategoria(true, false);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnSalvaNuovaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaNuovaEsci_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // SalvaCategoria closes the form on success. The combo reset runs afterwards
                // whatever the outcome.
                _ = SalvaCategoria(false, true);
                ReloadComboCategoria();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// In edit mode it requires a selection and asks for confirmation, then saves through
        /// SalvaModificaCategoria. The success notice is raised through GeneraErrore with the
        /// Report type.
        /// </summary>
        private void btnSalvaModifica_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaModifica_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            if (cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.Report);
                    return;
                }
            }

            if (clsMessaggioCustom.show(errori.enumTipoErrore.CONFERMA_MODIFICA_CATEGORIA, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                if (SalvaModificaCategoria())
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.SALVATAGGIO_AVVENUTO_CON_SUCCESSO, ClsStrutture.enumTipoErrore.Report);
                    // Clears the combo and clsCat, so the saved record has to be picked again to
                    // be seen.
                    ReloadComboCategoria();
                }
            }
        }

        #endregion

        #region "TOOLBAR CAMPI"

        /// <summary>
        /// Moves to the last grid row, then selects its Nome cell and starts editing it.
        /// </summary>
        private void btnNuovoCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovoCampo_Click";
            _ = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            grdCategoria.Select();
            _ = grdCategoria.Focus();

            ClsWinFormGriglie.MoveCursorToLastRow(grdCategoria);

            grdCategoria.CurrentRow.Cells["Nome"].IsSelected = true;

            grdCategoria.CurrentRow.Cells["Nome"].BeginEdit();

        }

        /// <summary>
        /// Only moves focus to txtNomeCategoria; it writes nothing to clsCat itself.
        /// </summary>
        private void btnSalvaCampo_Click(object sender, EventArgs e)
        {
            _ = txtNomeCategoria.Focus();
        }

        /// <summary>
        /// Undoes the current row. On the new-row it deletes one data row. On a data row it copies
        /// the snapshot held in riga back in.
        /// </summary>
        private void btnRipristinaCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristinaCampo_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // A null body means no record is bound (see SvuotaClsCategoria), so there is nothing
            // to restore.
            if (clsCat.CorpoCAT == null)
            {
                return;
            }

            try
            {
                if (grdCategoria.CurrentRow != null)
                {
                    // Acts when rows are selected or when the current row is the new-row (index
                    // -1).
                    if (grdCategoria.SelectedRows.Count > 0 || grdCategoria.CurrentRow.Index == -1)
                    {
                        if (grdCategoria.CurrentRow.Index == -1)
                        {
                            if (grdCategoria.CurrentRow is GridViewNewRowInfo && grdCategoria.Rows.Count > 0)
                            {
                                // The designer places the new-row at the bottom, so the data row
                                // deleted here is the last one. With the new-row at the top, the
                                // first row would be deleted instead.
                                if (grdCategoria.MasterTemplate.AddNewRowPosition == SystemRowPosition.Bottom)
                                {
                                    grdCategoria.Rows[grdCategoria.Rows.Count - 1].Delete();
                                }
                                else
                                {
                                    grdCategoria.Rows[0].Delete();
                                }
                            }
                        }
                        else if (riga != null)
                        {
                            // Copies every snapshot cell into the current row by column name,
                            // whatever row the snapshot came from.
                            foreach (GridViewCellInfo cell in riga.Cells)
                            {
                                grdCategoria.CurrentRow.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        #endregion

        #region "VARIE"

        /// <summary>
        /// Opens the group rights dialog through ImpostaDirittiGruppo.
        /// </summary>
        private void btnDirittiGruppo_Click(object sender, EventArgs e)
        {
            ImpostaDirittiGruppo();
        }

        /// <summary>
        /// Opens the company rights dialog through ImpostaDirittiDitta.
        /// </summary>
        private void btnDirittiDitta_Click(object sender, EventArgs e)
        {
            ImpostaDirittiDitta();
        }

        /// <summary>
        /// Opens the barcode mapping dialog for a saved record in edit mode. Whatever object the
        /// dialog returns becomes clsCat, including for later saves.
        /// </summary>
        private void btnMappaturaBarcode_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnMappatuaBarcode_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.NonBloccante);
                        return;
                    }
                }

                // A record still being inserted has no stored code yet, so the mapping is refused.
                if (bIsNuovo)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.CATEGORIA_NON_SALVATA_CORRETTAMENTE, ClsStrutture.enumTipoErrore.NonBloccante);
                    return;
                }

                Frm_MappaturaBarcode frm = new Frm_MappaturaBarcode();
                frm.SetBarcodeMappatura(bIsNuovo, iCodiceCategoria, clsCat);

                _ = frm.ShowDialog();
                clsCat = frm.GetCategoria();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Deletes the selected record after a confirmation and a password check, then puts the
        /// form back into edit mode with nothing selected. The selection check sits outside the try
        /// block.
        /// </summary>
        private void btnEliminaCategoria_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaCategoria_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.NonBloccante);
                    return;
                }
            }

            try
            {
                if (clsMessaggioCustom.show(errori.enumTipoErrore.CONFERMA_ELIMINAZIONE_CATEGORIA_CORPO, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    bool proc = true;
                    Frm_RichiediPassword f = new Frm_RichiediPassword();
                    f.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.Comandiere);
                    _ = f.ShowDialog();
                    proc = f.GetProcedi();
                    f.Dispose();
                    if (proc)
                    {
                        // clsCat is loaded again from the selected code just before the delete. If
                        // that load fails, nothing further happens and no message is shown.
                        if (clsCat.ValorizzaClasseCategoriaByCodice(Convert.ToInt32(cmbCategoria.SelectedValue)))
                        {
                            // All three options passed to clsCat.EliminaCategoria are false.
                            bool cancellaLottiAperti = false;
                            bool cancellaCatPerArchiviazioneBarcodeGenerici = false;
                            bool cancellaRecordCategoria = false;


                            if (clsCat.EliminaCategoria(cancellaLottiAperti, cancellaCatPerArchiviazioneBarcodeGenerici, cancellaRecordCategoria))
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.ELIMINAZIONE_AVVENUTA, ClsStrutture.enumTipoErrore.Report);
                                // Rebinds the combo and clears the selection so the deleted record
                                // is no longer offered.
                                AbilitaGestioneModificaCategoria();
                                ReloadComboCategoria();
                            }
                            else
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.ELIMINAZIONE_NON_CORRETTA, ClsStrutture.enumTipoErrore.NonBloccante);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Shows the rename box with its text selected when checked. When unchecked, it hides the
        /// box and writes the placeholder that ValorizzaClasseCategoriaByInterfaccia skips.
        /// </summary>
        private void chkRinomina_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (chkRinomina.Checked)
            {
                txtRinomina.Visible = true;
                txtRinomina.SelectAll();
            }
            else
            {
                txtRinomina.Visible = false;
                txtRinomina.Text = "Nuovo nome categoria";
            }
        }

        /// <summary>
        /// Opens the file-name rule dialog for a saved record whose header and body are loaded, and
        /// replaces clsCat with the object it returns.
        /// </summary>
        private void btnRegolaNomeFile_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRegolaNomeFile_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.NonBloccante);
                        return;
                    }
                }

                if (bIsNuovo)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.CATEGORIA_NON_SALVATA_REGOLA_NOME_FILE, ClsStrutture.enumTipoErrore.NonBloccante);
                    return;
                }

                // Header and body are both needed. With either one missing, the user is asked to
                // select a record instead.
                if (clsCat != null && clsCat.TestataCAT != null && clsCat.CorpoCAT != null)
                {
                    Frm_RegolaNomeFile f = new Frm_RegolaNomeFile();
                    f.SetCategoria(clsCat);
                    _ = f.ShowDialog();
                    clsCat = f.GetCategoria();
                    f.Dispose();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.SELEZIONARE_CATEGORIA_REGOLA_NOME_FILE, ClsStrutture.enumTipoErrore.NonBloccante);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Opens the user visibility dialog for a saved record. The dialog receives only the code,
        /// so clsCat.UtenteVisibilita is read again for that code after it closes.
        /// </summary>
        private void btnDirittiUtente_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiUtente_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_CATEGORIA, ClsStrutture.enumTipoErrore.NonBloccante);
                        return;
                    }
                }

                if (bIsNuovo)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.CATEGORIA_NON_SALVATA_CORRETTAMENTE, ClsStrutture.enumTipoErrore.NonBloccante);
                    return;
                }

                Frm_UtenteGruppiVisibilita f = new Frm_UtenteGruppiVisibilita(iCodiceCategoria);
                _ = f.ShowDialog();
                clsCat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(iCodiceCategoria);
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
                f.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Lets the user pick fields from a base table and merges them into the body. Without a
        /// group, it needs a non-empty field list and a non-zero table code. With a group, it needs
        /// only a non-null list and passes the group as well.
        /// </summary>
        private void btnGestioneCampiTabellaBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnGestioneCampiTabellaBase_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.Report);
                        return;
                    }
                }

                Frm_SceltaCampiPerCategoria f = new Frm_SceltaCampiPerCategoria();
                // An empty table object goes into the dialog, and the one it returns carries the
                // chosen table.
                ClsTabellaBase tabPerFormCatg = new ClsTabellaBase(this);

                f.SetCategoria(clsCat);
                f.SetTabellaBase(tabPerFormCatg);
                f.StartPosition = FormStartPosition.CenterScreen;
                _ = f.ShowDialog();

                tabPerFormCatg = f.GetTabellaBase();
                int? codGruppo = f.GetGruppo();
                if (codGruppo == null)
                {
                    if (tabPerFormCatg != null && tabPerFormCatg.TestataTB != null && tabPerFormCatg.TestataTB.Codice != null)
                    {
                        if (tabPerFormCatg.TestataTB.Codice != null && tabPerFormCatg.TestataTB.Codice != 0)
                        {
                            if (tabPerFormCatg.CorpoTB != null && tabPerFormCatg.CorpoTB.Count > 0)
                            {
                                // Only this no-group path creates an empty body before merging.
                                if (clsCat.CorpoCAT == null)
                                {
                                    clsCat.CorpoCAT = new List<CorpoCategoria>();
                                }

                                // The grid is rebound only when the merge reports success.
                                if (clsCat.AggiornaCorpoByTabellaBase(tabPerFormCatg.CorpoTB, Convert.ToInt32(tabPerFormCatg.TestataTB.Codice)))
                                {
                                    ReloadGrid(grdCategoria);
                                }
                            }
                        }
                    }
                }
                else
                {
                    if (tabPerFormCatg != null && tabPerFormCatg.TestataTB != null && tabPerFormCatg.TestataTB.Codice != null)
                    {
                        if (tabPerFormCatg.TestataTB.Codice != null && tabPerFormCatg.TestataTB.Codice != 0)
                        {
                            if (tabPerFormCatg.CorpoTB != null)
                            {
                                // The group is read again from the dialog and converted to int for
                                // the merge.
                                if (clsCat.AggiornaCorpoByTabellaBase(tabPerFormCatg.CorpoTB, Convert.ToInt32(tabPerFormCatg.TestataTB.Codice), Convert.ToInt32(f.GetGruppo())))
                                {
                                    ReloadGrid(grdCategoria);
                                }
                            }
                        }
                    }

                    f.Dispose();
                }

                // Re-sorting by Posizione keeps merged fields in position order.
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Edits the custom fields. The dialog starts from the custom fields drawn out of clsCat. A
        /// non-null result replaces them: the old ones are removed, then the returned list is
        /// added.
        /// </summary>
        private void btnGestioneCampiPersonalizzati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnGestioneCampiPersonalizzati_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_COMBO, ClsStrutture.enumTipoErrore.NonBloccante);
                        return;
                    }
                }

                Frm_InserCampiExtraCategoria f = new Frm_InserCampiExtraCategoria();
                List<CorpoCategoria> corpoTBFormExtraCampi = clsCat.ValorizzaCampiPersonalizzatiByClasseCategoria();
                f.SetCategoria(corpoTBFormExtraCampi);
                _ = f.ShowDialog();
                corpoTBFormExtraCampi = f.GetCategoria();
                if (corpoTBFormExtraCampi != null)
                {
                    // se esiste il corpo ed esistono già dei campi personalizzati, li eliminiamo prima di riaggiungerli
                    if (clsCat.RimuoviCampiPersonalizzatiByClasseCategoria() && clsCat.AggiungiCorpoByCampiPersonalizzati(corpoTBFormExtraCampi))
                    {
                        // Because && short-circuits, adding runs only after removal reports
                        // success, and the grid is rebound only when both succeed.
                        ReloadGrid(grdCategoria);
                    }
                }

                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
                f.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Opens the base-table association dialog for a saved record, passing the combo's code.
        /// Nothing is read back into clsCat afterwards.
        /// </summary>
        private void btnAssociazioneTabBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAssociazioneTabBase_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.MANCA_SELEZIONE_CATEGORIA, ClsStrutture.enumTipoErrore.Report);
                        return;
                    }
                }

                if (bIsNuovo)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.CATEGORIA_NON_SALVATA_CORRETTAMENTE, ClsStrutture.enumTipoErrore.Report);
                    return;
                }

                frmCategoriaTabBase frm = new frmCategoriaTabBase
                {
                    CodCategoria = Convert.ToInt32(cmbCategoria.SelectedValue)
                };

                _ = frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        #endregion

        /// <summary>
        /// Deletes selected fields. In insert mode several rows can go at once. In edit mode only
        /// one row at a time is allowed, and system fields are refused.
        /// </summary>
        private void btnCancellaCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCancellaCampo_Click";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            // A null body means no record is bound, as after ReloadComboCategoria, so no field can
            // be deleted.
            if (clsCat.CorpoCAT == null)
            {
                return;
            }

            try
            {
                if (bIsNuovo)
                {
                    // Vado a cancellare le righe nuovissime del grid
                    if (clsMessaggioCustom.show(errori.enumTipoErrore.ELIMINAZIONE_CAMPO, ClsGestioneMessaggi.MessageBoxButtonsBF.OkCancel).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                    {
                        if (grdCategoria.SelectedRows.Count > 0)
                        {
                            // qui devono entrare solo quelle nuove, che non sono state salvate 
                            List<CorpoCategoria> listaRigheDaCancellare = GetListaCorpoCategoriaByGridViewRows(grdCategoria.SelectedRows);

                            // bGridCambiata = true cioè è stata fatta qualche variazione
                            if (clsCat.ValidaEliminazioneListaCorpo(bGridCambiata, listaRigheDaCancellare))
                            {
                                // Indexes are sorted and reversed so deletion runs from the bottom
                                // up. For example, selected indexes 1, 4, 2 become 4, 2, 1, and
                                // deleting row 4 first leaves rows 1 and 2 at their indexes.
                                int[] righe = new int[grdCategoria.SelectedRows.Count];
                                for (int i = 0; i < grdCategoria.SelectedRows.Count; i++)
                                {
                                    righe[i] = grdCategoria.SelectedRows[i].Index;
                                }

                                Array.Sort(righe);
                                Array.Reverse(righe);
                                for (int i = 0; i < righe.Length; i++)
                                {
                                    if (clsCat != null && clsCat.UtenteVisibilita != null && clsCat.UtenteVisibilita.Count > 0)
                                    {
                                        // NumCampo 0 has no visibility entries. For any other
                                        // number, only the entries marked Copiato, the ones
                                        // carried over by a duplication, are removed.
                                        int NumCampo = Convert.ToInt32(grdCategoria.Rows[righe[i]].Cells["NumCampo"].Value);

                                        if (NumCampo > 0) // se è == 0 non ha visibilità
                                        {
                                            _ = clsCat.UtenteVisibilita.RemoveAll(x => (x.Copiato) && x.CodCampo == NumCampo);
                                        }
                                    }

                                    grdCategoria.Rows[righe[i]].Delete();
                                }
                                // Clears the changed flag after the delete and lowers
                                // clsCat.iMaxNumCampo by one for the whole batch.
                                bGridCambiata = false;
                                clsCat.iMaxNumCampo = clsCat.iMaxNumCampo - 1;
                            }
                        }
                    }
                }
                else
                {
                    // se ho selezionato una riga per l'eliminazione in una maschera di modifica categorie
                    if (grdCategoria.SelectedRows.Count > 1)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.EMETTO_UNO_ALLA_VOLTA, ClsStrutture.enumTipoErrore.NonBloccante);
                        return;
                    }

                    if (clsMessaggioCustom.show(errori.enumTipoErrore.ELIMINAZIONE_CAMPO, ClsGestioneMessaggi.MessageBoxButtonsBF.OkCancel).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                    {
                        // The body is rebuilt from the selected rows for the check, whether the
                        // row is old or new.
                        if (grdCategoria.SelectedRows.Count > 0)
                        {
                            // qui può essere la vecchia riga, in ogni caso devo metterla nella bin
                            List<CorpoCategoria> righeDaCancellare = GetListaCorpoCategoriaByGridViewRows(grdCategoria.SelectedRows);

                            if (clsCat.ValidaEliminazioneListaCorpo(bGridCambiata, righeDaCancellare))
                            {
                                for (int i = 0; i < grdCategoria.SelectedRows.Count; i++)
                                {
                                    bool campoDiSistema = false;

                                    // A system field stays in the body, and a blocking message is
                                    // raised for it.
                                    if (Convert.ToBoolean(grdCategoria.SelectedRows[i].Cells["CampoDiSistema"].Value))
                                    {
                                        // non è un campo personalizzabile, dovrà rimanere usato per forza
                                        campoDiSistema = true;
                                    }
                                    else
                                    {
                                        // The body entry with the same field number is removed
                                        // before the grid row itself is deleted.
                                        int numCampo = Convert.ToInt32(grdCategoria.SelectedRows[i].Cells["numCampo"].Value.ToString());

                                        CorpoCategoria corpoAppValidazione = clsCat.CorpoCAT.Find(x => x.NumCampo == numCampo);
                                        if (corpoAppValidazione != null)
                                        {
                                            _ = clsCat.CorpoCAT.Remove(corpoAppValidazione);
                                        }

                                        bGridCambiata = false;
                                        grdCategoria.SelectedRows[i].Delete();
                                    }

                                    if (campoDiSistema)
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, message, errori.enumTipoErrore.IMPOSSIBILE_ELIMINARE_CAMPO_DI_SISTEMA, ClsStrutture.enumTipoErrore.Bloccante);
                                    }
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        #region "TOOLBAR CONFIGURAZIONE"

        /// <summary>
        /// Both arrow buttons go through SpostaCampo, which needs the grid sorted by Posizione.
        /// </summary>
        private void btnSpostaSu_Click(object sender, EventArgs e)
        {
            SpostaCampo(ClsStrutture.enumDirezioni.Su);
        }

        private void btnSpostaGiu_Click(object sender, EventArgs e)
        {
            SpostaCampo(ClsStrutture.enumDirezioni.Giu);
        }
        #endregion

        #region FUNZIONI GRIGLIA

        /// <summary>
        /// Rebuilds the grid from clsCat in a fixed order. It first clears the changed flag, then
        /// rebinds and rebuilds the combo columns, then applies column settings, which index
        /// cmbTipo and cmbMetadato and so need them to exist. It finishes with best-fit and the
        /// form's layout setup.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            bGridCambiata = false;
            ValorizzaDataSource(grid);
            ImpostazioniGrigliaCategoria(grid);
            grdCategoria.MasterTemplate.BestFitColumns();
            clsLayoutGriglie.InizializzaLayoutGriglie(this);
        }

        /// <summary>
        /// Binds the grid to clsCat.CorpoCAT, adds the cmbTipo and cmbMetadato combo columns, and
        /// fills the derived cells of each row.
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid)
        {
            NomeMetodo = "ValorizzaDataSource";
            _ = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            // Dropping the source first makes the grid rebuild its columns from the list bound
            // next.
            grid.DataSource = null;

            if (clsCat.CorpoCAT == null)
            {
                // A null body is replaced by an empty list, so the grid is always bound to the
                // list object clsCat holds.
                clsCat.CorpoCAT = new List<CorpoCategoria>();
            }

            grid.DataSource = clsCat.CorpoCAT;

            // Removes any columns with these names before adding new combo columns of the same
            // names, so repeated reloads do not stack them.
            grid.Columns.Remove("cmbTipo");
            grid.Columns.Remove("cmbMetadato");

            GridViewComboBoxColumn cmbTipo = new GridViewComboBoxColumn
            {
                FieldName = "cmbTipo",
                HeaderText = "Tipo"
            };

            grdCategoria.Columns.Add(cmbTipo);
            // Shows Descrizione and stores Lettera. Each row's hidden Tipo is copied into this
            // column below, so the combo shows the matching description.
            cmbTipo.DataSource = Utility.Tipo.GetTipoGeneric();
            cmbTipo.Width = 100;
            cmbTipo.DisplayMember = "Descrizione";
            cmbTipo.ValueMember = "Lettera";

            GridViewComboBoxColumn CmbMetadato = new GridViewComboBoxColumn();
            // A fresh collection is read on every reload, and the shared metadatoNull is appended
            // to it each time.
            ClsMetadato.Metadato_Collection mtCollection = new ClsMetadato().GetAllCollection();
            metadatoNull.Descrizione = "---";
            mtCollection.Add(metadatoNull);
            CmbMetadato.DataSource = mtCollection;
            CmbMetadato.FieldName = "cmbMetadato";
            CmbMetadato.HeaderText = "Metadato categoria";
            grdCategoria.Columns.Add(CmbMetadato);
            CmbMetadato.Width = 200;
            CmbMetadato.DisplayMember = "Descrizione"; // dove verrà messo il MetadatoManuale
            CmbMetadato.ValueMember = "Nome"; // valore dell'Enumn precedente

            // One header lookup per row fills the source-table text. For example, a table
            // described as "X" and CodGruppo 3 give "X (gruppo 3)".
            for (int i = 0; i < grid.Rows.Count; i++)
            {
                if (grid.Rows[i].Cells["CodTabella"].Value != null)
                {
                    TestaTabellaBase cat = TestaTabellaBase.GetByPk(Convert.ToInt32(grid.Rows[i].Cells["CodTabella"].Value));
                    if (cat != null)
                    {
                        grid.Rows[i].Cells["TabellaBaseProvenienza"].Value = cat.Descrizione + " (gruppo " + Convert.ToInt32(grid.Rows[i].Cells["CodGruppo"].Value) + ")";
                    }
                }

                grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["Tipo"].Value;
                // A null Metadato becomes a single space in the combo cell, not null.
                grid.Rows[i].Cells["cmbMetadato"].Value = grid.Rows[i].Cells["Metadato"].Value == null ? " " : grid.Rows[i].Cells["Metadato"].Value.ToString();

                // Only the Descrizione cell of system fields is locked; on other rows the whole
                // Descrizione column stays editable.
                if (Convert.ToBoolean(grid.Rows[i].Cells["CampoDiSistema"].Value))
                {
                    grid.Rows[i].Cells["Descrizione"].ReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Sets which columns are editable, visible and titled, and their widths and order. Every
        /// column it names by indexer must exist, except MantieniVideo, which is checked first.
        /// Only Descrizione, Obbligatorio and NascondiAdUtente remain editable.
        /// </summary>
        public void ImpostazioniGrigliaCategoria(RadGridView grid)
        {
            NomeMetodo = "ImpostazioniGrigliaCategoria";
            _ = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            if (grid.Columns.Contains("MantieniVideo"))
            {
                grid.Columns["MantieniVideo"].IsVisible = false;
            }

            grid.Columns["CampoDiSistema"].ReadOnly = true;
            grid.Columns["CampoAggiuntivo"].ReadOnly = true;
            grid.Columns["ChiavePrimaria"].ReadOnly = true;
            grid.Columns["CodCampo"].ReadOnly = true;
            grid.Columns["CodCategoria"].ReadOnly = true;
            grid.Columns["CodGruppo"].ReadOnly = true;
            grid.Columns["CodTabella"].ReadOnly = true;
            grid.Columns["Descrizione"].ReadOnly = false;
            grid.Columns["Lunghezza"].ReadOnly = true;
            grid.Columns["Metadato"].ReadOnly = true;
            grid.Columns["Nome"].ReadOnly = true;
            grid.Columns["NumCampo"].ReadOnly = true;
            grid.Columns["Obbligatorio"].ReadOnly = false;
            grid.Columns["Posizione"].ReadOnly = true;
            grid.Columns["Tipo"].ReadOnly = true;
            grid.Columns["Univoco"].ReadOnly = true;
            grid.Columns["NascondiAdUtente"].ReadOnly = false;
            grid.Columns["ValDefault"].ReadOnly = true;
            grid.Columns["Visibile"].ReadOnly = true;
            grid.Columns["TabellaBaseProvenienza"].ReadOnly = true;
            grid.Columns["cmbTipo"].ReadOnly = true;
            grid.Columns["cmbMetadato"].ReadOnly = true;

            grid.Columns["Tipo"].IsVisible = false;
            grid.Columns["CampoDiSistema"].IsVisible = false;
            grid.Columns["CodCampo"].IsVisible = false;
            grid.Columns["CodCategoria"].IsVisible = false;
            grid.Columns["CodGruppo"].IsVisible = false;
            grid.Columns["CodTabella"].IsVisible = false;
            grid.Columns["Metadato"].IsVisible = false;
            grid.Columns["Nome"].IsVisible = false;
            grid.Columns["ValDefault"].IsVisible = true;
            grid.Columns["Visibile"].IsVisible = false;

            grid.Columns["Descrizione"].HeaderText = "Nome Campo";
            grid.Columns["CampoAggiuntivo"].HeaderText = "Campo Personalizzato";
            grid.Columns["TabellaBaseProvenienza"].HeaderText = "Tabella Base Provenienza";

            // The shared width helper runs first, so the two fixed widths set afterwards override
            // it.
            ClsUtilityTelerik.ImpostaLarghezza(grdCategoria);
            grid.Columns["TabellaBaseProvenienza"].Width = 100;
            grid.Columns["CampoAggiuntivo"].Width = 100;

            // la sequenza d'impostazione risulta a questo punto molto importante 
            grid.Columns.Move(grid.Columns["Descrizione"].Index, 0);
            // Each Move removes the column and reinserts it at the target index, so later moves
            // can shift columns placed by earlier ones. The final layout holds only for this exact
            // sequence.
            grid.Columns.Move(grid.Columns["cmbTipo"].Index, 1);
            grid.Columns.Move(grid.Columns["Lunghezza"].Index, 2);
            grid.Columns.Move(grid.Columns["cmbMetadato"].Index, 3);
            grid.Columns.Move(grid.Columns["Obbligatorio"].Index, 4);
            grid.Columns.Move(grid.Columns["NascondiAdUtente"].Index, 5);
            grid.Columns.Move(grid.Columns["Univoco"].Index, 13);
            grid.Columns.Move(grid.Columns["CampoAggiuntivo"].Index, 7);
            grid.Columns.Move(grid.Columns["TabellaBaseProvenienza"].Index, 6);

            grid.Columns.Move(grid.Columns["ChiavePrimaria"].Index, 8);
            grid.Columns.Move(grid.Columns["Posizione"].Index, 9);
            grid.Columns.Move(grid.Columns["Tipo"].Index, 10);
            grid.Columns.Move(grid.Columns["Metadato"].Index, 11);
            grid.Columns.Move(grid.Columns["NumCampo"].Index, 12);
        }

        /// <summary>
        /// Binds the combo to all headers ordered by Descrizione, with Codice as the value, and
        /// empties the grid. It returns false only when an exception is reported.
        /// </summary>
        private bool LoadComboCategoria()
        {
            NomeMetodo = "LoadComboCategoria";
            string message = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                TestaCategoria test = new TestaCategoria(this);
                cmbCategoria.Width = 200;
                cmbCategoria.DisplayMember = "Descrizione";
                cmbCategoria.ValueMember = "Codice";
                cmbCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

                grdCategoria.Rows.Clear();

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, message, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        #endregion

        private void grdCategoria_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {

        }

        /// <summary>
        /// A non-empty protocol type enables the series box and the change flag. The blank type
        /// clears and disables both, so a record without a type stores no series.
        /// </summary>
        private void ddlCategoriaTipo_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (ddlCategoriaTipo.SelectedValue != null && ddlCategoriaTipo.SelectedValue != "")
            {
                // abilito edit serie e attiva disabilita modifica protocollo 
                txtSerieProtocollo.Enabled = true;
                chkAbilitaModificaProtocollo.Enabled = true;
            }
            else
            {
                // annullo edit serie e disabilito attiva disabilita protocollo
                txtSerieProtocollo.Text = "";
                txtSerieProtocollo.Enabled = false;
                chkAbilitaModificaProtocollo.Checked = false;
                chkAbilitaModificaProtocollo.Enabled = false;
            }
        }

        /// <summary>
        /// Moves a row by two double-clicks. The first records the row's Posizione and colours it.
        /// The second, on another row, calls clsCat.Sposta and rebinds the grid. Any exception is
        /// swallowed.
        /// </summary>
        private void grdCategoria_DoubleClick(object sender, EventArgs e)
        {
            try
            {
                // The header and new-row have index -1 and no bound CorpoCategoria to read a
                // position from.
                if (grdCategoria.CurrentRow == null)
                    return;

                if (grdCategoria.CurrentRow.Index == -1)
                    return;

                if (indexPartenza == -1)
                {
                    var selectedRow = (CorpoCategoria)this.grdCategoria.CurrentRow.DataBoundItem;

                    indexPartenza = selectedRow.Posizione.Value;
                    ColoraRigaCorrente(true);
                }
                else
                {
                    // Cerco i valori posizione delle righe 
                    var selectedRow = (CorpoCategoria)this.grdCategoria.CurrentRow.DataBoundItem;
                    // For example, a start at Posizione 5 and an arrival at 2 give Su and the call
                    // Sposta(2, 5, Su). Starting at 2 and arriving at 5 gives Giu.
                    int posArrivo = selectedRow.Posizione.Value;

                    if (posArrivo != indexPartenza)
                    {
                        ClsStrutture.enumDirezioni direzione = ClsStrutture.enumDirezioni.Giu;
                        if (posArrivo < indexPartenza)
                            direzione = ClsStrutture.enumDirezioni.Su;

                        clsCat.Sposta(posArrivo, indexPartenza, direzione);
                        ReloadGrid(grdCategoria);
                    }

                    // Runs even when the same row is double-clicked twice, which cancels the move.
                    indexPartenza = -1;
                    ColoraRigaCorrente(false);
                }
            }
            catch (Exception)
            {


            }

        }

        /// <summary>
        /// With true, it paints the current row's cells light blue. With false, it repaints every
        /// cell of every row in the table element's back colour, which also overwrites any other
        /// colour set on a cell. Exceptions are rethrown to the caller.
        /// </summary>
        private void ColoraRigaCorrente(bool bSelezonata)
        {

            try
            {
                if (bSelezonata)
                {
                    foreach (GridViewCellInfo cel in grdCategoria.CurrentRow.Cells)
                    {
                        // The three style settings are set together so the style's fill settings
                        // are applied to the cell.
                        cel.Style.BackColor = Color.LightBlue;
                        cel.Style.GradientStyle = GradientStyles.Solid;
                        cel.Style.CustomizeFill = true;
                    }
                }
                else
                {
                    foreach (GridViewRowInfo row in grdCategoria.Rows)
                    {
                        foreach (GridViewCellInfo cel in row.Cells)
                        {
                            cel.Style.BackColor = grdCategoria.TableElement.BackColor;
                            cel.Style.GradientStyle = GradientStyles.Solid;
                            cel.Style.CustomizeFill = true;
                        }
                    }
                }
            }
            catch (Exception)
            {

                throw;
            }
        }
    }

}
