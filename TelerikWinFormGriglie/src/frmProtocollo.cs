/*
 * Lets the user maintain ClsProtocollo numerator records in a Telerik grid, one row per record
 * with type, series, year, last number used and two uniqueness flags. On load, LoadGriglia fills
 * the type drop-down and binds the grid to a freshly fetched collection, then the window size
 * saved for the login is restored; on close the size is stored again. New rows come from the Nuovo
 * button and are inserted by SalvaRiga, while rows that already have an ID are updated by the edit
 * and validation handlers or deleted by Elimina. The bAnnulla flag is true only while Annulla
 * reloads the grid, and it makes the save paths return early so that a reload never writes rows
 * back.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using GestoreFramework;
using UtilityInterfaccia;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class frmProtocollo : UtilityInterfaccia.TelerikBase
    {
        #region Costruttore
        /// <summary>
        /// Class name handed to GetChiamante by every method, so that error reports carry this
        /// form's name.
        /// </summary>
        private const string NomeClasse = "frmProtocollo";
        /// <summary>
        /// True only for the duration of the reload inside Annulla; SalvaRiga and
        /// grdProtocollo_CellEndEdit return at once while it is set.
        /// </summary>
        private bool bAnnulla = false;    // Indica se è stata premuto il pusante di annulla
        /// <summary>
        /// Category id received by the second constructor and kept for the form's lifetime.
        /// </summary>
        private int idCodCategoria;
        /// <summary>
        /// Collection the grid is bound to; LoadGriglia replaces it with a new fetch each time, so
        /// edits in the old instance are dropped on every reload.
        /// </summary>
        private ClsProtocollo_Collection collProtocolli = new ClsProtocollo_Collection();
        /// <summary>
        /// Stores and reads back the form's width and height under the login and the
        /// "FORM_PROTOCOLLO" key.
        /// </summary>
        private ClsRecent rec = new ClsRecent();

        public frmProtocollo()
        {
            {
                NomeMetodo = NomeClasse;
                // Caller string passed to the error reporter if building the form fails.
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    // Inizializza la form
                    InitializeComponent();
                }
                catch (Exception s)
                {
                    // Construction errors are reported with the LogZilla error type, whereas every
                    // other handler in this form uses the plain log type.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.LogZilla);
                }
            }
        }

        /// <summary>
        /// Same setup as the parameterless constructor, plus it stores the category id.
        /// </summary>
        public frmProtocollo(int idCategoria)
        {
            {
                NomeMetodo = NomeClasse;
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    InitializeComponent();
                    // Set after InitializeComponent, so if that call throws, the id is never
                    // stored and the field stays 0.
                    idCodCategoria = idCategoria;
                   
                    
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.LogZilla);
                }
            }
        }
        #endregion

        #region Gestione form
        /// <summary>
        /// Order matters here: the grid must be bound before BestFitColumns can size the columns to
        /// the loaded values, and the saved size is applied last.
        /// </summary>
        private void frmProtocollo_Load(object sender, EventArgs e)
        {
            {
                NomeMetodo = "frmProtocollo_Load";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    LoadGriglia();
                    grdProtocollo.MasterTemplate.BestFitColumns();
                    clsLayoutGriglie.InizializzaLayoutGriglie(this);

                    int iLarghezza = 0;
                    int iAltezza = 0;
                   
                    // When no size was saved, GetRecent returns false and the designer size of 792
                    // by 416 stays.
                    if (rec.GetRecent(ClsFramework.Login, "FORM_PROTOCOLLO", out iLarghezza, out iAltezza))
                    {
                        this.Width = iLarghezza;
                        this.Height = iAltezza;
                        // StartPosition centred the form at its designer size, so after resizing
                        // it is centred again to keep it in the middle of the screen.
                        this.CenterToScreen();

                    }
                    
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }

        private void frmProtocollo_FormClosed(object sender, FormClosedEventArgs e)
        {
            {
                NomeMetodo = "frmProtocollo_FormClosed";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    // Closes any cell editor still open, so a pending edit is committed to the
                    // bound item before the form goes away.
                    grdProtocollo.EndEdit();

                    // Saves the current size, which the next load reads back under the same login
                    // and key.
                    rec.SetRecent(ClsFramework.Login, "FORM_PROTOCOLLO", this.Width, this.Height);
                    
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }

        /// <summary>
        /// Rebinds the whole grid from the data source; used on load, by Annulla, after a delete
        /// and after saving.
        /// </summary>
        private void LoadGriglia()
        {
            {
                NomeMetodo = "LoadGriglia";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    // The designer names the Tipo combo column "ddlTipo", so the lookup is by that
                    // name and not by the field name.
                    GridViewComboBoxColumn ddlTipo = (GridViewComboBoxColumn)this.grdProtocollo.Columns["ddlTipo"];
                    ddlTipo.DataSource = ClsProtocolloTipo.GetAllCollection();
                    ddlTipo.DisplayMember = "Descrizione";
                    // ValueMember "Tipo" matches the column's FieldName "Tipo", so a row's stored
                    // type value is shown as the matching Descrizione.
                    ddlTipo.ValueMember = "Tipo";
                    // Lists the drop-down entries in order of their description text.
                    ddlTipo.DisplayMemberSort = true;

                    // A new collection is fetched and bound each time, discarding any unsaved
                    // changes in the grid.
                    collProtocolli = ClsProtocollo.GetAllCollectionByDitta();
                    grdProtocollo.DataSource = collProtocolli;
                 
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            {
                NomeMetodo = "tlbEsci_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {

                    this.Close();

                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }

            }
        }


        /// <summary>
        /// Discards unsaved changes by reloading the grid from the data source.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            {
                NomeMetodo = "btnAnnulla_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    Annulla();
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }

            }
        }

        /// <summary>
        /// Annulla
        /// </summary>
        private void Annulla()
        {
            {
                NomeMetodo = "Annulla()";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    // Raised around the reload so that validation or edit-end events fired while
                    // rows are rebound do not save those rows.
                    bAnnulla = true;
                    // ricarica la griglia
                    LoadGriglia();
                    // LoadGriglia catches its own exceptions, so this reset is reached even when
                    // the reload fails.
                    bAnnulla = false;
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);

                }
            }
        }

        /// <summary>
        /// Deletes the current row if it already has an ID; a row added with Nuovo but not yet
        /// inserted has a null ID and is left untouched.
        /// </summary>
        private void btnElmina_Click(object sender, EventArgs e)
        {
            {
                NomeMetodo = "btnElmina_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

                try
                {
                    if (grdProtocollo.CurrentRow.DataBoundItem != null)
                    {
                        ClsProtocollo NuovoProtocollo = (ClsProtocollo)grdProtocollo.CurrentRow.DataBoundItem;
                        if (NuovoProtocollo.ProtocoloID != null)
                        {
                            string strErrore = "";
                            // On failure, the message filled into strErrore is reported and the
                            // grid is not reloaded, so the row stays visible.
                            if (NuovoProtocollo.Delete(ref strErrore) == false)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, "", strErrore, ClsStrutture.enumTipoErrore.log);
                            }
                            else
                            {
                                // Reload after a successful delete, so the removed row disappears
                                // from the grid.
                                LoadGriglia();
                            }
                        }
                    }
                    else
                    {
                        // A current row with no bound object is cleared by reloading the grid.
                        Annulla();

                    }
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }

        }

        /// <summary>
        /// Rows can be added only through this button, because the designer turns off the grid's
        /// own new-row line.
        /// </summary>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            {
                NomeMetodo = "btnNuovo_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {


                    grdProtocollo.Rows.AddNew();
                    // Columns are in the designer's AddRange order, so index 1 is the ProtocoloID
                    // column.
                    grdProtocollo.CurrentColumn = (GridViewDataColumn)grdProtocollo.Columns[1];

                    grdProtocollo.BeginEdit();


                    // Defaults apply only to a row whose object has no ID yet, i.e. one that has
                    // never been inserted.
                    if (grdProtocollo.CurrentRow.DataBoundItem != null)
                    {
                        ClsProtocollo NuovoProtocollo = (ClsProtocollo)grdProtocollo.CurrentRow.DataBoundItem;
                        if (NuovoProtocollo.ProtocoloID == null)
                        {
                            NuovoProtocollo.NumeroProtocollo = 0;
                            // Year of the local clock at the moment the row is added.
                            NuovoProtocollo.Anno = DateTime.Now.Year;
                            // A new row starts with the insert uniqueness check disabled and the
                            // update check enabled.
                            NuovoProtocollo.DisabilitaUnivocitaInsert = true;
                            NuovoProtocollo.DisbilitaUnivocitaUpdate = false;
                        }
                    }


                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }

        /// <summary>
        /// Saves every row and then reloads; the form stays open.
        /// </summary>
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            {
                NomeMetodo = "tlbSalvaEdEsci_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    // Commits the cell being edited first, so the value typed last is in the bound
                    // object before it is saved.
                    grdProtocollo.EndEdit();

                    if (grdProtocollo.Rows.Count > 0)
                    {
                        foreach (GridViewRowInfo dr in grdProtocollo.Rows)
                        {
                            // SalvaRiga inserts rows without an ID and updates the rest, so one
                            // pass covers both new and changed rows.
                            SalvaRiga(dr);
                        }
                    }
                    // Reloading brings back rows that were just inserted, now carrying the IDs
                    // given to them by the data source.
                    LoadGriglia();
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }


        /// <summary>
        /// Saves an already stored row as soon as a cell edit ends; new rows are skipped here and
        /// inserted by SalvaRiga.
        /// </summary>
        private void grdProtocollo_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            {
                NomeMetodo = "tlbSalvaEdEsci_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    if (bAnnulla) return;

                    if (e.Row.DataBoundItem != null)
                    {
                        ClsProtocollo dr = (ClsProtocollo)e.Row.DataBoundItem;

                        if (dr.ProtocoloID != null)
                        {
                            string strErrore = "";
                            // If the update fails, the error is shown and the same cell is made
                            // current, selected and reopened for editing, so the user can correct
                            // the value.
                            if (dr.Update(ref strErrore) == false)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, "", strErrore, ClsStrutture.enumTipoErrore.log);

                                e.Row.IsCurrent = true;
                             
                                grdProtocollo.Columns[e.ColumnIndex].IsCurrent = true;
                                grdProtocollo.PerformLayout();
                               
                                grdProtocollo.GridElement.EndUpdate(true);
                                grdProtocollo.BeginEdit();
                                grdProtocollo.Focus();
                                grdProtocollo.ClearSelection();
                                grdProtocollo.Rows[e.Row.Index].Cells[e.ColumnIndex].IsSelected = true;
                                
                              
                            }
                        }
                    }
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }


        /// <summary>
        /// Once a row has an ID, only NumeroProtocollo and the two uniqueness flags stay editable;
        /// type, series and year are locked.
        /// </summary>
        private void grdProtocollo_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            {
                NomeMetodo = "tlbSalvaEdEsci_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    if (e.Row.DataBoundItem != null)
                    {
                        ClsProtocollo dr = (ClsProtocollo)e.Row.DataBoundItem;

                        if(dr.ProtocoloID != null)

                        {
                            // Names are compared trimmed and lower-cased. For example, starting to
                            // edit "Serie" on a stored row matches none of the three names, so the
                            // edit is cancelled, while "NumeroProtocollo" matches and is allowed.
                            // On a row without an ID, every column is editable.
                            if (e.Column.Name.Trim().ToLower() != "NumeroProtocollo".Trim().ToLower() &
                                e.Column.Name.Trim().ToLower() != "DisbilitaUnivocitaUpdate".Trim().ToLower() &
                                e.Column.Name.Trim().ToLower() != "DisabilitaUnivocitaInsert".Trim().ToLower())
                            {
                                e.Cancel = true;
                            }
                            
                        }
                    }
                }
                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }
        #endregion

        #region metodi di salvataggio
        /// <summary>
        /// Saves a row when the grid reports that it has been validated, normally when the user
        /// moves off it.
        /// </summary>
        private void grdProtocollo_RowValidated(object sender, RowValidatedEventArgs e)
        {
            {
                NomeMetodo = "tlbSalvaEdEsci_Click";
                string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    SalvaRiga(e.Row);
                }

                catch (Exception s)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
                }
            }
        }

        /// <summary>
        /// salva una riga
        /// </summary>
        /// <param name="dr"></param>
        private void SalvaRiga(GridViewRowInfo dr)
        {
            // Saves one grid row: inserts it when its object has no ID, otherwise updates it.
            NomeMetodo = "tlbSalvaEdEsci_Click";
            string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Returns while Annulla is reloading the grid, so the rows being rebound are not
                // written back.
                if (bAnnulla) return;

                if (dr == null) return;

                if (dr.DataBoundItem != null)
                {
                    ClsProtocollo NuovoProtocollo = (ClsProtocollo)dr.DataBoundItem;

                    string strErrore = "";
                    if (NuovoProtocollo.ProtocoloID == null)
                    {
                        int t0 = 0;
                        // t0 is passed by reference to Insert and is not read again here.
                        if (NuovoProtocollo.Insert(ref strErrore, ref t0) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", strErrore, ClsStrutture.enumTipoErrore.log);

                            dr.IsCurrent = true;

                            // Index 3 is the Serie column in the designer's AddRange order, so
                            // after a failed insert the cursor lands on the series cell of that
                            // row.
                            grdProtocollo.Columns[3].IsCurrent = true;
                            grdProtocollo.PerformLayout();
                            grdProtocollo.Focus();
                            grdProtocollo.ClearSelection();
                            grdProtocollo.GridElement.EndUpdate(true);
                            grdProtocollo.Rows[dr.Index].IsSelected = true;
                            grdProtocollo.Rows[dr.Index].Cells[3].IsSelected = true;
                            // Reopens the editor on that cell, so the user can change the value
                            // that made the insert fail.
                            grdProtocollo.BeginEdit();
                           
                            

                        }
              
                    }
                    else
                    {
                        // modifica riga
                        NuovoProtocollo.Update(ref strErrore);
                    }

                }

            }
            catch (Exception s)
            {

                // Any exception thrown during a save, including a bound object that is not a
                // ClsProtocollo, is reported here and not raised to the caller.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, strMetodoChiamante, s.ToString(), ClsStrutture.enumTipoErrore.log);
            }
        }
        #endregion
    }
}
