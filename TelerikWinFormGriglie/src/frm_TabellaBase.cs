/*
 * Drives a Telerik form that defines the fields of a base table, either for a new table (name
 * typed in txtNomeTabellaBase, bIsNuovo true) or for an existing one chosen in cmbTabellaBase.
 * ReloadGrid binds grdTabellaBase to a copy of clsTabBase.CorpoTB and adds checkbox and combo
 * columns that mirror the hidden "S"/"N" string columns. Before every save, move or delete,
 * ValorizzaClasseTabellaBaseByInterfaccia reads the header controls and all grid rows back into
 * clsTabBase, so clsTabBase only reflects the grid right after that call. Cell and row validation
 * handlers share flag fields (bProvieneDaSposta, bAddNewRow, iRowIndex with its snapshot riga,
 * iPosizione) that carry state from one grid event to the next. Rights lists and the field list
 * stay in memory until one of the save buttons sends clsTabBase to its create or modify methods.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Linq;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using GestoreMessaggi;
using GestoreFramework;
using System.Drawing;

namespace TelerikWinFormGriglie
{
    public partial class frm_TabellaBase : TelerikBase
    {
        #region Costanti, Variabili, Enumeratori
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante; the resulting stackTrace string goes into every
        /// error report this form raises.
        /// </summary>
        private const string NomeClasse = "frm_TabellaBase";
        #endregion
        #region Variabili
        /// <summary>
        /// Code of the table being edited, read from the combo; it is 0 in new-table mode and is
        /// the key used to load group and company rights.
        /// </summary>
        private int iCodiceTabellaBaseCorrente;

        /// <summary>
        /// Stores and restores the form's width and height under the current login and the key
        /// "FORM_TABELLE_BASE".
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Row index that the snapshot in riga belongs to; -999 means no snapshot. CellValidating
        /// fills it, RowValidating resets it after a row passes validation, and
        /// btnRipristinaCampo_Click restores only when it matches the current row.
        /// </summary>
        private int iRowIndex = -999;
        /// <summary>
        /// Last Posizione handed out. Rows without a Posizione get iPosizione + 1; with a database
        /// maximum of 7, the next new row gets 8.
        /// </summary>
        private int iPosizione;
        /// <summary>
        /// Reset to false at the start of each RowValidating pass and set to true when
        /// ValidaRigaCorpoTabellaBase rejects the row.
        /// </summary>
        private bool bAnnullaModifiche;
        /// <summary>
        /// True while creating a new table, false while editing one picked in the combo; it changes
        /// which controls are shown and which cell rules apply.
        /// </summary>
        private bool bIsNuovo = true;
        /// <summary>
        /// One-shot flag: SpostaCampo sets it, and the next CellValidating with a changed value
        /// clears it and skips all its rules.
        /// </summary>
        private bool bProvieneDaSposta = false;
        /// <summary>
        /// Set by any cell change in CellValidating and cleared by ReloadGrid; while true the exit
        /// button asks for confirmation first.
        /// </summary>
        private bool bEditMode = false;
        /// <summary>
        /// One-shot toggle between the two row handlers: a RowValidating that is not cancelled sets
        /// it false, and the following UserAddingRow sees false, sets it back to true and returns
        /// without assigning a Posizione a second time.
        /// </summary>
        private bool bAddNewRow=true;
        /// <summary>
        /// Copy of a row's cell values, taken by CellValidating before edits are applied, so
        /// btnRipristinaCampo_Click can put them back.
        /// </summary>
        private GridViewRowInfo riga;
        /// <summary>
        /// Holds header (TestataTB), fields (CorpoTB, CorpoTBNonVisibili) and rights lists for the
        /// table on screen; AbilitaGestioneNuovaTabellaBase replaces it with a fresh instance.
        /// </summary>
        private ClsTabellaBase clsTabBase = new ClsTabellaBase();
        /// <summary>
        /// Reused instance; SalvaModificaTabellaBase reloads it by code for each category linked to
        /// the edited table and saves it.
        /// </summary>
        private ClsCategoria clsCategoria = new ClsCategoria();

        /// <summary>
        /// Single entry with Descrizione "---" appended to the metadata list on every
        /// ValorizzaDataSource call, giving each row a blank metadata choice.
        /// </summary>
        private ClsMetadato metadatoNull = new ClsMetadato();

        /// <summary>
        /// Posizione of the first row picked by a double-click move; -1 means no move is pending.
        /// Most button handlers set it back to -1.
        /// </summary>
        int indexPartenza = -1;
        #endregion

        #region Metodi
        #region Costruttore
        /// <summary>
        /// Builds the controls, binds an empty field list to get the grid columns, and prepares the
        /// command bar before the form is shown.
        /// </summary>
        public frm_TabellaBase()
        {
            NomeMetodo = NomeClasse;

            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                // clsTabBase.CorpoTB is still null here, so ValorizzaDataSource binds an empty
                // list; the grid gets its columns but no rows.
                ReloadGrid(grdTabellaBase);
                LoadComboGrafica();
                ImpostaCommandBar();
                this.grdTabellaBase.GridNavigator.SelectFirstRow();

                clsTabBase.senderPerGestore = this;

                // Sorts by Posizione so the sort descriptor exists before any table is loaded;
                // SpostaCampo checks this sort order later.
                ClsWinFormGriglie.OrdinaGrid(this.grdTabellaBase, "Posizione");
                this.grdTabellaBase.Rows.Clear();

                // Runs after the columns exist so the saved layout can be applied to them.
                UtilityInterfaccia.clsLayoutGriglie.InizializzaLayoutGriglie(this);

                this.btnAssMultiplaElimina.ButtonElement.ToolTipText = "Elimina valore per identificativo associazione multipla";
                this.btnAssMultipla.ButtonElement.ToolTipText = "Seleziona  valore per identificativo associazione multipla";
            }
            catch (Exception Err)
            {
                // Construction errors are reported, not thrown; the form is still created,
                // possibly with a partly built grid.
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE); 
            }
        }
        #endregion

        #region Eventi
        /// <summary>
        /// Loads the selected table: fields into clsTabBase.CorpoTB, rights into clsTabBase, then
        /// rebinds the grid, fills the header checkboxes and sets the numbering base for new rows.
        /// </summary>
        private void cmbTabellaBase_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbTabellaBase_SelectedIndexChanged";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            // Picking another table drops any half-done double-click move.
            indexPartenza = -1;
            try
            {
                // SelectedIndex -1 is set on purpose by Load and after saves; that case loads
                // nothing and only resets the position counter.
                if (this.cmbTabellaBase.SelectedValue != null && this.cmbTabellaBase.SelectedIndex != -1)
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                    if (grdTabellaBase.Rows.Count > 0)
                    {
                        // The current column layout is saved before the old rows are removed, so
                        // it can be reused for the next table.
                        UtilityInterfaccia.clsLayoutGriglie.SaveLayoutGriglie(this);
                        grdTabellaBase.Rows.Clear();
                    }

                    // CorpoTB is emptied in place when present, or created when
                    // SvuotaClsTabellaBase left it null, before the fields of the new selection
                    // are added.
                    if (clsTabBase.CorpoTB == null)
                    {
                        clsTabBase.CorpoTB = new List<CorpoTabellaBase>();
                    }
                    else
                    {
                        clsTabBase.CorpoTB.Clear();
                    }
                    clsTabBase.CorpoTB.AddRange(clsTabBase.GetAllNoSistemaByCodice(cmbTabellaBase.SelectedValue));
                    // Code must be set before the two rights queries that follow, which both use
                    // it.
                    this.iCodiceTabellaBaseCorrente = Convert.ToInt32(this.cmbTabellaBase.SelectedValue);
                    clsTabBase.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta,"T",this.iCodiceTabellaBaseCorrente);
                    clsTabBase.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", this.iCodiceTabellaBaseCorrente);

                    // Rebinding happens after CorpoTB is filled; the grid shows a copy of it.
                    ReloadGrid(grdTabellaBase);
                    ValorizzaCheckBox(cmbTabellaBase.SelectedValue);

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;

                    // In new mode the code is forced back to 0 so later rights loads target no
                    // existing table.
                    if (this.bIsNuovo)
                    {
                        this.iCodiceTabellaBaseCorrente = 0;
                    }
                    else
                    {
                        this.iCodiceTabellaBaseCorrente = Convert.ToInt32(this.cmbTabellaBase.SelectedValue);
                    }

                    // Rebuilds TestataTB from the header controls; the rights forms and the
                    // multiple-association button need TestataTB to be set.
                    ValorizzaClasseTabellaBaseByInterfaccia();

                    // New rows continue after the highest stored position: with a maximum of 12
                    // the next added field gets 13.
                    iPosizione = clsTabBase.GetMaxPosizioneDB();

                    // Puts the cursor on the first field so SpostaCampo and the delete button have
                    // a current row.
                    ClsWinFormGriglie.MoveCursorToFirstRow(this.grdTabellaBase);
                }
                else
                {
                    this.iPosizione = 0;
                }

                // Runs for both branches so the grid is always sorted by Posizione after a
                // selection change.
                ClsWinFormGriglie.OrdinaGrid(this.grdTabellaBase, "Posizione");
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Gestione evento Load del form
        /// </summary>
        private void frm_TabellaBase_Load(object sender, EventArgs e)
        {
            // Restores the saved window size, switches to edit mode with nothing selected, and
            // locks editing controls when browsing history.
            NomeMetodo = "frm_TabellaBase_Load";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);


            try
            {
                // Called again here although the constructor already ran it.
                ImpostaCommandBar();

                //Carico le impostazioni del form
                int iWidth;
                int iHeight;

                // GetRecent returns false when no size was stored for this login; the designer
                // size is kept then.
                if (rec.GetRecent(ClsFramework.Login, "FORM_TABELLE_BASE", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;

                    this.CenterToScreen();
                }

                // The form opens in edit mode: this sets bIsNuovo false, shows the combo and loads
                // the table list.
                AbilitaGestioneModificaTabellaBase();

                this.cmbTabellaBase.DropDownListElement.Focus();

                // Clearing the selection raises SelectedIndexChanged with index -1, which loads
                // nothing; the text then acts as a prompt.
                this.cmbTabellaBase.SelectedIndex = -1;
                this.cmbTabellaBase.Text = "Selezionare una tabella";
                // Drops the rights lists that AbilitaGestioneModificaTabellaBase just loaded for
                // the combo's first value.
                SvuotaClsTabellaBase();

                // gestione navigazione storico
                if (ClsBackUpNavigazione.bNavigazioneStorico)
                {
                    // When history navigation is on, every button that adds, saves, moves or
                    // deletes fields or tables is disabled, leaving the form read-only.
                    this.btnEliminaRiga.Enabled = false;
                    this.btnNuovaRiga.Enabled = false;
                    this.btnSalvaRiga.Enabled = false;
                    this.btn_SalvaCreaNuova.Enabled = false;
                    this.btn_SalvaNuovaEsci.Enabled = false;
                    this.btnCancellaCampo.Enabled = false;
                    this.btnEliminaTabellaBase.Enabled = false;
                    this.btnModificaTabelleBase.Enabled = false;
                    this.btnNuovaTabellaBase.Enabled = false;
                    this.btnNuovoCampo.Enabled =false;
                    this.btnRipristinaCampo.Enabled = false;
                    this.btnRipristinaRiga.Enabled = false;
                    this.btnSalvaCampo.Enabled = false;
                    this.btnSalvaModifica.Enabled = false;
                    this.btnSalvaRiga.Enabled = false;
                    this.btnSpostaGiu.Enabled = false;
                    this.btnSpostaSu.Enabled = false;
                    this.btnAssMultipla.Enabled = false;
                    this.btnAssMultiplaElimina.Enabled = false;
                }

                // Removes any rows left from the earlier rebinding so the grid starts empty until
                // a table is chosen.
                this.grdTabellaBase.Rows.Clear();

            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.AVVISO);    
            }
        }

        /// <summary>
        /// Gestione evento FormClosed del form
        /// </summary>
        private void frm_TabellaBase_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Saves the current window size for the next opening; errors are reported as warnings.
            NomeMetodo = "frm_TabellaBase_FormClosed";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_TABELLE_BASE", this.Width, this.Height);
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.AVVISO);    
            }
        }

        /// <summary>
        /// Gestione evento cellValidating del controllo grdTabellaBase
        /// </summary>
        private void grdTabellaBase_CellValidating(object sender, CellValidatingEventArgs eventArgs)
        {
            // Applies per-cell rules while a value is committed: snapshot for restore, default
            // length and default value by type, metadata-driven type, and the primary key, unique,
            // mandatory and autoincrement links.
            NomeMetodo = "grdTabellaBase_CellValidating";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            // The operator compares the two object values; when they count as different, the form
            // is marked as edited.
            if (eventArgs.OldValue != eventArgs.Value)
            {
                bEditMode = true;

                try
                {
                    // A value change raised by SpostaCampo skips every rule below exactly once.
                    if (bProvieneDaSposta) //Se provengo dalla funzione Sposta non svolgo questa procedura
                    {
                        bProvieneDaSposta = false;
                        return;
                    }

                    //SALVATAGGIO RIGA
                    if (eventArgs.Row != null && eventArgs.Row.Cells["Nome"].Value != null && !eventArgs.Row.Cells["Nome"].Value.ToString().Equals(string.Empty) && eventArgs.RowIndex != iRowIndex)//Perchè se provengo da UserAddingNew RowIndex=-1 se provengo da cellValidating RowIndex >=0
                    {
                        // Snapshot is taken only for a row with a non-empty Nome and only once per
                        // row, because the stored index must differ; a row being added reports -1,
                        // an existing row 0 or more.
                        iRowIndex = eventArgs.RowIndex;

                        // Copy is built on the same view so it has a cell for each column name;
                        // values are copied by name.
                        GridViewRowInfo row = new GridViewRowInfo(eventArgs.Row.ViewInfo);
                        foreach (GridViewCellInfo cellInfo in eventArgs.Row.Cells)
                        {
                            row.Cells[cellInfo.ColumnInfo.Name].Value = cellInfo.Value;
                        }

                        this.riga = row;
                    }

                    // Each block below checks IsCurrent, so only the rule for the column being
                    // edited runs.
                    if (eventArgs.Row != null)
                    {

                        //Imposto le lughezze di default corrette in base al tipo selezionato
                        if (eventArgs.Row.Cells["cmbTipo"].IsCurrent && eventArgs.Value != null) 
                        {
                                //SE VALORIZZATO IL METADATO NON PERMETTO CAMBIAMENTI DEL TIPO
                                if (eventArgs.Row.Cells["cmbMetadato"].Value != null && eventArgs.Row.Cells["cmbMetadato"].Value != string.Empty)
                                {
                                    // A type change is undone when the row's metadata value
                                    // resolves to an existing metadata entry; the type then
                                    // follows the metadata.
                                    if (ClsMetadato.GetByPK(eventArgs.Row.Cells["cmbMetadato"].Value) != null)
                                    {
                                        eventArgs.Row.Cells["cmbTipo"].Value = eventArgs.OldValue;
                                    }
                                }
                                else
                                {
                                    // la lunghezza non deve essere obbligatoriamente valorizzata per i campi alfanumerici
                                    if (eventArgs.Value.ToString() != "A")
                                    {
                                        // Types other than "A" get their default length from the
                                        // Tipo helpers and lock the Lunghezza cell against
                                        // editing.
                                        eventArgs.Row.Cells["Lunghezza"].Value = Tipo.GetLunghezzaDefaultByTipo(Tipo.GetTipoGenericByLettera(eventArgs.Value.ToString()));
                                        eventArgs.Row.Cells["Lunghezza"].ReadOnly = true;
                                        eventArgs.Row.Cells["Lunghezza"].IsSelected = false;
                                    }
                                    else
                                    {
                                        // Type "A" also gets its default length but leaves
                                        // Lunghezza editable, since CellBeginEdit allows length
                                        // edits only for "A".
                                        eventArgs.Row.Cells["Lunghezza"].Value = Tipo.GetLunghezzaDefaultByTipo(Tipo.GetTipoGenericByLettera(eventArgs.Value.ToString()));
                                        eventArgs.Row.Cells["Lunghezza"].ReadOnly = false;
                                    }

                                    // Default value is reset to the default for the chosen type on
                                    // every type change.
                                    eventArgs.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo(eventArgs.Value.ToString());
                                }
                        }

                        //IMPOSTO IL TIPO IN BASE AL METADATO SCELTO
                        if (bIsNuovo) //Creazione nuova tabella base
                        {
                            // In new mode, choosing a metadata entry copies its length and type
                            // into the row and resets the default value for that type.
                            if (eventArgs.Row.Cells["cmbMetadato"].IsCurrent && eventArgs.Value != null)
                            {
                                ClsMetadato metadato = ClsMetadato.GetByPK(eventArgs.Value);
                                if (metadato != null)
                                {
                                    eventArgs.Row.Cells["Lunghezza"].Value = metadato.Lunghezza;
                                    eventArgs.Row.Cells["cmbTipo"].Value = metadato.Tipo;
                                    eventArgs.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo(metadato.Tipo.ToString());
                                }
                            }
                        }
                        else//Modifica tabella base
                        {
                            if (eventArgs.Row.Cells["cmbMetadato"].IsCurrent && eventArgs.Value != null)
                            {
                                // In edit mode the metadata entry may only keep the row's type,
                                // because saved fields cannot change type.
                                ClsMetadato metadato = ClsMetadato.GetByPK(eventArgs.Value);
                                if (metadato != null)
                                {
                                    // Accepts the metadata only when its Tipo equals the current
                                    // cmbTipo value; then only the length is copied.
                                    if (eventArgs.Row.Cells["cmbTipo"] != null && eventArgs.Row.Cells["cmbTipo"].Value != null && eventArgs.Row.Cells["cmbTipo"].Value.Equals(metadato.Tipo))
                                    {
                                        eventArgs.Row.Cells["Lunghezza"].Value = metadato.Lunghezza;
                                    }
                                    else
                                    {
                                        // Reverts the metadata choice and shows a warning when the
                                        // metadata type differs from the field type.
                                        eventArgs.Row.Cells["cmbMetadato"].Value = eventArgs.OldValue;

                                        ClsGestioneMessaggi.GeneraErrore(null, "",clsErrori.enumTipoErrore.W_ERRORE_GENERA_QUERY_GENERICA, ClsStrutture.enumTipoErrore.AVVISO);
                                    }
                                }
                            }
                        }

                        // Ticking primary key also ticks unique and mandatory; unticking it clears
                        // autoincrement, which needs a primary key.
                        if (eventArgs.Row.Cells["chkChiavePrimaria"].IsCurrent)
                        {
                            if (Convert.ToBoolean(eventArgs.Value))
                            {
                                eventArgs.Row.Cells["chkUnivoco"].Value = true;
                                eventArgs.Row.Cells["chkObbligatorio"].Value = true;
                            }
                            else
                            {
                                eventArgs.Row.Cells["chkAutoincrementante"].Value = false;
                            }
                        }

                        //Gestione autoincrementante solo se chiave primaria e se tipo numerico
                        if (eventArgs.Row.Cells["chkAutoincrementante"].Value != null && eventArgs.Row.Cells["chkAutoincrementante"].IsCurrent)
                        {
                            // Autoincrement ends up ticked only on a primary-key row of type "N";
                            // ticking it on a key of type "A", or on a row without key, sets it
                            // back to false.
                            if (eventArgs.Value != null)
                            {
                                if (eventArgs.Row.Cells["chkChiavePrimaria"].Value != null && Convert.ToBoolean(eventArgs.Row.Cells["chkChiavePrimaria"].Value) == true)
                                {
                                    if (eventArgs.Row.Cells["cmbTipo"].Value != null && eventArgs.Row.Cells["cmbTipo"].Value.ToString() == "N")
                                    {
                                        eventArgs.Row.Cells["chkAutoincrementante"].Value = true;
                                    }
                                    else
                                    {
                                        eventArgs.Row.Cells["chkAutoincrementante"].Value = false;
                                    }
                                }
                                else
                                {
                                    eventArgs.Row.Cells["chkAutoincrementante"].Value = false;
                                }
                            }
                            else
                            {
                                eventArgs.Row.Cells["chkAutoincrementante"].Value = false;
                            }
                        }
                    }
                }
                catch (Exception Err)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
                }
            }
        }

        /// <summary>
        /// Gestione evento RowValidating del controllo grdTabellaBase
        /// </summary>
        private void grdTabellaBase_RowValidating(object sender, RowValidatingEventArgs eventArgs)
        {
            // Runs when a row is left: assigns a missing Posizione, stamps the table code in edit
            // mode, validates changed rows through CorpoTabellaBase and writes the checked values
            // back into the hidden columns.
            NomeMetodo = "grdTabellaBase_RowValidating";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            string sMsgErrore = String.Empty;
            try
            {
                if (grdTabellaBase.CurrentRow != null)
                {
                    // Error text is cleared first so a row that now passes shows no old error.
                    grdTabellaBase.CurrentRow.ErrorText = String.Empty;

                    // A row still without Posizione gets the next number; with iPosizione at 8 it
                    // gets 9 and the counter becomes 9.
                    if (grdTabellaBase.CurrentRow.Cells["Posizione"].Value == null || (grdTabellaBase.CurrentRow.Cells["Posizione"].Value).ToString() == string.Empty)
                    {
                        this.iPosizione++;
                        grdTabellaBase.CurrentRow.Cells["Posizione"].Value = iPosizione;
                    }

                    //DA NUOVO A EDIT
                    if (bIsNuovo == false)
                    {
                        // In edit mode every validated row is tied to the table chosen in the
                        // combo.
                        grdTabellaBase.CurrentRow.Cells["CodTabella"].Value = cmbTabellaBase.SelectedValue;
                    }

                    eventArgs.Cancel = false;

                    bAnnullaModifiche = false;
                    string sMsgErroreValidazione = string.Empty;

                    //Gestione riga inseriemnto nuova 
                    if (grdTabellaBase.CurrentRow.Index == -1)
                    {
                        // The new-row placeholder stops here after numbering, without conversion
                        // or validation, and bAddNewRow stays as it was.
                        return;
                    }

                    if (!bAnnullaModifiche)
                    {
                        //Converto in CorpoTabellaBase solo se inserimento nuovo riga OPPURE se edit di una riga esistente
                        CorpoTabellaBase corpoAppValidazione;

                        // Converts only a modified bound row or a modified unbound new row;
                        // unchanged rows are not validated again.
                        if (!(grdTabellaBase.CurrentRow is GridViewNewRowInfo) && grdTabellaBase.CurrentRow.DataBoundItem != null && grdTabellaBase.CurrentRow.IsModified
                            || (grdTabellaBase.CurrentRow is GridViewNewRowInfo && grdTabellaBase.CurrentRow.DataBoundItem == null && grdTabellaBase.CurrentRow.IsModified == true))
                        {
                            corpoAppValidazione = GetCorpoTabellaBaseByInterfaccia(grdTabellaBase.CurrentRow);
                        }
                        else
                        {
                            corpoAppValidazione = null;
                        }


                        if (corpoAppValidazione != null)
                        {
                            corpoAppValidazione.senderPerGestore = this;

                            // On failure the row change is cancelled, so the grid keeps the user
                            // on the invalid row.
                            if (!corpoAppValidazione.ValidaRigaCorpoTabellaBase(out sMsgErroreValidazione))
                            {
                                eventArgs.Cancel = true;
                                bAnnullaModifiche = true;
                                grdTabellaBase.CurrentRow.ErrorText = sMsgErrore;                                
                            }
                            else
                            {
                                // On success the hidden string columns take the values derived
                                // from the checkboxes and combos, keeping both sets of columns in
                                // step.
                                grdTabellaBase.CurrentRow.Cells["Tipo"].Value = corpoAppValidazione.Tipo;
                                grdTabellaBase.CurrentRow.Cells["ChiavePrimaria"].Value = corpoAppValidazione.ChiavePrimaria;
                                grdTabellaBase.CurrentRow.Cells["Univoco"].Value = corpoAppValidazione.Univoco;
                                grdTabellaBase.CurrentRow.Cells["Visibile"].Value = corpoAppValidazione.Visibile;
                                grdTabellaBase.CurrentRow.Cells["Autoincrementante"].Value = corpoAppValidazione.Autoincrementante;
                                grdTabellaBase.CurrentRow.Cells["Metadato"].Value = corpoAppValidazione.Metadato;
                                grdTabellaBase.CurrentRow.Cells["CodTabella"].Value = corpoAppValidazione.CodTabella;
                                grdTabellaBase.CurrentRow.Cells["CodCampo"].Value = corpoAppValidazione.CodCampo;
                                grdTabellaBase.CurrentRow.Cells["Obbligatorio"].Value = corpoAppValidazione.Obbligatorio;

                                //visto che sono nell'edit del campo, mi sono serviti i dati di questa riga per fare i controlli
                                //prima di mettere i dati nel corpo e devo resettare la riga corrente per consentire l'edit della prossima
                                iRowIndex = -999;                                
                                // The snapshot is released, then the first CorpoTB entry with the
                                // same Nome is removed; if none matches, Find gives null and
                                // nothing is removed.
                                CorpoTabellaBase nomeCampo;
                                    nomeCampo = clsTabBase.CorpoTB.Find(c => c.Nome == corpoAppValidazione.Nome);
                                    clsTabBase.CorpoTB.Remove(nomeCampo);
                            }
                        }
                    }

                    // Allows a single primary key: when this row is a key, every other row loses
                    // its key and autoincrement flags.
                    if (sMsgErrore.Equals(string.Empty) && eventArgs.Row.Cells["chkChiavePrimaria"] != null && eventArgs.Row.Cells["chkChiavePrimaria"].Value != null && Convert.ToBoolean(eventArgs.Row.Cells["chkChiavePrimaria"].Value) == true)
                    {
                        ResettaChiavePrimariaPrecedente(eventArgs.RowIndex);
                    }

                    // Tells the next UserAddingRow that numbering already happened here.
                    if (!eventArgs.Cancel)
                    {
                        bAddNewRow = false;
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }
        
        /// <summary>
        /// Gestione evento UserAddingRow del controllo grdTabellaBase
        /// </summary>
        private void grdTabellaBase_UserAddingRow(object sender, GridViewRowCancelEventArgs e)
        {
            // When RowValidating has just handled the row, this call only rearms the flag and
            // returns.
            if (!bAddNewRow)
            {
                bAddNewRow = true;
                return;
            }

            NomeMetodo = "grdTabellaBase_UserAddingRow";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Otherwise a new-row placeholder receives the next Posizione and, in edit mode,
                // the selected table code.
                if (grdTabellaBase.CurrentRow != null && grdTabellaBase.CurrentRow is GridViewNewRowInfo)
                {
                    if (grdTabellaBase.CurrentRow.Cells["Posizione"].Value == null || grdTabellaBase.CurrentRow.Cells["Posizione"].Value.ToString() == string.Empty)
                    {
                        this.iPosizione++;
                        grdTabellaBase.CurrentRow.Cells["Posizione"].Value = iPosizione;
                    }

                    //DA NUOVO A EDIT
                    if (bIsNuovo == false)
                    {
                        grdTabellaBase.CurrentRow.Cells["CodTabella"].Value = cmbTabellaBase.SelectedValue;
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, "Errore in inserimento nuova riga: " + Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        private void grdTabellaBase_Click(object sender, EventArgs e)
        {


        }

        /// <summary>
        /// Blocks edits that the table's rules forbid and seeds defaults on rows without a type
        /// before the editor opens.
        /// </summary>
        private void grdTabellaBase_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // CampoOggettoBus is never editable; the name is compared without regard to case.
            if (e.Column.Name.ToLower() == "CampoOggettoBus".ToLower())
            {
                e.Cancel = true;
                return;
            }

            // For a saved field of an existing table (CodCampo above 0), the name and type are
            // locked; the cell must hold a boxed int for the cast.
            if (bIsNuovo == false && e.Row.Cells["CodCampo"].Value != null && (int)e.Row.Cells["CodCampo"].Value > 0)
            {
                if (e.Column.Name == "Nome")
                {
                    e.Cancel = true;
                }

                if (e.Column.Name == "cmbTipo")
                {
                    e.Cancel = true;
                }
            }

            // Empty name on the new row becomes a single space, so the Nome cell is not an empty
            // string, which the snapshot test in CellValidating requires.
            if (e.RowIndex == -1 && e.Row.Cells["Nome"].Value != null && e.Row.Cells["Nome"].Value.ToString() == string.Empty)
            {
                e.Row.Cells["Nome"].Value = " ";
            }
            
            // Length can only be typed for type "A" or when no type is set yet; other types use
            // the length set by CellValidating.
            if (e.Column.Name == "Lunghezza" && e.Row.Cells["cmbTipo"].Value != null && e.Row.Cells["cmbTipo"].Value.ToString() != "A")
            {
                e.Cancel = true;
            }

            // Row without a type becomes "A" with length "100" when none is set, plus the "A"
            // default value; a fresh row therefore starts as "A", 100.
            if (e.Row.Cells["cmbTipo"].Value == null || e.Row.Cells["cmbTipo"].Value.ToString() == string.Empty)
            {
                e.Row.Cells["cmbTipo"].Value = "A";

                if (e.Row.Cells["Lunghezza"].Value == null || e.Row.Cells["Lunghezza"].Value.ToString() == string.Empty)
                {
                    e.Row.Cells["Lunghezza"].Value = "100";
                }

                e.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo("A");
            }
        }

        /// <summary>
        /// Gestione evento CellFormatting del controllo grdTabellaBase
        /// </summary>
        private void grdTabellaBase_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            // A stored default of "01/01/1800" is shown as "*"; the cell value itself is replaced,
            // so later reads of ValDefault get "*".
            if (e.Row.Cells["ValDefault"] != null && e.Row.Cells["ValDefault"].Value != null && e.Row.Cells["ValDefault"].Value.ToString() == "01/01/1800") 
            {
                e.Row.Cells["ValDefault"].Value = "*";
            }
        }
        
        #endregion

        #region Metodi

        /// <summary>
        /// Carica la combo per gestire le impostazioni grafiche del form
        /// </summary>
        private void LoadComboGrafica()
        {
            // Fills the graphics combo with two entries and selects the first; the designer keeps
            // this strip item collapsed.
            NomeMetodo = "LoadComboGrafica";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //aggiungo elementi alla comboGrafica
                cmbGrafica.Items.Add("Abilita Filtri");
                cmbGrafica.Items.Add("Disabilita Filtri");
                cmbGrafica.SelectedIndex = 0;
              
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Sistema impostazioni standard del commandBar
        /// </summary>
        private void ImpostaCommandBar()
        {
            // Applies the shared default styling to each of the six strips on the menu row.
            NomeMetodo = "ImpostaCommandBar";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaCommandBarDefault(this.cmbBarGenerale);
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaCommandBarDefault(this.cmdBarRiga);
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaCommandBarDefault(this.cmbBarGrafica);
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaCommandBarDefault(this.cmdBarDiritti);
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaCommandBarDefault(this.cmdBar_Nuova);
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaCommandBarDefault(this.cmdBar_Modifica);
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Clears primary key and autoincrement on every row except the one passed in; with the key
        /// moved to row 2, a key on row 0 is cleared.
        /// </summary>
        private void ResettaChiavePrimariaPrecedente(int indiceRigaCorrente)
        {
            NomeMetodo = "ResettaChiavePrimariaPrecedente";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Convert.ToBoolean on a null cell value gives false, so rows with no checkbox
                // value are left alone.
                for (int iInd = 0; iInd < grdTabellaBase.Rows.Count; iInd++)
                {
                    if (iInd != indiceRigaCorrente)
                    {
                        if (grdTabellaBase.Rows[iInd].Cells["chkChiavePrimaria"] != null && Convert.ToBoolean(grdTabellaBase.Rows[iInd].Cells["chkChiavePrimaria"].Value) == true)
                        {
                            grdTabellaBase.Rows[iInd].Cells["chkChiavePrimaria"].Value = false;
                            grdTabellaBase.Rows[iInd].Cells["chkAutoincrementante"].Value = false;                            
                        }    
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Gestisce lo spostamento del campo selezionato di un'unità verso l'alto o verso il basso e il ricalcolo del valore del campo Posizione 
        /// in ogni riga in base all'ordinamento finale della griglia
        /// </summary>
        private void SpostaCampo(ClsStrutture.enumDirezioni direzione)
        {
            // Moves the current field one step up or down through clsTabBase.Sposta, then rebinds
            // and reselects the same grid index.
            NomeMetodo = "SpostaCampo";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Suppresses the CellValidating rules for the value change that the move causes.
                bProvieneDaSposta = true;
                ClsWinFormGriglie.senderInterfaccia = this;

                // Nothing to move when no row is current or the current row is the new-row
                // placeholder.
                if (grdTabellaBase.CurrentRow == null || grdTabellaBase.CurrentRow.Index == -1) //fine griglia
                {
                    return;
                }

                //verifico che il grid sia ordinato per Posizione crescente
                if (ClsWinFormGriglie.IsGridOrdinato(grdTabellaBase, "Posizione"))
                {
                    // Grid index is kept to reselect the same slot after rebinding, not the same
                    // field.
                    int recordNumberCorrente = grdTabellaBase.CurrentRow.Index;
                    if (recordNumberCorrente == -1)
                    {
                        //ciusura griglia o record nullo
                        recordNumberCorrente = 0;
                    }
                    int indiceCorrente = Convert.ToInt32(grdTabellaBase.CurrentRow.Cells["Posizione"].Value.ToString());
                    grdTabellaBase.ClearSelection();

                    // Grid contents are pushed into clsTabBase first so Sposta works on current,
                    // unsaved edits.
                    ValorizzaClasseTabellaBaseByInterfaccia();

                    // Sposta works on Posizione values, not grid indexes; the grid is then rebuilt
                    // and sorted from the changed list.
                    clsTabBase.Sposta(indiceCorrente, direzione);

                    ReloadGrid(grdTabellaBase);
                    ClsWinFormGriglie.OrdinaGrid(grdTabellaBase, "Posizione");

                    grdTabellaBase.ClearSelection();

                    grdTabellaBase.Rows[recordNumberCorrente].IsSelected = true;

                    grdTabellaBase.CurrentRow = grdTabellaBase.Rows[recordNumberCorrente];
                }
                else
                {
                    // If the grid is sorted on anything other than Posizione, the user may
                    // re-sort; the move itself is not done and needs another click.
                    if (UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.ERR_COLONNA_FUORI_IDEA, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        ClsWinFormGriglie.OrdinaGrid(grdTabellaBase, "Posizione");
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Metodo per portare i dati della griglia nella classe che gestisce la tabella di base
        /// </summary>
        private List<CorpoTabellaBase> GetListaCampiTabellaByGridViewRows(GridViewRowCollection gridViewRowCollection)
        {
            // Turns every grid row, in grid order, into a CorpoTabellaBase; returns null if the
            // loop throws.
            NomeMetodo = "GetListaCampiTabellaByGridViewRows";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                List<CorpoTabellaBase> listaCampi = new List<CorpoTabellaBase>();
                foreach (GridViewRowInfo riga in gridViewRowCollection)
                {
                    CorpoTabellaBase campo = GetCorpoTabellaBaseByInterfaccia(riga);//Valorizzo la clsTabellaBase
                    listaCampi.Add(campo);
                }
                return listaCampi;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
                return null;
            }
        }

     

        /// <summary>
        /// Maps one grid row to a CorpoTabellaBase, reading the checkbox and combo columns rather
        /// than the hidden string columns.
        /// </summary>
        private CorpoTabellaBase GetCorpoTabellaBaseByInterfaccia(GridViewRowInfo riga)
        {
            NomeMetodo = "GetCorpoTabellaBaseByInterfaccia";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
               // Null cells become 0 via Convert, so a new field has CodCampo 0; a ticked
               // chkNascondiUtente gives Visibile the false string. A length above Int16 range
               // throws, and the catch returns null.
               return new CorpoTabellaBase(this)
                    {
                        CodCampo = Convert.ToInt32(riga.Cells["CodCampo"].Value),
                        CodTabella = Convert.ToInt32(riga.Cells["CodTabella"].Value),
                        Posizione = Convert.ToInt32(riga.Cells["Posizione"].Value),
                        Nome = riga.Cells["Nome"].Value == null ? string.Empty : riga.Cells["Nome"].Value.ToString(),
                        Autoincrementante = (riga.Cells["chkAutoincrementante"].Value == null || !Convert.ToBoolean(riga.Cells["chkAutoincrementante"].Value)) ? ClsBoolean.GetString(false) : ClsBoolean.GetString(true),
                        ChiavePrimaria = (riga.Cells["chkChiavePrimaria"].Value == null || !Convert.ToBoolean(riga.Cells["chkChiavePrimaria"].Value)) ? ClsBoolean.GetString(false) : ClsBoolean.GetString(true),
                        Lunghezza = Convert.ToInt16(riga.Cells["Lunghezza"].Value),
                        Obbligatorio = (riga.Cells["chkObbligatorio"].Value == null || !Convert.ToBoolean(riga.Cells["chkObbligatorio"].Value)) ? ClsBoolean.GetString(false) : ClsBoolean.GetString(true),
                        Tipo = riga.Cells["cmbTipo"].Value == null ? null : riga.Cells["cmbTipo"].Value.ToString(),
                        Univoco = (riga.Cells["chkUnivoco"].Value == null || !Convert.ToBoolean(riga.Cells["chkUnivoco"].Value)) ? ClsBoolean.GetString(false) : ClsBoolean.GetString(true),
                        ValDefault = riga.Cells["ValDefault"].Value != null ? riga.Cells["ValDefault"].Value.ToString() : String.Empty,
                        Metadato = riga.Cells["cmbMetadato"].Value == null ? null : riga.Cells["cmbMetadato"].Value.ToString(),
                        Visibile = (riga.Cells["chkNascondiUtente"].Value == null || !Convert.ToBoolean(riga.Cells["chkNascondiUtente"].Value)) ? ClsBoolean.GetString(true) : ClsBoolean.GetString(false),
                        CampoOggettoBus = riga.Cells["CampoOggettoBus"].Value == null ? string.Empty : riga.Cells["CampoOggettoBus"].Value.ToString()
                    };
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);  
                return null;
            }
        }

       

        /// <summary>
        /// Metodo per impostare i diritti ditta per la TB corrente
        /// </summary>
        public void ImpostaDirittiDitta()
        {
            // Opens the shared rights dialog for company rights and keeps the list it returns in
            // clsTabBase; nothing is stored until the table is saved.
            NomeMetodo = "ImpostaDirittiDitta";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Edit mode with no table selected has nothing to assign rights to.
                if (bIsNuovo == false && cmbTabellaBase.SelectedIndex == -1)
                {
                    return;
                }
                Frm_DirittiGruppo c = new Frm_DirittiGruppo();

                if (bIsNuovo)
                {
                    c.SetCodiceTabellaBase(0);
                }
                else if (clsTabBase.TestataTB != null)
                {
                    c.SetCodiceTabellaBase(Convert.ToInt32(clsTabBase.TestataTB.Codice));
                }
                else
                {
                    return;
                }

                //chiamo la maschera dei diritti comune a categorie e TB
                //setto le variabili per la maschera
                c.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.FormTabelleBaseDirittiDitta); //diritti ditta su tabella base
                c.SetTipoGestione(ClsStrutture.enumOggettiPerDiritti.DirittiTabelle);//0=tabelle
                c.SetListaDirittiDitta(clsTabBase.DirittiDitta);

                // Modal; the list read back afterwards replaces the in-memory one however the
                // dialog was closed.
                c.ShowDialog();

                clsTabBase.DirittiDitta = c.GetListaDirittiDitta();
                c.Dispose();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, "Si è verificata la seguente eccezione nella routine di lancio form per impostare i diritti ditta associati alla tabella base attuale:" + Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Metodo per impostare i diritti gruppo per la TB corrente
        /// </summary>
        public void ImpostaDirittiGruppo()
        {
            // Same flow as ImpostaDirittiDitta but for group rights, with a different provenance
            // value passed to the dialog.
            NomeMetodo = "ImpostaDirittiGruppo";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);


            try
            {
                if (bIsNuovo == false && cmbTabellaBase.SelectedIndex == -1)
                {
                    return;
                }
                Frm_DirittiGruppo c = new Frm_DirittiGruppo();

                if (bIsNuovo)
                {
                    c.SetCodiceTabellaBase(0);
                }
                else if (clsTabBase.TestataTB != null)
                {
                    c.SetCodiceTabellaBase(Convert.ToInt32(clsTabBase.TestataTB.Codice));
                }
                else
                {
                    return;
                }

                //chiamo la maschera dei diritti comune a categorie e TB
                //setto le variabili per la maschera
                c.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.FormTabelleBase); //2=form tab base
                c.SetTipoGestione(ClsStrutture.enumOggettiPerDiritti.DirittiTabelle);//0=tabelle
                c.SetListaDirittiGruppi(clsTabBase.DirittiGruppi);

                c.ShowDialog();

                clsTabBase.DirittiGruppi = c.GetListaDirittiGruppi();
                c.Dispose();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, "Si è verificata la seguente eccezione nella routine di lancio form per impostare i diritti ditta associati alla tabella base attuale: " + Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Metodo per salvare la Tabella di Base
        /// </summary>
        /// <param name="bSalvaCreaNuova">Salva e Crea nuova</param>
        /// <param name="bSalvaEsci">Salva e Esci</param>
        /// <returns>Esito salvataggio</returns>
        public bool SalvaTabellaBase(bool bSalvaCreaNuova, bool bSalvaEsci)
        {
            // Commits the open cell editor, rebuilds clsTabBase from the screen and calls
            // CreaTabellaBase; the flags choose between resetting for another new table, closing,
            // or staying.
            NomeMetodo = "SalvaTabellaBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //committa l'ultima modifica della cella corrente
                if (grdTabellaBase.EditorManager.ActiveEditor != null)
                {
                    ((IValueEditor)grdTabellaBase.EditorManager.ActiveEditor).EndEdit();
                }

                // Missing name, no rows or a bad key name stop here before anything is sent to
                // CreaTabellaBase.
                if (ValorizzaClasseTabellaBaseByInterfaccia() == false)
                {
                    return false;
                }

                // Set again because AbilitaGestioneNuovaTabellaBase may have replaced clsTabBase
                // with a new instance.
                clsTabBase.senderPerGestore = this;
                // With both flags false the form stays as it is after a successful create.
                if (clsTabBase.CreaTabellaBase())
                {
                    if (bSalvaCreaNuova)
                    {
                        AbilitaGestioneNuovaTabellaBase();
                    }

                    if (bSalvaEsci)
                    {
                        this.Close();
                    }

                    return true;
                }

                return false;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
                return false;
            }           
        }

        /// <summary>
        /// Metodo per salvare le modifiche
        /// </summary>
        /// <returns>Esito operazione</returns>
        public bool SalvaModificaTabellaBase()
        {
            // Rebuilds clsTabBase from the screen, calls ModificaTabellaBase, re-saves every
            // linked category, then returns the form to edit mode with nothing selected.
            NomeMetodo = "SalvaModificaTabellaBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                if (ValorizzaClasseTabellaBaseByInterfaccia() == false)
                {
                    return false;
                }

                //aggiornamento solo dati testata tabella 
                if (clsTabBase.ModificaTabellaBase())
                {
                    //Devo forzare l'aggiornamento delle categorie per aggiornare la classi per il BUS perchè nel caso delle tabelle di base
                    //ora risulta esserci una modifica esterna alle categorie (dato che gestisco bus a bus con un diagramma di classi)
                    //es tabella di base ha aggiunto un campo oppure una query di una tab di base viene modificata 
                    int codiceTabellaCamboDiBaseInModifica = Convert.ToInt32(this.cmbTabellaBase.SelectedValue);
                    // Categories linked to the table's code are fetched; each is reloaded by
                    // CodScheda and saved with the edit operation.
                    ClsStrutturaProspettive objStrutturaProspettive = new ClsStrutturaProspettive();
                    ClsStrutturaProspettive.StrutturaProspettive_Collection structStrutturaProspettive = objStrutturaProspettive.GetCategorieAssociateA_TabelleBase(codiceTabellaCamboDiBaseInModifica);

                    if (structStrutturaProspettive != null && structStrutturaProspettive.Count > 0)
                    {
                        for (int ciclo = 0; ciclo < structStrutturaProspettive.Count; ciclo++)
                        {
                            // An error on one category is reported inside the loop, so the
                            // remaining categories are still processed.
                            clsCategoria.ValorizzaClasseCategoriaByCodice(structStrutturaProspettive[ciclo].CodScheda);
                            try
                            {
                                //OVERLOAD - FORZO OPERAZIONE DI "EDIT" NELLA CATEGORIA
                                //NON SALVO LA STRUTTURA MA FACCIO RIGENERARE LA STRUTTURA TABELLA (CLASSI)
                                clsCategoria.SalvaCategoria(ClsStrutture.enumOperazione.operazioneEdit); 
                            }
                            catch (Exception Err)
                            {
                                //va salvata la stack trace della chiamata esterna
                                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
                            }
                        }
                    }

                    //TORNO ALLO STATO ORIGINALE RESETTANDO SELEZIONI E CAMII DELLE AZIONI EFFETTUATI IN PRECEDENZA
                    AbilitaGestioneModificaTabellaBase();

                    // Same reset as Load: edit mode, empty selection, prompt text, cleared
                    // clsTabBase.
                    this.cmbTabellaBase.DropDownListElement.Focus();

                    this.cmbTabellaBase.SelectedIndex = -1;
                    this.cmbTabellaBase.Text = "Selezionare una tabella";

                    SvuotaClsTabellaBase();

                    return true;
                }

                return false;
            }
            catch(Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
                return false;
            }
        }

        /// <summary>
        /// Metodo per svuotare tutte le collection contenute nella classe che gestisce la Tabella di Base
        /// </summary>
        private void SvuotaClsTabellaBase()
        {
            // Nulls header, fields and both rights lists; ValorizzaDataSource and
            // ValorizzaClasseTabellaBaseByInterfaccia later turn these nulls into empty or
            // reloaded lists.
            NomeMetodo = "SvuotaClsTabellaBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                clsTabBase.TestataTB = null;
                clsTabBase.CorpoTB = null;
                clsTabBase.DirittiDitta = null;
                clsTabBase.DirittiGruppi = null;

                this.txtIdentificativoAssoicazioneMultipla.Text = "";
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Valorizza le checkbox in base ai valori della tabella selezionata
        /// </summary>
        private void ValorizzaCheckBox(object codice)
        {
            // Copies the stored flags and association identifier into the header controls; if no
            // header is found for the code, the controls keep their previous values.
            NomeMetodo = "ValorizzaCheckBox";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);


            try
            {
                TestaTabellaBase TestaTabBase = TestaTabellaBase.GetByPk(codice);

                if (TestaTabBase != null)
                {
                    this.chkCaricaAutomCategorieInTabelleBase.Checked = ClsBoolean.GetBool(TestaTabBase.CaricamentoAutomaticoDatiInCategorie);
                    this.chkGenerale.Checked = ClsBoolean.GetBool(TestaTabBase.Generale);
                    this.chkSchedulazione.Checked = ClsBoolean.GetBool(TestaTabBase.Schedulazione);

                    this.txtIdentificativoAssoicazioneMultipla.Text = TestaTabBase.IdentificativoAssociazioneMultipla;
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Metodo per Valorizzare la riga corrente della griglia del form in base al passaggio di un parametro di tipo CampoTabellaBase
        /// </summary>
        /// <param name="campoTabella">Parametro di tipo CampoTabellaBase</param>
        private void ValorizzaRigaCorrenteGridByCorpoTabella(CorpoTabellaBase campoTabella)
        {
            // Reverse of GetCorpoTabellaBaseByInterfaccia for the current row: "S" ticks a
            // checkbox, and Visibile "S" leaves chkNascondiUtente unticked.
            NomeMetodo = "ValorizzaRigaGridByCorpoTabella";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                this.grdTabellaBase.CurrentRow.Cells["CodCampo"].Value = campoTabella.CodCampo;
                this.grdTabellaBase.CurrentRow.Cells["CodTabella"].Value = campoTabella.CodTabella;
                this.grdTabellaBase.CurrentRow.Cells["Nome"].Value = campoTabella.Nome;
                this.grdTabellaBase.CurrentRow.Cells["chkAutoincrementante"].Value = campoTabella.Autoincrementante == "S";
                this.grdTabellaBase.CurrentRow.Cells["chkChiavePrimaria"].Value = campoTabella.ChiavePrimaria == "S";
                this.grdTabellaBase.CurrentRow.Cells["Lunghezza"].Value = campoTabella.Lunghezza;
                this.grdTabellaBase.CurrentRow.Cells["chkObbligatorio"].Value = campoTabella.Obbligatorio == "S";
                this.grdTabellaBase.CurrentRow.Cells["cmbTipo"].Value = campoTabella.Tipo;
                this.grdTabellaBase.CurrentRow.Cells["chkUnivoco"].Value = campoTabella.Univoco == "S";
                this.grdTabellaBase.CurrentRow.Cells["ValDefault"].Value = campoTabella.ValDefault;
                this.grdTabellaBase.CurrentRow.Cells["cmbMetadato"].Value = campoTabella.Metadato;
                this.grdTabellaBase.CurrentRow.Cells["chkNascondiUtente"].Value = campoTabella.Visibile == "S" ? false : true;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);             }
        }

        /// <summary>
        /// Metodo per Valorizzare la classe che gestisce la Tabella di Base del form corrente
        /// </summary>
        private bool ValorizzaClasseTabellaBaseByInterfaccia()
        {
            // Builds TestataTB from the header controls and CorpoTB from all grid rows, loads
            // missing rights and checks key field names; false means the screen data cannot be
            // saved.
            NomeMetodo = "ValorizzaClasseTabellaBaseByInterfaccia";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string nomeTabellaBaseNuova = string.Empty;

                // New mode takes the typed name; edit mode takes the combo text, or the rename
                // text when chkRinom is ticked.
                if (bIsNuovo)//Creazione nuova tabella base
                {
                    if (this.txtNomeTabellaBase.Text == null || this.txtNomeTabellaBase.Text.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.SPECIFICA_NOME_TABELLA, ClsStrutture.enumTipoErrore.AVVISO);    
                        return false;
                    }

                    nomeTabellaBaseNuova = this.txtNomeTabellaBase.Text;
                }
                else
                {
                    if (this.cmbTabellaBase.SelectedItem.Text == null || this.cmbTabellaBase.SelectedItem.Text.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.SPECIFICA_NOME_TABELLA, ClsStrutture.enumTipoErrore.AVVISO);    
                        return false;
                    }

                    nomeTabellaBaseNuova = this.cmbTabellaBase.SelectedItem.Text;

                    // Rename applies only when the text is not blank and not the placeholder
                    // "Nuovo nome tabella", so ticking the box without typing keeps the old name.
                    if (this.chkRinom.Checked == true && !string.IsNullOrEmpty(this.txtRinomina.Text.Trim())
                        && !this.txtRinomina.Text.Equals("Nuovo nome tabella"))
                    {
                        nomeTabellaBaseNuova = this.txtRinomina.Text;
                    }
                }

               // Codice is set only in edit mode; a new header has no code.
               TestaTabellaBase testa = new TestaTabellaBase();

                if(bIsNuovo == false)
                {
                    testa.Codice = Convert.ToInt32(this.cmbTabellaBase.SelectedValue);
                }

                testa.Descrizione = nomeTabellaBaseNuova;
                testa.Generale = chkGenerale.Checked ? "S" : "N";
                testa.Schedulazione = chkSchedulazione.Checked ? "S" : "N";
                testa.CaricamentoAutomaticoDatiInCategorie = chkCaricaAutomCategorieInTabelleBase.Checked ? "S" : "N";

                testa.IdentificativoAssociazioneMultipla = this.txtIdentificativoAssoicazioneMultipla.Text;

                // TestataTB is replaced before the row check below, so it is updated even when
                // this returns false.
                clsTabBase.TestataTB = testa;

                // A table needs at least one field; with no grid rows the build stops with an
                // error.
                if(grdTabellaBase.Rows.Count <= 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, stackTrace, "Errore Tabella Base: E' necessario valorizzare almeno un campo. ", ClsStrutture.enumTipoErrore.ERRORE);    
                    return false;
                }
                else
                {
                    // CorpoTB is fully replaced by the grid rows; fields hidden from the grid are
                    // loaded apart into CorpoTBNonVisibili for existing tables.
                    clsTabBase.CorpoTB = GetListaCampiTabellaByGridViewRows(grdTabellaBase.Rows);
                    
                    if (bIsNuovo == false)
                    {
                        clsTabBase.CorpoTBNonVisibili = (List<CorpoTabellaBase>)clsTabBase.GetNotVisibiliByCodice(cmbTabellaBase.SelectedValue);
                    }
                }

                //assicuro di avere sempre internamente due liste di diritti valorizzate
                //o ricaricandole da database o inizializzate vuote, per evitare errori 
                //di riferimento nullo in caso di introduzione di nuova tabella
                if (clsTabBase.DirittiGruppi == null || clsTabBase.DirittiGruppi.Count == 0)
                {
                    // Rights are reloaded only when missing or empty, using
                    // iCodiceTabellaBaseCorrente, which is 0 for a new table.
                    clsTabBase.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", this.iCodiceTabellaBaseCorrente);
                }

                if (clsTabBase.DirittiDitta == null || clsTabBase.DirittiDitta.Count == 0)
                {
                    clsTabBase.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", this.iCodiceTabellaBaseCorrente);
                }

                // Only primary-key rows are checked: a name such as "cod.art" is rejected, while
                // "Id " is trimmed to "Id".
                foreach (CorpoTabellaBase riga in clsTabBase.CorpoTB)
                {
                    if (riga.ChiavePrimaria.Trim().ToUpper() == "S")
                    {
                        if (riga.Nome.Contains(".") || riga.Nome.Contains(":") || riga.Nome.Contains("/") || riga.Nome.Contains("\\") || riga.Nome.Contains("/") || riga.Nome.Contains(",") || riga.Nome.Contains(";"))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.CARATTERE_NON_VALIDO, ClsStrutture.enumTipoErrore.ERRORE, riga.Nome);    
                            return false;
                        }
                        else
                        {
                            riga.Nome = riga.Nome.Trim();
                        }
                    }
                }
                
                return true;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
                return false;
            }
        }

        /// <summary>
        /// Metodo per gestire la modifica della Tabella di Base
        /// </summary>
        private void AbilitaGestioneModificaTabellaBase()
        {
            // Switches to edit mode: shows the combo, rename and association controls, hides the
            // name box, reloads the table list and swaps the enabled buttons and their images.
            NomeMetodo = "AbilitaGestioneModificaTabellaBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //Visualizzo il campo per inserire i dati relativi all'associazione multipla
                this.txtIdentificativoAssoicazioneMultipla.Visible = true;
                this.lblIdentificativoAssoicazioneMultipla.Visible = true;
                this.btnAssMultipla.Visible = true;
                this.btnAssMultiplaElimina.Visible = true;
                this.txtIdentificativoAssoicazioneMultipla.Text = "";

                //Visualizzo Check - Rinomina - Nuovo titolo
                this.chkRinom.Visible = true;
                this.chkRinom.Checked = false;
                this.txtRinomina.Text = String.Empty;
                this.cmbTabellaBase.Visible = true;
                this.txtNomeTabellaBase.Visible = false;

                //Disabilito check Generale e Schedulazione
                this.chkGenerale.Enabled = false;
                this.chkSchedulazione.Enabled = false;

             
                // Mode is set before the combo is rebound, so handlers that read bIsNuovo during
                // rebinding see edit mode.
                bIsNuovo = false;
                SvuotaClsTabellaBase();
                LoadComboTabellaBase();

                //I bottoni associati a MODIFICA TABELLA BASE vengono abilitati
                this.btnSalvaModifica.Enabled = true;
                this.btnEliminaTabellaBase.Enabled = true;

                this.btnSalvaModifica.Image = Properties.Resources.Salva_rollOver_;
                this.btnEliminaTabellaBase.Image = Properties.Resources.EliminaTabellaBase_rollOver_;

                //I bottoni associati a NUOVA TABELLA BASE vengono disabilitati
                this.btn_SalvaCreaNuova.Enabled = false;
                this.btn_SalvaNuovaEsci.Enabled = false;

                this.btn_SalvaCreaNuova.Image = Properties.Resources.SalvaCreaNuova_rollOut_;
                this.btn_SalvaNuovaEsci.Image = Properties.Resources.SalvaEsci_rollOut_;

                // SelectedValue is read right after binding; a null value converts to 0.
                iCodiceTabellaBaseCorrente = Convert.ToInt32(this.cmbTabellaBase.SelectedValue);
                this.clsTabBase.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", iCodiceTabellaBaseCorrente);
                this.clsTabBase.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", iCodiceTabellaBaseCorrente);
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Metodo per gestire la creazione di una Nuova Tabella di Base
        /// </summary>
        private void AbilitaGestioneNuovaTabellaBase()
        {
            // Switches to new-table mode with a fresh clsTabBase, numbering from zero and an empty
            // grid, and swaps the enabled buttons and their images.
            NomeMetodo = "AbilitaGestioneNuovaTabellaBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Discards the previous table's fields and rights; SalvaTabellaBase sets
                // senderPerGestore on this instance before saving.
                clsTabBase = new ClsTabellaBase();
                // Numbering restarts, so the first field added gets Posizione 1.
                iPosizione = 0;

                //Nascondo Check - Rinomina - Nuovo titolo
                this.chkRinom.Visible = false;
                this.txtRinomina.Visible = false;
                this.cmbTabellaBase.Visible = false;
                this.txtNomeTabellaBase.Text = string.Empty;
                this.txtNomeTabellaBase.Visible = true;
                this.chkCaricaAutomCategorieInTabelleBase.Enabled = true;

                this.txtIdentificativoAssoicazioneMultipla.Visible = false;
                this.lblIdentificativoAssoicazioneMultipla.Visible = false;
                this.txtIdentificativoAssoicazioneMultipla.Text = "";
                this.btnAssMultipla.Visible = false;
                this.btnAssMultiplaElimina.Visible = false;

                //Abilito Check Generale e Schedulazione
                this.chkGenerale.Checked = false;
                this.chkSchedulazione.Checked = false;
                this.chkGenerale.Enabled = true;
                this.chkSchedulazione.Enabled = true;

                bIsNuovo = true;
                SvuotaClsTabellaBase();
                ReloadGrid(grdTabellaBase);

                ClsWinFormGriglie.MoveCursorToFirstRow(grdTabellaBase);

                this.txtNomeTabellaBase.Focus();

                //I bottoni associati a MODIFICA TABELLA BASE vengono disabilitati
                this.btnSalvaModifica.Enabled = false;
                this.btnEliminaTabellaBase.Enabled = false;

                this.btnSalvaModifica.Image = Properties.Resources.Salva_rollOut_;
                this.btnEliminaTabellaBase.Image = Properties.Resources.EliminaTabellaBase_rollOut_;

                //I bottoni associati a NUOVA TABELLA BASE vengono abilitati
                this.btn_SalvaCreaNuova.Enabled = true;
                this.btn_SalvaNuovaEsci.Enabled = true;

                this.btn_SalvaCreaNuova.Image = Properties.Resources.SalvaCreaNuova_rollOver_;
                this.btn_SalvaNuovaEsci.Image = Properties.Resources.SalvaEsci_rollOver_;

                iCodiceTabellaBaseCorrente = 0;
                // Rights for code 0 are loaded as the starting lists for the new table.
                this.clsTabBase.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", iCodiceTabellaBaseCorrente);
                this.clsTabBase.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", iCodiceTabellaBaseCorrente);

                this.grdTabellaBase.Rows.Clear();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        #endregion
        #region Evento
        /// <summary>
        /// Asks for confirmation only when a cell was changed since the last rebinding; answering
        /// No keeps the form open.
        /// </summary>
        private void btn_EsciSenzaSalvare_Click(object sender, EventArgs e)
        {
            if (bEditMode && UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.CONFERMA_USCITA_SENZA_SALVARE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No)
            {
                return;
            }
            this.Close();
        }

        /// <summary>
        /// Wired to the new-row button: focuses the grid, moves to the last row and opens the Nome
        /// editor there.
        /// </summary>
        private void btnNuovoCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovoCampo_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if (grdTabellaBase.Rows.Count > 0)
                {                   
                    this.grdTabellaBase.Focus();
                    this.grdTabellaBase.Select();

                    // Moving to the last row puts the cursor near the add-row area, where typing
                    // Nome starts a new field.
                    ClsWinFormGriglie.MoveCursorToLastRow(grdTabellaBase);
                    grdTabellaBase.CurrentRow.IsSelected = true;
                    grdTabellaBase.BeginEdit();
                    grdTabellaBase.CurrentRow.Cells["Nome"].BeginEdit();
                }
                else
                {
                    this.grdTabellaBase.Focus();
                    this.grdTabellaBase.Select();

                    this.grdTabellaBase.BeginEdit();
                    this.grdTabellaBase.CurrentRow.Cells["Nome"].BeginEdit();                    
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Wired to the save-row button: it only moves focus out of the grid to the name box or the
        /// combo and saves nothing itself.
        /// </summary>
        private void btnSalvaCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaCampo_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if (bIsNuovo)
                {
                    this.txtNomeTabellaBase.Focus();
                }
                else
                {
                    this.cmbTabellaBase.Focus();
                }                
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Wired to the restore button: drops the new-row placeholder, deletes the row in new mode,
        /// or in edit mode puts back the snapshot values when they belong to the current row.
        /// </summary>
        private void btnRipristinaCampo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristinaCampo_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if (grdTabellaBase.CurrentRow != null)
                {
                    if (grdTabellaBase.SelectedRows.Count > 0 || grdTabellaBase.CurrentRow.Index == -1)
                    {
                        if (grdTabellaBase.CurrentRow.Index == -1)
                        {
                            //Mi sposto in fondo per non lasciare un oggetto di tipo GridViewNewRowInfo nel CurrentRow
                            if (grdTabellaBase.CurrentRow is GridViewNewRowInfo)
                            {
                                // The placeholder is removed from whichever end AddNewRowPosition
                                // puts it, and only when that row's index is -1.
                                if (grdTabellaBase.Rows.Count > 0)
                                {
                                    if (grdTabellaBase.MasterTemplate.AddNewRowPosition == SystemRowPosition.Bottom)
                                    {
                                        if (grdTabellaBase.Rows[grdTabellaBase.Rows.Count - 1].Index == -1)
                                        {
                                            grdTabellaBase.Rows[grdTabellaBase.Rows.Count - 1].Delete();
                                        }
                                    }
                                    else
                                    {
                                        if (grdTabellaBase.Rows[0].Index == -1)
                                        {
                                            grdTabellaBase.Rows[0].Delete();
                                        }
                                    }
                                }
                            }

                            //Accade solo quando valido la riga da errore e poi annullo con il tasto destro. Il mouse mi porta su un oggetto di tipo GridViewInfo.
                        }
                        else
                        {
                            // A new table has nothing stored to restore to, so the row is simply
                            // removed.
                            if (bIsNuovo)
                            {
                                grdTabellaBase.CurrentRow.Delete();
                            }
                            else
                            {
                                if (riga != null && iRowIndex == grdTabellaBase.CurrentRow.Index)
                                {
                                    foreach (GridViewCellInfo cell in riga.Cells)
                                    {
                                        grdTabellaBase.CurrentRow.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Shows the rename box with its text selected, or hides it and restores the placeholder
        /// text that ValorizzaClasseTabellaBaseByInterfaccia ignores.
        /// </summary>
        private void chkRinom_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            NomeMetodo = "chkRinom_ToggleStateChanged";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (this.chkRinom.Checked)
                {
                    this.txtRinomina.Visible = true;
                    this.txtRinomina.SelectAll();
                }
                else
                {
                    this.txtRinomina.Visible = false;
                    this.txtRinomina.Text = "Nuovo nome tabella";
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Enters edit mode with nothing selected; when already in edit mode it first asks whether
        /// to drop the current changes.
        /// </summary>
        private void btnModificaTabelleBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnModificaTabelleBase_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if (bIsNuovo == false)
                    {
                        if (UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.CONFERMA_CANCELLA_MODIFICA_IN_CORSO, ClsGestioneMessaggi.MessageBoxButtonsBF.OkCancel).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                        {
                            bIsNuovo = false;
                            AbilitaGestioneModificaTabellaBase();
                            this.cmbTabellaBase.DropDownListElement.Focus();

                            this.cmbTabellaBase.SelectedIndex = -1;
                            this.cmbTabellaBase.Text = "Selezionare una tabella";
                            SvuotaClsTabellaBase();
                        }
                    }
                else
                {
                    bIsNuovo = false;
                    AbilitaGestioneModificaTabellaBase();

                    this.cmbTabellaBase.DropDownListElement.Focus();

                    this.cmbTabellaBase.SelectedIndex = -1;
                    this.cmbTabellaBase.Text = "Selezionare una tabella";
                    SvuotaClsTabellaBase();
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Enters new-table mode, asking first when a name was typed or the new table already has
        /// rows, then puts the cursor in the name box.
        /// </summary>
        private void btnNuovaTabellaBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaTabellaBase_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if ((bIsNuovo && grdTabellaBase.Rows.Count > 0) || !this.txtNomeTabellaBase.Text.Equals(string.Empty))
                {
                    if (UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.CONFERMA_NUOVA_TABELLA_BASE, ClsGestioneMessaggi.MessageBoxButtonsBF.OkCancel).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                    {
                        AbilitaGestioneNuovaTabellaBase();
                    }
                }
                else
                {
                    AbilitaGestioneNuovaTabellaBase();
                }

                // Selects the hosted text box itself so typing goes straight into the name field.
                txtNomeTabellaBase.TextBoxElement.TextBoxItem.HostedControl.Select();
                this.txtNomeTabellaBase.TextBoxElement.TextBoxItem.Focus();

            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Salva la tabella Base e cerea Nuova
        /// </summary>
        private void btnSalvaCreaNuova_Click(object sender, EventArgs e)
        {
            // Saves the new table and resets the form for another one; the success message appears
            // only when the save returns true.
            NomeMetodo = "btnSalvaCreaNuova_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if (SalvaTabellaBase(true, false))// true, false -> vado in nuova tabella
                {
                    ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Utility.clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO, Utility.ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);    
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Saves the new table and closes the form on success.
        /// </summary>
        private void btnSalvaNuovaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaNuovaEsci_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                if (SalvaTabellaBase(false, true))//false, true -> esco dalla form
                {
                    ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Utility.clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO, Utility.ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);    
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Builds a confirmation text listing linked categories, asks for a password, then calls
        /// SalvaModificaTabellaBase.
        /// </summary>
        private void btnSalvaModifica_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaModifica_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                string msgErroreParziale = "";
                string elencoCategorieMsg = string.Empty;
               if (this.bIsNuovo == false)
               {
                   if (this.cmbTabellaBase.SelectedItem != null)
                   {
                       // Linked categories are joined as " - A - B" and placed before the base
                       // confirmation text.
                       int codiceTabellaCamboDiBaseInModifica = Convert.ToInt32(this.cmbTabellaBase.SelectedValue);
                       ClsStrutturaProspettive objStrutturaProspettive = new ClsStrutturaProspettive();
                       ClsStrutturaProspettive.StrutturaProspettive_Collection structStrutturaProspettive = objStrutturaProspettive.GetCategorieAssociateA_TabelleBase(codiceTabellaCamboDiBaseInModifica);

                       if (structStrutturaProspettive != null)
                       {
                           for (int ciclo = 0; ciclo < structStrutturaProspettive.Count; ciclo++)
                           {
                               elencoCategorieMsg += " - " + structStrutturaProspettive[ciclo].Descrizione;
                           }
                       }

                       // Base text used when no categories are linked.
                       msgErroreParziale = clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.CONFERMA_MODIFICA_TAB_DI_BASE, new string[0]);

                       if (elencoCategorieMsg != string.Empty)
                       {
                           msgErroreParziale = clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.CONFERMA_MODIFICA_TAB_DI_BASE_ASSOCIATE_A, new string[] { elencoCategorieMsg }) + msgErroreParziale;
                       }
                   }
                   else
                   {
                       msgErroreParziale = clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.NESSUNA_TB_SELEZIONATA, new string[0]);
                       ClsGestioneMessaggi.GeneraErrore(this, stackTrace, msgErroreParziale, ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);    
                       return;
                   }
               }
               else
               {
                   msgErroreParziale = clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.NUOVA_TAB_DI_BASE, new string[0]);
               }

                // Password form is shown only after Yes; the save runs only when it reports that
                // the user may proceed.
                if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.CONFERMA_SALVA_MODIFICA, new string[] { msgErroreParziale }) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    Frm_RichiediPassword frmRichPwd = new Frm_RichiediPassword();
                    frmRichPwd.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.FormTabelleBase);
                    frmRichPwd.ShowDialog();

                    if (frmRichPwd.GetProcedi())
                    {
                        if (SalvaModificaTabellaBase())
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Utility.clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO, Utility.ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);
                        }
                    }
                    frmRichPwd.Dispose();
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Deletes the selected grid rows after confirmation; in edit mode primary-key rows are
        /// skipped and saved fields must pass IsCampoCancellabile.
        /// </summary>
        private void btnCancellaCampo_Click(object sender, EventArgs e)
        {
            indexPartenza = -1;
            NomeMetodo = "btnCancellaCampo_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            // Edit mode with no table chosen has nothing to delete.
            if (bIsNuovo == false && cmbTabellaBase.SelectedIndex == -1)
            {
                return;
            }

            try
            {
                if (bIsNuovo)
                {
                    if ((UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.ERR_ELIMINAZIONE_RIGA_SICURO, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo)).Equals(ClsGestioneMessaggi.DialogResultBF.Yes))
                    {
                        if (this.grdTabellaBase.SelectedRows.Count > 0)
                        {
                            // Selected indexes are collected first because deleting rows changes
                            // the selection.
                            int[] valori = new int[this.grdTabellaBase.SelectedRows.Count];

                            for (int ciclo = 0; ciclo < this.grdTabellaBase.SelectedRows.Count; ciclo++)
                            {
                                valori[ciclo] = this.grdTabellaBase.SelectedRows[ciclo].Index;
                            }

                            // Descending order deletes higher rows first, so lower indexes stay
                            // valid: a selection of 1, 4, 2 is deleted as 4, 2, 1.
                            Array.Sort(valori);
                            Array.Reverse(valori);

                            for (int ciclo = 0; ciclo < valori.Length; ciclo++)
                            {
                                this.grdTabellaBase.Rows[valori[ciclo]].Delete();
                            }
                        }
                    }
                }
                else
                {
                    if (UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ERR_ELIMINAZIONE_RIGA_SICURO).Equals(ClsGestioneMessaggi.DialogResultBF.Ok))
                    {
                        if (this.grdTabellaBase.SelectedRows.Count > 0)
                        {
                            int[] valori = new int[this.grdTabellaBase.SelectedRows.Count];

                            for (int ciclo = 0; ciclo < this.grdTabellaBase.SelectedRows.Count; ciclo++)
                            {
                                valori[ciclo] = this.grdTabellaBase.SelectedRows[ciclo].Index;
                            }

                            Array.Sort(valori);
                            Array.Reverse(valori);

                            for (int ciclo = 0; ciclo < valori.Length; ciclo++)
                            {
                                //non posso cancellare il campo primario
                                if (!Convert.ToBoolean(this.grdTabellaBase.Rows[valori[ciclo]].Cells["chkChiavePrimaria"].Value))
                                {
                                    // A row with a name is checked through its CodCampo; a row
                                    // with no name is removed without that check.
                                    string nomeCampo = "";
                                    if (this.grdTabellaBase.Rows[valori[ciclo]].Cells["Nome"].Value != null)
                                    {
                                        if (clsTabBase.IsCampoCancellabile(this.grdTabellaBase.Rows[valori[ciclo]].Cells["CodCampo"].Value.ToString(), out nomeCampo))
                                        {
                                            this.grdTabellaBase.Rows[valori[ciclo]].Delete();
                                        }
                                        else
                                        {
                                            ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Utility.clsErrori.enumTipoErrore.CADENZA_NON_CANCELLABILE, Utility.ClsStrutture.enumTipoErrore.ERRORE, nomeCampo);    
                                        }
                                    }
                                    else
                                    {
                                        this.grdTabellaBase.Rows[valori[ciclo]].Delete();
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Both rights buttons drop a pending double-click move before opening their dialog.
        /// </summary>
        private void btnDirittiGruppo_Click(object sender, EventArgs e)
        {
            indexPartenza = -1;
            ImpostaDirittiGruppo();
        }

        private void btnDirittiDitta_Click(object sender, EventArgs e)
        {
            indexPartenza = -1;
            ImpostaDirittiDitta();
        }
        
        /// <summary>
        /// Deletes the selected table after confirmation and password, refusing when any category
        /// is linked to it.
        /// </summary>
        private void btnEliminaTabellaBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaTabellaBase_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            indexPartenza = -1;
            try
            {
                ClsGestioneMessaggi.DialogResultBF msg = UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.Msg_ELIMINA_TAB_BASE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo);

                if (msg == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    //Faccio inserire la password a chi effettua l'operazione
                    Frm_RichiediPassword frmRichPwd = new Frm_RichiediPassword();
                    frmRichPwd.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.FormTabelleBase);
                    frmRichPwd.ShowDialog();

                    if (frmRichPwd.GetProcedi())
                    {
                        // clsTabBase is reloaded from the database by code, so the checks below
                        // use stored data, not the grid.
                        if (clsTabBase.ValorizzaClasseTabellaByCodice(Convert.ToInt32(this.cmbTabellaBase.SelectedValue)))
                        {
                            //Modifico la struttura della tab per POST OPERAZIONE di modifica delle categorie associate alla tabella
                            //ogni categoria dovrà rigenerare le classi entità per la gestione del bus
                           
                            //CONTROLLO SE PER TUTTE LE CRITICITA' LE CATEGORIE ASSOCIATE
                            ClsStrutturaProspettive objStrutturaProspettive = new ClsStrutturaProspettive();

                            // Uses the code of the header just loaded.
                            ClsStrutturaProspettive.StrutturaProspettive_Collection structStrutturaProspettive = objStrutturaProspettive.GetCategorieAssociateA_TabelleBase(clsTabBase.TestataTB.Codice.Value);

                            string categorie = "";

                            if (structStrutturaProspettive != null)
                            {
                                for (int ciclo = 0; ciclo < structStrutturaProspettive.Count; ciclo++)
                                {
                                    categorie += " - " + structStrutturaProspettive[ciclo].Descrizione;
                                }
                            }

                            // Any linked category blocks the deletion entirely, with a message
                            // naming the categories.
                            if (categorie != string.Empty)
                            {
                                //l'operazione è bloccante ed e' gestita nel gestore bus
                                //non effettuo altri controlli su altri campi se non su questa condizione.
                                string stringa = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.MSG_ELIMINA_TB_BASE_ASSOCIATA_CATEGORIA, new string[] { categorie });
                                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, stringa, ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);    
                                return;
                            }

                            int codice = 0;

                            // The count returned picks the prompt: with 3 the message shows "3",
                            // with 1 a single-category text, with 0 a no-category text.
                            if (clsTabBase.ValidaEliminazione(out codice))
                            {
                                if (codice > 1)
                                {
                                    msg = UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.Msg_CHIEDI_CONFERMA_ELIMINA, new String[] { codice.ToString() });
                                }
                                else if (codice == 1)
                                {
                                    // messaggio che chiede conferma eliminazione di tabelle base con 1 categoria associata
                                    msg = msg = UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.Msg_CHIEDI_CONFERMA_ELIMINA_UNA_CATEGORIA, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo);
                                }
                                else
                                {
                                    msg = UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.Msg_CHIEDI_CONFERMA_ELIMINA_SENZA_CATEGORIE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo);
                                }

                                if (msg == ClsGestioneMessaggi.DialogResultBF.Yes)
                                {
                                    // On success the form returns to edit mode with no selection
                                    // and the table list reloaded.
                                    if (clsTabBase.EliminaTabellaBase(true))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Utility.clsErrori.enumTipoErrore.ELIMINAZIONE_EFFETTUATA, Utility.ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);    
                                        AbilitaGestioneModificaTabellaBase();

                                        this.cmbTabellaBase.DropDownListElement.Focus();
                                        this.cmbTabellaBase.SelectedIndex = -1;


                                        this.cmbTabellaBase.Text = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.SELEZIONA_TABELLA, new string[0]);
                                    }
                                    else
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Utility.clsErrori.enumTipoErrore.ERRORE_SALVATAGGIO, Utility.ClsStrutture.enumTipoErrore.MESSAGGIO_BASE);    
                                    }
                                }
                            }
                        }
                    }
                    frmRichPwd.Dispose();
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Both arrow buttons delegate to SpostaCampo with the direction.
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
        #region InitGrid
        /// <summary>
        /// Gestisce l'inizializzazione delle proprietà della Griglia
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            // Clearing the edit flag here means a freshly loaded or rebuilt grid never asks for
            // exit confirmation.
            bEditMode = false;
            ValorizzaDataSource(grid);
            ImpostazioniGrigliaTabelleBase(grid);
        }

        /// <summary>
        /// Gestisce la valorizzazione della griglia dalla lista dei campi della tabella base
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid)
        {
            // Binds a copy of CorpoTB and rebuilds the custom checkbox and combo columns, then
            // fills them from the hidden string columns.
            NomeMetodo = "ValorizzaDataSource";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Null lists left by SvuotaClsTabellaBase become empty lists so binding never sees
                // null.
                if (clsTabBase.CorpoTB == null)
                {
                    clsTabBase.CorpoTB = new List<CorpoTabellaBase>();
                }

                if (clsTabBase.CorpoTBNonVisibili == null)
                {
                    clsTabBase.CorpoTBNonVisibili = new List<CorpoTabellaBase>();
                }

                // The grid is bound to a separate list, so adding or deleting grid rows does not
                // change CorpoTB; ValorizzaClasseTabellaBaseByInterfaccia rebuilds CorpoTB from
                // the rows instead.
                List<CorpoTabellaBase> collection = new List<CorpoTabellaBase>();
                collection.AddRange(clsTabBase.CorpoTB);

                grid.DataSource = null;
                grid.DataSource = collection;


                //costruisco combo per la selezione del tipo campo
                grid.Columns.Remove("cmbTipo");
                // Columns added by the previous call are removed by name before being added again.
                grid.Columns.Remove("chkChiavePrimaria");
                grid.Columns.Remove("cmbMetadato");
                grid.Columns.Remove("chkUnivoco");
                grid.Columns.Remove("chkAutoincrementante");
                grid.Columns.Remove("chkVisibile");
                grid.Columns.Remove("chkObbligatorio");
                grid.Columns.Remove("chkNascondiUtente");

                //costruzione ulteriori combo (tipo e metadato)
                GridViewComboBoxColumn tipoColumn = new GridViewComboBoxColumn();
                // Type combo shows Descrizione and stores Lettera, the letters such as "A" and "N"
                // tested elsewhere.
                tipoColumn.FieldName = "cmbTipo";
                this.grdTabellaBase.Columns.Add(tipoColumn);

                tipoColumn.DataSource = Tipo.GetTipoGeneric();
                tipoColumn.Width = 100;
                tipoColumn.DisplayMember = "Descrizione";
                tipoColumn.ValueMember = "Lettera";

                GridViewCheckBoxColumn chkChiavePrimaria = new GridViewCheckBoxColumn();
                chkChiavePrimaria.FieldName = "chkChiavePrimaria";
                this.grdTabellaBase.Columns.Add(chkChiavePrimaria);

                GridViewComboBoxColumn metadatoColumn = new GridViewComboBoxColumn();

                // The metadata list is fetched again on each call, and the "---" entry is appended
                // before binding.
                ClsMetadato.Metadato_Collection metadati = new ClsMetadato().GetAllCollection();
                //aggiungiamo l'opzione nulla a tutti i campi metadato
                metadatoNull.Descrizione = "---";
                metadati.Add(metadatoNull);
                metadatoColumn.DataSource = metadati;
                metadatoColumn.FieldName = "cmbMetadato";
                this.grdTabellaBase.Columns.Add(metadatoColumn);
                metadatoColumn.Width = 200;
                metadatoColumn.DisplayMember = "Descrizione";
                metadatoColumn.ValueMember = "Nome";

                GridViewCheckBoxColumn chkUnivoco = new GridViewCheckBoxColumn();
                chkUnivoco.FieldName = "chkUnivoco";
                this.grdTabellaBase.Columns.Add(chkUnivoco);

                GridViewCheckBoxColumn chkAutoincrementante = new GridViewCheckBoxColumn();
                chkAutoincrementante.FieldName = "chkAutoincrementante";
                this.grdTabellaBase.Columns.Add(chkAutoincrementante);

                GridViewCheckBoxColumn chkVisibile = new GridViewCheckBoxColumn();
                chkVisibile.FieldName = "chkNascondiUtente";
                this.grdTabellaBase.Columns.Add(chkVisibile);

                GridViewCheckBoxColumn chkObbligatorio = new GridViewCheckBoxColumn();
                chkObbligatorio.FieldName = "chkObbligatorio";
                this.grdTabellaBase.Columns.Add(chkObbligatorio);

                //su colonne custom impostiamo tutti i valori corretti
                for (int indice = 0; indice < grid.Rows.Count; indice++)
                {
                    // Each row's custom cells are filled from the hidden columns; null flags
                    // become unticked, except chkNascondiUtente, which becomes ticked.
                    grid.Rows[indice].Cells["cmbTipo"].Value = grid.Rows[indice].Cells["Tipo"].Value;
                    grid.Rows[indice].Cells["cmbMetadato"].Value = grid.Rows[indice].Cells["Metadato"].Value == null ? "" : grid.Rows[indice].Cells["Metadato"].Value.ToString();

                    if (grid.Rows[indice].Cells["ChiavePrimaria"].Value == null)
                    {
                        // se sui vecchi campi è NULL setto il valore di default a "N" per non fare cambiare i dati inconsapevolmente
                        grid.Rows[indice].Cells["chkChiavePrimaria"].Value = false;
                    }
                    else
                    {
                        grid.Rows[indice].Cells["chkChiavePrimaria"].Value = (grid.Rows[indice].Cells["ChiavePrimaria"].Value).ToString() == "S";
                    }

                    if (grid.Rows[indice].Cells["Univoco"].Value == null)
                    {
                        // se sui vecchi campi è NULL setto il valore di default a "N" per non fare cambiare i dati inconsapevolmente
                        grid.Rows[indice].Cells["chkUnivoco"].Value = false;
                    }
                    else
                    {
                        grid.Rows[indice].Cells["chkUnivoco"].Value = grid.Rows[indice].Cells["Univoco"].Value.ToString() == "S";
                    }

                    if (grid.Rows[indice].Cells["Autoincrementante"].Value == null)
                    {
                        // se sui vecchi campi è NULL setto il valore di default a "N" per non fare cambiare i dati inconsapevolmente
                        grid.Rows[indice].Cells["chkAutoincrementante"].Value = false;
                    }
                    else
                    {
                        grid.Rows[indice].Cells["chkAutoincrementante"].Value = grid.Rows[indice].Cells["Autoincrementante"].Value.ToString() == "S";
                    }

                    // The checkbox is inverted: Visibile "S" leaves chkNascondiUtente unticked,
                    // "N" ticks it, and null ticks it too.
                    if (grid.Rows[indice].Cells["Visibile"].Value == null)
                    {
                        //ATTENTO A QUESTA CHECK CHE DEVE ESSERE CONTROINTUITIVA
                        // se sui vecchi campi è NULL setto il valore di default a "S" per non fare cambiare i dati inconsapevolmente
                        grid.Rows[indice].Cells["chkNascondiUtente"].Value = true;
                    }
                    else
                    {
                        grid.Rows[indice].Cells["chkNascondiUtente"].Value = grid.Rows[indice].Cells["Visibile"].Value.ToString() == "S" ? false : true;
                    }

                    if (grid.Rows[indice].Cells["Obbligatorio"].Value == null)
                    {
                        // se sui vecchi campi è NULL setto il valore di default a "N" per non fare cambiare i dati inconsapevolmente
                        grid.Rows[indice].Cells["chkObbligatorio"].Value = false;
                    }
                    else
                    {
                        grid.Rows[indice].Cells["chkObbligatorio"].Value = grid.Rows[indice].Cells["Obbligatorio"].Value.ToString() == "S";
                    }
                }
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Gestione delle impostazioni iniziali della Grid
        /// </summary>
        public void ImpostazioniGrigliaTabelleBase(RadGridView grid)
        {
            // Hides the string and code columns, makes Posizione visible but read-only, sets
            // headers and widths, and moves the edited columns into a fixed order.
            NomeMetodo = "ImpostazioniGrigliaTabelleBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //nascondo colonne di informazioni
                grid.Columns["Tipo"].IsVisible = false;
                // Only the checkbox and combo columns are edited; their string twins stay hidden
                // and are written back by RowValidating.
                grid.Columns["ChiavePrimaria"].IsVisible = false;
                grid.Columns["Univoco"].IsVisible = false;
                grid.Columns["Visibile"].IsVisible = false;
                grid.Columns["Autoincrementante"].IsVisible = false;
                grid.Columns["Metadato"].IsVisible = false;
                grid.Columns["CodTabella"].IsVisible = false;
                grid.Columns["CodCampo"].IsVisible = false;
                // Posizione is only changed by numbering and moves, never by typing.
                grid.Columns["Posizione"].IsVisible = true;
                grid.Columns["Posizione"].ReadOnly = true;
                grid.Columns["Obbligatorio"].IsVisible = false;
                grid.Columns["DescrizioneCategoria"].IsVisible = false;
                grid.Columns["ValorePerAlimenta"].IsVisible = false;

                // Custom columns take the same names as the stored fields they mirror.
                grid.Columns["cmbMetadato"].HeaderText = "Metadato";
                grid.Columns["cmbTipo"].HeaderText = "Tipo";
                grid.Columns["chkChiavePrimaria"].HeaderText = "Chiave Primaria";
                grid.Columns["chkUnivoco"].HeaderText = "Univoco";
                grid.Columns["chkAutoincrementante"].HeaderText = "Autoincrementante";
                grid.Columns["chkNascondiUtente"].HeaderText = "Nascondi su zoom";
                grid.Columns["cmbMetadato"].HeaderText = "Metadato";
                grid.Columns["ValDefault"].HeaderText = "Valore Default";
                grid.Columns["chkObbligatorio"].HeaderText = "Obbligatorio";

                grid.Columns["Nome"].Width = 100;
                grid.Columns["Posizione"].Width = 100;
                grid.Columns["cmbTipo"].Width = 100;
                grid.Columns["Lunghezza"].Width = 100;
                grid.Columns["ValDefault"].Width = 100;
                grid.Columns["chkChiavePrimaria"].Width = 100;
                grid.Columns["chkAutoincrementante"].Width = 120;
                grid.Columns["chkUnivoco"].Width = 70;
                grid.Columns["chkNascondiUtente"].Width = 140;

                //faccio in modo che le colonne visibili siano dove voglio io

                // ordine colonne modificato per problemi di ridimensionamento
                grid.Columns.Move(grid.Columns["Posizione"].Index, 13);
                
                // Posizione goes to index 13 first, then the other columns fill indexes 1 to 9 and
                // 12; this relies on the grid having at least 14 columns.
                grid.Columns.Move(grid.Columns["Nome"].Index, 1);
                grid.Columns.Move(grid.Columns["cmbTipo"].Index, 2);
                grid.Columns.Move(grid.Columns["Lunghezza"].Index, 3);
                grid.Columns.Move(grid.Columns["cmbMetadato"].Index, 4);
                grid.Columns.Move(grid.Columns["ValDefault"].Index, 5);
                grid.Columns.Move(grid.Columns["chkChiavePrimaria"].Index, 6);
                grid.Columns.Move(grid.Columns["chkAutoincrementante"].Index, 7);
                grid.Columns.Move(grid.Columns["chkUnivoco"].Index, 8);
                grid.Columns.Move(grid.Columns["chkObbligatorio"].Index, 9);
                grid.Columns.Move(grid.Columns["chkNascondiUtente"].Index, 12);

                // Saved layout is reapplied after the columns are rebuilt.
                UtilityInterfaccia.clsLayoutGriglie.InizializzaLayoutGriglie(this);
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }

        /// <summary>
        /// Gestisce l'inizializzazione delle Combo della maschera
        /// </summary>
        private void LoadComboTabellaBase()
        {
            // Binds the table combo to all table headers sorted by Descrizione, showing
            // Descrizione and using Codice as value, then empties the grid.
            NomeMetodo = "LoadComboTabellaBase";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaTabellaBase tab = new TestaTabellaBase();
                this.cmbTabellaBase.Width = 200;
                this.cmbTabellaBase.DisplayMember = "Descrizione";
                this.cmbTabellaBase.ValueMember = "Codice";

                // Rebinding the combo may change the selection, and then the selection handler
                // loads that table.
                this.cmbTabellaBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
                this.grdTabellaBase.Rows.Clear();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, Err.ToString(), ClsStrutture.enumTipoErrore.ERRORE);    
            }
        }
        #endregion evento

        /// <summary>
        /// Opens the dynamic filter form for the current table and copies the chosen identifier
        /// into the association box; the value is saved through
        /// ValorizzaClasseTabellaBaseByInterfaccia.
        /// </summary>
        private void btnAssMultipla_Click(object sender, EventArgs e)
        {
            //Apro maschera Filtri dinamici per TB di Base Corrente

            if (clsTabBase != null && clsTabBase.TestataTB != null)
            {
                // Requires a header with a code, so it works only after a table has been loaded in
                // edit mode.
                if (clsTabBase.TestataTB.Codice.HasValue)
                {
                    frmFiltroDinamico f = new frmFiltroDinamico((Utility.ClsStrutture.enumProvenienzaZoom.ASSOCIAZIONE_VALORE_MULTIPLO), Convert.ToInt32(clsTabBase.TestataTB.Codice), null, null);

                    f.ShowDialog();

                    string IdentificativoTabBase = f.ItemTabellaBase;

                    if (IdentificativoTabBase != null && IdentificativoTabBase != String.Empty)
                    {
                        this.txtIdentificativoAssoicazioneMultipla.Text = IdentificativoTabBase;
                    }

                    f.Dispose();
                }
            }
        }

        /// <summary>
        /// Wired to the "x" button: clears the multiple-association identifier.
        /// </summary>
        private void radButton1_Click(object sender, EventArgs e)
        {
            this.txtIdentificativoAssoicazioneMultipla.Text = "";
        }

        /// <summary>
        /// Two-step move by double-click: the first click marks the start row, the second moves
        /// that field to the clicked position.
        /// </summary>
        private void grdTabellaBase_DoubleClick(object sender, EventArgs e)
        {
            try
            {
                // First double-click stores the start Posizione from the bound item and highlights
                // the row.
                if (indexPartenza == -1)
                {
                    //DETERMINO IL "TO"Posizione
                    indexPartenza = ((sender as RadGridView).CurrentRow.DataBoundItem as CorpoTabellaBase).Posizione.Value;
                    ColoraRigaCorrente(true);
                }
                else
                {
                    // Second double-click reads the target Posizione the same way.
                    int indexFinale = ((sender as RadGridView).CurrentRow.DataBoundItem as CorpoTabellaBase).Posizione.Value;

                    // Grid edits are pushed into clsTabBase before Sposta changes positions.
                    ValorizzaClasseTabellaBaseByInterfaccia();

                    // Direction is Su when the target is above: from 5 to 2 moves up, from 2 to 5
                    // moves down; the same row twice only clears the highlight.
                    if (indexFinale != indexPartenza)
                    {
                        ClsStrutture.enumDirezioni tipoDirezioneSpostamento = ClsStrutture.enumDirezioni.Giu;
                        if (indexFinale < indexPartenza)
                        {
                            tipoDirezioneSpostamento = ClsStrutture.enumDirezioni.Su;
                        }

                        clsTabBase.Sposta(indexPartenza,indexFinale, tipoDirezioneSpostamento);
                        ReloadGrid(grdTabellaBase);
                    }

                    indexPartenza = -1;
                    ColoraRigaCorrente(false);
                }
            }
            catch (Exception)
            {
                
            }
        }

        /// <summary>
        /// Highlights the current row in light blue, or resets every cell of every row to the table
        /// background.
        /// </summary>
        private void ColoraRigaCorrente(bool bSelezonata)
        {
            try
            {
                if (bSelezonata)
                {
                    foreach (var cell in grdTabellaBase.CurrentRow.Cells)
                    {
                        cell.Style.BackColor = System.Drawing.Color.LightBlue;
                        cell.Style.GradientStyle = Telerik.WinControls.GradientStyles.Solid;
                        cell.Style.CustomizeFill = true;
                    }
                }
                else
                {
                    // Reset covers all rows because the highlighted row may no longer be current
                    // after rebinding.
                    foreach (var row in grdTabellaBase.Rows)
                    {
                        foreach (var cell in row.Cells)
                        {
                            cell.Style.BackColor = grdTabellaBase.TableElement.BackColor;
                            cell.Style.GradientStyle = Telerik.WinControls.GradientStyles.Solid;
                            cell.Style.CustomizeFill = true;
                        }
                    }
                }
            }
            catch (Exception)
            {
                
                // Rethrows to the caller; the double-click handler catches and ignores it.
                throw;
            }
        }


        #endregion
    }
}
