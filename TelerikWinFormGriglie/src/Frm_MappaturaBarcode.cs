/*
 * Edits the barcode mappings of one category. Each mapping pairs a header, picked by description
 * in the combo or typed in for a new one, with body rows in the grid that give type, field, start,
 * length and value. SetBarcodeMappatura hands over the category; the form then edits its mapping
 * list in place and keeps a separate list of the original entries for the exit path.
 * bIsNuovaMappatura switches between new-mapping and edit-existing modes, and mappaturacorrente
 * holds the mapping the grid shows. Grid events snapshot rows for restore and validate them before
 * Salva writes the list back and asks the category to validate it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using static Utility.ClsStrutture;

namespace TelerikWinFormGriglie
{
    public partial class Frm_MappaturaBarcode : TelerikBase
    {
        /// <summary>
        /// Class name passed to GetChiamante, so every error report names this form.
        /// </summary>
        private const string NomeClasse = nameof(Frm_MappaturaBarcode);
        /// <summary>
        /// Saves the window size per login under the key FORM_BARCODE_MAPPATURA. Load reads it and
        /// FormClosed writes it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        #region Attributi

        /// <summary>
        /// Category code stamped on every header and body item built here. When verifying it goes
        /// through Convert.ToInt32, so null becomes 0.
        /// </summary>
        private int? iCodiceCategoriaSel = 0;
        /// <summary>
        /// Index of the row last copied into riga. -999 matches no grid row index, not even the -1
        /// of the add-new row, so it means no snapshot is current and the next cell validation
        /// takes a fresh one.
        /// </summary>
        private int iRowIndex = -999;

        /// <summary>
        /// Headers shown in the combo. Kept in step with clsMappaturaBarcode by description:
        /// SetBarcodeMappatura and Salva add entries, EliminaMappatura removes them.
        /// </summary>
        private TestaMappaturaBarcode_Collection lst_TestaBarcode = new TestaMappaturaBarcode_Collection();
        /// <summary>
        /// True in new-mapping mode, where the description is typed in the text box. False when
        /// editing a mapping picked from the combo. VerificaCambiamenti and Salva branch on it.
        /// </summary>
        private bool bIsNuovaMappatura;
        /// <summary>
        /// Fields of the category. They are the data source of the field combo column, and they
        /// resolve each row's CodCategoria and CodCampo to a NumCampo.
        /// </summary>
        private List<CorpoCategoria> collCorpoCategoria = new List<CorpoCategoria>();
        /// <summary>
        /// Copy of the current row's cell values taken before its edits. btnRipristina_Click uses
        /// it to put the row back.
        /// </summary>
        private GridViewRowInfo riga;
        /// <summary>
        /// Mapping shown in the grid. Each combo selection and AbilitaInserimentoNuovaMappatura
        /// replace it, so code that reads it must run after one of those.
        /// </summary>
        private ClsBarcodeMappatura mappaturacorrente;
        private ClsBarcodeMappatura mappaturacorrenteOrigine;
        /// <summary>
        /// The same list object as the category's BarcodeMappatura, so Add and Remove here change
        /// the category directly.
        /// </summary>
        private List<ClsBarcodeMappatura> clsMappaturaBarcode;
    	/// <summary>
    	/// Separate list holding the entries present when SetBarcodeMappatura ran. Adds and removes
    	/// on the live list do not reach it. btnEsci_Click puts it back.
    	/// </summary>
    	private List<ClsBarcodeMappatura> clsMappaturaBarcodeOrigine;
        /// <summary>
        /// Lets the first call of btnModificaMappaturaEsistente_Click, made from Load, skip the
        /// prompt about pending changes.
        /// </summary>
        private bool bPrimoAccesso = true;
        private bool bIsNuovaCategoria;
        /// <summary>
        /// Category received from the caller and returned by GetCategoria. Its BarcodeMappatura and
        /// ValidaMappatureBarcode are where saved mappings go and get checked.
        /// </summary>
        private ClsCategoria categoriaCorrente;
        #endregion
        #region Metodi
        /// <summary>
        /// Inizializzazione form
        /// </summary>
        public Frm_MappaturaBarcode()
        {
            //variabili di servizio per log errori
            NomeMetodo = NomeClasse;
            // The caller label is built before the try, so the catch can report it.
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //inizializzazione Designer.cs
                InitializeComponent();
            }
            catch (Exception ex)
            {
                //avvisa l'utente sulla form che si trova davanti
                //perchè se provasse a mostrargli la MessageBox
                //quella stessa MessageBox  comparirebbe dietro perchè non riconoscerebbe il futuro parent della MessageBox
                //per impedire il blocco del programma che risponda al segnale Mostra MessageBox in maniera coerente(cioè accodata dietro alla form)
                //inizializzo il parametro per la MessageBox
                //invio il messaggio
                //infine specifico il livello di gravità della MessageBox 
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Caricamento della combo box
        /// </summary>
        private void LoadCombo()
        {
            // Binds the combo to the header list, showing Descrizione and storing Codice, then
            // clears every selection so no mapping loads until the user picks one.
            // mappaturacorrente must already be assigned, because its body is cleared below.
            cmbTestaMappatura.Width = 200;
            cmbTestaMappatura.DisplayMember = "Descrizione";
            cmbTestaMappatura.Text = "Selezionare un valore";
            cmbTestaMappatura.ValueMember = "Codice";
            cmbTestaMappatura.DataSource = lst_TestaBarcode;
            cmbTestaMappatura.SelectedItem = null;
            cmbTestaMappatura.SelectedValue = null;
            // The current body is dropped before the index goes to -1, so any selection-change
            // handling that follows finds no rows of the previous mapping.
            mappaturacorrente.CorpoMappaBarcode = null;
            cmbTestaMappatura.SelectedIndex = -1;
        }
        /// <summary>
        /// Setta il barcode di mappatura
        /// </summary>
        /// <param name="bIsNuova"></param>
        /// <param name="iCodiceCategoria"></param>
        public void SetBarcodeMappatura(bool bIsNuova,int iCodiceCategoria,ClsCategoria categoria)
        {
            // Stored for the later writes of BarcodeMappatura and for GetCategoria.
            categoriaCorrente = categoria;
            categoriaCorrente.senderPerGestore = this;
            // A category with no mappings gets an empty list, so the form has a list to add to and
            // clsMappaturaBarcode is not null.
            if (categoria.BarcodeMappatura==null)
            {
                categoria.BarcodeMappatura = new List<ClsBarcodeMappatura>();
            }
            clsMappaturaBarcode = categoria.BarcodeMappatura;
            //seleziono la mappatura esistente
            clsMappaturaBarcodeOrigine = new List<ClsBarcodeMappatura>();
            // The snapshot is a new list, so later Add and Remove on the live list leave it
            // unchanged.
            clsMappaturaBarcodeOrigine.AddRange(categoria.BarcodeMappatura);
            collCorpoCategoria = categoria.CorpoCAT;
            // Appends each header to lst_TestaBarcode in list order. The list is not cleared
            // first.
            foreach (var item in categoria.BarcodeMappatura)
            {
                this.lst_TestaBarcode.Add(item.TestaMappaBarcode);
            }
            
            bIsNuovaCategoria = bIsNuova;
            iCodiceCategoriaSel = iCodiceCategoria;
            // With existing mappings the form opens in edit mode on the combo. With none it opens
            // in new-mapping mode with an empty grid.
            if (clsMappaturaBarcode.Count > 0)
            {
                this.LoadCombo();
                AbilitaModificaMappatureEsistenti(ClsGestioneMessaggi.DialogResultBF.Yes);
            }
            else
            {
                AbilitaInserimentoNuovaMappatura();
            }
        }
        /// <summary>        
        /// Ritorna la categoria corrente
        /// </summary>
        /// <returns></returns>
        public ClsCategoria GetCategoria()
        {
            // Returns the category given to SetBarcodeMappatura. Its BarcodeMappatura reflects
            // saves and deletions, or the original entries if btnEsci_Click put them back.
            return this.categoriaCorrente;
        }
        /// <summary>
        /// Azione effettiva di ripristino
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristinaCampo_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Restore acts only on a current row that is selected or is the add-new row.
                if (grd.CurrentRow != null)
                {
                    // Ripristino  la riga
                    //Se non esistono righe  selezionate ma riempite ripristino  a zero le caselle di testo
                    if (grd.SelectedRows.Count > 0 || grd.CurrentRow.Index == -1)
                    {
                        //scarto la riga nuova in scrittura
                        if (grd.CurrentRow.Index == -1)
                        {
                            // On the add-new row the pending entry is discarded instead of
                            // restored, since it has no earlier values.
                            if (grd.CurrentRow is GridViewNewRowInfo)
                            {
                                grd.MasterView.TableAddNewRow.CancelAddNewRow();
                            }
                        }
                        else if (riga != null)
                        {
                            // Copies the snapshot back cell by cell, by column name. riga belongs
                            // to whichever row was snapshotted last, so this expects the current
                            // row to be that row.
                            foreach (var item in riga.Cells)
                            {
                                grd.CurrentRow.Cells[item.ColumnInfo.Name].Value = item.Value;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Azione di salvataggio chiama salvarighe
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Uses the same path as the save-row item, including the switch to a blank new mapping
            // on success.
            btnSalvaRiga_Click(this, new EventArgs());
        }
        /// <summary>
        /// Salva ed esci
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaEsci_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // When VerificaCambiamenti finds nothing to save, nothing happens and the form
                // stays open.
                if (VerificaCambiamenti())
                {
                    // Commits the open editor first, so its value is in the row before ErrorText
                    // is checked.
                    grd.EndEdit();
                    //se la condetat degli errori  è vuota e la validazione è andata a buon fine  (uguale a true)
                    if (grd.CurrentRow != null && String.IsNullOrEmpty(grd.CurrentRow.ErrorText) && Salva() == true)
                    {
                        // Closes only after Salva succeeds. Because of the order of the condition,
                        // Salva is not attempted when there is no current row or the row has an
                        // error.
                        this.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Abilita l'inserimento dei dati delle mappature
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovaMappatura_Click(object sender, EventArgs e)
        {
            // Switches straight to new-mapping mode without prompting.
            AbilitaInserimentoNuovaMappatura();
        }
        /// <summary>
        /// Abilita la modifica delle mappature esistenti
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnModificaMappaturaEsistente_Click(object sender, EventArgs e)
        {
            // Defaults to Yes, so that when no prompt is shown the mode switch goes ahead.
            var res = ClsGestioneMessaggi.DialogResultBF.Yes;
            if (!bPrimoAccesso)
            {
                // Prompts only when VerificaCambiamenti finds something to save. Any answer other
                // than Yes keeps the current mode, because AbilitaModificaMappatureEsistenti acts
                // only on Yes.
                if (VerificaCambiamenti())
                {
                    //verifico se  sitorna ad inserire una nuova mappatura
                    res = clsMessaggioCustom.show(clsErrori.enumTipoErrore.SalvarePrimaDiChiudere, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo);
                }
            }
            else
            {
                bPrimoAccesso = false;
            }
            AbilitaModificaMappatureEsistenti(res);
        }
        /// <summary>
        /// Elimina la mappatura corrente
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaMappatura_Click(object sender, EventArgs e)
        {
            // A header description is needed because it fills the confirmation text and because
            // EliminaMappatura locates the mapping by it.
            if (mappaturacorrente.TestaMappaBarcode.Descrizione != null)
            {
                if (UtilityInterfaccia.clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.EliminaMappaturaBarcode, new string[] { mappaturacorrente.TestaMappaBarcode.Descrizione }) == ClsGestioneMessaggi.DialogResultBF.OK)
                {
                    this.EliminaMappatura();
                }
            }
        }
        /// <summary>
        /// Esce dalla finestra
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEsci_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (VerificaCambiamenti())
                {
                    // A Yes answer puts back the entry list captured by SetBarcodeMappatura,
                    // undoing mappings added or removed in the category during the session, and
                    // closes. Any other answer keeps the form open.
                    if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.SalvarePrimaDiChiudere, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        //ripristina le righe originali
                        clsMappaturaBarcode = clsMappaturaBarcodeOrigine;
                        this.categoriaCorrente.BarcodeMappatura = clsMappaturaBarcodeOrigine;
                        this.Close();
                    }
                }
                else
                {
                    // With nothing to save, the form closes without putting the original list
                    // back.
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Aggiunge una nuova riga nel datagridview
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovo_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // With an empty grid VerificaCambiamenti is false, so the first row has to be
                // typed into the grid's own add-new row.
                if (VerificaCambiamenti())
                {
                    // Sposto il cursore su riga nuova
                    ClsWinFormGriglie.MoveCursorToLastRow(this.grd);

                    // Forzo a entrare in editing state
                    this.grd.CurrentRow.Cells[0].BeginEdit();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Salva una nuova riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Commits the open editor, so its value is part of what is checked and saved.
                grd.EndEdit();
                if (this.VerificaCambiamenti())
                {
                    //Lo sposto nell'edit della nuova riga, mentre nelle altre modifiche il movecursortonextrow era dopo il try per consentire 
                    //il sv su seconda tabella base e uscire con la riga appena fatta
                    ClsWinFormGriglie.MoveCursorToNextRow(this.grd);
                    // Stepping to the next row and back leaves the current row, which lets the
                    // grid validate it and set or clear ErrorText before it is read below.
                    ClsWinFormGriglie.MoveCursorToPrevRow(this.grd);

                    // Se la condizione degli errori è vuota e la validazione è andata a buonfine (uguale a true)
                    if (string.IsNullOrEmpty(this.grd.CurrentRow.ErrorText) && this.Salva() == true)
                    {
                        // After a successful save the form resets to a blank new mapping, even in
                        // edit mode.
                        AbilitaInserimentoNuovaMappatura();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Elimina la riga selezionata se esiste e se è visibile
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // The checks run left to right, so the confirmation dialog appears only when there is
            // something to save, the current row has no error and exactly one row is selected.
            if (this.VerificaCambiamenti() && string.IsNullOrEmpty(this.grd.CurrentRow.ErrorText)
                     && this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null &&
                     clsMessaggioCustom.show(clsErrori.enumTipoErrore.EliminaRiga, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {

                // EliminaRiga checks the single selection again before deleting.
                this.EliminaRiga();
            }
        }
        /// <summary>
        /// Verifica se c'è qualcosa da salvare
        /// </summary>
        /// <returns></returns>
        public bool VerificaCambiamenti()
        {
            NomeMetodo = "VerificaCambiamenti";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Reports whether the form holds an identifiable mapping with rows, not whether
                // anything was edited. New mode needs a typed description and at least one row;
                // edit mode needs a combo selection and at least one row. Example: in edit mode
                // with a mapping picked but an empty grid, the result is false.
                if (bIsNuovaMappatura)
                {
                    if (txtDescrizioneMappaturaBarcode.Text.Equals(string.Empty) || grd.Rows.Count <= 0)
                    {
                        return false;
                    }
                }
                else
                {
                    if (cmbTestaMappatura.SelectedIndex == -1 )
                    {
                        return false;
                    }
                    if (grd.Rows.Count <= 0)
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
                // On an exception it answers true, so callers go ahead with their action instead
                // of silently skipping it.
                return true;
            }
        }
        /// <summary>
        /// Elimina la mappatura corrente
        /// </summary>
        /// <returns></returns>
        public bool EliminaMappatura()
        {
            NomeMetodo = "EliminaMappatura";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Deletion goes ahead only when VerificaCambiamenti is true. A mapping with an
                // empty grid therefore returns false here and stays in the lists.
                if (this.VerificaCambiamenti())
                {
                    //cerco la mappatura selezionata tramite la descrizione nella lista
                    ClsBarcodeMappatura barcodemap = this.clsMappaturaBarcode.Find(c => c.TestaMappaBarcode.Descrizione.Equals(mappaturacorrente.TestaMappaBarcode.Descrizione));
                    //cerco la testa nella lista di testamappatura
                    this.clsMappaturaBarcode.Remove(barcodemap);
                    // Descriptions act as the key in both lists. If two mappings share one, Find
                    // returns the first match in each.
                    var testa = this.lst_TestaBarcode.Find(c => c.Descrizione.Equals(mappaturacorrente.TestaMappaBarcode.Descrizione));
                    lst_TestaBarcode.Remove(testa);
                    if (cmbTestaMappatura.SelectedIndex != -1)
                    {
                        //rimuove l'elemento selezionato della combobox
                        this.cmbTestaMappatura.Items.RemoveAt(cmbTestaMappatura.SelectedIndex);
                    }
                    //solo se la testatamappaturabarcode ha il codice della categoria svuoto la categoria dalla mappatura da eliminare
                    if (mappaturacorrente.TestaMappaBarcode.CodCategoria != null)
                    {
                        // EliminaMappaturaByCategoria is called only for a header that has both a
                        // category code and its own code, each converted to int.
                        if (mappaturacorrente.TestaMappaBarcode.Codice != null)
                        {
                            //rimuove la testa e svuota il corpo
                            barcodemap.EliminaMappaturaByCategoria(Convert.ToInt32(mappaturacorrente.TestaMappaBarcode.CodCategoria), Convert.ToInt32(mappaturacorrente.TestaMappaBarcode.Codice));
                        }
                    }
                    // Writes the shortened list back to the category before asking it to validate.
                    this.categoriaCorrente.BarcodeMappatura = this.clsMappaturaBarcode;
                    //data la nuova mappatura venta validata (e secondo le nuove righe cancellate)
                    if (this.categoriaCorrente.ValidaMappatureBarcode())
                    {
                        // The remaining mappings decide the next mode: edit mode if any are left,
                        // otherwise a blank new mapping.
                        if (this.clsMappaturaBarcode.Count > 0)
                        {
                            this.AbilitaModificaMappatureEsistenti(ClsGestioneMessaggi.DialogResultBF.Yes);
                        }
                        else
                        {
                            this.AbilitaInserimentoNuovaMappatura();
                        }
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.BarcodeMappaturaEliminato, enumTipoErrore.Info, new string[] { });
                        // LoadCombo runs last, after the mode switch, so the combo is rebound to
                        // the reduced header list with nothing selected.
                        this.LoadCombo();
                        return true;
                    }
                }
                // A failed validation returns false, but by then the mapping is already out of
                // both lists.
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
                return false;
            }
        }
        /// <summary>
        /// Salva la mappatura corrente
        /// </summary>
        /// <returns></returns>
        public bool Salva()
        {
            NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Only a new mapping takes its description from the text box. An existing one
                // keeps the description shown in the combo.
                if (bIsNuovaMappatura)
                {
                    mappaturacorrente.TestaMappaBarcode.Descrizione = txtDescrizioneMappaturaBarcode.Text;
                }
                // Every save stamps the header with the form's category code, whatever it held
                // before.
                mappaturacorrente.TestaMappaBarcode.CodCategoria = iCodiceCategoriaSel;
                if (bIsNuovaMappatura && !this.clsMappaturaBarcode.Contains(mappaturacorrente)) // una sola volta, anche dopo un rifiuto
                {
                    this.lst_TestaBarcode.Add(mappaturacorrente.TestaMappaBarcode);
                    this.clsMappaturaBarcode.Add(mappaturacorrente);
                }
                this.categoriaCorrente.BarcodeMappatura = this.clsMappaturaBarcode;
                if (bIsNuovaCategoria)
                {
                    categoriaCorrente.senderPerGestore = this;
                }
                else
                {
                    categoriaCorrente.senderPerGestore = this;
                }
                //valida la mappatura
                if (this.categoriaCorrente.ValidaMappatureBarcode())
                {
                    // Success is reported with the header's description as message argument. On
                    // failure nothing is reported here, false is returned and the mapping stays in
                    // the lists for the next attempt.
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.BarcodeMappaturaSalva, enumTipoErrore.Info, new string[] { mappaturacorrente.TestaMappaBarcode.Descrizione });
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
                return false;
            }
        }
        /// <summary>
        /// Riempie il corpo della mappatura dalla griglia
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        CorpoMappaturaBarcode GetByInterfaccia(GridViewRowInfo riga)
        {
            NomeMetodo = "GetByInterfaccia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Builds a body item from a grid row, then writes the derived keys back into the
                // row's hidden bound columns so the bound object matches the item. Example:
                // cmbCodCampo 3, cmbTipo "A", Inizio 0, Lunghezza 5 and an empty Note give
                // CodCampo 3, TipoDato "A", Inizio 0, Lunghezza 5 and Note as an empty string.
                CorpoMappaturaBarcode cls = new CorpoMappaturaBarcode(this);
                // Convert.ToInt32 turns a null field selection into 0, as with rows of type "C",
                // whose field combo is cleared.
                cls.CodCampo = Convert.ToInt32(riga.Cells["cmbCodCampo"].Value);
                if (riga.Cells["cmbTipo"].Value != null)
                {
                    cls.TipoDato = riga.Cells["cmbTipo"].Value.ToString();
                }
                cls.CodCategoria = this.iCodiceCategoriaSel;
                cls.CodiceTestaMappatura = mappaturacorrente.TestaMappaBarcode.Codice;
                // Inizio and Lunghezza are set only when the cell has a value. Otherwise the item
                // keeps whatever its constructor gave it.
                if (riga.Cells["Inizio"].Value != null)
                {
                    cls.Inizio = Convert.ToInt32(riga.Cells["Inizio"].Value);
                }
                if (riga.Cells["Lunghezza"].Value != null)
                {
                    cls.Lunghezza = Convert.ToInt32(riga.Cells["Lunghezza"].Value);
                }
                // A blank Note becomes an empty string, while a blank Valore stays null.
                cls.Note = (riga.Cells["Note"].Value != null) ? riga.Cells["Note"].Value.ToString() : string.Empty;
                
                cls.Valore = riga.Cells["Valore"].Value != null ? riga.Cells["Valore"].Value.ToString() : null;
                //popolo i campi della riga di DBG
                riga.Cells["CodCategoria"].Value = cls.CodCategoria;
                riga.Cells["CodCampo"].Value = cls.CodCampo;
                riga.Cells["Tipodato"].Value = cls.TipoDato;
                // A null header code is written into the row as 0.
                riga.Cells["CodiceTestaMappatura"].Value = Convert.ToInt32(cls.CodiceTestaMappatura);
                // On any failure the caller receives null instead of an item.
                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }
        /// <summary>
        /// Ritorna la riga  in base al corpo della mappatura barcode
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        GridViewRowInfo GetByCls(CorpoMappaturaBarcode riga)
        {
            NomeMetodo = "GetByCls";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The reverse of GetByInterfaccia: fills a new row, with no view attached, from a
                // body item, setting both the combo columns and the hidden key columns.
                GridViewRowInfo cls = new GridViewRowInfo(null);
                cls.Cells["cmbCodCampo"].Value = riga.CodCampo;
                if (riga.TipoDato != null)
                {
                    cls.Cells["cmbTipo"].Value = riga.TipoDato;
                }
                cls.Cells["Inizio"].Value = riga.Inizio;
                cls.Cells["Lunghezza"].Value = riga.Lunghezza;
                cls.Cells["Note"].Value = riga.Note;
                cls.Cells["Valore"].Value = riga.Valore != null ? riga.Valore : null;

                cls.Cells["CodCategoria"].Value = riga.CodCategoria;
                cls.Cells["CodCampo"].Value = riga.CodCampo;
                cls.Cells["Tipodato"].Value = riga.TipoDato;
                cls.Cells["CodiceTestaMappatura"].Value = riga.CodiceTestaMappatura;
                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }
        /// <summary>
        /// Elimina la riga selezionata dalla griglia
        /// </summary>
        /// <returns></returns>
        private bool EliminaRiga()
        {
            NomeMetodo = "EliminaRiga";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Acts only when exactly one row is selected and there is a current row. The row
                // deleted is the one at the current row's index.
                if (this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null)
                {
                    this.grd.Rows[this.grd.CurrentRow.Index].Delete();
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
                return false;
            }
        }
        /// <summary>
        /// Ricarica la griglia
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="corpo"></param>
        public void ReloadGrid(RadGridView grid, CorpoMappaturaBarcode_Collection corpo)
        {
            NomeMetodo = "ReloadGrid";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Binding and the combo columns come first, because the settings step renames,
                // sizes and moves those combo columns.
                this.ValorizzaDataSource(grid, corpo);
                this.ImpostazioniGriglia(grid);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Popola le combo box
        /// </summary>
        /// <param name="grid"></param>
        public void ValorizzaDataSource(RadGridView grid, CorpoMappaturaBarcode_Collection corpo)
        {
            NomeMetodo = "ValorizzaDataSource";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Binding to the body collection supplies the bound columns, such as TipoDato,
                // CodCategoria and CodCampo, that the loop below reads.
                grid.DataSource = corpo;
                // The three unbound combo columns are removed and rebuilt on every reload, so they
                // match the new data source and are not duplicated.
                grid.Columns.Remove("cmbCodCampo");
                grid.Columns.Remove("cmbTipo");
                grid.Columns.Remove("cmbVerificaBarcode");
                if (grid.DataSource != null)
                {
                    GridViewComboBoxColumn cmbCampo = new GridViewComboBoxColumn();
                    cmbCampo.FieldName = "cmbCodCampo";
                    grid.Columns.Add(cmbCampo);

                    // The field combo lists the category fields by Descrizione and stores
                    // NumCampo.
                    cmbCampo.DataSource = collCorpoCategoria;
                    cmbCampo.Width = 150;
                    cmbCampo.DisplayMember = "Descrizione";
                    cmbCampo.ValueMember = "NumCampo";

                    GridViewComboBoxColumn cmbTipoDato = new GridViewComboBoxColumn();
                    cmbTipoDato.FieldName = "cmbTipo";
                    grid.Columns.Add(cmbTipoDato);

                    // The type combo shows the Value of each pair from GetValoriTipoBarcode and
                    // stores its Key, which grd_CellValueChanged compares with "A" and "C".
                    cmbTipoDato.DataSource = ClsBarcodeMappatura.GetValoriTipoBarcode();
                    cmbTipoDato.Width = 150;
                    cmbTipoDato.DisplayMember = "Value";
                    cmbTipoDato.ValueMember = "Key";

                    // Read-only column where btnVerificaBarcode_Click shows the text cut from the
                    // test barcode.
                    GridViewComboBoxColumn cmbVerificaBarcode = new GridViewComboBoxColumn();
                    cmbVerificaBarcode.FieldName = "cmbVerificaBarcode";
                    cmbVerificaBarcode.HeaderText = "Dati estratti";
                    grid.Columns.Add(cmbVerificaBarcode);
                    cmbVerificaBarcode.Width = 150;
                    cmbVerificaBarcode.DisplayMember = "Value";
                    cmbVerificaBarcode.ValueMember = "Key";
                    cmbVerificaBarcode.ReadOnly = true;

                    // Unbound combos start empty, so each row's type and field are seeded from its
                    // hidden bound columns. Example: a row with CodCategoria 7 and CodCampo 2
                    // matches the category field with CodCategoria 7 and NumCampo 2 and shows that
                    // field; with no match the combo gets 0.
                    for (int i = 0; i < grid.Rows.Count; i++)
                    {
                        grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["TipoDato"].Value;
                        CorpoCategoria categoria = collCorpoCategoria.Find(c => c.CodCategoria == Convert.ToInt32(grid.Rows[i].Cells["CodCategoria"].Value)
                                         && c.NumCampo == Convert.ToInt32(grid.Rows[i].Cells["CodCampo"].Value));
                        if (categoria == null)
                        {
                            grid.Rows[i].Cells["cmbCodCampo"].Value = 0;
                        }
                        else
                        {
                            grid.Rows[i].Cells["cmbCodCampo"].Value = categoria.NumCampo;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Impostazioni datagridview
        /// </summary>
        /// <param name="grid"></param>
        public void ImpostazioniGriglia(RadGridView grid)
        {
            NomeMetodo = "ImpostazioniGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.Text = "MAPPATURA BARCODE";

                // Settings apply only when the grid has data. With a null body there are no bound
                // columns to hide.
                if (this.grd.DataSource != null)
                {
                    // Hides the key columns. GetByInterfaccia and ValorizzaDataSource keep them in
                    // sync, so they are not edited directly.
                    grid.Columns["CodiceTestaMappatura"].IsVisible = false;
                    grid.Columns["Progressivo"].IsVisible = false;
                    grid.Columns["CodCategoria"].IsVisible = false;
                    grid.Columns["CodCampo"].IsVisible = false;
                    grid.Columns["TipoDato"].IsVisible = false;

                    grid.Columns["cmbCodCampo"].HeaderText = "Campo Categoria";
                    grid.Columns["cmbTipo"].HeaderText = "Tipo Dato";

                    // Note's width is set after ImpostaLarghezza, so the value 200 is the one that
                    // stands.
                    ClsUtilityTelerik.ImpostaLarghezza(grid);
                    grid.Columns["Note"].Width = 200;

                    // The moves run in sequence, so the visible order ends as type, field, start,
                    // length, value, notes.
                    grid.Columns.Move(grid.Columns["cmbTipo"].Index, 0);
                    grid.Columns.Move(grid.Columns["cmbCodCampo"].Index, 1);
                    grid.Columns.Move(grid.Columns["Inizio"].Index, 2);
                    grid.Columns.Move(grid.Columns["Lunghezza"].Index, 3);
                    grid.Columns.Move(grid.Columns["Valore"].Index, 4);
                    grid.Columns.Move(grid.Columns["Note"].Index, 5);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Abilita l'inserimento di una  nuova mappatura barcode
        /// </summary>
        private void AbilitaInserimentoNuovaMappatura()
        {
            NomeMetodo = "AbilitaInserimentoNuovaMappatura";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Inserimento nuova metadati
                bIsNuovaMappatura = true;
                //descrizione mappatura vuota
                this.txtDescrizioneMappaturaBarcode.Text = string.Empty;
                // The description box is shown and the combo hidden, so only typed entry is
                // possible in this mode.
                this.txtDescrizioneMappaturaBarcode.Visible = true;
                //svuoto la combo
                cmbTestaMappatura.DataSource = null;
                this.cmbTestaMappatura.Visible = false;
                //metadato corrente diventa nuovo gestendo il solo corpo dei metadati
                mappaturacorrente = null;
                // A fresh mapping with an empty body replaces the current one. The grid starts
                // empty, and Salva later adds this object to the lists.
                mappaturacorrente = new ClsBarcodeMappatura(this);
                mappaturacorrente.CorpoMappaBarcode = new CorpoMappaturaBarcode_Collection();
                //ricarico la griglia 
                ReloadGrid(grd, mappaturacorrente.CorpoMappaBarcode);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Abilita la modifica delle mappature esistenti
        /// </summary>
        /// <param name="res"></param>
        private void AbilitaModificaMappatureEsistenti(ClsGestioneMessaggi.DialogResultBF res)
        {
            NomeMetodo = "AbilitaModificaMappatureEsistenti";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Any answer other than Yes leaves the mode and the grid as they are.
                if (res == ClsGestioneMessaggi.DialogResultBF.Yes) //tasto YES
                {
                    bIsNuovaMappatura = false;
                    //svuoto la mappatura corrente
                    this.txtDescrizioneMappaturaBarcode.Text = string.Empty;
                    // The description box is hidden because in edit mode the description comes
                    // from the combo selection.
                    this.txtDescrizioneMappaturaBarcode.Visible = false;
                    this.cmbTestaMappatura.Visible = true;
                    //ricarico la combo 
                    LoadCombo();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            NomeMetodo = "grd_CellValueChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Runs on every cell change of the current row and applies the type rules. Type
                // "C" clears and locks the field combo and zeroes CodCampo, keeping Valore. Type
                // "A" unlocks the field and clears Valore. Other types change nothing.
                if (grd.CurrentRow != null && grd.CurrentRow.Cells["cmbTipo"].Value != null)
                {
                    if (grd.CurrentRow.Cells["cmbTipo"].Value.ToString().Equals("C"))
                    {
                        grd.CurrentRow.Cells["CodCampo"].Value = 0;
                        grd.CurrentRow.Cells["cmbCodCampo"].ReadOnly = true;
                        grd.CurrentRow.Cells["cmbCodCampo"].Value = null;
                    }
                    else if(grd.CurrentRow.Cells["cmbTipo"].Value.ToString().Equals("A"))
                    {
                        grd.CurrentRow.Cells["cmbCodCampo"].ReadOnly = false;
                        grd.CurrentRow.Cells["Valore"].Value = null;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }

        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            NomeMetodo = "grd_CellValidating";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Snapshots a row only the first time one of its cells is validated. Later cells
                // of the same row keep that first snapshot until RowValidating succeeds and resets
                // iRowIndex.
                if (e.Row != null && e.RowIndex != this.iRowIndex)
                {
                    this.iRowIndex = e.RowIndex;
                    // The backup is a separate row info on the same view, so later edits to the
                    // grid row do not alter it.
                    GridViewRowInfo backup = new GridViewRowInfo(e.Row.ViewInfo);
                    foreach (var item in e.Row.Cells)
                    {
                        backup.Cells[item.ColumnInfo.Name].Value = item.Value;
                    }
                    riga = backup;
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Builds a body item for every row, which also rewrites their hidden key columns,
                // so Valida can compare the row against the whole mapping.
                List<CorpoMappaturaBarcode> lst = new List<CorpoMappaturaBarcode>();
                foreach (GridViewRowInfo item in this.grd.Rows)
                {
                    lst.Add(GetByInterfaccia(item));
                }
                if (grd.CurrentRow != null)
                {
                    grd.CurrentRow.ErrorText = string.Empty;
                    e.Cancel = false;

                    // && binds tighter than ||, so this reads as an existing bound row that was
                    // modified, or an add-new row with no bound item that was modified. Rows left
                    // untouched are not validated.
                    CorpoMappaturaBarcode cls = !(this.grd.CurrentRow is GridViewNewRowInfo) && this.grd.CurrentRow.DataBoundItem != null && this.grd.CurrentRow.IsModified ||
                                    this.grd.CurrentRow is GridViewNewRowInfo && this.grd.CurrentRow.DataBoundItem == null && this.grd.CurrentRow.IsModified
                                    ? GetByInterfaccia(this.grd.CurrentRow)
                                    : null;
                    if (cls != null)
                    {
                        cls.senderPerGestore = this;
                        // A failed check cancels leaving the row and sets ErrorText. The save,
                        // save-and-exit and delete-row handlers test ErrorText before acting.
                        if (!cls.Valida(lst))
                        {
                            e.Cancel = true;
                            this.grd.CurrentRow.ErrorText = "Errore nella validazione dei dati";
                        }
                        else
                        {
                            // Success resets the snapshot index, so the next edit of this row
                            // takes a fresh snapshot.
                            this.iRowIndex = -999;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        private void cmbTestaMappatura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbTestaMappatura_SelectedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Goes ahead only with a real selection. Index -1, as set by LoadCombo, clears the
                // body so the grid reloads empty.
                if (cmbTestaMappatura.SelectedItems != null && cmbTestaMappatura.SelectedIndex != -1)
                {
                    Cursor.Current = Cursors.WaitCursor;
                    // The mapping is found by matching the combo text to a header description.
                    ClsBarcodeMappatura backup = clsMappaturaBarcode.Find(c => c.TestaMappaBarcode.Descrizione.Equals(cmbTestaMappatura.Text));
                    mappaturacorrente = new ClsBarcodeMappatura(this);
                    mappaturacorrente.TestaMappaBarcode = backup.TestaMappaBarcode;
                    mappaturacorrente.CorpoMappaBarcode = new CorpoMappaturaBarcode_Collection();
                    // The grid is bound to the mapping's own body collection, so row edits change
                    // the mapping held in the category list directly.
                    mappaturacorrente.CorpoMappaBarcode = backup.CorpoMappaBarcode;
                    // Keeps a second wrapper whose body is a new collection holding the same items
                    // and whose header is the same header object.
                    mappaturacorrenteOrigine = new ClsBarcodeMappatura(this);
                    mappaturacorrenteOrigine.CorpoMappaBarcode = new CorpoMappaturaBarcode_Collection();
                    if (mappaturacorrente.CorpoMappaBarcode != null)
                    {
                        mappaturacorrenteOrigine.CorpoMappaBarcode.AddRange(mappaturacorrente.CorpoMappaBarcode);
                    }
                    mappaturacorrenteOrigine.TestaMappaBarcode = new TestaMappaturaBarcode(this);
                    mappaturacorrenteOrigine.TestaMappaBarcode = mappaturacorrente.TestaMappaBarcode;
                }
                else
                {
                    mappaturacorrente.CorpoMappaBarcode = null;
                }
                // The reload runs on both branches, so clearing the selection also empties the
                // grid.
                this.ReloadGrid(this.grd, mappaturacorrente.CorpoMappaBarcode);
            }
            catch (Exception ex)
            {
                // Errors here are reported with the combo as sender, not the form.
                ClsGestioneMessaggi.GeneraErrore(sender, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        private void Frm_MappaturaBarcode_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_MappaturaBarcode_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves the final size under the same key that Load reads, for the logged-in user.
                this.rec.SetRecent(ClsFramework.Login, "FORM_BARCODE_MAPPATURA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }
        private void Frm_MappaturaBarcode_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_MappaturaBarcode_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int larghezza, altezza;
                // Size is restored only when a saved entry exists, and the form is then centred
                // for the new size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_BARCODE_MAPPATURA", out larghezza, out altezza))
                {
                    this.Width = larghezza;
                    this.Height = altezza;
                    this.CenterToScreen();
                }
                // Enters edit mode through the menu handler. bPrimoAccesso is still true here, so
                // no prompt is shown.
                this.btnModificaMappaturaEsistente_Click(this, new EventArgs());
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), enumTipoErrore.Errore);
            }
        }

        private void btnVerificaBarcode_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnVerificaBarcode_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            // Sets the static sender used by ClsDocumento before calling it.
            ClsDocumento.senderStatico = this;
            CorpoMappaturaBarcode_Collection CMBC = new CorpoMappaturaBarcode_Collection();
            // Builds body items from all grid rows in order, so each item's position in CMBC
            // equals its grid row index.
            foreach (GridViewRowInfo item in this.grd.Rows)
            {
                 CMBC.Add(GetByInterfaccia(item));
            }
            // Convert.ToInt32 turns a null selected value or category code into 0.
            if (ClsDocumento.VerificaMappaturaBarcode(Convert.ToInt32(iCodiceCategoriaSel), Convert.ToInt32(this.cmbTestaMappatura.SelectedValue), CMBC, this.txtVerificaBarcode.Text))
            {
                foreach (CorpoMappaturaBarcode item in CMBC)
                {
                    try
                    {
                        // Each value is a slice of the test barcode. Example: barcode "ABC12345"
                        // with Inizio 3 and Lunghezza 5 gives "12345"; with Inizio 5 and Lunghezza
                        // 5 the slice runs past the eighth character and Substring throws.
                        string valore = this.txtVerificaBarcode.Text.Substring(Convert.ToInt32(item.Inizio), Convert.ToInt32(item.Lunghezza));
                        int posizione = CMBC.IndexOf(item);
                        grd.Rows[posizione].Cells["cmbVerificaBarcode"].Value = valore;
                    }
                    catch 
                    {
                        // The first out-of-range row is reported with its start and length and
                        // stops the loop. Rows after it get no extracted value.
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ErrorePosizioneBarcode , enumTipoErrore.Errore, new string[] { item.Inizio.ToString(), item.Lunghezza.ToString() });
                        break;
                    }
                }
                // This info message follows any true result from VerificaMappaturaBarcode,
                // including after an out-of-range stop.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.OrdineBarcodeMigliorato, enumTipoErrore.Info, new string[] { });
            }
        }
        #endregion
    }
}
