/*
 * Lets the user pair an application user login (from ClsUtenti) with a management operator name
 * (from ClsOperat in the ArcProc database chosen in cmbArcProc), stored as ClsBusUtenti records.
 * LoadGriglia binds the stored pairs into hidden columns UtenteBed and UtenteBusiness and copies
 * them into editable columns UtenteBedCmb and UtenteBusinessCmb. The hidden columns keep the
 * stored values, so Salva and EliminaRigheSelezionate can tell which stored record a row stands
 * for while the visible columns hold the edits. The bEditMode flag is set by cell validation and
 * cleared by every reload, save or undo, and it decides whether switching database asks before
 * discarding edits. Save, delete, undo, import and database switch all end by calling LoadGriglia
 * again, so the grid always returns to the stored state.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls;
using UtilityInterfaccia;
using GestoreFramework;
using Utility;
using GestoreMessaggi;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.IO;
using Telerik.WinControls.UI.Docking;

namespace TelerikWinFormGriglie
{
    public partial class frm_AssociaUtenti : TelerikBase
    {
        #region Inizializzazione classe
        /// <summary>
        /// Combined with the inherited NomeMetodo by GetChiamante to label the origin of every
        /// error passed to ClsGestioneMessaggi.
        /// </summary>
        private const string NomeClasse = "frm_AssociaUtenti";
        /// <summary>
        /// True once a cell value has changed and passed the duplicate check; AnnullaModifiche acts
        /// only when it is set, and cmbArcProc_SelectedIndexChanged asks for confirmation when it
        /// is set.
        /// </summary>
        bool bEditMode = false;

        /// <summary>
        /// LoadCombo must run before LoadGriglia, because LoadGriglia reads
        /// cmbArcProc.SelectedValue to choose between a combo column and a plain text column for
        /// operators.
        /// </summary>
        public frm_AssociaUtenti()
        {
            InitializeComponent();


            // genero le combo dell'interfaccia
            LoadCombo();
            LoadGriglia();
        }


        /// <summary>
        /// Both DisplayMember and ValueMember are AziendaBusiness, so SelectedValue is the same
        /// database name that GetOperat, LoadGriglia and ImportUtenti pass to ClsOperat.
        /// </summary>
        private void LoadCombo()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "LoadCombo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.cmbArcProc.Width = 200;
                cmbArcProc.DisplayMember = "AziendaBusiness";
                cmbArcProc.ValueMember = "AziendaBusiness";
                ClsBusConnessioni connessioni = new ClsBusConnessioni();
                ClsBusConnessioni.BUS_Connessioni_Collection col = connessioni.GetAllCollection(true);
                cmbArcProc.DataSource = col;

                // When this parameter returns false, an item with an empty value is offered,
                // letting the user work with no database; LoadGriglia then builds a text column
                // instead of an operator combo.
                if (!ClsParametri.GetValidazioneUtentiBusiness())
                {
                    Telerik.WinControls.UI.RadListDataItem blank = new Telerik.WinControls.UI.RadListDataItem("Nessun Database ArcProc", "");
                    cmbArcProc.Items.Add(blank);
                }

                cmbArcProc.DropDownListElement.Focus();

            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
        }

        /// <summary>
        /// Rebuilds the grid from scratch and resets bEditMode, so any unsaved cell values are
        /// lost; it is called from the constructor and after every save, delete, undo, import and
        /// database switch.
        /// </summary>
        private void LoadGriglia()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "LoadGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bEditMode = false;
            // Unbinding and removing the columns from the previous load lets the Add calls below
            // run again without leaving two columns with the same name.
            grdBusUtenti.DataSource = null;
            grdBusUtenti.Columns.Remove("UtenteBed");
            grdBusUtenti.Columns.Remove("UtenteBusiness");

            try
            {
                grdBusUtenti.DataSource = null;
                grdBusUtenti.Columns.Remove("UtenteBedCmb");
                grdBusUtenti.Columns.Remove("UtenteBusinessCmb");
                ClsBusUtenti busUtenti = new ClsBusUtenti();

                // Binding generates columns from the ClsBusUtenti properties; the lookups below
                // expect them to be named UtenteBed and UtenteBusiness.
                grdBusUtenti.DataSource = busUtenti.GetAllCollection();

                grdBusUtenti.Columns["UtenteBed"].HeaderText = "Utenti Business File";
                grdBusUtenti.Columns["UtenteBusiness"].HeaderText = "Utenti Gestionale";

                ClsUtenti utenti = new ClsUtenti();

                // Unbound combo column listing logins; its data source is replaced on each edit by
                // CellBeginEdit so that logins already in use are hidden.
                GridViewComboBoxColumn comboBox = new GridViewComboBoxColumn();
                comboBox.DataSource = utenti.GetUtenti();
                comboBox.HeaderText = "Utenti Business File";
                comboBox.FieldName = "UtenteBedCmb";
                comboBox.DisplayMember = "Login";
                grdBusUtenti.Columns.Add(comboBox);

                // Each row's stored login is copied into the editable column; the bound column
                // keeps the stored value for comparison when saving.
                for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
                {
                    grdBusUtenti.Rows[i].Cells["UtenteBedCmb"].Value = grdBusUtenti.Rows[i].Cells["UtenteBed"].Value;
                }
                // The editable column takes the place of the stored one, which is then hidden but
                // still readable by ValorizzaByRecordGriglia.
                grdBusUtenti.Columns.Move(grdBusUtenti.Columns["UtenteBedCmb"], grdBusUtenti.Columns["UtenteBed"], Telerik.WinControls.UI.InsertPosition.BeforeTarget);
                grdBusUtenti.Columns["UtenteBed"].IsVisible = false;


                // With a database chosen, operators come from that database as a combo; otherwise
                // the column is free text, and CellBeginEdit checks the column type before casting
                // it.
                if (cmbArcProc.SelectedValue != string.Empty && cmbArcProc.SelectedValue != null)
                {
                    ClsOperat operat = new ClsOperat();


                    GridViewComboBoxColumn comboBoxOper = new GridViewComboBoxColumn();
                    comboBoxOper.HeaderText = "Utenti Gestionale";
                    comboBoxOper.FieldName = "UtenteBusinessCmb";
                    comboBoxOper.DisplayMember = "OpNome";
                    comboBoxOper.DataSource = operat.GetAllCollection(cmbArcProc.SelectedValue.ToString());
                    grdBusUtenti.Columns.Add(comboBoxOper);
                }
                else
                {
                    GridViewTextBoxColumn comboBoxOper = new GridViewTextBoxColumn();
                    comboBoxOper.HeaderText = "Utenti Gestionale";
                    comboBoxOper.FieldName = "UtenteBusinessCmb";
                    grdBusUtenti.Columns.Add(comboBoxOper);
                }


                // Same copy as for logins, so a row with no edits has equal stored and editable
                // values and AggiornaBusUtente skips it.
                for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
                {
                    grdBusUtenti.Rows[i].Cells["UtenteBusinessCmb"].Value = grdBusUtenti.Rows[i].Cells["UtenteBusiness"].Value;
                }
                grdBusUtenti.Columns.Move(grdBusUtenti.Columns["UtenteBusinessCmb"], grdBusUtenti.Columns["UtenteBusiness"], Telerik.WinControls.UI.InsertPosition.BeforeTarget);
                grdBusUtenti.Columns["UtenteBusiness"].IsVisible = false;

                ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
        }

        /// <summary>
        /// Column widths are delegated to ClsUtilityTelerik; any failure is reported through the
        /// message handler rather than thrown.
        /// </summary>
        public void ImpostazioniGriglia()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "ImpostazioniGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // aggiorno la larghezza che ho

                ClsUtilityTelerik.ImpostaLarghezza(grdBusUtenti);
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
        }

        /// <summary>
        /// Rejects a value that matches, after trimming and lowercasing, the value of the same
        /// column in any other row, so each login and each operator appears at most once; for
        /// example "Rossi " is refused when another row holds "rossi".
        /// </summary>
        private void grdBusUtenti_CellValidating(object sender, CellValidatingEventArgs e)
        {
            // NomeMetodo is not reassigned here, so Chiamante carries the method name last set by
            // another method.
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.OldValue != e.Value)
                {
                    for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
                    {
                        // vedo se il nome che ho inserito/modificato e uno già presente
                        //verifico che non sia la riga che sto editando
                        if (grdBusUtenti.CurrentRow != grdBusUtenti.Rows[i] && grdBusUtenti.Rows[i].Cells[grdBusUtenti.CurrentColumn.FieldName.ToString()].Value.ToString().Trim().ToLower() == e.Value.ToString().Trim().ToLower())
                        {
                            // è un elemento gia censito
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.errGenerico684, ClsStrutture.enumTipoErrore.ErroreGenerico);
                            // Cancelling rejects the entered value; the return leaves bEditMode
                            // unchanged, so a rejected value does not count as a pending edit.
                            e.Cancel = true;
                            return;
                        }
                    }
                    // allora metto in edit mode
                    this.bEditMode = true;
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Replaces the combo's data source just before the editor opens, so the drop-down lists
        /// only values not taken by other rows.
        /// </summary>
        private void grdBusUtenti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (grdBusUtenti.CurrentColumn.Name == "UtenteBedCmb")
            {
                GridViewComboBoxColumn comboBox = (GridViewComboBoxColumn)e.Column;
                comboBox.DataSource = GetUtenti();
            }

            // The type check matters because with no database the column is a
            // GridViewTextBoxColumn, and the cast below would fail.
            if (grdBusUtenti.CurrentColumn.Name == "UtenteBusinessCmb" && grdBusUtenti.Columns["UtenteBusinessCmb"].GetType().Name == "GridViewComboBoxColumn")
            {
                GridViewComboBoxColumn comboBox = (GridViewComboBoxColumn)e.Column;
                comboBox.DataSource = GetOperat();
            }
        }

        /// <summary>
        /// Loads all operators of the selected database and removes each name already held by
        /// another row, matching trimmed and lowercased; for example, with 5 operators and two
        /// other rows holding "Bianchi" and "Verdi", 3 remain. The current row's own value stays
        /// selectable. With no database it returns null.
        /// </summary>
        private ClsOperat.OPERAT_Collection GetOperat()
        {
            if (cmbArcProc.SelectedValue != string.Empty && cmbArcProc.SelectedValue != null)
            {
                ClsOperat operat = new ClsOperat();
                ClsOperat.OPERAT_Collection oper = operat.GetAllCollection(cmbArcProc.SelectedValue.ToString());

                for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
                {
                    if (grdBusUtenti.CurrentRow != grdBusUtenti.Rows[i] && grdBusUtenti.Rows[i].Cells["UtenteBusinessCmb"].Value != null)
                    {
                        string posizione = grdBusUtenti.Rows[i].Cells["UtenteBusinessCmb"].Value.ToString().Trim().ToLower();
                        foreach (ClsOperat o in oper)
                        {
                            if (o.OpNome.Trim().ToLower() == posizione)
                            {
                                oper.Remove(o);
                                // Enumeration stops right after Remove, so only the first matching
                                // entry is removed and the loop never continues over a collection
                                // it has just changed.
                                break;
                            }
                        }
                    }
                }
                return oper;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Same filtering as GetOperat, applied to logins: names used in other rows are removed,
        /// matching trimmed and lowercased.
        /// </summary>
        private List<ClsUtenti> GetUtenti()
        {
            ClsUtenti utenti = new ClsUtenti();
            List<ClsUtenti> utentilist = utenti.GetUtenti();

            for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
            {
                if (grdBusUtenti.CurrentRow != grdBusUtenti.Rows[i] && grdBusUtenti.Rows[i].Cells["UtenteBedCmb"].Value != null)
                {
                    string posizione = grdBusUtenti.Rows[i].Cells["UtenteBedCmb"].Value.ToString().Trim().ToLower();
                    foreach (ClsUtenti u in utentilist)
                    {
                        if (u.Login.Trim().ToLower() == posizione)
                        {
                            utentilist.Remove(u);
                            // Continuing a foreach over the List after Remove would throw, so the
                            // loop exits at the first match.
                            break;
                        }
                    }
                }
            }
            return utentilist;
        }

        private void cmbArcProc_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // With pending edits the user must confirm; answering No skips the reload, so the grid
            // keeps its current content.
            if (this.bEditMode)
            {
                if (UtilityInterfaccia.clsMessaggioCustom.show(clsErrori.enumTipoErrore.DomandaNonSalvo, ClsGestioneMessaggi.MessageBoxButtonsBF.FixSiNo) == ClsGestioneMessaggi.DialogResultBF.No)
                {
                    //non faccio niente
                    return;
                }
            }
            LoadGriglia();
        }

        #endregion

        #region Azioni Alberatura menù centro e sinistra

        #region Azioni menu Centro
        /// <summary>
        /// tasto esci
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// tasto salva ed esci
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Salva reports its own exceptions instead of throwing them, so Close runs whatever
            // the save outcome.
            Salva();
            this.Close();
        }
        /// <summary>
        /// tasto elimina riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate();
        }
        /// <summary>
        /// tasto annulla modifiche
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            AnnullaModifiche();
        }
        /// <summary>
        /// tasto salva riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            Salva();
        }
        /// <summary>
        /// tasto inserisci nuova riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "btnNuovaRiga_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Positions the cursor on the last row of the grid and opens the editor on its
                // first cell.
                ClsWinFormGriglie.MoveCursorToLastRow(grdBusUtenti);
                grdBusUtenti.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
        }
        #endregion

        #region azioni principali
        /// <summary>
        /// Works only when bEditMode is set: it cancels the open editor, reloads the stored pairs
        /// so edited values are dropped, then moves the selection back one row.
        /// </summary>
        public void AnnullaModifiche()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "AnnullaModifiche";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bEditMode)
                {
                    this.bEditMode = false;
                    grdBusUtenti.CancelEdit();
                    LoadGriglia();
                    grdBusUtenti.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
        }

        /// <summary>
        /// Deletes the stored records behind the selected rows after an OK/Cancel prompt; for
        /// example, 3 selected rows give "Sei sicuro di voler eliminare le 3 righe selezionate?".
        /// With no selection nothing is asked or deleted.
        /// </summary>
        public void EliminaRigheSelezionate()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "EliminaRigheSelezionate";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewSelectedRowsCollection selectedrows = grdBusUtenti.SelectedRows;
                int iNumRighe = selectedrows.Count;
                string messaggio = "Sei sicuro di voler eliminare le " + iNumRighe + " righe selezionate? ";
                if (iNumRighe > 0)
                {
                    if (UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ErroreGenerico, messaggio) == ClsGestioneMessaggi.DialogResultBF.OK)
                    {
                        foreach (GridViewRowInfo riga in selectedrows)
                        {
                            // recupero le informazioni della riga
                            ClsBusUtenti BusIscr = ValorizzaByRecordGriglia(riga, true);
                            if (BusIscr != null)
                            {
                                //effettuo la delete della riga
                                BusIscr.Delete();
                            }
                        }
                        // Reloading once after all deletes refreshes the grid without touching the
                        // selection collection while the loop is running.
                        LoadGriglia();
                    }
                }
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErroreGenerico);
            }
        }

        /// <summary>
        /// With boriginale true it reads the hidden bound columns (the stored pair); with false it
        /// reads the editable Cmb columns. Null cells become string.Empty, so a row added in the
        /// grid yields two empty stored values, which AggiornaBusUtente takes as a new record.
        /// </summary>
        private ClsBusUtenti ValorizzaByRecordGriglia(GridViewRowInfo riga, bool boriginale)
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "ValorizzaByRecordGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsBusUtenti RecordIscritti = new ClsBusUtenti();
            try
            {
                // spercisco se sono nel caso di una riga originale con utente modificato o meno
                RecordIscritti.UtenteBed = string.Empty;
                RecordIscritti.UtenteBusiness = string.Empty;
                
                if (boriginale)
                {
                    if (riga.Cells["UtenteBed"].Value != null)
                    {
                        RecordIscritti.UtenteBed = riga.Cells["UtenteBed"].Value.ToString();
                    }
                    if (riga.Cells["UtenteBusiness"].Value != null)
                    {
                        RecordIscritti.UtenteBusiness = riga.Cells["UtenteBusiness"].Value.ToString();
                    }
                }
                else
                {
                    if (riga.Cells["UtenteBedCmb"].Value != null)
                    {
                        RecordIscritti.UtenteBed = riga.Cells["UtenteBedCmb"].Value.ToString();
                    }
                    if (riga.Cells["UtenteBusinessCmb"].Value != null)
                    {
                        RecordIscritti.UtenteBusiness = riga.Cells["UtenteBusinessCmb"].Value.ToString();
                    }
                }
                return RecordIscritti;
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErroreGenerico);
                // On error the record is still returned, holding whatever fields were set before
                // the failure.
                return RecordIscritti;
            }
        }

        /// <summary>
        /// For each row, AggiornaBusUtente compares stored and edited values. New rows are
        /// inserted, and changed rows replace the stored record by deleting it and inserting the
        /// edited one. Rows whose edited record fails ValidaDati are left unsaved without a
        /// message. It then clears bEditMode and reloads the grid.
        /// </summary>
        public bool Salva()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool ret = false;
            try
            {
                // Ending the edit first commits a value still open in an editor to its cell, so
                // the row loop sees it.
                grdBusUtenti.EditorManager.EndEdit();
                foreach (GridViewRowInfo riga in grdBusUtenti.Rows)
                {
                    ClsBusUtenti BusIscrOld = new ClsBusUtenti();
                    // Built from the editable columns, so this holds what the user sees in the
                    // row.
                    ClsBusUtenti BusIscrModificato = ValorizzaByRecordGriglia(riga, false);
                    // bool utile all'aggiornamento
                    bool isNew;

                    // se devo modificare faccio tutto ciò
                    if (AggiornaBusUtente(riga, BusIscrModificato, out isNew, out BusIscrOld))
                    {
                        if (isNew)
                        {
                            if (BusIscrModificato.ValidaDati())
                            {
                                // inserisco il nuovo
                                BusIscrModificato.Insert();
                            }
                        }
                        else
                        {
                            if (BusIscrModificato.ValidaDati())
                            {
                                // il nuovo ha validazione corretta
                                //elimino il vecchio
                                BusIscrOld.Delete();
                                //inserisco il nuovo
                                BusIscrModificato.Insert();
                            }
                        }
                    }
                }
                this.bEditMode = false;
                // ricarico la griglia
                LoadGriglia();                
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
            return ret;
        }

        /// <summary>
        /// Returns true when the row must be saved and sets isNew when its stored values are both
        /// empty. For example, stored ("", "") gives new; stored ("mrossi","ROSSI") edited to
        /// ("mrossi","BIANCHI") gives changed with isNew false; equal values give false and the row
        /// is skipped. The string comparison is case-sensitive, so "ROSSI" to "Rossi" counts as a
        /// change.
        /// </summary>
        private bool AggiornaBusUtente(GridViewRowInfo riga, ClsBusUtenti utenteModifica, out bool isNew, out ClsBusUtenti utenteOriginale)
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "AggiornaBusUtente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool ret = false;
            isNew = false;
            // Assigned before the try so the out parameter has a value even when the catch returns
            // false.
            utenteOriginale = new ClsBusUtenti();
            try
            {
                // costruisco l'iscritto originale 
                utenteOriginale = ValorizzaByRecordGriglia(riga, true);
                // allora è una riga nuova
                if (utenteOriginale.UtenteBed == string.Empty && utenteOriginale.UtenteBusiness == string.Empty)
                {
                    #region salvo riga nuova
                    isNew = true;
                    ret = true;
                    #endregion
                }
                // è una riga modificata
                else if (utenteOriginale.UtenteBed != utenteModifica .UtenteBed || utenteOriginale.UtenteBusiness != utenteModifica.UtenteBusiness)
                {
                    #region salvo riga esistente;
                    ret = true;
                    #endregion
                }
                return ret;
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErroreGenerico);
                return false;
            }
        }

        #endregion

        #region Import Utenti
        private void radMIImportUtenti_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Needs a selected database. It shows Frm_Seleziona for a user, then asks
        /// ClsOperat.ImportUtenti to import into that database and reports success or failure. If
        /// no user is chosen, nothing is imported and no message is shown.
        /// </summary>
        private void ImportUtenti()
        {
            // *******************************
            // [*] IMPOSTAZIONE METODO
            // *******************************
            NomeMetodo = "ImportUtenti";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmbArcProc.SelectedValue != null)
                {
                    Frm_Seleziona frm = new Frm_Seleziona();
                    frm.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.Utenti);

                    string utenteAlmaDb = string.Empty;
                    // ShowDialog blocks until the selection form closes, so GetUtente reads the
                    // user's final choice.
                    frm.ShowDialog();
                    utenteAlmaDb = frm.GetUtente();
                    if (utenteAlmaDb != string.Empty && utenteAlmaDb != null)
                    {
                        ClsUtenti utente = new ClsUtenti();
                        ClsOperat operati = new ClsOperat();                        
                        string dbArcproc = cmbArcProc.SelectedValue.ToString();

                        if (operati.ImportUtenti(dbArcproc, utenteAlmaDb))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.UtentiImportati, ClsStrutture.enumTipoErrore.InfoSuccess);
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.UtentiNonImportati, ClsStrutture.enumTipoErrore.ErroreGenerico);
                        }
                    }
                    // A form shown with ShowDialog is not disposed when it closes, so it is
                    // released here; an exception before this line skips the Dispose.
                    frm.Dispose();
                }
            }
            catch (Exception ex)
            {
                // gestisco l'errore e torno
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NoSuccess);
            }
        }
        #endregion

        #endregion

        private void btnImportUtenti_Click(object sender, EventArgs e)
        {
            this.ImportUtenti();
            // The reload runs even when nothing was imported, and it rebuilds the operator combo
            // from the database so imported operators can be chosen.
            LoadGriglia();
        }
    }
}
