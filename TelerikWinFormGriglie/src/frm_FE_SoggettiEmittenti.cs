/*
 * Shows a Telerik grid form for editing issuing-subject records: a subject type (CP or TS), a VAT
 * number (partita IVA) and a rule code. On load, LoadGriglia fills the two combo columns and binds
 * a collection fetched through GestoreFramework, and the window size saved under the current login
 * is restored. Edits are checked per cell and then per row. Salva and SalvaRiga check each row
 * against the others, then insert or update it. bEffettuateModifiche tracks unsaved edits: cell
 * validation and failed saves set it, reloads and full saves clear it, and FormClosing reads it to
 * ask for confirmation.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.Reflection;
using UtilityInterfaccia;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Inherits NomeMetodo and GetChiamante from TelerikBase; most handlers store their own method
    /// name there and build the function name passed to ClsGestioneMessaggi.GeneraErrore when they
    /// report an exception.
    /// </summary>
    public class frm_FE_SoggettiEmittenti : TelerikBase
    {
        #region "Dichiarazznioni e variabili"

        /// <summary>
        /// Combined with each method name by GetChiamante to label error reports.
        /// </summary>
        private const string NomeClasse = "frm_FE_SoggettiEmittenti";
        /// <summary>
        /// Set true by grd_CellValidating when a value changes and by a Salva that has failing
        /// rows; set false by LoadGriglia and by a fully successful Salva; read only by the
        /// FormClosing handler.
        /// </summary>
        private bool bEffettuateModifiche;
        /// <summary>
        /// Stores and restores the form's width and height under the login and the key string used
        /// in Load and FormClosed.
        /// </summary>
        public GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();
        /// <summary>
        /// The grid's data source; LoadGriglia replaces it with a freshly fetched collection each
        /// time it runs.
        /// </summary>
        private GestoreFramework.Cls_FE_SoggettiEmittenti_Collection objCorrente = new GestoreFramework.Cls_FE_SoggettiEmittenti_Collection();

        #endregion "Dichiarazznioni e variabili"
        public frm_FE_SoggettiEmittenti()
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A failure while building the controls is reported as a blocking error instead of
                // being thrown to the caller.
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
            }
        }
        private void frm_FE_SoggettiEmittenti_Load(object sender, EventArgs e)
        {

            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The grid is bound before the size is restored, so a failure in LoadGriglia skips
                // the size restore, because both share one try block.
                LoadGriglia();
              
                int iWidth, iHeight;
                // GetRecent returns false when no size is stored for this key; the designer size
                // of 719x436 with CenterScreen start position then stays in effect.
                bool param = rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_FE_SOGGETTIEMITTENTI_FATTURE_ELETTRONICHE", out iWidth, out iHeight);
                if (param)
                {
                    Width = iWidth;
                    Height = iHeight;
                    // Re-centres because the size changed after the start position was applied.
                    CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
            }

        }

        private void frm_FE_SoggettiEmittenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Uses the same key string as Load; both must match for the size to round-trip.
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_FE_SOGGETTIEMITTENTI_FATTURE_ELETTRONICHE", Width, Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.FUNZIONALITA_MANCANTE);
            }
        }

        private void frm_frm_FE_SoggettiEmittenti_FormClosing(object sender, FormClosingEventArgs e)
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Asks only when there are unsaved edits. Answering No cancels the close; any
                // other answer closes without saving.
                if (bEffettuateModifiche)
                {
                    if (clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.ERRFESOGGEMI) == ClsGestioneMessaggi.DialogResultBF.btnNo)
                    {
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.FUNZIONALITA_MANCANTE);
            }
        }
        /// <summary>
        /// Cell-level rules that rely on designer column order: Cells[0] is the subject combo and
        /// Cells[1] is the VAT number. A CP row rejects a non-empty VAT number and a TS row rejects
        /// an empty one. Choosing CP in the subject combo clears the VAT cell.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            bool bCancel = false;
            string strErrore = "";
            try
            {
                if (e.Column != null)
                {
                    if (e.Column.Name.ToLower() == "partitaiva")
                    {
                        if (e.Row.Cells[0].Value != null)
                        {
                            if (e.Row.Cells[0].Value.ToString() == GestoreFramework.TipoSoggettoEmittente.CP.ToString() && e.Value != null && e.Value.ToString().Trim() != "")
                            {
                                strErrore = "La Partita iva non deve essere valorizzata per il soggetto cedente\\prestatore!";
                                bCancel = true;
                            }
                        }
                        if (e.Row.Cells[0].Value != null)
                        {
                            // Cannot conflict with the CP check above, because the subject cell
                            // holds one code at a time; at most one message is set.
                            if (e.Row.Cells[0].Value.ToString() == GestoreFramework.TipoSoggettoEmittente.TS.ToString() && (e.Value == null || e.Value.ToString().Trim() == ""))
                            {
                                strErrore = "La Partita iva è obbligatoria in caso di Terzo soggetto!";
                                bCancel = true;
                            }
                        }
                    }
                    else if (e.Column.Name.ToLower() == "ddlsoggettoemittente")
                    {
                        if (e.Value != null)
                        {
                            if (e.Value.ToString() == GestoreFramework.TipoSoggettoEmittente.CP.ToString() && (e.Row.Cells[1].Value != null && e.Row.Cells[1].Value.ToString().Trim() != ""))
                            {
                                // Clears the VAT number when the subject becomes CP, so the row no
                                // longer breaks the CP rule. Example: a row TS / "01234567890"
                                // switched to CP ends up CP / "".
                                e.Row.Cells[1].Value = "";
                            }
                        }
                    }
                }
                e.Cancel = bCancel;
                // Assigned even when valid, so an empty string clears an error left by an earlier
                // edit.
                e.Row.ErrorText = strErrore;
                // Values are compared after Trim, so "ABC " replacing "ABC" does not count as a
                // change; a null replaced by a value, or the reverse, is caught by the next check.
                if (e.OldValue != null && e.Value != null)
                {
                    if (e.OldValue.ToString().Trim() != e.Value.ToString().Trim())
                        bEffettuateModifiche = true;
                }
                if ((e.OldValue == null) != (e.Value == null))
                {
                    bEffettuateModifiche = true;
                }
            }
            catch (Exception)
            {

            }
        }


        /// <summary>
        /// Makes the subject type read-only on rows already saved (IsNew false). Rows without a
        /// bound item, such as the add-new row, and new unsaved rows can still be edited.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                GestoreFramework.Cls_FE_SoggettiEmittenti ogg = new GestoreFramework.Cls_FE_SoggettiEmittenti(this);
                if (e.Row.DataBoundItem != null)
                {
                    ogg = (GestoreFramework.Cls_FE_SoggettiEmittenti)e.Row.DataBoundItem;
                    
                }
                else {
                    ogg = null;
                }
                if (e.Column.Name.Trim().ToLower() == "ddlSoggettoEmittente".ToLower())
                {
                    if(ogg != null)
                    {
                        if(!ogg.IsNew)
                        {
                            e.Cancel = true;
                        }
                    }
                }
            }
            catch (Exception)
            {
                
            }
        }

        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            if (e.Column.Name.Trim().ToLower() == "SoggettoEmittente".ToLower())
            {
                if (e.Column.ToString().ToUpper() == "CC" && grd.CurrentRow.DataBoundItem != null)
                {
                   ((GestoreFramework.Cls_FE_SoggettiEmittenti)grd.CurrentRow.DataBoundItem).PartitaIva = null;                    
                }
            } 
        }

        /// <summary>
        /// Row-level check run when the user leaves a row. The rules are tested in order and only
        /// the first failure is shown; the add-new row is skipped.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            bool bCancel = false;
            string strErrore = "";
            // The add-new row sits at the bottom (AddNewRowPosition) and is recognised by its
            // element type name.
            if (e.Row == null || e.Row.RowElementType.Name == "GridNewRowElement")
            {
                return;
            }
            else
            {
                // Convert.ToString turns a null cell value into an empty string, so the
                // IsNullOrEmpty tests below also cover null cells.
                string SoggettoEmittente = Convert.ToString(e.Row.Cells["ddlsoggettoemittente"].Value);
                string PartitaIva = Convert.ToString(e.Row.Cells["PartitaIva"].Value);
                string Regola = Convert.ToString(e.Row.Cells["ddlCodiceCampo"].Value);

                if (string.IsNullOrEmpty(SoggettoEmittente))
                {
                    strErrore = "Il soggetto è obbligatorio!";
                    bCancel = true;
                }
                else if (SoggettoEmittente == GestoreFramework.TipoSoggettoEmittente.CP.ToString() && !string.IsNullOrEmpty(PartitaIva))
                {
                    strErrore = "La Partita iva non deve essere valorizzata per il soggetto cedente\\prestatore!";
                    bCancel = true;
                }
                else if (SoggettoEmittente == GestoreFramework.TipoSoggettoEmittente.TS.ToString() && string.IsNullOrEmpty(PartitaIva))
                {
                    strErrore = "La Partita iva è obbligatoria in caso di Terzo soggetto!";
                    bCancel = true;
                }
                else if (string.IsNullOrEmpty(Regola) || Regola == "0")
                {
                    strErrore = "La regola è obbligatoria!";
                    bCancel = true;
                }
                e.Cancel = bCancel;
                e.Row.ErrorText = strErrore;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Goes through FormClosing, so unsaved edits still trigger the confirmation.
            Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Salva reports errors itself; its result is only needed by Save and Exit.
            Salva();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Closes only when every row saved; otherwise Salva has already shown the per-row
                // errors.
                if (Salva())
                {
                    Close();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
            }

        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // After moving to the last row, editing starts on column 0, the subject combo.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Reloading discards every unsaved edit and clears bEffettuateModifiche, so the user
            // must confirm first.
            if (clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.ERRFERIPRISTINA) == ClsGestioneMessaggi.DialogResultBF.btnNo)
            {
                return;
            }
            LoadGriglia();
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                // Saves only the current row; a success message is shown at the non-blocking level
                // and a failure is shown with SalvaRiga's error text.
                if (SalvaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, Utility.clsErrori.enumTipoErrore.ZERORIMWINADD, Utility.ClsStrutture.enumTipoErrore.ERRORENONBLOCCANTE);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, Utility.clsErrori.enumTipoErrore.ERRZERORIMWINADD, Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE, strErrore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
            }

        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                // Only a failure is reported; a successful delete shows no message.
                if (!EliminaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, Utility.clsErrori.enumTipoErrore.ERRZERORIMWINDELETE, Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE, strErrore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
            }
        }

        /// <summary>
        /// Rebinds everything from storage. The subject lookup table holds two rows whose
        /// Descrizione/Codice columns match the DisplayMember/ValueMember set in the designer, so
        /// the bound SoggettoEmittente value must be the CP or TS code string. The rule combo is
        /// filled from GetAllCollectionBySerie before the record collection is fetched and bound.
        /// </summary>
        private void LoadGriglia()
        {
            bEffettuateModifiche = false;
            DataTable dSoggettoEmittente = new DataTable();
            dSoggettoEmittente.Columns.Add("Descrizione", typeof(string));
            dSoggettoEmittente.Columns.Add("Codice", typeof(string));
            dSoggettoEmittente.Rows.Add("Cedente/Prestatore", GestoreFramework.TipoSoggettoEmittente.CP.ToString());
            dSoggettoEmittente.Rows.Add("Terzo soggetto", GestoreFramework.TipoSoggettoEmittente.TS.ToString());

            ((GridViewComboBoxColumn)grd.Columns["ddlSoggettoEmittente"]).DataSource = dSoggettoEmittente;
            GridViewComboBoxColumn gvColumn = (GridViewComboBoxColumn)grd.Columns["ddlCodiceCampo"];
            gvColumn.DisplayMember = "Descizione";
            gvColumn.ValueMember = "FE_Codice_Campo";
            gvColumn.DataSource = GestoreFramework.Cls_FE_Campi_Import.GetAllCollectionBySerie();
            objCorrente = GestoreFramework.Cls_FE_SoggettiEmittenti.GetAllCollection();
            grd.DataSource = objCorrente;
        }

        private bool Salva()
        {
            // Moves focus from the grid to the menu so that an open cell edit ends before the rows
            // are read.
            radMenu.Focus();
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string strErrore = string.Empty;
                bool bEsiste = false;
                string strMsgE = "";
                // Each row is saved on its own: one failing row does not stop the others, and rows
                // already written stay written. Failures collect as "Riga n: message" with a
                // 1-based index; for example, a failure on Index 2 yields "Riga 3: ...".
                foreach (GridViewRowInfo row in grd.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out strErrore))
                    {
                        strMsgE += "Riga " + (row.Index + 1).ToString() + ": " + strErrore + System.Environment.NewLine;
                        bEsiste = true;
                    }
                }

                if (bEsiste)
                {
                    // Leaves the flag set after a partial failure, so closing still asks for
                    // confirmation.
                    bEffettuateModifiche = true;
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, strMsgE, Utility.ClsStrutture.enumTipoErrore.ERRORENONBLOCCANTE);
                    return false ;
                }
                else
                {
                    bEffettuateModifiche = false;
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERROREBLOCCANTE);
                return false;
            }
            
        }

        /// <summary>
        /// Saves one row: checks the bound record with Valida, then compares it against every other
        /// grid row, then inserts it if new or updates it. Returns false with strErrore set on any
        /// failure, including an exception, whose full text becomes the message.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = MethodBase.GetCurrentMethod().Name;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    GestoreFramework.Cls_FE_SoggettiEmittenti ogg = (GestoreFramework.Cls_FE_SoggettiEmittenti)row.DataBoundItem;
                    // A row with no bound record cannot be saved and gets the generic row-save
                    // error.
                    if (ogg == null)
                    {
                        strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORESALVAGRIGLIARIGA);
                        return false;
                    }
                    else
                    {
                        if (ogg.Valida(false, out strErrore))
                        {
                            GestoreFramework.Cls_FE_SoggettiEmittenti ctrl = new GestoreFramework.Cls_FE_SoggettiEmittenti();
                            foreach (GridViewRowInfo rig in grd.MasterView.Rows)
                            {
                                // Skips the row being saved so it is not compared with itself.
                                if (!row.Equals(rig))
                                {
                                    ctrl = (GestoreFramework.Cls_FE_SoggettiEmittenti)rig.DataBoundItem;
                                    // Two rows with the same subject and the same VAT number are
                                    // duplicates. Example: two TS rows both holding "123" fail
                                    // with ERRFESOGGEMIRIP.
                                    if (ctrl.SoggettoEmittente == ogg.SoggettoEmittente && ctrl.PartitaIva == ogg.PartitaIva)
                                    {
                                        strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRFESOGGEMIRIP);
                                        return false;
                                    }
                                    // Allows at most one CP row: if this row is CP, any other CP
                                    // row fails with ERRFESOGGEMIRIP2.
                                    if (ogg.SoggettoEmittente == GestoreFramework.TipoSoggettoEmittente.CP.ToString())
                                    {
                                        if (ctrl.SoggettoEmittente == GestoreFramework.TipoSoggettoEmittente.CP.ToString())
                                        {
                                            strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRFESOGGEMIRIP2);
                                            return false;
                                        }
                                    }
                                }
                            }
                            if (ogg.IsNew)
                            {
                                if (ogg.Insert(ref strErrore))
                                {
                                    // Clearing IsNew makes the next save call Update and locks the
                                    // subject cell in grd_CellBeginEdit.
                                    ogg.IsNew = false;
                                    return true;
                                }
                                return false;
                            }
                            else
                            {
                                return ogg.Update(ref strErrore);
                            }
                        }
                        else
                        {
                            return false;
                        }
                    }
                }
                // A null row returns false with an empty error text.
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// A record never saved is only removed from the grid. A stored record is deleted through
        /// Delete first, and its grid row is removed only if that call returns true. The method
        /// returns false only when an exception is thrown, with the exception text in strErrore.
        /// </summary>
        private bool EliminaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                if (row != null)
                {
                    GestoreFramework.Cls_FE_SoggettiEmittenti ogg = (GestoreFramework.Cls_FE_SoggettiEmittenti)row.DataBoundItem;
                    if (ogg != null)
                    {
                        if (ogg.IsNew)
                        {
                            row.Delete();
                        }
                        else
                        {
                            if (ogg.Delete(ref strErrore))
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

        /// <summary>
        /// Disposed in Dispose together with the form.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Its columns are created in InitializeComponent with the names ddlSoggettoEmittente,
        /// PartitaIva and ddlCodiceCampo. The handlers look them up by those strings and by
        /// position, so renaming or reordering the columns changes which cells they read.
        /// </summary>
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;

        /// <summary>
        /// Disposes the designer container only when called from Dispose() rather than a finalizer,
        /// then lets the base form release the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a fixed 30-pixel menu panel above the grid. It defines three columns,
        /// with the VAT column limited to 16 characters, puts the add-new row at the bottom and
        /// starts editing on keystroke. It also wires the grid, menu and form events to the
        /// handlers above.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_SoggettiEmittenti));
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "SoggettoEmittente";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Soggetto";
            gridViewComboBoxColumn1.MaxWidth = 200;
            gridViewComboBoxColumn1.MinWidth = 100;
            gridViewComboBoxColumn1.Name = "ddlSoggettoEmittente";
            gridViewComboBoxColumn1.StretchVertically = false;
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 200;
            gridViewTextBoxColumn1.AcceptsReturn = true;
            gridViewTextBoxColumn1.AcceptsTab = true;
            gridViewTextBoxColumn1.FieldName = "PartitaIva";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Partita Iva";
            gridViewTextBoxColumn1.MaxLength = 16;
            gridViewTextBoxColumn1.MaxWidth = 200;
            gridViewTextBoxColumn1.MinWidth = 100;
            gridViewTextBoxColumn1.Name = "PartitaIva";
            gridViewTextBoxColumn1.Width = 200;
            gridViewComboBoxColumn2.DisplayMember = "Descizione";
            gridViewComboBoxColumn2.FieldName = "FE_Codice_Campo";
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Regola";
            gridViewComboBoxColumn2.MaxWidth = 300;
            gridViewComboBoxColumn2.MinWidth = 50;
            gridViewComboBoxColumn2.Name = "ddlCodiceCampo";
            gridViewComboBoxColumn2.ValueMember = "FE_Codice_Campo";
            gridViewComboBoxColumn2.Width = 300;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn2});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(719, 403);
            this.grd.TabIndex = 4;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellValueChanged);
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRiga.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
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
            this.btnSalvaRiga.Class = "";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
            this.btnElimina.AccessibleName = "CANCELLA RIGHE";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "radMenuItem1";
            this.radMenuItem1.AccessibleName = "radMenuItem1";
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(719, 436);
            this.radSplitContainer1.TabIndex = 19;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(719, 30);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 30);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(719, 27);
            this.radMenu.TabIndex = 3;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.grd);
            this.splitPanel3.Location = new System.Drawing.Point(0, 33);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(719, 403);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // frm_FE_SoggettiEmittenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(719, 436);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_FE_SoggettiEmittenti";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SOGGETTI EMITTENTI";
            this.ThemeName = "ThemeBF";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frm_frm_FE_SoggettiEmittenti_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_SoggettiEmittenti_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_SoggettiEmittenti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
