/*
 * Edits the rows of a base table that the user picks, shown in a Telerik grid. A dropdown lists
 * the table headers, and choosing one loads that table's data through a shared ClsTabellaBase
 * object. Each grid row is written back when the grid validates it. ReloadGrid is the hub: it
 * points clsTabBase at the selected table code, rebinds the grid, hides the CodiceDitta and
 * Importato columns, makes auto-increment columns read-only and stores the key column names in the
 * grid's Tag. RowValidating inserts or updates rows, CellBeginEdit reads Tag to block key edits,
 * and rows with Importato "S" are locked against editing and deletion. The form size is remembered
 * per login.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie.Properties;
using UtilityInterfaccia;
using Utility;
using static Utility.ClsStrutture;

namespace TelerikWinFormGriglie
{
    public class frm_AlimentaTabellaBase : TelerikBase
    {
        /// <summary>
        /// Class name that GetChiamante pairs with NomeMetodo to label the caller in error reports.
        /// </summary>
        const string NomeClasse = "frm_AlimentaTabellaBase";

        #region Proprietà Classe

        #region Proprietà

        /// <summary>
        /// Set to true by LoadTabella when a valid table is selected, and to false otherwise.
        /// </summary>
        private bool IsTabellaSelezionata = false;
        /// <summary>
        /// DataTable last returned by GetTabellaBase and bound to the grid; each reload replaces it
        /// with a new one instead of updating it.
        /// </summary>
        private DataTable dttTabellaBase = new DataTable();
        /// <summary>
        /// How the form was opened: the menu entry for the parameterless and code constructors, or
        /// the argument given to the provenance constructor.
        /// </summary>
        private enumProvenienzaAlimentaTabelleBase provenienzaCorrente;

        /// <summary>
        /// Raised by LoadComboTabellaBase when no base table is available; the Load handler checks
        /// it first and closes the form, so it never shows an empty dropdown.
        /// </summary>
        public bool bChiudi = false;
        private string strErroreValidazioneCelle = string.Empty;

        /// <summary>
        /// Data-access object shared by every operation here. ReloadGrid points it at the selected
        /// table code, so inserts, updates and deletes act on whichever table it last loaded.
        /// </summary>
        private ClsTabellaBase clsTabBase = new ClsTabellaBase(null);
        /// <summary>
        /// Saves and restores the form width and height under the FORM_ALIMENTA_TABELLE_BASE key
        /// for the current login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #endregion

        #endregion

        #region Costruttori

        /// <summary>
        /// Opens with a table preselected. Assigning SelectedValue raises SelectedIndexChanged,
        /// which loads the grid. Any exception from the assignment is swallowed, and the form stays
        /// open without a selection.
        /// </summary>
        public frm_AlimentaTabellaBase(int CodTabellaBase)
        {
            InitAlimentaTabellaBase();
            try
            {
                cmbTabBase.SelectedValue = CodTabellaBase;

            }
            catch
            {

            }

        }

        /// <summary>
        /// Opens with no table selected; the user picks one from the dropdown.
        /// </summary>
        public frm_AlimentaTabellaBase()
        {
            InitAlimentaTabellaBase();
        }

        /// <summary>
        /// Shared setup for the first two constructors. InitializeComponent must run before
        /// LoadComboTabellaBase because it creates the combo and command bars. The sender fields,
        /// including the static ones, are then set so the data classes report messages against this
        /// form. TestataTB is checked for null before use.
        /// </summary>
        private void InitAlimentaTabellaBase()
        {
            provenienzaCorrente = enumProvenienzaAlimentaTabelleBase.ConMenuTabelleBase;
            InitializeComponent();
            if (LoadComboTabellaBase())
            {
                ImpostaCommandBar();
                cmbTabBase.Focus();
                clsTabBase.senderPerGestore = this;
                if (clsTabBase.TestataTB != null)
                {
                    clsTabBase.TestataTB.senderPerGestore = this;
                }

                ClsTabellaBase.senderStatico = this;
                TestaTabellaBase.senderStatico = this;
                CorpoTabellaBase.senderStatico = this;
            }
            // During history navigation, every button that writes data is disabled; table
            // selection and exit stay available.
            if (ClsBackUpNavigazione.bNavigazioneStorico)
            {
                btnAllineaDatiDaGestionale.Enabled = false;
                btnEliminaRiga.Enabled = false;
                btnNuovaRiga.Enabled = false;
                btnSalva.Enabled = false;
                btnSalvaCreaNuova.Enabled = false;
                btnSalvaNuovaEsci.Enabled = false;
                btnSalvaRiga.Enabled = false;
            }
        }
        /// <summary>
        /// Costruttore per richiamo da maschera di alimentazione tabelle di base
        /// </summary>
        /// <param name="provenienza"></param>
        /// <param name="idTabCorrente"></param>
        public frm_AlimentaTabellaBase(enumProvenienzaAlimentaTabelleBase provenienza, int idTabCorrente)
        {
            // Used when opening from the table-model data-source screen. With that provenance the
            // given table is selected, which loads it through SelectedIndexChanged, and the
            // dropdown is disabled so the table cannot change. This constructor does not call
            // InitAlimentaTabellaBase, so the history-navigation lock is not applied here.
            NomeMetodo = "frm_AlimentaTabellaBase_Costruttore";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();

                if (LoadComboTabellaBase())
                {
                    ImpostaCommandBar();
                    cmbTabBase.Focus();
                    clsTabBase.senderPerGestore = this;
                    clsTabBase.TestataTB.senderPerGestore = this;
                    ClsTabellaBase.senderStatico = this;
                    TestaTabellaBase.senderStatico = this;
                    CorpoTabellaBase.senderStatico = this;
                    provenienzaCorrente = provenienza;

                    if (provenienza == enumProvenienzaAlimentaTabelleBase.TabelleModelliFontiDati)
                    {
                        cmbTabBase.SelectedValue = idTabCorrente;
                        cmbTabBase.Enabled = false;
                    }
                }

            }
            catch (Exception ex)
            {
                // Any exception during construction is reported with the constructor's caller
                // label and does not propagate.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }

        }

        #endregion

        /// <summary>
        /// Closes at once when bChiudi was set during construction. Otherwise it reapplies the
        /// command bar setup, disables the three editing bars when the module security check
        /// returns true, and restores the saved size.
        /// </summary>
        private void frm_AlimentaTabellaBase_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_AlimentaTabellaBase_Load";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            int NLarghezza;
            int NAltezza;
            string MessaggioErrore;
            try
            {
                if (this.bChiudi)
                {
                    this.Close();
                    return;
                }
                ImpostaCommandBar();

                if (new ClsSecurity(this).IsComputerAbilitatoModulo(enumModuli.NTS_DatiBase))
                {
                    cmbBarGenerale.Enabled = false;
                    cmbBarRiga.Enabled = false;
                    cmdBarAllinea.Enabled = false;
                }

                MessaggioErrore = string.Empty;
                // GetRecent reports whether a saved size exists for this login and key. Only then
                // are the width and height applied, and the window is recentered for the new size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ALIMENTA_TABELLE_BASE", out NLarghezza, out NAltezza))
                {
                    this.Width = NLarghezza;
                    this.Height = NAltezza;
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }

        }

        /// <summary>
        /// Saves the final size under the same key that Load reads, so the next opening restores
        /// it.
        /// </summary>
        private void frm_AlimentaTabellaBase_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_AlimentaTabellaBase_FormClosed";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_ALIMENTA_TABELLE_BASE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Saves a row to storage as soon as the grid validates it, which happens when the user
        /// leaves an edited row. Filter rows and unmodified rows are skipped. New rows go to
        /// InsertTabDinamicaTabellaBase and existing rows to UpdateTabDinamicaTabellaBase. If any
        /// column fails validation, the row's ErrorText is set and the event is cancelled so the
        /// user stays on the row; nothing is written.
        /// </summary>
        private void grdTabellaBase_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grdTabellaBase_RowValidating";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Row != null)
                {
                    // ErrorText is cleared first so an earlier failure does not block this
                    // attempt; the later checks treat an empty ErrorText as success.
                    e.Row.ErrorText = string.Empty;
                    string vErrore = string.Empty;


                    //verifico se la riga è un filtro
                    if (!(e.Row is GridViewFilteringRowInfo) && e.Row.IsModified)
                    {
                        //Verifico se la riga è nuova
                        if ((e.Row is GridViewNewRowInfo))
                        {
                            if (!vErrore.Equals(string.Empty))
                            {
                                e.Cancel = true;
                                e.Row.ErrorText = vErrore;
                            }

                            if (e.Row.ErrorText.Equals(string.Empty))
                            {
                                e.Row.ErrorText = string.Empty;
                                List<ClsValoriCorpoTabellaBase> listacorpo = new List<ClsValoriCorpoTabellaBase>();

                                // Each cell becomes a column descriptor carrying its value. The
                                // descriptor is first built from the grid's current row. If it
                                // marks a system column, the system value is written into that
                                // cell; otherwise the descriptor is rebuilt from the cell's own
                                // value.
                                foreach (GridViewCellInfo cell in e.Row.Cells)
                                {
                                    CorpoTabellaBase cCorpoTb = new CorpoTabellaBase();
                                    ClsValoriCorpoTabellaBase clsCorpo = new ClsValoriCorpoTabellaBase();
                                    cCorpoTb = ClsTabellaBase.ValorizzaImpostazioniColonna(Convert.ToInt32(cmbTabBase.SelectedValue), grdTabellaBase.CurrentRow.Cells[cell.ColumnInfo.FieldName].Value, cell.ColumnInfo.FieldName);
                                    if (cCorpoTb.IsColonnaDiSistema())
                                    {
                                        grdTabellaBase.CurrentRow.Cells[cell.ColumnInfo.FieldName].Value = cCorpoTb.GetValoreSistemaPerColonnaTabellaBase();
                                    }
                                    else
                                    {
                                        cCorpoTb = ClsTabellaBase.ValorizzaImpostazioniColonna(Convert.ToInt32(cmbTabBase.SelectedValue), cell.Value, cell.ColumnInfo.FieldName);
                                    }
                                    if (clsTabBase.ValidaInserimentoRigaTabellaBase(cCorpoTb, Convert.ToInt32(cmbTabBase.SelectedValue)))
                                    {
                                        clsCorpo.CorpoTabellaBase = cCorpoTb;
                                        // A null ValorePerAlimenta is replaced by the default for
                                        // the column type, so every inserted column carries a
                                        // value.
                                        clsCorpo.Valore = cCorpoTb.ValorePerAlimenta == null ? Tipo.GetValDefaultByTipo(cCorpoTb.Tipo) : cCorpoTb.ValorePerAlimenta.ToString();
                                        // When the table header has Generale equal to "S", the
                                        // CodiceDitta column is left out of the insert; for other
                                        // tables every validated column is sent.
                                        if (clsTabBase.TestataTB.Generale != "S" || cCorpoTb.Nome != "CodiceDitta")
                                        {
                                            listacorpo.Add(clsCorpo);
                                        }

                                        // Writes the normalised value back into the cell so the
                                        // grid shows what will be inserted.
                                        cell.Value = clsCorpo.Valore;
                                    }
                                    else
                                    {
                                        e.Row.ErrorText = "Validazione Fallita.";
                                        e.Cancel = true;
                                        return;
                                    }
                                }
                                if (e.Row.ErrorText.Equals(string.Empty))
                                {
                                    // Reached only when every cell passed validation, since a
                                    // failure returns earlier. The grid is unbound before the
                                    // insert and rebound by ReloadGrid, so the new row appears
                                    // from the reloaded data.
                                    this.grdTabellaBase.DataSource = null;
                                    clsTabBase.InsertTabDinamicaTabellaBase(listacorpo, false);
                                    ReloadGrid(grdTabellaBase);
                                }
                            }
                        }
                        else //in caso di modifica di riga
                        {
                            if (!vErrore.Equals(string.Empty))
                            {
                                e.Cancel = true;
                                e.Row.ErrorText = vErrore;
                                return;
                            }
                            else
                            {
                                if (e.Row.ErrorText.Equals(string.Empty))
                                {
                                    e.Row.ErrorText = string.Empty;
                                    List<ClsValoriCorpoTabellaBase> listacorpo = new List<ClsValoriCorpoTabellaBase>();
                                    // Update path: each cell is checked with
                                    // ValidaModificaRigaTabellaBase, and the first failure cancels
                                    // and returns before anything is written.
                                    foreach (GridViewCellInfo cell in e.Row.Cells)
                                    {
                                        ClsValoriCorpoTabellaBase clsCorpo = new ClsValoriCorpoTabellaBase();
                                        CorpoTabellaBase cCorpoTb = ClsTabellaBase.ValorizzaImpostazioniColonna(Convert.ToInt32(cmbTabBase.SelectedValue), grdTabellaBase.CurrentRow.Cells[cell.ColumnInfo.FieldName].Value, cell.ColumnInfo.FieldName);
                                        if (clsTabBase.ValidaModificaRigaTabellaBase(cCorpoTb, Convert.ToInt32(cmbTabBase.SelectedValue)))
                                        {
                                            clsCorpo.CorpoTabellaBase = cCorpoTb;
                                            clsCorpo.Valore = cCorpoTb.ValorePerAlimenta == null ? Tipo.GetValDefaultByTipo(cCorpoTb.Tipo) : cCorpoTb.ValorePerAlimenta.ToString();

                                            // Only columns that are neither auto-increment nor
                                            // marked as key become update values. For example,
                                            // with Id (key, auto-increment), Codice (key) and
                                            // Descrizione, only Descrizione is updated; Id and
                                            // Codice become the filters built below.
                                            if (cCorpoTb.Autoincrementante != "S" && cCorpoTb.ChiavePrimaria == "N")
                                            {
                                                listacorpo.Add(clsCorpo);
                                            }
                                        }
                                        else
                                        {
                                            e.Row.ErrorText = "Validazione in modifica riga fallita.";
                                            e.Cancel = true;
                                            return;
                                        }

                                    }
                                    if (e.Row.ErrorText.Equals(string.Empty))
                                    {
                                        // The key columns, with this row's values, become filters
                                        // that identify the record. The flag passed with them is
                                        // false when the header's Generale is "S" and true
                                        // otherwise.
                                        List<CorpoTabellaBase> ListaChiave = ValorizzaListaChiave(e.Row, grdTabellaBase, Convert.ToInt32(cmbTabBase.SelectedValue));
                                        bool bIsGeneratoreSequenza = clsTabBase.TestataTB.Generale == "S" ? false : true;
                                        List<ClsFiltroGenerico> ListaFiltri = ClsTabellaBase.ValorizzaFiltriByRecord(ListaChiave, bIsGeneratoreSequenza);
                                        clsTabBase.UpdateTabDinamicaTabellaBase(Convert.ToInt32(cmbTabBase.SelectedValue), listacorpo, ListaFiltri);
                                    }
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(sender, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }
        }

        /// <summary>
        /// Any change of selection, including the reset to index -1 in LoadComboTabellaBase, goes
        /// through LoadTabella.
        /// </summary>
        private void cmbTabBase_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbTabBase_SelectedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            LoadTabella(Chiamante);
        }

        /// <summary>
        /// With no selection, the grid is hidden and the form is marked as having no table. With a
        /// selection, the grid is shown and rebuilt by ReloadGrid. The read-only and Tag steps that
        /// follow repeat for the same table what ReloadGrid has just done. Exceptions are reported
        /// verbosely.
        /// </summary>
        private void LoadTabella(string Chiamante)
        {
            try
            {
                if (cmbTabBase.SelectedIndex == -1)
                {
                    grdTabellaBase.Visible = false;
                }
                if (cmbTabBase.SelectedValue != null && cmbTabBase.SelectedIndex != -1)

                {
                    IsTabellaSelezionata = true;
                    grdTabellaBase.Visible = true;

                    ReloadGrid(grdTabellaBase);



                    CorpoTabellaBase_Collection listaComponenti = clsTabBase.GetListaCampiVisibiliTabellaByCodice(cmbTabBase.SelectedValue);
                    // Tag is reset, then rebuilt as a semicolon-terminated list of key column
                    // names, e.g. "Id;Codice;". CellBeginEdit splits this list to block edits on
                    // those columns.
                    grdTabellaBase.Tag = "";
                    foreach (CorpoTabellaBase cr in listaComponenti)
                    {
                        if (cr.Autoincrementante == "S")
                        {
                            grdTabellaBase.Columns[cr.Nome].ReadOnly = true;
                        }
                        if (cr.ChiavePrimaria == "S")
                        {
                            grdTabellaBase.Tag += cr.Nome.ToString() + ";";
                        }
                    }
                }
                else
                {
                    IsTabellaSelezionata = false;
                }


            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }

        }

        /// <summary>
        /// Shows the rollover image, then deletes the selected rows after asking for confirmation.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            ImpostaImmaginiPulsante(btnEliminaRiga, Resources.EliminaRighe_rollOver_);
            EliminaRigheSelezionate(grdTabellaBase);
        }

        /// <summary>
        /// Moves to the last row and opens its first cell for editing; does nothing when the
        /// dropdown holds no tables.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            if (cmbTabBase.Items.Count == 0)
            {
                return;
            }
            NomeMetodo = "btnNuovaRiga_Click";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaImmaginiPulsante(btnNuovaRiga, Resources.NuovaRiga_rollOver_);
                ClsWinFormGriglie.MoveCursorToLastRow(grdTabellaBase);
                grdTabellaBase.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }

        }
        /// <summary>
        /// Closes the form and writes nothing itself; rows are saved one by one in RowValidating.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbTabBase.Items.Count == 0)
                {
                    return;
                }
                ImpostaImmaginiPulsante(btnSalvaRiga, Resources.SalvaRiga_rollOver_);
                this.Close();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }
        }
        /// <summary>
        /// Moving the cursor to the next row leaves the current one, which raises RowValidating and
        /// so saves it.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            if (cmbTabBase.Items.Count == 0)
            {
                return;
            }
            NomeMetodo = "btnSalvaRiga_Click";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaImmaginiPulsante(btnSalvaRiga, Resources.SalvaRiga_rollOver_);
                ClsWinFormGriglie.MoveCursorToNextRow(grdTabellaBase);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }

        }

        /// <summary>
        /// Cancels the pending edit, reloads the table from storage, runs AnnullaModifiche on the
        /// grid and moves the selection up one row.
        /// </summary>
        private void btnRipristinaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristinaRiga_Click";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaImmaginiPulsante(btnRipristinaRiga, Resources.RipristinaRiga_rollOver_);
                grdTabellaBase.CancelEdit();
                ReloadGrid(grdTabellaBase);
                AnnullaModifiche(grdTabellaBase);
                grdTabellaBase.GridNavigator.SelectPreviousRow(1);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }

        }

        /// <summary>
        /// Runs AllineaGestionale with an empty first argument and true. On failure its error text
        /// is shown; on success an informative completion message appears. The grid is reloaded in
        /// both cases.
        /// </summary>
        private void btnAllineaDatiDaGestionale_Click(object sender, EventArgs e)
        {
            if (cmbTabBase.Items.Count == 0)
            {
                return;
            }
            NomeMetodo = "btnAllineaDatiDaGestionale_Click";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            if (clsTabBase.AllineaGestionale(string.Empty, true, out string MessaggioErrore) == false)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, MessaggioErrore);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.operazioneRiuscita, ClsStrutture.enumTipoErrore.Informativo);
            }
            ReloadGrid(grdTabellaBase);
        }

        /// <summary>
        /// Shows the rollover image and closes the form.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            ImpostaImmaginiPulsante(btnEsci, Resources.EsciSenzaSalvare_rollOver_);
            this.Close();


        }

        /// <summary>
        /// Applies the default command bar style to all four strips. When the module security check
        /// returns true, the general, row and alignment bars are disabled, but the exit strip stays
        /// usable.
        /// </summary>
        private void ImpostaCommandBar()
        {
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmbBarGenerale);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarAllinea);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmdBarGrafica);
            ClsUtilityTelerik.ImpostaCommandBarDefault(cmbBarRiga);
            if (new ClsSecurity(this).IsComputerAbilitatoModulo(enumModuli.NTS_DatiBase))
            {
                cmbBarGenerale.Enabled = false;
                cmbBarRiga.Enabled = false;
                cmdBarAllinea.Enabled = false;
            }
        }


        /// <summary>
        /// Binds the dropdown to the visible table headers, ordered by Descrizione, showing
        /// Descrizione with Codice as the value. A null or empty result sets bChiudi so Load closes
        /// the form. SelectedIndex is forced to -1 and a prompt text is shown, so nothing loads
        /// until the user chooses. It returns true on both the success and the exception path.
        /// </summary>
        private bool LoadComboTabellaBase()
        {
            NomeMetodo = "LoadComboTabellaBase";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                cmbTabBase.Width = 200;
                cmbTabBase.DisplayMember = "Descrizione";
                cmbTabBase.ValueMember = "Codice";
                TestaTabellaBase_Collection dtt = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
                if (dtt == null || dtt.Count == 0)
                {
                    bChiudi = true;
                }
                cmbTabBase.DataSource = dtt;
                cmbTabBase.DropDownListElement.Focus();
                cmbTabBase.SelectedIndex = -1;
                cmbTabBase.Text = "Selezionare una tabella";




                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
                return true;
            }
        }




        /// <summary>
        /// Funzione che permette di ricaricare la gridLista
        /// </summary>
        public void ReloadDatiGrid()
        {
            // Rebinds the grid from clsTabBase's current table and reapplies highlighting when the
            // checkbox is on. Unlike ReloadGrid, it does not point clsTabBase at the combo's
            // selection, hide columns or rebuild Tag, so it relies on the right table already
            // being loaded.
            clsTabBase.senderPerGestore = this;
            dttTabellaBase = clsTabBase.GetTabellaBase(false, null, " AND ");
            grdTabellaBase.DataSource = dttTabellaBase;
            if (chkEvidenzia.Checked)
            {
                SetColorRighe(grdTabellaBase);
            }

        }



        /// <summary>
        /// Central reload, used after every write. It does nothing unless a table is selected. When
        /// ValorizzaClasseTabellaByCodice loads that table's definition, the grid is emptied and
        /// bound to fresh data. CodiceDitta and Importato are hidden (matched trimmed and
        /// lower-case), auto-increment columns become read-only, and key names go into Tag. Every
        /// caller in this class passes grdTabellaBase, which the Tag and ReadOnly steps address
        /// directly.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            NomeMetodo = "ReloadGrid";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                clsTabBase.senderPerGestore = this;

                if (this.cmbTabBase.SelectedValue != null)
                {
                    if (clsTabBase.ValorizzaClasseTabellaByCodice(Convert.ToInt32(this.cmbTabBase.SelectedValue.ToString())) == true)
                    {
                        // The grid is emptied before the new DataTable is bound, so no rows from
                        // the previous table remain.
                        grid.DataSource = null;
                        grid.Rows.Clear();
                        String StrErr = String.Empty;
                        dttTabellaBase = clsTabBase.GetTabellaBase(false, null, " AND ");
                        grid.DataSource = dttTabellaBase;
                        List<String> listaPkFields = new List<string>();
                        foreach (GridViewColumn colonna in grid.Columns)
                        {
                            CorpoTabellaBase corpotb = ClsTabellaBase.GetByCodTabellaNomeCampo(Convert.ToInt32(cmbTabBase.SelectedValue), colonna.FieldName);
                            if (corpotb != null)
                            {
                                if (corpotb.Nome.Trim().ToLower() == "codiceditta" || corpotb.Nome.Trim().ToLower() == "importato")
                                {
                                    grid.Columns[colonna.FieldName].IsVisible = false;
                                }
                            }
                            if (corpotb != null && corpotb.ChiavePrimaria == "S")
                            {
                                listaPkFields.Add(colonna.FieldName);
                            }
                        }

                        CorpoTabellaBase_Collection listaComponenti = clsTabBase.GetListaCampiVisibiliTabellaByCodice(cmbTabBase.SelectedValue);
                        grdTabellaBase.Tag = "";
                        foreach (CorpoTabellaBase cr in listaComponenti)
                        {
                            if (cr.Autoincrementante == "S")
                            {
                                grdTabellaBase.Columns[cr.Nome].ReadOnly = true;
                            }
                            if (cr.ChiavePrimaria == "S")
                            {
                                grdTabellaBase.Tag += cr.Nome.ToString() + ";";
                            }
                        }

                        /*Evidenzia le righe importate*/
                        if (chkEvidenzia.Checked)
                        {
                            SetColorRighe(grid);
                        }
                        // Date and width formatting from ClsUtilityTelerik run after binding, on
                        // the columns just created.
                        ClsUtilityTelerik.ImpostaData(grid);
                        ClsUtilityTelerik.ImpostaLarghezza(grid);

                    }
                    // Refresh runs even when the table definition could not be loaded.
                    grdTabellaBase.Refresh();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }

        }
        /// <summary>
        /// Paints every cell of rows whose Importato value is "S" with a solid aqua background.
        /// Rows without that column, or with a null value, are left unchanged. A styling error on
        /// one row is ignored, so the remaining rows are still painted.
        /// </summary>
        private void SetColorRighe(RadGridView grid)
        {
            foreach (GridViewRowInfo rw in grid.Rows)
            {

                if (grdTabellaBase.Columns.Contains("Importato") && rw.Cells["Importato"].Value != null && rw.Cells["Importato"].Value.ToString() == "S")
                {
                    try
                    {
                        foreach (GridViewCellInfo p2 in rw.Cells)
                        {
                            p2.Style.GradientStyle = Telerik.WinControls.GradientStyles.Solid;
                            p2.Style.BackColor = System.Drawing.Color.Aqua;
                            p2.Style.CustomizeFill = true;
                        }
                    }
                    catch (Exception)
                    {

                    }
                }
            }
        }
        /// <summary>
        /// Builds the key descriptor list for a row. Every grid column, hidden ones included, is
        /// described with that row's value and kept when ChiavePrimaria is "S". It is static, so it
        /// uses no form state. On an exception the error is reported and null is returned.
        /// </summary>
        public static List<CorpoTabellaBase> ValorizzaListaChiave(GridViewRowInfo riga, RadGridView grdTabellaBase, int iCodiceTabBase)
        {
            string NomeMetodo = "ImpostaData";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            List<CorpoTabellaBase> lst = new List<CorpoTabellaBase>();
            try
            {
                foreach (GridViewColumn col in grdTabellaBase.Columns)
                {
                    CorpoTabellaBase corp = ClsTabellaBase.ValorizzaImpostazioniColonna(iCodiceTabBase, riga.Cells[col.FieldName].Value, col.FieldName);
                    if (corp.ChiavePrimaria == "S")
                    {
                        lst.Add(corp);
                    }
                }
                return lst;
            }
            catch (Exception ex)
            {


                ClsGestioneMessaggi.GeneraErrore(null, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
                return null;

            }
        }

        /// <summary>
        /// Asks once for confirmation, quoting the number of selected rows, e.g. "le 3 righe
        /// selezionate". Each selected row is then deleted through filters built from its key
        /// values, except rows with Importato "S", which raise a blocking message instead. The grid
        /// is reloaded once after the loop.
        /// </summary>
        public void EliminaRigheSelezionate(RadGridView grid)
        {

            NomeMetodo = "EliminaRigheSelezionate";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                GridViewSelectedRowsCollection righeSelezionate = grid.SelectedRows;

                if (righeSelezionate != null && righeSelezionate.Count > 0)
                {
                    String domanda = "Sei sicuro di voler eliminare le " + righeSelezionate.Count + " righe selezionate? ";
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.richiestaGenerica, domanda) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        foreach (GridViewRowInfo riga in righeSelezionate)
                        {
                            // Deletes always pass true as the filter flag, while the update path
                            // derives it from Generale.
                            List<ClsFiltroGenerico> listaFiltriFatture = ClsTabellaBase.ValorizzaFiltriByRecord(ValorizzaListaChiave(riga, grdTabellaBase, Convert.ToInt32(cmbTabBase.SelectedValue)), true);
                            bool rigaImportataDaProntoStudio = false;
                            if (grdTabellaBase.Columns.Contains("Importato"))
                            {

                                if (riga.Cells["Importato"].Value != null && riga.Cells["Importato"].Value.ToString() == "S")
                                {
                                    rigaImportataDaProntoStudio = true;
                                }
                            }
                            if (rigaImportataDaProntoStudio)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.messaggioBloccaTabellaBaseRigaEliminataDaImportatoBF, ClsStrutture.enumTipoErrore.bloccante);
                            }
                            else
                            {
                                clsTabBase.DeleteTabDinamicaTabelleBase(listaFiltriFatture);
                            }
                        }
                        ReloadGrid(grdTabellaBase);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.VerbosoConMessaggio);
            }
        }
        /// <summary>
        /// Acts only while the grid is in edit mode: it cancels the edit, reloads the grid and
        /// moves the selection back one row.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            if (grid.IsInEditMode)
            {
                grid.CancelEdit();
                ReloadGrid(grid);
                grid.GridNavigator.SelectPreviousRow(1);
            }

        }


        /// <summary>
        /// Sets the given bitmap on the clicked button.
        /// </summary>
        private void ImpostaImmaginiPulsante(CommandBarButton pulsante, Bitmap bitmap)
        {

            pulsante.Image = bitmap;


        }
        /// <summary>
        /// Blocks edits in two cases. First, any cell of a row whose Importato is "S". Second, for
        /// rows with RowIndex zero or more, a column whose Name appears in the semicolon list that
        /// ReloadGrid stores in Tag; the empty item after the final semicolon matches no column.
        /// Any exception is swallowed, which leaves the edit allowed.
        /// </summary>
        private void grdTabellaBase_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {

            try
            {
                if (grdTabellaBase.Columns.Contains("Importato") && e.Row.Cells["Importato"].Value != null && e.Row.Cells["Importato"].Value.ToString() == "S")
                {
                    e.Cancel = true;
                    return;
                }
                if (e.RowIndex >= 0)
                {
                    if (!string.IsNullOrEmpty(grdTabellaBase.Tag.ToString()))
                    {
                        string[] items = grdTabellaBase.Tag.ToString().Split(';');
                        foreach (string st in items)
                        {
                            if (st == e.Column.Name)
                            {
                                e.Cancel = true;
                                return;
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {

            }





        }

        /// <summary>
        /// Fills a new row with the defaults of the selected table's visible fields, but only for
        /// fields that have a matching grid column. The value "01/01/1800" marks today's date,
        /// which is written as a short date string and stored back into the descriptor's
        /// ValDefault.
        /// </summary>
        private void grdTabellaBase_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {

            CorpoTabellaBase_Collection lstCamp = clsTabBase.GetListaCampiVisibiliTabellaByCodice(cmbTabBase.SelectedValue);
            foreach (CorpoTabellaBase cp in lstCamp)
            {
                if (cp.ValDefault != string.Empty)
                {
                    if (grdTabellaBase.Columns.Contains(cp.Nome))
                    {
                        if (cp.ValDefault == "01/01/1800")
                        {
                            cp.ValDefault = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToShortDateString();
                        }
                        grdTabellaBase.CurrentRow.Cells[cp.Nome].Value = cp.ValDefault;
                    }


                }
            }
        }

        /// <summary>
        /// Toggling highlighting reloads the whole table through LoadTabella; imported rows are
        /// painted only while the box is checked.
        /// </summary>
        private void chkEvidenzia_CheckedChanged(object sender, EventArgs e)
        {
            NomeMetodo = "cmbTabBase_SelectedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            LoadTabella(Chiamante);
        }

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container when one exists, then the base form.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Designer layout: a menu strip, a command bar with the general, row, alignment and exit
        /// strips, and a split container with the table dropdown and highlight checkbox above the
        /// grid. It wires the dropdown, checkbox and button handlers, plus the grid's
        /// CellBeginEdit, RowValidating and DefaultValuesNeeded. The grid adds new rows at the
        /// bottom and allows filtering and multi-select, which lets EliminaRigheSelezionate delete
        /// several rows at once. btnRipristinaRiga starts disabled.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AlimentaTabellaBase));
            this.cmdBarNuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement4 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement5 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton6 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton8 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton9 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton10 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            this.radSplitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlTesta = new Telerik.WinControls.UI.RadPanel();
            this.chkEvidenzia = new System.Windows.Forms.CheckBox();
            this.cmbTabBase = new Telerik.WinControls.UI.RadDropDownList();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.pnlGriglia = new Telerik.WinControls.UI.RadPanel();
            this.grdTabellaBase = new Telerik.WinControls.UI.RadGridView();
            this.radCommandBarMenu = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElementMenu = new Telerik.WinControls.UI.CommandBarRowElement();
            this.cmbBarGenerale = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalva = new Telerik.WinControls.UI.CommandBarButton();
            this.cmbBarRiga = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNuovaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarAllinea = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnAllineaDatiDaGestionale = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarGrafica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.rdmNewRow = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmSave = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmCancRow = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmDeleteRow = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmQuit = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).BeginInit();
            this.radSplitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).BeginInit();
            this.pnlTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).BeginInit();
            this.pnlGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBarMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // cmdBarNuova
            // 
            this.cmdBarNuova.DisplayName = "commandBarStripElement4";
            this.cmdBarNuova.FloatingForm = null;
            this.cmdBarNuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaCreaNuova,
            this.btnSalvaNuovaEsci});
            this.cmdBarNuova.Name = "commandBarStripElement4";
            this.cmdBarNuova.Text = "";
            this.cmdBarNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaCreaNuova
            // 
            this.btnSalvaCreaNuova.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Image = null;
            this.btnSalvaCreaNuova.Name = "btnSalvaCreaNuova";
            this.btnSalvaCreaNuova.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaNuovaEsci
            // 
            this.btnSalvaNuovaEsci.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.AccessibleName = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.DisplayName = "commandBarButton3";
            this.btnSalvaNuovaEsci.Image = null;
            this.btnSalvaNuovaEsci.Name = "btnSalvaNuovaEsci";
            this.btnSalvaNuovaEsci.Text = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.ToolTipText = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2});
            this.commandBarStripElement1.Name = "commandBarStripElement4";
            this.commandBarStripElement1.Text = "";
            this.commandBarStripElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Image = null;
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.AccessibleName = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.DisplayName = "commandBarButton3";
            this.commandBarButton2.Image = null;
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.ToolTipText = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement4
            // 
            this.commandBarStripElement4.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement4.FloatingForm = null;
            this.commandBarStripElement4.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton3,
            this.commandBarButton4});
            this.commandBarStripElement4.Name = "commandBarStripElement4";
            this.commandBarStripElement4.Text = "";
            this.commandBarStripElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Image = null;
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.AccessibleName = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.DisplayName = "commandBarButton3";
            this.commandBarButton4.Image = null;
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.ToolTipText = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement5
            // 
            this.commandBarStripElement5.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement5.FloatingForm = null;
            this.commandBarStripElement5.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton5,
            this.commandBarButton6});
            this.commandBarStripElement5.Name = "commandBarStripElement4";
            this.commandBarStripElement5.Text = "";
            this.commandBarStripElement5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Image = null;
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton6
            // 
            this.commandBarButton6.AccessibleDescription = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.AccessibleName = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.DisplayName = "commandBarButton3";
            this.commandBarButton6.Image = null;
            this.commandBarButton6.Name = "commandBarButton6";
            this.commandBarButton6.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.ToolTipText = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement3.FloatingForm = null;
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton8,
            this.commandBarButton9,
            this.commandBarButton10});
            this.commandBarStripElement3.Name = "commandBarStripElement1";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarButton8
            // 
            this.commandBarButton8.DisplayName = "commandBarButton1";
            this.commandBarButton8.Image = null;
            this.commandBarButton8.Name = "commandBarButton8";
            this.commandBarButton8.Text = "";
            this.commandBarButton8.ToolTipText = "NUOVA TABELLA BASE";
            this.commandBarButton8.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton9
            // 
            this.commandBarButton9.DisplayName = "commandBarButton1";
            this.commandBarButton9.Image = null;
            this.commandBarButton9.Name = "commandBarButton9";
            this.commandBarButton9.Text = "";
            this.commandBarButton9.ToolTipText = "MODIFICA TABELLA BASE";
            this.commandBarButton9.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton10
            // 
            this.commandBarButton10.AccessibleDescription = "ESCI SENZA SALVARE";
            this.commandBarButton10.AccessibleName = "ESCI SENZA SALVARE";
            this.commandBarButton10.DisplayName = "commandBarButton1";
            this.commandBarButton10.Image = null;
            this.commandBarButton10.Name = "commandBarButton10";
            this.commandBarButton10.Text = "ESCI SENZA SALVARE";
            this.commandBarButton10.ToolTipText = "ESCI SENZA SALVARE";
            this.commandBarButton10.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton7
            // 
            this.commandBarButton7.AccessibleDescription = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.AccessibleName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Image = null;
            this.commandBarButton7.Name = "commandBarButton7";
            this.commandBarButton7.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radSplitContainer
            // 
            this.radSplitContainer.Controls.Add(this.splitPanel2);
            this.radSplitContainer.Controls.Add(this.splitPanel3);
            this.radSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer.Location = new System.Drawing.Point(0, 54);
            this.radSplitContainer.Name = "radSplitContainer";
            this.radSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer.RootElement.MinSize = new System.Drawing.Size(25, 100);
            this.radSplitContainer.Size = new System.Drawing.Size(998, 454);
            this.radSplitContainer.SizeInfo.MinimumSize = new System.Drawing.Size(25, 100);
            this.radSplitContainer.SplitterWidth = 4;
            this.radSplitContainer.TabIndex = 13;
            this.radSplitContainer.TabStop = false;
            this.radSplitContainer.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.AutoScroll = true;
            this.splitPanel2.AutoScrollMinSize = new System.Drawing.Size(0, 50);
            this.splitPanel2.Controls.Add(this.pnlTesta);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MaxSize = new System.Drawing.Size(0, 30);
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 30);
            this.splitPanel2.Size = new System.Drawing.Size(998, 30);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.38F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 30);
            this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -136);
            this.splitPanel2.TabIndex = 2;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // pnlTesta
            // 
            this.pnlTesta.BackColor = System.Drawing.Color.Transparent;
            this.pnlTesta.Controls.Add(this.chkEvidenzia);
            this.pnlTesta.Controls.Add(this.cmbTabBase);
            this.pnlTesta.Controls.Add(this.lblNuovaTabellaBase);
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTesta.Location = new System.Drawing.Point(0, 0);
            this.pnlTesta.MinimumSize = new System.Drawing.Size(0, 100);
            this.pnlTesta.Name = "pnlTesta";
            this.pnlTesta.RootElement.MinSize = new System.Drawing.Size(0, 100);
            this.pnlTesta.Size = new System.Drawing.Size(981, 100);
            this.pnlTesta.TabIndex = 13;
            this.pnlTesta.ThemeName = "ThemeBF";
            // 
            // chkEvidenzia
            // 
            this.chkEvidenzia.AutoSize = true;
            this.chkEvidenzia.Location = new System.Drawing.Point(339, 11);
            this.chkEvidenzia.Name = "chkEvidenzia";
            this.chkEvidenzia.Size = new System.Drawing.Size(183, 17);
            this.chkEvidenzia.TabIndex = 17;
            this.chkEvidenzia.Text = "Evidenzia collegamento Business";
            this.chkEvidenzia.UseVisualStyleBackColor = true;
            this.chkEvidenzia.CheckedChanged += new System.EventHandler(this.chkEvidenzia_CheckedChanged);
            // 
            // cmbTabBase
            // 
            this.cmbTabBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTabBase.DropDownAnimationEnabled = true;
            this.cmbTabBase.Location = new System.Drawing.Point(131, 10);
            this.cmbTabBase.Name = "cmbTabBase";
            this.cmbTabBase.ShowImageInEditorArea = true;
            this.cmbTabBase.Size = new System.Drawing.Size(150, 16);
            this.cmbTabBase.TabIndex = 16;
            this.cmbTabBase.ThemeName = "ThemeBF";
            this.cmbTabBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabBase_SelectedIndexChanged);
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 10);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(104, 16);
            this.lblNuovaTabellaBase.TabIndex = 8;
            this.lblNuovaTabellaBase.Text = "Nome Tabella base";
            this.lblNuovaTabellaBase.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.pnlGriglia);
            this.splitPanel3.Location = new System.Drawing.Point(0, 34);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(998, 420);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.38F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 343);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // pnlGriglia
            // 
            this.pnlGriglia.Controls.Add(this.grdTabellaBase);
            this.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGriglia.Location = new System.Drawing.Point(0, 0);
            this.pnlGriglia.Name = "pnlGriglia";
            this.pnlGriglia.Size = new System.Drawing.Size(998, 420);
            this.pnlGriglia.TabIndex = 1;
            // 
            // grdTabellaBase
            // 
            this.grdTabellaBase.BackColor = System.Drawing.Color.Transparent;
            this.grdTabellaBase.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdTabellaBase.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdTabellaBase.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdTabellaBase.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdTabellaBase.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdTabellaBase.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdTabellaBase.MasterTemplate.EnableFiltering = true;
            this.grdTabellaBase.MasterTemplate.MultiSelect = true;
            this.grdTabellaBase.Name = "grdTabellaBase";
            this.grdTabellaBase.NewRowEnterKeyMode = Telerik.WinControls.UI.RadGridViewNewRowEnterKeyMode.EnterMovesToLastAddedRow;
            this.grdTabellaBase.Size = new System.Drawing.Size(998, 420);
            this.grdTabellaBase.TabIndex = 1;
            this.grdTabellaBase.Text = "ALIMENTA TABELLA BASE";
            this.grdTabellaBase.ThemeName = "ThemeBF";
            this.grdTabellaBase.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdTabellaBase_CellBeginEdit);
            this.grdTabellaBase.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdTabellaBase_RowValidating);
            this.grdTabellaBase.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grdTabellaBase_DefaultValuesNeeded);
            // 
            // radCommandBarMenu
            // 
            this.radCommandBarMenu.AutoSize = true;
            this.radCommandBarMenu.BackColor = System.Drawing.Color.Transparent;
            this.radCommandBarMenu.Dock = System.Windows.Forms.DockStyle.Top;
            this.radCommandBarMenu.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radCommandBarMenu.Location = new System.Drawing.Point(0, 21);
            this.radCommandBarMenu.Name = "radCommandBarMenu";
            this.radCommandBarMenu.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElementMenu,
            this.commandBarRowElementMenu});
            this.radCommandBarMenu.Size = new System.Drawing.Size(998, 33);
            this.radCommandBarMenu.TabIndex = 14;
            this.radCommandBarMenu.ThemeName = "ThemeBF";
            // 
            // commandBarRowElementMenu
            // 
            this.commandBarRowElementMenu.DisplayName = null;
            this.commandBarRowElementMenu.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElementMenu.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.cmbBarGenerale,
            this.cmbBarRiga,
            this.cmdBarAllinea,
            this.cmdBarGrafica});
            this.commandBarRowElementMenu.Text = "";
            // 
            // cmbBarGenerale
            // 
            this.cmbBarGenerale.DisplayName = "commandBarStripElement2";
            this.cmbBarGenerale.FloatingForm = null;
            this.cmbBarGenerale.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalva});
            this.cmbBarGenerale.Name = "commandBarStripElement2";
            this.cmbBarGenerale.Text = "";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA";
            this.btnSalva.DisplayName = "NUOVA TABELLA BASE";
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // cmbBarRiga
            // 
            this.cmbBarRiga.DisplayName = "commandBarStripElement3";
            this.cmbBarRiga.FloatingForm = null;
            this.cmbBarRiga.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristinaRiga,
            this.btnEliminaRiga});
            this.cmbBarRiga.Name = "commandBarStripElement3";
            this.cmbBarRiga.Text = "";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVO CAMPO";
            this.btnNuovaRiga.AccessibleName = "NUOVO CAMPO";
            this.btnNuovaRiga.DisplayName = "ESCI SENZA SALVARE";
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayName = "SALVA RIGA";
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.AccessibleDescription = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.AccessibleName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.DisplayName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.Enabled = false;
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Tag = "Ripristina riga";
            this.btnRipristinaRiga.Text = "Ripristina riga";
            this.btnRipristinaRiga.ToolTipText = "Ripristina riga";
            this.btnRipristinaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaRiga_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ELIMINA RIGA";
            this.btnEliminaRiga.AccessibleName = "ELIMINA RIGA";
            this.btnEliminaRiga.DisplayName = "ELIMINA RIGA";
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // cmdBarAllinea
            // 
            this.cmdBarAllinea.DisplayName = "commandBarStripElement6";
            this.cmdBarAllinea.FloatingForm = null;
            this.cmdBarAllinea.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnAllineaDatiDaGestionale});
            this.cmdBarAllinea.Name = "commandBarStripElement6";
            this.cmdBarAllinea.Text = "";
            // 
            // btnAllineaDatiDaGestionale
            // 
            this.btnAllineaDatiDaGestionale.AccessibleDescription = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.AccessibleName = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.DisplayName = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.Image = ((System.Drawing.Image)(resources.GetObject("btnAllineaDatiDaGestionale.Image")));
            this.btnAllineaDatiDaGestionale.Name = "btnAllineaDatiDaGestionale";
            this.btnAllineaDatiDaGestionale.Tag = "Alimenta dati da gestionale";
            this.btnAllineaDatiDaGestionale.Text = "Alimenta dati da gestionale";
            this.btnAllineaDatiDaGestionale.ToolTipText = "Alimenta dati da gestionale";
            this.btnAllineaDatiDaGestionale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAllineaDatiDaGestionale.Click += new System.EventHandler(this.btnAllineaDatiDaGestionale_Click);
            // 
            // cmdBarGrafica
            // 
            this.cmdBarGrafica.DisplayName = "cmdBarGrafica";
            this.cmdBarGrafica.FloatingForm = null;
            this.cmdBarGrafica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnEsci});
            this.cmdBarGrafica.Name = "commandBarStripElement8";
            this.cmdBarGrafica.Text = "";
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayName = "NUOVA E E SCI";
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmNewRow,
            this.rdmSave,
            this.rdmCancRow,
            this.rdmDeleteRow,
            this.rdmQuit});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(998, 21);
            this.radMenu.TabIndex = 0;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // rdmNewRow
            // 
            this.rdmNewRow.AccessibleDescription = "NUOVA RIGA";
            this.rdmNewRow.AccessibleName = "NUOVA RIGA";
            this.rdmNewRow.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmNewRow.Image = null;
            this.rdmNewRow.Name = "rdmNewRow";
            this.rdmNewRow.Text = "NUOVA RIGA";
            this.rdmNewRow.ToolTipText = "NUOVA RIGA";
            this.rdmNewRow.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rdmSave
            // 
            this.rdmSave.AccessibleDescription = "SALVA RIGA";
            this.rdmSave.AccessibleName = "SALVA RIGA";
            this.rdmSave.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmSave.Image = null;
            this.rdmSave.Name = "rdmSave";
            this.rdmSave.Text = "SALVA RIGA";
            this.rdmSave.ToolTipText = "SALVA RIGA";
            this.rdmSave.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rdmCancRow
            // 
            this.rdmCancRow.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmCancRow.Image = null;
            this.rdmCancRow.Name = "rdmCancRow";
            this.rdmCancRow.Text = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.ToolTipText = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rdmDeleteRow
            // 
            this.rdmDeleteRow.AccessibleDescription = "CANCELLA RIGHE";
            this.rdmDeleteRow.AccessibleName = "CANCELLA RIGHE";
            this.rdmDeleteRow.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmDeleteRow.Image = null;
            this.rdmDeleteRow.Name = "rdmDeleteRow";
            this.rdmDeleteRow.Text = "CANCELLA RIGHE";
            this.rdmDeleteRow.ToolTipText = "CANCELLA RIGHE";
            this.rdmDeleteRow.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rdmQuit
            // 
            this.rdmQuit.AccessibleDescription = "ESCI";
            this.rdmQuit.AccessibleName = "ESCI";
            this.rdmQuit.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.rdmQuit.Image = null;
            this.rdmQuit.Name = "rdmQuit";
            this.rdmQuit.Text = "ESCI";
            this.rdmQuit.ToolTipText = "ESCI";
            this.rdmQuit.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // frm_AlimentaTabellaBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(998, 508);
            this.Controls.Add(this.radSplitContainer);
            this.Controls.Add(this.radCommandBarMenu);
            this.Controls.Add(this.radMenu);
            this.ForeColor = System.Drawing.Color.Black;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_AlimentaTabellaBase";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ALIMENTAZIONE TABELLE BASE";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).EndInit();
            this.radSplitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).EndInit();
            this.pnlTesta.ResumeLayout(false);
            this.pnlTesta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTabBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).EndInit();
            this.pnlGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBarMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        /// <summary>
        /// Designer container; InitializeComponent adds nothing to it, so the null check in Dispose
        /// skips it.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadMenuItem rdmNewRow;
        private Telerik.WinControls.UI.RadMenuItem rdmSave;
        private Telerik.WinControls.UI.RadMenuItem rdmCancRow;
        private Telerik.WinControls.UI.RadMenuItem rdmDeleteRow;
        private Telerik.WinControls.UI.RadMenuItem rdmQuit;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaCreaNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaNuovaEsci;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement4;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton4;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton6;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton7;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton8;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton9;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton10;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadPanel pnlGriglia;
        private Telerik.WinControls.UI.RadMenu radMenu;
        /// <summary>
        /// Shows the selected table's rows; its Tag holds the key column list that CellBeginEdit
        /// reads.
        /// </summary>
        private Telerik.WinControls.UI.RadGridView grdTabellaBase;
        private Telerik.WinControls.UI.RadPanel pnlTesta;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElementMenu;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarGenerale;
        private Telerik.WinControls.UI.CommandBarButton btnSalva;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarRiga;
        private Telerik.WinControls.UI.CommandBarButton btnNuovaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaRiga;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarAllinea;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarGrafica;
        private Telerik.WinControls.UI.CommandBarButton btnEsci;
        private Telerik.WinControls.UI.RadCommandBar radCommandBarMenu;
        /// <summary>
        /// Lists the table headers with Descrizione shown and Codice as the value; its
        /// SelectedValue drives every load and write.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList cmbTabBase;
        private Telerik.WinControls.UI.CommandBarButton btnAllineaDatiDaGestionale;
        /// <summary>
        /// Its CheckedChanged handler reloads the table, and ReloadGrid reads its state to decide
        /// whether imported rows are painted.
        /// </summary>
        private System.Windows.Forms.CheckBox chkEvidenzia;
    }
}
