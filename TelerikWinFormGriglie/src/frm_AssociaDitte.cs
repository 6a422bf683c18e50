/*
 * Lets the user pair company codes from one catalogue (ClsDitte) with company codes from a second
 * table (ClsTabanaz) for the business database chosen in a drop-down. The constructor fills that
 * drop-down from ClsBusConnessioni. A change of selection calls LoadGriglia, which binds the
 * stored ClsBusDitte pairs and adds two editable combo columns that mirror the hidden stored-code
 * columns. While a cell is edited, the combo lists leave out codes already chosen on other rows,
 * and validation fills the read-only descriptions. Salva compares the hidden stored codes with the
 * combo codes row by row to insert or replace records. The bEditMode flag links edits to the
 * prompt shown when the database changes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI;

using Utility;
using UtilityInterfaccia;

using GestoreMessaggi;
using GestoreFramework;

using Telerik.WinControls.Data;

namespace TelerikWinFormGriglie
{
    public class frm_AssociaDitte : TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to build the name under which each method reports
        /// its errors.
        /// </summary>
        private const string NomeClasse = "frm_AssociaDitte";
        /// <summary>
        /// Set to true by grdBusDitte_CellValidating when a cell value changes, and set back to
        /// false by LoadGriglia, AnnullaModifiche and Salva. While it is true, changing the
        /// business database first asks whether to discard the edits.
        /// </summary>
        private bool bEditMode = false;
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadDropDownList cmbAziendBusiness;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadGridView grdBusDitte;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        #region COSTRUTTORE
        public frm_AssociaDitte()
        {
            this.InitializeComponent();
            // Keeps the drop-down strip at its absolute height, so the grid panel takes the rest
            // of the form.
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            // Runs after InitializeComponent because it needs the drop-down and grid already
            // created.
            LoadCombo();
        }
        #endregion
        #region METODI
        private void LoadCombo()
        {
			NomeMetodo = "LoadCombo";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.cmbAziendBusiness.Width = 200;
                // Display and value member are the same property, so SelectedValue.ToString() is
                // the same text the user sees, and the other methods use it as the database key.
                this.cmbAziendBusiness.DisplayMember = "AziendaBusiness";
                this.cmbAziendBusiness.ValueMember = "AziendaBusiness";
                GestoreFramework.ClsBusConnessioni cCon = new GestoreFramework.ClsBusConnessioni();

                var cOut = cCon.GetAllCollection(false);
                // With no connections, both the drop-down and the grid are disabled and no grid
                // data is loaded.
                if (cOut.Count == 0)
                {
                    this.cmbAziendBusiness.Enabled = false;
                    this.grdBusDitte.Enabled = false;
                }
                else
                {
                    // Binding the list may move the selected position, and SelectedIndexChanged
                    // then loads the grid for the first entry.
                    this.cmbAziendBusiness.DataSource = cOut;
                    this.cmbAziendBusiness.DropDownListElement.Focus();
                }
                
            }
            catch (Exception ex)
			{ 
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
			}
        }
        /// <summary>
        /// Ripulisce tutti i campi e ricarica l'interfaccia
        /// </summary>
        private void cmbAziendeBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // If the user answers No, the method returns before LoadGriglia. The grid keeps its
            // current rows and unsaved edits, while the drop-down already shows the new entry.
            if (this.bEditMode)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.SALVA_MODIFICHE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No)
                  return;
            }

            // Reached when there are no pending edits or the user accepts losing them; the reload
            // clears bEditMode.
            this.LoadGriglia();
        }
        /// <summary>
        /// Iserisco una riga nella griglia e le combo per i codici debba essere solo quelli presenti su Business 
        /// e non su Telelrik ANZ_FILE
        /// </summary>
        private void grdBusDitte_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grdBusDitte_CellBeginEdit";
            string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The data source is rebuilt each time a cell enters edit, so the list reflects
                // the codes chosen on the other rows at that moment.
                if (e.Row != null)
                {
                    //Ditta BED (Business File)
                    if (this.grdBusDitte.CurrentColumn.Name == "DittaBedCmb")
                    {                      
                        ((GridViewComboBoxColumn)e.Column).DataSource = GetDitte();  
                    }
                    //Ditta Busvines Db
                    if (this.grdBusDitte.CurrentColumn.Name == "DittaBusinessCmb")
                    {
                        ((GridViewComboBoxColumn)e.Column).DataSource = GetTabAnaz();
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        /// <summary>
        /// Selezionando una nuova combo ditta imposto in automatica la sua descrizione 
        /// nella relativa colonna ReadOnly della grigli riferita a ogni codice ditta selezionato
        /// </summary>
        private void grdBusDitte_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            NomeMetodo = "grdBusDitte_CellValidating";
            string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The values are typed as object, so != compares references: any value that is not
                // the same instance as the old one counts as a change and sets bEditMode.
                if (e.OldValue != e.Value)
                {
                    this.bEditMode = true;
                    //combo Business File  
                    if (this.grdBusDitte.CurrentColumn.Name == "DittaBedCmb")
                    {
                        // Looks up the chosen code and copies its description into the read-only
                        // column. Any exception from the lookup is reported by the catch, and the
                        // description cell keeps its previous value.
                        string sDes = new GestoreFramework.ClsDitte().GetByPK(e.Value).Descrizione;
                        this.grdBusDitte.CurrentRow.Cells["DescrizioneDittaBed"].Value = sDes;
                    }
                    //combo Gestionale
                    else if (this.grdBusDitte.CurrentColumn.Name == "DittaBusinessCmb")
                    {
                        //Recupero la descrizione ditta da ANZ_FILE
                        string sDes = GestoreFramework.ClsTabanaz.GetByPK(e.Value, this.cmbAziendBusiness.SelectedValue.ToString()).Tb_Azrags1.ToString();
                        // The lookup uses both the chosen code and the database selected in the
                        // drop-down, because the second table is read per database.
                        this.grdBusDitte.CurrentRow.Cells["DescrizioneDittaBusiness"].Value = sDes;
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        //----------------------------------------------------
        //INTERFACE E GRIGLIA
        //----------------------------------------------------
        public void ImpostazioniGriglia()
        {
			NomeMetodo = "ImpostazioniGriglia";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Applies the same width setting that LoadGriglia applies at the end of each load.
                ClsUtilityTelerik.ImpostaLarghezza(this.grdBusDitte, 10);
            }
            catch (System.Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        /// <summary>
        /// Carico la griglia in base al DB Business scelto da cmbAziendBusiness
        /// </summary>
        private void LoadGriglia()
        {
			NomeMetodo = "LoadGriglia";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            // A reload discards grid edits, so the edit flag is cleared before anything else.
            this.bEditMode = false;
            //Reset griglia
            this.grdBusDitte.DataSource = null;
            // The combo columns are unbound and are added again further down, so they are removed
            // first to avoid two columns with the same name after each reload.
            this.grdBusDitte.Columns.Remove("DittaBedCmb");
            this.grdBusDitte.Columns.Remove("DittaBusinessCmb");
            ClsWinFormGriglie.MoveCursorToFirstRow(this.grdBusDitte);
            try
            {
                // With nothing selected, the grid stays unbound and empty.
                if (this.cmbAziendBusiness.SelectedValue != null)
                {
                    ClsBusDitte.BUS_Ditte_Collection cOut = ClsBusDitte.GetByPKAziendaBusiness(this.cmbAziendBusiness.SelectedValue.ToString());

                    this.grdBusDitte.DataSource = cOut;
                    //Gestione colonne
                    if(cOut != null)
                    {                    
                        // Every row belongs to the selected database, so that column is hidden.
                        // Salva fills it for new rows from the drop-down.
                        this.grdBusDitte.Columns["AziendaBusiness"].IsVisible = false;
                        this.grdBusDitte.Columns["DittaBed"].HeaderText = "Codice Ditta Business File";
                        this.grdBusDitte.Columns["DittaBusiness"].HeaderText = "Codice Ditta Gestionale";
                        this.grdBusDitte.Columns["DescrizioneDittaBed"].HeaderText = "Descrizione Ditta Business File";
                        this.grdBusDitte.Columns["DescrizioneDittaBusiness"].HeaderText = "Descrizione Ditta Gestionale";
                        // These descriptions are written only by grdBusDitte_CellValidating when a
                        // code changes.
                        this.grdBusDitte.Columns["DescrizioneDittaBed"].ReadOnly = true;
                        this.grdBusDitte.Columns["DescrizioneDittaBusiness"].ReadOnly = true;
                    }

                    ClsDitte ut = new ClsDitte();
                    // The hidden DittaBed column keeps the stored value and serves as the original
                    // in AggiornaBusDitta. This combo column holds the value the user edits and
                    // saves.
                    var comboDittaBed = new GridViewComboBoxColumn();
                    comboDittaBed.DataSource = ut.GetAllCollection();
                    comboDittaBed.HeaderText = "Codice Ditta Business File";
                    comboDittaBed.FieldName = "DittaBedCmb";
                    comboDittaBed.DisplayMember = "Codice";
                    this.grdBusDitte.Columns.Add(comboDittaBed);
                    
                    //Popolo valori combo in base alle colonne codici Ditta
                    for (int i = 0; i < this.grdBusDitte.Rows.Count; i++)
                    {
                        // Starting each combo from the stored code makes the two columns equal, so
                        // AggiornaBusDitta sees an unchanged row until the user picks another
                        // code.
                        this.grdBusDitte.Rows[i].Cells["DittaBedCmb"].Value = this.grdBusDitte.Rows[i].Cells["DittaBed"].Value;
                    }
                    
                    var comboDittaBusiness = new GridViewComboBoxColumn();
                    ClsTabanaz tab = new ClsTabanaz();
                    if (this.cmbAziendBusiness.SelectedValue != null)
                    {
                        string sAzi = this.cmbAziendBusiness.SelectedValue.ToString();
                        // The list comes from the table of the selected database and is shown by
                        // its codditt field.
                        comboDittaBusiness.DataSource = tab.GetAllCollection(sAzi);
                        comboDittaBusiness.FieldName = "DittaBusinessCmb";
                        comboDittaBusiness.DisplayMember = "codditt";
                        comboDittaBusiness.HeaderText = "Codice Ditta Gestionale";
                    }
                    this.grdBusDitte.Columns.Add(comboDittaBusiness);
                    
                    //Popolo valori combo in base alle colonne codici Ditta
                    for (int i = 0; i < this.grdBusDitte.Rows.Count; i++)
                    {
                        this.grdBusDitte.Rows[i].Cells["DittaBusinessCmb"].Value = this.grdBusDitte.Rows[i].Cells["DittaBusiness"].Value;
                    }
                    // Each combo is placed right after its stored column, and the stored column is
                    // then hidden, so the combo appears in its place.
                    this.grdBusDitte.Columns.Move(this.grdBusDitte.Columns["DittaBedCmb"], this.grdBusDitte.Columns["DittaBed"], InsertPosition.AfterTarget);
                    this.grdBusDitte.Columns.Move(this.grdBusDitte.Columns["DittaBusinessCmb"], this.grdBusDitte.Columns["DittaBusiness"], InsertPosition.AfterTarget);
                    this.grdBusDitte.Columns["DittaBed"].IsVisible = false;
                    this.grdBusDitte.Columns["DittaBusiness"].IsVisible = false;

                    ClsUtilityTelerik.ImpostaLarghezza(this.grdBusDitte, 10);
                }
            }
            catch (System.Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        /// <summary>
        /// Builds the list of second-table codes for the selected database, minus the codes used on
        /// other rows. Example: rows A with "01" and B with "02"; editing B gives a list without
        /// "01" but still with "02", so the row's own value stays selectable.
        /// </summary>
        private ClsTabanaz.tabanaz_Collection GetTabAnaz()
        {
            ClsTabanaz tab = new ClsTabanaz();
            string s = this.cmbAziendBusiness.SelectedValue.ToString();
            ClsTabanaz.tabanaz_Collection output = tab.GetAllCollection(s);
            //Per limitare le scelte in combo devo sfilare tutti i codici già assegnati per non
            //scegliere due volte la stessa.
            for (int i = 0; i < this.grdBusDitte.Rows.Count; i++)
            {
                // The current row is skipped, and so are rows with no code yet, such as a new
                // empty row.
                if (this.grdBusDitte.CurrentRow != this.grdBusDitte.Rows[i] && this.grdBusDitte.Rows[i].Cells["DittaBusinessCmb"].Value != null)
                {
                    string sCod = this.grdBusDitte.Rows[i].Cells["DittaBusinessCmb"].Value.ToString();
                    foreach (var item in output)
                    {
                        if (item.CodDitt == sCod)
                        {
                            // The break right after Remove stops the foreach before it moves on
                            // over the changed collection. Only the first matching entry is
                            // removed for each used code.
                            output.Remove(item);
                            break;
                        }
                    }
                }
            }

            return output;
        }
        private GestoreFramework.ClsDitte.Ditte_Collection GetDitte()
        {
            // Same filtering as GetTabAnaz, but the starting list comes from
            // GetAssociabiliForDbBusinessCollection for the selected database and is matched on
            // Codice.
            ClsDitte.Ditte_Collection output = new ClsDitte().GetAssociabiliForDbBusinessCollection(this.cmbAziendBusiness.SelectedValue.ToString());
            //Per limitare le scelte in combo devo sfilare tutti i codici già assegnati per non
            //scegliere due volte la stessa.
            for (int i = 0; i < this.grdBusDitte.Rows.Count; i++)
            {
                if (this.grdBusDitte.CurrentRow != this.grdBusDitte.Rows[i] && this.grdBusDitte.Rows[i].Cells["DittaBedCmb"].Value != null)
                {
                    string sCod = this.grdBusDitte.Rows[i].Cells["DittaBedCmb"].Value.ToString();
                    foreach (var item in output)
                    {
                        if (item.Codice == sCod)
                        {
                            output.Remove(item);
                            break;
                        }
                    }
                }
            }

            return output;
        }
        //----------------------------------------------------
        //EVENTS RADMENU - btnMenuMetadato_Click
        //----------------------------------------------------
        /// <summary>
        /// Chiude la form
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// Salva la riga e chiude la form
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // The keystroke moves the grid cursor away from the cell being edited. Salva also
            // calls EndEdit, and the form closes only if Salva returns true.
            SendKeys.Send("{RIGHT}");
            if (this.Salva())
            {
                this.Close();
            }
        }
        /// <summary>
        /// Elimina una o più righe selezionate
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            this.EliminaRigheSelezionate();
        }
        /// <summary>
        /// Ripristina le modifiche fatte
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            this.AnnullaModifiche();
        }
        /// <summary>
        /// Salva la riga inserita o in modifica
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            // Same keystroke as in btnSalvaEsci_Click, but the form stays open whatever Salva
            // returns.
            SendKeys.Send("{RIGHT}");
            this.Salva();
        }
        /// <summary>
        /// Fa visualizzare l'ultima riga in modo puntatore nella prima riga da editare pronta a ricevere i dati
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            this.NewRow();
        }
        //----------------------------------------------------
        //METODI DA RADMENU - btnMenuMetadato_Click
        //----------------------------------------------------
        private void NewRow()
        {
			NomeMetodo = "NuovaRiga";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Any exception while moving to the last row or starting the edit is ignored, with
                // no message to the user.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grdBusDitte);
                this.grdBusDitte.CurrentRow.Cells[0].BeginEdit();
                this.grdBusDitte.CurrentRow.Cells[0].ReadOnly = false;
            }
            catch (Exception)
            {
            }
        }
        public void AnnullaModifiche()
        {
			NomeMetodo = "AnnullaModifiche";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Clears the flag, drops the open editor and reloads the stored rows, so all
                // unsaved grid changes are lost, including new rows.
                this.bEditMode = false;
                this.grdBusDitte.CancelEdit();
                LoadGriglia();
                this.grdBusDitte.GridNavigator.SelectPreviousRow(1);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        /// <summary>
        /// Chiede se vuole eliminare le righe selezionate.
        /// </summary>
        public void EliminaRigheSelezionate()
        {
			NomeMetodo = "EliminaRigheSelezionate";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Because the grid allows multi-select, this can hold several rows. With none
                // selected, nothing is asked and nothing is deleted.
                var righeSel = this.grdBusDitte.SelectedRows;
                var cont = righeSel.Count;
                string sMsg = "Sei sicuro di voler eliminare le " + cont + " righe selezionate? ";
                
                if (cont > 0)
                {
                    if (UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.ELIMINA_DATI, new string[] { sMsg }) == ClsGestioneMessaggi.DialogResultBF.OK)
                    {
                        foreach (var item in righeSel)
                        {
                            // The record is built from the combo columns, so for a row edited but
                            // not yet saved it carries the edited codes, not the stored ones.
                            var metaApp = this.ValorizzaByRecordGriglia(item);
                            if (metaApp != null)
                            {
                                metaApp.Delete();
                            }
                        }
                        // The grid is reloaded only after a confirmed deletion.
                        this.LoadGriglia();
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BASE);
            }
        }
        /// <summary>
        /// Builds a ClsBusDitte from AziendaBusiness and the two combo columns, turning null cells
        /// into empty strings. The object is created before the try, so it is returned, possibly
        /// only partly filled, even when an exception is reported.
        /// </summary>
        private ClsBusDitte ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
			NomeMetodo = "ValorizzaByRecordGriglia";
			string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            ClsBusDitte cle = new ClsBusDitte(); 
            try
            {
                cle.AziendaBusiness = string.Empty; 
                if (riga.Cells["AziendaBusiness"].Value!= null)
                    cle.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();

                cle.DittaBed = string.Empty; 
                if (riga.Cells["DittaBedCmb"].Value!= null)
                    cle.DittaBed = riga.Cells["DittaBedCmb"].Value.ToString();

                cle.DittaBusiness = string.Empty; 
                if (riga.Cells["DittaBusinessCmb"].Value != null)
                    cle.DittaBusiness = riga.Cells["DittaBusinessCmb"].Value.ToString();
              
            return cle;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BASE);
                return cle;
            }
        }
        /// <summary>
        /// Returns true only if at least one row was processed and no row failed ValidaDati.
        /// Example: one unchanged row plus one new invalid row gives bRet true and bValidi false,
        /// so the result is false and the grid is not reloaded. An empty grid returns false.
        /// </summary>
        public bool Salva()
        {
            NomeMetodo = "Salva";
            string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            bool bRet = false;
            bool bValidi = true;
            try
            {
                // Commits the open cell editor so the combo values read below include the last
                // change.
                this.grdBusDitte.EndEdit();
                foreach (GridViewRowInfo item in this.grdBusDitte.Rows)
                {
                    ClsBusDitte cInUpd;
                    ClsBusDitte cAggiornata;
                    bool isNew;
                    // cAggiornata holds the combo values and dittaOriginale the values of the
                    // hidden stored columns. Rows that AggiornaBusDitta reports as unchanged go to
                    // the else branch.
                    if (AggiornaBusDitta(item, cAggiornata = this.ValorizzaByRecordGriglia(item), out isNew, out cInUpd))
                    {
                        if (isNew)
                        {
                            // A new row has an empty AziendaBusiness cell, so the database comes
                            // from the drop-down before validation.
                            cAggiornata.AziendaBusiness = this.cmbAziendBusiness.SelectedValue.ToString();
                            if (cAggiornata.ValidaDati())
                            {
                                cAggiornata.Insert();
                                bRet = true;
                            }
                            else
                                bValidi = false;
                        }
                        else
                        {
                            if (cAggiornata.ValidaDati())
                            {
                                // The stored codes form the record being saved, so a change is
                                // saved by deleting the record built from the hidden columns and
                                // inserting the edited one.
                                cInUpd.Delete();
                                cAggiornata.Insert();
                                bRet = true;
                            }
                            else
                                bValidi = false;
                        }                    
                    }
                    else
                    {
                        //richiediamo un refresh della griglia in modo da ripulire eventuali sbordamenti, dovuti all'uso di SendKeys.Send("{RIGHT}")
                        //che causano un leggero scorrimento verso destra delle colonne della griglia.
                        bRet = true;
                    }
                }
                // Cleared even when some rows failed validation; those rows stay in the grid
                // because the reload below is skipped.
                this.bEditMode = false;
                if (bRet && bValidi)
                    this.LoadGriglia();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
            }
            return bRet && bValidi;
        }
        /// <summary>
        /// Returns true with isNew set when all three stored cells are empty, as on a row added
        /// from the new-row line. It returns true with isNew false when any stored value differs
        /// from the edited one, for example stored DittaBed "A1" and combo "A2". Otherwise, or on
        /// exception, it returns false. dittaOriginale is created before the try, so the out
        /// parameter is always assigned.
        /// </summary>
        private bool AggiornaBusDitta(GridViewRowInfo riga, ClsBusDitte dittaModifica, out bool isNew, out ClsBusDitte dittaOriginale)
        {
            NomeMetodo = "AggiornaBusDitta";
            string nomeLog = GetChiamante(NomeClasse, NomeMetodo);
            bool bRet = false;
            isNew = false;
            dittaOriginale = new ClsBusDitte();
            try
            {
                dittaOriginale.AziendaBusiness = string.Empty;
                if (riga.Cells["AziendaBusiness"].Value != null)
                    dittaOriginale.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();

                dittaOriginale.DittaBed = string.Empty;
                if (riga.Cells["DittaBed"].Value != null)
                    dittaOriginale.DittaBed = riga.Cells["DittaBed"].Value.ToString();

                dittaOriginale.DittaBusiness = string.Empty;
                if (riga.Cells["DittaBusiness"].Value != null)
                    dittaOriginale.DittaBusiness = riga.Cells["DittaBusiness"].Value.ToString();
         
                //Caso di nuovo inserimento 
                if (dittaOriginale.AziendaBusiness == string.Empty && dittaOriginale.DittaBed == string.Empty && dittaOriginale.DittaBusiness == string.Empty)
                {
                    isNew = true;
                    bRet = true;
                }
                //caso di modifica
                else if ((dittaOriginale.AziendaBusiness != dittaModifica.AziendaBusiness) || (dittaOriginale.DittaBed != dittaModifica.DittaBed) || (dittaOriginale.DittaBusiness != dittaModifica.DittaBusiness))
                {                  
                    bRet = true;
                }
               
                return bRet;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, nomeLog, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BASE);
                return false;
            }
        }       
      
      
        #endregion

        /// <summary>
        /// Disposes the designer component container before the base form releases its own
        /// resources.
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
        /// Designer-built layout: a menu over a horizontal split with the drop-down on top and the
        /// grid below. It wires the drop-down SelectedIndexChanged, the grid CellBeginEdit and
        /// CellValidating, and each menu item's Click handler. The grid allows multi-select, puts
        /// its new row at the bottom, and starts editing on a keystroke.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AssociaDitte));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.cmbAziendBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdBusDitte = new Telerik.WinControls.UI.RadGridView();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.radSplitContainer1);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(642, 289);
            this.radPanel.TabIndex = 3;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(642, 289);
            this.radSplitContainer1.TabIndex = 18;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.cmbAziendBusiness);
            this.splitPanel1.Controls.Add(this.lbl);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(642, 25);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3915663F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -272);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // cmbAziendBusiness
            // 
            this.cmbAziendBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbAziendBusiness.DropDownAnimationEnabled = true;
            this.cmbAziendBusiness.Location = new System.Drawing.Point(102, 6);
            this.cmbAziendBusiness.Name = "cmbAziendBusiness";
            this.cmbAziendBusiness.ShowImageInEditorArea = true;
            this.cmbAziendBusiness.Size = new System.Drawing.Size(174, 16);
            this.cmbAziendBusiness.TabIndex = 18;
            this.cmbAziendBusiness.ThemeName = "ThemeBF";
            this.cmbAziendBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendeBusiness_SelectedIndexChanged);
            // 
            // lbl
            // 
            this.lbl.BackColor = System.Drawing.Color.Transparent;
            this.lbl.Location = new System.Drawing.Point(0, 6);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(96, 16);
            this.lbl.TabIndex = 5;
            this.lbl.Text = "Azienda Business";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdBusDitte);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(642, 261);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 1F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 272);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // grdBusDitte
            // 
            this.grdBusDitte.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdBusDitte.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grdBusDitte.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdBusDitte.Location = new System.Drawing.Point(0, 0);
            // 
            // grdBusDitte
            // 
            this.grdBusDitte.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdBusDitte.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.HeaderCells;
            this.grdBusDitte.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdBusDitte.MasterTemplate.EnableGrouping = false;
            this.grdBusDitte.MasterTemplate.MultiSelect = true;
            this.grdBusDitte.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdBusDitte.Name = "grdBusDitte";
            this.grdBusDitte.ShowGroupPanel = false;
            this.grdBusDitte.ShowHeaderCellButtons = true;
            this.grdBusDitte.Size = new System.Drawing.Size(642, 261);
            this.grdBusDitte.TabIndex = 1;
            this.grdBusDitte.Text = "7";
            this.grdBusDitte.ThemeName = "ThemeBF";
            this.grdBusDitte.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdBusDitte_CellBeginEdit);
            this.grdBusDitte.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdBusDitte_CellValidating);
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(642, 27);
            this.radMenuMetadato.TabIndex = 2;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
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
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova Riga";
            this.btnNuovaRiga.Text = "Nuova Riga";
            this.btnNuovaRiga.ToolTipText = "Nuova Riga";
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
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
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
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.Class = "";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga ";
            this.btnEliminaRiga.Text = "Elimina riga ";
            this.btnEliminaRiga.ToolTipText = "Elimina riga ";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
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
            // frm_AssociaDitte
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(642, 316);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_AssociaDitte";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE DI DITTE DEL GESTIONALE - BUSINESS FILE";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
