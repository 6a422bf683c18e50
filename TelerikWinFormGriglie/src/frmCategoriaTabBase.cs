/*
 * Manages which base tables are linked to one category, given by CodCategoria: the grid lists the
 * linked tables and the dropdown offers the rest. On Load the grid and combo are filled and a
 * saved window size is restored; FormClosed saves the size under the same key. Adding, deleting
 * and reordering each write to storage at once and then reload the grid (and the combo where it
 * can change), so the form always shows what is stored. Each handler records its name in
 * NomeMetodo, which GetChiamante uses to tag the errors sent to ClsGestioneMessaggi.
 */
using System;
using System.Data;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreFramework;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class frmCategoriaTabBase : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Upper limit on linked tables: with 3 rows already in the grid, a fourth add shows
        /// Confirm680 and inserts nothing.
        /// </summary>
        private const int MAX_TABELLE_ASSOCIABILI = 3;
        private const string NomeClasse = "frmCategoriaTabBase";

        /// <summary>
        /// Every query, insert, delete and swap filters by this value, and Load reads it first, so
        /// it must be set before the form is shown.
        /// </summary>
        public int CodCategoria { get; set; }
        /// <summary>
        /// Saves and restores the window width and height for the current login, under the key used
        /// in Load and FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        public frmCategoriaTabBase()
        {
            // NomeMetodo is a single shared field that each handler overwrites, so an error report
            // names the last method that set it.
            this.NomeMetodo = NomeClasse;
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }
        }
        private void frmCategoriaTabBase_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "frmCategoriaTabBase_Load";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                this.LoadGrid();
                this.LoadComboTabBase();

                string msg = string.Empty;
                int defaultWidth;
                int defaultHeight;
                // Only when a saved size exists is it applied and the form re-centred; otherwise
                // the designer size of 547x270 stays.
                if (this.rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_LEGAME_CATEGORIE_TABBASE_PER_ASSOCIAZIONE_MULTIPLA", out defaultWidth, out defaultHeight) == true)
                {
                    this.Width = defaultWidth;
                    this.Height = defaultHeight;
                    this.CenterToScreen();
                }
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }
        }
        private void frmCategoriaTabBase_FormClosed(object sender, FormClosedEventArgs e)
        {            
            this.NomeMetodo = "frmCategoriaTabBase_FormClosed";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                this.rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_LEGAME_CATEGORIE_TABBASE_PER_ASSOCIAZIONE_MULTIPLA", this.Width, this.Height);
            }
            catch (Exception err)
            {
                // A failure while saving the size is reported as NonBloccante, unlike the Grave
                // level used by the other handlers.
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.NonBloccante);
            }			
        }        
        private void LoadGrid()
        {			
            this.NomeMetodo = "LoadGrid";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                // A new BindingSource replaces the previous one on every call, so its Current
                // starts again at the first item, and callers must read dcGrid.DataSource again
                // after a reload.
                dcGrid = new BindingSource();
                ClsMultiFile_CategoriaTabBase_Collection colCat = ClsMultiFile_CategoriaTabBase.GetDatatableJoinTabBase(this.CodCategoria);
                dcGrid.DataSource = colCat;

                this.grGrid.DataSource = dcGrid;
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }
        }
        /// <summary>
        /// Has no try/catch, so its exceptions reach the handler of whichever caller is running
        /// (Load, add or delete).
        /// </summary>
        private void LoadComboTabBase()
        {
            // Clears any leftover text before the new table is bound.
            this.ddlTabBase.Text = "";
            DataTable dtbl = ClsTabellaBase.ListaTabelleBaseNonLegateACategoria(this.CodCategoria);
            this.ddlTabBase.DataSource = dtbl;
            this.ddlTabBase.ValueMember = "Codice";
            this.ddlTabBase.DisplayMember = "Descrizione";
        }
        
        private void cmdAggiungi_Click(object sender, EventArgs e)
        {

            this.NomeMetodo = "cmdAggiungi_Click";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                // An empty combo table leaves nothing to select, so the add stops before the limit
                // check or any prompt.
                if (((DataTable)this.ddlTabBase.DataSource).Rows.Count == 0)
                    return;

                // The count comes from the collection bound to the grid, i.e. from the last
                // LoadGrid.
                ClsMultiFile_CategoriaTabBase_Collection colTab = (ClsMultiFile_CategoriaTabBase_Collection)this.dcGrid.DataSource;
                if (colTab.Count >= MAX_TABELLE_ASSOCIABILI)
                {
                    UtilityInterfaccia.clsMessaggioCustom.show(Utility.clsErrori.enumTipoErrore.Confirm680);
                    return;
                }

                ClsGestioneMessaggi.DialogResultBF result = UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.Confirm679, this.ddlTabBase.SelectedItem.ToString());
                if (result == ClsGestioneMessaggi.DialogResultBF.No)
                    return;


                // SelectedValue holds the table's Codice, because ValueMember was set in
                // LoadComboTabBase.
                int codTabellaBase = Convert.ToInt32(this.ddlTabBase.SelectedValue);
                ClsMultiFile_CategoriaTabBase newItem = new ClsMultiFile_CategoriaTabBase();
                newItem.CodiceCategoria = this.CodCategoria;
                newItem.CodiceTabBase = codTabellaBase;
                newItem.ordine = ClsMultiFile_CategoriaTabBase.OrdineMax(this.CodCategoria);
                newItem.Insert();


                // Reloading moves the new table out of the combo and into the grid; the field
                // dialog then opens for that table straight away.
                this.LoadGrid();
                this.LoadComboTabBase();

                this.ViewCampiAssociati(codTabellaBase);

            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }

        }
        /// <summary>
        /// Shows frmViewCampiTabBase modally for this category and the given table, and disposes it
        /// afterwards, since a form shown with ShowDialog is not disposed when it closes.
        /// </summary>
        private void ViewCampiAssociati(int codTabBase)
        {
            this.NomeMetodo = "ViewCampiAssociati";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                frmViewCampiTabBase frm = new frmViewCampiTabBase();
                frm.CodCategoria = this.CodCategoria;
                frm.CodTabellaBase = codTabBase;
                frm.ShowDialog();
                frm.Dispose();

            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// Inserts and deletes are written while each action runs, so this handler, like Esci, only
        /// closes the form.
        /// </summary>
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }


        /// <summary>
        /// Returns false and leaves current unchanged when there is no bound collection or it is
        /// empty; otherwise current receives the BindingSource's Current item.
        /// </summary>
        private bool GetCurrentRowObject(ref ClsMultiFile_CategoriaTabBase current)
        {
            ClsMultiFile_CategoriaTabBase_Collection col = (ClsMultiFile_CategoriaTabBase_Collection)this.dcGrid.DataSource;
            if (col == null || col.Count == 0)
                return false;

            current = (ClsMultiFile_CategoriaTabBase)this.dcGrid.Current;
            return true;
        }
        private void tlbCancella_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "tlbCancella_Click";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {

                ClsMultiFile_CategoriaTabBase current = null;
                if (!this.GetCurrentRowObject(ref current))
                    return;

                // Asks for confirmation only after a row is known to exist; answering No leaves
                // everything unchanged.
                ClsGestioneMessaggi.DialogResultBF result = UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.Confirm681);
                if (result == ClsGestioneMessaggi.DialogResultBF.No)
                    return;


                // The table's field settings for this category are removed first; if that returns
                // false, the link row is kept and the grid is not reloaded.
                if (!ClsMultiFile_ViewCampiTabBase.CancellaCampiTabBase(this.CodCategoria, current.CodiceTabBase))
                    return;

                current.Delete();

                this.LoadGrid();
                this.LoadComboTabBase();
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }

        }
        private void tlbViewCampi_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "tlbViewCampi_Click";
            string strChiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, this.NomeMetodo);
            try
            {
                ClsMultiFile_CategoriaTabBase current = null;
                if (!this.GetCurrentRowObject(ref current))
                    return;

                this.ViewCampiAssociati(current.CodiceTabBase);
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Grave);
            }

        }

        private void tlbMoveUp_Click(object sender, EventArgs e)
        {
            this.SpostaOrdinamento(true);
        }
        private void tlbMoveDown_Click(object sender, EventArgs e)
        {
            this.SpostaOrdinamento(false);
        }
        /// <summary>
        /// Asks SwapPosition to move the current table up (true) or down (false). After a
        /// successful swap, the grid is reloaded and the same table is found again by its
        /// CodiceTabBase so that it stays selected. For example, with rows A, B, C and B current,
        /// moving up reloads as B, A, C; the loop finds B at index 0 and selects it.
        /// </summary>
        private void SpostaOrdinamento(bool bMoveUp)
        {
            ClsMultiFile_CategoriaTabBase current = null;
            if (!this.GetCurrentRowObject(ref current))
                return;

            // The code is saved before the reload, because the reload replaces the collection that
            // holds the current object.
            int codtabcurrent = current.CodiceTabBase;
            // A false result, for instance when the table is already at the edge, leaves the grid
            // and its selection as they were.
            if (!ClsMultiFile_CategoriaTabBase.SwapPosition(this.CodCategoria, current.CodiceTabBase, bMoveUp))
                return;

            this.LoadGrid();
            // Falls back to the first row if the saved code is not found in the reloaded
            // collection.
            int indexSelezionare = 0;
            this.grGrid.ClearSelection();
            ClsMultiFile_CategoriaTabBase_Collection col = (ClsMultiFile_CategoriaTabBase_Collection)this.dcGrid.DataSource;
            for (int i = 0; i < col.Count; i++)
            {                
                if (col[i].CodiceTabBase == codtabcurrent)
                {
                    indexSelezionare = i;
                    break;
                }
            }
            // Setting both IsSelected and CurrentRow keeps the moved table highlighted and
            // current, so the next Up or Down click starts from it.
            this.grGrid.Rows[indexSelezionare].IsSelected = true;
            this.grGrid.CurrentRow = this.grGrid.Rows[indexSelezionare];
        }
    }
}
