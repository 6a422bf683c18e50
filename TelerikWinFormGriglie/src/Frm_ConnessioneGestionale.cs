/*
 * Manages two grids of database connection records, one for the ArcProc connections and one for
 * the business databases, in the same form. Each menu button calls a shared method with a bool
 * that picks the grid, where true means grdDatabaseArcProc. Loading runs through ReloadGrids,
 * ValorizzaDataSource and ImpostazioniGrigliaBusConnessione, in that order. Saving, deleting and
 * testing all turn a grid row into a ClsBusConnessioni object with ValorizzaByRecordGriglia, and
 * saving uses GetByPK to choose between Update and Insert. The grids share the bChangeRecord flag:
 * cell edits set it, and a save or undo clears it. btnEsci_Click reads it to decide whether to
 * offer a save.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using System.Data.SqlClient;
using static GestoreMessaggi.ClsGestioneMessaggi;
using System.Data.Common;

namespace TelerikWinFormGriglie
{
    public partial class Frm_ConnessioneGestionale : TelerikBase
    {
        /// <summary>
        /// Passed to GetChiamante together with NomeMetodo to build the context string that each
        /// error report carries.
        /// </summary>
        private const string NomeClasse = "Frm_ConnessioneGestionale";

        /// <summary>
        /// Stores and restores the window size for each login under the key
        /// FORM_CONNESSIONEGESTIONALE, read in Load and written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// True only while AnnullaModifiche is reloading a grid, and reset on both its success and
        /// failure paths.
        /// </summary>
        private bool bAnnullaModifiche;
        /// <summary>
        /// Pending-change flag shared by both grids: the CellValueChanged handlers set it, Salva
        /// and AnnullaModifiche update it, and btnEsci_Click reads it before closing.
        /// </summary>
        private bool bChangeRecord;

        ClsBusConnessioni busConnessioniCorrente = new ClsBusConnessioni();
        #region Costruttori

        /// <summary>
        /// Makes the exit save fail when false; ValidaRiga sets it, and AnnullaModifiche and a
        /// failed exit save set it back to true.
        /// </summary>
        bool bRowOK = true;

        /// <summary>
        /// Both grids are bound here, right after the controls are built, so their columns already
        /// exist when Load runs and when the layout code touches them.
        /// </summary>
        public Frm_ConnessioneGestionale()
        {
            InitializeComponent();
            ReloadGrids();
            
        }




        #endregion
        #region Events
        /// <summary>
        /// Wired to the business grid's row-save item and saves only its selected rows.
        /// </summary>
        private void radMenuSlvaRigaBusiness_Click(object sender, EventArgs e)
        {
            SalvaRighe(false);
        }

        /// <summary>
        /// Business grid's Ripristina item: reloads grdDatabaseBusiness from storage, dropping
        /// unsaved edits.
        /// </summary>
        private void radMenuItem10_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(false);
        }

        private void radMenuItem7_Click(object sender, EventArgs e)
        {
            Salva(false);
        }

        /// <summary>
        /// Business grid's new-row item.
        /// </summary>
        private void radMenuItem8_Click(object sender, EventArgs e)
        {
            NuovaRiga(false);
        }

        private void radMenuItem9_Click(object sender, EventArgs e)
        {
            Salva(false);
        }

        /// <summary>
        /// Business grid's delete item, which asks for confirmation before deleting the selected
        /// rows.
        /// </summary>
        private void radMenuItem11_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate(false);
        }

        private void radMenuButtonItem4_Click(object sender, EventArgs e)
        {

        }

        private void radMenuButtonItem6_Click(object sender, EventArgs e)
        {

        }

        private void radMenuSalvaRiga_Click(object sender, EventArgs e)
        {
            SalvaRighe(true);
        }

        private void radMenuImportUtenti_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// ArcProc grid's new-row item.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NuovaRiga(true);
        }

        /// <summary>
        /// ArcProc grid's Ripristina item.
        /// </summary>
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(true);
        }

        /// <summary>
        /// ArcProc grid's delete item.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate(true);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            //Se si sono fatte delle modifiche effettua un salvataggio prima di procedere

            radMenu2.Focus();
            // Yes saves both grids and then closes, No closes without saving, and Cancel keeps the
            // form open.
            if (bChangeRecord)
            {
                
                var risposta = System.Windows.Forms.MessageBox.Show("Confermi il salvataggio?", "Business file", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                if (risposta == DialogResult.Yes)
                {
                    // The ArcProc grid is saved first; if its data is invalid or bRowOK is false,
                    // the business grid is not saved and the form stays open.
                    if (!Salva(true) || !bRowOK)
                    {
                        // Reset so that the next exit attempt starts from a clean row state.
                        bRowOK = true;
                        return;
                    }
                    // Second save, for the business grid; only when both saves succeed does the
                    // code go on to Close.
                    if (!Salva(false) || !bRowOK)
                    {
                        bRowOK = true;
                        return;
                    }
                }
                else if (risposta == DialogResult.Cancel)
                    return;

            }

            Close();
        }

        /// <summary>
        /// Save button of the ArcProc grid's menu.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {

            radMenu1.Focus();
            Salva(true);
        }
        #endregion
        #region Costanti




        #endregion





        #region Metodi

        /// <summary>
        /// Starts editing the first cell of the last row; on an empty grid CurrentRow is null and
        /// nothing happens.
        /// </summary>
        private void NuovaRiga(bool isArcProc)
        {
            NomeMetodo = "NuovaRiga";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                RadGridView grid = grdDatabaseBusiness;

                if (isArcProc)
                    grid = grdDatabaseArcProc;

                // The grids set AllowAddNewRow to false, so editing starts on the existing last
                // row that the helper makes current.
                ClsWinFormGriglie.MoveCursorToLastRow(grid);
                if (grid.CurrentRow != null)
                {
                    // The grids use BeginEditProgrammatically, so editing starts only through
                    // calls like this one.
                    grid.CurrentRow.Cells[0].BeginEdit();
                    grid.CurrentRow.Cells[0].ReadOnly = false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// Writes every row of the chosen grid to storage and returns false if any row fails
        /// ValidaDati or an exception occurs.
        /// </summary>
        public bool Salva(bool isArcProc)
        {
            NomeMetodo = "Salva";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            bool bResult = false;
            try
            {
                RadGridView grid = grdDatabaseBusiness;

                if (isArcProc)
                    grid = grdDatabaseArcProc;

                // Commits any open cell editor so that its value is in the row before the rows are
                // read.
                grid.EditorManager.EndEdit();
                bool bDatiValidi = true;
                // Goes over all rows, changed or not, so each valid row is written again.
                foreach (GridViewRowInfo row in grid.Rows)
                {
                    // Builds the object from the row's current cell values, not from stored data.
                    ClsBusConnessioni ObjBus = ValorizzaByRecordGriglia(row, isArcProc);
                    // If a record with this AziendaBusiness key exists, the row is updated;
                    // otherwise it is inserted.
                    ClsBusConnessioni connessione = ClsBusConnessioni.GetByPK(ObjBus.AziendaBusiness);
                    ObjBus.senderPerGestore = this;
                    if (connessione != null)
                    {
                       
                        if (ObjBus.ValidaDati())
                        {
                            // Invalid rows are neither updated nor inserted, but the loop goes on
                            // and saves the rows after them.
                            ObjBus.Update(false);
                        }
                        else
                            bDatiValidi = false;
                    }
                    else
                    {
                        if (ObjBus.ValidaDati())
                        {
                            ObjBus.Insert();
                        }
                        else
                            bDatiValidi = false;
                    }
                    // Once a row is invalid, bDatiValidi stays false, so the flag stays true.
                    // Example: with rows valid, invalid, valid, the flag is false after row 1 and
                    // true after rows 2 and 3.
                    bChangeRecord = !bDatiValidi;
                }

                // With zero rows the loop never runs, so this returns true and bChangeRecord stays
                // unchanged.
                return bDatiValidi;

            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, e.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
            return bResult;
        }


        /// <summary>
        /// Like Salva, but only for the selected rows: invalid rows are skipped without notice and
        /// bChangeRecord is not touched.
        /// </summary>
        public bool SalvaRighe(bool isArcProc)
        {
            NomeMetodo = "Salva Riga";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            bool bResult = false;

            
            
            try
            {
                RadGridView grid = grdDatabaseBusiness;

                if (isArcProc)
                    grid = grdDatabaseArcProc;

                // Only selected rows are written; edits in rows that are not selected are lost by
                // the reload below.
                foreach (GridViewRowInfo row in grid.SelectedRows)
                {
                    ClsBusConnessioni ObjBus = ValorizzaByRecordGriglia(row, isArcProc);
                    ClsBusConnessioni connessione = ClsBusConnessioni.GetByPK(ObjBus.AziendaBusiness);
                    if (connessione != null)
                    {
                        if (ObjBus.ValidaDati())
                        {
                            ObjBus.Update(false);
                        }
                    }
                    else
                    {
                        if (ObjBus.ValidaDati())
                        {
                            ObjBus.Insert();
                        }
                    }
                }

                // Reloads only the grid that was saved, so both the stored values and the combo
                // labels show again.
                ReloadGrids(isArcProc);


            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, e.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
            return bResult;
        }

        /// <summary>
        /// Binding must come before the settings, because those settings reach columns that exist
        /// only once the data source is bound.
        /// </summary>
        public void ReloadGrid(RadGridView grid, bool isArcProc)
        {
            ValorizzaDataSource(grid, isArcProc);
            ImpostazioniGrigliaBusConnessione(grid, isArcProc);
        }

        /// <summary>
        /// With a null argument both grids reload, business first; otherwise only the grid the
        /// value picks is reloaded.
        /// </summary>
        public void ReloadGrids(bool? isArcProc = null)
        {
            NomeMetodo = "ReloadGrid";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
               

                if (!isArcProc.HasValue)
                {
                    ReloadGrid(grdDatabaseBusiness, false);
                    ReloadGrid(grdDatabaseArcProc, true);
                }
                else
                {
                    RadGridView grid = grdDatabaseBusiness;

                    if (isArcProc.Value)
                        grid = grdDatabaseArcProc;

                    ReloadGrid(grid, isArcProc.Value);
                }


            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, e.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// Rebinds the grid to the stored collection for its kind, fills the authentication combo,
        /// reorders and removes columns, and copies the stored type into the combo.
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid, bool isArcProc)
        {
            
            NomeMetodo = "ValorizzaDataSource";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The data source and the rows are cleared first, so the rebinding below starts
                // from an empty grid.
                grid.DataSource = null;
                grid.Rows.Clear();

                ClsBusConnessioni.BUS_Connessioni_Collection collClsElemento = new ClsBusConnessioni().GetAllCollection(isArcProc);

                // Maps the stored type codes to the labels shown in the combo column.
                Dictionary<string, string> dizionario = new Dictionary<string, string>();
                dizionario.Add("SQLSERVER", "MSSQL Server");
                dizionario.Add("SQLSERVER_INTSEC", "Integrata");

                GridViewComboBoxColumn cmbColTipoDB = (GridViewComboBoxColumn)grid.Columns["cmbTipoDatabase"];
                cmbColTipoDB.DataSource = dizionario;
                cmbColTipoDB.DisplayMember = "Value";
                // With Key as the ValueMember, the combo cell holds the code, such as SQLSERVER,
                // and shows its label, such as MSSQL Server.
                cmbColTipoDB.ValueMember = "Key";


                grid.DataSource = collClsElemento;
                grid.Refresh();


                // DataBase goes to position 2; the ArcProc grid then gets the combo at 4, and the
                // business grid gets IsBusiness at 4 and the combo at 5.
                grid.Columns.Move(grid.Columns.IndexOf("DataBase"), 2);

                if (isArcProc)
                {
                    grid.Columns.Move( cmbColTipoDB.Index, 4);
                }
                else
                {
                    grid.Columns.Move(grid.Columns.IndexOf("IsBusiness"), 4);
                    grid.Columns.Move(cmbColTipoDB.Index, 5);
                }
                    

                // These three columns are removed only from the business grid, so only the ArcProc
                // grid has them; ValorizzaByRecordGriglia and the header code check for them.
                if (!isArcProc)
                {
                    grid.Columns.Remove("PathRpt");
                    grid.Columns.Remove("PathAgg");
                    grid.Columns.Remove("PosMenuFeBus");
                }
                

                // The combo column is declared without a bound field, so each row gets its value
                // copied from the stored type column so that the label shows.
                foreach (GridViewRowInfo row in grid.Rows)
                {
                    row.Cells["CMBTIPODATABASE"].Value = row.Cells["TIPODATABASE"].Value;
                }

            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, e.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }


        /// <summary>
        /// Shared by both grids: shows the password as asterisks and leaves the cell value
        /// unchanged.
        /// </summary>
        private void grd_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            GridViewDataColumn dataColumn = e.CellElement.ColumnInfo as GridViewDataColumn;

            if (dataColumn != null)
            {
                if (dataColumn.Name == "Password")
                {
                    try
                    {

                        object password = e.CellElement.RowInfo.Cells["Password"].Value;
                        string sPass = string.Empty;
                        if (password != null)
                        {
                            // The mask has the same length as the password; for example abc1 is
                            // shown as ****, and a null value as empty text.
                            var pwLength = System.Convert.ToString(password).Length;
                            sPass = new string('*', pwLength);
                        }

                        e.CellElement.Text = sPass;

                    }
                    catch (Exception) { }
                }
            }
        }
        /// <summary>
        /// Shared by both grids: handles a password edit through a dialog, changes the edit state
        /// of the AziendaBusiness cell, and sets the database type to SQLSERVER.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grd_CellBeginEdit";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Row != null)
                {
                    if (e.Column.FieldName.Equals("Password"))
                    {
                        //richiede la password
                        Frm_RichiediPassword frmPwd = new Frm_RichiediPassword();
                        frmPwd.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.Connessione);
                        // The password is entered in a modal dialog instead of the grid's editor.
                        frmPwd.ShowDialog();

                        // A null result leaves the cell unchanged; otherwise the new password goes
                        // into the cell and the row is selected.
                        if (frmPwd.GetNuovaPassword() != null)
                        {
                            string pwd = frmPwd.GetNuovaPassword();
                            e.Row.Cells["Password"].Value = pwd;
                            e.Row.Cells["database"].IsSelected=true;
                            e.Row.IsSelected = true;
                           
                        }
                        // Always cancels, so the inline editor never opens on the Password column,
                        // whatever the dialog returned.
                        e.Cancel = true;

                        frmPwd.Dispose();

                    }

                    // The single & evaluates both sides; RowIndex greater than -1 limits this to
                    // rows that have an index.
                    if (e.Column.FieldName.Equals("AziendaBusiness")& e.RowIndex>-1)
                    {
                        e.Row.Cells["AziendaBusiness"].ReadOnly = false;
                        e.Cancel = true;
                    }

                    // The edit is not cancelled here; the hidden type and the combo are both set
                    // to SQLSERVER and the type cell is made read-only.
                    if (e.Column.FieldName.Equals("TipoDatabase"))
                    {
                        e.Row.Cells["TipoDatabase"].ReadOnly=true;
                        e.Row.Cells["TipoDatabase"].Value = "SQLSERVER";
                        e.Row.Cells["CmbTipoDatabase"].Value = "SQLSERVER";
                       
                    }

                   
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// Sets widths, layout, visibility and headers. Most of the columns it reaches come from
        /// the bound data, so it must run after ValorizzaDataSource.
        /// </summary>
        public void ImpostazioniGrigliaBusConnessione(RadGridView grid, bool isArcProc)
        {
            NomeMetodo = "ImpostazioniGrigliaBusConnessione";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
               
                ImpostaLarghezzaColonne(grid);
                // Receives the whole form; its counterpart SaveLayoutGriglie runs in FormClosed.
                clsLayoutGriglie.InizializzaLayoutGriglie(this);

                grid.Columns["IsArcProc"].IsVisible = false;

                if (isArcProc)
                {
                    grid.Columns["IsBusiness"].IsVisible = false;

                    grid.Columns["AziendaBusiness"].HeaderText = "Archivio procedure";
                }
                else
                {
                    grid.Columns["IsBusiness"].HeaderText = "Database Business";

                    grid.Columns["AziendaBusiness"].HeaderText = "Cod. Azienda gestionale";
                }
                // The stored type is hidden because the combo column shows it with a label.
                grid.Columns["TipoDatabase"].IsVisible = false;
                
                grid.Columns["Converita"].IsVisible = false;

                // Null checks are needed because ValorizzaDataSource removes these columns from
                // the business grid.
                if(grid.Columns["PathRpt"] != null)
                    grid.Columns["PathRpt"].HeaderText = "Path Report";
                if (grid.Columns["PathAgg"] != null)
                    grid.Columns["PathAgg"].HeaderText = "Path Aggiornamenti";
                if (grid.Columns["PosMenuFeBus"] != null)
                    grid.Columns["PosMenuFeBus"].HeaderText = "Pos. Menu FE Business";

            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, e.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// Throws away unsaved edits by reloading the grid from storage, then clears bChangeRecord
        /// and sets bRowOK to true.
        /// </summary>
        public void AnnullaModifiche(bool isArcProc)
        {
            NomeMetodo = "AnnullaModifiche";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            bAnnullaModifiche = true;
            try
            {
               
                RadGridView grid = grdDatabaseBusiness;
                

                if (isArcProc)
                    grid = grdDatabaseArcProc;

                // An empty grid has no current row and is not reloaded, but the flags below are
                // still reset.
                if (grid.CurrentRow != null)
                {
                    // Row errors are hidden so that error marks from the discarded edits don't
                    // stay on screen.
                    grid.ShowRowErrors = false;
                    ClsWinFormGriglie.MoveCursorToFirstRow(grid);
                    ReloadGrids(isArcProc);
                }

                bAnnullaModifiche = false;
                //rollback dei changerecord se utilizzato anche il pulsante annulla nel menu
                bChangeRecord = false;
                bRowOK = true;

            }
            catch (Exception ex)
            {
                bAnnullaModifiche = false;
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// After confirmation, deletes every selected row of the chosen grid from storage, then
        /// reloads that grid.
        /// </summary>
        public void EliminaRigheSelezionate(bool isArcProc)
        {
            NomeMetodo = "EliminaRigheSelezionate";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                
                RadGridView grid = grdDatabaseBusiness;
                
                if (isArcProc )
                    grid = grdDatabaseArcProc;

                


                GridViewSelectedRowsCollection selectedRows = grid.SelectedRows;
                var numSelectedRows = selectedRows.Count;
                var message = "Sei sicuro di voler eliminare le " + numSelectedRows + " righe selezionate? ";
                
                // With no rows selected no confirmation is shown, and the grid is still reloaded
                // below.
                if (numSelectedRows > 0)
                {
                    DialogResultBF ret = clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.Messaggio105, new string[] { message });
                    if (ret == DialogResultBF.OK)
                    {
                        foreach (GridViewRowInfo row in selectedRows)
                        {
                                // The object is rebuilt from the row's cells, so Delete works from
                                // the values on screen.
                                ClsBusConnessioni connessione = ValorizzaByRecordGriglia(row, isArcProc);

                                connessione.Delete();


                        }
                    }
                    
                }

                // Runs whether the user confirmed or not, so the grid always ends up matching
                // storage.
                ReloadGrids(isArcProc);
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }
      
        /// <summary>
        /// Copies a grid row's cells into a new ClsBusConnessioni; a null cell gives an empty
        /// string, and an exception returns the object filled only up to that point.
        /// </summary>
        private ClsBusConnessioni ValorizzaByRecordGriglia(GridViewRowInfo riga, bool isArcProc)
        {
            NomeMetodo = "ValorizzaByRecordGriglia";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            RadGridView grid = null;

            ClsBusConnessioni objTable = new ClsBusConnessioni();
            try
            {

                objTable.DataBase = string.Empty;
                if (riga.Cells["DataBase"].Value != null)
                    objTable.DataBase = riga.Cells["DataBase"].Value.ToString();

                objTable.AziendaBusiness = string.Empty;
                if (riga.Cells["AziendaBusiness"].Value != null)
                    objTable.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();

                objTable.IsArcProc = isArcProc;

                // For ArcProc rows IsBusiness is always false, because only the business grid's
                // cell is read.
                objTable.IsBusiness = false;
                if (!isArcProc)
                {
                    if (riga.Cells["IsBusiness"].Value != null)
                        objTable.IsBusiness = Convert.ToBoolean(riga.Cells["IsBusiness"].Value.ToString());

                    grid = grdDatabaseBusiness;
                }
                else
                {
                    //Arc.Proc = true
                    
                    grid = grdDatabaseArcProc;
                }

                objTable.Login = string.Empty;
                if(riga.Cells["Login"].Value != null)
                    objTable.Login = riga.Cells["Login"].Value.ToString();

                objTable.Password = string.Empty;
                if (riga.Cells["Password"].Value != null)
                    objTable.Password = riga.Cells["Password"].Value.ToString();

                objTable.Descrizione = string.Empty;
                if (riga.Cells["Descrizione"].Value != null)
                    objTable.Descrizione = riga.Cells["Descrizione"].Value.ToString();

                objTable.Server = string.Empty;
                if (riga.Cells["Server"].Value != null)
                    objTable.Server = riga.Cells["Server"].Value.ToString();

                objTable.TipoDatabase = string.Empty;
                // Defaults to SQLSERVER when the combo cell is empty.
                objTable.TipoDatabase = "SQLSERVER";
                if (riga.Cells["cmbTipoDatabase"].Value != null)
                    objTable.TipoDatabase = riga.Cells["cmbTipoDatabase"].Value.ToString();
                // Writes the chosen type back into the row's hidden type column, so the grid row
                // changes too.
                riga.Cells["TipoDatabase"].Value = objTable.TipoDatabase;
                
                // The three path columns are removed together, so checking PathRpt stands for all
                // three; in the business grid the fields keep the object's defaults.
                if(grid.Columns.Contains("PathRpt") && riga.Cells["PathRpt"].Value != null)
                    objTable.PathRpt=riga.Cells["PathRpt"].Value.ToString();
                if (grid.Columns.Contains("PathRpt") && riga.Cells["PathAgg"].Value != null)
                    objTable.PathAgg = riga.Cells["PathAgg"].Value.ToString();
                if (grid.Columns.Contains("PathRpt") && riga.Cells["PosMenuFeBus"].Value != null)
                    objTable.PosMenuFeBus = riga.Cells["PosMenuFeBus"].Value.ToString();


                return objTable;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
                return objTable;
            }
        }

        /// <summary>
        /// Restores the saved size and centers the window when a size is stored, then starts with
        /// bChangeRecord false, whatever the constructor's reload left in it.
        /// </summary>
        private void Frm_ConnessioneGestionale_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_ConnessioneGestionale_Load";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int iWidth, iHeight;

                string sLogin = String.Empty;

                if (rec.GetRecent(ClsFramework.Login, "FORM_CONNESSIONEGESTIONALE", out iWidth, out iHeight))
                {
                    Width = iWidth;
                    Height = iHeight;
                    CenterToScreen();
                }
                bChangeRecord = false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        /// <summary>
        /// Saves the window size and the grid layouts that Load and InizializzaLayoutGriglie read
        /// on the next opening.
        /// </summary>
        private void Frm_ConnessioneGestionale_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_ConnessioneGestionale_FormClosed";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_CONNESSIONEGESTIONALE", Width, Height);
                clsLayoutGriglie.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }
        /// <summary>
        /// Requires exactly one selected, already stored business row that is not being edited
        /// before it calls CreaCollegamentiDatabaseBusiness.
        /// </summary>
        private void CreaCollegamenti()
        {
            NomeMetodo = "CreaCollegamenti";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if(grdDatabaseBusiness.IsInEditMode)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio224, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }
                    

                if (grdDatabaseBusiness.SelectedRows.Count!=1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio225, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }
                    

                ClsBusConnessioni bus = new ClsBusConnessioni();


                // A null key makes ToString throw; the catch below then reports a blocking error.
                string codAzBusiness = grdDatabaseBusiness.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();

                // The key must already be in storage, so unsaved rows are rejected with
                // Messaggio916.
                ClsBusConnessioni busNew = ClsBusConnessioni.GetByPK(Convert.ToString(codAzBusiness));
                if (busNew == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio916, ClsStrutture.enumTipoErrore.Errore);
                    return;
                }

                bool bRetSuccess = bus.CreaCollegamentiDatabaseBusiness(codAzBusiness);

                // Success and failure are both shown through GeneraErrore; only the message code
                // and its type differ.
                if (bRetSuccess)
                        ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio226, ClsStrutture.enumTipoErrore.Errore);
                else
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio227, ClsStrutture.enumTipoErrore.BloccanteSQLUtente);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// Takes the code from the single selected ArcProc row, asks for a user in Frm_Seleziona,
        /// and passes both to ClsOperat.ImportUtenti.
        /// </summary>
        private void ImportUtenti()
        {
            NomeMetodo = "ImportUtenti";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (grdDatabaseArcProc.IsInEditMode)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio228, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                if (grdDatabaseArcProc.SelectedRows.Count != 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio229, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                // The key is checked for both null and empty text; each case shows Messaggio229.
                if (grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value==null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio229, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                if (String.IsNullOrEmpty(Convert.ToString(grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value)))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio229, ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
                    return;
                }


                Frm_Seleziona frm = new Frm_Seleziona();
                frm.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.UtentiGestionale);

                string sUtente = string.Empty;

                frm.ShowDialog();

                sUtente = frm.GetUtente();

                // The selection dialog is disposed only when no user was returned.
                if (sUtente != String.Empty && sUtente!=null)
                {
                    string ldap = string.Empty;
                    ClsUtenti cls = new ClsUtenti();
                    ClsOperat bus = new ClsOperat();

                    string codAzBusiness = grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();

                    bool bRetSuccess = bus.ImportUtenti(codAzBusiness, sUtente);

                    if (bRetSuccess)
                        ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio226, ClsStrutture.enumTipoErrore.Errore);
                    else
                        ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio227, ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
                }
                else
                {
                    frm.Dispose();
                }

              
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        #endregion

        /// <summary>
        /// Save button of the business grid's menu.
        /// </summary>
        private void radMenuSalvaDbBusiness_Click(object sender, EventArgs e)
        {
            radMenu2.Focus();
            Salva(false);

        }

        /// <summary>
        /// Tests the single selected row of the chosen grid with its current values, which may not
        /// be saved yet.
        /// </summary>
        private void TestConnessione(bool isArcProc)
        {
            NomeMetodo = "TestConnessione";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                RadGridView grid = grdDatabaseBusiness;

                if (isArcProc)
                    grid = grdDatabaseArcProc;

                // Commits an open editor so the test uses the value being typed.
                grid.EditorManager.EndEdit();
                if (grid.SelectedRows.Count != 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio225, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                ClsBusConnessioni ObjBus = ValorizzaByRecordGriglia(
                    grid.SelectedRows[0], isArcProc);

                bool bconnessioneEffettivaDb = false;
                // true shows Messaggio230. false shows Messaggio232 when no real database
                // connection was made, and Messaggio233 when one was.
                bool bretValue = ObjBus.TestConnessione(out bconnessioneEffettivaDb);
                if (bretValue)
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio230, ClsStrutture.enumTipoErrore.Errore);
                else
                {
                    if (!bconnessioneEffettivaDb)
                        ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio232, ClsStrutture.enumTipoErrore.Warning);
                    else
                        ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio233, ClsStrutture.enumTipoErrore.Warning);
                }
            }
            catch
            {
                // Any exception, of whatever kind, shows Messaggio231.
                ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio231, ClsStrutture.enumTipoErrore.Warning);
            }
        }

        private void grdDatabaseArcProc_RowValidating(object sender, RowValidatingEventArgs e)
        {
          
           

        }

        /// <summary>
        /// Validates one row through ValidaDati, marks the row's ErrorText, and stores the result
        /// in bRowOK as well.
        /// </summary>
        private bool ValidaRiga(bool isArcProc, RowValidatingEventArgs e)
        {
            NomeMetodo = "ValidaRiga";

            bRowOK = true;

            string Errore = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Row != null)
                    e.Row.ErrorText = String.Empty;
                // A data row with no AziendaBusiness passes without checks; a null row reaches the
                // catch through the next line and returns false.
                if (e.Row != null && !(e.Row is GridViewFilteringRowInfo) && e.Row.Cells["AziendaBusiness"].Value == null)
                {
                    return true;
                }

                e.Row.ErrorText = String.Empty;

                String sKeyGriglia = String.Empty;

                ClsBusConnessioni ObjBus = ValorizzaByRecordGriglia(e.Row, isArcProc);
                ObjBus.senderPerGestore=this;
                bRowOK = ObjBus.ValidaDati();

                if (bRowOK == false)
                    e.Row.ErrorText = "Validazione non corretta";
            }
            catch (Exception)
            {
                bRowOK = false;
            }
            return bRowOK;
        }

        private void grdDatabaseBusiness_RowValidating(object sender, RowValidatingEventArgs e)
        {
          
        }


        /// <summary>
        /// The ArcProc test button; it focuses the menu first, as the other ArcProc buttons do.
        /// </summary>
        private void btnTestConnessione_Click(object sender, EventArgs e)
        {
            radMenu1.Focus();
            TestConnessione(true);
        }

        private void btnImportUtenti_Click(object sender, EventArgs e)
        {
            radMenu1.Focus();
            ImportUtenti();
        }


        private void btnCollegamentiPredefiniti_Click(object sender, EventArgs e)
        {
            // The user must confirm first; answering No leaves everything unchanged.
            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.Messaggio148, new string[0]) == DialogResultBF.No)
                return;

            CreaCollegamenti();
        }

        private void btnTestConnessioneB_Click(object sender, EventArgs e)
        {
            TestConnessione(false);
        }

        /// <summary>
        /// After the same edit-mode and single-selection checks as CreaCollegamenti, saves the
        /// business grid and opens the confirmation dialog for the selected code.
        /// </summary>
        private void btnAggiornaBusiness_Click(object sender, EventArgs e)
        {
            NomeMetodo = "AggiornaBusiness";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (grdDatabaseBusiness.IsInEditMode)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio224, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                if (grdDatabaseBusiness.SelectedRows.Count != 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio225, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                ClsBusConnessioni busConnessioni = new ClsBusConnessioni();

                // The code is read before the save, so it comes from the row as it is on screen.
                string codAzBusiness = grdDatabaseBusiness.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();

                // The result of Salva is ignored, so the dialog opens even when some rows failed
                // validation.
                Salva(false); //salvo le connessioni prima del test di connessione. Altrimenti mi da connessione non valida

                frm_ConfermaAggiornamentoBusiness frmCB = new frm_ConfermaAggiornamentoBusiness( codAzBusiness);
                frmCB.ShowDialog();

                frmCB.Dispose();
                

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteSQLUtente);
            }
        }

        /// <summary>
        /// Runs the business update for the selected ArcProc row after checks and confirmation,
        /// saving that grid first; error context uses the same method name as the business button.
        /// </summary>
        private void btnAggiornaArcProc_Click(object sender, EventArgs e)
        {
            NomeMetodo = "AggiornaBusiness";
            string Errore = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                radMenu1.Focus();
                if (grdDatabaseArcProc.IsInEditMode)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio228, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                if (grdDatabaseArcProc.SelectedRows.Count != 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio229, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                ClsBusConnessioni busConnessioni = new ClsBusConnessioni();

                if (grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio229, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }
                if (String.IsNullOrEmpty(Convert.ToString(grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value)))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio229, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }
                // The cast needs the cell value to be a string; any other type throws and is
                // reported as a warning.
                string codAzBusiness = ((string)grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value);
                
                if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.Messaggio149, new string[] { codAzBusiness }) == DialogResultBF.No)
                    return;

                string messaggioAggiornamenti = "";

                bool bSimulazione = false;
                // The ArcProc grid is saved before the update, and the update then runs with
                // simulation off.
                Salva(true);
                bool retSuccess = busConnessioni.AggiornamentoBusiness(codAzBusiness , bSimulazione, true, ref messaggioAggiornamenti);
                
                if (retSuccess)
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio234, ClsStrutture.enumTipoErrore.Errore);
                else
                    ClsGestioneMessaggi.GeneraErrore(this, Errore, clsErrori.enumTipoErrore.Messaggio235, ClsStrutture.enumTipoErrore.Warning,new string[] { messaggioAggiornamenti });
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Errore, ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        /// <summary>
        /// Any cell change marks a pending change; the flag is shared with the business grid, so
        /// the exit prompt saves both grids.
        /// </summary>
        private void grdDatabaseArcProc_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            bChangeRecord = true;
        }

        /// <summary>
        /// Same flag as the ArcProc handler; Salva or AnnullaModifiche clears it.
        /// </summary>
        private void grdDatabaseBusiness_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            bChangeRecord = true;
        }
    }
}
