/*
 * Edits document types and their fields in two linked grids. The upper grid is bound to a
 * collection of TestaTipoDocumento headers; the lower one is bound to the CorpoTipoDocumento
 * fields of whichever header is current, and is reloaded whenever the current header changes.
 * Whether a cell may be edited is decided in the CellBeginEdit handlers from row flags and from
 * category and lot associations queried through ClsCategorieAs, while the CellValidating handlers
 * reject duplicates and the '|' character. Edits in the field grid set a flag that makes leaving a
 * header row offer to save first. Save and delete buttons act on the header grid or the field grid
 * depending on which control has focus, and the window size is restored on load and stored on
 * close for each login.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreFramework;
using GestoreMessaggi;
using System.Data;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frm_TipologieDocumento : TelerikBase
    {

        /// <summary>
        /// Class label passed with each method name to GetChiamante to build the caller text shown
        /// in error messages.
        /// </summary>
        private const string NomeClasse = "frm_TipologieDocumento";
        /// <summary>
        /// Stores and restores the window size, keyed by the current login and the
        /// "FORM_TIPOLOGIE_DOCUMENTI" key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Header rows bound to grdTipologia. Replaced on every LoadGrigliaTestata, and searched
        /// directly by the Codice and Descrizione duplicate checks.
        /// </summary>
        TestaTipoDocumento_Collection collTipiDocumento_Testata = new TestaTipoDocumento_Collection();
        /// <summary>
        /// Fields of the current header, bound to grdCampi. SalvaRiga also hands this collection to
        /// Valida, so header validation always sees the fields of the header that is current, not
        /// of the row being saved.
        /// </summary>
        CorpoTipoDocumento_Collection collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
        /// <summary>
        /// Source for the alternative-obligatoriness dropdown. It is filled by its own call,
        /// separately from the grid's collection, and gets one extra blank item.
        /// </summary>
        CorpoTipoDocumento_Collection collTipiDocumento_Campi_obbligatori = new CorpoTipoDocumento_Collection();
        /// <summary>
        /// Set by grdCampi_CellValidating when a field cell changes. Cleared by SalvaCampi or when
        /// the user declines to save on a row change. While set, moving to another header triggers
        /// the save prompt.
        /// </summary>
        bool bEffettuateModificheCampi = false;

        public frm_TipologieDocumento()
        {
            // NomeMetodo is reassigned by every method that reports errors, so after a nested call
            // it holds the inner method's name; each method therefore computes Chiamante right
            // after setting it.
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A failure while building the controls is reported as a warning instead of being
                // rethrown, so the form can still be created and shown.
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void frm_TipologieDocumento_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_TipologieDocumento_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Headers must be bound before fields, because LoadGrigliaCampi reads
                // grdTipologia.CurrentRow to decide which fields to fetch.
                LoadGrigliaTestata();
                LoadGrigliaCampi();

                int width, height;
                // GetRecent returns false when no size has been stored for this login and key; the
                // form then keeps its designer size of 792 by 566 and its default position.
                if (rec.GetRecent(ClsFramework.Login, "FORM_TIPOLOGIE_DOCUMENTI", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void frm_TipologieDocumento_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_TipologieDocumento_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves the size the form had at closing, under the same login and key that the
                // Load handler reads back.
                bool bFatto = rec.SetRecent(ClsFramework.Login, "FORM_TIPOLOGIE_DOCUMENTI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
            }
        }

        private void grdTipologia_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grdTipologia_CellBeginEdit";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                GridViewRowInfo row = e.Row;

                // Compares the field name case-insensitively and after trimming, so the DocEasy
                // flag column can never be edited from this grid.
                if (e.Column.FieldName.Trim().ToLower() == "flgDocEasy".ToLower())
                {
                    e.Cancel = true;
                    return;
                }

                // A header flagged as DocEasy is entirely read-only, whatever the column.
                if (row.DataBoundItem != null && ((TestaTipoDocumento)row.DataBoundItem).flgDocEasy) {
                    e.Cancel = true;
                    return;
                }

                // Once a header is linked to categories, only its DocEasy, Obbligatorio and LUL
                // columns stay editable; every other column is locked. New rows without a Codice
                // are not affected, because the association check returns false when Codice is
                // null.
                if (row.DataBoundItem != null && e.Column.Name != "flgDocEasy" && e.Column.Name != "Obbligatorio" && e.Column.Name != "LUL")
                {
                    if (IsTipologiaDocumentoAssociatoACategorie((TestaTipoDocumento)row.DataBoundItem))
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // The code of a saved header is fixed; it can be typed only while the row is new
                // and has not been inserted yet.
                if (e.Column.Name == "Codice" && row.DataBoundItem != null && !((TestaTipoDocumento)row.DataBoundItem).IsNew)
                {
                    e.Cancel = true;
                    return;
                }

                // Only for saved headers linked to categories: explains the refusal with an
                // information message instead of cancelling silently.
                if (e.Column.Name == "AmmetteControlloProgressivi" && row.DataBoundItem != null && !((TestaTipoDocumento)row.DataBoundItem).IsNew)
                {
                    if (IsTipologiaDocumentoAssociatoACategorie((TestaTipoDocumento)row.DataBoundItem))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_CancellazioneNONRiuscitaSeCategorieAssociate, ClsStrutture.enumTipoErrore.Information);
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void grdTipologia_CellValidating(object sender, CellValidatingEventArgs e)
        {
            NomeMetodo = "grdTipologia_CellValidating";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Only the Codice and Descrizione columns are validated here; the remaining
                // columns are accepted without checks.
                if (e.Column != null)
                {
                    if (e.Column.Name == "Codice")
                    {
                        // A null code cancels the edit, but an empty string is accepted so that
                        // the cell can be left blank.
                        if (e.Value == null)
                        {
                            e.Cancel = true;
                            return;
                        }

                        if (string.IsNullOrEmpty(e.Value.ToString()))
                        {
                            return;
                        }

                        // An unchanged code skips the duplicate search, which would otherwise find
                        // the row's own code.
                        if (e.OldValue != null && !string.IsNullOrEmpty(e.OldValue.ToString()) && e.OldValue.ToString() == e.Value.ToString())
                        {
                            return;
                        }

                        decimal valore = 0;
                        // Text that does not parse as a decimal keeps the editor open without
                        // showing a message.
                        if (!decimal.TryParse(e.Value.ToString(), out valore))
                        {
                            e.Cancel = true;
                            return;
                        }

                        // The search converts the typed value with Convert.ToInt16 inside the
                        // predicate. With a non-empty collection, a value outside the Int16 range
                        // throws, and the outer catch reports it as a warning. Example: typing 12
                        // when another header already has Codice 12 shows "code in use" and puts
                        // the old value back.
                        List<TestaTipoDocumento> lista = collTipiDocumento_Testata.FindAll(x => x.Codice == System.Convert.ToInt16(valore));
                        if (lista != null && lista.Count > 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_CodiceGiaInUso, ClsStrutture.enumTipoErrore.Warning, e.Value.ToString());
                            e.Row.Cells[e.Column.Name].Value = e.OldValue;
                            e.Cancel = true;
                            return;
                        }
                    }

                    if (e.Column.Name == "Descrizione")
                    {
                        if (e.Value == null)
                        {
                            return;
                        }

                        // An empty description is an error; only a null value is let through, by
                        // the check just above.
                        if (string.IsNullOrEmpty(e.Value.ToString()))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_DescrizioneNonInserita, ClsStrutture.enumTipoErrore.Error);
                            e.Cancel = true;
                            return;
                        }

                        // The '|' character is refused in descriptions; the same rule is enforced
                        // on every field cell in grdCampi_CellValidating.
                        if (e.Value.ToString().Contains("|"))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlloCaratteriNonConsentiti, ClsStrutture.enumTipoErrore.Warning, "|");
                            e.Cancel = true;
                            return;
                        }

                        // Excludes the edited row by reference, so keeping the row's own
                        // description is not a clash. The comparison is exact and case-sensitive,
                        // so "Fattura" and "FATTURA" count as different descriptions.
                        List<TestaTipoDocumento> lista = collTipiDocumento_Testata.FindAll(x => !ReferenceEquals(x, e.Row.DataBoundItem) && x.Descrizione == e.Value.ToString());
                        if (lista != null && lista.Count > 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_DescrizioneGiaInUso, ClsStrutture.enumTipoErrore.Warning);
                            // Puts the previous value back in the cell as well as cancelling, so
                            // the grid does not keep showing the rejected text.
                            e.Row.Cells[e.Column.Name].Value = e.OldValue;
                            e.Cancel = true;
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void LoadGrigliaTestata()
        {
            NomeMetodo = "LoadGrigliaTestata";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Replaces the bound collection with a fresh read, which discards any unsaved
                // header edits.
                collTipiDocumento_Testata = TestaTipoDocumento.GetAllCollection();
                BindToCustomObjectsTestata();
                SetPreferences(this.grdTipologia);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void SetPreferences(RadGridView grd)
        {
            NomeMetodo = "SetPreferences";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Applied after each rebinding of either grid. It turns grouping off both on the
                // panel and on the template, and turns hot tracking on.
                grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void BindToCustomObjectsTestata()
        {
            NomeMetodo = "BindToCustomObjects";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Rebinds the designer's TipoDoc combo column: FieldName, ValueMember and
                // DisplayMember are set again here, overriding the values given in the designer.
                GridViewComboBoxColumn gcbTipoDoc = (GridViewComboBoxColumn)this.grdTipologia.Columns["TipoDoc"];
                gcbTipoDoc.FieldName = "TipoDocImprontaInf";
                gcbTipoDoc.ValueMember = "codice";
                gcbTipoDoc.DisplayMember = "Descrizione";

                ClsASImprontaInfTipiDocumento objTipoDocumento = new ClsASImprontaInfTipiDocumento(this);
                gcbTipoDoc.DataSource = objTipoDocumento.GetAllCollection();

                // Auto-generation is switched off before binding, so only the columns declared in
                // the designer are shown, whatever properties the header objects expose.
                grdTipologia.MasterTemplate.AutoGenerateColumns = false;

                this.grdTipologia.DataSource = collTipiDocumento_Testata;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void grdTipologia_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            // Entered only when field edits are pending. Choosing Cancel in the dialog drops the
            // pending flag without saving, and the row still changes; the fields are then reloaded
            // from storage by CurrentRowChanged.
            if (bEffettuateModificheCampi)
            {
                if (clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.TriggerCampiGestioneTesta_UscitaModoEditInGriglia) == ClsGestioneMessaggi.DialogResultBF.Cancel)
                {
                    bEffettuateModificheCampi = false;
                    return;
                }
                else
                {
                    string err = string.Empty;
                    // Saves the row being left (e.CurrentRow) with field validation on. If that
                    // save fails, the row change is cancelled so the unsaved fields stay on
                    // screen. If it succeeds, all field rows are saved as well.
                    if (!SalvaRiga(e.CurrentRow, true, out err))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(NomeClasse, "grdTipologia_CurrentRowChanging"), clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestata, ClsStrutture.enumTipoErrore.Warning);
                        e.Cancel = true;
                        return;
                    }
                    SalvaCampi();
                    bEffettuateModificheCampi = false;
                }
            }

            // Recomputed for the row being entered, without showing a message: adding fields is
            // disabled when that header's categories are linked to open or closed lots.
            grdCampi.AllowAddNewRow = true;
            if (!ControlloNewRow(false, e.NewRow))
            {
                grdCampi.AllowAddNewRow = false;
            }
        }

        private void grdTipologia_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            // Every change of the current header rebinds the field grid, so the field collections
            // always belong to the header shown as current.
            LoadGrigliaCampi();
        }

        private void grdCampi_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            // Prefills a new field row: the current header's code as CodTipoDocumento,
            // alphanumeric type, and Lunghezza 50, which matches the length that
            // grdCampi_CellValidating assigns when the alphanumeric type is picked.
            TestaTipoDocumento cttd = new TestaTipoDocumento();
            if (grdTipologia.CurrentRow.DataBoundItem != null)
            {
                cttd = (TestaTipoDocumento)grdTipologia.CurrentRow.DataBoundItem;
                e.Row.Cells["CodTipoDocumento"].Value = cttd.Codice;
            }
            e.Row.Cells["Lunghezza"].Value = 50;
            e.Row.Cells["Tipo"].Value = Tipo.GetAlfanumerico();
        }

        private void LoadGrigliaCampi()
        {
            NomeMetodo = "LoadGrigliaCampi";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Both collections are reset first. When there is no current bound header, or its
                // Codice is null, they stay null here and BindToCustomObjectsCampi binds empty
                // collections, which shows an empty field grid.
                collTipiDocumento_Campi = null;
                collTipiDocumento_Campi_obbligatori = null;

                if (this.grdTipologia.CurrentRow != null && grdTipologia.CurrentRow.DataBoundItem != null)
                {
                    if (((TestaTipoDocumento)grdTipologia.CurrentRow.DataBoundItem).Codice != null)
                    {
                        int codTipoDocumento = (int)((TestaTipoDocumento)grdTipologia.CurrentRow.DataBoundItem).Codice.Value;

                        collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(codTipoDocumento);

                        // The dropdown list is fetched by a second call instead of reusing the
                        // grid's collection, and an extra blank CorpoTipoDocumento is added to it
                        // only, so that blank item never appears as a row in the field grid.
                        collTipiDocumento_Campi_obbligatori = CorpoTipoDocumento.GetByCodTipoDocumento(codTipoDocumento);
                        collTipiDocumento_Campi_obbligatori.Add(new CorpoTipoDocumento());
                    }
                }

                BindToCustomObjectsCampi();
                SetPreferences(this.grdCampi);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void BindToCustomObjectsCampi()
        {
            NomeMetodo = "BindToCustomObjects";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                GridViewComboBoxColumn gcbtip = (GridViewComboBoxColumn)this.grdCampi.Columns["Tipo"];

                // The type combo stores the "lettera" member of each entry from
                // Tipo.GetTipoGenericForAS in the field's Tipo property and shows its Descrizione.
                gcbtip.FieldName = "Tipo";
                gcbtip.ValueMember = "lettera";
                gcbtip.DisplayMember = "Descrizione";
                gcbtip.DataSource = Tipo.GetTipoGenericForAS();

                GridViewComboBoxColumn gcbCampoRottura = (GridViewComboBoxColumn)this.grdCampi.Columns["ddlCodCampoObbligatorietaAlternativa"];
                if (collTipiDocumento_Campi_obbligatori == null)
                {
                    collTipiDocumento_Campi_obbligatori = new CorpoTipoDocumento_Collection();
                }
                // The alternative-obligatoriness combo writes the chosen field's CodCampo into
                // CodCampoObbligatorietaAlternativa, picking from the fields of the same header
                // plus the blank item.
                gcbCampoRottura.FieldName = "CodCampoObbligatorietaAlternativa";
                gcbCampoRottura.ValueMember = "CodCampo";
                gcbCampoRottura.DisplayMember = "Descrizione";
                gcbCampoRottura.DataSource = collTipiDocumento_Campi_obbligatori;

                grdCampi.MasterTemplate.AutoGenerateColumns = false;
                if (collTipiDocumento_Campi == null)
                {
                    collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
                }
                grdCampi.DataSource = collTipiDocumento_Campi;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void grdCampi_CellValidating(object sender, CellValidatingEventArgs e)
        {
            NomeMetodo = "grdCampi_CellValidating";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Leaves only when both values are null. Any other change of a field cell marks
                // the fields as modified, and that flag drives the save prompt in
                // grdTipologia_CurrentRowChanging.
                if (e.Value == null && e.OldValue == null)
                    return;

                if (e.OldValue != e.Value)
                    bEffettuateModificheCampi = true;

                // If Value is null here while OldValue is not, ToString throws and the empty catch
                // below ends the handler without a message.
                if (e.Value.ToString().Contains("|"))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlloCaratteriNonConsentiti, ClsStrutture.enumTipoErrore.Warning, "|");
                    e.Cancel = true;
                    return;
                }

                if (e.Column.Name == "Descrizione")
                {
                    string desc = "";
                    if (e.Value != null)
                    {
                        desc = e.Value.ToString().ToUpper().Trim();
                    }
                    else
                        return;

                    // Case-insensitive, trimmed duplicate check that skips the edited row by
                    // reference and any field without a description. Example: " codice " clashes
                    // with an existing "CODICE".
                    List<CorpoTipoDocumento> lista = collTipiDocumento_Campi.FindAll(x => (!ReferenceEquals(x, e.Row.DataBoundItem) && (x.Descrizione != null) && (x.Descrizione.ToUpper().Trim() == desc)));
                    if (lista != null && lista.Count > 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_CodiceGiaInUso, ClsStrutture.enumTipoErrore.Warning, e.Value.ToString());
                        e.Row.Cells[e.Column.Name].Value = e.OldValue;
                        e.Cancel = true;
                        return;
                    }
                }

                if (e.Column.Name == "Lunghezza")
                {
                    // Only an increase of length is checked against category links. Example: going
                    // from 50 to 60 on a field used by a category is reverted with a warning,
                    // while going from 50 to 40 passes.
                    if (e.OldValue != null & e.Value != null && System.Convert.ToInt32(e.OldValue) < System.Convert.ToInt32(e.Value))
                    {
                        CorpoTipoDocumento objCorpoTipoDocumento = null;
                        if (e.Row.DataBoundItem != null)
                            objCorpoTipoDocumento = (CorpoTipoDocumento)e.Row.DataBoundItem;

                        if (objCorpoTipoDocumento != null && IsCampoAssociatoACategorie(objCorpoTipoDocumento.CodCampo, objCorpoTipoDocumento.CodTipoDocumento))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlloLungezzaCampoConCategorieAssociate, ClsStrutture.enumTipoErrore.Warning);
                            e.Row.Cells[e.Column.Name].Value = e.OldValue;
                            e.Cancel = true;
                        }
                    }
                }

                // Choosing a type presets the length: 50 for alphanumeric, 10 for date, 9 for
                // integer and 0 for floating point. Since grdCampi_CellBeginEdit allows Lunghezza
                // to be edited only on alphanumeric fields, the other types keep these preset
                // values.
                if (e.Column.Name == "Tipo")
                {
                    if (e.Value == (object)Tipo.GetAlfanumerico())
                        e.Row.Cells["Lunghezza"].Value = 50;

                    if (e.Value == (object)Tipo.GetData())
                        e.Row.Cells["Lunghezza"].Value = 10;

                    if (e.Value == (object)Tipo.GetIntero())
                        e.Row.Cells["Lunghezza"].Value = 9;

                    if (e.Value == (object)Tipo.GetVirgolaMobile())
                        e.Row.Cells["Lunghezza"].Value = 0;
                }
            }
            catch
            {
            }
        }

        private void grdCampi_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grdCampi_CellBeginEdit";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Field cells cannot be edited until a bound header row is selected in the upper
                // grid.
                if (grdTipologia.MasterView.CurrentRow.DataBoundItem == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NessuneTipologiaSelezionataInGrigliaTipologieDocumento, ClsStrutture.enumTipoErrore.Error);
                    e.Cancel = true;
                    return;
                }

                GridViewRowInfo row = e.Row;
                CorpoTipoDocumento ct = new CorpoTipoDocumento();
                if (row.DataBoundItem != null)
                {
                    ct = (CorpoTipoDocumento)row.DataBoundItem;
                }
                else
                {
                    // A row that has no bound item yet, such as the new-row line, is rebuilt from
                    // its cell values so that the rules below can read the same flags a saved
                    // field has.
                    ct = GetByGriglia(e.Row);
                }

                if (grdTipologia.CurrentRow == null)
                    return;

                TestaTipoDocumento testa = new TestaTipoDocumento();
                if (grdTipologia.CurrentRow.DataBoundItem != null)
                {
                    testa = (TestaTipoDocumento)grdTipologia.CurrentRow.DataBoundItem;
                }

                // On a DocEasy header, only the ammettispazio column of its fields can be edited.
                if (testa.flgDocEasy)
                {
                    if (e.Column.Name.Trim() != "ammettispazio")
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // Predefined fields allow changes only to their alternative-obligatoriness link
                // and to ammettispazio.
                if (ct.Obbligatorio)
                {
                    if(e.Column.Name.Trim() != "ddlCodCampoObbligatorietaAlternativa" && e.Column.Name.Trim() != "ammettispazio")
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // The type is frozen as soon as the field is used as a progressive, as a break
                // field or as a validity date, since each of those roles depends on the type.
                if (e.Column.Name == "Tipo" && (ct.ProgressivoNumerico || ct.ProgressivoDataDa || ct.ProgressivoDataA || ct.CampoRottura || ct.DataFineValiditaDocumenti || ct.DataInizioValiditaDocumenti))
                {
                    e.Cancel = true;
                    return;
                }

                // Length is editable only for alphanumeric fields; the other types take their
                // length from the type choice.
                if (e.Column.Name == "Lunghezza" && ct.Tipo != Tipo.GetAlfanumerico())
                {
                    e.Cancel = true;
                    return;
                }

                // A numeric progressive requires a header that allows progressive checks and an
                // integer field that is not a break field.
                if (e.Column.Name == "ProgressivoNumerico")
                {
                    if (!testa.AmmetteControlloProgressivi)
                    {
                        e.Cancel = true;
                        return;
                    }

                    if (ct.Tipo != Tipo.GetIntero() || ct.CampoRottura)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // Start and end date progressives require a header that allows progressive checks
                // and a date field that is not a break field. Example: a date field with
                // CampoRottura set cannot be marked as ProgressivoDataDa.
                if (e.Column.Name == "ProgressivoDataDa" || e.Column.Name == "ProgressivoDataA")
                {
                    if (!testa.AmmetteControlloProgressivi)
                    {
                        e.Cancel = true;
                        return;
                    }

                    if (ct.Tipo != Tipo.GetData() || ct.CampoRottura)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // Validity start and end flags are meaningful only on date fields, so they stay
                // locked for every other type.
                if (e.Column.Name == "DataInizioValiditaDocumenti" || e.Column.Name == "DataFineValiditaDocumenti")
                {
                    if (ct.Tipo != Tipo.GetData())
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // A break field must be an integer or alphanumeric field on a header that allows
                // progressive checks, and must not already be a numeric or date progressive.
                // Together with the checks above, this keeps the break and progressive roles
                // apart.
                if (e.Column.Name == "CampoRottura")
                {
                    if (!testa.AmmetteControlloProgressivi)
                    {
                        e.Cancel = true;
                        return;
                    }

                    if ((ct.Tipo != Tipo.GetIntero() && ct.Tipo != Tipo.GetAlfanumerico()) || ct.ProgressivoNumerico)
                    {
                        e.Cancel = true;
                        return;
                    }

                    if (ct.ProgressivoDataA || ct.ProgressivoDataDa)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // The lot-precedent check flag can be set only on a field that is already a break
                // field.
                if (e.Column.Name == "CampoControlloProgrLottoPrecedenti" && !ct.CampoRottura)
                {
                    e.Cancel = true;
                    return;
                }

                // Fields already used by categories keep their type, their progressive and break
                // roles and the lot-precedent flag; the association check returns false for fields
                // without CodCampo, so unsaved fields are never locked by this rule.
                if ((e.Column.Name == "Tipo" || e.Column.Name == "ProgressivoNumerico" || e.Column.Name == "ProgressivoDataDa" || e.Column.Name == "ProgressivoDataA" ||
                    e.Column.Name == "CampoRottura" || e.Column.Name == "CampoControlloProgrLottoPrecedenti") && IsCampoAssociatoACategorie(ct.CodCampo, ct.CodTipoDocumento))
                {
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private CorpoTipoDocumento GetByGriglia(GridViewRowInfo row)
        {
            // Copies only non-null cells, so properties whose cells are empty keep the defaults of
            // a new CorpoTipoDocumento. Codes are not copied, so the result counts as unsaved for
            // the association checks.
            CorpoTipoDocumento cttd = new CorpoTipoDocumento();
            if (row.Cells["Descrizione"].Value != null)
            {
                cttd.Descrizione = row.Cells["Descrizione"].Value.ToString();
            }
            if (row.Cells["Tipo"].Value != null)
            {
                cttd.Tipo = row.Cells["Tipo"].Value.ToString();
            }
            if (row.Cells["Lunghezza"].Value != null)
            {
                // Convert.ToInt16 throws for a length that does not fit in Int16; callers catch
                // the exception and report it as a warning.
                cttd.Lunghezza = Convert.ToInt16(row.Cells["Lunghezza"].Value);
            }
            if (row.Cells["ProgressivoNumerico"].Value != null)
            {
                cttd.ProgressivoNumerico = Convert.ToBoolean(row.Cells["ProgressivoNumerico"].Value);
            }
            if (row.Cells["ProgressivoDataDa"].Value != null)
            {
                cttd.ProgressivoDataDa = Convert.ToBoolean(row.Cells["ProgressivoDataDa"].Value);
            }
            if (row.Cells["ProgressivoDataA"].Value != null)
            {
                cttd.ProgressivoDataA = Convert.ToBoolean(row.Cells["ProgressivoDataA"].Value);
            }
            if (row.Cells["CampoRottura"].Value != null)
            {
                cttd.CampoRottura = Convert.ToBoolean(row.Cells["CampoRottura"].Value);
            }
            if (row.Cells["CampoControlloProgrLottoPrecedenti"].Value != null)
            {
                cttd.CampoControlloProgrLottoPrecedenti = Convert.ToBoolean(row.Cells["CampoControlloProgrLottoPrecedenti"].Value);
            }
            if (row.Cells["Obbligatorio"].Value != null)
            {
                cttd.Obbligatorio = Convert.ToBoolean(row.Cells["Obbligatorio"].Value);
            }
            if (row.Cells["DataInizioValiditaDocumenti"].Value != null)
            {
                cttd.DataInizioValiditaDocumenti = Convert.ToBoolean(row.Cells["DataInizioValiditaDocumenti"].Value);
            }
            if (row.Cells["DataFineValiditaDocumenti"].Value != null)
            {
                cttd.DataFineValiditaDocumenti = Convert.ToBoolean(row.Cells["DataFineValiditaDocumenti"].Value);
            }
            return cttd;
        }

        private void grdCampi_UserAddingRow(object sender, GridViewRowCancelEventArgs e)
        {
            NomeMetodo = "grdCampi_UserAddingRow";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Unlike the row-change check, this call shows the warning message, because the user
            // is actively trying to add a field.
            if (!ControlloNewRow(true))
                e.Cancel = true;
        }

        private bool ControlloNewRow(bool bstampaMessaggio, GridViewRowInfo row = null)
        {
            NomeMetodo = "ControlloNewRow";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Without an explicit row, the current header is checked. A missing or unbound row
                // allows adding fields.
                if (row == null)
                    row = grdTipologia.CurrentRow;


                TestaTipoDocumento tipoDocumento = new TestaTipoDocumento();
                if (row != null && row.DataBoundItem != null)
                {
                    tipoDocumento = (TestaTipoDocumento)row.DataBoundItem;

                    // Adding fields is refused once the type's categories are linked to open or
                    // closed lots. An exception also returns false, so a failing query blocks the
                    // addition instead of allowing it.
                    if (IsTipologiaDocumentoAssociatoACategorieCollegateALottiApertiOChiusi(tipoDocumento.Codice))
                    {
                        if (bstampaMessaggio)
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlloAggiuntaCampiTipoDocConCategorieCollegateLottiAperti, ClsStrutture.enumTipoErrore.Warning, tipoDocumento.Descrizione);
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
                return false;
            }
        }

        private bool SalvaCampi()
        {
            NomeMetodo = "SalvaCampi";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;

                // Saves every row of the field grid in order and stops at the first failure. Rows
                // saved before the failure stay saved, and the pending flag stays set.
                foreach (GridViewRowInfo row in grdCampi.MasterView.Rows)
                {              
                    // strErrore is overwritten by each row, so the success message below receives
                    // the value left by the last row.
                    if (!SalvaRigaCampo(row, out strErrore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestata, ClsStrutture.enumTipoErrore.Warning);
                        return false;
                    }
                }

                bEffettuateModificheCampi = false;
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestataOk, ClsStrutture.enumTipoErrore.Warning, strErrore);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
                return false;
            }
        }

        private bool SalvaRigaCampo(GridViewRowInfo rowCampo, out string err)
        {
            err = string.Empty;
            NomeMetodo = "SalvaRigaCampo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (rowCampo != null)
                {
                    // The row is assumed to be bound; the cast result is used without a null
                    // check, and any exception becomes the err text and a false result.
                    CorpoTipoDocumento corpoTipoDocumento = (CorpoTipoDocumento)rowCampo.DataBoundItem;
                    corpoTipoDocumento.senderPerGestore = this;

                    string err2 = string.Empty;
                    // A row that fails its own validation returns false without filling err; the
                    // caller shows the generic save warning.
                    if (!corpoTipoDocumento.ValidaRigaCorpoTipoDocumento(out err2))
                    {
                        return false;
                    }

                    if (grdTipologia.CurrentRow == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NessuneTipologiaSelezionataInGrigliaTipologieDocumento, ClsStrutture.enumTipoErrore.Warning);
                    }

                    // A field created before its header had a code gets the current header's code
                    // here, just before the insert.
                    if (!corpoTipoDocumento.CodTipoDocumento.HasValue)
                    {
                        TestaTipoDocumento testa = (TestaTipoDocumento)grdTipologia.CurrentRow.DataBoundItem;
                        corpoTipoDocumento.CodTipoDocumento = testa.Codice;
                    }

                    // New fields are recognized by a missing CodCampo rather than by IsNew:
                    // without a code the field is inserted, otherwise updated. IsNew is cleared
                    // after the insert.
                    if (!corpoTipoDocumento.CodCampo.HasValue)
                    {
                        corpoTipoDocumento.Insert();
                        corpoTipoDocumento.IsNew = false;
                    }
                    else
                    {
                        corpoTipoDocumento.Update();
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        private bool DeleteRigaCampo(GridViewRowInfo rowCampo)
        {
            NomeMetodo = "DeleteRigaCampo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (rowCampo != null)
                {
                    CorpoTipoDocumento ct = (CorpoTipoDocumento)rowCampo.DataBoundItem;

                    // A row with no bound item is removed from the grid only; nothing is deleted
                    // from storage.
                    if (ct == null)
                    {
                        grdCampi.Rows.Remove(rowCampo);
                        return true;
                    }

                    ct.senderPerGestore = this;

                    // Predefined fields and fields used by categories are never deleted; each
                    // refusal is explained with an information message.
                    if (ct.Obbligatorio)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_ImpossibileEliminarePredefinito, ClsStrutture.enumTipoErrore.Information);
                        return false;
                    }

                    if (IsCampoAssociatoACategorie(ct.CodCampo, ct.CodTipoDocumento))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlloCancellazioneMetaDatoConCategorieAssociate, ClsStrutture.enumTipoErrore.Information);
                        return false;
                    }

                    ct.Delete();
                    // Reloads the field grid after deleting, so the grid and the dropdown list no
                    // longer show the deleted field.
                    LoadGrigliaCampi();
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_EliminazioneOk, ClsStrutture.enumTipoErrore.Information);
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.Message, ClsStrutture.enumTipoErrore.Information);
                return false;
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // The target depends on focus: with focus in the header grid every header is saved;
            // otherwise the current header is saved with field validation, and then all of its
            // fields, but only if the header saved.
            if (this.ActiveControl.Name == this.grdTipologia.Name)
            {
                Salva();
            }
            else
            {
                string err = string.Empty;
                if (grdTipologia.MasterView.CurrentRow == null || grdTipologia.MasterView.CurrentRow.DataBoundItem == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NessuneTipologiaSelezionataInGrigliaTipologieDocumento, ClsStrutture.enumTipoErrore.Information);
                    return;
                }


                if (SalvaRiga(grdTipologia.MasterView.CurrentRow, true, out err))
                {
                    SalvaCampi();
                }
            }
        }

        private bool Salva()
        {
            NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Focus moves to the menu before looping over the rows. SalvaRiga also calls
                // EndEdit on the header grid before reading each row.
                radMenu.Focus();
                string err = string.Empty;
                foreach (GridViewRowInfo row in grdTipologia.MasterView.Rows)
                {
                    // Only the current row is validated together with its fields, because
                    // collTipiDocumento_Campi holds the current header's fields. SalvaRiga still
                    // forces field validation on new rows.
                    bool validaCampi = false;
                    if (row == grdTipologia.MasterView.CurrentRow)
                        validaCampi = true;

                    // Stops at the first header that fails. Headers already saved in this pass
                    // stay saved, and the method returns false, so Salva ed esci keeps the form
                    // open.
                    if (!SalvaRiga(row, validaCampi, out err))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestata, ClsStrutture.enumTipoErrore.Warning);
                        return false;
                    }
                }

                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestataOk, ClsStrutture.enumTipoErrore.Warning, err);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
                return false;
            }
        }

        private bool SalvaRiga(GridViewRowInfo row, bool validaCampi, out string strErrore)
        {
            strErrore = string.Empty;

            NomeMetodo = "SalvaRiga";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    // Commits any open cell editor in the header grid, so the bound object holds
                    // the value still being typed.
                    grdTipologia.EndEdit();
                    TestaTipoDocumento tipoDoc = (TestaTipoDocumento)row.DataBoundItem;
                    tipoDoc.senderPerGestore = this;

                    if (tipoDoc.IsNew)
                    {
                        // A header that has never been saved is always validated together with the
                        // fields currently loaded, whatever the caller asked.
                        validaCampi = true;
                    }

                    if (!tipoDoc.Valida(collTipiDocumento_Campi, validaCampi))
                    {
                        return false;
                    }

                    // Inserting clears IsNew, so the next save of the same object updates it, and
                    // its Codice becomes read-only in grdTipologia_CellBeginEdit.
                    if (tipoDoc.IsNew)
                    {
                        tipoDoc.Insert();
                        tipoDoc.IsNew = false;
                    }
                    else
                    {
                        tipoDoc.Update();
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

        private bool DeleteRiga(GridViewRowInfo row)
        {
            NomeMetodo = "DeleteRiga";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    TestaTipoDocumento tipoDoc = (TestaTipoDocumento)row.DataBoundItem;
                    tipoDoc.senderPerGestore = this;
                    // Predefined headers (Obbligatorio) and headers linked to categories cannot be
                    // deleted; both refusals leave the data unchanged and return false.
                    if (!tipoDoc.Obbligatorio)
                    {
                        if (IsTipologiaDocumentoAssociatoACategorie(tipoDoc))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_CancellazioneNONRiuscitaSeCategorieAssociate, ClsStrutture.enumTipoErrore.Warning);
                            return false;
                        }

                        tipoDoc.Delete();
                        // Both grids are reloaded after a delete: the header collection is read
                        // again, and the fields follow the header that is now current.
                        LoadGrigliaTestata();
                        LoadGrigliaCampi();
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_EliminazioneOk, ClsStrutture.enumTipoErrore.Information);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_ImpossibileEliminarePredefinito, ClsStrutture.enumTipoErrore.Information);
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.Message, ClsStrutture.enumTipoErrore.Information);
                return false;
            }
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string err = string.Empty;
                // Always saves the current header first with field validation. Success is reported
                // here only when the header grid has focus; otherwise the current field row is
                // saved next and its own outcome is reported.
                if (SalvaRiga(grdTipologia.MasterView.CurrentRow, true, out err))
                {
                    if (this.ActiveControl.Name == this.grdTipologia.Name)
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestataOk, ClsStrutture.enumTipoErrore.Information);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestata, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                if (this.ActiveControl.Name != this.grdTipologia.Name)
                {
                    if (SalvaRigaCampo(grdCampi.MasterView.CurrentRow, out err))
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestataOk, ClsStrutture.enumTipoErrore.Information);
                    else
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestata, ClsStrutture.enumTipoErrore.Warning);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }


        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // The form closes only when every header saved; the fields are not saved by this
            // button.
            if (Salva())
            {
                this.Close();
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Closes without saving; pending edits in either grid are not saved.
            this.Close();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Reads headers and fields again from storage, discarding unsaved edits in both grids.
            LoadGrigliaTestata();
            LoadGrigliaCampi();
        }

        private void btnCancellaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCancellaRiga_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Deletes from the grid that has focus: the current header when the header grid is
                // focused, otherwise the current field row.
                if (this.ActiveControl.Name == this.grdTipologia.Name)
                {
                    DeleteRiga(grdTipologia.MasterView.CurrentRow);
                }
                else
                {
                    DeleteRigaCampo(grdCampi.MasterView.CurrentRow);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void btnCategorieAssociate_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCategorieAssociate_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (grdTipologia.MasterView.CurrentRow != null)
                {
                    if (grdTipologia.MasterView.CurrentRow.DataBoundItem != null)
                    {
                        TestaTipoDocumento testaTipoDocumento = (TestaTipoDocumento)grdTipologia.MasterView.CurrentRow.DataBoundItem;
                        testaTipoDocumento.senderPerGestore = this;

                        if (testaTipoDocumento.Codice != null)
                        {
                            // Lists the categories linked to the current saved header, one per
                            // line, or reports that there are none; headers without a Codice show
                            // nothing.
                            List<string> listaCategorie = ClsCategorieAs.GetCategorieByTipoDocumento((int)testaTipoDocumento.Codice);
                            string messaggio = string.Empty;
                            if (listaCategorie != null & listaCategorie.Count > 0)
                            {
                                messaggio = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ControlloCategorieAssociateTipoDocumento_CategorieAssociate, testaTipoDocumento.Descrizione, String.Join(Environment.NewLine, listaCategorie.ToArray()));
                            }
                            else
                            {
                                messaggio = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ControlloCategorieAssociateTipoDocumento_NessunaCategoriaAssociata, testaTipoDocumento.Descrizione);
                            }

                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, messaggio, ClsStrutture.enumTipoErrore.Information);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private bool IsCampoAssociatoACategorie(int? CodCampoTipoDocumento, int? CodTipoDocumento)
        {
            // Both codes are needed for the lookup; when either is missing, for example on a field
            // not yet saved, the field counts as not linked to any category.
            if (CodCampoTipoDocumento.HasValue && CodTipoDocumento.HasValue)
            {
                ClsCategorieAs_Collection lista = ClsCategorieAs.GetAllCollection(CodTipoDocumento.Value, CodCampoTipoDocumento.Value);
                if (lista != null && lista.Count > 0)
                {
                    return true;
                }
            }

            return false;
        }

        private bool IsTipologiaDocumentoAssociatoACategorieCollegateALottiApertiOChiusi(int? CodTipoDocumento)
        {
            // A header without a code counts as not linked to any category with open or closed
            // lots.
            if (CodTipoDocumento.HasValue)
            {
                ClsCategorieAs_Collection lista = ClsCategorieAs.GetAllCollectionCollegateALottiApertiOChiusi(CodTipoDocumento.Value);
                if (lista != null && lista.Count > 0)
                {
                    return true;
                }
            }

            return false;
        }

        private bool IsTipologiaDocumentoAssociatoACategorie(TestaTipoDocumento testaTipoDocumento)
        {
            // A null header, or a header without a code, counts as not linked to categories, so
            // new headers are never locked or blocked from deletion by this check.
            if (testaTipoDocumento != null && testaTipoDocumento.Codice != null)
            {
                ClsCategorieAs_Collection lista = ClsCategorieAs.GetByCodTipoDocumento(testaTipoDocumento.Codice.Value);
                if (lista != null && lista.Count > 0)
                {
                    return true;
                }
            }

            return false;
        }

    }
}
