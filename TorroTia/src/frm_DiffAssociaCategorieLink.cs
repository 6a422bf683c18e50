/*
 * Lets the user pick a business company and a business object, then edits two linked tables: the
 * upper grid lists links between categories and the object, and the lower grid maps category
 * fields to columns of the company's management table for the link in the grid's current row. Load
 * fills the company combo, then the object combo, then the upper grid, with the combo reload
 * handlers muted until all three are done. Upper-grid rows are saved or discarded when the user
 * leaves an edited row, and lower-grid rows are saved the same way. The IsModified and
 * IsModifiedCampi flags, the guard flag and the current object OggettoBus are state shared by all
 * handlers. Menu items add, save, restore, delete and duplicate rows, and exit; several of them
 * act on whichever grid has focus.
 */
#region Using directives

using System;
using System.ComponentModel;
using System.Windows.Forms;
using GestoreFramework;
using TelerikWinFormGriglie;
using UtilityInterfaccia;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using CorpoCategoria = GestoreFramework.CorpoCategoria;
using TestaCategoria = GestoreFramework.TestaCategoria;
using Utility;

#endregion

namespace TorroTia
{
    public partial class frm_DiffAssociaCategorieLink : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Instance used only to call GetByAziendaBusCodOggetto in LoadGridCategoria; several
        /// methods declare a local with the same name, so inside them LinkCategoria means the local
        /// record, not this field.
        /// </summary>
        ClsDIFF_LinkOggettiCategorie LinkCategoria = new ClsDIFF_LinkOggettiCategorie();
        /// <summary>
        /// Links loaded for the selected company and object; replaced on each LoadGridCategoria,
        /// and its count decides whether the lower grid is made editable and filled.
        /// </summary>
        ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection collLinkCategoria = new ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection();
        /// <summary>
        /// Object list bound to cmbOggettiBusiness; stays null until LoadComboOggetti runs, and is
        /// searched by Codice to find the current object.
        /// </summary>
        ClsBusOggetti.BUS_Oggetti_Collection coll_BusOggetti;
        /// <summary>
        /// Current business object, reassigned by Find in LoadGridCategoria and LoadGrigliaCampi;
        /// its AmmetteTipoDoc is passed to every ValidaDati call, and its Ammette flags set which
        /// upper-grid columns are visible.
        /// </summary>
        ClsBusOggetti OggettoBus = new ClsBusOggetti();


        /// <summary>
        /// Stores and restores the form size per login, under the same key string used in
        /// FormClosed and Load.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// While false, both combo change handlers skip the grid reload; Load clears it so that
        /// binding the two combos does not trigger reloads against a half-filled form, then reloads
        /// the grid once itself.
        /// </summary>
        bool bAttvaSelectIndexCombo = true;
        /// <summary>
        /// Set by any cell value change in the upper grid; cleared when the grid is reloaded, a row
        /// is saved or changes are discarded; read by RowValidating, Salva and the exit item.
        /// </summary>
        bool IsModified = false;
        /// <summary>
        /// Set when a cell edit ends in the lower grid; ValidaRigaCampi runs its checks only while
        /// it is set, and the exit item asks for confirmation when it is.
        /// </summary>
        bool IsModifiedCampi = false;
        private const string NomeClasse = "frm_DiffAssociaCategorieLink";

        #region Form Constructor
        /// <summary>
        /// These handlers are attached after InitializeComponent because the controls exist only
        /// from then on; cmbOggettiBusiness thus gets two SelectedIndexChanged handlers, the
        /// designer one that updates the table label and this one that reloads the grid.
        /// </summary>
        public frm_DiffAssociaCategorieLink()
        {
            NomeMetodo = NomeClasse;
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            InitializeComponent();
            cmbAziendeBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendeBusiness_SelectedIndexChanged);
            cmbOggettiBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged);
            grdCampi.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCampi_CellEndEdit);
        }
        #endregion

        #region evento FormClosed
        /// <summary>
        /// Saves the current width and height so the next opening of the form reuses them; a
        /// failure is reported through GeneraErrore and never stops the close.
        /// </summary>
        private void frm_DiffAssociaCategorieLink_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_DiffAssociaCategorieLink_FormClosed";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_DIFFASSOIACATEGORIELINK", Width, Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
            }
        }
        #endregion

        #region evento Load form
        /// <summary>
        /// Startup order: restore size, fill companies, fill objects, build the upper grid with
        /// fresh columns; the upper grid needs both combo selections, so it must come last.
        /// </summary>
        private void frm_DiffAssociaCategorieLink_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_DiffAssociaCategorieLink_Load";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string returnvalue = string.Empty;
                int altezza;
                int larghezza;

                // Only when GetRecent returns true are the stored width and height applied and the
                // form recentred; otherwise the designer size of 742 by 466 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DIFFASSOIACATEGORIELINK", out larghezza, out altezza) == true)
                {
                    Width = larghezza;
                    Height = altezza;
                    CenterToScreen();
                }
                // Binding a DataSource and setting SelectedValue raise SelectedIndexChanged; with
                // the guard off those events do nothing, and the single LoadGridCategoria call
                // below does the work.
                bAttvaSelectIndexCombo = false;
                LoadComboAziende();
                LoadComboOggetti();
                LoadGridCategoria(true);
                bAttvaSelectIndexCombo = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
            }
        }
        #endregion

        #region Carica Combo Aziende
        /// <summary>
        /// Binds the company list and preselects the session's company; returns false on an empty
        /// list or an exception, true otherwise, and Load does not read the result.
        /// </summary>
        private bool LoadComboAziende()
        {
            NomeMetodo = "LoadComboAziende";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsBusConnessioni busAziende = new ClsBusConnessioni();
                ((Cls_Base)busAziende).senderPerGestore = this;

                ClsBusConnessioni.BUS_Connessioni_Collection list = busAziende.GetAllCollection(false);
                // With no companies the combo is disabled and never bound, so its SelectedValue
                // stays null and LoadGridCategoria returns at its first check.
                if (list.Count == 0)
                {
                    cmbAziendeBusiness.Enabled = false;
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err351, Utility.ClsStrutture.enumTipoErrore.Err);
                    return false;
                }

                // Display and value are the same property, so SelectedValue is the company code
                // exactly as shown in the list.
                cmbAziendeBusiness.DisplayMember = "AziendaBusiness";
                cmbAziendeBusiness.ValueMember = "AziendaBusiness";
                cmbAziendeBusiness.DataSource = list;
                cmbAziendeBusiness.DropDownListElement.Focus();
                // Preselects the company held by the framework session, so the grid opens on the
                // company the user is working with.
                cmbAziendeBusiness.SelectedValue = GestoreFramework.ClsFramework.AziendaBusiness;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella routine di caricamento combo aziende Business: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
            return true;
        }
        #endregion

        #region Carica Combo Oggetti
        /// <summary>
        /// Binds the objects read by GetAllFl_Diff and fills coll_BusOggetti; returns false on an
        /// empty list or an exception.
        /// </summary>
        private bool LoadComboOggetti()
        {
            NomeMetodo = "LoadComboOggetti";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Unbinding first empties the combo before the new list is read, so a failure
                // below leaves it empty rather than on an old list.
                cmbOggettiBusiness.DataSource = null;
                coll_BusOggetti = ClsBusOggetti.GetAllFl_Diff(true);
                // With no objects the company combo and the upper grid are disabled and the table
                // label is cleared, since there is nothing to link.
                if (coll_BusOggetti.Count == 0)
                {
                    cmbAziendeBusiness.Enabled = false;
                    grdCategorieOggetti.Enabled = false;
                    lblNomeTabella.Text = "";
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err352, Utility.ClsStrutture.enumTipoErrore.Err);
                    return false;
                }
                // Descrizione is shown while Codice is the value; Codice is the key used by every
                // Find on coll_BusOggetti and passed to the link and field queries.
                this.cmbOggettiBusiness.DisplayMember = "Descrizione";
                this.cmbOggettiBusiness.ValueMember = "Codice";
                this.cmbOggettiBusiness.DataSource = coll_BusOggetti;
                // Sets the label from the first object, matching the combo's initial item; later
                // changes go through cmbOggettiBusiness_SelectedIndexChanged_1.
                lblNomeTabella.Text = coll_BusOggetti[0].TabellaGestionale.ToString();
                this.CenterToParent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
            return true;
        }
        #endregion

        #region metodo evento su combo aziende select item changed
        /// <summary>
        /// Reloads the upper grid with rebuilt columns when the company changes, since the type
        /// list for PRIMA_NOTA depends on the company; skipped while the guard is off.
        /// </summary>
        private void cmbAziendeBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (bAttvaSelectIndexCombo)
                LoadGridCategoria(true);
        }
        #endregion

        #region metodo evento su combo oggetti selected item changed
        /// <summary>
        /// Reloads with rebuilt columns when the object changes, because column visibility and the
        /// type list follow the selected object.
        /// </summary>
        private void cmbOggettiBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (bAttvaSelectIndexCombo)
                LoadGridCategoria(true);

        }
        #endregion

        #region Carica griglia
        /// <summary>
        /// Rebuilds the upper grid for the selected company and object and refreshes the lower
        /// grid; with ricaricaColonne true the columns and their lookup lists are rebuilt, with
        /// false only the rows are replaced.
        /// </summary>
        private void LoadGridCategoria(bool ricaricaColonne)
        {
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            NomeMetodo = "LoadGridCategoria";
            try
            {
                // Both combos must have a selection; during startup or after an empty load this
                // returns without touching either grid.
                if (cmbAziendeBusiness.SelectedValue == null) return;
                if (cmbOggettiBusiness.SelectedValue == null) return;
                string codAzienda = cmbAziendeBusiness.SelectedValue.ToString();
                string CodOggettoBus = cmbOggettiBusiness.SelectedValue.ToString();

                // Rows are about to be replaced, so any pending edit flags no longer refer to a
                // visible row.
                IsModified = false;
                IsModifiedCampi = false;
                grdCategorieOggetti.Rows.Clear();
                grdCategorieOggetti.DataSource = null;
                collLinkCategoria = LinkCategoria.GetByAziendaBusCodOggetto(cmbAziendeBusiness.SelectedItem.ToString(), CodOggettoBus);
                // Columns are defined by hand and rows are added as value arrays, so generated
                // columns would clash with them.
                grdCategorieOggetti.MasterTemplate.AutoGenerateColumns = false;
                if (ricaricaColonne == true)
                {
                    grdCategorieOggetti.Columns.Clear();
                    // The two key columns stay hidden but carry the company and object for each
                    // row; ValorizzaByRecordGriglia reads them back by these FieldExp names.
                    Telerik.WinControls.UI.GridViewTextBoxColumn grd_AziendaBusiness = new Telerik.WinControls.UI.GridViewTextBoxColumn(ClsDIFF_LinkOggettiCategorie.FieldExp.AziendaBusiness.ToString());
                    grd_AziendaBusiness.IsVisible = false;
                    grdCategorieOggetti.MasterTemplate.Columns.Add(grd_AziendaBusiness);

                    Telerik.WinControls.UI.GridViewTextBoxColumn grd_CodOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn(ClsDIFF_LinkOggettiCategorie.FieldExp.CodOggetto.ToString());
                    grd_CodOggetto.IsVisible = false;
                    grdCategorieOggetti.MasterTemplate.Columns.Add(grd_CodOggetto);

                    // Category lookup column: the cell stores the category code and shows its
                    // description, taken from every TestaCategoria record.
                    Telerik.WinControls.UI.GridViewComboBoxColumn grd_CodCategoria = new Telerik.WinControls.UI.GridViewComboBoxColumn("Categoria");
                    grd_CodCategoria.HeaderText = "Categoria";
                    grd_CodCategoria.Width = 150;
                    grd_CodCategoria.FieldName = ClsDIFF_LinkOggettiCategorie.FieldExp.CodCategoria.ToString();
                    grd_CodCategoria.ValueMember = TestaCategoria.FieldExp.codice.ToString();
                    grd_CodCategoria.DisplayMember = TestaCategoria.FieldExp.Descrizione.ToString();
                    grd_CodCategoria.DataSource = TestaCategoria.GetAllCollection();
                    grdCategorieOggetti.MasterTemplate.Columns.Add(grd_CodCategoria);

                    // The object's Ammette flags decide whether the type, series and register
                    // columns are visible; when no object matches the code the columns keep their
                    // default visibility.
                    OggettoBus = coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);
                    Telerik.WinControls.UI.GridViewComboBoxColumn grd_TipoDoc = new Telerik.WinControls.UI.GridViewComboBoxColumn("Tipologia Oggetto");
                    grd_TipoDoc.FieldName = ClsDIFF_LinkOggettiCategorie.FieldExp.TipologiaOggetto.ToString();
                    grd_TipoDoc.Width = 150;
                    if (OggettoBus != null) grd_TipoDoc.IsVisible = OggettoBus.AmmetteTipoDoc;
                    // For PRIMA_NOTA the type list comes from ClsTabcauc for the selected company,
                    // keyed by tb_codcauc; for any other object it comes from the internal codes
                    // of that object, keyed by TipologiaOggetto.
                    if (CodOggettoBus == "PRIMA_NOTA")
                    {
                        //cod, descrizione
                        grd_TipoDoc.ValueMember = ClsTabcauc.FieldExp.tb_codcauc.ToString();
                        grd_TipoDoc.DisplayMember = ClsTabcauc.FieldExp.tb_descauc.ToString();
                        grd_TipoDoc.DataSource = ClsTabcauc.GetListTabCauc(codAzienda);
                    }
                    else
                    {
                        //TipologiaOggetto, DescrizioneEstesa
                        grd_TipoDoc.ValueMember = ClsBus_CodificaInternaOggetti.FieldExp.TipologiaOggetto.ToString();
                        grd_TipoDoc.DisplayMember = ClsBus_CodificaInternaOggetti.FieldExp.DescrizioneEstesa.ToString();
                        grd_TipoDoc.DataSource = ClsBus_CodificaInternaOggetti.GetByCodOggetto(CodOggettoBus);
                    }
                    grdCategorieOggetti.MasterTemplate.Columns.Add(grd_TipoDoc);

                    // Series and register columns are always added, only hidden when not allowed,
                    // so the Contains checks in ValorizzaByRecordGriglia find them and their cells
                    // still hold values.
                    Telerik.WinControls.UI.GridViewTextBoxColumn grd_Serie = new Telerik.WinControls.UI.GridViewTextBoxColumn(ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString());
                    if (OggettoBus != null) grd_Serie.IsVisible = OggettoBus.AmmetteSerie;
                    grdCategorieOggetti.MasterTemplate.Columns.Add(grd_Serie);


                    // A hidden register column keeps its cell values; ValorizzaByRecordGriglia
                    // then reads whatever the cell holds or falls back to "*".
                    Telerik.WinControls.UI.GridViewTextBoxColumn grd_Registro = new Telerik.WinControls.UI.GridViewTextBoxColumn(ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString());
                    if (OggettoBus != null) grd_Registro.IsVisible = OggettoBus.AmmetteRegistro;
                    grdCategorieOggetti.MasterTemplate.Columns.Add(grd_Registro);
                }
                // DeferRefresh holds back repainting until the using block ends, so a long list is
                // drawn once instead of after each added row.
                using (grdCategorieOggetti.DeferRefresh())
                {
                    foreach (ClsDIFF_LinkOggettiCategorie item in collLinkCategoria)
                    {
                        // Values are positional and must follow the column order above: company,
                        // object, category, type, series, register; when ricaricaColonne is false
                        // the existing columns must still be in that order.
                        grdCategorieOggetti.MasterTemplate.Rows.Add(new object[]
                        {
                            item.AziendaBusiness,
                            item.CodOggetto,
                            item.CodCategoria,
                            item.TipologiaOggetto,
                            item.Serie,
                            item.Registro
                        });
                    }
                }
                //inizializzo griglia campi readonly = true
                grdCampi.ReadOnly = true;
                // The lower grid starts empty and read-only; it becomes editable and is filled
                // only when at least one link exists, so a new link cannot receive field mappings
                // before it has been loaded.
                grdCampi.DataSource = null;
                grdCampi.Rows.Clear();
                grdCampi.Refresh();
                if (collLinkCategoria != null && collLinkCategoria.Count > 0)
                {
                    grdCampi.ReadOnly = false;
                    // Loads the field mappings for the row the upper grid marks as current after
                    // the fill.
                    LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);
                }
                // Width adjustment runs after the rows are in, so it can take the loaded data into
                // account.
                ClsUtilityTelerik.ImpostaLarghezza(grdCategorieOggetti);
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }
        #endregion

        #region Carica Categorie diversificata
        /// <summary>
        /// Fills the lower grid with the field mappings of the link in the upper grid's current
        /// row; columns are built on the first call, later calls only refresh their lookup lists
        /// and the bound rows.
        /// </summary>
        private void LoadGrigliaCampi(GridViewRowInfo gridViewRowInfooDIFF_LinkOggettiCategorie)
        {
            NomeMetodo = "LoadGrigliaCampi";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null result, from a missing current row or one without cells, leaves the lower
                // grid as it is.
                ClsDIFF_LinkOggettiCategorie LinkCategoria = ValorizzaByRecordGriglia(grdCategorieOggetti.CurrentRow);

                if (LinkCategoria != null)
                {
                    // An empty column set means first use; afterwards only the two combo lists
                    // depend on the selection, so the columns are kept and just rebound in the
                    // else branch.
                    if (grdCampi.Columns.Count == 0)
                    {
                        grdCampi.DataSource = null;
                        grdCampi.Columns.Clear();

                        // Six hidden key columns carry each mapping's full link key;
                        // ValorizzaCampiByRecordGriglia reads them and, for a new row where they
                        // are empty, falls back to the upper grid's current row or the combos.
                        Telerik.WinControls.UI.GridViewTextBoxColumn grd_AziendaBusiness = new Telerik.WinControls.UI.GridViewTextBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.AziendaBusiness.ToString());
                        grd_AziendaBusiness.IsVisible = false;
                        grdCampi.Columns.Add(grd_AziendaBusiness);

                        Telerik.WinControls.UI.GridViewTextBoxColumn grd_CodOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodOggetto.ToString());
                        grd_CodOggetto.IsVisible = false;
                        grdCampi.Columns.Add(grd_CodOggetto);

                        Telerik.WinControls.UI.GridViewTextBoxColumn grd_CodCategoria = new Telerik.WinControls.UI.GridViewTextBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString());
                        grd_CodCategoria.IsVisible = false;
                        grdCampi.Columns.Add(grd_CodCategoria);

                        Telerik.WinControls.UI.GridViewTextBoxColumn grd_TipologiaOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.TipologiaOggetto.ToString());
                        grd_TipologiaOggetto.IsVisible = false;
                        grdCampi.Columns.Add(grd_TipologiaOggetto);

                        Telerik.WinControls.UI.GridViewTextBoxColumn grd_Serie = new Telerik.WinControls.UI.GridViewTextBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Serie.ToString());
                        grd_Serie.IsVisible = false;
                        grdCampi.Columns.Add(grd_Serie);

                        Telerik.WinControls.UI.GridViewTextBoxColumn grd_Registro = new Telerik.WinControls.UI.GridViewTextBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Registro.ToString());
                        grd_Registro.IsVisible = false;
                        grdCampi.Columns.Add(grd_Registro);



                        // Category field column: the cell stores NumCampo and shows the field
                        // description, limited to the fields GetByCodiceAllAssociabili returns for
                        // the link's category.
                        Telerik.WinControls.UI.GridViewComboBoxColumn grd_codiceCampoCat = new Telerik.WinControls.UI.GridViewComboBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodiceCampoBed.ToString());
                        grd_codiceCampoCat.HeaderText = "Campo Categoria";
                        grd_codiceCampoCat.FieldName = clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodiceCampoBed.ToString();
                        grd_codiceCampoCat.ValueMember = CorpoCategoria.FieldExp.NumCampo.ToString();
                        grd_codiceCampoCat.DisplayMember = CorpoCategoria.FieldExp.Descrizione.ToString();
                        grd_codiceCampoCat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;    //siccome la lista è troppo lunga ho messo autocompletamento
                        grd_codiceCampoCat.Width = 150;

                        // The list depends on the link's category, so a different current link
                        // needs a different list; the else branch refreshes it for that reason.
                        CorpoCategoria_Collection listCampiCat = CorpoCategoria.GetByCodiceAllAssociabili(LinkCategoria.CodCategoria, CorpoCategoria.FieldExp.Descrizione.ToString(), null, true);
                        grd_codiceCampoCat.DataSource = listCampiCat;
                        grdCampi.Columns.Add(grd_codiceCampoCat);

                        // Business field column: value and display are both Codice, so the stored
                        // value is the column name as shown.
                        Telerik.WinControls.UI.GridViewComboBoxColumn grd_NomeCampoBus = new Telerik.WinControls.UI.GridViewComboBoxColumn(clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.NomeCampoBus.ToString());
                        grd_NomeCampoBus.HeaderText = "Campo Business";
                        grd_NomeCampoBus.FieldName = clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.NomeCampoBus.ToString();
                        grd_NomeCampoBus.ValueMember = "Codice";
                        grd_NomeCampoBus.DisplayMember = "Codice";
                        grd_NomeCampoBus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;    //siccome la lista è troppo lunga ho messo autocompletamento
                        grd_NomeCampoBus.Width = 150;

                        // Columns come from the management table of the selected object for the
                        // selected company; NomeTabella stays empty when the object has no table
                        // set.
                        ClsFiltro filtro = new ClsFiltro();
                        string NomeTabella = "";
                        string CodOggettoBus = cmbOggettiBusiness.SelectedValue.ToString();
                        OggettoBus = coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);
                        if (OggettoBus.TabellaGestionale != string.Empty) NomeTabella = OggettoBus.TabellaGestionale;

                        grd_NomeCampoBus.DataSource = filtro.GetAllCololumns(cmbAziendeBusiness.SelectedValue.ToString(), NomeTabella);
                        grdCampi.Columns.Add(grd_NomeCampoBus);
                        grdCampi.ReadOnly = false;
                    }
                    else
                    {
                        // Existing columns are found by name; the literal "NomeCampoBus" used
                        // below must match the FieldExp name given to that column when it was
                        // created.
                        Telerik.WinControls.UI.GridViewComboBoxColumn colCampoCat = (Telerik.WinControls.UI.GridViewComboBoxColumn)grdCampi.Columns[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodiceCampoBed.ToString()];
                        CorpoCategoria_Collection listCampiCat = CorpoCategoria.GetByCodiceAllAssociabili(LinkCategoria.CodCategoria, CorpoCategoria.FieldExp.Descrizione.ToString(), null, true);
                        colCampoCat.DataSource = listCampiCat;

                        ClsFiltro filtro = new ClsFiltro();
                        string NomeTabella = "";
                        Telerik.WinControls.UI.GridViewComboBoxColumn colCampoFile = (Telerik.WinControls.UI.GridViewComboBoxColumn)grdCampi.Columns["NomeCampoBus"];
                        string CodOggettoBus = cmbOggettiBusiness.SelectedValue.ToString();
                        OggettoBus = coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);
                        if (OggettoBus.TabellaGestionale != string.Empty) NomeTabella = OggettoBus.TabellaGestionale;

                        colCampoFile.DataSource = filtro.GetAllCololumns(cmbAziendeBusiness.SelectedValue.ToString(), NomeTabella);
                        colCampoCat.DataSource = listCampiCat;
                    }

                    //carico i campi associati in base alla chiave dell'abbinamento
                    clsDIFF_Link_CampiOggetto_CampiCategoria.clsDIFF_Link_CampiOggetto_CampiCategoria_Collection ListaCampiTesta = clsDIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto(LinkCategoria.AziendaBusiness, LinkCategoria.CodOggetto, LinkCategoria.TipologiaOggetto, LinkCategoria.CodCategoria, LinkCategoria.Serie, LinkCategoria.Registro);
                    grdCampi.DataSource = ListaCampiTesta;
                    grdCampi.ReadOnly = false;
                }
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);

            }
        }

        #endregion

        /// <summary>
        /// Runs when the user leaves an upper-grid row; nothing happens unless a cell changed,
        /// otherwise the user chooses between saving and discarding the edit.
        /// </summary>
        private void grdCategorieOggetti_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            NomeMetodo = "grdCategorieOggetti_RowValidating";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (IsModified == true)
                {
                    if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Err064, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        // A failed save cancels the move, keeping the user on the row to correct
                        // it; a successful one clears the flag and reloads so the saved row shows
                        // as stored.
                        e.Cancel = !SalvaTabella(e.Row);
                        if (e.Cancel == false)
                        {
                            IsModified = false;
                            LoadGridCategoria(true);
                        }

                    }
                    else
                    {
                        // Discarding lets the move go ahead and reloads only the rows, so the
                        // stored values replace the edited ones while the columns stay.
                        e.Cancel = false;
                        IsModified = false;
                        //tolgo la modifica sulla riga e ricarico la griglia
                        LoadGridCategoria(false);
                        grdCategorieOggetti.Refresh();
                    }
                }
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.Message, Utility.ClsStrutture.enumTipoErrore.Errore);

            }
        }

        #region eventoCellValueChanged
        /// <summary>
        /// Any value change marks the upper grid dirty, which arms RowValidating, Salva and the
        /// exit confirmation.
        /// </summary>
        private void grdCategorieOggetti_CellValueChanged(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            IsModified = true;
        }
        #endregion

        /// <summary>
        /// Reloads the field mappings for the current row on each cell click, even when the current
        /// row has not changed.
        /// </summary>
        private void grdCategorieOggetti_Click(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            //carico la griglia campi associati in base alla categoria e abbinamento
            if (grdCategorieOggetti.CurrentRow != null) //controllo che il current row non sia vuoto
                LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);
        }

        /// <summary>
        /// For a stored link, category, register and series identify the record, so their cells are
        /// locked; a new row keeps them editable, and the type column is not locked in either case.
        /// </summary>
        private void grdCategorieOggetti_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grdCategorieOggetti_CellBeginEdit";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.ValorizzaByRecordGriglia(grdCategorieOggetti.CurrentRow).IsNew == false)
                {
                    //i campi chiave non sono editabili se è una modifica sulla riga
                    if (e.Column.Name == ClsDIFF_LinkOggettiCategorie.FieldExp.CodCategoria.ToString() || e.Column.Name == ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString() || e.Column.Name == ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString())
                    {
                        e.Cancel = true;
                    }

                }
            }

            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.Message, Utility.ClsStrutture.enumTipoErrore.Errore);

            }


        }

        /// <summary>
        /// Only marks the lower grid dirty; the save itself happens in grdCampi_RowValidating.
        /// </summary>
        private void grdCampi_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            IsModifiedCampi = true;
        }


        /// <summary>
        /// Returns true without checks when no lower-grid cell was edited; otherwise rejects a
        /// category field used twice, then defers to the record's own ValidaDati.
        /// </summary>
        private bool ValidaRigaCampi(GridViewRowInfo Row)
        {
            NomeMetodo = "ValidaRigaCampi";
            bool returnvalue = true;
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (IsModifiedCampi == true)
                {
                    string nomeCampo = String.Empty;
                    clsDIFF_Link_CampiOggetto_CampiCategoria LinkCategoria = this.ValorizzaCampiByRecordGriglia(Row);

                    //controllo sulla griglia di non aver inserito lo stesso campo due volte
                    for (int i = 0; i < grdCampi.Rows.Count; i++)
                    {
                        if (i != Row.Index)
                        {
                            if (LinkCategoria.CodiceCampoBed.ToString() == grdCampi.Rows[i].Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodiceCampoBed.ToString()].Value.ToString())
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err354, Utility.ClsStrutture.enumTipoErrore.Eccezione);
                                return false;
                            }
                        }
                    }
                    LinkCategoria.senderPerGestore = this;
                    // The current object's AmmetteTipoDoc is passed so the record's checks follow
                    // the object's rules.
                    returnvalue = LinkCategoria.ValidaDati(OggettoBus.AmmetteTipoDoc);

                }

            }
            catch (Exception er)
            {
                returnvalue = false;
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.Message, Utility.ClsStrutture.enumTipoErrore.Errore);
            }

            return returnvalue;
        }

        #region Metodo per salvataggio riga
        /// <summary>
        /// Inserts or updates the link built from the row, after ValidaDati; returns false on a
        /// failed check or an exception, and true for a null row since there is nothing to save.
        /// </summary>
        private bool SalvaTabella(GridViewRowInfo riga)
        {
            NomeMetodo = "Salva";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (riga != null)
                {
                    ClsDIFF_LinkOggettiCategorie LinkCategoria = this.ValorizzaByRecordGriglia(riga);
                    // A row the code treats as new, one with CurrentIndex -1, goes to Insert; any
                    // other goes to Update.
                    if (LinkCategoria.IsNew == true)
                    {
                        if (LinkCategoria.ValidaDati(OggettoBus.AmmetteTipoDoc) == true)
                        {
                            LinkCategoria.Insert();
                            IsModified = false;
                            //il cancel edit non funziona perchè il rowvalidating agisce prima; con la send keys si simula la pressione dell'esc
                            System.Windows.Forms.SendKeys.Send("{ESC}");
                            //assegno alla cella il valore appena salvato così nel caso di update non c'è il problema della chiave composta
                            riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.AziendaBusiness.ToString()].Value = LinkCategoria.AziendaBusiness;
                            // After an insert the lower grid is locked until the next reload, so
                            // no field mappings are added to a link not yet reloaded from storage.
                            grdCampi.ReadOnly = true;
                        }
                        else return false;

                    }
                    else if (LinkCategoria.ValidaDati(OggettoBus.AmmetteTipoDoc) == true)
                    {
                        LinkCategoria.Update();
                        IsModified = false;
                    }
                    else return false;
                }
                return true;

            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Attenzione errore nel salvataggio dei dati. Err:" + err.Message, Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return false;
            }

        }
        #endregion

        #region Metodo per salvataggio riga categoria
        /// <summary>
        /// Inserts or updates the field mapping built from the lower-grid row, after ValidaDati;
        /// returns false on a failed check or an exception, true for a null row.
        /// </summary>
        private bool SalvaCampi(GridViewRowInfo riga)
        {
            NomeMetodo = "SalvaCampi";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (riga != null)
                {

                    clsDIFF_Link_CampiOggetto_CampiCategoria LinkCategoria = this.ValorizzaCampiByRecordGriglia(riga);
                    LinkCategoria.senderPerGestore = this;
                    //se la riga non è quella corrente è una nuova riga

                    if (riga.ViewInfo.CurrentIndex == -1)
                    {
                        if (LinkCategoria.ValidaDati(OggettoBus.AmmetteTipoDoc) == true)
                            LinkCategoria.Insert();
                        else return false;
                    }
                    else if (LinkCategoria.ValidaDati(OggettoBus.AmmetteTipoDoc) == true)
                    {
                        LinkCategoria.Update();
                    }
                    else return false;
                }
                return true;

            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }



        }
        #endregion

        #region Metodo per eliminazione riga
        /// <summary>
        /// Deletes every selected link after an Err065 confirmation, then reloads the rows; with no
        /// selection nothing happens and no message is shown.
        /// </summary>
        private void EliminaRigheTabella()
        {
            NomeMetodo = "EliminaRigheTabella";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection righeSelezionate = grdCategorieOggetti.SelectedRows;
                if (righeSelezionate.Count > 0)
                {
                    if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Err065, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        foreach (GridViewRowInfo item in righeSelezionate)
                        {
                            // Each record is rebuilt from its row so Delete receives the full key;
                            // null rows are skipped.
                            ClsDIFF_LinkOggettiCategorie LinkCategoria = this.ValorizzaByRecordGriglia(item);
                            if (LinkCategoria != null)
                                LinkCategoria.Delete();

                        }
                        LoadGridCategoria(false);
                    }
                }

            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
            }
        }
        #endregion

        #region Metodo per eliminazione riga campi categoria diversificata
        /// <summary>
        /// Deletes every selected field mapping after an Err071 confirmation, then refreshes the
        /// lower grid for the same current link.
        /// </summary>
        private void EliminaRigheCampi()
        {
            NomeMetodo = "EliminaRigheCampi";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection righeSelezionate = grdCampi.SelectedRows;
                if (righeSelezionate.Count > 0)
                {
                    if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Err071, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        foreach (GridViewRowInfo item in righeSelezionate)
                        {
                            clsDIFF_Link_CampiOggetto_CampiCategoria LinkCategoria = this.ValorizzaCampiByRecordGriglia(item);
                            if (LinkCategoria != null)
                                LinkCategoria.Delete();

                        }
                        LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);
                    }
                }

            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
            }
        }
        #endregion

        #region ValorizzaByRecordGriglia
        /// <summary>
        /// Turns an upper-grid row into a link record; missing cells get defaults so the key is
        /// always complete, and on an exception the partly filled record is returned after the
        /// message, not null.
        /// </summary>
        private ClsDIFF_LinkOggettiCategorie ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
            NomeMetodo = "ValorizzaByRecordGriglia";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            ClsDIFF_LinkOggettiCategorie LinkCategoria = new ClsDIFF_LinkOggettiCategorie(this);
            try
            {
                // Callers that check for null skip their action on it; an empty row has no key to
                // build.
                if (riga == null) return null;
                if (riga.Cells.Count == 0) return null;

                LinkCategoria.AziendaBusiness = string.Empty;
                LinkCategoria.CodOggetto = string.Empty;
                // "*" is the default for register and series, used whenever the column is absent
                // or its cell is empty.
                LinkCategoria.Registro = "*";
                LinkCategoria.Serie = "*";
                LinkCategoria.CodCategoria = 0;
                LinkCategoria.TipologiaOggetto = string.Empty;

                // A stored row carries its company in the hidden cell; a new row has it empty and
                // takes the selected company item instead.
                if (riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.AziendaBusiness.ToString()].Value != null)
                {
                    LinkCategoria.AziendaBusiness = riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.AziendaBusiness.ToString()].Value.ToString();
                }
                else
                {
                    LinkCategoria.AziendaBusiness = cmbAziendeBusiness.SelectedItem.ToString();
                }

                LinkCategoria.CodOggetto = string.Empty;
                // The object always comes from the combo, even for stored rows, and is written
                // back to the row so the hidden cell matches for new rows too.
                LinkCategoria.CodOggetto = cmbOggettiBusiness.SelectedValue.ToString();
                riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodOggetto.ToString()].Value = LinkCategoria.CodOggetto;


                LinkCategoria.Registro = "*";
                if (grdCategorieOggetti.MasterTemplate.Columns.Contains(ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString()))
                {
                    if (riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString()].Value != null)
                    {
                        LinkCategoria.Registro = riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString()].Value.ToString();
                    }
                }

                LinkCategoria.Serie = "*";
                if (grdCategorieOggetti.MasterTemplate.Columns.Contains(ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString()))
                    if (riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString()].Value != null)
                    {
                        LinkCategoria.Serie = riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString()].Value.ToString();
                    }


                // An empty category cell leaves the category null, leaving ValidaDati to judge the
                // record; a cell holding 7 gives CodCategoria 7 through Convert.ToInt32.
                LinkCategoria.CodCategoria = null;
                if (riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.CodCategoria.ToString()].Value != null)
                {
                    LinkCategoria.CodCategoria = Convert.ToInt32(riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.CodCategoria.ToString()].Value);
                }

                LinkCategoria.TipologiaOggetto = string.Empty;
                if (grdCategorieOggetti.MasterTemplate.Columns.Contains(ClsDIFF_LinkOggettiCategorie.FieldExp.TipologiaOggetto.ToString()))
                    if (riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.TipologiaOggetto.ToString()].Value != null)
                    {
                        LinkCategoria.TipologiaOggetto = riga.Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.TipologiaOggetto.ToString()].Value.ToString();
                    }




                // The grid's new-row line has no index in the view, which this code reads as -1,
                // so such rows are flagged new and SalvaTabella inserts them.
                if (riga.ViewInfo.CurrentIndex == -1)
                    LinkCategoria.IsNew = true;
                else
                    LinkCategoria.IsNew = false;

                return LinkCategoria;
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.Message, Utility.ClsStrutture.enumTipoErrore.Errore);
                return LinkCategoria;
            }
        }
        #endregion

        #region ValorizzaCampiByRecordGriglia()
        /// <summary>
        /// Turns a lower-grid row into a field mapping; each key part is read from the row's hidden
        /// cell, or for a new row from the upper grid's current row or the combos, with the same
        /// defaults as the link record.
        /// </summary>
        private clsDIFF_Link_CampiOggetto_CampiCategoria ValorizzaCampiByRecordGriglia(GridViewRowInfo riga)
        {
            NomeMetodo = "ValorizzaCampiByRecordGriglia";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // A null row returns null before any record is created; grdCampi_RowValidating checks
            // for that.
            if (riga == null) return null;
            clsDIFF_Link_CampiOggetto_CampiCategoria LinkCategoria = new clsDIFF_Link_CampiOggetto_CampiCategoria();
            try
            {
                LinkCategoria.AziendaBusiness = string.Empty;
                // Both the cell lookup and its value are checked, so a row lacking the hidden
                // column is treated the same as one with an empty key cell.
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.AziendaBusiness.ToString()] != null && riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.AziendaBusiness.ToString()].Value != null)
                {
                    LinkCategoria.AziendaBusiness = riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.AziendaBusiness.ToString()].Value.ToString();
                }
                else
                {
                    // A missing company means the row was never stored, so it is flagged new as
                    // well as given the selected company.
                    LinkCategoria.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();
                    LinkCategoria.IsNew = true;
                }

                LinkCategoria.CodOggetto = string.Empty;
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodOggetto.ToString()] != null && riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodOggetto.ToString()].Value != null)
                {
                    LinkCategoria.CodOggetto = riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodOggetto.ToString()].Value.ToString();
                }
                else
                {
                    LinkCategoria.CodOggetto = cmbOggettiBusiness.SelectedValue.ToString();
                    LinkCategoria.IsNew = true;
                }


                // 0 stands for no category field chosen; grdCampi_RowValidating returns without
                // saving when a validated row still holds 0.
                LinkCategoria.CodiceCampoBed = 0;
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodiceCampoBed.ToString()].Value != null)
                {
                    LinkCategoria.CodiceCampoBed = Convert.ToInt32(riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodiceCampoBed.ToString()].Value.ToString());
                }




                // Left null when the business field cell is empty; grdCampi_RowValidating compares
                // it with string.Empty, and null is not equal to it.
                LinkCategoria.NomeCampoBus = null;
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.NomeCampoBus.ToString()].Value != null)
                {
                    LinkCategoria.NomeCampoBus = riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.NomeCampoBus.ToString()].Value.ToString();
                }


                //se questa è una nuova riga   
                LinkCategoria.CodCategoria = null;
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString()]!=null && riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString()].Value != null)
                {
                    LinkCategoria.CodCategoria = Convert.ToInt32(riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString()].Value.ToString());
                }
                else if (grdCategorieOggetti.CurrentRow.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString()].Value != null)
                {

                    // TryParse sets valore to 0 on failure and the next line assigns valore
                    // directly, so the result is the parsed number, or 0 when the text is not an
                    // integer.
                    LinkCategoria.CodCategoria = int.TryParse(grdCategorieOggetti.CurrentRow.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString()].Value.ToString(), out int valore) ? (int?)valore : null;
                    LinkCategoria.CodCategoria = valore;
                }
                else
                {
                    // Used when neither the row nor the current link carries a category.
                    LinkCategoria.CodCategoria = 0; //0 valore di default
                }



                // Stays null when neither the row nor the upper grid's current row has a type.
                LinkCategoria.TipologiaOggetto = null;
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.TipologiaOggetto.ToString()] != null && riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.TipologiaOggetto.ToString()].Value != null)
                {
                    LinkCategoria.TipologiaOggetto = riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.TipologiaOggetto.ToString()].Value.ToString();
                }
                else if (grdCategorieOggetti.CurrentRow.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.TipologiaOggetto.ToString()].Value != null)
                {
                    LinkCategoria.TipologiaOggetto = grdCategorieOggetti.CurrentRow.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.TipologiaOggetto.ToString()].Value.ToString();
                }


                // The register comes only from the row's own cell; unlike series and type it does
                // not fall back to the upper grid, so a new row gets "*".
                LinkCategoria.Registro = "*";
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Registro.ToString()] != null && riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Registro.ToString()].Value != null)
                {
                    LinkCategoria.Registro = riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Registro.ToString()].Value.ToString();
                }
                else
                {
                    LinkCategoria.Registro = "*";
                }

                // Series comes from the row, then from the current link; when both are empty this
                // method does not assign it, leaving the value the new record starts with.
                if (riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Serie.ToString()] != null && riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Serie.ToString()].Value != null)
                {
                    LinkCategoria.Serie= riga.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Serie.ToString()].Value.ToString();
                }
                else if (grdCategorieOggetti.CurrentRow.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Serie.ToString()].Value != null)
                {
                    LinkCategoria.Serie = grdCategorieOggetti.CurrentRow.Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.Serie.ToString()].Value.ToString();
                }

            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);

            }

            return LinkCategoria;

        }
        #endregion

        /// <summary>
        /// Menu handler for duplicating the category associations of the current link.
        /// </summary>
        private void radbtnDuplicaAssociazCategorieOggetti_Click(object sender, EventArgs e)
        {
            DuplicaAssocCategOgg();
        }


        /// <summary>
        /// Closes at once when nothing is pending; with unsaved edits in either grid it asks Err066
        /// first, and only a Yes closes.
        /// </summary>
        private void radMenuEsci_Click(object sender, EventArgs e)
        {
            if (IsModifiedCampi | IsModified)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Err066, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    this.Close();
                }
            }
            else
            {
                this.Close();
            }
        }

        /// <summary>
        /// Menu handler for copying the current object's associations to another company.
        /// </summary>
        private void radDuplicaAssociazioniOggettiTraAziende_Click(object sender, EventArgs e)
        {
            DuplicaAssocOggettoAziende();
        }

        /// <summary>
        /// Menu handler for copying the associations of all objects to another company.
        /// </summary>
        private void radbtnDuplicaImpostazTuttiOggettiTraAziende_Click(object sender, EventArgs e)
        {
            DuplicaTutteImpostazioniTraAziende();
        }

        /// <summary>
        /// Deletes from whichever grid has focus; either way the upper rows are reloaded
        /// afterwards, which also refreshes the lower grid for the current link.
        /// </summary>
        private void radEliminaRiga_Click(object sender, EventArgs e)
        {
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.ActiveControl.Name == grdCampi.Name)
                {
                    EliminaRigheCampi();
                }
                else
                {
                    EliminaRigheTabella();
                }
                LoadGridCategoria(false);

            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }


        /// <summary>
        /// Salva returns nothing and shows its own errors, so the form closes whether or not the
        /// save went through.
        /// </summary>
        private void radMenuItem1_Click(object sender, EventArgs e)
        {
            Salva();
            this.Close();
        }

        /// <summary>
        /// Saves the current row of the focused grid, as Salva decides.
        /// </summary>
        private void radMenuItem3_Click(object sender, EventArgs e)
        {
            Salva();
        }

        /// <summary>
        /// Moves the cursor to the last row of the focused grid; both grids place their add-new row
        /// at the bottom.
        /// </summary>
        private void radMenuItem2_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.ActiveControl.Name == grdCampi.Name)
                {
                    TelerikWinFormGriglie.ClsWinFormGriglie.MoveCursorToLastRow(grdCampi);
                }
                else
                {
                    TelerikWinFormGriglie.ClsWinFormGriglie.MoveCursorToLastRow(grdCategorieOggetti);

                }
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Reloads the upper grid with rebuilt columns, dropping unsaved edits and clearing both
        /// dirty flags.
        /// </summary>
        private void radMenuItem4_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                LoadGridCategoria(true);
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }


        }

        /// <summary>
        /// Picks the grid by focus; a lower-grid row is saved whenever it has focus, an upper-grid
        /// row only when IsModified is set.
        /// </summary>
        private void Salva()
        {
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.ActiveControl.Name == grdCampi.Name)
                {
                    SalvaCampi(grdCampi.CurrentRow);
                }
                else
                {
                    if (IsModified == true)
                    {
                        SalvaTabella(grdCategorieOggetti.CurrentRow);
                    }
                }
            }
            catch (Exception er)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, er.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Copies one category-object association: the selection dialog picks the target, the
        /// selected row supplies category, series, register and type, and the result reloads the
        /// rows; returns true on success or when the dialog is left with nothing chosen.
        /// </summary>
        private bool DuplicaAssocCategOgg()
        {
            NomeMetodo = "DuplicaAssocCategOgg";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);


            try
            {
                // With no company text nothing can be copied, so Err357 is shown and the method
                // returns false.
                if (cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err357, Utility.ClsStrutture.enumTipoErrore.Eccezione);
                    return false;
                }

                Frm_Seleziona frm = new Frm_Seleziona();
                frm.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.LinkDiff_Categoria);
                string itemPartenza = string.Empty;

                frm.itemPartenza = itemPartenza;

                //recupero categoria e codoggetto della riga selezionata      
                int LinkTabIndice = -1;

                int CodCategoria = 0;
                string CodOggetto = string.Empty;
                string Serie = string.Empty;
                string Registro = string.Empty;
                string Tipologia = string.Empty;

                // With an empty grid the source key values keep their defaults, category 0 and
                // empty strings, and only the object code reaches the dialog.
                if (grdCategorieOggetti.Rows.Count > 0)
                {
                    CodCategoria = Convert.ToInt32(grdCategorieOggetti.SelectedRows[0].Cells[clsDIFF_Link_CampiOggetto_CampiCategoria.FieldExp.CodCategoria.ToString()].Value);
                    // CodOggetto here takes the management table name from the label; the
                    // duplicate call below passes the label text as well.
                    CodOggetto = lblNomeTabella.Text;
                    frm.codiceCategoria = CodCategoria;
                    if (grdCategorieOggetti.SelectedRows[0].Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString()].Value != null)
                    {
                        Registro = grdCategorieOggetti.SelectedRows[0].Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Registro.ToString()].Value.ToString();
                    }
                    if (grdCategorieOggetti.SelectedRows[0].Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString()].Value != null)
                    {
                        Serie = grdCategorieOggetti.SelectedRows[0].Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.Serie.ToString()].Value.ToString();
                    }
                    if (grdCategorieOggetti.SelectedRows[0].Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.TipologiaOggetto.ToString()].Value != null)
                        Tipologia = grdCategorieOggetti.SelectedRows[0].Cells[ClsDIFF_LinkOggettiCategorie.FieldExp.TipologiaOggetto.ToString()].Value.ToString();
                }
                frm.codiceOggetto = cmbOggettiBusiness.SelectedValue.ToString();
                frm.ShowDialog();
                // The dialog returns the chosen item, plus a target series and register that are
                // passed alongside the source ones from the row.
                itemPartenza = frm.itemSelezionato;
                string serie = frm.serie;
                string reg = frm.registro;



                // All three empty means the dialog was left without a choice; this counts as
                // success and nothing is copied.
                if (serie == string.Empty && reg == string.Empty && itemPartenza == String.Empty)
                {
                    return true;
                }

                //qui c'è da duplicare la singola associazione
                if (!string.IsNullOrEmpty(itemPartenza))
                {
                    // Err356 reports a failed copy; on success the rows are reloaded without
                    // rebuilding columns and Err355 is shown.
                    if (ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioneCategorieOggetto(CodCategoria, cmbAziendeBusiness.SelectedValue.ToString(), cmbOggettiBusiness.SelectedValue.ToString(), itemPartenza, LinkTabIndice, lblNomeTabella.Text, serie, reg, Serie, Registro, Tipologia) == false)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err356, Utility.ClsStrutture.enumTipoErrore.Err);
                    }
                    else
                    {
                        LoadGridCategoria(false);
                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err355, Utility.ClsStrutture.enumTipoErrore.Err);
                    }


                }
                else
                {
                    // A series or register chosen without an item is not enough to copy, so the
                    // method returns false.
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella routine di lancio duplicazione categoria e oggetti:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }

        /// <summary>
        /// Copies the current object's associations from the selected company to one chosen in the
        /// dialog, after an Err067 yes/no confirmation; the grid is not reloaded because the target
        /// is another company.
        /// </summary>
        private void DuplicaAssocOggettoAziende()
        {
            NomeMetodo = "DuplicaAssocOggettoAziende";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err357, Utility.ClsStrutture.enumTipoErrore.Eccezione);
                }
                else
                {
                    Frm_Seleziona frm = new Frm_Seleziona();
                    frm.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.LinkDiff_OggettoAzienda);
                    // The source company is the current selection; the dialog gets it as its
                    // starting item.
                    string itemPartenza = cmbAziendeBusiness.SelectedValue.ToString();
                    frm.itemPartenza = itemPartenza;

                    string itemSelezionato = string.Empty;
                    frm.ShowDialog();

                    itemSelezionato = frm.itemSelezionato;


                    // An empty choice or a No answer skips the copy without any message.
                    if (!string.IsNullOrEmpty(itemSelezionato) && clsMessaggioCustom.show(clsErrori.enumTipoErrore.Err067, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        frm.itemPartenza = itemPartenza;
                        if (ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioniOggettoAziende(itemPartenza, itemSelezionato, cmbOggettiBusiness.SelectedValue.ToString()) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err356, Utility.ClsStrutture.enumTipoErrore.Errore);
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err355, Utility.ClsStrutture.enumTipoErrore.Err);

                        }
                    }


                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella routine di lancio duplicazione categoria e oggetti tra aziende:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Copies the associations of every object from the selected company to one chosen in the
        /// dialog; returns true once the dialog has been shown, false when no company is selected
        /// or on an exception.
        /// </summary>
        private bool DuplicaTutteImpostazioniTraAziende()
        {
            NomeMetodo = "DuplicaTutteImpostazioniTraAziende";
            var chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbAziendeBusiness.Text.Equals(string.Empty))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err357, Utility.ClsStrutture.enumTipoErrore.Err);
                }
                else
                {
                    Frm_Seleziona frm = new Frm_Seleziona();
                    frm.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.LinkDiff_OggettoAzienda);

                    string itemPartenza = cmbAziendeBusiness.SelectedValue.ToString();

                    frm.itemPartenza = itemPartenza;

                    string itemSelezionato = string.Empty;
                    frm.ShowDialog();
                    itemSelezionato = frm.itemSelezionato;
                    // The confirmation uses OK and Cancel and receives the current object's text
                    // as a message parameter; only OK starts the copy.
                    if (itemSelezionato != string.Empty && clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.Err067, new string[] { cmbOggettiBusiness.SelectedItem.Text }) == ClsGestioneMessaggi.DialogResultBF.OK)
                    {
                        if (ClsDIFF_LinkOggettiCategorie.DuplicaAssociazioneTraAziende(itemPartenza, itemSelezionato) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err356, Utility.ClsStrutture.enumTipoErrore.Errore);
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.Err355, Utility.ClsStrutture.enumTipoErrore.Err);

                        }

                    }
                    // The dialog is disposed here; the two other duplicate routines do not dispose
                    // theirs.
                    frm.Dispose();
                    return true;
                }
                return false;
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella routine di lancio duplicazione tutte le impostazioni tra aziende:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }

        }

        /// <summary>
        /// Keeps the lower grid in step with the link under the cursor, so moving between links
        /// shows each link's field mappings.
        /// </summary>
        private void grdCategorieOggetti_CurrentRowChanged(object sender, Telerik.WinControls.UI.CurrentRowChangedEventArgs e)
        {
            LoadGrigliaCampi(e.CurrentRow);
        }

        /// <summary>
        /// Saves a lower-grid row when the user leaves it: rows with a business field value other
        /// than an empty string are validated first, and an invalid row prompts to keep editing or
        /// discard.
        /// </summary>
        private void grdCampi_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {

            try
            {
                clsDIFF_Link_CampiOggetto_CampiCategoria LinkCategoria = this.ValorizzaCampiByRecordGriglia(e.Row);
                if (LinkCategoria != null)
                {
                    // A null business field is not equal to string.Empty, so a row with no
                    // business field chosen is still validated.
                    if (LinkCategoria.NomeCampoBus != string.Empty)
                    {
                        e.Row.ErrorText = string.Empty;
                        e.Cancel = !ValidaRigaCampi(e.Row);
                        // Only a No answer discards: the grid is reloaded, the flag cleared and
                        // the edit closed; Yes or Cancel keep the row cancelled so the user can
                        // fix it.
                        if (e.Cancel == true && clsMessaggioCustom.show(clsErrori.enumTipoErrore.Err120, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNoCancel) == ClsGestioneMessaggi.DialogResultBF.No)
                        {

                            LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);
                            grdCampi.Refresh();
                            IsModifiedCampi = false;
                            //il cancel edit non funziona perchè il rowvalidating agisce prima; con la send keys si simula la pressione dell'esc
                            System.Windows.Forms.SendKeys.Send("{ESC}");

                        }
                        // A validated row with no category field chosen, CodiceCampoBed 0, is left
                        // unsaved, as is any cancelled row.
                        if (e.Cancel == true || LinkCategoria.CodiceCampoBed == 0) return;
                    }
                }


                // Reached for rows that passed validation with a category field, and for rows
                // whose business field is an empty string, which skip validation.
                if (SalvaCampi(e.Row) == true) //salvo le modifiche dei campi di categoria effettuate
                {
                    IsModifiedCampi = false;
                    //il cancel edit non funziona perchè il rowvalidating agisce prima; con la send keys si simula la pressione dell'esc
                    System.Windows.Forms.SendKeys.Send("{ESC}");


                }
            }
            catch (Exception)
            {
            }

        }

        /// <summary>
        /// Designer-wired handler that runs alongside the reload handler: it shows the management
        /// table of the newly selected object, read again through GetByPK.
        /// </summary>
        private void cmbOggettiBusiness_SelectedIndexChanged_1(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (cmbOggettiBusiness.SelectedValue != null)
            {
                ClsBusOggetti oggettoBusiness = ClsBusOggetti.GetByPK(cmbOggettiBusiness.SelectedValue);
                if (oggettoBusiness != null)
                {
                    lblNomeTabella.Text = oggettoBusiness.TabellaGestionale.ToString();
                }
            }

        }
    }
}
