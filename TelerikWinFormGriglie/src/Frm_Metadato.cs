/*
 * Maintains the metadata records through an editable grid with a toolbar. On construction the grid
 * is filled from the full collection, and a combo column shows each row's hidden type letter. Row
 * validation is where edits are saved: each modified row goes through a fixed chain of checks and
 * is then updated if its name already exists, or inserted if not. Cell and row change handlers
 * decide whether the name and length cells can be edited. The toolbar handlers call the save,
 * delete and cancel routines, and the Load and FormClosed handlers restore and store the window
 * size for the current login.
 */
using System;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Metadato : TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante by every method, so error reports carry a class
        /// and method label.
        /// </summary>
        private const string NomeClasse = "Frm_Metadato";

        /// <summary>
        /// Reads and writes the window size that Frm_Metadato_Load and Frm_Metadato_FormClosed
        /// persist under the key "FORM_METADATI".
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// The grid is filled here, before the Load event runs, so the saved window size is applied
        /// to a form whose grid is already bound.
        /// </summary>
        public Frm_Metadato()
        {
            InitializeComponent();
            // Binds the data and adds the type combo column. The column setup needs the bound
            // columns, so it runs after InitializeComponent.
            ReloadGrid(this.grd);
            // Puts the cursor on the last row once the data is loaded. The designer places the
            // new-row line at the bottom of the grid.
            ClsWinFormGriglie.MoveCursorToLastRow(grd);
        }

        #region Eventi Toolbar
        /// <summary>
        /// Premuto su NUOVA
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NuovaRiga();
        }

        /// <summary>
        /// Premuto su ANNULLA   
        /// </summary>
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(this.grd);
        }

        /// <summary>
        /// Premuto su ELIMINA
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Requires both a selection and a current row. With an empty grid or nothing selected,
            // the button does nothing.
            if (this.grd.SelectedRows.Count > 0 && this.grd.CurrentRow != null)
            {
                EliminaRigheSelezionate(this.grd);
                // Reloads after deleting so that rows whose Delete ran drop out of the grid. Rows
                // kept because they are in use stay.
                ReloadGrid(this.grd);
            }
        }

        /// <summary>
        /// Premuto su salva ed esci
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Salva reports its own errors and does not rethrow them, so the form closes even when
            // a save step fails.
            this.Salva();
            this.Close();
        }

        /// <summary>
        /// Premuto su esci
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Salva
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }
        #endregion

        #region Metodi

        /// <summary>
        /// Gets a blank row ready for typing by moving to the bottom of the grid and opening the
        /// first cell's editor.
        /// </summary>
        private void NuovaRiga()
        {
            NomeMetodo = "NuovaRiga";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                // Cells[0] depends on the column order left by ValorizzaDataSource. If CurrentRow
                // is null, the exception is caught and reported below.
                this.grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }

        /// <summary>
        /// Salva le modifiche
        /// </summary>
        /// <remarks></remarks>
        public void Salva()
        {
            // Each method stores its name in the shared NomeMetodo field and builds Chiamante
            // right away. Nested calls such as ReloadGrid calling ValorizzaDataSource overwrite
            // the field, but the local label of the caller stays correct.
            NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Forza il movimento del cursore sulla riga successiva per generare l'evento RowValidating
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
                // Writes back every row in the grid, not just the modified ones, by calling Update
                // on the object built from each row.
                foreach (GridViewRowInfo riga in this.grd.Rows)
                {
                    // Rows whose cells cannot be converted come back as null and are skipped. The
                    // conversion error has already been reported inside ValorizzaByRecordGriglia.
                    ClsMetadato obj = ValorizzaByRecordGriglia(riga);
                    if (obj != null)
                        obj.Update();

                } //end ciclo for della griglia                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }

        /// <summary>
        /// Ricarica la griglia dopo modifiche apportate
        /// </summary>
        /// <remarks></remarks>
        public void ReloadGrid(RadGridView grid)
        {
            // Binding must run before the layout settings, because ImpostazioniGrigliaMetadato
            // looks columns up by name, and cmbTipo only exists once ValorizzaDataSource has added
            // it.
            NomeMetodo = "ReloadGrid";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ValorizzaDataSource(grid);
                ImpostazioniGrigliaMetadato(grid);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }

        /// <summary>
        /// Imposta la griglia personalizzandone l'aspetto
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid)
        {
            NomeMetodo = "ValorizzaDataSource";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Clears the old binding so that assigning the new collection rebuilds the columns
                // from it.
                grid.DataSource = null;
                // Removes the combo column added by a previous reload. Without this, repeated
                // reloads would stack extra cmbTipo columns.
                grid.Columns.Remove("cmbTipo");

                ClsMetadato gestClasse = new ClsMetadato();
                ClsMetadato.Metadato_Collection Elementi = new ClsMetadato.Metadato_Collection();
                //recupero i modelli del metadato
                Elementi = gestClasse.GetAllCollection();
                // The collection's properties become the grid columns. Nome, Descrizione, Tipo and
                // Lunghezza are looked up by name below and in the event handlers.
                grid.DataSource = Elementi;


                //aggiungo il metadato per il tipo
                GridViewComboBoxColumn cmbTipo = new GridViewComboBoxColumn();
                // The field name cmbTipo is not a property of the bound items, so the cell values
                // are copied in by hand in the loop below.
                cmbTipo.FieldName = "cmbTipo";
                grid.Columns.Add(cmbTipo);
                // Rows show the Descrizione of each type, while the cell value is its Lettera.
                // Validation and ValorizzaByRecordGriglia therefore read a letter such as "A" from
                // this column.
                cmbTipo.DataSource = Tipo.GetTipoGeneric();
                cmbTipo.Width = 100;
                cmbTipo.DisplayMember = "Descrizione";
                cmbTipo.ValueMember = "Lettera";

                // Copies each row's stored type letter from the bound Tipo column into the combo
                // column, so existing records open with their type already chosen.
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["Tipo"].Value;
                }
                // cmbTipo was just appended as the last column, so moving Lunghezza to that index
                // pushes cmbTipo back by one. The type combo ends up directly before Lunghezza, at
                // the end of the grid.
                grid.Columns.Move(grid.Columns["Lunghezza"].Index, grid.Columns["cmbTipo"].Index);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }


        /// <summary>
        /// Imposta la griglia personalizzandone l'aspetto
        /// </summary>
        /// <remarks></remarks>
        public void ImpostazioniGrigliaMetadato(RadGridView grid)
        {
            NomeMetodo = "ImpostazioniGrigliaMetadato";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Indexing by a column name that does not exist throws. Any of these lines can
                // stop the rest, with the error reported by the catch.
                grid.Columns["Nome"].Width = 80;
                grid.Columns["Descrizione"].Width = 150;
                grid.Columns["Lunghezza"].Width = 150;
                // The raw Tipo column stays bound but hidden. CurrentRowChanged and
                // CurrentCellChanged still read it to decide whether Lunghezza can be edited.
                grid.Columns["Tipo"].IsVisible = false;
                grid.Columns["cmbTipo"].HeaderText = "Tipo";

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }

        /// <summary>
        /// Set by AnnullaModifiche and cleared by the next validation of a modified row. That
        /// validation then skips all checks and does not save.
        /// </summary>
        bool bAnnullaModifiche;
        /// <summary>
        /// Drops the edit in progress and reloads the grid from the stored data. When no cell is in
        /// edit mode, nothing happens.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Controlla se la cella nella griglia è in stato di editing di testo
                if (grid.IsInEditMode == true)
                {
                    // Elimina le modifiche effettuate sulla cella
                    grid.CancelEdit();

                    // Imposta TRUE la variabile di stato delle modifiche, in modo da non fare effettuare ulteriori controlli sull'evento RowValidate
                    bAnnullaModifiche = true;

                    // Ricarica la griglia
                    ReloadGrid(grid);

                    // After a reload the cursor no longer sits on the row being edited, so it is
                    // moved back one row from wherever the reload left it.
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }

        /// <summary>
        /// cancella le righe selezionate oppure la riga dove è posizionato il cursore
        /// </summary>
        public void EliminaRigheSelezionate(RadGridView grid)
        {
            NomeMetodo = "EliminaRigheSelezionate";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Only rows actually selected are deleted. The current row alone is not used if it
                // is not part of the selection.
                GridViewSelectedRowsCollection rowCollection = grid.SelectedRows;
                string strMessaggio = string.Empty;
                // Picks the singular confirmation text for one row, or the plural text with the
                // count filled in. For example, three selected rows pass "3".
                if (rowCollection.Count == 1)
                {
                    strMessaggio = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.cod_300_msgEliminaRiga);
                }
                else
                {
                    strMessaggio = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.cod_300_msgEliminaRighe, rowCollection.Count.ToString());
                }
                // Nothing is deleted unless the user confirms with OK. Cancel leaves all rows
                // untouched.
                ClsGestioneMessaggi.DialogResultBF mess = clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.cod_105, strMessaggio);
                if (mess == ClsGestioneMessaggi.DialogResultBF.OK)
                {
                    //Ciclo le righe selezionate
                    foreach (GridViewRowInfo riga in rowCollection)
                    {
                        // Each row is checked on its own. With three rows selected and one in use,
                        // two are deleted and one blocking error is shown for the kept record.
                        ClsMetadato obj = ValorizzaByRecordGriglia(riga);
                        if (obj == null) continue;
                        if (!obj.IsUtilizzato(obj)) 
                            obj.Delete();
                        else
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.cod_300_msgMetadatoUtilizzato, ClsStrutture.enumTipoErrore.Bloccante, obj.Nome);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Valorizza un elemento di tipo Metadato a partire da un record della griglia
        /// </summary>
        /// <param name="riga">riga della griglia relativa all'elemento da recuperare</param>
        /// <returns>elemento di tipo Metadato</returns>
        /// <remarks></remarks>
        private ClsMetadato ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {

            // Builds a ClsMetadato from the grid row. The type letter comes from cmbTipo, and the
            // length is forced for fixed-size types.
            NomeMetodo = "ValorizzaByRecordGriglia";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            ClsMetadato Metadato = new ClsMetadato();

            try
            {
                // A null Nome, Descrizione or cmbTipo cell makes ToString throw, as on an empty
                // new row. The catch then reports the error and the method returns null.
                Metadato.Nome = riga.Cells["Nome"].Value.ToString();
                Metadato.Descrizione = riga.Cells["Descrizione"].Value.ToString();
                Metadato.Tipo = riga.Cells["cmbTipo"].Value.ToString();
                // An empty length cell becomes 0, and a text that is not an integer throws and
                // leads to a null result.
                if(riga.Cells["Lunghezza"].Value == null)
                    Metadato.Lunghezza = 0;
                else
                    Metadato.Lunghezza = Convert.ToInt32(riga.Cells["Lunghezza"].Value.ToString());
                // Type D always gets length 10 and type N always gets 9, whatever was typed. For
                // example, D with 3 typed is stored as 10, while A with 25 typed keeps 25.
                if (Metadato.Tipo == "D") Metadato.Lunghezza = 10;
                if (Metadato.Tipo == "N") Metadato.Lunghezza = 9;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
                Metadato = null;
            }
            return Metadato;
        }

        /// <summary>
        /// Controlla se il record esiste già
        /// </summary>
        /// <param name="MetadatoCorrente">Elemento da verificare</param>
        private bool Esiste(ClsMetadato MetadatoCorrente)
        {
            // Decides between Update and Insert in row validation and catches duplicates on new
            // rows. It looks up only by Nome, as the primary key.
            NomeMetodo = "Esiste";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The parameter is overwritten with the lookup result. Only whether that result is
                // null matters to the caller.
                MetadatoCorrente = ClsMetadato.GetByPK(MetadatoCorrente.Nome);
                if (MetadatoCorrente == null)
                    return false;
                else
                    return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
                // A failed lookup is reported and counts as not existing, so in the save path the
                // record is inserted instead of updated.
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Holds the record built during row validation between the existence check and the Update
        /// or Insert. It is reset to null after each save.
        /// </summary>
        ClsMetadato MetadatoCorrente = new ClsMetadato();

        #region Griglia

        /// <summary>
        /// Gestisce anche quando si inserisce un valore in una cella. La riga a questo punto risulta modificata
        /// </summary>
        private void grdMetadato_RowValidating(object sender, RowValidatingEventArgs e)
        {
            // Runs when the grid validates a row before leaving it. It is the only place where
            // single-row edits and new rows are saved.
            NomeMetodo = "grdMetadato_RowValidating";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Resets the row's error and allows leaving it. Each check below may set the error
                // text and cancel again.
                if (e.Row != null)
                {
                    e.Row.ErrorText = string.Empty;
                    string strErrore = string.Empty;
                    e.Cancel = false;

                    // Every branch of this condition requires IsModified, so only edited rows are
                    // checked and saved. Rows the user only moved through pass straight on.
                    if ((e.Row.DataBoundItem == null &&
                    e.Row.IsModified) ||
                    ((e.Row is GridViewNewRowInfo) &&
                    e.Row.DataBoundItem == null &&
                    e.Row.IsModified) ||
                    (e.Row.DataBoundItem != null && e.Row.IsModified))
                    {
                        // Gestisce l'uscita da modifica
                        if (bAnnullaModifiche)
                        {
                            // Ripristina il valore a FALSE per poter effettuare i controlli di validazioni dalla prossima riga
                            bAnnullaModifiche = false;
                        }
                        else
                        {
                            // The checks run in a fixed order, and each starts only while
                            // strErrore is still empty, so only the first failure is reported. The
                            // order is Nome, Descrizione and type required, then length for
                            // alphanumeric types, then the lengths of Descrizione and Nome.
                            if (e.Row.IsModified)
                            {
                                //Colonna Codice Obbligatoria
                                if (strErrore.Equals(string.Empty))
                                {
                                    // The helper fills strErrore when the Nome cell is empty, and
                                    // its return value decides whether the cursor is held on this
                                    // row.
                                    var annullaMod = ClsWinFormGriglie.AnnullaIfInsertStringaVuota(e.Row, "Nome", out strErrore);
                                    e.Row.ErrorText = strErrore;
                                    if (!strErrore.Equals(string.Empty))
                                    {
                                        // Apart from the error text, the cell is selected and its
                                        // editor opened, so the user lands on the field to fix.
                                        e.Cancel = annullaMod;		    // Imposta a TRUE per non fare uscire il cursore
                                        e.Row.ErrorText = strErrore;	// Imposta la segnalazione di riga errata

                                        //si posiziona nella cella errata
                                        e.Row.Cells["Nome"].IsSelected = true;
                                        e.Row.Cells["Nome"].BeginEdit();

                                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.Informativo);
                                    }
                                }

                                //Colonna Descrizione Obbligatoria
                                if (strErrore.Equals(string.Empty))
                                {
                                    var annullaMod = ClsWinFormGriglie.AnnullaIfInsertStringaVuota(e.Row, "Descrizione", out strErrore);
                                    e.Row.ErrorText = strErrore;
                                    if (!strErrore.Equals(string.Empty))
                                    {
                                        e.Cancel = annullaMod;		    // Imposta a TRUE per non fare uscire il cursore
                                        e.Row.ErrorText = strErrore;	// Imposta la segnalazione di riga errata

                                        //si posiziona nella cella errata
                                        e.Row.Cells["Descrizione"].IsSelected = true;
                                        e.Row.Cells["Descrizione"].BeginEdit();

                                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.Informativo);
                                    }
                                }

                                //Colonna Tipo Obbligatoria
                                if (strErrore.Equals(string.Empty))
                                {
                                    var annullaMod = ClsWinFormGriglie.AnnullaIfInsertStringaVuota(e.Row, "cmbTipo", out strErrore);
                                    e.Row.ErrorText = strErrore;
                                    if (!strErrore.Equals(string.Empty))
                                    {
                                        e.Cancel = annullaMod;              // Imposta a TRUE per non fare uscire il cursore
                                        e.Row.ErrorText = strErrore;    // Imposta la segnalazione di riga errata

                                        //si posiziona nella cella errata
                                        e.Row.Cells["cmbTipo"].IsSelected = true;
                                        e.Row.Cells["cmbTipo"].BeginEdit();

                                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.Informativo);
                                    }
                                }

                                // se è un alfanumerico devo fare alcuni controlli in più sulla lunghezza
                                if (strErrore.Equals(string.Empty))
                                {
                                    // Checks the length cell for alphanumeric types. Unlike the
                                    // required-field checks, it returns right after the first
                                    // error, so nothing is saved.
                                    var annullaMod = ClsWinFormGriglie.AnnullaIfAlfanumericoHaLunghezzaNulla(e.Row, "Lunghezza", out strErrore);
                                    e.Row.ErrorText = strErrore;
                                    if (!strErrore.Equals(string.Empty))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.Informativo);
                                        e.Cancel = annullaMod;              // Imposta a TRUE per non fare uscire il cursore
                                        e.Row.ErrorText = strErrore;    // Imposta la segnalazione di riga errata

                                        //si posiziona nella cella errata
                                        e.Row.Cells["Lunghezza"].IsSelected = true;
                                        e.Row.Cells["Lunghezza"].BeginEdit();

                                        return;
                                    }
                                }
                                //Colonna Descrizione
                                if (strErrore.Equals(string.Empty))
                                {
                                    // Length checks on Descrizione and Nome raise the message and
                                    // hold the row, but do not move the editor to the cell.
                                    var annullaMod = ClsWinFormGriglie.AnnullaIfLength(e.Row, "Descrizione", out strErrore);
                                    e.Row.ErrorText = strErrore;
                                    if (!strErrore.Equals(string.Empty))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.Informativo);
                                        e.Cancel = annullaMod;		    // Imposta a TRUE per non fare uscire il cursore
                                        e.Row.ErrorText = strErrore;	// Imposta la segnalazione di riga errata
                                        return;
                                    }
                                }
                                //Colonna Nome
                                if (strErrore.Equals(string.Empty))
                                {
                                    var annullaMod = ClsWinFormGriglie.AnnullaIfLength(e.Row, "Nome", out strErrore);
                                    e.Row.ErrorText = strErrore;
                                    if (!strErrore.Equals(string.Empty))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.Informativo);
                                        e.Cancel = annullaMod;		    // Imposta a TRUE per non fare uscire il cursore
                                        e.Row.ErrorText = strErrore;	// Imposta la segnalazione di riga errata

                                        return;
                                    }
                                }

                                //Controllo per l'inserimento di un nuovo metadato
                                if (e.Row.ErrorText.Equals(string.Empty) && e.Row.IsModified && e.Row is GridViewNewRowInfo)
                                {
                                    // A new row whose Nome already exists is held with "Record
                                    // esistente" added to its error text. The error text then
                                    // stops the save block below.
                                    MetadatoCorrente = ValorizzaByRecordGriglia(e.Row);
                                    if (MetadatoCorrente != null)
                                        if (Esiste(MetadatoCorrente))
                                        {
                                            e.Cancel = true;        // Imposta a TRUE per non fare uscire il cursore
                                            e.Row.ErrorText = e.Row.ErrorText + " Record esistente";
                                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.cod_261_chiaveEsistente, ClsStrutture.enumTipoErrore.Informativo);
                                        }
                                        else
                                            e.Row.ErrorText = e.Row.ErrorText + string.Empty;
                                }

                                //Salva
                                //Modifiche e inserimenti
                                if (e.Row.ErrorText.Equals(string.Empty))
                                {
                                    // Reached only when no check set an error. An existing Nome
                                    // means the edit is written with Update, and an unknown one
                                    // means the row is inserted.
                                    e.Row.ErrorText = string.Empty;
                                    MetadatoCorrente = ValorizzaByRecordGriglia(e.Row);
                                    // When the row cannot be converted, as with a null cell,
                                    // MetadatoCorrente is null and nothing is saved.
                                    if (MetadatoCorrente != null)
                                        if (Esiste(MetadatoCorrente))
                                        {
                                            //modifico
                                            MetadatoCorrente.Update();
                                            MetadatoCorrente = null;
                                        }
                                        else
                                        {
                                            //inserisco
                                            MetadatoCorrente.Insert();
                                            MetadatoCorrente = null;
                                        }
                                }
                            }
                        } //end else di bAnnulla = False
                    }
                }
            }
            catch (Exception ex)
            {
                //Produce la segnalazione di errore di sistema
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Attiva l'evento quando si esce da una cella. è utilizzato solo per fare determinati controlli. le modifiche non vengono salvate
        /// </summary>
        private void grdMetadato_CurrentCellChanged(object sender, CurrentCellChangedEventArgs e)
        {
            // Runs on every change of current cell. It keeps Lunghezza in line with the chosen
            // type, and when the cursor enters Lunghezza it checks the value there.
            NomeMetodo = "grdMetadato_CurrentCellChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // The filter row and rows without the cmbTipo and Lunghezza cells are skipped, because
            // the lookups below need both cells.
            try
            {
                //se la cella cambiata è quella dell'operazione
                if (this.grd.CurrentRow != null && e.CurrentCell != null && e.CurrentCell.RowInfo != null && !e.CurrentCell.RowInfo.GetType().Name.Equals("GridViewFilteringRowInfo")
                    && e.CurrentCell.RowInfo.Cells["cmbTipo"] != null && e.CurrentCell.RowInfo.Cells["Lunghezza"] != null)
                {
                    // Only alphanumeric rows, whose letter is the one returned for "A", may edit
                    // the length. Other types get their default length written in and the cell
                    // locked.
                    if (this.grd.CurrentRow.Cells["cmbTipo"].Value != null)
                    {
                        //ReadOnly della cella Lunghezza
                        if (this.grd.CurrentRow.Cells["cmbTipo"].Value.ToString().Equals(Tipo.GetTipoGenericByLettera("A").Lettera))
                            this.grd.CurrentRow.Cells["Lunghezza"].ReadOnly = false;
                        else
                        {
                            if (this.grd.CurrentRow.Cells["cmbTipo"].Value != null)
                                this.grd.CurrentRow.Cells["Lunghezza"].Value = Tipo.GetLunghezzaDefaultByTipo(Tipo.GetTipoGenericByLettera(this.grd.CurrentRow.Cells["cmbTipo"].Value.ToString()));
                            this.grd.CurrentRow.Cells["Lunghezza"].ReadOnly = true;
                        }
                    }
                    //controllo lunghezza: non deve accettare stringa vuota
                    if (e.CurrentCell.ColumnInfo.Name == "Lunghezza")
                    {
                        if (e.CurrentCell.RowInfo.Cells["Lunghezza"].Value != null)
                        {
                            // Reads the type from the hidden Tipo column. A zero or negative
                            // length on an "A" row is reported, reset to 1 and reopened, so 0
                            // becomes 1 and -5 becomes 1.
                            if (Convert.ToInt32(e.CurrentCell.RowInfo.Cells["Lunghezza"].Value) <= 0 && Convert.ToString(this.grd.CurrentRow.Cells["Tipo"].Value).Equals("A")) //per i campi tipo numerici non viene considerata la lunghezza
                            {
                                ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.cod_645_msgMetadatoLunghezzaIncorretta);
                                e.CurrentCell.RowInfo.Cells["Lunghezza"].Value = 1;
                                e.CurrentCell.RowInfo.Cells["Lunghezza"].BeginEdit();
                            }
                        }
                        else
                            if (Convert.ToString(this.grd.CurrentRow.Cells["Tipo"].Value).Equals("A"))
                            {
                                // An empty length on an "A" row is reported, and the editor is
                                // reopened without filling in a value.
                                ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.cod_646_msgMetadatoLunghezzaEModelloDati);
                                e.CurrentCell.RowInfo.Cells["Lunghezza"].BeginEdit();
                            }
                    }

                }
            }
            catch (Exception ex)
            {
                //Produce la segnalazione di errore di sistema
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Sistema);
            }
        }

        /// <summary>
        /// Quando si cambia riga cambiano le propertie di editing
        /// </summary>
        private void grdMetadato_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            // Sets editability each time the current row changes. Nome, the key used by Esiste, is
            // editable only on the new-row line, and Lunghezza only on alphanumeric rows.
            NomeMetodo = "grdMetadato_CurrentRowChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (e.CurrentRow != null)
                {
                    //nuova riga
                    if (e.CurrentRow is GridViewNewRowInfo)
                    {
                        if (e.CurrentRow.Cells["Nome"] != null)
                        {
                            e.CurrentRow.Cells["Nome"].ReadOnly = false;
                        }
                    }
                    else
                    {
                        // Existing records keep their Nome fixed. Changing it would turn the
                        // Update in row validation into an Insert under a new key.
                        e.CurrentRow.Cells["Nome"].ReadOnly = true;
                    }
                    //ReadOnly della cella Lunghezza
                    if (e.CurrentRow.Cells.Count > 0 && e.CurrentRow.Cells["Tipo"].Value != null)
                    {
                        // Uses the stored Tipo column rather than cmbTipo. On the new-row line
                        // this column is still empty, so the block is skipped there.
                        if (e.CurrentRow.Cells["Tipo"].Value.ToString().Equals(Tipo.GetTipoGenericByLettera("A").Lettera))
                            e.CurrentRow.Cells["Lunghezza"].ReadOnly = false;
                        else
                            e.CurrentRow.Cells["Lunghezza"].ReadOnly = true;
                    }
                }
            }
            catch (Exception ex)
            {
                //Produce la segnalazione di errore di sistema
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Restores the window size saved for the current login. When GetRecent returns false, the
        /// designer size of 692 by 466 is kept.
        /// </summary>
        private void Frm_Metadato_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Metadato_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string user = ClsFramework.Login;
                Int32 w;
                Int32 h;

                // w and h are used only when bok is true. Otherwise their out values are ignored.
                bool bok = rec.GetRecent(user, "FORM_METADATI", out w, out h);
                if (bok)
                {
                    // The form is centred after the size changes, because CenterToScreen works
                    // from the new size.
                    this.Width = w;
                    this.Height = h;
                    //mi posiziono al centro dello schermo
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Saves the current window size for the current login under the same key that
        /// Frm_Metadato_Load reads.
        /// </summary>
        private void Frm_Metadato_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_Metadato_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string user = ClsFramework.Login;
                //salva l'attuale dimensione della finestra per il futuro utilizzo
                rec.SetRecent(user, "FORM_METADATI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString());
            }
        }
        #endregion
    }
}
