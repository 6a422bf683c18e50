/*
 * Edits, for the company (Azienda Business) chosen in cmbAziendBusiness, two linked sets of
 * records. The upper grid grdTabBaseTabGestionale links base tables to gestionale tables, and the
 * lower grid grdCampi holds the field links of the upper grid's current row. Choosing a company
 * runs LoadGrigliaTabella, which binds collLinkTabBase, adds lookup combo columns and ends by
 * calling RefreshGrigliaCampi. Changed cells set bEditMode or bEditModeCampi, and these flags
 * drive the prompts raised on company change, row validation, grid clicks and current-row changes.
 * Save, restore, new-row and delete act on grdCampi when it is the ActiveControl and on the upper
 * grid otherwise, turning rows into business objects before Insert, Update or Delete.
 */
namespace TelerikWinFormGriglie
{
    using GestoreFramework;
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Windows.Forms;
    using Telerik.WinControls.Layouts;
    using Telerik.WinControls.UI;
    using Telerik.WinControls.UI.Data;
    using System.Linq;
    using GestoreFiles;
    using BUS_Connessioni_Collection = GestoreFramework.ClsBusConnessioni.BUS_Connessioni_Collection;
    using BUS_LinkTabBaseTabGestionale = GestoreFramework.ClsBUSLinkTabBaseTabGestionale;
    using BUS_LinkTabBaseTabGestionale_Collection = GestoreFramework.ClsBUSLinkTabBaseTabGestionale.BUS_LinkTabBaseTabGestionale_Collection;
    using BUS_LinkCampiTabBaseCampiGestionale = GestoreFramework.ClsBUSLinkCampiTabBaseCampiGestionale;
    using BUS_LinkCampiTabBaseCampiGestionale_Collection = GestoreFramework.ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection;
    using DialogResultBF = GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF;
    using MessageBoxButtonsBF = GestoreMessaggi.ClsGestioneMessaggi.MessageBoxButtonsBF;

    public partial class frm_AssociaTabelleBase : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante; the result is the caller name given to
        /// GeneraErrore when a method of this form reports an error.
        /// </summary>
        private const string NomeClasse = "frm_AssociaTabelleBase";

        /// <summary>
        /// Collection bound to grdTabBaseTabGestionale; each LoadGrigliaTabella replaces it with a
        /// fresh GetAllCollection result. LoadGrigliaCampi and EliminaRigheTabella index it with a
        /// grid row's Index, so those lookups rely on grid row order matching collection order.
        /// </summary>
        private BUS_LinkTabBaseTabGestionale_Collection collLinkTabBase = new BUS_LinkTabBaseTabGestionale_Collection();
        /// <summary>
        /// Set by grdTabBaseTabGestionale_CellValidating when an upper-grid cell changes; cleared
        /// by SalvaTabelle, by an upper-grid restore in AnnullaModifiche and by a Yes save in
        /// ValidaRiga. While it is set, a company change asks for confirmation and the check-all
        /// menu item refuses to run.
        /// </summary>
        private bool bEditMode;
        /// <summary>
        /// Lower-grid counterpart of bEditMode, set by grdCampi_CellValidating and cleared by
        /// SalvaCampi or a lower-grid restore; while set, clicking the upper grid or moving its
        /// current row first asks whether to save the fields.
        /// </summary>
        private bool bEditModeCampi;
        /// <summary>
        /// Combo index last accepted in cmbAziendeBusiness_SelectedIndexChanged, -1 until a first
        /// company has been loaded; it is where the combo is put back when the user declines to
        /// leave unsaved edits.
        /// </summary>
        private int iIndiceAziendaPrec = -1;
        /// <summary>
        /// True only while the handler itself writes the previous index back, so the
        /// SelectedIndexChanged raised by that write returns at once instead of prompting again and
        /// reloading.
        /// </summary>
        private bool bRipristinoAzienda;

        /// <summary>
        /// Stores and retrieves the form's width and height for the current login under the key
        /// FORM_ASSOCIATABELLEBASE, in the Load and FormClosed handlers.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public frm_AssociaTabelleBase()
        {
            // Controls must exist before LoadCombo binds the combo and enables or disables them;
            // the grids themselves are filled from the combo's SelectedIndexChanged handler, not
            // here.
            InitializeComponent();
            LoadCombo();
        }

        // ************** metodi ********************

        private void LoadCombo()
        {
            // NomeMetodo is shared across the form, so every method that sets it overwrites the
            // name left there by its caller.
            NomeMetodo = "LoadCombo";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                cmbAziendBusiness.Width = 200;
                // DisplayMember and ValueMember name the same property, so SelectedValue is the
                // very company text the user sees; the rest of the form reads it with
                // SelectedValue.ToString() as the key for every query.
                cmbAziendBusiness.DisplayMember = "AziendaBusiness";
                cmbAziendBusiness.ValueMember = "AziendaBusiness";
                BUS_Connessioni_Collection collAzienda = new ClsBusConnessioni().GetAllCollection(false);
                // With no company to choose, the combo, both grids and every menu item except
                // btnEsci are disabled, so no handler that reads SelectedValue can be triggered.
                if (collAzienda.Count == 0)
                {
                    cmbAziendBusiness.Enabled = false;
                    grdCampi.Enabled = false;
                    grdTabBaseTabGestionale.Enabled = false;
                    btnEliminaRiga.Enabled = false;
                    btnSalvaEsci.Enabled = false;
                    btnSalvaRiga.Enabled = false;
                    btnNuovaRiga.Enabled = false;
                    btnRipristina.Enabled = false;
                    btnDuplicaAssociazioni.Enabled = false;
                    btnControllaTutteLeAssociazioni.Enabled = false;
                    btnControllaAssocTabSel.Enabled = false;
                }
                else
                {
                    // Binding fills the combo; loading the grids is left to
                    // cmbAziendeBusiness_SelectedIndexChanged.
                    cmbAziendBusiness.DataSource = collAzienda;
                    cmbAziendBusiness.DropDownListElement.Focus();
                }
            }
            catch (Exception ex)
            {
                // Errors are reported at Bloccante level and the combo stays in whatever state was
                // reached.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Guards company changes: when the upper grid holds unsaved edits the user is asked, and a
        /// No puts the previous company back without reloading; otherwise, or after a Yes, the new
        /// index is remembered and both grids are rebuilt for the new company.
        /// </summary>
        private void cmbAziendeBusiness_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            if (bRipristinoAzienda) return;

            if (bEditMode)
            {
                DialogResultBF _res = UtilityInterfaccia.clsMessaggioCustom.show(Utility.clsErrori.enumTipoErrore.MsgCambioAzienda, MessageBoxButtonsBF.YesNo);
                if (_res == DialogResultBF.No)
                {
                    // The guard is raised before the write and lowered in finally, so even if
                    // restoring the index throws, later selection changes are not ignored.
                    bRipristinoAzienda = true;
                    try
                    {
                        cmbAziendBusiness.SelectedIndex = iIndiceAziendaPrec;
                    }
                    finally
                    {
                        bRipristinoAzienda = false;
                    }
                    return;
                }
            }

            // Remembered before loading, so a later No answer returns the combo to this company.
            iIndiceAziendaPrec = cmbAziendBusiness.SelectedIndex;
            LoadGrigliaTabella();
        }

        /// <summary>
        /// Rebuilds the upper grid in a fixed order: refresh stored descriptions, drop the previous
        /// combo columns, unbind, fetch and bind the new collection, hide raw columns, add three
        /// lookup combos filled from those columns, size columns and refresh the lower grid.
        /// Exceptions are rethrown; AnnullaModifiche, SalvaTabelle, EliminaRigheTabella and
        /// ValidaRiga catch them, while the combo handler has no catch.
        /// </summary>
        private void LoadGrigliaTabella()
        {
            try
            {
                // Read once and used as the company key for every query below.
                string AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();

                NomeMetodo = "LoadGrigliaTabella";
                string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                // prima verifico se è il caso di aggiornare le descrizioni in quanto dalla prima associazione in poi la tabella può cambiare
                if (!BUS_LinkTabBaseTabGestionale.AggiornaDescrizione(AziendaBusiness) )
                {
                    // A false result from AggiornaDescrizione only shows a Normale-level
                    // BfTabelleModificata message; the load goes on.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, Utility.clsErrori.enumTipoErrore.BfTabelleModificata, Utility.ClsStrutture.enumTipoErrore.Normale);
                }

                // Every load adds these three combo columns, so the copies left by the previous
                // load are removed by name before new ones are added under the same names.
                grdTabBaseTabGestionale.Columns.Remove("DescrTabBaseCmb");
                grdTabBaseTabGestionale.Columns.Remove("TabellaGestionaleCmb");
                grdTabBaseTabGestionale.Columns.Remove("CampoCodiceDittaGestionaleCmb");

                // azzerato perchè in caso di errore in loadGrigliaTabella rimaneva il vecchio datasource
                grdTabBaseTabGestionale.DataSource = null;

                BUS_LinkTabBaseTabGestionale busTabellaBase = new BUS_LinkTabBaseTabGestionale();

                // The field is replaced, so in-memory LinkCampi collections of the previous load
                // are dropped with it.
                collLinkTabBase = busTabellaBase.GetAllCollection(AziendaBusiness);
               
                grdTabBaseTabGestionale.DataSource = collLinkTabBase;

                // The raw bound columns are hidden and shown instead through the Cmb combo columns
                // added below; FiltroWhere is not among the hidden ones, stays visible and is read
                // back by ValorizzaByRecordGriglia.
                grdTabBaseTabGestionale.Columns["IsNew"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["AziendaBusiness"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["CodTabBase"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["DescrTabBase"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["TabellaGestionale"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["CampoCodiceDittaGestionale"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["LinkCampi"].IsVisible = false;
                grdTabBaseTabGestionale.Columns["Attivo"].IsVisible = false;

                //import combo Tabella Base
                clsTabelle tabBase = new clsTabelle();
                // Lookup of base tables from clsTabelle; the value picked here is what
                // grdTabBaseTabGestionale_CellValidating copies into the hidden CodTabBase cell.
                grdTabBaseTabGestionale.Columns.Add(
                UtilityInterfaccia.ClsUtilityGridView.GetComboBoxColumn("Tabella di base business File", "DescrTabBaseCmb", "Descrizione", tabBase.GetAllCollection(), "codice"));
                grdTabBaseTabGestionale.Columns["DescrTabBaseCmb"].AutoEllipsis = true;
                // CopiaColonnaValue gets the bound CodTabBase column and the new combo column, so
                // existing rows show their stored base table; the Move then places the combo where
                // the hidden column sits.
                UtilityInterfaccia.ClsUtilityGridView.CopiaColonnaValue(grdTabBaseTabGestionale, "CodTabBase", "DescrTabBaseCmb");
                grdTabBaseTabGestionale.Columns.Move(grdTabBaseTabGestionale.Columns["DescrTabBaseCmb"], grdTabBaseTabGestionale.Columns["DescrTabBase"], Telerik.WinControls.UI.InsertPosition.BeforeColumn);

                //import combo Tabella Gestionale
                ClsFiltro filtr = new ClsFiltro();
                // The company's gestionale tables are only the first source; CellBeginEdit assigns
                // a freshly read list each time a cell of this column is edited.
                grdTabBaseTabGestionale.Columns.Add(
                UtilityInterfaccia.ClsUtilityGridView.GetComboBoxColumn("Tabella del gestionale", "TabellaGestionaleCmb", "Codice", filtr.GetAllTables(AziendaBusiness)));
                UtilityInterfaccia.ClsUtilityGridView.CopiaColonnaValue(grdTabBaseTabGestionale, "TabellaGestionale", "TabellaGestionaleCmb");
                grdTabBaseTabGestionale.Columns.Move(grdTabBaseTabGestionale.Columns["TabellaGestionaleCmb"], grdTabBaseTabGestionale.Columns["TabellaGestionale"], Telerik.WinControls.UI.InsertPosition.BeforeColumn);

                //import combo Campo Codice ditta
                var collColonne = filtr.GetAllCololumns(AziendaBusiness,null);
                grdTabBaseTabGestionale.Columns.Add(
                UtilityInterfaccia.ClsUtilityGridView.GetComboBoxColumn("Campo Codice ditta tabella", "CampoCodiceDittaGestionaleCmb", "Codice", collColonne));
                // ValorizzaByRecordGriglia reads TabellaGestionale and CampoCodiceDittaGestionale
                // from these Cmb cells, not from the hidden bound ones, so the combo cells are
                // what gets saved.
                UtilityInterfaccia.ClsUtilityGridView.CopiaColonnaValue(grdTabBaseTabGestionale, "CampoCodiceDittaGestionale", "CampoCodiceDittaGestionaleCmb");
                grdTabBaseTabGestionale.Columns.Move(grdTabBaseTabGestionale.Columns["CampoCodiceDittaGestionaleCmb"], grdTabBaseTabGestionale.Columns["CampoCodiceDittaGestionale"], Telerik.WinControls.UI.InsertPosition.BeforeColumn);
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(grdTabBaseTabGestionale);
                // Runs last because it reads CurrentRow of the freshly bound grid to choose whose
                // fields are shown below.
                RefreshGrigliaCampi();
            }
            catch (Exception ex)
            {
                // A bare throw keeps the original stack trace for the caller's handler.
                throw;
            }
        }

        /// <summary>
        /// Prepares upper-grid combo editors before a cell enters edit mode. A null AziendaBusiness
        /// is what ValorizzaByRecordGriglia treats as a new row; on any other row the base table
        /// and gestionale table are locked. For the two gestionale combos the column DataSource,
        /// shared by all rows of that column, is reassigned on every edit so the list fits the row
        /// being edited.
        /// </summary>
        private void grdTabBaseTabGestionale_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (grdTabBaseTabGestionale.CurrentColumn.Name == "DescrTabBaseCmb" || grdTabBaseTabGestionale.CurrentColumn.Name == "TabellaGestionaleCmb")
            {
                if (e.Row.Cells["AziendaBusiness"].Value != null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.CampoNonModificbile, Utility.ClsStrutture.enumTipoErrore.Normale);
                    // Cancelling keeps the editor closed, so a stored link keeps its tables and
                    // only its other columns can change.
                    e.Cancel = true;
                    return;
                }
            }

            if (grdTabBaseTabGestionale.CurrentColumn.Name == "TabellaGestionaleCmb")
            {
                Telerik.WinControls.UI.GridViewComboBoxColumn cb = (Telerik.WinControls.UI.GridViewComboBoxColumn)e.Column;

                ClsFiltro filtr = new ClsFiltro();
                cb.DataSource = filtr.GetAllTables(cmbAziendBusiness.SelectedValue.ToString());
            }

            if (grdTabBaseTabGestionale.CurrentColumn.Name == "CampoCodiceDittaGestionaleCmb")
            {
                clsTabelle tabelle = new clsTabelle();
                var collTabelle = tabelle.GetAllCollection();
                ClsFiltro filtr = new ClsFiltro();

                Telerik.WinControls.UI.GridViewComboBoxColumn cb = (Telerik.WinControls.UI.GridViewComboBoxColumn)e.Column;
                // The lookup follows the table chosen in this same row; with no table chosen the
                // combo gets no source and offers nothing to pick.
                if (grdTabBaseTabGestionale.CurrentRow.Cells["TabellaGestionaleCmb"].Value != null)
                {
                    string table = grdTabBaseTabGestionale.CurrentRow.Cells["TabellaGestionaleCmb"].Value.ToString();
                    cb.DataSource = filtr.GetAllCololumns(cmbAziendBusiness.SelectedValue.ToString(),table);
                }
                else
                {
                    cb.DataSource = null;
                }

            }
        }

        /// <summary>
        /// The number passed on is the row's Index, not a table code: LoadGrigliaCampi uses it to
        /// find the item in collLinkTabBase. Example: current row 2 with CodTabBase 15 loads
        /// collLinkTabBase[2], whose code 15 drives the field queries. A row with no base table
        /// yet, such as a new one, just clears the lower grid.
        /// </summary>
        private void RefreshGrigliaCampi()
        {
            string AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();
            if (grdTabBaseTabGestionale.CurrentRow.Cells["CodTabBase"].Value != null)
            {
                int CodTabella = grdTabBaseTabGestionale.CurrentRow.Index;
                LoadGrigliaCampi(AziendaBusiness, CodTabella);
            }
            else
            {
                grdCampi.DataSource = null;
            }
        }

        /// <summary>
        /// Since the lower grid is about to be rebuilt for the clicked row, pending field edits are
        /// offered for saving first; whatever the answer RefreshGrigliaCampi reloads it, and a No
        /// leaves bEditModeCampi set.
        /// </summary>
        private void grdTabBaseTabGestionale_Click(object sender, EventArgs e)
        {
            if (bEditModeCampi)
            {
                string mess;
                mess = "Attenzione effettuare il salvataggio dei dati? ";
                DialogResultBF _res = UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.CustomError, mess);

                if (_res == DialogResultBF.Yes)
                {
                    SalvaCampi();
                }
            }

            RefreshGrigliaCampi();
        }

        private void grdTabBaseTabGestionale_RowValidating(object sender, RowValidatingEventArgs e)
        {

            try
            {
                // A false from ValidaRiga cancels the row change and keeps the user on the row;
                // ValidaRiga catches its own errors and returns false.
                e.Cancel = !ValidaRiga(e);
            }
            catch (Exception ex)
            {
            }
        }
            
        /// <summary>
        /// Marks the upper grid as edited and, for the base-table combo, rejects a table already
        /// used on another row. Example: rows 0 and 1 hold codes 3 and 7; choosing 7 on row 2
        /// matches row 1, shows the message and cancels, while choosing 9 passes and writes 9 into
        /// row 2's hidden CodTabBase, which ValorizzaByRecordGriglia reads. The loop does not stop
        /// at a match, so each duplicate row shows its own message.
        /// </summary>
        private void grdTabBaseTabGestionale_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.OldValue != e.Value)
                {
                    // Set before the duplicate check, so even a rejected value marks the grid as
                    // edited.
                    bEditMode = true;
                    if (grdTabBaseTabGestionale.CurrentColumn.Name == "DescrTabBaseCmb")
                    {
                        for (int i = 0; i < grdTabBaseTabGestionale.Rows.Count; i++)
                        {
                            if (i != grdTabBaseTabGestionale.CurrentRow.Index)
                            {
                                // An exception here, such as ToString() on an empty cell, is
                                // swallowed below; Cancel keeps what was set so far and CodTabBase
                                // is not updated.
                                if (e.Value.ToString() == grdTabBaseTabGestionale.Rows[i].Cells["DescrTabBaseCmb"].Value.ToString())
                                {
                                    string mess = "Tabella già associata";
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", mess, Utility.ClsStrutture.enumTipoErrore.Normale);
                                    e.Cancel = true;
                                }
                            }
                        }
                        if (!e.Cancel)
                        {
                            grdTabBaseTabGestionale.CurrentRow.Cells["CodTabBase"].Value = e.Value;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Binds grdCampi to the field links of collLinkTabBase[indexRow] and adds two lookup
        /// combos: columns of the gestionale table of the upper grid's current row, and visible
        /// fields of the base table. The grid is unbound first and every exception is swallowed, so
        /// a failure leaves it empty or half-built with no message. The table name comes from
        /// CurrentRow, which matches indexRow when called through RefreshGrigliaCampi.
        /// </summary>
        private void LoadGrigliaCampi(string AziendaBusiness, int indexRow)
        {
            // NomeMetodo is read before this method assigns it, so this caller name comes from the
            // last method that set it.
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            grdCampi.DataSource = null;
            try
            {
                CorpoTabellaBase_Collection coll;

                NomeMetodo = "LoagGrigliaCampi";
                grdCampi.Columns.Remove("CampoTabellaGestionaleCmb");
                grdCampi.Columns.Remove("DescrCampoTabBaseCmb");

                int? CodTabella = null;
                // A negative index or an empty collection leaves CodTabella null, and the lower
                // grid stays unbound.
                if (collLinkTabBase.Count > 0 && collLinkTabBase.Count >= indexRow  && indexRow > -1)
                {
                    CodTabella = collLinkTabBase[indexRow].CodTabBase;
                }

                if (CodTabella != null)
                {

                    BUS_LinkCampiTabBaseCampiGestionale busTabellaCampi = new BUS_LinkCampiTabBaseCampiGestionale();

                    // LinkCampi of the loaded item is used when already filled; otherwise the
                    // links are fetched for this company and base-table code.
                    BUS_LinkCampiTabBaseCampiGestionale_Collection collLinkCampi = collLinkTabBase[indexRow].LinkCampi;
                    if (collLinkCampi == null)
                    {
                        collLinkCampi = busTabellaCampi.GetAllCollection(AziendaBusiness, (int)CodTabella);
                    }
                    grdCampi.DataSource = collLinkCampi;

                    // Raw bound columns are hidden; edits go through the two Cmb combos added
                    // below, which ValorizzaCampiByRecordGriglia reads when saving.
                    grdCampi.Columns["IsNew"].IsVisible = false;
                    grdCampi.Columns["AziendaBusiness"].IsVisible = false;
                    grdCampi.Columns["CodTabBase"].IsVisible = false;
                    grdCampi.Columns["CodCampoTabBase"].IsVisible = false;
                    grdCampi.Columns["CampoTabellaGestionale"].IsVisible = false;
                    grdCampi.Columns["DescrCampoTabBase"].IsVisible = false;
                    grdCampi.Columns["TabellaGestionale"].IsVisible = false;

                    //import combo Campi Tabella Gestionale
                    string tabellaCampi = "";
                    // An empty table name is passed when the current upper row has no gestionale
                    // table chosen.
                    if (grdTabBaseTabGestionale.CurrentRow.Cells["TabellaGestionaleCmb"].Value != null)
                    {
                        tabellaCampi = grdTabBaseTabGestionale.CurrentRow.Cells["TabellaGestionaleCmb"].Value.ToString();
                    }
                    ClsFiltro filtr = new ClsFiltro();
                    grdCampi.Columns.Add(
                    UtilityInterfaccia.ClsUtilityGridView.GetComboBoxColumn("Campo tabella del gestionale", "CampoTabellaGestionaleCmb", "Codice", filtr.GetAllCololumns(AziendaBusiness, tabellaCampi)));
                    UtilityInterfaccia.ClsUtilityGridView.CopiaColonnaValue(grdCampi, "CampoTabellaGestionale", "CampoTabellaGestionaleCmb");
                    grdCampi.Columns.Move(grdCampi.Columns["CampoTabellaGestionaleCmb"], grdCampi.Columns["CampoTabellaGestionale"], Telerik.WinControls.UI.InsertPosition.BeforeColumn);



                    //import combo campi tabella di base
                    ClsTabellaBase tabellaBase = new ClsTabellaBase((int)CodTabella);
                    // Fields come from the base table's visible field list; the value the combo
                    // stores is converted to an int by ValorizzaCampiByRecordGriglia and saved as
                    // CodCampoTabBase.
                    coll = tabellaBase.GetListaCampiVisibiliTabellaByCodice((object)CodTabella);
                    grdCampi.Columns.Add(
                    UtilityInterfaccia.ClsUtilityGridView.GetComboBoxColumn("Campo tabella di base", "DescrCampoTabBaseCmb", "Nome", coll, "CodCampo"));
                    UtilityInterfaccia.ClsUtilityGridView.CopiaColonnaValue(grdCampi, "CodCampoTabBase", "DescrCampoTabBaseCmb");
                    grdCampi.Columns.Move(grdCampi.Columns["DescrCampoTabBaseCmb"], grdCampi.Columns["DescrCampoTabBase"], Telerik.WinControls.UI.InsertPosition.BeforeColumn);

                    UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(grdCampi);
                }
            }
            catch (Exception ex)
            {
            }
        }

        private void grdCampi_CellFormatting(object sender, CellFormattingEventArgs e)
        {
        }

        private void grdCampi_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Salva handles its own exceptions, so the form closes even when saving fails; only
            // the grid chosen by ActiveControl is saved.
            Salva();
            Close();
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            AnnullaModifiche();
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            // Starts a new row in grdCampi when it is the ActiveControl, otherwise in the upper
            // grid. Both grids place the new-row line at the bottom (AddNewRowPosition in the
            // designer), which MoveCursorToLastRow is called to reach before cell 0 opens its
            // editor.
            NomeMetodo = "btnNuovaRiga_Click";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ActiveControl.Name == grdCampi.Name)
                {
                    ClsWinFormGriglie.MoveCursorToLastRow(grdCampi);
                    grdCampi.CurrentRow.Cells[0].BeginEdit();
                }
                else
                {
                    ClsWinFormGriglie.MoveCursorToLastRow(grdTabBaseTabGestionale);
                    grdTabBaseTabGestionale.CurrentRow.Cells[0].BeginEdit();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Discards pending edits of one grid: its flag is cleared, the open editor cancelled and
        /// the grid reloaded, so unsaved cell changes give way to freshly fetched data. Restoring
        /// the upper grid runs LoadGrigliaTabella, which also rebuilds the lower grid for the new
        /// current row.
        /// </summary>
        private void AnnullaModifiche()
        {
            NomeMetodo = "AnnullaModifiche";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ActiveControl.Name == grdCampi.Name)
                {
                    bEditModeCampi = false;
                    grdCampi.CancelEdit();
                    RefreshGrigliaCampi();
                    try
                    {
                        // Moves the selection one row up after the reload; a failure here is
                        // ignored so the restore still completes.
                        grdCampi.GridNavigator.SelectPreviousRow(1);
                    }
                    catch (Exception eex)
                    {
                        //L'errore lo genero se non ci sono righe in griglia e il comando di selezionare la riga genera errore.
                    }
                    return;
                }
                else
                {
                    bEditMode = false;
                    grdTabBaseTabGestionale.CancelEdit();
                    LoadGrigliaTabella();
                    try
                    {
                        grdTabBaseTabGestionale.GridNavigator.SelectPreviousRow(1);
                    }
                    catch (Exception eex)
                    {
                        //L'errore lo genero se non ci sono righe in griglia e il comando di selezionare la riga genera errore.
                    }
                    return;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void EliminaRigheSelezionate()
        {
            // NomeMetodo is not set here, so an error is reported under the last name stored; the
            // two called methods set their own.
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ActiveControl.Name == grdCampi.Name)
                {
                    EliminaRigheCampi();
                }
                else
                {
                    EliminaRigheTabella();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Deletes every selected upper row after one OK/Cancel confirmation, then reloads the
        /// grid. Each row is deleted through the bound object collLinkTabBase[gr.Index], not a copy
        /// built from cells. With nothing selected no prompt appears and nothing changes.
        /// </summary>
        private void EliminaRigheTabella()
        {
            NomeMetodo = "EliminaRigheTabella";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection rowSelected = grdTabBaseTabGestionale.SelectedRows;
                int numSel = rowSelected.Count;
                string mess;
                mess = "Confermi la cancellazione della tabella selezionata? ";
                if (numSel > 0)
                {
                    DialogResultBF dialog = UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(Utility.clsErrori.enumTipoErrore.CustomError, mess);
                    if (dialog == DialogResultBF.OK)
                    {
                        foreach (GridViewRowInfo gr in rowSelected)
                        {
                            BUS_LinkTabBaseTabGestionale line = collLinkTabBase[gr.Index];
                            if (line != null)
                            {
                                line.Delete();
                            }
                        }                       
                        LoadGrigliaTabella();
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
            }
        }

        /// <summary>
        /// Same flow for the lower grid, except each selected row is first turned into a new object
        /// by ValorizzaCampiByRecordGriglia and Delete is called on that copy; the lower grid is
        /// then refreshed for the current upper row.
        /// </summary>
        private void EliminaRigheCampi()
        {
            NomeMetodo = "EliminaRigheCampi";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection rowSelected = grdCampi.SelectedRows;
                int numSel = rowSelected.Count;
                string mess;
                mess = "Confermi la vancellazione della riga selezionata? ";
                if (numSel > 0)
                {
                    DialogResultBF dialog = UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(Utility.clsErrori.enumTipoErrore.CustomError, mess);
                    if (dialog == DialogResultBF.OK)
                    {
                        foreach (GridViewRowInfo gr in rowSelected)
                        {
                            BUS_LinkCampiTabBaseCampiGestionale line = ValorizzaCampiByRecordGriglia(gr);
                            if (line != null)
                            {
                                line.Delete();
                            }
                        }                        
                        RefreshGrigliaCampi();
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
            }
        }

        private void Salva()
        {
            // Raises LostFocus on both grids through Control.InvokeLostFocus before choosing which
            // to save: grdCampi when it is the ActiveControl, the upper grid in every other case.
            // The two save methods also catch their own errors, so this catch covers the steps
            // before them.
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InvokeLostFocus(grdCampi, new EventArgs());
                InvokeLostFocus(grdTabBaseTabGestionale, new EventArgs());

                if (ActiveControl.Name == grdCampi.Name)
                {
                    SalvaCampi();
                }
                else
                {
                    SalvaTabelle();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void SalvaTabelle()
        {
            NomeMetodo = "SalvaTabelle";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // EndEdit commits the open cell editor so the last typed value is in its cell
                // before rows are read; MoveCursorToNextRow is called before the loop.
                grdTabBaseTabGestionale.EditorManager.EndEdit();
                ClsWinFormGriglie.MoveCursorToNextRow(grdTabBaseTabGestionale);
                // Every row is rebuilt from its cells: rows with an empty AziendaBusiness come
                // back IsNew and are inserted, the rest updated, and a row failing ValidaDati is
                // skipped without stopping the loop.
                foreach (GridViewRowInfo gr in grdTabBaseTabGestionale.Rows)
                {
                    BUS_LinkTabBaseTabGestionale line = ValorizzaByRecordGriglia(gr);

                    if (line.IsNew)
                    {
                        if (line.ValidaDati())
                        {
                            line.Insert();
                        }
                    }
                    else
                    {
                        if (line.ValidaDati())
                        {
                            line.Update();
                        }
                    }
                }
                // Cleared and reloaded even when rows were skipped; if Insert or Update throws,
                // earlier rows stay written, the catch reports it and bEditMode stays set.
                bEditMode = false;
                LoadGrigliaTabella();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Lower-grid counterpart of SalvaTabelle, giving each object this form as senderPerGestore
        /// before ValidaDati. ValorizzaCampiByRecordGriglia takes TabellaGestionale, and CodTabBase
        /// for rows without one, from the upper grid's current row, so this must run while that row
        /// is the one the fields belong to.
        /// </summary>
        private void SalvaCampi()
        {
            NomeMetodo = "SalvaCampi";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grdCampi.EditorManager.EndEdit();

                foreach (GridViewRowInfo gr in grdCampi.Rows)
                {
                    BUS_LinkCampiTabBaseCampiGestionale line = ValorizzaCampiByRecordGriglia(gr);
                    line.senderPerGestore = this;

                    if (line.IsNew)
                    {
                        if (line.ValidaDati())
                        {
                            line.Insert();
                        }
                    }
                    else
                    {
                        if (line.ValidaDati())
                        {
                            line.Update();
                        }
                    }
                }
                // Cleared only after every row was processed; an exception leaves it set so the
                // next save prompt still appears.
                bEditModeCampi = false;
                RefreshGrigliaCampi();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

       

        private void radMI_DuplicaAssociazioni_Click(object sender, EventArgs e)
        {
         
        }

        /// <summary>
        /// Copies this company's links onto another one picked in Frm_Seleziona, opened modally
        /// with the current company as itemPartenza. An empty or null itemSelezionato ends the
        /// method without a prompt. After OK on the warning, the static DuplicaAssociazioni runs
        /// and one message reports success or failure; the grids are not reloaded.
        /// </summary>
        private void DuplicaAssociazioni()
        {
            Frm_Seleziona frm = new Frm_Seleziona();
            frm.SetProvenienza(Utility.ClsStrutture.enumProvenienzaFormSeleziona.ConnessioneBusiness);
            string itemSel ;
            string itemDes;

            itemSel = cmbAziendBusiness.SelectedValue.ToString();
            frm.itemPartenza = itemSel;
            itemDes =string.Empty;


            frm.ShowDialog();
            itemDes = frm.itemSelezionato;
           
            if (!string.IsNullOrEmpty(itemDes))
            {
                string mess = "ATTENZIONE, la duplicazione provocherà la perdita delle vecchie associazioni nell'azienda di destinazione. Procedere con la duplicazione?";

                DialogResultBF _res = UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(Utility.clsErrori.enumTipoErrore.CustomError, mess);                 

                if (_res == DialogResultBF.OK)
                {
                    mess = "Duplicazione terminata";
                    if (!BUS_LinkTabBaseTabGestionale.DuplicaAssociazioni(itemSel, itemDes))
                    {
                        mess += " con errore. Duplicazione non effettuata";
                    }
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", mess, Utility.ClsStrutture.enumTipoErrore.Normale);
                }
            }
            // A form shown with ShowDialog is only hidden when it closes, so it is disposed here
            // after its result has been read.
            frm.Dispose();
        }

        /// <summary>
        /// Builds a new, unbound BUS_LinkTabBaseTabGestionale from one upper-grid row for saving or
        /// checking. An empty AziendaBusiness marks an unsaved row: the company comes from the
        /// combo and IsNew is set. Tables are read from the Cmb cells, CodTabBase from the hidden
        /// column CellValidating keeps in step. On any exception a message is shown and the partly
        /// filled object is still returned, and callers go on using it.
        /// </summary>
        private BUS_LinkTabBaseTabGestionale ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {

            NomeMetodo = "ValorizzaByRecordGriglia";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

            BUS_LinkTabBaseTabGestionale valore = new BUS_LinkTabBaseTabGestionale();

            try
            {
                valore.AziendaBusiness = string.Empty;
                if (riga.Cells["AziendaBusiness"].Value != null)
                {
                    valore.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                }
                else
                {
                    valore.AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();
                    valore.IsNew = true;
                }


                valore.Attivo = false;
                if (riga.Cells["Attivo"].Value != null)
                {
                    // Attivo is parsed from its text, so True and False in any letter case
                    // convert; any other text throws and ends the filling here.
                    valore.Attivo = Convert.ToBoolean(riga.Cells["Attivo"].Value.ToString());
                }
                valore.CampoCodiceDittaGestionale = string.Empty;
                if (riga.Cells["CampoCodiceDittaGestionaleCmb"].Value != null)
                {
                    valore.CampoCodiceDittaGestionale = riga.Cells["CampoCodiceDittaGestionaleCmb"].Value.ToString();
                }
                valore.CodTabBase = null;
                valore.DescrTabBase = string.Empty;
                if (riga.Cells["CodTabBase"].Value != null)
                {
                    // Example: a cell holding 12 gives CodTabBase 12 and, when GetByPK(12) finds a
                    // row, its Descrizione as DescrTabBase; when none is found the description
                    // stays empty.
                    valore.CodTabBase = Convert.ToInt32(riga.Cells["CodTabBase"].Value.ToString());
                    clsTabelle tab = new clsTabelle();
                    tab = tab.GetByPK(valore.CodTabBase);
                    if (tab != null)
                    {
                        valore.DescrTabBase = tab.Descrizione;
                    }
                }
                valore.FiltroWhere = string.Empty;
                if (riga.Cells["FiltroWhere"].Value != null)
                {
                    valore.FiltroWhere = riga.Cells["FiltroWhere"].Value.ToString();
                }
                valore.TabellaGestionale = string.Empty;
                if (riga.Cells["TabellaGestionaleCmb"].Value != null)
                {
                    valore.TabellaGestionale = riga.Cells["TabellaGestionaleCmb"].Value.ToString();
                }

                return valore;
            }
            catch (Exception ex)
            {
                
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
                return valore;

            }


        }

        /// <summary>
        /// Builds a new BUS_LinkCampiTabBaseCampiGestionale from one lower-grid row. CodTabBase,
        /// when the row has none, and TabellaGestionale always come from the upper grid's current
        /// row, so the result fits only while that row is the parent of the fields shown. As in
        /// ValorizzaByRecordGriglia, an empty AziendaBusiness marks a new row and on exception the
        /// partial object is returned after a message.
        /// </summary>
        private BUS_LinkCampiTabBaseCampiGestionale ValorizzaCampiByRecordGriglia(GridViewRowInfo riga)
        {

            NomeMetodo = "ValorizzaCampiByRecordGriglia";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

            BUS_LinkCampiTabBaseCampiGestionale valore = new BUS_LinkCampiTabBaseCampiGestionale();

            try
            {
                valore.AziendaBusiness = string.Empty;
                if (riga.Cells["AziendaBusiness"].Value != null)
                {
                    valore.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                }
                else
                {
                    valore.AziendaBusiness = cmbAziendBusiness.SelectedValue.ToString();
                    valore.IsNew = true;
                }

                valore.CodTabBase = null;
                if (riga.Cells["CodTabBase"].Value != null)
                {
                    valore.CodTabBase = Convert.ToInt32(riga.Cells["CodTabBase"].Value.ToString());
                }
                else
                {
                    int cod;
                    // TryParse leaves CodTabBase null when the parent's text is not a number; a
                    // null parent cell makes ToString() throw and the catch returns what was built
                    // so far.
                    if (Int32.TryParse(grdTabBaseTabGestionale.CurrentRow.Cells["CodTabBase"].Value.ToString(), out cod))
                    {
                        valore.CodTabBase = cod;
                    }
                }
                valore.CodCampoTabBase = null;
                if (riga.Cells["DescrCampoTabBaseCmb"].Value != null)
                {
                    // The base-field combo stores the field code, e.g. 4, which becomes
                    // CodCampoTabBase 4; the field name is looked up only once both codes are
                    // known.
                    valore.CodCampoTabBase = Convert.ToInt32(riga.Cells["DescrCampoTabBaseCmb"].Value.ToString());
                }

                valore.DescrCampoTabBase = string.Empty;
                if ((valore.CodTabBase != null) && (valore.CodCampoTabBase != null))
                {
                    CorpoTabellaBase campo = CorpoTabellaBase.GetByCodiceNumCampo((int)valore.CodTabBase, (int)valore.CodCampoTabBase);
                    valore.DescrCampoTabBase = campo.Nome;
                }

                valore.CampoTabellaGestionale = string.Empty;
                if (riga.Cells["CampoTabellaGestionaleCmb"].Value != null)
                {
                    valore.CampoTabellaGestionale = riga.Cells["CampoTabellaGestionaleCmb"].Value.ToString();
                }
                string tabella = "";
                if (grdTabBaseTabGestionale.CurrentRow.Cells["TabellaGestionaleCmb"].Value != null)
                {
                    tabella = grdTabBaseTabGestionale.CurrentRow.Cells["TabellaGestionaleCmb"].Value.ToString();
                }
                valore.TabellaGestionale = tabella;

                return valore;
            }
            catch (Exception ex)
            {

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
                return valore;

            }
        }

        /// <summary>
        /// Upper-grid row check and also the point where pending edits get saved. Unmodified rows
        /// and the filtering row pass. A modified row failing ValidaDati gets ErrorText and false,
        /// keeping the user on it. If it passes and an edit flag is set, a Yes inserts (then
        /// reloads) or updates the row and saves the lower grid when its flag is set; a No saves
        /// nothing and leaves both flags set. Any exception makes the row invalid.
        /// </summary>
        private bool ValidaRiga(RowValidatingEventArgs e)
        {
            NomeMetodo = "ValidaRiga";
            bool valida = true;

            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (e.Row != null)
                {
                    e.Row.ErrorText = string.Empty;                    
                }

                // non effettua la validazione sulla riga in fase di inserimento quando è selezionata nuova riga nel filtro

                if (e.Row != null)
                    if (!(e.Row is GridViewFilteringRowInfo) && e.Row.IsModified)
                {


                    e.Row.ErrorText = string.Empty;
                    BUS_LinkTabBaseTabGestionale valore = ValorizzaByRecordGriglia(e.Row);
                    valore.senderPerGestore = this;
                    valida = valore.ValidaDati();
                    if (!valida)
                    {
                        e.Row.ErrorText = "Validazione non corretta.";
                    }
                    else
                    {
                        if (bEditMode | bEditModeCampi)
                        {
                            string mess;
                            mess = "Attenzione effettuare il salvataggio dei dati? ";
                            DialogResultBF _res = UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.CustomError, mess);

                            if (_res == DialogResultBF.Yes)
                            {
                                if (bEditMode)
                                {
                                    if (valore.IsNew)
                                    {
                                        valore.Insert();
                                        LoadGrigliaTabella();
                                    }
                                    else
                                    {
                                        try
                                        {
                                            valore.Update();
                                        }
                                        catch (Exception exUpd)
                                        {
                                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, exUpd.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
                                            // A failed update is reported and returns false, so
                                            // the row change is cancelled and bEditMode stays set
                                            // for another try.
                                            return false;
                                        }
                                    }
                                    bEditMode = false;
                                }

                                if (bEditModeCampi)
                                {
                                    SalvaCampi();
                                }
                            }
                        }
                    }


                }
            }
            catch (Exception ex)
            {
                valida = false;
            }

            return valida;
        }

        /// <summary>
        /// Lower-grid check with ValidaRiga's skip rules but no save prompt: a modified row is
        /// rebuilt and rejected with ErrorText when ValidaDati fails, and any exception rejects it
        /// too.
        /// </summary>
        private bool ValidaRigaCampi(RowValidatingEventArgs e)
        {
            NomeMetodo = "ValidaRigaCampi";
            bool valida = true;

            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (e.Row != null)
                {
                    e.Row.ErrorText = string.Empty;
                }

                // non effettua la validazione sulla riga in fase di inserimento quando è selezionata nuova riga nel filtro

                if (e.Row != null)
                    if (!(e.Row is GridViewFilteringRowInfo) && e.Row.IsModified)
                    {


                        e.Row.ErrorText = string.Empty;
                        BUS_LinkCampiTabBaseCampiGestionale valore = ValorizzaCampiByRecordGriglia(e.Row);
                        valore.senderPerGestore = this;
                        valida = valore.ValidaDati();

                        if (!valida)
                        {
                            e.Row.ErrorText = "Validazione non corretta.";
                        }

                    }
            }
            catch (Exception ex)
            {
                valida = false;
            }

            return valida;
        }

        private void grdCampi_RowValidating(object sender, RowValidatingEventArgs e)
        {
            // No try here; ValidaRigaCampi catches its own errors and returns false.
            e.Cancel = !ValidaRigaCampi(e);
        }

        /// <summary>
        /// Marks the lower grid as edited and rejects a base-table field already linked on another
        /// row, one message per matching row; e.g. choosing field code 4 when another row holds 4
        /// cancels the edit. An accepted value is written into the same combo cell; errors such as
        /// ToString() on an empty cell are swallowed.
        /// </summary>
        private void grdCampi_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.OldValue != e.Value)
                {
                    bEditModeCampi = true;
                    if (grdCampi.CurrentColumn.Name == "DescrCampoTabBaseCmb")
                    {
                        for (int i = 0; i < grdCampi.Rows.Count; i++)
                        {
                            if (i != grdCampi.CurrentRow.Index)
                            {
                                if (e.Value.ToString() == grdCampi.Rows[i].Cells["DescrCampoTabBaseCmb"].Value.ToString())
                                {
                                    string mess = "Campo già associato.";
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", mess, Utility.ClsStrutture.enumTipoErrore.Normale);
                                    e.Cancel= true;
                                }
                            }
                        }
                        if (!e.Cancel)
                        {
                            grdCampi.CurrentRow.Cells["DescrCampoTabBaseCmb"].Value = e.Value;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
            }
        }

        private void radMenuButtonItem2_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Checks the current upper link together with every field row now in the lower grid, read
        /// from the cells, so unsaved values are included. The log gets its header line before
        /// ValidaDati runs, the info message appears only when it passes, and the log file is shown
        /// modally in every case.
        /// </summary>
        private void ControllaAssociazioneTabella()
        {
            BUS_LinkTabBaseTabGestionale linea =  ValorizzaByRecordGriglia(grdTabBaseTabGestionale.CurrentRow);
            linea.senderPerGestore = this;

            foreach (GridViewRowInfo gr in grdCampi.Rows)
            {
                linea.LinkCampi.Add(ValorizzaCampiByRecordGriglia(gr));
            }
            ClsGestoreFiles.CustomLog("Inizio validazione", true);


            if (linea.ValidaDati())
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.BfAssociazioneValida ,Utility.ClsStrutture.enumTipoErrore.Info);
            }
            frm_VisualizzaFile frm = new frm_VisualizzaFile(ClsGestoreFiles.GetLogFilePath());

            frm.ShowDialog();
            frm.Dispose();
        }

        private void radMenuButtonItem3_Click(object sender, EventArgs e)
        {
        }

        private void btnDuplicaAssociazioni_Click(object sender, EventArgs e)
        {
            DuplicaAssociazioni();
        }

        private void btnControllaAssocTabSel_Click(object sender, EventArgs e)
        {
            ControllaAssociazioneTabella();
        }

        private void btnControllaTutteLeAssociazioni_Click(object sender, EventArgs e)
        {
            // Runs only with no unsaved edits in either grid, since rows are rebuilt from the grid
            // cells. Each upper row adds its MessaggioValida text, and an empty total shows the
            // valid message. Example: with three rows where only the second returns text, that
            // text alone is logged before the separator and no valid message appears; the log file
            // is then shown modally.
            if (bEditMode || bEditModeCampi)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.BfCorpoModificato, Utility.ClsStrutture.enumTipoErrore.Normale);
                return;
            }

            string accumulaLog;

            string strLogIntestazione = "Inizio validazione" ;
            ClsGestoreFiles.CustomLog(strLogIntestazione, true);
            accumulaLog = "";
            foreach (GridViewRowInfo tabpar in grdTabBaseTabGestionale.Rows)
            {

                BUS_LinkTabBaseTabGestionale linea = ValorizzaByRecordGriglia(tabpar);
                
                accumulaLog +=linea.MessaggioValida();
 
            }
            // tutto corretto
            if (accumulaLog == string.Empty)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.BfAssociazioneValida, Utility.ClsStrutture.enumTipoErrore.Info);
            }

            accumulaLog = accumulaLog + Environment.NewLine + "---------------------" + Environment.NewLine + "Fine validazione";
            ClsGestoreFiles.CustomLog(accumulaLog, false);
            frm_VisualizzaFile frm = new frm_VisualizzaFile(ClsGestoreFiles.GetLogFilePath());

            frm.ShowDialog();
            frm.Dispose();
        }

        private void frm_AssociaTabelleBase_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_AssociaTabelleBase_Load";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int Width;
                int Height;
                // When GetRecent finds a stored size for this login and key it is applied and the
                // form re-centred; otherwise the designer size stays.
                if (rec.GetRecent( ClsFramework.Login, "FORM_ASSOCIATABELLEBASE", out Width, out Height))
                {
                    this.Width = Width ;
                    this.Height = Height ;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void frm_AssociaTabelleBase_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_AssociaTabelleBase_Load";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Stores the final size under the login and key the Load handler reads.
                rec.SetRecent(ClsFramework.Login ,"FORM_ASSOCIATABELLEBASE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Normale);
            }
        }

        /// <summary>
        /// Carries a request from CurrentRowChanging to CurrentRowChanged: SalvaCampi ends with a
        /// refresh while the old row is still current, so the lower grid must be loaded again once
        /// the new row has become current.
        /// </summary>
        bool bLoadGriglia;
        private void grdTabBaseTabGestionale_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            // Saving before the change matters: ValorizzaCampiByRecordGriglia reads the parent
            // table from CurrentRow, which is still the row the edited fields belong to. A No
            // leaves bEditModeCampi set and requests no refresh.
            if (bEditModeCampi)
            {
                string mess;
                mess = "Attenzione effettuare il salvataggio dei dati? ";
                DialogResultBF _res = UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.CustomError, mess);
                if (_res == DialogResultBF.Yes)
                {
                    SalvaCampi();
                    bLoadGriglia = true;
                }
            }
        }

        private void grdTabBaseTabGestionale_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            // Refreshes only after a save in CurrentRowChanging; other row changes leave the lower
            // grid to paths such as the Click handler.
            if (bLoadGriglia)
            {
                RefreshGrigliaCampi();
                bLoadGriglia = false;
            }
        }
    }
}
