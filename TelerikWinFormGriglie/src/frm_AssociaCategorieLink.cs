/*
 * Edits, for one business company and one business object chosen in two combos, the header rows
 * that link a category to a management table (grdCategorieOggetti) and the detail rows that link
 * category fields to table columns (grdCampi). Load restores the saved form size, binds both
 * combos with their change handlers muted, then calls LoadGridCategoria, which rebuilds the header
 * columns and binds the header rows; moving to a header row reloads the detail grid through
 * LoadGrigliaCampi. Cell edits raise the IsModified or IsModifiedCampi flag, and row validation
 * then prompts, validates and saves through SalvaTabella or SalvaCampi. Both save paths turn a
 * grid row into a business object with ValorizzaByRecordGriglia or ValorizzaCampiByRecordGriglia,
 * which also decide whether the row is new. Menu items send new-row, save and delete to whichever
 * grid holds focus, copy associations through a Frm_Seleziona dialog, and run consistency checks
 * that write their results to the log file.
 */
using static GestoreMessaggi.ClsGestioneMessaggi;
using GestoreFiles;
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frm_AssociaCategorieLink : UtilityInterfaccia.TelerikBase
    {
        #region Proprietà di Classe

        /// <summary>
        /// Stores and restores the form's width and height for the logged-in user under the key
        /// "FORM_ASSOCIA_CATEGORIE_OGGETTI"; FormClosed writes it and Load reads it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Header rows currently bound to grdCategorieOggetti. LoadGridCategoria replaces the whole
        /// collection each time it runs, so any reference held from an earlier load points at rows
        /// no longer shown.
        /// </summary>
        ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection collLinkCategoria =
                  new ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection();
        /// <summary>
        /// Business objects that fill cmbOggettiBusiness. LoadGridCategoria and DefaultValuesNeeded
        /// search it by Codice to read per-object flags such as AmmetteSerie or AmmetteFascAuto and
        /// the default TabellaGestionale. It stays null until LoadComboOggetti has run.
        /// </summary>
        ClsBusOggetti.BUS_Oggetti_Collection coll_BusOggetti;

        /// <summary>
        /// Class name passed to GetChiamante with each method name to build the sMetodo label given
        /// to GeneraErrore.
        /// </summary>
        const string NomeClasse = "frm_AssociaCategorie";
        /// <summary>
        /// When false, both combo SelectedIndexChanged handlers skip LoadGridCategoria. Load clears
        /// it while it binds the two combos, so that binding them cannot start a reload with
        /// half-set selections, and sets it back after its own explicit load.
        /// </summary>
        bool bAttvaSelectIndexCombo = true;
        bool IsModified;   //Vale true se modifico alcune colonne(per le quali sono ammesse modifiche) nella tabella delle categorie - oggetti sulla quale ho la focus
        bool IsModifiedCampi; //Vale true se modifico alcune colonne(per le quali sono ammesse modifiche) nella tabella dei Campi Categoria - Gestionale sulla quale ho la focus
        bool bEsitoSalva; //Vale true se l'ultimo salvataggio eseguito da Salva() e' andato a buon fine
        /// <summary>
        /// Snapshot of an existing header row as it was before its first edit, taken in
        /// CellBeginEdit and handed to Update in SalvaTabella. It is set back to null after a save,
        /// a discard or a grid reload, so the next edit on any row takes a fresh snapshot.
        /// </summary>
        ClsTestaAssociazioneCategoriaGestionale associazioneOriginale;//Salvo qui l'associazione originale per poi passarle tramite il metodo update della classe 

        #endregion

        #region Costruttori Porcisi

        public frm_AssociaCategorieLink()
        {
            // NomeMetodo is assigned at the start of most methods so that GetChiamante receives
            // the name of the method that is running.
            NomeMetodo = "frm_AssociaCategorieLink";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            InitializeComponent();
        }

        #endregion


        #region Eventi del Form

        /// <summary>
        /// Saves the final window size for the current login so that the next Load can restore it;
        /// a failure is reported but does not stop the close.
        /// </summary>
        private void frm_AssociaCategorieLink_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_AssociaCategorieLink_FormClosed";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIA_CATEGORIE_OGGETTI", this.Width, this.Height);
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
            }
        }

        /// <summary>
        /// Restores the saved size, fills both combos and loads the header grid once with its
        /// columns rebuilt.
        /// </summary>
        private void frm_AssociaCategorieLink_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_AssociaCategorieLink_Load";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                int w, h;
                // GetRecent returns false when nothing is stored for this login and key; the form
                // then keeps its designer size and position.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIA_CATEGORIE_OGGETTI", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    this.CenterToScreen();
                }
                // Binding a combo may raise SelectedIndexChanged; with the flag cleared those
                // events do not reload the grid while the second combo is still empty.
                bAttvaSelectIndexCombo = false;
                LoadComboAziende(); 
                // Both loaders are called even when the first returns false; LoadGridCategoria
                // then leaves the grids unchanged because a combo has no selected value.
                LoadComboOggetti();
                // True makes LoadGridCategoria rebuild every header column, which must happen at
                // least once before any row can be bound.
                LoadGridCategoria(true);
                bAttvaSelectIndexCombo = true;

            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
            }
        }

        #endregion

        #region Load Combo e Grid

        /// <summary>
        /// Fills cmbAziendeBusiness with the company connections and returns true on success. With
        /// zero companies it disables the combo, shows an informational message and returns false;
        /// an exception is reported with its text and also returns false.
        /// </summary>
        private bool LoadComboAziende()
        {
                NomeMetodo = "LoadComboAziende";
                string sMetodo = GetChiamante(NomeClasse, NomeMetodo);

                try
                {
                    ClsBusConnessioni busConn = new ClsBusConnessioni();
                    busConn.senderPerGestore = this;
                    ClsBusConnessioni.BUS_Connessioni_Collection collBusConn = busConn.GetAllCollection(false);
                    if (collBusConn.Count == 0)
                    {
                        //Non ho trovato alcuna azienda nel database Business, quindi disabilito i controlli e avviso l'utente
                        cmbAziendeBusiness.Enabled = false;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.NESSUNA_AZIENDA_BUSINESS, Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                        return false;
                    }

                    // Display and value are the same AziendaBusiness field, so SelectedValue is
                    // the company code string that LoadGridCategoria, the Valorizza methods and
                    // the duplication routines read.
                    cmbAziendeBusiness.DisplayMember = "AziendaBusiness";
                    cmbAziendeBusiness.ValueMember = "AziendaBusiness";
                    cmbAziendeBusiness.DataSource = collBusConn;
                    // Puts keyboard focus on the company combo's element once it holds data.
                    cmbAziendeBusiness.DropDownListElement.Focus();
                    return true;
                }
                catch (Exception Err)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,"Si è verificata la seguente eccezione nella routine di caricamento combo aziende Business: " + Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                    return false;
                }
        }

        /// <summary>
        /// Carico la combo degli oggetti del gestionale. Gli oggetti esposti qui devono essere descritti nella tabella del gestionale Wi_OggettiBusiness
        /// </summary>
        /// <returns></returns>
        private bool LoadComboOggetti()
        {
            // Clears the combo's source first, so on a reload it never shows the previous list
            // while the new one is fetched.
            NomeMetodo = "LoadComboOggetti";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                cmbOggettiBusiness.DataSource = null;
                coll_BusOggetti = ClsBusOggetti.GetAllVisible(true);
                // With no objects the company combo and both grids are disabled, because every
                // header and detail row needs an object code.
                if (coll_BusOggetti.Count == 0)
                {
                    cmbAziendeBusiness.Enabled = false;
                    grdCampi.Enabled = false;
                    grdCategorieOggetti.Enabled = false;
                    //Non ho trovato alcun oggetto nel database Business, quindi disabilito i controlli e avviso l'utente
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.OGGETTI_NON_PRESENTI, Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
                    return false;
                }

                // ValueMember is Codice, so SelectedValue is the object code that
                // LoadGridCategoria compares with "PRIMA_NOTA" and uses to search coll_BusOggetti.
                cmbOggettiBusiness.DisplayMember = "Descrizione";
                cmbOggettiBusiness.ValueMember = "Codice";
                cmbOggettiBusiness.DataSource = coll_BusOggetti;
                return true;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMetodo, "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + Err.ToString(), Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                return false;
            }
        }

        /// <summary>
        /// A new company changes the table list and the header rows, so the grid is reloaded with
        /// its columns rebuilt, unless Load has muted the handler.
        /// </summary>
        private void cmbAziendeBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (bAttvaSelectIndexCombo)
                LoadGridCategoria(true);
        }

        /// <summary>
        /// Column visibility and the Tipologia Oggetto source depend on the object, so a new object
        /// also rebuilds the columns.
        /// </summary>
        private void cmbOggettiBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (bAttvaSelectIndexCombo)
                LoadGridCategoria(true);
        }

        /// <summary>
        /// Routine centrale per caricare la griglia di testa
        /// </summary>
        private void LoadGridCategoria(bool ricaricaColonne)
        {
            // ricaricaColonne false keeps the existing column set and only rebinds the data;
            // callers pass false when company and object have not changed, such as after deleting
            // or duplicating rows.
            NomeMetodo = "LoadGridCategoria";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            // Without a company or an object there is nothing to query, so the method returns and
            // both grids keep what they showed before.
            if (cmbAziendeBusiness.SelectedValue == null)
                return;
            if (cmbOggettiBusiness.SelectedValue == null)
                return;
            string sAziendeBusiness = cmbAziendeBusiness.SelectedValue.ToString();
            string CodOggettoBus = cmbOggettiBusiness.SelectedValue.ToString();

            // Every reload discards the edit snapshot and both dirty flags, so unsaved changes are
            // dropped without a prompt; RowValidating asks before it reloads, other callers do
            // not.
            associazioneOriginale=null;
            IsModified = false;
            IsModifiedCampi = false;

            #region DATASOURCE grid associazioni categorie-oggetti

            // Rows are cleared and the source is detached before the new collection is fetched, so
            // the grid never shows rows from the previous company or object.
            grdCategorieOggetti.Rows.Clear();
            grdCategorieOggetti.DataSource = null;

            ClsTestaAssociazioneCategoriaGestionale busTesta = new ClsTestaAssociazioneCategoriaGestionale(this); 
            // Fetches the header rows for the selected company and object; the column definitions
            // below expect property names such as CodCategoria, TabellaGestionale and
            // ProgressivoTipo on these items.
            collLinkCategoria = busTesta.GetAllCollection(sAziendeBusiness, CodOggettoBus, true);
            // With automatic columns off, only the columns added below appear, and their names are
            // the keys that the Valorizza methods use to read cells.
            grdCategorieOggetti.MasterTemplate.AutoGenerateColumns = false;

            #endregion

            if (ricaricaColonne)
            {
                // Columns are removed and rebuilt so that visibility and combo sources match the
                // newly selected company and object.
                grdCategorieOggetti.Columns.Clear();
                #region Categoria Gestionale
                // Category combo bound to the CodCategoria field; the rows store the category code
                // and the cells show its description.
                Telerik.WinControls.UI.GridViewComboBoxColumn colCategoria = new Telerik.WinControls.UI.GridViewComboBoxColumn("Categoria");
                colCategoria.HeaderText = "Categoria";
                colCategoria.Width = 150;
                colCategoria.FieldName = "CodCategoria";
                colCategoria.ValueMember = "codice";
                colCategoria.DisplayMember = "Descrizione";
                // The category list does not depend on company or object, but it is fetched again
                // on every column rebuild.
                colCategoria.DataSource = TestaCategoria.GetAllCollection();
                grdCategorieOggetti.Columns.Add(colCategoria);
                #endregion

                #region combo tabelle gestionale
                Telerik.WinControls.UI.GridViewComboBoxColumn colTabellaGestionale;
                ClsFiltro busFil = new ClsFiltro();
                // Table combo listing the tables of the selected company; code is both value and
                // display, and Append mode completes typed text from the list.
                colTabellaGestionale = new Telerik.WinControls.UI.GridViewComboBoxColumn("TabellaGestionale");
                colTabellaGestionale.HeaderText = "Tab. Gestionale";
                colTabellaGestionale.Width = 150;
                colTabellaGestionale.FieldName = "TabellaGestionale";
                colTabellaGestionale.ValueMember = "Codice";
                colTabellaGestionale.DisplayMember = "Codice";
                colTabellaGestionale.AutoCompleteMode = AutoCompleteMode.Append;
                colTabellaGestionale.DataSource = busFil.GetAllTables(sAziendeBusiness.ToString(), true);
                grdCategorieOggetti.Columns.Add(colTabellaGestionale);
                #endregion

                #region Tipo Oggetto
                // Tipologia Oggetto is a combo whose source depends on the object: accounting
                // causals for PRIMA_NOTA, the object's internal codes for any other object.
                Telerik.WinControls.UI.GridViewComboBoxColumn colTipoOggetto = new Telerik.WinControls.UI.GridViewComboBoxColumn("Tipologia Oggetto");
                colTipoOggetto.Width = 150;
                colTipoOggetto.FieldName = "TipologiaOggetto";
                // CurrentRow is the ClsBusOggetti entry for the selected object code, not a grid
                // row. When the code is not found every column keeps its default visibility.
                ClsBusOggetti CurrentRow = coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);
                if (CurrentRow != null) colTipoOggetto.IsVisible = CurrentRow.AmmetteTipoDoc;
                // This test is an exact, case-sensitive match on the combo value, so only the code
                // "PRIMA_NOTA" takes the causal list.
                if (CodOggettoBus == "PRIMA_NOTA")
                {
                    colTipoOggetto.ValueMember = "tb_codcauc";
                    colTipoOggetto.DisplayMember = "tb_descauc";
                    colTipoOggetto.DataSource = ClsTabcauc.GetListTabCauc(sAziendeBusiness.ToString(),true);
                }
                else
                {
                    colTipoOggetto.ValueMember = "TipologiaOggetto";
                    colTipoOggetto.DisplayMember = "DescrizioneEstesa";
                    colTipoOggetto.DataSource = ClsBus_CodificaInternaOggetti.GetByCodOggetto(CodOggettoBus, true);
                }
                grdCategorieOggetti.Columns.Add(colTipoOggetto);
                #endregion

                // Hidden key columns: the rows carry company, object and progressive number so
                // that the Valorizza method can rebuild the full key, and a null AziendaBusiness
                // cell is what marks a row as not yet saved.
                Telerik.WinControls.UI.GridViewTextBoxColumn colAziendaBusiness = new Telerik.WinControls.UI.GridViewTextBoxColumn("AziendaBusiness");
                colAziendaBusiness.IsVisible = false;
                grdCategorieOggetti.Columns.Add(colAziendaBusiness);

                Telerik.WinControls.UI.GridViewTextBoxColumn colCodOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn("CodOggetto");
                colCodOggetto.IsVisible = false;
                grdCategorieOggetti.Columns.Add(colCodOggetto);

                Telerik.WinControls.UI.GridViewTextBoxColumn colProgressivoTipo = new Telerik.WinControls.UI.GridViewTextBoxColumn("ProgressivoTipo");
                colProgressivoTipo.IsVisible = false;
                grdCategorieOggetti.Columns.Add(colProgressivoTipo);

                // Serie and Registro are shown only when the object allows them; when hidden they
                // still hold the "*" that DefaultValuesNeeded writes into new rows.
                Telerik.WinControls.UI.GridViewTextBoxColumn colSerie = new Telerik.WinControls.UI.GridViewTextBoxColumn("Serie");
                if (CurrentRow != null) colSerie.IsVisible = CurrentRow.AmmetteSerie;
                grdCategorieOggetti.Columns.Add(colSerie);

                Telerik.WinControls.UI.GridViewTextBoxColumn colRegistro = new Telerik.WinControls.UI.GridViewTextBoxColumn("Registro");
                if (CurrentRow != null) colRegistro.IsVisible = CurrentRow.AmmetteRegistro;
                grdCategorieOggetti.Columns.Add(colRegistro);

                // Both automatic-archiving check columns follow the same AmmetteArchAuto flag.
                Telerik.WinControls.UI.GridViewCheckBoxColumn colArchiviazioneAutomatica = new Telerik.WinControls.UI.GridViewCheckBoxColumn("ArchiviazioneAutomatica");
                colArchiviazioneAutomatica.HeaderText = "Arch. Autom.";
                colArchiviazioneAutomatica.Width = 150;
                if (CurrentRow != null) colArchiviazioneAutomatica.IsVisible = CurrentRow.AmmetteArchAuto;
                grdCategorieOggetti.Columns.Add(colArchiviazioneAutomatica);

                Telerik.WinControls.UI.GridViewCheckBoxColumn colArchiviazioneAutomaticaMassiva = new Telerik.WinControls.UI.GridViewCheckBoxColumn("ArchiviazioneAutomaticaMassiva");
                colArchiviazioneAutomaticaMassiva.HeaderText = "Arch. Autom. Massiva";
                colArchiviazioneAutomaticaMassiva.Width = 150;
                if (CurrentRow != null) colArchiviazioneAutomaticaMassiva.IsVisible = CurrentRow.AmmetteArchAuto;
                grdCategorieOggetti.Columns.Add(colArchiviazioneAutomaticaMassiva);

                Telerik.WinControls.UI.GridViewCheckBoxColumn colFascicoloAutomatico = new Telerik.WinControls.UI.GridViewCheckBoxColumn("FascicoloAutomatico");
                colFascicoloAutomatico.Width = 150;
                colFascicoloAutomatico.HeaderText = "Fasc. Autom.";
                if (CurrentRow != null) colFascicoloAutomatico.IsVisible = CurrentRow.AmmetteFascAuto;
                grdCategorieOggetti.Columns.Add(colFascicoloAutomatico);

                Telerik.WinControls.UI.GridViewCheckBoxColumn colFascicoliAutomaticiContabilizzazione = new Telerik.WinControls.UI.GridViewCheckBoxColumn("FascicoliAutomaticiContabilizzazione");
                colFascicoliAutomaticiContabilizzazione.Width = 150;
                colFascicoliAutomaticiContabilizzazione.HeaderText = "Fasc. Autom. Contabilizzazione";
                // Shown only when the object allows automatic folders and its code, trimmed and
                // upper-cased, is PRIMA_NOTA; a code of "prima_nota " would also match here.
                if (CurrentRow != null) colFascicoliAutomaticiContabilizzazione.IsVisible = CurrentRow.AmmetteFascAuto && CurrentRow.Codice.Trim().ToUpper() == "PRIMA_NOTA";
                grdCategorieOggetti.Columns.Add(colFascicoliAutomaticiContabilizzazione);

                // Free-text filter; its value is part of the key that selects detail rows,
                // together with company, object, category, progressive, series and register.
                Telerik.WinControls.UI.GridViewTextBoxColumn colFiltroWhere = new Telerik.WinControls.UI.GridViewTextBoxColumn("FiltroWhere");
                colFiltroWhere.HeaderText = " Where";
                if (CurrentRow != null) colFiltroWhere.IsVisible = CurrentRow.AmmetteFascAuto;
                grdCategorieOggetti.Columns.Add(colFiltroWhere);


                // Workflow combo; ValorizzaByRecordGriglia reads its value back as an int and
                // keeps null when the value does not parse.
                Telerik.WinControls.UI.GridViewComboBoxColumn colWorkFlow = new Telerik.WinControls.UI.GridViewComboBoxColumn("wmt_Codice");
                colWorkFlow.HeaderText = "Work Flow";
                colWorkFlow.Width = 150;
                colWorkFlow.FieldName = "wmt_Codice";
                colWorkFlow.ValueMember = "Codice";
                colWorkFlow.DisplayMember = "Descrizione";
                colWorkFlow.DataSource = clsWF_MTesta.GetAllCollectionWithBullValue();
                if (CurrentRow != null) colWorkFlow.IsVisible = CurrentRow.AmmetteFascAuto;
                grdCategorieOggetti.Columns.Add(colWorkFlow);

                Telerik.WinControls.UI.GridViewCheckBoxColumn colArchConBarcode = new Telerik.WinControls.UI.GridViewCheckBoxColumn("ArchiviazioneConBarcode");
                colArchConBarcode.Width = 150;
                colArchConBarcode.HeaderText = "Arch. Barcode";
                if (CurrentRow != null) colArchConBarcode.IsVisible = CurrentRow.AmmetteArchConBarcode;
                grdCategorieOggetti.Columns.Add(colArchConBarcode);
           
            } 
            // Binding happens after the columns exist, so every field is mapped to the column with
            // the matching FieldName.
            grdCategorieOggetti.DataSource = collLinkCategoria;

            // The detail grid is emptied and made read-only; it becomes editable and is loaded
            // only when there is at least one header row. With zero header rows it stays empty and
            // locked.
            grdCampi.ReadOnly = true;
            grdCampi.DataSource = null;
            grdCampi.Rows.Clear();
            grdCampi.Refresh();
            if (collLinkCategoria != null && collLinkCategoria.Count>0)
            {
                grdCampi.ReadOnly = false;
                // Loads the details of the header grid's current row after binding; if there is no
                // current row, LoadGrigliaCampi gets null and leaves the detail grid unbound.
                LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);
            }
            
            ClsUtilityTelerik.ImpostaLarghezza(grdCategorieOggetti);
        }

        /// <summary>
        /// Loads the detail rows for one header row and prepares the two combo columns that depend
        /// on that header's category and table.
        /// </summary>
        private void LoadGrigliaCampi(GridViewRowInfo gridViewRowInfoTestata)
        {
            NomeMetodo = "LoadGrigliaCampi";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            
            #region DATASOURCE
            // Reloading from the database drops any pending detail edits, so the flag is reset
            // first.
            IsModifiedCampi = false;

            // Turns the header row into a business object; the result is null for a null row or
            // one with no cells, and then only the flag and ReadOnly change.
            ClsTestaAssociazioneCategoriaGestionale bus_Testa = ValorizzaByRecordGriglia(gridViewRowInfoTestata);
            grdCampi.ReadOnly = false;
            if (bus_Testa != null)
            {
                // Missing category or progressive values become 0 so that the lookup below always
                // receives a number.
                if (!bus_Testa.ProgressivoTipo.HasValue) bus_Testa.ProgressivoTipo = 0;
                if (!bus_Testa.CodCategoria.HasValue) bus_Testa.CodCategoria = 0;
                // Detail rows are fetched by the full header key, so two header rows that differ
                // only in series, register or filter keep separate field lists.
                CorpoAssociazioneCategoriaGestionale_Collection collC = ClsCorpoAssociazioneCategoriaGestionale.GetByTestata(bus_Testa.AziendaBusiness, bus_Testa.CodOggetto, bus_Testa.CodCategoria, bus_Testa.ProgressivoTipo, bus_Testa.Serie, bus_Testa.Registro,bus_Testa.FiltroWhere, true);//Dati caricati  
                // Columns are built only on the first call; later calls keep them and only replace
                // the two combo sources, which change with the header row.
                if (grdCampi.Columns.Count == 0)
                {
                    grdCampi.DataSource = null;

                    // Hidden key columns repeat the header key in each detail row; in a new row
                    // these cells are null, and ValorizzaCampiByRecordGriglia then fills them from
                    // the combos and from the current header row.
                    Telerik.WinControls.UI.GridViewTextBoxColumn colAziendaBusiness = new Telerik.WinControls.UI.GridViewTextBoxColumn("AziendaBusiness");
                    colAziendaBusiness.IsVisible = false;
                    grdCampi.Columns.Add(colAziendaBusiness);

                    Telerik.WinControls.UI.GridViewTextBoxColumn colCodOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn("CodOggetto");
                    colCodOggetto.IsVisible = false;
                    grdCampi.Columns.Add(colCodOggetto);

                    Telerik.WinControls.UI.GridViewTextBoxColumn colCodCategoria = new Telerik.WinControls.UI.GridViewTextBoxColumn("CodCategoria");
                    colCodCategoria.IsVisible = false;
                    grdCampi.Columns.Add(colCodCategoria);

                    Telerik.WinControls.UI.GridViewTextBoxColumn colProgressivoTipo = new Telerik.WinControls.UI.GridViewTextBoxColumn("ProgressivoTipo");
                    colProgressivoTipo.IsVisible = false;
                    grdCampi.Columns.Add(colProgressivoTipo);

                    Telerik.WinControls.UI.GridViewTextBoxColumn colSerie = new Telerik.WinControls.UI.GridViewTextBoxColumn("Serie");
                    colSerie.IsVisible = false;
                    grdCampi.Columns.Add(colSerie);

                    Telerik.WinControls.UI.GridViewTextBoxColumn colRegistro = new Telerik.WinControls.UI.GridViewTextBoxColumn("Registro");
                    colRegistro.IsVisible = false;
                    grdCampi.Columns.Add(colRegistro);

                    // Category field combo: stores NumCampo in CodiceCampoBed and shows the field
                    // description; Suggest mode lists matches while typing.
                    Telerik.WinControls.UI.GridViewComboBoxColumn colCodCampoBed = new Telerik.WinControls.UI.GridViewComboBoxColumn("CodiceCampoBed");
                    colCodCampoBed.HeaderText = "Campo Categoria";
                    colCodCampoBed.FieldName = "CodiceCampoBed";
                    colCodCampoBed.ValueMember = "NumCampo";
                    colCodCampoBed.DisplayMember = "Descrizione";
                    colCodCampoBed.AutoCompleteMode = AutoCompleteMode.Suggest;
                    colCodCampoBed.Width = 150;
                    // Collects the field numbers already mapped for this header; each loaded
                    // detail row is expected to carry a CodiceCampoBed, since its Value is read
                    // directly.
                    List<int> NumCampiAssociati = (from NumCampo in collC select NumCampo.CodiceCampoBed.Value).ToList();
                    // Fields are requested for the header's category along with the numbers
                    // already in use, so the combo source reflects the mappings already saved.
                    CorpoCategoria_Collection cc = CorpoCategoria.GetByCodiceAllAssociabili(bus_Testa.CodCategoria, "Descrizione", NumCampiAssociati, false);
                    colCodCampoBed.DataSource = cc;
                    grdCampi.Columns.Add(colCodCampoBed);

                    ClsFiltro busFil = new ClsFiltro();
                    Telerik.WinControls.UI.GridViewComboBoxColumn colNomeCampoBus = new Telerik.WinControls.UI.GridViewComboBoxColumn("NomeCampoBus");
                    colNomeCampoBus.HeaderText = "Campo Business";
                    colNomeCampoBus.FieldName = "NomeCampoBus";
                    colNomeCampoBus.ValueMember = "Codice";
                    colNomeCampoBus.DisplayMember = "Codice";
                    colNomeCampoBus.AutoCompleteMode = AutoCompleteMode.Suggest;
                    colNomeCampoBus.Width = 150;

                    // Business field combo listing the columns of the header's management table
                    // for the header's company.
                    colNomeCampoBus.DataSource = busFil.GetAllCololumns(bus_Testa.AziendaBusiness, bus_Testa.TabellaGestionale, true);
                    grdCampi.Columns.Add(colNomeCampoBus);
                }
                else
                {
                    // Same computation as on the first call, done again because the header row,
                    // and so its mapped fields, may have changed.
                    List<int> NumCampiAssociati = (from NumCampo in collC select NumCampo.CodiceCampoBed.Value).ToList();
                    Telerik.WinControls.UI.GridViewComboBoxColumn ColComboCodCampoBed=(Telerik.WinControls.UI.GridViewComboBoxColumn)(grdCampi.Columns["CodiceCampoBed"]);
                    CorpoCategoria_Collection cc=CorpoCategoria.GetByCodiceAllAssociabili(bus_Testa.CodCategoria, "Descrizione", NumCampiAssociati,false);
                    ColComboCodCampoBed.DataSource = cc;

                    ClsFiltro busFil = new ClsFiltro();
                    ((Telerik.WinControls.UI.GridViewComboBoxColumn)(grdCampi.Columns["NomeCampoBus"])).DataSource = busFil.GetAllCololumns(bus_Testa.AziendaBusiness, bus_Testa.TabellaGestionale, true);

                    ColComboCodCampoBed.DataSource = cc;
                }
                // The rows are bound only after both combo sources are set, so the cells can
                // resolve their display values.
                grdCampi.DataSource = collC;//Popolo la grid con la collection
                grdCampi.ReadOnly = false;

                ClsUtilityTelerik.ImpostaLarghezza(grdCampi);
            }
            #endregion
        }

        #endregion

        #region Eventi delle Grid

        /// <summary>
        /// Fills a new header row: the object's default management table, when it has one, and "*"
        /// for Serie and Registro, the same defaults ValorizzaByRecordGriglia applies.
        /// </summary>
        private void grdCategorieOggetti_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            NomeMetodo = "ImpostazioniGrigliaCategoria";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Without an object selected there are no defaults to give, so the new row stays
                // empty.
                if (cmbOggettiBusiness.SelectedValue == null)
                    return;
                string CodOggettoBus = cmbOggettiBusiness.SelectedValue.ToString();
                ClsBusOggetti CurrentRow = coll_BusOggetti.Find(x => x.Codice == CodOggettoBus);

                #region Valorizzare Tabella Gestionale se nella corrente riga viene trovata una tabella da associare per oggetto
                // Only a value different from string.Empty is copied into the row, so an object
                // without a default table leaves the cell for the user.
                if (CurrentRow != null && CurrentRow.TabellaGestionale != string.Empty)
                {
                    e.Row.Cells["TabellaGestionale"].Value = CurrentRow.TabellaGestionale;
                }
                #endregion

                e.Row.Cells["Serie"].Value = "*";
                e.Row.Cells["Registro"].Value = "*";
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Runs when the user leaves a header row. Nothing happens unless a cell was edited; then
        /// the user chooses between saving and discarding.
        /// </summary>
        private void grdCategorieOggetti_RowValidating(object sender, RowValidatingEventArgs e)
        {
            if (IsModified)
            {
                #region Se il dato e' da salvare si chiede se effettuare operazione
                clsErrori.enumTipoErrore tipoErr = clsErrori.enumTipoErrore.MODIFICATO_SALVA_ANNULLA;
                ClsGestioneMessaggi.DialogResultBF dialogResult = clsMessaggioCustom.show(tipoErr, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo);
                if (dialogResult == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    // A failed save cancels validation, so focus stays on the row until the data
                    // passes ValidaDati or the user discards it.
                    e.Cancel = !SalvaTabella(e.Row);
                }
                else
                {
                    try
                    {
                        // Discarding reloads the rows from the database with columns rebuilt,
                        // which also drops the snapshot and both dirty flags; the flags are
                        // cleared again and any exception is ignored so validation goes on.
                        LoadGridCategoria(true);
                        grdCategorieOggetti.Refresh();
                        IsModified = false;
                        associazioneOriginale = null;
                        if (grdCategorieOggetti.Rows.Count > 0)
                            ClsWinFormGriglie.MoveCursorToPrevRow(grdCategorieOggetti);
                        grdCategorieOggetti.CancelEdit();
                    }
                    catch (Exception)
                    {
                    }
                }

                #endregion
            }
        }

        //Cambio eventuale documento per visualizzare righe di dettaglio
        private void grdCategorieOggetti_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            // Each move to another header row reloads the detail grid for it; a null current row
            // leaves the detail grid unbound.
            LoadGrigliaCampi(e.CurrentRow);
        }

        private void grdCategorieOggetti_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            // Any finished cell edit counts as a change, even if the value did not actually
            // change, so the next row change prompts.
            IsModified = true;
        }

        private void grdCategorieOggetti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // For a row already saved, key cells stay locked and a snapshot is taken before the
            // first edit; new rows, marked IsNew by an empty company cell, allow every column.
            if (!ValorizzaByRecordGriglia(grdCategorieOggetti.CurrentRow).IsNew)
            {
                //Rende non editabili le colonne Categoria, Registro e Serie se la riga non e' una nuova riga ma una riga esistente
                if (e.Column.Name == "CodCategoria" | e.Column.Name == "Registro" | e.Column.Name == "Serie")
                    e.Cancel = true;
                // The snapshot is taken once and kept until save, discard or reload, so after
                // several edits it still holds the values from before the first one.
                if (associazioneOriginale == null)
                {
                    associazioneOriginale = ValorizzaByRecordGriglia(grdCategorieOggetti.CurrentRow);
                }
            }
        }

        /// <summary>
        /// Runs when the user leaves a detail row. Both a category field and a business field must
        /// be filled in; otherwise the row is let go without validating or saving.
        /// </summary>
        private void grdCampi_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                ClsCorpoAssociazioneCategoriaGestionale bus_Corpo = ValorizzaCampiByRecordGriglia(e.Row);
                if (bus_Corpo.CodiceCampoBed != null && bus_Corpo.NomeCampoBus != string.Empty)//Entro solo se entrambi i campi hanno valore
                {
                    e.Row.ErrorText = string.Empty;
                    // Validation errors cancel the move, so the row stays current unless the user
                    // chooses to reload it.
                    e.Cancel = !ValidaRigaCampi(e.Row);
                    if (e.Cancel)
                    {
                        #region Se il dato non e' OK si chiede se effettuare ulteriori modifiche oppure ripristinare il database al precedente salvataggio con LoadGrigliaCampi
                        // Retry reloads the detail rows from the database, dropping the bad edits,
                        // and sends Escape to leave edit mode; any other answer keeps the row open
                        // for changes.
                        ClsGestioneMessaggi.DialogResultBF dialogResult = clsMessaggioCustom.show(clsErrori.enumTipoErrore.DATI_NON_VALIDI_ANNULLA_RIGA, MessageBoxButtonsBF.RetryCancel);
                        if (dialogResult == ClsGestioneMessaggi.DialogResultBF.Retry)
                        {
                            LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);//Ho premuto Retry e quindi ricarico la collection con il database
                            grdCampi.Refresh();
                            IsModifiedCampi = false;
                            SendKeys.Send("{ESC}");
                            return;
                        }

                        #endregion
                    }
                    else
                    {
                        // A valid row is saved at once; after a successful save the flag is
                        // cleared and Escape ends the grid's edit state. A failed save leaves the
                        // flag set.
                        if (SalvaCampi(e.Row))
                        {
                            IsModifiedCampi = false;
                            SendKeys.Send("{ESC}");
                        }
                    }
                }
            }
            catch (Exception )
            {
            }
        }

        /// <summary>
        /// Returns true when nothing was edited or all checks pass; returns false on a repeated
        /// category field, on a ValidaDati failure, or when an exception occurs.
        /// </summary>
        private bool ValidaRigaCampi(GridViewRowInfo Row)
        {
            NomeMetodo = "ValidaRigaCampi";
            bool bRitorno = true;
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (IsModifiedCampi)
                {
                    string sTmp = string.Empty;
                    ClsCorpoAssociazioneCategoriaGestionale bus_Corpo = ValorizzaCampiByRecordGriglia(Row);
                    #region Controlli su grid:Non puo esserci un codice legacy ripetuto e un campo business ripetuto, ossia non posso associare piu campi business ad un campo legacy
                    // Compares the row's category field with every other detail row as text. For
                    // example, if row 2 is set to field 5 and row 0 already holds 5, an error is
                    // shown and false is returned; an exception such as a null cell in another row
                    // also ends in false.
                    for (int i = 0; i < grdCampi.Rows.Count; i++)//Leggo solo le righe visualizzate
                    {
                        if (i != Row.Index)
                        {
                            if (bus_Corpo.CodiceCampoBed.ToString() == grdCampi.MasterGridViewInfo.Rows[i].Cells["CodiceCampoBed"].Value.ToString())
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.CAMPO_CATEGORIA_GIA_PRESENTE, Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
                                return false;
                            }
                        }
                    }
                    #endregion
                    string ms = "";
                    // The sender is set before ValidaDati, which receives the message text by
                    // reference.
                    bus_Corpo.senderPerGestore = this;
                    bRitorno = bus_Corpo.ValidaDati(true, ref ms);
                }
            }
            catch (Exception)
            {
                bRitorno= false;
            }
            return bRitorno;
        }

        private void grdCampi_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            IsModifiedCampi = true;
        }

        #endregion


        #region Routine Salva
        /// <summary>
        /// Salvo l'associazione categoria oggetti tabella gestionale
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        private bool SalvaTabella(GridViewRowInfo riga)
        {
            // Saves one header row. New rows get the next progressive number and are inserted;
            // existing rows are updated against the snapshot of their original values. A null row
            // counts as success.
            NomeMetodo = "Salva";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (riga != null)
                {
                    ClsTestaAssociazioneCategoriaGestionale corrRec = ValorizzaByRecordGriglia(riga);
                    // IsNew comes from ValorizzaByRecordGriglia, which sets it when the company
                    // cell is empty.
                    if (corrRec.IsNew)
                    {
                        if (corrRec.ValidaDati())
                        {
                            int intProgressivo = -1;
                            // The progressive number is computed per company and object; if it
                            // cannot be found, an error is shown and nothing is inserted.
                            if (ClsTestaAssociazioneCategoriaGestionale.TrovaNextProgressivo(corrRec.AziendaBusiness, corrRec.CodOggetto, out intProgressivo))
                            {
                                corrRec.ProgressivoTipo = intProgressivo;
                            }
                            else
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.IMPOSSIBILE_RECUPERARE_CODICE_PROGRESSIVO, Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
                                return false;
                            }

                            // After the insert the flag and the snapshot are cleared and Escape
                            // ends the grid's edit state.
                            corrRec.Insert();
                            IsModified = false;
                            associazioneOriginale = null;
                            SendKeys.Send("{ESC}");
                            // Writing the company and progressive number back into the row makes
                            // the next ValorizzaByRecordGriglia call see a saved row, so later
                            // edits lock the key columns and save by update.
                            riga.Cells["AziendaBusiness"].Value = corrRec.AziendaBusiness;
                            riga.Cells["ProgressivoTipo"].Value = corrRec.ProgressivoTipo;
                            // Detail rows are locked after a header insert; LoadGridCategoria or
                            // LoadGrigliaCampi unlock them again.
                            grdCampi.ReadOnly = true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else
                    {
                        if (corrRec.ValidaDati())
                        {
                            // The snapshot lets the update find the stored record by its original
                            // key values; it is null if the row was never edited.
                            corrRec.Update(associazioneOriginale);
                            associazioneOriginale = null;
                            IsModified = false;
                        }
                        else
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception Err)
            {
                // Any exception while saving is reported with its message and returns false, so
                // callers keep the row open.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo, clsErrori.enumTipoErrore.IMPOSSIBILE_SALVARE_CAMBIAMENTI,Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio,new string[]{ Err.Message});
                return false;
            }
        }

        /// <summary>
        /// Saves one detail row by insert or update, depending on IsNew, after ValidaDati accepts
        /// it; a null row counts as success, and validation errors or exceptions return false.
        /// </summary>
        private bool SalvaCampi(GridViewRowInfo riga)
        {
            NomeMetodo = "SalvaCampi";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            string sErr = "";
            try
            {
                if (riga != null)
                {
                    ClsCorpoAssociazioneCategoriaGestionale corrRec = ValorizzaCampiByRecordGriglia(riga);
                    // Set before ValidaDati, as in ValidaRigaCampi.
                    corrRec.senderPerGestore = this;
                    if (corrRec.IsNew)
                    {
                        if (corrRec.ValidaDati(true,ref sErr))//Verifico che nella riga sia tutto a posto
                        {
                            corrRec.Insert();
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else
                    {
                        if (corrRec.ValidaDati(true,ref sErr))
                        {
                            corrRec.Update();
                        }
                        else
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo, Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                return false;
            }
        }

        #endregion

        #region Eliminazione righe

        /// <summary>
        /// Deletes every selected header row after one confirmation, then reloads the rows while
        /// keeping the existing columns.
        /// </summary>
        private void EliminaRigheTabella()
        {
            NomeMetodo = "EliminaRigheTabella";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection rowDaEliminare = grdCategorieOggetti.SelectedRows;
                int Num = rowDaEliminare.Count;
                // The count goes into the question; for 3 selected rows it reads "Sei sicuro di
                // voler eliminare le 3 righe selezionate? ".
                string Msg = "Sei sicuro di voler eliminare le " + Num + " righe selezionate? ";

                // With no rows selected no prompt appears and nothing is deleted.
                if (Num > 0 && (clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ELIMINA_RIGA_SEG_MSG, Msg) == ClsGestioneMessaggi.DialogResultBF.OK))
                {
                    foreach (GridViewRowInfo riga in rowDaEliminare)
                    {
                        // Each row is turned back into a business object so Delete receives its
                        // full key.
                        ClsTestaAssociazioneCategoriaGestionale rec = ValorizzaByRecordGriglia(riga);
                        if (rec != null)
                        {
                            rec.Delete();
                        }
                    }
                    // False keeps the columns because company and object have not changed.
                    LoadGridCategoria(false);
                }
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
            }
        }

        /// <summary>
        /// Cancello riga campo associazione categorie 
        /// </summary>
        private void EliminaRigheCampi()
        {
            // Deletes the selected detail rows after confirmation, then reloads the details of the
            // current header row.
            NomeMetodo = "EliminaRigheCampi";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection rowDaEliminare = grdCampi.SelectedRows;
                int NumRighe = rowDaEliminare.Count;
                string Msg = "Sei sicuro di voler eliminare le " + NumRighe + " righe campi selezionate? ";

                if (NumRighe > 0 && (clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ELIMINA_RIGA_SEG_MSG, Msg) == ClsGestioneMessaggi.DialogResultBF.OK))
                {
                    foreach (GridViewRowInfo riga in rowDaEliminare)
                    {
                        ClsCorpoAssociazioneCategoriaGestionale rec = ValorizzaCampiByRecordGriglia(riga);
                        if (rec != null)
                        {
                            rec.Delete();
                        }
                    }
                    LoadGrigliaCampi(grdCategorieOggetti.CurrentRow);
                }
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
            }
        }

        #endregion

        #region Overloading metodi di Classe per ValorizzaRecordByRow

        /// <summary>
        /// Builds a header business object from a grid row. Returns null for a null row or one with
        /// no cells. Each field starts from a default and is replaced by the cell value when the
        /// cell is not null.
        /// </summary>
        private ClsTestaAssociazioneCategoriaGestionale ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
            NomeMetodo = "ValorizzaByRecordGriglia";
          string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            // Created before the try, so the catch can return it with whatever fields were filled
            // before an exception.
            ClsTestaAssociazioneCategoriaGestionale bus_Testa = new ClsTestaAssociazioneCategoriaGestionale(this);
            try
            {
                if (riga == null) return null;
                if(riga.Cells.Count == 0)return null;
                #region campi testata associazione

                bus_Testa.AziendaBusiness = string.Empty;
                bus_Testa.CodOggetto = string.Empty;

                bus_Testa.ArchiviazioneAutomatica = false;
                // Registro and Serie default to "*", the same value DefaultValuesNeeded writes
                // into new rows.
                bus_Testa.Registro = "*";
                bus_Testa.Serie = "*";
                bus_Testa.ArchiviazioneConBarcode = false;
                bus_Testa.CodCategoria = 0;
                bus_Testa.FascicoloAutomatico = false;
                bus_Testa.TabellaGestionale = string.Empty;
                bus_Testa.ProgressivoTipo = 0;
                bus_Testa.TipologiaOggetto = string.Empty;
                bus_Testa.wmt_Codice = null;
                bus_Testa.FiltroWhere = string.Empty;
                bus_Testa.FascicoliAutomaticiContabilizzazione = false;
                bus_Testa.ArchiviazioneAutomaticaMassiva = false;

                // An empty company cell marks an unsaved row: the company comes from the combo and
                // IsNew is set, which SalvaTabella and CellBeginEdit both rely on.
                if (riga.Cells["AziendaBusiness"].Value != null) 
                    bus_Testa.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                else
                {
                    bus_Testa.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();
                    bus_Testa.IsNew = true;
                }
                // An empty object cell is filled from the combo and written back into the row, so
                // the cell is set from then on.
                if (riga.Cells["CodOggetto"].Value != null)
                    bus_Testa.CodOggetto = riga.Cells["CodOggetto"].Value.ToString();
                else
                {
                    bus_Testa.CodOggetto = cmbOggettiBusiness.SelectedValue.ToString();
                    riga.Cells["CodOggetto"].Value = bus_Testa.CodOggetto;
                }
                if (riga.Cells["ArchiviazioneAutomatica"].Value != null)
                    bus_Testa.ArchiviazioneAutomatica = Convert.ToBoolean(riga.Cells["ArchiviazioneAutomatica"].Value);
                if (riga.Cells["ArchiviazioneAutomaticaMassiva"].Value != null)
                    bus_Testa.ArchiviazioneAutomaticaMassiva = Convert.ToBoolean(riga.Cells["ArchiviazioneAutomaticaMassiva"].Value);
                if (riga.Cells["Registro"].Value != null)
                    bus_Testa.Registro = riga.Cells["Registro"].Value.ToString();
                if (riga.Cells["Serie"].Value != null)
                    bus_Testa.Serie = riga.Cells["Serie"].Value.ToString();
                if (riga.Cells["ArchiviazioneConBarcode"].Value != null)
                    bus_Testa.ArchiviazioneConBarcode = Convert.ToBoolean(riga.Cells["ArchiviazioneConBarcode"].Value);
                if (riga.Cells["CodCategoria"].Value != null)
                    bus_Testa.CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value);

                if (riga.Cells["FiltroWhere"].Value != null)
                    bus_Testa.FiltroWhere = riga.Cells["FiltroWhere"].Value.ToString();

                if (riga.Cells["wmt_Codice"].Value != null)
                {
                    int iWfCodice = 0;
                    // A workflow value that does not parse as an int leaves wmt_Codice null.
                    if (Int32.TryParse(riga.Cells["wmt_Codice"].Value.ToString(), out iWfCodice))
                        bus_Testa.wmt_Codice = iWfCodice;
                }
                if (riga.Cells["FascicoloAutomatico"].Value != null)
                    bus_Testa.FascicoloAutomatico = Convert.ToBoolean(riga.Cells["FascicoloAutomatico"].Value);
                if (riga.Cells["FascicoliAutomaticiContabilizzazione"].Value != null)
                    bus_Testa.FascicoliAutomaticiContabilizzazione = Convert.ToBoolean(riga.Cells["FascicoliAutomaticiContabilizzazione"].Value);
                // With no table chosen, the object's default table is looked up by the object code
                // just set.
                if (riga.Cells["TabellaGestionale"].Value != null)
                    bus_Testa.TabellaGestionale = riga.Cells["TabellaGestionale"].Value.ToString();
                else
                {
                    ClsBusOggetti b=ClsBusOggetti.GetByPK(bus_Testa.CodOggetto);
                    bus_Testa.TabellaGestionale = b.TabellaGestionale;
                }
                // A saved row carries the progressive number given at insert; a new row keeps 0
                // until SalvaTabella assigns one.
                if (riga.Cells["ProgressivoTipo"].Value != null)
                    bus_Testa.ProgressivoTipo = Convert.ToInt32(riga.Cells["ProgressivoTipo"].Value);
                if (riga.Cells["TipologiaOggetto"].Value != null)
                    bus_Testa.TipologiaOggetto = riga.Cells["TipologiaOggetto"].Value.ToString();

                #endregion

                return bus_Testa;
            }
            catch
            {
                // On an exception the partly filled object is returned instead of null, so callers
                // always get an instance for a non-empty row.
                return bus_Testa;
            }
        }

        /// <summary>
        /// Valorizzo uno alla volta tutte le colonne della riga campi
        /// </summary>
        /// <param name="riga"></param>
        private ClsCorpoAssociazioneCategoriaGestionale ValorizzaCampiByRecordGriglia(GridViewRowInfo riga)
        {
            // Builds a detail business object from a grid row. Values missing from the row are
            // taken from the combos or from the header grid's current row, so a new detail row
            // inherits its header's key.
            NomeMetodo = "ValorizzaCampiByRecordGriglia";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            ClsCorpoAssociazioneCategoriaGestionale bus_Corpo = new ClsCorpoAssociazioneCategoriaGestionale();
            try
            {
                // Unlike the header version, a null row gives an empty object rather than null.
                if (riga == null) return bus_Corpo;
                #region campi associazione

                bus_Corpo.AziendaBusiness = string.Empty;
                // A missing company or object cell marks the row as new and takes the value from
                // the combo.
                if (riga.Cells["AziendaBusiness"] != null && riga.Cells["AziendaBusiness"].Value != null) //Non e' una riga di nuovo inserimento
                    bus_Corpo.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                else
                {
                    bus_Corpo.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();
                    bus_Corpo.IsNew = true;
                }
                bus_Corpo.CodOggetto = string.Empty;
                if (riga.Cells["CodOggetto"] != null && riga.Cells["CodOggetto"].Value != null) //Non e' una riga di nuovo inserimento
                    bus_Corpo.CodOggetto = riga.Cells["CodOggetto"].Value.ToString();
                else
                {
                    bus_Corpo.CodOggetto = cmbOggettiBusiness.SelectedValue.ToString();
                    bus_Corpo.IsNew = true;
                }
                bus_Corpo.CodiceCampoBed = null;
                if (riga.Cells["CodiceCampoBed"].Value != null)
                    bus_Corpo.CodiceCampoBed = Convert.ToInt32( riga.Cells["CodiceCampoBed"].Value.ToString());

                bus_Corpo.NomeCampoBus = null;
                if (riga.Cells["NomeCampoBus"].Value != null)
                    bus_Corpo.NomeCampoBus = riga.Cells["NomeCampoBus"].Value.ToString();

                bus_Corpo.CodCategoria = null;
                if (riga.Cells["CodCategoria"] != null && riga.Cells["CodCategoria"].Value != null)//Non e' una riga di nuovo inserimento
                    bus_Corpo.CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value.ToString());
                else
                {
                    //Prendo le informazioni dalla sovrastante Grid di TESTATA SELEZIONATA
                    int iCodCateg = 0;
                    // Category comes from the current header row; a value that does not parse
                    // leaves CodCategoria null.
                    if (Int32.TryParse(grdCategorieOggetti.CurrentRow.Cells["CodCategoria"].Value.ToString(), out iCodCateg))
                        bus_Corpo.CodCategoria = iCodCateg;
                }
                bus_Corpo.ProgressivoTipo = null;
                if (riga.Cells["ProgressivoTipo"] != null && riga.Cells["ProgressivoTipo"].Value != null)//Non e' una riga di nuovo inserimento
                    bus_Corpo.ProgressivoTipo = Convert.ToInt32(riga.Cells["ProgressivoTipo"].Value);
                else
                {
                    // For example, with a header row of category 12, progressive 3 and series "*",
                    // a new detail row gets 12, 3 and "*" for these fields.
                    bus_Corpo.ProgressivoTipo = Convert.ToInt32(grdCategorieOggetti.CurrentRow.Cells["ProgressivoTipo"].Value);
                }
                bus_Corpo.Registro = "*";
                if (riga.Cells["Registro"] != null && riga.Cells["Registro"].Value != null)//Non e' una riga di nuovo inserimento
                    bus_Corpo.Registro = riga.Cells["Registro"].Value.ToString();
                else
                {
                    bus_Corpo.Registro = grdCategorieOggetti.CurrentRow.Cells["Registro"].Value.ToString();
                }
                bus_Corpo.Serie = "*";
                if (riga.Cells["Serie"] != null && riga.Cells["Serie"].Value != null)//Non e' una riga di nuovo inserimento
                    bus_Corpo.Serie = riga.Cells["Serie"].Value.ToString();
                else
                {
                    bus_Corpo.Serie = grdCategorieOggetti.CurrentRow.Cells["Serie"].Value.ToString();
                }
                // Default filter is a single space; the duplication routine passes the same " "
                // value.
                bus_Corpo.FiltroWhere = " ";
                if (riga.Cells["FiltroWhere"] != null && riga.Cells["FiltroWhere"].Value != null)//Non e' una riga di nuovo inserimento
                    bus_Corpo.FiltroWhere = riga.Cells["FiltroWhere"].Value.ToString();
                else
                {
                    bus_Corpo.FiltroWhere = grdCategorieOggetti.CurrentRow.Cells["FiltroWhere"].Value.ToString();
                }
                
                #endregion

                return bus_Corpo;
            }
            catch
            {
                // On an exception the partly filled object is returned, so the caller still gets
                // the fields read so far.
                return bus_Corpo;
            }
        }

        #endregion

        #region Menu

        private void radAggiornaDatiCategoriaConDatiGest_Click(object sender, EventArgs e)
        {
        }

        private void radbtnDuplicaAssociazCategorieOggetti_Click(object sender, EventArgs e)
        {
            // Runs category duplication for the selected header row; the boolean result is not
            // used here.
            DuplicaAssocCategOgg();
        }

        private void radMenuItem9_Click(object sender, EventArgs e)
        {
            // False checks only the selected header row and its detail rows.
            CheckCorrettezzaManuale(false);
        }

        private void radControllaCorrettezzaTutteLeAssociazioni_Click(object sender, EventArgs e)
        {
            // True checks every header row of the selected company and object.
            CheckCorrettezzaManuale(true);
        }

        private void radMenuEsci_Click(object sender, EventArgs e)
        {
            #region Se il dato e' da salvare si chiede se effettuare operazione

            // Closes only when either grid has pending edits and the user answers Yes to leaving
            // without saving.
            if (IsModifiedCampi | IsModified)
            {
                clsErrori.enumTipoErrore tipoErr = clsErrori.enumTipoErrore.MODIFICATO_USCIRE_SENZA_SALVARE;
                ClsGestioneMessaggi.DialogResultBF dialogResult = clsMessaggioCustom.show(tipoErr, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo);
                if (dialogResult == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    this.Close();
                }
            }
            #endregion
        }

        private void radDuplicaAssociazioniOggettiTraAziende_Click(object sender, EventArgs e)
        {
            // Copies the current object's associations from the selected company to another
            // company.
            DuplicaAssocOggettoAziende();
        }

        private void radbtnDuplicaImpostazTuttiOggettiTraAziende_Click(object sender, EventArgs e)
        {
            // Copies associations from the selected company to another company without passing an
            // object code.
            DuplicaTutteImpostazioniTraAziende();
        }

        private void radEliminaRiga_Click(object sender, EventArgs e)
        {
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                #region Sono sulla grid dei campi oppure su quella delle associazioni categorie-oggetti
                // The grid holding focus picks the target: the detail grid only when it is the
                // active control, otherwise the header grid, even if focus is on a combo.
                if (this.ActiveControl.Name == grdCampi.Name)
                {
                    EliminaRigheCampi();
                }
                else
                {
                    EliminaRigheTabella();
                }
                #endregion
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
            }
        }

        private void radMenuItem1_Click(object sender, EventArgs e)
        {
            // Salva records its result in bEsitoSalva, and the form closes only after a successful
            // save.
            Salva();
            if (bEsitoSalva)
                this.Close();
        }

        private void radMenuItem3_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void radMenuItem2_Click(object sender, EventArgs e)
        {
            // Starts a new row in the focused grid by moving to its last row and editing its first
            // cell; the designer places both grids' new-row line at the bottom.
            NomeMetodo = "btnNuovaRiga_Click";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                #region Sono sulla grid dei campi associazioni categorie-gestionale
                if (this.ActiveControl.Name == grdCampi.Name)
                {
                    ClsWinFormGriglie.MoveCursorToLastRow(grdCampi);
                    grdCampi.CurrentRow.Cells[0].BeginEdit();
                }
                else
                {
                    ClsWinFormGriglie.MoveCursorToLastRow(grdCategorieOggetti);
                    grdCategorieOggetti.CurrentRow.Cells[0].BeginEdit();
                }
                #endregion
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
            }
        }

        /// <summary>
        /// Saves the current row of the focused grid and leaves the outcome in bEsitoSalva for
        /// radMenuItem1_Click.
        /// </summary>
        private void Salva()
        {
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                #region Sono sulla grid dei campi oppure su quella delle associazioni categorie-oggetti
                // Reset before saving, so an exception leaves it false and save-and-close does not
                // close the form.
                bEsitoSalva = false;
                if (this.ActiveControl.Name == grdCampi.Name)
                {
                    // EndEdit commits the cell being edited so its value is read by the save.
                    grdCampi.EndEdit();
                    bEsitoSalva = SalvaCampi(grdCampi.CurrentRow);
                }
                else
                {
                    grdCategorieOggetti.EndEdit();
                    bEsitoSalva = SalvaTabella(grdCategorieOggetti.CurrentRow);
                    
                }
                #endregion
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
            }
        }

        private bool DuplicaAssocCategOgg()
        {
            // Copies the selected header row's association to a category chosen in Frm_Seleziona,
            // with new series and register. Returns true when done or cancelled and false only on
            // an exception.
            NomeMetodo = "DuplicaAssocCategOgg";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Without a company name there is nothing to copy from, so an error is shown
                // instead.
                if (cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.NUESSUNA_RIGA_SELEZIONATA,Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
                }
                else
                {
                    Frm_Seleziona frmPadre = new Frm_Seleziona();
                    frmPadre.SetProvenienza(Utility.ClsStrutture.enumProvenienzaFormSeleziona.selezionaCategoria);

                    string sCodice = string.Empty;

                    // Defaults used when the grid is empty: category 0, progressive -1, empty
                    // table, series and register "*", and no workflow.
                    int CodCategoriaPartenza = 0;
                    int Prog = -1;
                    string sTabellaGestionale = string.Empty;
                    string sSerie = "*";
                    string sRegistro = "*";
                    int? wmt_Codice=null;

                    // Source values come from the first selected row; Registro and Serie keep "*"
                    // when their cells are null.
                    if (grdCategorieOggetti.Rows.Count > 0)
                    {
                        CodCategoriaPartenza = Convert.ToInt32(grdCategorieOggetti.SelectedRows[0].Cells["CodCategoria"].Value);
                        Prog = Convert.ToInt32(grdCategorieOggetti.SelectedRows[0].Cells["ProgressivoTipo"].Value);
                        sTabellaGestionale = grdCategorieOggetti.SelectedRows[0].Cells["TabellaGestionale"].Value.ToString();
                        if (grdCategorieOggetti.SelectedRows[0].Cells["Registro"].Value != null)
                            sRegistro = grdCategorieOggetti.SelectedRows[0].Cells["Registro"].Value.ToString();
                        if (grdCategorieOggetti.SelectedRows[0].Cells["Serie"].Value != null)
                            sSerie = grdCategorieOggetti.SelectedRows[0].Cells["Serie"].Value.ToString();
                    }

                    frmPadre.codiceOggetto =cmbOggettiBusiness.SelectedValue.ToString();
                    string OldAziendaBusiness = ClsFramework.AziendaBusiness;

                    // For PRIMA_NOTA the global company is switched to the combo's company while
                    // the dialog is open; the previous value is restored before each normal
                    // return.
                    if (frmPadre.codiceOggetto == "PRIMA_NOTA")
                        ClsFramework.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();

                    frmPadre.ShowDialog();

                    sCodice = frmPadre.itemSelezionato;
                    string sSerieNuova = frmPadre.serie;
                    string sRegistroNuovo = frmPadre.registro;
                    // All three results empty means the dialog was left without a choice, so
                    // nothing is copied.
                    if (sSerieNuova == string.Empty && sRegistroNuovo == string.Empty && sCodice == string.Empty)
                    {
                        ClsFramework.AziendaBusiness = OldAziendaBusiness;
                        frmPadre.Dispose();
                        return true;//Ho premuto ESC
                    }

                    // Duplication runs only when a category was chosen and the dialog set
                    // bProcedi.
                    if (sCodice != null && frmPadre.bProcedi)
                    {
                        string sMsg = "Duplicazione terminata.";
                        // The copy gets filter " " and the workflow value null, since wmt_Codice
                        // is never assigned above.
                        if (!ClsTestaAssociazioneCategoriaGestionale.DuplicaAssociazioneCategorieOggetto(CodCategoriaPartenza, cmbAziendeBusiness.SelectedValue.ToString(), cmbOggettiBusiness.SelectedValue.ToString(), sSerie, sRegistro, sCodice, Prog, sTabellaGestionale, sSerieNuova, sRegistroNuovo," ",wmt_Codice))
                        {
                            sMsg += " con errore. Duplicazione non effettuata";
                        }
                        else
                        {
                            // On success the rows are reloaded with the current columns so the new
                            // association appears.
                            LoadGridCategoria(false);
                        }
                        // The result is shown as an information message, either "Duplicazione
                        // terminata." or that text followed by " con errore. Duplicazione non
                        // effettuata".
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,sMsg,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                    }

                    ClsFramework.AziendaBusiness = OldAziendaBusiness;
                    frmPadre.Dispose();
                }
                return true;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                return false;
            }

        
        }

        private void DuplicaAssocOggettoAziende()
        {
            // Copies the current object's associations from the combo's company to a target
            // company chosen in Frm_Seleziona, after a confirmation.
            NomeMetodo = "DuplicaAssocOggettoAziende";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbAziendeBusiness.Text.Trim().Equals(string.Empty))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.NUESSUNA_RIGA_SELEZIONATA,Utility.ClsStrutture.enumTipoErrore.ErroreApplcativo);
                }
                else
                {
                    string OldAziendaBusiness = ClsFramework.AziendaBusiness;
                    // The global company is switched to the source for the dialog and restored on
                    // each normal exit.
                    ClsFramework.AziendaBusiness = cmbAziendeBusiness.SelectedValue.ToString();

                    Frm_Seleziona frmPadre = new Frm_Seleziona();
                    frmPadre.SetProvenienza(Utility.ClsStrutture.enumProvenienzaFormSeleziona.selezionaAziendaBusiness);
                    string sAziendeBusinessPartenza = cmbAziendeBusiness.SelectedValue.ToString();
                    // The source company is passed to the dialog as the starting item.
                    frmPadre.itemPartenza = sAziendeBusinessPartenza;//Imposto l'azienda di partenza
                    string sCodice = string.Empty;
                    frmPadre.ShowDialog();
                    sCodice = frmPadre.itemSelezionato;
                    // A null result means the dialog was cancelled: the global company is restored
                    // and the dialog released.
                    if (sCodice == null)
                    {
                        ClsFramework.AziendaBusiness = OldAziendaBusiness;
                        frmPadre.Dispose();
                        return;
                    }

                    // An empty result skips the copy but still restores the global company and
                    // disposes the dialog below.
                    if (sCodice != string.Empty)
                    {
                        string sMessaggio = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONFERMA_DUPLICAZIONE_ASSOCIAZIONE_OGGETTO_AZIENDE, cmbOggettiBusiness.SelectedItem.Text);
                        // The OK/Cancel prompt takes its wording from the CONFERMA_DUPLICAZIONE
                        // message filled with the object's display text.
                        if (clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ELIMINA_RIGA_SEG_MSG, sMessaggio) == ClsGestioneMessaggi.DialogResultBF.OK)
                        {
                            frmPadre.itemPartenza = sAziendeBusinessPartenza;//Imposto l'azienda di partenza
                            // Copies from the source company to the chosen one for the selected
                            // object; the grid keeps showing the source company and is not
                            // reloaded.
                            if (!ClsTestaAssociazioneCategoriaGestionale.DuplicaAssociazioniOggettoAziende(sAziendeBusinessPartenza, sCodice, cmbOggettiBusiness.SelectedValue.ToString()))
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.IMPOSSIBILE_COPIARE_ASS_CAT_OGG_AZIENDE,Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                            }
                            else
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.DUPLICAZIONE_ASSOCIAZIONE_CAT_OGGETTO_TERMINATA,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                            }
                        }
                    }
                    ClsFramework.AziendaBusiness = OldAziendaBusiness;
                    frmPadre.Dispose();
                }
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,"Si è verificata la seguente eccezione nella routine di lancio duplicazione categoria e oggetti tra aziende:" + Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
            }
        }

        private bool DuplicaTutteImpostazioniTraAziende()
        {
            // Copies associations from the combo's company to a chosen target company, passing
            // only the two companies to DuplicaAssociazioneTraAziende. Returns false when no
            // company is selected or an exception occurs.
            NomeMetodo = "DuplicaTutteImpostazioniTraAziende";
            string sMetodo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbAziendeBusiness.Text.Equals(string.Empty))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.NUESSUNA_RIGA_SELEZIONATA,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                }
                else
                {
                    Frm_Seleziona frmPadre = new Frm_Seleziona();
                    frmPadre.SetProvenienza(Utility.ClsStrutture.enumProvenienzaFormSeleziona.selezionaAziendaBusiness);
                    string sAziendeBusinessPartenza=cmbAziendeBusiness.SelectedValue.ToString();
                    frmPadre.itemPartenza = sAziendeBusinessPartenza;//Imposto l'azienda di partenza
                    string sCodice = string.Empty;
                    frmPadre.ShowDialog();
                    sCodice = frmPadre.itemSelezionato;
                    // A null selection means the dialog was cancelled and the method returns true
                    // at once.
                    if (sCodice == null)
                    {
                        return true;
                    }

                    if (sCodice != string.Empty)
                    {
                        string sMessaggio = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONFERMA_DUPLICAZIONE_ASSOCIAZIONE_OGGETTO_AZIENDE, cmbOggettiBusiness.SelectedItem.Text);
                        if (clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ELIMINA_RIGA_SEG_MSG, sMessaggio) == ClsGestioneMessaggi.DialogResultBF.OK)
                        {
                            // Only the two companies are passed, with no object code, unlike
                            // DuplicaAssocOggettoAziende.
                            if (!ClsTestaAssociazioneCategoriaGestionale.DuplicaAssociazioneTraAziende(sAziendeBusinessPartenza, sCodice))
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.IMPOSSIBILE_COPIARE_ASS_CAT_OGG_AZIENDE,Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                            }
                            else
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.DUPLICAZIONE_ASSOCIAZIONE_CAT_OGGETTO_TERMINATA,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                            }
                        }
                    }
                    frmPadre.Dispose();
                    return true;
                }
                return false;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,"Si è verificata la seguente eccezione nella routine di lancio duplicazione tutte le impostazioni tra aziende:" + Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                return false;
            }
        }
 
        #endregion Fine Men

        /// <summary>
        /// Runs CheckCorrettezzaAssociazione and reports the result: an OK message on success, a KO
        /// dialog offering the log when validation errors were found, and false without a dialog
        /// when the check failed for another reason.
        /// </summary>
        private bool CheckCorrettezzaManuale(bool bControlloGenerale)
        {
            string sTmp = "CheckCorrettezzaManuale";
            string sMetodo = GetChiamante(NomeClasse, sTmp);
            try
            {
                bool bEccezioniGenerali;
                // bEccezioniGenerali separates validation errors from a check that could not run,
                // such as edit mode, log failure or an exception, whose messages have already been
                // shown.
                if (!CheckCorrettezzaAssociazione(bControlloGenerale,out bEccezioniGenerali))
                {
                    if (bEccezioniGenerali)
                    {
                        ClsGestioneMessaggi.DialogResultBF dr;
                        // The general check offers Retry/Cancel; the single-row check asks Yes/No
                        // using the category and object of the first selected header row.
                        if (bControlloGenerale)
                            dr = clsMessaggioCustom.show(clsErrori.enumTipoErrore.CHECK_CORRETTEZZA_ASSOCIAZIONE_GENERALE_KO_MSG, ClsGestioneMessaggi.MessageBoxButtonsBF.RetryCancel);
                        else
                            dr = clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CHECK_CORRETTEZZA_ASSOCIAZIONE_SINGOLA_KO_MSG,
                                                                                 ((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["CodCategoria"].Value.ToString(),
                                                                                 ((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["CodOggetto"].Value.ToString());

                        // Retry opens the log file so the user can read the errors written by the
                        // check.
                        if (dr == ClsGestioneMessaggi.DialogResultBF.Retry)
                        {
                            frm_VisualizzaFile frmStatoFile = new frm_VisualizzaFile(GestoreFiles.ClsGestoreFiles.GetLogFilePath());
                            frmStatoFile.Show();
                        }
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    if (bControlloGenerale)
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.CHECK_CORRETTEZZA_ASSOCIAZIONE_GENERALE_OK,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                    else
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.CHECK_CORRETTEZZA_ASSOCIAZIONE_SINGOLA_OK_MSG,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione,((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["CodCategoria"].Value.ToString(),((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["CodOggetto"].Value.ToString());
                }

                return true;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,"Si è verificata la seguente eccezione nella routine di check manuale correttezza associazione tra campi categorie - campi del gestionale: " + Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                return false;
            }
        }

        /// <summary>
        /// Se bControlloGenerale = true allora effettuo il controllo generale, cioe quello per tutte le associazioni categorie oggetti campi sulla combo Azienda Business e Oggetto selezionati
        /// Se bControlloGenerale = false allora effettuo il controllo solo per Categoria, Progressivo, Serie, Registro e Filtro della riga selezionata
        /// L'esito dei controlli viene scritto nel log
        /// </summary>
        /// <param name="bControlloGenerale"></param>
        /// <returns></returns>
        private bool CheckCorrettezzaAssociazione(bool bControlloGenerale,out bool bEccezioniGenerali)
        {
            // Local working values; for a single-row check they receive the selected row's key
            // before the query.
            string sTmp = "CheckCorrettezzaAssociazione";
            string sMetodo = GetChiamante(NomeClasse, sTmp);
            string sAziendaBusinessSelezionata;
            string sCodOggettoSelezionato;
            string sSerie=string.Empty;
            string sRegistro = string.Empty; 
            string sFiltroWhere = string.Empty;
            int iCategSelezionata=0;
            int iProgressivoSelezionato=0;
            try
            {
                bEccezioniGenerali = false;
                // A grid still in edit mode may hold values not yet saved, so the check refuses to
                // run until editing ends.
                if (grdCategorieOggetti.IsInEditMode)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.USCIRE_DALLA_MODALITA_EDIT,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                    return false;
                }
                if (grdCampi.IsInEditMode)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.USCIRE_DALLA_MODALITA_EDIT,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                    return false;
                }

                sAziendaBusinessSelezionata = cmbAziendeBusiness.SelectedValue.ToString();
                sCodOggettoSelezionato = cmbOggettiBusiness.SelectedValue.ToString();

                string sTesto = "CONTROLLO CORRETTEZZA ASSOCIAZIONE CATEGORIA - OGGETTI GESTIONALE PER AZIENDA "+sAziendaBusinessSelezionata+"; OGGETTO "+sCodOggettoSelezionato;
                // The heading names company and object; if it cannot be written, the check stops
                // with a message and false.
                if (!ClsGestoreFiles.CustomLog(" " + sTesto + Environment.NewLine, true))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,clsErrori.enumTipoErrore.IMPOSSIBILE_SCRIVERE_SU_LOG,Utility.ClsStrutture.enumTipoErrore.ErroreConInformazione);
                    return false;
                }
                ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection collTest=null;
                // The general check loads every header of the company and object; the single check
                // loads only the row matching the selected row's progressive, category, series,
                // register and filter.
                if (bControlloGenerale)
                {
                    collTest = ClsTestaAssociazioneCategoriaGestionale.GetByAziendaCodOggetto(sAziendaBusinessSelezionata, sCodOggettoSelezionato);
                }
                else
                {
                    iProgressivoSelezionato = Convert.ToInt32(((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["ProgressivoTipo"].Value);
                    iCategSelezionata = Convert.ToInt32(((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["CodCategoria"].Value);
                    sSerie = ((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["Serie"].Value.ToString();
                    sRegistro = ((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["Registro"].Value.ToString();
                    sFiltroWhere = ((GridViewRowInfo)grdCategorieOggetti.SelectedRows[0]).Cells["FiltroWhere"].Value.ToString();
                    collTest = ClsTestaAssociazioneCategoriaGestionale.GetByProgressivo(sAziendaBusinessSelezionata, sCodOggettoSelezionato,iProgressivoSelezionato, iCategSelezionata,sSerie, sRegistro, sFiltroWhere);
                }

                // A null collection means nothing to check and counts as success, with
                // bEccezioniGenerali false.
                if (collTest == null)
                {
                    return true;
                }

                foreach (ClsTestaAssociazioneCategoriaGestionale rowTesta in collTest)
                {
                    // Detail rows are checked only under a valid header; an invalid header sets
                    // the error flag and its details are skipped.
                    if (rowTesta.ValidaDati())//Se riga di testa e' OK allora procedo a controllare i campi
                    {
                        CorpoAssociazioneCategoriaGestionale_Collection collCorpo = ClsCorpoAssociazioneCategoriaGestionale.GetByTestata(rowTesta.AziendaBusiness, rowTesta.CodOggetto, rowTesta.CodCategoria, rowTesta.ProgressivoTipo, rowTesta.Serie, rowTesta.Registro, rowTesta.FiltroWhere);

                        if (collCorpo != null)
                        {
                            ClsGestoreFiles.CustomLog(Environment.NewLine + "Controllo validazione campi:", false);
                            string sErrori = "";
                            foreach (ClsCorpoAssociazioneCategoriaGestionale rowCorpo in collCorpo)
                            {
                                 string tmp = "";
                                // Each invalid detail row adds its message to sErrori. For
                                // example, with two headers where the first has one bad field and
                                // the second fails ValidaDati, the log gets the first header's
                                // error, the flag becomes true and the method returns false.
                                if (!rowCorpo.ValidaDati(false,ref tmp))
                                {
                                    sErrori += Environment.NewLine + tmp;
                                    bEccezioniGenerali = true;
                                }
                            }
                            // Each header's detail block is closed in the log by a dashed
                            // separator, whether it had errors or not.
                            if (sErrori != "")
                            {
                                ClsGestoreFiles.CustomLog(sErrori, false);
                                ClsGestoreFiles.CustomLog(Environment.NewLine + "---------------------------------------" + Environment.NewLine, false);
                            }
                            else
                            {
                                ClsGestoreFiles.CustomLog("Controllo validazione campi correttamente effettuata.", false);
                                ClsGestoreFiles.CustomLog(Environment.NewLine + "---------------------------------------" + Environment.NewLine, false);
                            }
                        }
                    }
                    else
                    {
                        bEccezioniGenerali = true;
                    }
                }

                // With no errors a success line is written; if that write fails, true is returned
                // without the final separator.
                if (!bEccezioniGenerali)
                {
                    if (!ClsGestoreFiles.CustomLog("Associazione correttamente effettuata", false))
                    {
                        return true;
                    }
                    else
                    {
                        ClsGestoreFiles.CustomLog(Environment.NewLine + "---------------------------------------" + Environment.NewLine, false);
                    }
                }
                return !bEccezioniGenerali;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,sMetodo,"Si è verificata la seguente eccezione nella routine di check corretteza associazioni campi per le righe categorie - tipo oggetto: " + Err.ToString(),Utility.ClsStrutture.enumTipoErrore.ErroreApplicativoConMessaggio);
                // An exception is reported here and returns false with the flag cleared, so
                // CheckCorrettezzaManuale does not show its KO dialog.
                bEccezioniGenerali = false;
                return false;
            }
        }

        /// <summary>
        /// The designer wires the Esci menu item to this handler, so Esci closes the form at once
        /// without checking IsModified or IsModifiedCampi; FormClosed still saves the window size.
        /// </summary>
        private void radMenuEsci_Click_1(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
