/*
 * Edits the notification settings of one category chosen in a dropdown. A header notification is
 * the record with field number -1; it is shown in a checkbox and three text boxes. A grid lists
 * the per-field notification rows. CaricaCategoria fills the header controls, reloads the grid
 * collection and the category's fields, stores the current category code and rebinds the grid.
 * Salva replaces the header record, then saves grid rows one by one under that code. Form size is
 * restored on load and saved with the grid layout on close. Handlers report errors through
 * ClsGestioneMessaggi instead of throwing.
 */
using System;
using Telerik.WinControls;
using Telerik.WinControls.UI.Data;
using Utility;
using GestoreFramework;
using GestoreMessaggi;


namespace TelerikWinFormGriglie
{
    public class frmCampiNotifiche : UtilityInterfaccia.TelerikBase
    {
        const string NomeClasse = "frmCampiNotifiche";
        /// <summary>
        /// While false, CaricaCategoria returns at once. Load clears it while binding the dropdown,
        /// so a SelectedIndexChanged raised during binding loads nothing. Load then loads the
        /// selected category itself.
        /// </summary>
        private bool bCaricaAutometicaCategorie = true;
        /// <summary>
        /// Stores and restores the form's width and height per login under the key
        /// "FORM_CAMPI_NOTIFICHE".
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Per-field notification rows of the current category and the grid's data source.
        /// CaricaCategoria replaces it with a fresh query result each time.
        /// </summary>
        private ClsCampiNotifiche_Collection collCampi = new ClsCampiNotifiche_Collection();
        /// <summary>
        /// The current category's fields, used as the item source of the Campo combo column (shown
        /// by Descrizione, matched by NumCampo).
        /// </summary>
        private System.Collections.Generic.List<CorpoCategoria> _corpoCategoria;
        

        /// <summary>
        /// If InitializeComponent throws, the error is reported as critical and the constructor
        /// still returns the form object.
        /// </summary>
        public frmCampiNotifiche()
        {
            NomeMetodo = NomeClasse;
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        /// <summary>
        /// Stays -1 until CaricaCategoria completes. SalvaRiga and Salva write this value into
        /// CodScheda, so saving before any category is loaded stores -1 as the category.
        /// </summary>
        int codcategoriaCorrente = -1;

        /// <summary>
        /// Order matters here. The header controls are filled first, then collCampi and
        /// _corpoCategoria are refreshed, and only then is LoadGrid called, because
        /// BindToCustomObjects reads both fields. The category code is stored after the fetches
        /// succeed, so if one throws, the previous code is kept.
        /// </summary>
        private void CaricaCategoria(int codCategoria)
        {
            NomeMetodo = "CaricaCategoria";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!bCaricaAutometicaCategorie)
                    return;

                // Field number -1 selects the category-level notification, not a per-field row;
                // Salva writes the header with the same -1.
                ClsCampiNotifiche notifica = ClsCampiNotifiche.GetByCodiceCategoriaNumCampo(codCategoria,-1);
                // When there is no header record, the checkbox is cleared and the three texts
                // emptied. The toggle handler then makes the text boxes read-only if the checked
                // state changed.
                if (notifica == null)
                {
                    chkNotificaNuovo.Checked = false;
                    txtOggetto.Text = string.Empty;
                    txtTestEmail.Text = string.Empty;
                    txtIndirizzoEmail.Text = string.Empty;
                }
                else
                {
                    chkNotificaNuovo.Checked = true;
                    txtOggetto.Text = notifica.TestoOggetto;
                    txtTestEmail.Text = notifica.TestoEmail;
                    txtIndirizzoEmail.Text = notifica.indirizziEmail;
                }
                collCampi = ClsCampiNotifiche.GetByCodiceCategoria(codCategoria);
                ClsCategoria categoria = new ClsCategoria(this);
                _corpoCategoria = categoria.GetByCodice(codCategoria);
                codcategoriaCorrente = codCategoria;
                LoadGrid();
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        /// <summary>
        /// Applies the grid settings, binds the combo column and rows, sizes the columns, then
        /// applies the grid layout. FormClosed saves that layout.
        /// </summary>
        public void LoadGrid()
        {
            NomeMetodo = "LoadGrid";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                SetPreferences();
                BindToCustomObjects();
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(grd);
                UtilityInterfaccia.clsLayoutGriglie.InizializzaLayoutGriglie(this);
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }
        
        /// <summary>
        /// Fills the columns to the grid width and turns grouping and its panel off. These repeat
        /// on every LoadGrid, because it runs for each category change.
        /// </summary>
        private void SetPreferences()
        {
            NomeMetodo = "SetPreferences";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }


        
        /// <summary>
        /// The Campo combo column is set up before the grid's DataSource. Its FieldName NumCampo
        /// links each row's NumCampo to a category field, and the field's Descrizione is shown. The
        /// cast relies on Campo being declared as a combo column in InitializeComponent.
        /// </summary>
        private void BindToCustomObjects()
        {
            NomeMetodo = "BindToCustomObjects";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                Telerik.WinControls.UI.GridViewComboBoxColumn col_combo;

                col_combo = (Telerik.WinControls.UI.GridViewComboBoxColumn)grd.Columns["Campo"];
                col_combo.DisplayMember = "Descrizione";
                col_combo.ValueMember = "NumCampo";
                col_combo.FieldName = "NumCampo";
                col_combo.DataSource = _corpoCategoria;

                grd.MasterTemplate.AutoGenerateColumns = true;
                grd.DataSource = collCampi;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }
        

 
       
        #region Metodi Combo Logici

        /// <summary>
        /// Binds the dropdown to the category headers sorted by Descrizione. The selected value is
        /// the Codice that the handlers parse to an int.
        /// </summary>
        private void CaricaCategorie()
        {
            NomeMetodo = "CaricaCategorie";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ddlCategoria.DisplayMember = "Descrizione";
                ddlCategoria.ValueMember = "Codice";
                ddlCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        #endregion

        /// <summary>
        /// Loads the newly selected category. A value that does not parse as an int leaves the form
        /// unchanged.
        /// </summary>
        private void ddlCategoria_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            NomeMetodo = "ddlCategoria_SelectedIndexChanged";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int value = 0;
                if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out value))
                {
                    CaricaCategoria(value);
                }
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        /// <summary>
        /// Order matters here. The dropdown is bound with automatic loading off, then the selected
        /// category is loaded once, then the stored size is applied. Errors in this handler are
        /// reported as non-critical.
        /// </summary>
        private void frmCampiNotifiche_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_AsCategorieLotti_Load";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
               
                bCaricaAutometicaCategorie = false;
                CaricaCategorie();
                bCaricaAutometicaCategorie = true;
                // Binding can leave nothing selected, for example with an empty category list. The
                // null check then skips loading, and codcategoriaCorrente stays -1.
                if (ddlCategoria.SelectedValue != null)
                {
                    int value = 0;
                    if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out value))
                    {
                        CaricaCategoria(value);
                    }
                }

                string strErrore = string.Empty;
                int iWidth, iHeight;

                // GetRecent returns true only when a size was stored for this login and key. The
                // form is then resized and centred again, since resizing changes the position set
                // by StartPosition.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CAMPI_NOTIFICHE", out iWidth, out iHeight))
                {
                    Width = iWidth;
                    Height = iHeight;
                    CenterToScreen();
                }
               
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.NonCritico);
            }
        }

        /// <summary>
        /// Saves the current size under the same key that Load reads, and saves the grid layout
        /// that LoadGrid applied.
        /// </summary>
        private void frmCampiNotifiche_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            NomeMetodo = "frm_AsCategorieLotti_FormClosed";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_CAMPI_NOTIFICHE", this.Width, this.Height);
                UtilityInterfaccia.clsLayoutGriglie.SaveLayoutGriglie(this);
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.NonCritico);
            }
        }

        /// <summary>
        /// The three header text boxes become editable only while the checkbox is ticked. They
        /// start read-only in InitializeComponent to match the initial unchecked state.
        /// </summary>
        private void chkNotificaNuovo_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            txtTestEmail.ReadOnly = !chkNotificaNuovo.Checked;
            txtOggetto.ReadOnly = !chkNotificaNuovo.Checked;
            txtIndirizzoEmail.ReadOnly = !chkNotificaNuovo.Checked;
        }

        /// <summary>
        /// Closes without saving; unsaved header or grid edits are lost.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEsci_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Close();
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        /// <summary>
        /// Discards unsaved header and grid edits by reloading the selected category from storage.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAnnulla_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int value = 0;
                if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out value))
                {
                    CaricaCategoria(value);
                }
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        /// <summary>
        /// Returns true for a null row or a row with no bound item. If Progressivo has a value, the
        /// row is updated; if not, it is inserted under the current category. Success means the
        /// call did not return -1. An exception is returned through strErrore and false, not
        /// reported here.
        /// </summary>
        private bool SalvaRiga(Telerik.WinControls.UI.GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (row != null)
                {
                    var notifica = (ClsCampiNotifiche)row.DataBoundItem;
                    if (notifica != null)
                    {
                        if (notifica.Progressivo.HasValue)
                            return (notifica.Update() != -1);
                        else
                        {
                            notifica.CodScheda = codcategoriaCorrente;
                            return (notifica.Insert() != -1);
                        }
                    }
                }
                return true;            }
            catch (System.Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The header is saved before any grid row. A later row failure therefore leaves the new
        /// header and the earlier rows stored, and returns false.
        /// </summary>
        private bool Salva()
        {
            NomeMetodo = "Salva";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string errore = string.Empty;

                // Any existing header is deleted whether or not the checkbox is ticked. Unticking
                // the checkbox and saving therefore removes the category-level notification.
                ClsCampiNotifiche notificaEsistente = ClsCampiNotifiche.GetByCodiceCategoriaNumCampo(codcategoriaCorrente,-1);
                if (notificaEsistente != null)
                {
                    notificaEsistente.Delete();
                }

                // The header is recreated as a new record: field number -1, Progressivo 0 and a
                // single space as ValoreCampo, with the three texts from the form.
                if (chkNotificaNuovo.Checked)
                {
                    ClsCampiNotifiche notifica = new ClsCampiNotifiche();
                    notifica.TestoOggetto = txtOggetto.Text;
                    notifica.TestoEmail = txtTestEmail.Text;
                    notifica.indirizziEmail = txtIndirizzoEmail.Text;
                    notifica.CodScheda = codcategoriaCorrente;
                    notifica.NumCampo = -1;
                    notifica.Progressivo = 0;
                    notifica.ValoreCampo = " ";
                    notifica.Insert();
                }

                // Rows are saved in grid order. The first failure shows a generic validation
                // message and stops, so later rows are not attempted.
                foreach (var row in grd.MasterView.Rows)
                {
                    if (!(SalvaRiga(row, out errore)))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.SALVATAGGIO, ClsStrutture.enumTipoErrore.Critico, " Validazione non corretta.");
                        return false;
                    }
                }
                return true;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
                return false;
            }
        }

        /// <summary>
        /// Closes only when Salva returns true, so a failed save keeps the form and its edits open.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            if (Salva())
            {
                Close();
            }
        }

        /// <summary>
        /// After a successful save, confirms it and reloads the selected category, so the header
        /// controls and grid show what is stored.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "radMenuItem6_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            if (Salva())
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.OPERAZIONE_OK, ClsStrutture.enumTipoErrore.Informativo);

                int value = 0;
                if (ddlCategoria.SelectedValue != null && int.TryParse(ddlCategoria.SelectedValue.ToString(), out value))
                {
                    CaricaCategoria(value);
                }
            }
        }

        /// <summary>
        /// Acts only on the current row, even though MultiSelect allows several selected rows. The
        /// bound record is deleted from storage before the row leaves the grid. The designer sets
        /// AllowDeleteRow to false, so this menu item is the grid's delete path.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaRiga_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (grd.SelectedRows.Count > 0 && grd.MasterView.CurrentRow != null)
                {
                    var notifica = (ClsCampiNotifiche)grd.MasterView.CurrentRow.DataBoundItem;
                    if (notifica != null)
                    {
                        notifica.Delete();
                        grd.MasterView.CurrentRow.Delete();
                    }
                }
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Holds designer components such as the binding source; Dispose releases them.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadDropDownList ddlCategoria;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnAnnulla;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadTextBox txtTestEmail;
        private Telerik.WinControls.UI.RadCheckBox chkNotificaNuovo;
        private Telerik.WinControls.UI.RadTextBox txtOggetto;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private System.Windows.Forms.BindingSource clsCampiNotificheBindingSource;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadTextBox txtIndirizzoEmail;
        private Telerik.WinControls.UI.RadLabel radLabel3;

        /// <summary>
        /// Releases the designer components along with the form when disposing is true.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the menu, header controls and grid, and wires every event handler. The grid
        /// columns CodiceDitta, CodScheda and Progressivo are hidden. The Campo column gets no
        /// FieldName here; BindToCustomObjects binds it. The three text boxes start read-only.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCampiNotifiche));
            Telerik.WinControls.UI.GridViewTextBoxColumn colCodiceDitta = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn colCodScheda = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn colProgressivo = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn colCampo = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn colValoreCampo = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn colTestoOggetto = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn colTestoEmail = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn colIndirizziEmail = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            radMenu = new Telerik.WinControls.UI.RadMenu();
            btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            btnAnnulla = new Telerik.WinControls.UI.RadMenuItem();
            btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            txtIndirizzoEmail = new Telerik.WinControls.UI.RadTextBox();
            chkNotificaNuovo = new Telerik.WinControls.UI.RadCheckBox();
            radLabel3 = new Telerik.WinControls.UI.RadLabel();
            radLabel1 = new Telerik.WinControls.UI.RadLabel();
            ddlCategoria = new Telerik.WinControls.UI.RadDropDownList();
            txtTestEmail = new Telerik.WinControls.UI.RadTextBox();
            lblCodice = new Telerik.WinControls.UI.RadLabel();
            radLabel2 = new Telerik.WinControls.UI.RadLabel();
            txtOggetto = new Telerik.WinControls.UI.RadTextBox();
            splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            grd = new Telerik.WinControls.UI.RadGridView();
            clsCampiNotificheBindingSource = new System.Windows.Forms.BindingSource(components);
            ((System.ComponentModel.ISupportInitialize)radSplitContainer1).BeginInit();
            radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)splitPanel1).BeginInit();
            splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)radMenu).BeginInit();
            ((System.ComponentModel.ISupportInitialize)splitPanel2).BeginInit();
            splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)txtIndirizzoEmail).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkNotificaNuovo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radLabel3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radLabel1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ddlCategoria).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtTestEmail).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lblCodice).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radLabel2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtOggetto).BeginInit();
            ((System.ComponentModel.ISupportInitialize)splitPanel3).BeginInit();
            splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)grd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grd.MasterTemplate).BeginInit();
            ((System.ComponentModel.ISupportInitialize)clsCampiNotificheBindingSource).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this).BeginInit();
            SuspendLayout();
            // 
            // radSplitContainer1
            // 
            radSplitContainer1.Controls.Add(splitPanel1);
            radSplitContainer1.Controls.Add(splitPanel2);
            radSplitContainer1.Controls.Add(splitPanel3);
            radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            radSplitContainer1.Name = "radSplitContainer1";
            radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            radSplitContainer1.Size = new System.Drawing.Size(692, 466);
            radSplitContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(0, 0);
            radSplitContainer1.TabIndex = 0;
            radSplitContainer1.TabStop = false;
            radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            splitPanel1.Controls.Add(radMenu);
            splitPanel1.Location = new System.Drawing.Point(0, 0);
            splitPanel1.Name = "splitPanel1";
            splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            splitPanel1.Size = new System.Drawing.Size(692, 25);
            splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2459297F);
            splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -77);
            splitPanel1.TabIndex = 0;
            splitPanel1.TabStop = false;
            splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            btnSalva,
            btnSalvaEsci,
            btnAnnulla,
            btnElimina,
            btnEsci});
            radMenu.Location = new System.Drawing.Point(0, 0);
            radMenu.Name = "radMenu";
            radMenu.Size = new System.Drawing.Size(692, 27);
            radMenu.TabIndex = 6;
            radMenu.Text = "MENU METADATO";
            radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            btnSalva.AccessibleDescription = "Salva";
            btnSalva.AccessibleName = "Salva";
            btnSalva.Class = "";
            btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            btnSalva.Image = (System.Drawing.Image)resources.GetObject("btnSalva.Image");
            btnSalva.Name = "btnSalva";
            btnSalva.Text = "Salva";
            btnSalva.ToolTipText = "Salva";
            btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            btnSalva.Click += new System.EventHandler(btnSalva_Click);
            // 
            // btnSalvaEsci
            // 
            btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            btnSalvaEsci.Class = "";
            btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            btnSalvaEsci.Image = (System.Drawing.Image)resources.GetObject("btnSalvaEsci.Image");
            btnSalvaEsci.Name = "btnSalvaEsci";
            btnSalvaEsci.Tag = "Salva ed esci";
            btnSalvaEsci.Text = "Salva ed esci";
            btnSalvaEsci.ToolTipText = "Salva ed esci";
            btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            btnSalvaEsci.Click += new System.EventHandler(btnSalvaEsci_Click);
            // 
            // btnAnnulla
            // 
            btnAnnulla.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            btnAnnulla.AccessibleName = "ANNULLA MODIFICHE RIGA";
            btnAnnulla.Class = "";
            btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            btnAnnulla.Image = (System.Drawing.Image)resources.GetObject("btnAnnulla.Image");
            btnAnnulla.Name = "btnAnnulla";
            btnAnnulla.Tag = "Ripristina";
            btnAnnulla.Text = "Ripristina";
            btnAnnulla.ToolTipText = "Ripristina";
            btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            btnAnnulla.Click += new System.EventHandler(btnAnnulla_Click);
            // 
            // btnElimina
            // 
            btnElimina.AccessibleDescription = "Elimina";
            btnElimina.AccessibleName = "Elimina";
            btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            btnElimina.Image = (System.Drawing.Image)resources.GetObject("btnElimina.Image");
            btnElimina.Name = "btnElimina";
            btnElimina.Text = "Elimina";
            btnElimina.ToolTipText = "Elimina";
            btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            btnElimina.Click += new System.EventHandler(btnElimina_Click);
            // 
            // btnEsci
            // 
            btnEsci.AccessibleDescription = "ESCI";
            btnEsci.AccessibleName = "ESCI";
            btnEsci.Class = "";
            btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            btnEsci.Image = (System.Drawing.Image)resources.GetObject("btnEsci.Image");
            btnEsci.Name = "btnEsci";
            btnEsci.Tag = "Esci";
            btnEsci.Text = "Esci";
            btnEsci.ToolTipText = "Esci";
            btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            btnEsci.Click += new System.EventHandler(btnEsci_Click);
            // 
            // splitPanel2
            // 
            splitPanel2.Controls.Add(txtIndirizzoEmail);
            splitPanel2.Controls.Add(chkNotificaNuovo);
            splitPanel2.Controls.Add(radLabel3);
            splitPanel2.Controls.Add(radLabel1);
            splitPanel2.Controls.Add(ddlCategoria);
            splitPanel2.Controls.Add(txtTestEmail);
            splitPanel2.Controls.Add(lblCodice);
            splitPanel2.Controls.Add(radLabel2);
            splitPanel2.Controls.Add(txtOggetto);
            splitPanel2.Location = new System.Drawing.Point(0, 28);
            splitPanel2.Name = "splitPanel2";
            splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            splitPanel2.Size = new System.Drawing.Size(692, 202);
            splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(0, 202);
            splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.6041667F);
            splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 202);
            splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -1336);
            splitPanel2.TabIndex = 1;
            splitPanel2.TabStop = false;
            splitPanel2.Text = "splitPanel2";
            // 
            // txtIndirizzoEmail
            // 
            txtIndirizzoEmail.Location = new System.Drawing.Point(85, 38);
            txtIndirizzoEmail.Name = "txtIndirizzoEmail";
            txtIndirizzoEmail.ReadOnly = true;
            txtIndirizzoEmail.Size = new System.Drawing.Size(356, 20);
            txtIndirizzoEmail.TabIndex = 4;
            txtIndirizzoEmail.TabStop = false;
            txtIndirizzoEmail.ThemeName = "ThemeBF";
            // 
            // chkNotificaNuovo
            // 
            chkNotificaNuovo.BackColor = System.Drawing.Color.Transparent;
            chkNotificaNuovo.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            chkNotificaNuovo.Location = new System.Drawing.Point(12, 171);
            chkNotificaNuovo.Name = "chkNotificaNuovo";
            chkNotificaNuovo.Size = new System.Drawing.Size(179, 16);
            chkNotificaNuovo.TabIndex = 9;
            chkNotificaNuovo.Text = "Notifica inserimento documento";
            chkNotificaNuovo.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(chkNotificaNuovo_ToggleStateChanged);
            // 
            // radLabel3
            // 
            radLabel3.BackColor = System.Drawing.Color.Transparent;
            radLabel3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            radLabel3.Location = new System.Drawing.Point(12, 38);
            radLabel3.Name = "radLabel3";
            radLabel3.Size = new System.Drawing.Size(67, 16);
            radLabel3.TabIndex = 3;
            radLabel3.Text = "Destinatario";
            radLabel3.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            radLabel1.BackColor = System.Drawing.Color.Transparent;
            radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            radLabel1.Location = new System.Drawing.Point(12, 64);
            radLabel1.Name = "radLabel1";
            radLabel1.Size = new System.Drawing.Size(46, 16);
            radLabel1.TabIndex = 5;
            radLabel1.Text = "Oggetto";
            radLabel1.ThemeName = "ThemeBF";
            // 
            // ddlCategoria
            // 
            ddlCategoria.DropDownAnimationEnabled = true;
            ddlCategoria.Location = new System.Drawing.Point(84, 16);
            ddlCategoria.Name = "ddlCategoria";
            ddlCategoria.ShowImageInEditorArea = true;
            ddlCategoria.Size = new System.Drawing.Size(355, 16);
            ddlCategoria.TabIndex = 2;
            ddlCategoria.ThemeName = "ThemeBF";
            ddlCategoria.SelectedIndexChanged += new PositionChangedEventHandler(ddlCategoria_SelectedIndexChanged);
            // 
            // txtTestEmail
            // 
            txtTestEmail.Location = new System.Drawing.Point(85, 90);
            txtTestEmail.Multiline = true;
            txtTestEmail.Name = "txtTestEmail";
            txtTestEmail.ReadOnly = true;
            txtTestEmail.RootElement.StretchVertically = true;
            txtTestEmail.Size = new System.Drawing.Size(356, 75);
            txtTestEmail.TabIndex = 8;
            txtTestEmail.TabStop = false;
            txtTestEmail.ThemeName = "ThemeBF";
            // 
            // lblCodice
            // 
            lblCodice.BackColor = System.Drawing.Color.Transparent;
            lblCodice.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            lblCodice.Location = new System.Drawing.Point(12, 16);
            lblCodice.Name = "lblCodice";
            lblCodice.Size = new System.Drawing.Size(55, 16);
            lblCodice.TabIndex = 1;
            lblCodice.Text = "Categoria";
            lblCodice.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            radLabel2.BackColor = System.Drawing.Color.Transparent;
            radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            radLabel2.Location = new System.Drawing.Point(12, 90);
            radLabel2.Name = "radLabel2";
            radLabel2.Size = new System.Drawing.Size(38, 16);
            radLabel2.TabIndex = 7;
            radLabel2.Text = "E-mail";
            radLabel2.ThemeName = "ThemeBF";
            // 
            // txtOggetto
            // 
            txtOggetto.Location = new System.Drawing.Point(84, 64);
            txtOggetto.Name = "txtOggetto";
            txtOggetto.ReadOnly = true;
            txtOggetto.Size = new System.Drawing.Size(356, 20);
            txtOggetto.TabIndex = 6;
            txtOggetto.TabStop = false;
            txtOggetto.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            splitPanel3.Controls.Add(grd);
            splitPanel3.Location = new System.Drawing.Point(0, 233);
            splitPanel3.Name = "splitPanel3";
            splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            splitPanel3.Size = new System.Drawing.Size(692, 233);
            splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 1F);
            splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 1413);
            splitPanel3.TabIndex = 2;
            splitPanel3.TabStop = false;
            splitPanel3.Text = "splitPanel3";
            // 
            // grd
            // 
            grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            grd.Dock = System.Windows.Forms.DockStyle.Fill;
            grd.Location = new System.Drawing.Point(0, 0);
            grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            grd.MasterTemplate.AllowDeleteRow = false;
            grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            colCodiceDitta.FieldName = "CodiceDitta";
            colCodiceDitta.HeaderText = "Codice Ditta";
            colCodiceDitta.IsAutoGenerated = true;
            colCodiceDitta.IsVisible = false;
            colCodiceDitta.Name = "CodiceDitta";
            colCodiceDitta.Width = 48;
            colCodScheda.DataType = typeof(int?);
            colCodScheda.FieldName = "CodScheda";
            colCodScheda.HeaderText = "Codice Scheda";
            colCodScheda.IsAutoGenerated = true;
            colCodScheda.IsVisible = false;
            colCodScheda.Name = "CodScheda";
            colCodScheda.Width = 48;
            colProgressivo.DataType = typeof(int?);
            colProgressivo.FieldName = "Progressivo";
            colProgressivo.HeaderText = "Progressivo";
            colProgressivo.IsAutoGenerated = true;
            colProgressivo.IsVisible = false;
            colProgressivo.Name = "Progressivo";
            colProgressivo.Width = 48;
            colCampo.DisplayMember = null;
            colCampo.HeaderText = "Campo";
            colCampo.Name = "Campo";
            colCampo.ValueMember = null;
            colCampo.Width = 181;
            colValoreCampo.FieldName = "ValoreCampo";
            colValoreCampo.HeaderText = "Valore Campo";
            colValoreCampo.IsAutoGenerated = true;
            colValoreCampo.Name = "ValoreCampo";
            colValoreCampo.Width = 126;
            colTestoOggetto.FieldName = "TestoOggetto";
            colTestoOggetto.HeaderText = "Testo Oggetto";
            colTestoOggetto.IsAutoGenerated = true;
            colTestoOggetto.Name = "TestoOggetto";
            colTestoOggetto.Width = 126;
            colTestoEmail.FieldName = "TestoEmail";
            colTestoEmail.HeaderText = "Testo Email";
            colTestoEmail.IsAutoGenerated = true;
            colTestoEmail.Name = "TestoEmail";
            colTestoEmail.Width = 126;
            colIndirizziEmail.FieldName = "indirizziEmail";
            colIndirizziEmail.HeaderText = "Indirizzi E-mail";
            colIndirizziEmail.IsAutoGenerated = true;
            colIndirizziEmail.Name = "indirizziEmail";
            colIndirizziEmail.Width = 116;
            grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            colCodiceDitta,
            colCodScheda,
            colProgressivo,
            colCampo,
            colValoreCampo,
            colTestoOggetto,
            colTestoEmail,
            colIndirizziEmail});
            grd.MasterTemplate.EnableAlternatingRowColor = true;
            grd.MasterTemplate.EnableGrouping = false;
            grd.MasterTemplate.MultiSelect = true;
            grd.MasterTemplate.ShowHeaderCellButtons = true;
            grd.Name = "grd";
            grd.ShowHeaderCellButtons = true;
            grd.Size = new System.Drawing.Size(692, 233);
            grd.TabIndex = 10;
            grd.ThemeName = "ThemeBF";
            // 
            // clsCampiNotificheBindingSource
            // 
            clsCampiNotificheBindingSource.DataSource = typeof(ClsCampiNotifiche);
            // 
            // frmCampiNotifiche
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(692, 466);
            Controls.Add(radSplitContainer1);
            Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            Name = "frmCampiNotifiche";
            RootElement.ApplyShapeToControl = true;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "NOTIFICHE CAMPI";
            ThemeName = "ThemeBF";
            FormClosed += new System.Windows.Forms.FormClosedEventHandler(frmCampiNotifiche_FormClosed);
            Load += new System.EventHandler(frmCampiNotifiche_Load);
            ((System.ComponentModel.ISupportInitialize)radSplitContainer1).EndInit();
            radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)splitPanel1).EndInit();
            splitPanel1.ResumeLayout(false);
            splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)radMenu).EndInit();
            ((System.ComponentModel.ISupportInitialize)splitPanel2).EndInit();
            splitPanel2.ResumeLayout(false);
            splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)txtIndirizzoEmail).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkNotificaNuovo).EndInit();
            ((System.ComponentModel.ISupportInitialize)radLabel3).EndInit();
            ((System.ComponentModel.ISupportInitialize)radLabel1).EndInit();
            ((System.ComponentModel.ISupportInitialize)ddlCategoria).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtTestEmail).EndInit();
            ((System.ComponentModel.ISupportInitialize)lblCodice).EndInit();
            ((System.ComponentModel.ISupportInitialize)radLabel2).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtOggetto).EndInit();
            ((System.ComponentModel.ISupportInitialize)splitPanel3).EndInit();
            splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)grd.MasterTemplate).EndInit();
            ((System.ComponentModel.ISupportInitialize)grd).EndInit();
            ((System.ComponentModel.ISupportInitialize)clsCampiNotificheBindingSource).EndInit();
            ((System.ComponentModel.ISupportInitialize)this).EndInit();
            ResumeLayout(false);
        }

        #endregion
    }
}
