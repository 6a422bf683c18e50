/*
 * Shows delegate records in an editable grid and saves or deletes them through the record objects
 * bound to its rows. ReloadGrid loads the full collection from
 * ClsAsImprontaInfDelegati.GetAllCollection, sets up the two combo columns with fixed
 * code-to-label dictionaries, binds the collection, then fits the columns and applies the stored
 * grid layout. Saving reads each row's DataBoundItem and calls Update when Id has a value or
 * Insert when it does not. Every method first writes the shared NomeMetodo and then builds the
 * caller string that GeneraErrore uses to report failures.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Linq;
using Telerik.WinControls.UI;
using Utility;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frm_delegatiConservazione : TelerikBase
    {
        #region VARIABILI

        /// <summary>
        /// First part of every caller string built by GetChiamante in this class.
        /// </summary>
        private const String NomeClasse = "frm_delegatiConservazione";
        /// <summary>
        /// Reads and writes the window size, keyed by login and a form key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Replaced on every ReloadGrid and used as the grid's DataSource, so saving and deleting
        /// act on its items through each row's DataBoundItem.
        /// </summary>
        private ClsAsImprontaInfDelegati_Collection collAsImprontaInfDelegati = new ClsAsImprontaInfDelegati_Collection();

        #endregion

        #region COSTRUTTORE

        /// <summary>
        /// Builds the controls, loads the data and moves to the last row. The Load handler calls
        /// ReloadGrid again, so the data is fetched twice before the form is first shown.
        /// </summary>
        public frm_delegatiConservazione()
        {
            NomeMetodo = NomeClasse;
            String chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                InitializeComponent();
                this.ReloadGrid();

                ClsWinFormGriglie.MoveCursorToLastRow(grd);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void frm_delegatiConservazione_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_delegatiConservazione_Load";
            String chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ReloadGrid();

                int width = 0;
                int height = 0;
                // If GetRecent returns true, the stored width and height replace the designer size
                // and the window is re-centred; if not, the designer size stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DELEGATI_CONSERVAZIONE", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void frm_delegatiConservazione_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_delegatiConservazione_FormClosed";
            String chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Uses the same key that the Load handler reads, so the size written here is the
                // one restored next time.
                rec.SetRecent(ClsFramework.Login, "FORM_DELEGATI_CONSERVAZIONE", this.Width, this.Height);

                clsLayoutGriglie.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                // Reported as an avviso rather than an error.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.avviso);
            }
        }

        /// <summary>
        /// BestFitColumns and InizializzaLayoutGriglie sit outside the try, so they still run after
        /// a failed load, and any exception they raise goes to the caller.
        /// </summary>
        public void ReloadGrid()
        {
            NomeMetodo = "ReloadGrid";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Replaces the whole collection, which throws away unsaved edits in every row;
                // btnRipristina relies on this.
                collAsImprontaInfDelegati = ClsAsImprontaInfDelegati.GetAllCollection();
                this.SetPreferences();
                this.BindToCustomObjects();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
            grd.MasterTemplate.BestFitColumns();
            clsLayoutGriglie.InizializzaLayoutGriglie(this);
        }

        private void SetPreferences()
        {
            NomeMetodo = "SetPreferences";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;
                
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void BindToCustomObjects()
        {
            NomeMetodo = "BindToCustomObjects";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Dictionary<string, string> senderList1 = new Dictionary<string, string>();
                senderList1.Add("M", "Maschio");
                senderList1.Add("F", "Femmina");
                // The grid stores the Key and shows the Value. "F" means Femmina in this column
                // but Persona fisica in TipoSoggetto, because each column has its own dictionary.
                GridViewComboBoxColumn colCompany = (GridViewComboBoxColumn)grd.Columns["Sesso"];
                colCompany.FieldName = "Sesso";
                colCompany.ValueMember = "Key";
                colCompany.DisplayMember = "Value";
                colCompany.DataSource = senderList1;

                Dictionary<string, string> senderList2 = new Dictionary<string, string>();
                senderList2.Add("F", "Persona fisica");
                senderList2.Add("G", "Persona giuridica");
                GridViewComboBoxColumn colTipoSogg = (GridViewComboBoxColumn)grd.Columns["TipoSoggetto"];
                colTipoSogg.FieldName = "TipoSoggetto";
                colTipoSogg.ValueMember = "Key";
                colTipoSogg.DisplayMember = "Value";
                colTipoSogg.DataSource = senderList2;

                // Binding comes after both combo columns have their DataSource, so stored codes
                // show as labels once the rows appear.
                grd.MasterTemplate.AutoGenerateColumns = true;
                grd.DataSource = this.collAsImprontaInfDelegati;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Rejects any edited value whose text contains a comma, in every column. For example, "Via
        /// Roma, 1" in DomFisc_FrazVia raises the message and sets e.Cancel. Null values pass, and
        /// any exception here is swallowed without a message.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            NomeMetodo = "grd_CellBeginEdit";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (e.Value == null)
                    return;

                if (e.Value.ToString().Contains(","))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.campoCaratteriNonValidi, ClsStrutture.enumTipoErrore.errore, new String[] { "," });
                    e.Cancel = true;
                }   
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Values are keys of the combo dictionaries, so a new row starts as Maschio and Persona
        /// fisica.
        /// </summary>
        private void grd_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            e.Row.Cells["Sesso"].Value = "M";
            e.Row.Cells["TipoSoggetto"].Value = "F";
        }

        /// <summary>
        /// Needs at least one selected row, but EliminaRigheSelezionate deletes only the current
        /// row, even when several rows are selected.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaRiga_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.grd.SelectedRows.Count > 0)
                {
                    EliminaRigheSelezionate();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void EliminaRigheSelezionate()
        {
            NomeMetodo = "EliminaRigheSelezionate";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try 
            {
                if (grd.MasterView.CurrentRow != null)
                {
                    ClsAsImprontaInfDelegati oImp = (ClsAsImprontaInfDelegati)grd.MasterView.CurrentRow.DataBoundItem;

                    if (oImp != null)
                    {
                        // When IsDelegatoAssociatoADitta returns true, only an information message
                        // is shown and nothing is deleted.
                        if (oImp.IsDelegatoAssociatoADitta())
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.delegatoNonEliminabile), ClsStrutture.enumTipoErrore.informazione);
                        }
                        else
                        {
                            var result = clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.chiediEliminaC);
                            if (result == GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF.Yes)
                            {
                                // The record is deleted first. If Delete throws, the grid row
                                // stays and the exception is reported.
                                oImp.Delete();
                                grd.MasterView.CurrentRow.Delete();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        /// <summary>
        /// Returns true only when every row saved. The return value lets btnSalvaEsci decide
        /// whether to close.
        /// </summary>
        private bool Salva()
        {
            NomeMetodo = "Salva";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.EndEditor(grd);

                string strErrore = String.Empty;
                // Rows are saved in grid order and the loop stops at the first failure. Earlier
                // rows stay saved, later rows are not tried, and an empty grid returns true.
                foreach (Telerik.WinControls.UI.GridViewRowInfo riga in grd.MasterView.Rows)
                {
                    if (!this.SalvaRiga(riga, out strErrore))
                    {
                        // When the failure was a -1 result, strErrore is still empty, so the
                        // message gets an empty argument.
                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.erroreGenerico, ClsStrutture.enumTipoErrore.errore, new string[] { strErrore });
                        return false;
                    }
                }

                return true;

                }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// A null row counts as success. A row with no bound item fails with the
        /// erroreParamPerMetodo text. A -1 from Update or Insert fails with strErrore left empty,
        /// and any other result succeeds. An exception fails with its full text in strErrore.
        /// </summary>
        private bool SalvaRiga(Telerik.WinControls.UI.GridViewRowInfo row, out string strErrore)
        {
            strErrore = String.Empty;

            NomeMetodo = "SalvaRiga";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    ClsAsImprontaInfDelegati imp = (ClsAsImprontaInfDelegati)row.DataBoundItem;

                    if (imp != null)
                    {
                        imp.senderPerGestore = this;
                        int result = -1;

                        // Id is nullable. A record whose Id is null is inserted, and one with an
                        // Id is updated.
                        if (imp.Id.HasValue)
                        {
                            result = imp.Update();
                        }
                        else
                        {
                            result = imp.Insert();
                        }

                        if (result == -1)
                        {
                            return false;
                        }
                    }
                    else
                    {
                        strErrore = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreParamPerMetodo);
                        return false;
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

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Closes only when Salva returns true. After a failed save the form stays open, with the
        /// message Salva already showed.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "Salva";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Reloads every row from the source, so edits are lost on all rows, not just the current
        /// one.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAnnullaRiga_Click";
            String chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.ReloadGrid();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Goes to the last row and opens the first cell for editing. If there is no current row,
        /// the resulting exception is reported through GeneraErrore.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            String chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        /// <summary>
        /// Saves only the current row and reports success or failure with a message.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            String chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.EndEditor(grd);

                string strErrore = String.Empty;
                if (this.SalvaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.operazioneRiuscita, ClsStrutture.enumTipoErrore.informazione);
                }
                else
                {
                    // An empty strErrore means Update or Insert returned -1, so a generic
                    // validation text is supplied in its place.
                    if (strErrore == String.Empty)
                        strErrore = "Validazione dati non corretta.";

                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.erroreGenerico, ClsStrutture.enumTipoErrore.errore, new string[] { strErrore });
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }
        #endregion

        
    }
}
