/*
 * Provides a form for linking a category to a document type and a grouping class, and for mapping
 * each category field to a field of that document type in the grid. Loading runs from the category
 * drop-down through CaricaCategoria, which fetches the stored settings, fills the two collections
 * and rebinds the grid through LoadGrid. The flag bCaricaAutometicaCategorie is switched off
 * whenever drop-downs are filled or set from code, so their change handlers skip reloading,
 * prompting or clearing rows. Salva commits any open cell edit and then writes collCategorieCampi
 * together with the three drop-down values. The Save, Save and close, and Restore menu items, and
 * the system-fields checkbox, all finish by reloading the selected category.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using UtilityInterfaccia;
using Utility;
using GestoreMessaggi;
using GestoreFramework;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using TelerikWinFormGriglie;

namespace TelerikWinFormGriglie
{
    public partial class frm_AsCategorieLotti : TelerikBase
    {
        /// <summary>
        /// Name of this class, combined with each method's NomeMetodo to build the caller string
        /// passed to the error reporter.
        /// </summary>
        private const String NomeClasse = "frm_AsCategorieLotti";
        /// <summary>
        /// Stores and restores the window size, keyed by the login and the
        /// "FORM_ASSOCIAZIONE_CATEGORIE" key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// While false, CaricaCategoria, LoadTipoDocumento and LoadTipologieDocumento return at
        /// once, so that selections made from code do not trigger reloads, confirmation prompts or
        /// row clearing.
        /// </summary>
        private bool bCaricaAutometicaCategorie = true;
        /// <summary>
        /// Cleared only while CaricaCategoria ticks chkCampiSistema from code, so that the toggle
        /// handler does not start a second reload.
        /// </summary>
        private bool bAbilitaChk = true;
        /// <summary>
        /// Rows bound to the grid and the collection that Salva writes; replaced on every
        /// CaricaCategoria call.
        /// </summary>
        ClsAsCategorieDocumentiCorpo_Collection collCategorieCampi = new ClsAsCategorieDocumentiCorpo_Collection();
        /// <summary>
        /// Fields of the selected document type; used as the data source of the
        /// TipiDocumento_CodCampo combo column and as the lookup in editingComboBox_ValueChanged.
        /// </summary>
        CorpoTipoDocumento_Collection collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();

        #region EVENTI
        /// <summary>
        /// Builds the designer layout; a failure there is reported as a blocking error with close.
        /// </summary>
        public frm_AsCategorieLotti()
        {
            NomeMetodo = NomeClasse;
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }

        /// <summary>
        /// Fills the three drop-downs with automatic loading switched off, so binding their data
        /// sources does not load a category halfway through. It then loads the category that ends
        /// up selected and restores the saved window size.
        /// </summary>
        private void frm_AsCategorieLotti_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_AsCategorieLotti_Load";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                bCaricaAutometicaCategorie = false;
                
                CaricaCategorie();          
                CaricaClasseRaggruppamento();
                CaricaTipologiaDocumenti();
                bCaricaAutometicaCategorie = true;
                // SelectedValue is null when the category list is empty, and then no category is
                // loaded.
                if (ddlCategoria.SelectedValue != null)
                {
                    int i = 0;
                    if (Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out i))
                    {
                        CaricaCategoria(i);                    
                    }
                }
                String sRetMessaggio = string.Empty;
                  //-finestra------                  
                int iWidth = 0, iHeight = 0;
                // The size is applied only when GetRecent reports a saved entry, and the form is
                // then centred for the new size.
                if (rec.GetRecent(ClsFramework.Login,"FORM_ASSOCIAZIONE_CATEGORIE",out iWidth,out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }
        
        /// <summary>
        /// Saves the current size under the same key that the Load handler reads.
        /// </summary>
        private void frm_AsCategorieLotti_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_AsCategorieLotti_FormClosed";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //-finestra------                  
                rec.SetRecent(ClsFramework.Login,"FORM_ASSOCIAZIONE_CATEGORIE", Width, Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }

        /// <summary>
        /// Restore: reloading the category fetches the rows again from storage, which drops any
        /// unsaved grid edits.
        /// </summary>
        private void radMenuItem10_Click(object sender, EventArgs e)
        {
            NomeMetodo = "radMenuItem10_Click";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int i = 0;
                if (Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out i))
                {
                    CaricaCategoria(i);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }

        /// <summary>
        /// Save and close: the form closes only when Salva returns true, so it stays open after a
        /// failed save.
        /// </summary>
        private void radMenuItem7_Click(object sender, EventArgs e)
        {
            if (Salva())
            {
                this.Close();
            }
        }

        /// <summary>
        /// Save: on success, shows the saved message and reloads the category so that the grid
        /// shows the stored state.
        /// </summary>
        private void radMenuItem6_Click(object sender, EventArgs e)
        {
            NomeMetodo = "radMenuItem6_Click";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (Salva())
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, clsErrori.enumTipoErrore.M01_SALVATAGGIO_EFFETTUATO, ClsStrutture.enumTipoErrore.Informazione);
                int i = 0;
                if (Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out i))
                {
                    CaricaCategoria(i);
                }
            }
        }

        /// <summary>
        /// Returns the result of the save call, or false when an exception is caught.
        /// </summary>
        private Boolean Salva()
        {
            NomeMetodo = "Salva";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // An open cell editor still holds its value; closing it first commits that value
                // to the bound row, so the save includes it.
                if (grd.EditorManager.ActiveEditor != null)
                {
                    grd.EditorManager.CloseEditor();
                }
                // TryParse leaves 0 when the selected value is not a number.
                int iCodCategoria = 0;
                Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria);
                // The grouping class stays an empty string when nothing is selected.
                String sCodClasseRaggruppamento = string.Empty;
                if (ddlClasseRaggruppamento.SelectedValue != null)
                {
                    sCodClasseRaggruppamento = ddlClasseRaggruppamento.SelectedValue.ToString();
                }
                int iCodTipoDocumento = 0;
                Int32.TryParse(ddlTipologiaDocumento.SelectedValue.ToString(), out iCodTipoDocumento);
                String sDescMessaggio = string.Empty;
                return new ClsAsCategorieDocumentiCorpo(this).Salva(collCategorieCampi, iCodCategoria,iCodTipoDocumento, sCodClasseRaggruppamento, chkCampiObbligatori.Checked, out sDescMessaggio);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
                return false;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEsci_Click";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }
        #endregion EVENTI

        #region METODI
        /// <summary>
        /// Binds the category drop-down, ordered by description. Setting DataSource can raise
        /// SelectedIndexChanged, which is harmless during Load because the loading flag is off.
        /// </summary>
        private void CaricaCategorie()
        {
            NomeMetodo = "CaricaCategorie";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ddlCategoria.DisplayMember = "Descrizione";
                ddlCategoria.ValueMember = "Codice";
                ddlCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
                
            }
        }

        /// <summary>
        /// Binds the grouping classes and appends a blank entry, so that the empty value set by
        /// CaricaCategoria can be shown.
        /// </summary>
        private void CaricaClasseRaggruppamento()
        {            
            NomeMetodo = "CaricaClasseRaggruppamento";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ddlClasseRaggruppamento.DisplayMember = "Descrizione";
                ddlClasseRaggruppamento.ValueMember = "Codice";
                ddlClasseRaggruppamento.DataSource = ClsClassiRaggruppamento.GetAllCollection();
                ddlClasseRaggruppamento.Items.Add(new RadListDataItem("",""));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
                
            }
        }

        /// <summary>
        /// Saves and restores the loading flag around the binding, so that selection events raised
        /// by setting DataSource do not prompt or clear rows. The flag is restored to its earlier
        /// value, not forced to true.
        /// </summary>
        private void CaricaTipologiaDocumenti()
        {
            NomeMetodo = "CaricaTipologiaDocumenti";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Boolean bAppo = bCaricaAutometicaCategorie;
                bCaricaAutometicaCategorie = false;
                ddlTipologiaDocumento.DisplayMember = "Descrizione";
                ddlTipologiaDocumento.ValueMember = "Codice";                
                ddlTipologiaDocumento.DataSource = TestaTipoDocumento.GetAllCollection();
                ddlTipologiaDocumento.Items.Add(new RadListDataItem("", ""));
                bCaricaAutometicaCategorie = bAppo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
                
            }
        }

        /// <summary>
        /// Every time an editor opens on the document-type field column, a ValueChanged handler is
        /// attached to that drop-down editor.
        /// </summary>
        private void grd_CellEditorInitialized(object sender, GridViewCellEventArgs e)
        {
            NomeMetodo = "grd_CellEditorInitialized";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Column.Name == "TipiDocumento_CodCampo")
                {
                    
                    RadDropDownListEditor editor = (RadDropDownListEditor)((GridViewEditManager)sender).ActiveEditor;
                    editor.ValueChanged += new EventHandler(editingComboBox_ValueChanged);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);

            }
        }

        /// <summary>
        /// Copies length, progressive flags and type from the chosen document-type field into the
        /// current row, after first clearing them. A value of 0 or less only clears.
        /// </summary>
        private void editingComboBox_ValueChanged(object sender, EventArgs e)
        {
            NomeMetodo = "SetPreferences";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grd.CurrentRow.Cells["Lunghezza"].Value = null;
                grd.CurrentRow.Cells["ProgressivoNumerico"].Value = false;
                grd.CurrentRow.Cells["ProgressivoDataDa"].Value = false;
                grd.CurrentRow.Cells["ProgressivoDataA"].Value = false;
                grd.CurrentRow.Cells["Tipo"].Value = "";
                if (Convert.ToInt32(((RadDropDownListEditor)sender).Value) > 0)
                {
                    // The selected value is used as a 1-based position in collTipiDocumento_Campi;
                    // for example, value 3 reads the item at index 2.
                    int i = Convert.ToInt32(((RadDropDownListEditor)sender).Value);
                    grd.CurrentRow.Cells["Lunghezza"].Value = collTipiDocumento_Campi[i - 1].Lunghezza;
                    grd.CurrentRow.Cells["ProgressivoNumerico"].Value = collTipiDocumento_Campi[i - 1].ProgressivoNumerico;
                    grd.CurrentRow.Cells["ProgressivoDataDa"].Value = collTipiDocumento_Campi[i - 1].ProgressivoDataDa;
                    grd.CurrentRow.Cells["ProgressivoDataA"].Value = collTipiDocumento_Campi[i - 1].ProgressivoDataA;
                    grd.CurrentRow.Cells["Tipo"].Value = collTipiDocumento_Campi[i - 1].Tipo;    
                }                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);

            }
        }

        /// <summary>
        /// Loads the settings, rows and document-type fields for one category and rebinds the grid.
        /// </summary>
        private void CaricaCategoria(int codCategoria)
        {
            // Unlocked before the flag check, so a lock left from a previously loaded category is
            // lifted even when loading is skipped.
            chkCampiSistema.Enabled = true;
            NomeMetodo = "CaricaCategoria";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Captured before any forced change below, but may be overridden to true when the
                // category is already associated.
                Boolean campiDiSistema = chkCampiSistema.Checked;
                if (!bCaricaAutometicaCategorie)
                {
                    return;
                }                
                // objCategorie is null when the category has no stored settings; the drop-downs
                // then stay blank and the field list is empty.
                ClsCategorieAs objCategorie = ClsCategorieAs.GetByCodCategoria(codCategoria);
                ddlClasseRaggruppamento.SelectedValue = string.Empty;
                ddlTipologiaDocumento.SelectedValue = string.Empty;
                ddlClasseRaggruppamento.SelectedText = string.Empty;
                ddlTipologiaDocumento.SelectedText = string.Empty;
                ddlTipologiaDocumento.Text = string.Empty;
                
                if (objCategorie != null)
                {
                    // Selecting the stored values with the flag off keeps the tipologia handlers
                    // from prompting or clearing rows for this change made from code.
                    bCaricaAutometicaCategorie = false;
                    ddlClasseRaggruppamento.SelectedValue = objCategorie.CodClasseRaggruppamento;
                    ddlTipologiaDocumento.SelectedValue = objCategorie.CodTipoDocumento;
                    bCaricaAutometicaCategorie = true;
                    // For an associated category, system fields are always shown and the checkbox
                    // is locked; bAbilitaChk stops the toggle event from calling this method
                    // again.
                    if (ClsCategorieAs.ChekCodCategoriaAssociata(codCategoria))
                    {
                        if (!chkCampiSistema.Checked)
                        {                            
                            bAbilitaChk = false;
                            chkCampiSistema.Checked = true;
                            bAbilitaChk = true;                            
                        }
                        chkCampiSistema.Enabled = false;
                        campiDiSistema = true;
                    }
                }
                // The rows are fetched only after campiDiSistema has its final value, so the
                // forced case includes system fields.
                collCategorieCampi = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(codCategoria, campiDiSistema);
                if (objCategorie != null)
                {
                    collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(objCategorie.CodTipoDocumento);
                }
                else
                {
                    collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
                }
                                        
                LoadGrid();                
            }
            catch (Exception ex)
            {                
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }
                
        /// <summary>
        /// Applies the grid settings first and then rebinds the data; both steps run on every
        /// reload.
        /// </summary>
        public void LoadGrid()
        {
            NomeMetodo = "LoadGrid";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }
        
        /// <summary>
        /// Sets the readable headers and turns off column auto-fill and grouping. The headers are
        /// looked up by column name, so a renamed column would throw here.
        /// </summary>
        private void SetPreferences()
        {
            NomeMetodo = "SetPreferences";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.grd.Columns["ProgressivoNumerico"].HeaderText = "Prog. Numerico";
                this.grd.Columns["ProgressivoDataDa"].HeaderText = "Prog. Data da";
                this.grd.Columns["ProgressivoDataA"].HeaderText = "Prog. Data a";
                this.grd.Columns["ChiavePrimaria"].HeaderText = "Chiave primaria";
                this.grd.Columns["DescrizioneTabellaBase"].HeaderText = "Descr. Tabella base";

                grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None;
                this.grd.ShowGroupPanel = false;
                this.grd.MasterTemplate.EnableGrouping = false;
                this.grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }
        
        /// <summary>
        /// Rebinds the combo columns and then the rows. Any edit in progress is ended first, so the
        /// old editor does not write into a row of the new data source.
        /// </summary>
        private void BindToCustomObjects()
        {
            NomeMetodo = "BindToCustomObjects";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (grd.IsInEditMode)
                {
                    grd.EndEdit();
                }
                
                GridViewComboBoxColumn cboTipiCategorie = (GridViewComboBoxColumn)grd.Columns["CategoriaTipo"];                
                // One list instance backs both the CategoriaTipo and the Tipo columns, including
                // the blank Tipo that is added to it.
                List<Tipo> oSource = Tipo.GetTipoGenericForAS();
                cboTipiCategorie.DataSource = oSource;
                oSource.Add(new Tipo("",""));
                GridViewComboBoxColumn cboTipiDocumenti = (GridViewComboBoxColumn)grd.Columns["Tipo"];
                cboTipiDocumenti.DataSource = oSource;
             
                GridViewComboBoxColumn cboTipiDocumenti_Campi = (GridViewComboBoxColumn)grd.Columns["TipiDocumento_CodCampo"];
                cboTipiDocumenti_Campi.DisplayMember = "Descrizione";
                cboTipiDocumenti_Campi.ValueMember = "CodCampo";                
                if (collTipiDocumento_Campi == null)
                {
                    collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
                }
                // A blank CorpoTipoDocumento is appended at the end, so the positions of the real
                // fields, which editingComboBox_ValueChanged reads as value minus one, do not
                // change.
                collTipiDocumento_Campi.Add(new CorpoTipoDocumento());
                cboTipiDocumenti_Campi.DataSource = collTipiDocumento_Campi;
                if (collTipiDocumento_Campi == null)
                {
                    cboTipiDocumenti_Campi.ReadOnly = true;
                }
                else
                {
                    cboTipiDocumenti_Campi.ReadOnly = collTipiDocumento_Campi.Count == 0;
                }
                
                // Columns declared in the designer are matched by field name; any other public
                // property of the rows gets an automatically generated column.
                this.grd.MasterTemplate.AutoGenerateColumns = true;
                this.grd.DataSource = collCategorieCampi;
                this.grd.BestFitColumns();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
                
            }
        }
                
        /// <summary>
        /// Blocks editing of the document-type field column once the selected category already has
        /// lots, and shows an informational message instead.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grd_CellEditorInitialized";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Column.Name == "TipiDocumento_CodCampo")
                {                    
                    if (ClsASLottiCorpo.IsLottiInCategoria(Convert.ToInt32(ddlCategoria.SelectedValue.ToString())))
                    {                    
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante,clsErrori.enumTipoErrore.ERRORE_MODIFICA_TIPOLOGIA_DOCUMENTO_ASSOCIATO, ClsStrutture.enumTipoErrore.Informazione);
                        e.Cancel = true;
                    }
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);

            }
        }        
        #endregion METODI

        /// <summary>
        /// Runs before the document-type selection changes, so LoadTipoDocumento can cancel it
        /// through e.Cancel.
        /// </summary>
        private void ddlTipologiaDocumento_SelectedIndexChanging(object sender, PositionChangingCancelEventArgs e)
        {
            LoadTipoDocumento(e);
        }
        
        /// <summary>
        /// Asks for confirmation before changing the document type of a category that already has
        /// stored settings. Answering anything but Yes cancels the change.
        /// </summary>
        private void LoadTipoDocumento(PositionChangingCancelEventArgs e)
        {            
            NomeMetodo = "ddlTipologiaDocumento_SelectedIndexChanging";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!bCaricaAutometicaCategorie)
                {
                    return;
                }
                
                int iRetCategoria = 0;

                if (Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out iRetCategoria))
                {
                    int newvalue = 0;
                    ClsCategorieAs objCategorie = ClsCategorieAs.GetByCodCategoria(iRetCategoria);
                    if (objCategorie != null)
                    {
                        // When the category already has lots, confirming with Yes lets the change
                        // go ahead and skips the type comparison below.
                        if (ClsASLottiCorpo.IsLottiInCategoria((int)objCategorie.CodCategoria))
                        {
                            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ERRORE_IMPOSSIBILE_MODIFICARE_IMPOSTAZIONI)!= ClsGestioneMessaggi.DialogResultBF.Yes)
                            {
                                e.Cancel = true;
                            }
                            return;
                        }
                        // e.Position is the index about to be selected; the blank item has no
                        // bound TestaTipoDocumento, so choosing it raises no prompt.
                        if (((TestaTipoDocumento)ddlTipologiaDocumento.Items[e.Position].DataBoundItem)?.Codice != null)
                        {
                            newvalue = ((TestaTipoDocumento)ddlTipologiaDocumento.Items[e.Position].DataBoundItem).Codice.Value;

                            // For example, with a stored type of 5, choosing type 7 prompts, while
                            // choosing 5 again does not.
                            if (newvalue != objCategorie.CodTipoDocumento)
                            {
                                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ERRORE_IMPOSSIBILE_MODIFICARE_IMPOSTAZIONI)!= ClsGestioneMessaggi.DialogResultBF.Yes)
                                {
                                    e.Cancel = true;
                                }                                
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
        }

        /// <summary>
        /// Clears the texts shown in the two dependent drop-downs and loads the newly selected
        /// category; CaricaCategoria itself skips loading while the flag is off.
        /// </summary>
        private void ddlCategoria_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            NomeMetodo = "ddlCategoria_SelectedIndexChanged";
            String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ddlClasseRaggruppamento.SelectedText = string.Empty;
                ddlTipologiaDocumento.SelectedText = string.Empty;
                int i = 0;
                if (Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out i))
                {
                    CaricaCategoria(i);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
            }
            
        }

        /// <summary>
        /// Runs after the document-type selection has been accepted, including after a prompt
        /// answered Yes.
        /// </summary>
        private void ddlTipologiaDocumento_SelectedValueChanged(object sender, EventArgs e)
        {
            LoadTipologieDocumento();
        }

        /// <summary>
        /// Reloads the fields of the selected document type and clears the mapping of every row
        /// tied to another type, then rebinds the grid.
        /// </summary>
        private void LoadTipologieDocumento()
        {
            if (!bCaricaAutometicaCategorie)
            {
                return;
            }
            int i = 0;
            // When the value does not parse, as with the blank item, i stays 0 and the previous
            // field list is kept.
            if (Int32.TryParse(ddlTipologiaDocumento.SelectedValue.ToString(), out i))
            {
                collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(i);
            }            
            foreach(ClsAsCategorieDocumentiCorpo obj in collCategorieCampi)
            {
                // Rows that already point to the selected type keep their mapping. For example,
                // with type 7 selected, rows with 7 stay as they are and rows with 4 or null are
                // cleared.
                if (obj.CodTipoDocumento == i)
                {
                    continue;
                }
                obj.CodCampoTipoDocumento = null;
                obj.Lunghezza = 0;
                obj.Tipo = "";
                obj.ProgressivoNumerico = false;
                obj.ProgressivoDataA = false;
                obj.ProgressivoDataDa = false;
                obj.Descrizione = "";
                obj.CodCategoria = null;
                obj.CodCampoCategoria = null;
                obj.CodCampo = null;
                obj.CodTipoDocumento = null;
                obj.CampoRottura = false;
                obj.Obbligatorio = false;
                obj.CampoControlloProgrLottoPrecedenti = false;
                obj.TipiDocumento_CodCampo = null;
            }
            LoadGrid();
        }

        /// <summary>
        /// Does nothing while CaricaCategoria is ticking the box from code. Otherwise it reloads
        /// the category with the new setting.
        /// </summary>
        private void chkCampiSistema_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (bAbilitaChk)
            {
                NomeMetodo = "chkCampiSistema_ToggleStateChanged";
                String Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
                try
                {
                    int i = 0;
                    if (Int32.TryParse(ddlCategoria.SelectedValue.ToString(), out i))
                    {
                        CaricaCategoria(i);
                    }
                    // CaricaCategoria blanks the shown text, so it is put back from the selected
                    // item before the rows are filtered by type.
                    if (ddlTipologiaDocumento.SelectedText == string.Empty && ddlTipologiaDocumento.SelectedItem != null)
                    {
                        ddlTipologiaDocumento.SelectedText = ddlTipologiaDocumento.SelectedItem.Text;
                    }
                    LoadTipologieDocumento();
                }
                catch (Exception ex)
                {
                    ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BloccanteConChiusura);
                }
            }
        }
    }
}
