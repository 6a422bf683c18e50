/*
 * Lists the notifications linked to one console record, lets the user tick rows, and opens or
 * deletes the documents behind the ticked rows. The constructor stores the record and places a
 * checkbox in the command bar; toggling it reloads the list with or without obsolete
 * notifications. `LoadGriglia` fetches the notifications and binds them to the grid as
 * `notificheColl`. The view and delete actions then read the `Selezionata` flag from the items of
 * that same collection, so they depend on the grid writing cell ticks back to the bound objects.
 * Viewing groups the record keys by category code after a permission check. Deleting keeps only
 * rows the user may delete, asks for confirmation, then deletes and reloads. The window size is
 * saved per login on close and restored on load.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Telerik.WinControls.UI;
using Utility;
using System.Linq;

namespace TelerikWinFormGriglie
{
    public class frm_FE_Notifiche : TelerikBase
    {
        /// <summary>
        /// Passed to `GetChiamante` together with `NomeMetodo` to label where a reported error came
        /// from.
        /// </summary>
        private const string NomeClasse = "frm_FE_Notifiche";
        /// <summary>
        /// Set once by the constructor. `LoadGriglia` does nothing while this, or its `ID_Record`,
        /// is null.
        /// </summary>
        ClsFE_Consolle ConsolleCorrente;
        /// <summary>
        /// Replaced on each `LoadGriglia` call, and used both as the grid's `DataSource` and as the
        /// list walked by the selection and delete methods.
        /// </summary>
        ClsFE_Consolle_Notifiche_Collection notificheColl;
        private System.ComponentModel.IContainer components;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        public RadGridView grdConsolle_Notifiche;
        private CommandBarRowElement commandBarRowElement1;
        private CommandBarStripElement commandBarStripElement1;
        private CommandBarButton btnSelectAll;
        private CommandBarButton btnDeselezionaTutti;
        private CommandBarButton btnVisualizza;
        private CommandBarButton btnChiudi;
        private RadCommandBar radCommandBar1;
        private CommandBarButton btnDelete;
        /// <summary>
        /// The constructor puts a `RadCheckBoxElement` into this host item. `LoadGriglia` casts
        /// `HostedItem` back to that type, so the constructor must set it before any load.
        /// </summary>
        private CommandBarHostItem chkViewObsolete;
        /// <summary>
        /// Reads and writes the window size per login, under the key `FORM_FE_CONSOLLE_NOTIFICHE`.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Costruttore form
        /// </summary>
        /// <param name="_ConsolleCorrente"></param>
        public frm_FE_Notifiche(ClsFE_Consolle _ConsolleCorrente) : base()
        {
            NomeMetodo = "frm_FE_Consolle";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Must run first: it creates `chkViewObsolete`, whose text is copied into the new
                // checkbox below.
                InitializeComponent();
                ConsolleCorrente = _ConsolleCorrente;

                var chkElement = new RadCheckBoxElement();
                chkElement.Text = this.chkViewObsolete.Text;
                // The box is unchecked before the handler is attached, so building the form
                // triggers no reload.
                chkElement.Checked = false;
                chkElement.ToggleStateChanged += new StateChangedEventHandler(Ch_ToggleStateChanged);
                chkViewObsolete.HostedItem = chkElement;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Reloads from the data source on every toggle so the obsolete filter takes effect.
        /// </summary>
        private void Ch_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            LoadGriglia();
        }

        /// <summary>
        /// Al caricamento del form mi sposto se necessario
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frm_FE_Notifiche_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The grid is filled before the size is restored. If the record or its id is null,
                // it stays empty.
                LoadGriglia();

                // Non-administrators cannot start a deletion at all. For administrators, the
                // permission for each document is still checked in `GetListaSelezionatiForDelete`.
                if (!ClsFramework.IsAmministratore)
                    btnDelete.Enabled = false;

                int WIDTH;
                int HEIGHT;
                // The size is applied only when an entry was saved before, by the FormClosed
                // handler under the same key.
                if (rec.GetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_NOTIFICHE", out WIDTH, out HEIGHT))
                {
                    this.Width = WIDTH;
                    this.Height = HEIGHT;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void SetColorRighe(RadGridView grid)
        {
        }

        private void LoadGriglia()
        {
            // Without a record, or a record id, there is nothing to query, and the grid keeps its
            // previous contents.
            if (ConsolleCorrente == null)
                return;
            if (ConsolleCorrente.ID_Record == null)
                return;

            // Maps each enum value's number to its name. For example, a member whose value is 2
            // becomes key 2 with its name as text. The designer sets `ValueMember` to "Key" and
            // `DisplayMember` to "Value" on both combo columns, so a stored numeric `TipoSDI` or
            // `TipoPec` is shown as that name. `ToDictionary` throws if two members share a
            // number.
            Dictionary<int, string> elencoTipoSDI = Enum.GetValues(typeof(ZalvoLia.DatiNotificheSdi.TipoNotifica))
                .Cast<ZalvoLia.DatiNotificheSdi.TipoNotifica>().ToDictionary(t => (int)t, t => t.ToString());

            Dictionary<int, string> elencoTipoPec = Enum.GetValues(typeof(ZalvoLia.DatiNotificaPec.TipoAvviso))
                .Cast<ZalvoLia.DatiNotificaPec.TipoAvviso>().ToDictionary(t => (int)t, t => t.ToString());
            // Looked up by the column `Name` set in the designer, so renaming the column there
            // breaks this cast. Width and wrapping are reapplied on every reload.
            GridViewComboBoxColumn ddlTipoPec = (GridViewComboBoxColumn)grdConsolle_Notifiche.Columns["ddlTipoPec"];
            ddlTipoPec.Width = 200;
            ddlTipoPec.WrapText = true;
            ddlTipoPec.DataSource = elencoTipoPec;

            GridViewComboBoxColumn ddlTipoSDI = (GridViewComboBoxColumn)grdConsolle_Notifiche.Columns["ddlTipoSDI"];
            ddlTipoSDI.Width = 200;
            ddlTipoSDI.WrapText = true;
            ddlTipoSDI.DataSource = elencoTipoSDI;

            // Reads the hosted checkbox each time, so the current tick decides whether obsolete
            // notifications are fetched.
            bool bShowObsoleta = false;
            if (((RadCheckBoxElement)chkViewObsolete.HostedItem).Checked)
                bShowObsoleta = true;

            // The cast to `int` relies on the null check of `ID_Record` above.
            notificheColl = ClsFE_Consolle_Notifiche.GetByIdRecord((int)ConsolleCorrente.ID_Record, bShowObsoleta);
            // Rebinding swaps in the new collection, so any later selection or delete works on
            // these freshly fetched items.
            grdConsolle_Notifiche.DataSource = notificheColl;
        }

        private void frm_FE_Notifiche_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Saves the size under the key read in the load handler. A failure here is reported as
            // non-blocking.
            NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //salvo dimensioni
                rec.SetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_NOTIFICHE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NonBloccante);
            }
        }
        /// <summary>
        /// Builds the category-to-keys map. If it is empty, the user is told to select a row;
        /// otherwise the viewer is opened as a modal dialog. A form shown with `ShowDialog` is not
        /// disposed when closed, hence the explicit `Dispose` after it returns.
        /// </summary>
        private void btnVisualizza_Click(object sender, EventArgs e)
        {
            try
            {
                var dic = GetListaSelezionati();
                if (dic.Count > 0)
                {
                    frm_Visualizzatore Visualizzatore = new frm_Visualizzatore(dic, true);
                    Visualizzatore.WindowState = FormWindowState.Normal;
                    Visualizzatore.ShowDialog();
                    Visualizzatore.Dispose();
                }
                else
                {
                    string msg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SelezionaRigaErrore);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg, ClsStrutture.enumTipoErrore.Bloccante);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.GenericoErrore, ClsStrutture.enumTipoErrore.Bloccante, ex.ToString());
            }
        }

        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(true);
        }

        private void btnDeselezionaTutti_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(false);
        }

        /// <summary>
        /// Writes the value into the `Selezionata` cell of every row, and the binding carries it to
        /// each notification. Any exception is ignored, so rows before a failing one keep the new
        /// value.
        /// </summary>
        private void cambiaSeleziona(bool bSelezione)
        {
            try
            {
                for (int i = 0; i < grdConsolle_Notifiche.Rows.Count; i++)
                    grdConsolle_Notifiche.Rows[i].Cells["Selezionata"].Value = bSelezione;
            }
            catch (Exception)
            { }
        }

        /// <summary>
        /// Groups the record keys of ticked notifications by category code. A notification is taken
        /// only when both codes are set and its permission is anything but `nessunAccesso`. For
        /// example, ticked rows (5,10), (5,11) and (7,2) give {5: [10, 11], 7: [2]}; the same pair
        /// ticked twice appears twice in its list.
        /// </summary>
        private Dictionary<int, List<int>> GetListaSelezionati()
        {
            try
            {
                Dictionary<int, List<int>> dicRet = new Dictionary<int, List<int>>();

                foreach (ClsFE_Consolle_Notifiche notifica in notificheColl)
                {
                    if (notifica.Selezionata)
                    {
                        if (notifica.CodiceCategoria != null)
                        {
                            if (notifica.ChiaveRecordCategoria != null)
                            {
                                if (ClsDocumento.GetPermessoDocumento((int)notifica.CodiceCategoria, (int)notifica.ChiaveRecordCategoria) != ClsStrutture.enumPermessi.nessunAccesso)
                                {
                                    //verifico se categoria già presente 
                                    bool bCategoriaPresente = false;
                                    // Walks all entries to find the key. Calling `Add` on a key
                                    // that is already present would throw, so the flag decides
                                    // between appending to the existing list and adding a new
                                    // entry.
                                    foreach (var chiaveValore in dicRet)
                                    {
                                        if (chiaveValore.Key == notifica.CodiceCategoria)
                                        {
                                            bCategoriaPresente = true;
                                            chiaveValore.Value.Add((int)notifica.ChiaveRecordCategoria);
                                        }
                                    }
                                    if (!bCategoriaPresente)
                                    {
                                        List<int> valori = new List<int>();
                                        valori.Add((int)notifica.ChiaveRecordCategoria);
                                        dicRet.Add((int)notifica.CodiceCategoria, valori);
                                    }
                                }
                            }
                        }
                    }
                }

                // Falls back to the current row whenever the loop collected nothing, which
                // includes the case where rows were ticked but none passed the checks above.
                if (dicRet.Count == 0 && grdConsolle_Notifiche.CurrentRow != null)
                {
                    //aggiungi la riga corrente
                    ClsFE_Consolle_Notifiche notifica = (ClsFE_Consolle_Notifiche)grdConsolle_Notifiche.CurrentRow.DataBoundItem;
                    if (notifica != null && notifica.CodiceCategoria != null)
                    {
                        if (notifica.ChiaveRecordCategoria != null)
                        {
                            List<int> valori = new List<int>();
                            valori.Add((int)notifica.ChiaveRecordCategoria);
                            dicRet.Add((int)notifica.CodiceCategoria, valori);
                        }
                    }
                }

                return dicRet;
            }
            catch (Exception ex)
            {
                // Returns an empty map, so `btnVisualizza_Click` also shows its select-a-row
                // message after this error.
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.GenericoErroreSelezione, ClsStrutture.enumTipoErrore.Bloccante, ex.ToString());
                return new Dictionary<int, List<int>>();
            }
        }

        /// <summary>
        /// Only the tick column can be edited. An edit starting in any other column is cancelled.
        /// </summary>
        private void grdConsolle_Notifiche_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "Selezionata")
                e.Cancel = true;
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Returns the documents behind ticked rows whose permission is exactly `Cancellazione`.
        /// Every other ticked row is unticked here, so the delete loop in `btnDelete_Click`, which
        /// goes by `Selezionata`, acts only on the rows kept. There are three outcomes: a list of
        /// documents; null after the message has already been shown when none qualify; or an empty
        /// list after an exception.
        /// </summary>
        private List<Documento> GetListaSelezionatiForDelete()
        {
            try
            {
                List<Documento> docs = new List<Documento>();
                foreach (ClsFE_Consolle_Notifiche notifica in notificheColl)
                {
                    if (notifica.Selezionata)
                    {
                        if (notifica.CodiceCategoria != null)
                        {
                            if (notifica.ChiaveRecordCategoria != null)
                            {
                                if (ClsDocumento.GetPermessoDocumento((int)notifica.CodiceCategoria, (int)notifica.ChiaveRecordCategoria) == ClsStrutture.enumPermessi.Cancellazione)
                                {
                                    docs.Add(new Documento((int)notifica.CodiceCategoria, (int)notifica.ChiaveRecordCategoria));
                                }
                                else
                                {
                                    notifica.Selezionata = false;
                                }
                            }
                            else
                                notifica.Selezionata = false;
                        }
                        else
                            notifica.Selezionata = false;
                    }
                }
                // Null tells the caller the user has already been informed. The caller returns
                // without asking anything.
                if (docs.Count == 0)
                {
                    string msg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SelezionaDocErrore);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg, ClsStrutture.enumTipoErrore.Bloccante);
                    return null;
                }
                return docs;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.GenericoErrore, ClsStrutture.enumTipoErrore.Bloccante, ex.ToString());
                return new List<Documento>();
            }
        }

        /// <summary>
        /// Handles each result of `GetListaSelezionatiForDelete` in turn. Null stops at once. An
        /// empty list (the exception path) shows the select-a-row message. Otherwise it asks for
        /// confirmation showing the count, deletes each still-ticked notification, and reloads.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                List<Documento> docs = GetListaSelezionatiForDelete();
                if (docs == null)
                {
                    return;
                }
                if (docs.Count > 0)
                {
                    // The number of documents is passed as the message argument. For example,
                    // three qualifying rows show "3" in the question.
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.Message2, new string[] { docs.Count.ToString() }) != ClsGestioneMessaggi.DialogResultBF.Yes)
                        return;

                    string msg = "";
                    bool ok = true;
                    // Keeps going after a failed delete. The message text from each failure is
                    // appended to `msg`, and all of it is reported once after the loop.
                    foreach (ClsFE_Consolle_Notifiche notifica in notificheColl)
                    {
                        if (notifica.Selezionata)
                        {
                            string _msg = "";
                            if (!notifica.Delete(ref _msg))
                            {
                                msg += _msg;
                                ok = false;
                            }
                        }
                    }
                    if (!ok)
                        ClsGestioneMessaggi.GeneraErrore("", null, clsErrori.enumTipoErrore.GenericoErrore626, ClsStrutture.enumTipoErrore.NonBloccante, msg);

                    // Reloads even after partial failures, so the grid shows which notifications
                    // are left.
                    LoadGriglia();
                }
                else
                {
                    string msg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SelezionaRigaErrore);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg, ClsStrutture.enumTipoErrore.Bloccante);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.GenericoErrore, ClsStrutture.enumTipoErrore.Bloccante, ex.ToString());
            }

        }

        protected override void Dispose(bool disposing)
        {
            // `components` may be null when the designer added no components that need it, hence
            // the check before disposing.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a command bar on top and a grid filling the lower split panel. The
        /// column names `Selezionata`, `ddlTipoPec` and `ddlTipoSDI` are looked up by string in the
        /// code above, so renaming them here breaks those lookups. The grid allows no new rows, has
        /// filtering enabled with the filter row hidden, and sends `CellBeginEdit` to the handler
        /// that limits editing to the tick column.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_Notifiche));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdConsolle_Notifiche = new Telerik.WinControls.UI.RadGridView();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSelectAll = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDeselezionaTutti = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisualizza = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDelete = new Telerik.WinControls.UI.CommandBarButton();
            this.chkViewObsolete = new Telerik.WinControls.UI.CommandBarHostItem();
            this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
            this.radCommandBar1 = new Telerik.WinControls.UI.RadCommandBar();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 366);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(692, 28);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 28);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 28);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdConsolle_Notifiche);
            this.splitPanel2.Location = new System.Drawing.Point(0, 31);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 335);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdConsolle_Notifiche
            // 
            this.grdConsolle_Notifiche.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            this.grdConsolle_Notifiche.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdConsolle_Notifiche.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdConsolle_Notifiche.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdConsolle_Notifiche.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdConsolle_Notifiche.MasterTemplate.AllowAddNewRow = false;
            this.grdConsolle_Notifiche.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewCheckBoxColumn1.FieldName = "Selezionata";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "Selezionata";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Selezionata";
            gridViewCheckBoxColumn1.Width = 77;
            gridViewTextBoxColumn1.FieldName = "Tipo";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Tipo";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "Tipo";
            gridViewTextBoxColumn1.Width = 73;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "DataArrivoMail";
            gridViewDateTimeColumn1.FormatString = "";
            gridViewDateTimeColumn1.HeaderText = "DataArrivoMail";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "DataArrivoMail";
            gridViewDateTimeColumn1.Width = 73;
            gridViewTextBoxColumn2.FieldName = "FileXml";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "FileXml";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "FileXml";
            gridViewTextBoxColumn2.Width = 73;
            gridViewComboBoxColumn1.DisplayMember = "Value";
            gridViewComboBoxColumn1.FieldName = "TipoPec";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Tipo Pec ";
            gridViewComboBoxColumn1.Name = "ddlTipoPec";
            gridViewComboBoxColumn1.ValueMember = "Key";
            gridViewComboBoxColumn1.Width = 36;
            gridViewTextBoxColumn3.FieldName = "Oggetto";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "Oggetto";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "Oggetto";
            gridViewTextBoxColumn3.Width = 73;
            gridViewComboBoxColumn2.DisplayMember = "Value";
            gridViewComboBoxColumn2.FieldName = "TipoSDI";
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Tipo SDI";
            gridViewComboBoxColumn2.Name = "ddlTipoSDI";
            gridViewComboBoxColumn2.ValueMember = "Key";
            gridViewComboBoxColumn2.Width = 32;
            gridViewTextBoxColumn4.FieldName = "Errori";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "Errori";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "Errori";
            gridViewTextBoxColumn4.Width = 73;
            gridViewTextBoxColumn5.FieldName = "Descrizione";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "Descrizione";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "Descrizione";
            gridViewTextBoxColumn5.Width = 73;
            gridViewTextBoxColumn6.FieldName = "U_IdNotifica";
            gridViewTextBoxColumn6.FormatString = "";
            gridViewTextBoxColumn6.HeaderText = "U_IdNotifica";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "U_IdNotifica";
            gridViewTextBoxColumn6.Width = 71;
            gridViewCheckBoxColumn2.FieldName = "Obsoleta";
            gridViewCheckBoxColumn2.HeaderText = "Obsoleta";
            gridViewCheckBoxColumn2.Name = "Obsoleta";
            gridViewCheckBoxColumn2.Width = 27;
            this.grdConsolle_Notifiche.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewTextBoxColumn1,
            gridViewDateTimeColumn1,
            gridViewTextBoxColumn2,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn3,
            gridViewComboBoxColumn2,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewCheckBoxColumn2});
            this.grdConsolle_Notifiche.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdConsolle_Notifiche.MasterTemplate.EnableFiltering = true;
            this.grdConsolle_Notifiche.MasterTemplate.ShowFilteringRow = false;
            this.grdConsolle_Notifiche.MasterTemplate.ShowGroupedColumns = true;
            this.grdConsolle_Notifiche.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdConsolle_Notifiche.Name = "grdConsolle_Notifiche";
            this.grdConsolle_Notifiche.ShowHeaderCellButtons = true;
            this.grdConsolle_Notifiche.Size = new System.Drawing.Size(692, 335);
            this.grdConsolle_Notifiche.TabIndex = 6;
            this.grdConsolle_Notifiche.ThemeName = "ThemeBF";
            this.grdConsolle_Notifiche.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdConsolle_Notifiche_CellBeginEdit);
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.DisplayName = null;
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement1});
            this.commandBarRowElement1.Text = "";
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
            // 
            // 
            // 
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSelectAll,
            this.btnDeselezionaTutti,
            this.btnVisualizza,
            this.btnDelete,
            this.chkViewObsolete,
            this.btnChiudi});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.AccessibleDescription = "Seleziona tutti";
            this.btnSelectAll.AccessibleName = "Seleziona tutti";
            this.btnSelectAll.DisplayName = "commandBarButton1";
            this.btnSelectAll.Image = ((System.Drawing.Image)(resources.GetObject("btnSelectAll.Image")));
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.Text = "Seleziona tutti";
            this.btnSelectAll.ToolTipText = "Seleziona tutti";
            this.btnSelectAll.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // btnDeselezionaTutti
            // 
            this.btnDeselezionaTutti.AccessibleDescription = "Deseleziona Tutti";
            this.btnDeselezionaTutti.AccessibleName = "Deseleziona Tutti";
            this.btnDeselezionaTutti.DisplayName = "commandBarButton1";
            this.btnDeselezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("btnDeselezionaTutti.Image")));
            this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
            this.btnDeselezionaTutti.Text = "Deseleziona Tutti";
            this.btnDeselezionaTutti.ToolTipText = "Deseleziona Tutti";
            this.btnDeselezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
            // 
            // btnVisualizza
            // 
            this.btnVisualizza.AccessibleDescription = "Visualizza";
            this.btnVisualizza.AccessibleName = "Visualizza";
            this.btnVisualizza.DisplayName = "Visualizza";
            this.btnVisualizza.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizza.Image")));
            this.btnVisualizza.Name = "btnVisualizza";
            this.btnVisualizza.Text = "Visualizza";
            this.btnVisualizza.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizza.ToolTipText = "Visualizza";
            this.btnVisualizza.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizza.Click += new System.EventHandler(this.btnVisualizza_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.AccessibleDescription = "Cancella";
            this.btnDelete.AccessibleName = "Cancella";
            this.btnDelete.DisplayName = "commandBarButton1";
            this.btnDelete.Image = global::TelerikWinFormGriglie.Properties.Resources.EliminaRighe_rollOver_;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Text = "commandBarButton1";
            this.btnDelete.ToolTipText = "Cancella";
            this.btnDelete.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // chkViewObsolete
            // 
            this.chkViewObsolete.AccessibleDescription = "chkViewObsolete";
            this.chkViewObsolete.AccessibleName = "chkViewObsolete";
            this.chkViewObsolete.DisplayName = "chkViewObsolete";
            this.chkViewObsolete.Name = "chkViewObsolete";
            this.chkViewObsolete.Text = "Visualizza Obsolete";
            this.chkViewObsolete.ToolTipText = "Visualizza anche le obsolete";
            this.chkViewObsolete.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnChiudi
            // 
            this.btnChiudi.AccessibleDescription = "Chiudi";
            this.btnChiudi.AccessibleName = "Chiudi";
            this.btnChiudi.DisplayName = "Chiudi";
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radCommandBar1
            // 
            this.radCommandBar1.AutoSize = true;
            this.radCommandBar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radCommandBar1.Location = new System.Drawing.Point(0, 0);
            this.radCommandBar1.Name = "radCommandBar1";
            this.radCommandBar1.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1});
            this.radCommandBar1.Size = new System.Drawing.Size(692, 33);
            this.radCommandBar1.TabIndex = 7;
            this.radCommandBar1.Text = "radCommandBar1";
            // 
            // frm_FE_Notifiche
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 366);
            this.Controls.Add(this.radCommandBar1);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_FE_Notifiche";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "FATTURE ELETTRONICHE NOTIFICHE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_Notifiche_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_Notifiche_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle_Notifiche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
