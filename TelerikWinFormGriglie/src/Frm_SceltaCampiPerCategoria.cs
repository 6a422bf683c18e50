/*
 * Lets the user pick a base table and tick which of its fields belong to a category. Choosing a
 * table in cmbTabellaBase stores its code in iCodiceTabellaBaseCorrente and rebuilds the grid
 * through ReloadGrid, which fills the rows and then lays out the columns. When clsCategoria
 * already holds fields of that table, the user may keep them, and cmbGruppo then selects which
 * group's fields start ticked. GetTabellaBase reads the ticked rows back into clsTabBase. The
 * beffettuateModifiche flag, set by checkbox edits, guards against changing group while edits are
 * pending.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Resources;
using System.Windows.Forms;

using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class Frm_SceltaCampiPerCategoria : TelerikBase
    {
        /// <summary>
        /// Starts as an instance built with a null argument and can be replaced by SetTabellaBase;
        /// it feeds the grid rows and receives the chosen fields in GetTabellaBase.
        /// </summary>
        private ClsTabellaBase clsTabBase = new ClsTabellaBase(null);
        /// <summary>
        /// Category whose CorpoCAT entries decide which rows start ticked when a group is chosen;
        /// it can be replaced by SetCategoria.
        /// </summary>
        private ClsCategoria clsCategoria = new ClsCategoria(null);
        /// <summary>
        /// Code of the base table picked in cmbTabellaBase; 0 means none has been chosen yet.
        /// </summary>
        int iCodiceTabellaBaseCorrente;
        public ClsRecent rec = new ClsRecent();
        private const string NomeClasse = "Frm_SceltaCampiPerCategoria";
        /// <summary>
        /// Set only by grd_CellEndEdit and cleared only when the user confirms a group change in
        /// cmbGruppo_SelectedIndexChanging.
        /// </summary>
        private bool    beffettuateModifiche;
     
        public Frm_SceltaCampiPerCategoria()
        {
            // NomeMetodo is inherited and shared by every method, so each one sets it and captures
            // chiamante locally before calling others that overwrite it.
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                iCodiceTabellaBaseCorrente = 0;
                // This is set on the default instance only; an instance passed later to
                // SetTabellaBase does not get it from here.
                clsTabBase.senderPerGestore = this;

                InitializeComponent();

                // Runs after InitializeComponent because it configures cmbTabellaBase, which
                // exists only from then on.
                LoadComboTabellaBase();
               
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }
 
        public  void        SetTabellaBase(ClsTabellaBase tabBase) { clsTabBase = tabBase; }
        public  void        SetCategoria(ClsCategoria clsCat) { clsCategoria = clsCat; }

        /// <summary>
        /// Rebuilds the grid in two steps whose order matters: rows and added columns first, then
        /// column layout, which looks up the added columns by name.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            NomeMetodo = "ReloadGrid";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ValorizzaDataSource(grid);
                ImpostazioniGrigliaTabelleBase(grid);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Binds the fields of the current base table and adds three unbound columns: an editable
        /// description, a selection checkbox and a read-only primary key checkbox.
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid)
        {
            NomeMetodo = "ValorizzaDataSource";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                grid.DataSource = clsTabBase.GetAllNoSistemaByCodice(iCodiceTabellaBaseCorrente);

                // Removing any earlier copies of the added columns keeps repeated reloads from
                // stacking duplicates.
                grid.Columns.Remove("txtDescrizioneCategoria");
                grid.Columns.Remove("chkSelezionato");
                grid.Columns.Remove("chkChiavePrimaria");

                GridViewTextBoxColumn       txtDescrizioneCategoria     = new GridViewTextBoxColumn();
                GridViewCheckBoxColumn      chkSelezionato              = new GridViewCheckBoxColumn(); 
                GridViewCheckBoxColumn      chkChiavePrimaria           = new GridViewCheckBoxColumn();

                txtDescrizioneCategoria.FieldName           = "txtDescrizioneCategoria";
                chkSelezionato.FieldName                    = "chkSelezionato";
                chkChiavePrimaria.FieldName                 = "chkChiavePrimaria";
            
                grd.Columns.Add(txtDescrizioneCategoria);
                grd.Columns.Add(chkSelezionato);
                grd.Columns.Add(chkChiavePrimaria);

                for (Int32 i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["txtDescrizioneCategoria"].Value      = grid.Rows[i].Cells["Nome"].Value;
                    // A field counts as primary key only when its ChiavePrimaria text is exactly
                    // "S"; for example "S" gives true and "N" or "s" gives false.
                    grid.Rows[i].Cells["chkChiavePrimaria"].Value            = (grid.Rows[i].Cells["ChiavePrimaria"].Value.ToString() == "S");
                    
                    // With no group chosen, only primary key fields start ticked, so a table with
                    // two key fields out of ten opens with those two selected.
                    if (cmbGruppo.SelectedValue == null)  grid.Rows[i].Cells["chkSelezionato"].Value = (grid.Rows[i].Cells["ChiavePrimaria"].Value.ToString() == "S");
                    else
                    {

                        // With a group chosen, a row is ticked when CorpoCAT has an entry with the
                        // same group, field code and table code; rows without a match keep an
                        // empty checkbox, which later reads as not selected.
                        if (clsCategoria.CorpoCAT.Find(c => Convert.ToInt32(c.CodGruppo) == Convert.ToInt32(cmbGruppo.SelectedValue) &&
                                                        c.CodCampo == Convert.ToInt32(grid.Rows[i].Cells["CodCampo"].Value) &&
                                                        c.CodTabella == Convert.ToInt32(grid.Rows[i].Cells["CodTabella"].Value)) != null)
                            grid.Rows[i].Cells["chkSelezionato"].Value = true;
                    }

                    
                }
               
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Hides the bound columns the user does not need and arranges the rest as name,
        /// description, primary key and selected, read-only except for description and selected.
        /// </summary>
        public void ImpostazioniGrigliaTabelleBase(RadGridView grid)
        {
            NomeMetodo = "ImpostazioniGrigliaTabelleBase";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                grid.Columns["Tipo"].IsVisible                  = false;
                grid.Columns["ChiavePrimaria"].IsVisible        = false;
                grid.Columns["Univoco"].IsVisible               = false;
                grid.Columns["Visibile"].IsVisible              = false;
                grid.Columns["Autoincrementante"].IsVisible     = false;
                grid.Columns["Metadato"].IsVisible              = false;
                grid.Columns["CodTabella"].IsVisible            = false;
                grid.Columns["CodCampo"].IsVisible              = false;
                grid.Columns["Posizione"].IsVisible             = false;
                grid.Columns["Obbligatorio"].IsVisible          = false;
                grid.Columns["Lunghezza"].IsVisible             = false;
                grid.Columns["DescrizioneCategoria"].IsVisible  = false;
                grid.Columns["ValDefault"].IsVisible            = false;
                grid.Columns["ValorePerAlimenta"].IsVisible     = false;

                grid.Columns["Nome"].ReadOnly                   = true;
                grid.Columns["txtDescrizioneCategoria"].ReadOnly    = false;
                grid.Columns["chkChiavePrimaria"].ReadOnly          = true;
                grid.Columns["chkSelezionato"].ReadOnly             = false;

                grid.Columns["chkSelezionato"].HeaderText     = "Selezionato";
                grid.Columns["chkChiavePrimaria"].HeaderText  = "Chiave Primaria";
                grid.Columns["txtDescrizioneCategoria"].HeaderText  = "Descrizione";

                grid.Columns["Nome"].Width                  = 100;
                grid.Columns["txtDescrizioneCategoria"].Width   = 150;
                grid.Columns["chkChiavePrimaria"].Width         = 100;
                grid.Columns["chkSelezionato"].Width            = 100;

                // Each Move shifts the columns after it, so the four calls run in target order to
                // end at indexes 1 to 4.
                grid.Columns.Move(grid.Columns["Nome"].Index, 1);
                grid.Columns.Move(grid.Columns["txtDescrizioneCategoria"].Index, 2);
                grid.Columns.Move(grid.Columns["chkChiavePrimaria"].Index, 3);
                grid.Columns.Move(grid.Columns["chkSelezionato"].Index, 4);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// The value "0" is ignored as a table choice; the label text below is still updated for
        /// any change.
        /// </summary>
        private void cmbTabellaBase_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbTabellaBase_SelectedIndexChanged";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (cmbTabellaBase.SelectedValue != null && cmbTabellaBase.SelectedIndex != -1)
                {
                    Cursor.Current = Cursors.WaitCursor;

                    if (cmbTabellaBase.SelectedValue != null && !cmbTabellaBase.SelectedValue.ToString().Equals("0"))
                    {
                        iCodiceTabellaBaseCorrente = Convert.ToInt32(cmbTabellaBase.SelectedValue);
                        // When the category already uses this table, the user is asked whether to
                        // replace it; answering yes loads a plain grid with keys preselected and
                        // hides the group choice, answering no shows cmbGruppo filled with the
                        // category's groups for this table.
                        if (!clsCategoria.EsisteTabellaBaseInCorpo(iCodiceTabellaBaseCorrente))
                        {
                            ReloadGrid(grd);
                            cmbGruppo.Visible = false;
                        }
                        else
                        {
                            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.SICUROSOSTITUIRE_NO_CATEGORIA, cmbTabellaBase.SelectedText.ToString()) == ClsGestioneMessaggi.DialogResultBF.SI)
                            {
                                ReloadGrid(grd);
                                cmbGruppo.SelectedValue = null;
                                cmbGruppo.Visible = false;
                            }
                            else
                            {
                                cmbGruppo.Visible = true;
                                List<GruppoTabellaBase> lstGruppi = clsCategoria.DistinctGruppiByTabellaBase(iCodiceTabellaBaseCorrente);
                                LoadComboGruppo(lstGruppi);
                                ReloadGrid(grd);
                            }
                        }
                        
                        // The wait cursor is restored only on this path, after a real table code
                        // has been handled.
                        grd.GridNavigator.SelectFirstRow();
                        Cursor.Current = Cursors.Default;
                    }


                }
                // With nothing selected, including right after LoadComboTabellaBase, the grid rows
                // and the read-only table name are cleared.
                if (cmbTabellaBase.SelectedIndex == -1)
                {
                    grd.Rows.Clear();
                    txtTabellaBase.Text = String.Empty;
                }
                else
                {
                    txtTabellaBase.Text = cmbTabellaBase.Text;
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Returns the chosen group code, or null when no group is selected or its value cannot be
        /// converted to an integer.
        /// </summary>
        public int? GetGruppo()
        {
            try
            {
                if (cmbGruppo.SelectedValue == null) return null;
                return Convert.ToInt32(cmbGruppo.SelectedValue);

            }
            catch { return null; }
        }

        /// <summary>
        /// Copies the ticked rows into clsTabBase.CorpoTB and CorpoTBNonVisibili and gives it a new
        /// header carrying the current table code. If nothing is ticked the field lists are left as
        /// they were, but the header is still replaced.
        /// </summary>
        public ClsTabellaBase GetTabellaBase()
        {
            NomeMetodo = "GetTabellaBase";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                List<CorpoTabellaBase> lstCampiVisibili = new List<CorpoTabellaBase>();
                List<CorpoTabellaBase> lstCampiNotVisibili = new List<CorpoTabellaBase>();
                // When collecting fails the out lists are null and the method returns false, so
                // the lists are not touched at all.
                if (GetListaCampiTabellaSelezionati(out lstCampiVisibili, out lstCampiNotVisibili))
                {
                    if (lstCampiVisibili.Count > 0 || lstCampiNotVisibili.Count > 0)
                    {
                        clsTabBase.CorpoTB            = lstCampiVisibili;
                        clsTabBase.CorpoTBNonVisibili = lstCampiNotVisibili;
                    }
                }

                clsTabBase.TestataTB = new TestaTabellaBase();
                clsTabBase.TestataTB.Codice = iCodiceTabellaBaseCorrente;

                return clsTabBase;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);

                return null;
            }
        }

        /// <summary>
        /// Walks every grid row and turns each one whose checkbox reads true into a field, with
        /// Univoco forced to "N". The second list is returned as created, with nothing added.
        /// </summary>
        private bool GetListaCampiTabellaSelezionati(out List<CorpoTabellaBase> lstCampiVisibili, out List<CorpoTabellaBase> lstCampiNotVisibili)
        {
            NomeMetodo = "GetListaCampiTabellaSelezionati";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                List<CorpoTabellaBase> lCampiVisibili = new List<CorpoTabellaBase>();
                List<CorpoTabellaBase> lCampiNotVisibili = new List<CorpoTabellaBase>();
                for (int i = 0; i < grd.Rows.Count; i++)
                {
                    if (grd.Rows[i].Cells["chkSelezionato"].Value != null && Convert.ToBoolean(grd.Rows[i].Cells["chkSelezionato"].Value))
                    {
                        // If GetCampoTabellaByGrid returns null after an error, setting Univoco on
                        // it throws, and the catch below makes the whole collection return false.
                        CorpoTabellaBase cBase = GetCampoTabellaByGrid(grd.Rows[i]);
                        cBase.Univoco = "N";
                        lCampiVisibili.Add(cBase);

                    }
                }
                lstCampiVisibili = lCampiVisibili;
                lstCampiNotVisibili = lCampiNotVisibili;
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);

                lstCampiVisibili = null;
                lstCampiNotVisibili = null;
                return false;
            }
        }

        /// <summary>
        /// Builds a field from one grid row; the description comes from the editable
        /// txtDescrizioneCategoria column, not the hidden DescrizioneCategoria one.
        /// </summary>
        private CorpoTabellaBase GetCampoTabellaByGrid(GridViewRowInfo gridViewRowInfo)
        {
            NomeMetodo = "GetCampoTabellaByGrid";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                CorpoTabellaBase cBase = new CorpoTabellaBase();

                cBase.Autoincrementante     = gridViewRowInfo.Cells["Autoincrementante"].Value.ToString();
                cBase.ChiavePrimaria        = gridViewRowInfo.Cells["ChiavePrimaria"].Value.ToString();
                cBase.CodCampo              = Convert.ToInt32(gridViewRowInfo.Cells["CodCampo"].Value);
                cBase.CodTabella            = Convert.ToInt32(gridViewRowInfo.Cells["CodTabella"].Value);
                cBase.DescrizioneCategoria  = gridViewRowInfo.Cells["txtDescrizioneCategoria"].Value.ToString();
                cBase.Lunghezza             = Convert.ToInt16(gridViewRowInfo.Cells["Lunghezza"].Value);
                // Only Metadato and ValDefault accept empty cells; a null in any other converted
                // cell throws and makes this method return null.
                cBase.Metadato              = gridViewRowInfo.Cells["Metadato"].Value == null ? null : gridViewRowInfo.Cells["Metadato"].Value.ToString();
                cBase.Nome                  = gridViewRowInfo.Cells["Nome"].Value.ToString();
                cBase.Obbligatorio          = gridViewRowInfo.Cells["Obbligatorio"].Value.ToString();
                cBase.Posizione             = Convert.ToInt32(gridViewRowInfo.Cells["Posizione"].Value);
                cBase.Tipo                  = gridViewRowInfo.Cells["Tipo"].Value.ToString();
                cBase.Univoco               = gridViewRowInfo.Cells["Univoco"].Value.ToString();
                cBase.ValDefault            = gridViewRowInfo.Cells["ValDefault"].Value == null ? null : gridViewRowInfo.Cells["ValDefault"].Value.ToString();
                cBase.Visibile              = gridViewRowInfo.Cells["Visibile"].Value.ToString();

            

                return cBase;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);

                return null;
            }
        }

        /// <summary>
        /// Saves the form size for the current login under the same key that the Load handler
        /// reads, so the next opening restores it.
        /// </summary>
        private void Frm_SceltaCampiPerCategoria_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_SceltaCampiPerCategoria_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_SCELTA_CAMPI_TABELLABASE", this.Width, this.Height);
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        private void Frm_SceltaCampiPerCategoria_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_SceltaCampiPerCategoria_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                
                // Binds whatever field list clsTabBase already holds; the layout step runs only if
                // that produced columns.
                grd.DataSource = clsTabBase.CorpoTB;

                if (grd.Columns.Count > 0)  ImpostazioniGriglia();

                int W, H;
                if (rec.GetRecent(ClsFramework.Login, "FORM_SCELTA_CAMPI_TABELLABASE", out W, out H))
                {
                    this.Width = W;
                    this.Height = H;
                    // Centring happens after resizing so the restored size is centred on screen.
                    this.CenterToScreen();
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Rebuilds the grid from the current table and group, discarding unsaved ticks, then
        /// closes.
        /// </summary>
        private void rdmRipristina_Click(object sender, EventArgs e)
        {
            ReloadGrid(grd);
            this.Close();
        }

        private void rdmDeseleziona_Click(object sender, EventArgs e)
        {
            FlagSeleziona(false);
        }

        private void rdmSeleziona_Click(object sender, EventArgs e)
        {
            FlagSeleziona(true);
        }

        /// <summary>
        /// Refuses to close when other fields are ticked while the primary key field is not.
        /// </summary>
        private void rdmSaveQuit_Click(object sender, EventArgs e)
        {
            NomeMetodo = "rdmSaveQuit_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Runs before the checkbox values below are read.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);

                bool bResponsabileSelezionato = false;
                bool bAltreChiaviSelezionate = false;
                foreach (GridViewDataRowInfo row in grd.Rows)
                {
                    if (Convert.ToBoolean(row.Cells["chkChiavePrimaria"].Value))
                    {
                        // Each primary key row overwrites the flag, so with two key rows only the
                        // last one decides; with key rows unticked, key, ticked, the result is
                        // ticked.
                        bResponsabileSelezionato = Convert.ToBoolean(row.Cells["chkSelezionato"].Value);
                    }
                    else
                    {
                        if (Convert.ToBoolean(row.Cells["chkSelezionato"].Value)) bAltreChiaviSelezionate = true;
                    }
                }

                
                // With no key row at all the flag stays false, so ticking any field blocks
                // closing; ticking nothing lets the form close.
                if (!bResponsabileSelezionato)
                {
                    if (bAltreChiaviSelezionate)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.CHIAVE_RESPONSABILE_NON_SELEZIONATA);
                        return;
                    }
                }
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Errore in inserimento nuova riga" + Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }

            // Also reached after an exception in the check above, so an error still closes the
            // form.
            this.Close();
        }

        /// <summary>
        /// Unticks every row before closing, so a later GetTabellaBase finds nothing selected and
        /// leaves the field lists unchanged.
        /// </summary>
        private void rdmQuit_Click(object sender, EventArgs e)
        {
            FlagSeleziona(false);
            this.Close();
        }

        /// <summary>
        /// Loads the base table headers ordered by description and leaves none selected, so the
        /// change handler starts in its empty state.
        /// </summary>
        private void LoadComboTabellaBase()
        {
            NomeMetodo = "LoadComboTabellaBase";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaTabellaBase t = new TestaTabellaBase();
               
                this.cmbTabellaBase.Width = 200;
                // Display and value members are set before DataSource so the items show
                // Descrizione and yield Codice as SelectedValue.
                this.cmbTabellaBase.DisplayMember = "Descrizione";
                this.cmbTabellaBase.Text = "Selezionare un valore";
                this.cmbTabellaBase.ValueMember = "Codice";
                this.cmbTabellaBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
                this.cmbTabellaBase.SelectedItem = null;
                this.cmbTabellaBase.SelectedValue = null;
                this.cmbTabellaBase.SelectedIndex = -1;

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }
        
  
        /// <summary>
        /// Binds the groups found in the category for the current table, showing Descrizione and
        /// returning Codice.
        /// </summary>
        private void LoadComboGruppo(List<GruppoTabellaBase> lstGruppi)
        {
            NomeMetodo = "LoadComboGruppo";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                this.cmbGruppo.Width = 200;
                this.cmbGruppo.DisplayMember = "Descrizione";
                this.cmbGruppo.ValueMember = "Codice";
                this.cmbGruppo.DataSource = lstGruppi;
                

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Used only when the form opens with fields already in clsTabBase; shows the read-only
        /// table name box and sets the caption.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                grd.Columns["ValorePerAlimenta"].IsVisible = false;
                lblTabellaBase.Text = "Tabella Base:";
                lblTabellaBase.Visible = true;
                txtTabellaBase.Visible = true;
                txtTabellaBase.ReadOnly = true;

                this.Text = "Tabella Base:";
            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Sets the selection checkbox on every row directly; it does not touch
        /// beffettuateModifiche.
        /// </summary>
        public void FlagSeleziona(bool bSeleziona)
        {
            NomeMetodo = "FlagSeleziona";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                for (Int32 i = 0; i < grd.Rows.Count; i++)
                {
                    grd.Rows[i].Cells["chkSelezionato"].Value = bSeleziona;
                }

            }
            catch (Exception ex) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, Convert.ToString(ex), ClsStrutture.enumTipoErrore.ERRORE); }
        }

        /// <summary>
        /// Only edits to the selection column count as pending changes; description edits do not.
        /// </summary>
        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            if (e.Column.Name == "chkSelezionato")
            {
                beffettuateModifiche = true;
            }
        }

        /// <summary>
        /// With pending ticks the user must confirm; yes clears the flag and lets the group change,
        /// and the reload that follows drops those ticks, while no cancels the change and keeps
        /// them.
        /// </summary>
        private void cmbGruppo_SelectedIndexChanging(object sender, PositionChangingCancelEventArgs e)
        {
            ClsWinFormGriglie.MoveCursorToNextRow(grd);

            if (beffettuateModifiche)
            {
                if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.APPLICAMODIFICHEASTAMPA) == ClsGestioneMessaggi.DialogResultBF.SI)
                {
                    beffettuateModifiche = false;
                }
                else
                {
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
        /// Reloads only when both a table and a group are selected, so clearing the group does not
        /// trigger a reload.
        /// </summary>
        private void cmbGruppo_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            if (cmbTabellaBase.SelectedValue != null && cmbGruppo.SelectedValue != null)
            {
                ReloadGrid(grd);
            }
        }

    }
}
