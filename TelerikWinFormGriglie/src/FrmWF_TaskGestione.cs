/*
 * Lets the user view and edit workflow tasks, each with its detail fields and a grid of categories
 * carrying an obligatory flag. Load creates a clsWF_MManage, restores the saved window size, binds
 * the combos and detail controls to bCorpo and bCorpoCateg, then calls Status(0) for read mode.
 * Picking a task in cbTask, or the Modifica menu item, goes through VisualizzaTask to
 * btnModifica_Click, which opens the task with ApriTask and switches to edit mode with Status(1).
 * Save and delete both go through SalvaTask and then reload the task list while bLoadForm is set.
 * Exit, new and restore ask before dropping pending changes, which are tracked by the manager's
 * isNew and isChange flags.
 */
using static GestoreMessaggi.ClsGestioneMessaggi;
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI.Export;
using UtilityInterfaccia;
using Telerik.WinControls.UI.Data;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_TaskGestione : TelerikBase
    {

        /// <summary>
        /// Keeps the window size per login under the key "FORM_WF_TASK": it is read in Load and
        /// written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        private ClsMetadato metadatoNull = new ClsMetadato();

        /// <summary>
        /// True while the form loads or while cbTask is rebound after a save or delete.
        /// VisualizzaTask and btnModifica_Click return early while it is set, so selection events
        /// raised by binding do not open a task.
        /// </summary>
        private bool bLoadForm;

        /// <summary>
        /// An exception from InitializeComponent is passed to GeneraErrore as Grave and is not
        /// rethrown, so the form can still be built with its controls only partly set up.
        /// </summary>
        public FrmWF_TaskGestione()
        {
            NomeMetodo = "Frm_Categorie";
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        private const string NomeClasse = "Frm_WF_TaskGestione";

        /// <summary>
        /// Holds the task collection ocol_Corpo and the isNew and isChange flags that every handler
        /// checks. It is created in Load and set to null on close.
        /// </summary>
        clsWF_MManage m_WF_MManage;

        /// <summary>
        /// The manager must exist and be initialised before InitDataControl, which fills every list
        /// from it. Status(0) runs while bLoadForm is still true, so selecting index 0 there does
        /// not open a task.
        /// </summary>
        private void FrmWF_TaskGestione_Load(object sender, EventArgs e)
        {
            bLoadForm = true;
            NomeMetodo = "Frm_Categorie_Load";
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                m_WF_MManage = new clsWF_MManage();
                m_WF_MManage.Init();

                int iWidth, iHeight;

                // GetRecent returns false when no size is stored for this login. The form then
                // keeps its designer size of 492x546 and is not re-centred.
                bool bTrov = rec.GetRecent(ClsFramework.Login, "FORM_WF_TASK", out iWidth, out iHeight);
                if (bTrov)
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }

                InitDataControl();

                Status(0);
                bLoadForm = false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Stores the current size so that the next Load can restore it. This path does not prompt
        /// about unsaved changes; only btnEsci does.
        /// </summary>
        private void FrmWF_TaskGestione_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_Categorie_FormClosed";
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                m_WF_MManage = null;
                rec.SetRecent(ClsFramework.Login, "FORM_WF_TASK", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Reinitialises the manager before opening, so each open starts from a reset state. If the
        /// manager is null it is recreated here.
        /// </summary>
        private void btnModifica_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnModificaCategoria_Click";
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bLoadForm)
                    return;

                if (m_WF_MManage == null)
                {
                    m_WF_MManage = new clsWF_MManage();
                }

                m_WF_MManage.Init();

                // Convert.ToInt32 turns a null SelectedValue into 0, and the && stops the (int)
                // cast from running in that case. A value of 0 means no task is selected.
                if ((Convert.ToInt32(cbTask.SelectedValue) != 0)
                    && m_WF_MManage.ApriTask((int)cbTask.SelectedValue))
                {
                    Status(1);
                    bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                    // Reads element 0, so a true result from ApriTask is taken to mean that
                    // ocol_Corpo holds at least one element.
                    bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat; 
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaModifica_Click";
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);

            // Moves focus off the editing control so that its value is validated and written to
            // bCorpo before the flags are checked.
            radMenuMetadato.Focus();

            // With nothing new and nothing changed, the form simply returns to read mode without
            // asking.
            if (!m_WF_MManage.isNew && !m_WF_MManage.isChange)
            {
                Status(0);
                return;
            }

            // Answering No leaves the form in edit mode with the edits kept.
            if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Salva, MessageBoxButtonsBF.SiNo) == DialogResultBF.Si)
            {
                // aggiorna il task
                if (m_WF_MManage.SalvaTask(false))
                {
                    // bLoadForm is raised while cbTask is rebound, so the selection change caused
                    // by the new DataSource does not open a task.
                    this.bLoadForm = true;
                    BindingModelli.DataSource = m_WF_MManage.GetAllWF_Task();
                    this.cbTask.DataSource = BindingModelli;
                    bLoadForm = false;

                    Status(0);
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, clsErrori.enumTipoErrore.NessunaModificaEffettuata, ClsStrutture.enumTipoErrore.Bloccante);
                }
            }
        }

        /// <summary>
        /// Any value of i other than 0 selects edit mode. Mode 0 resets the manager, disables and
        /// hides the detail area, and unlocks cbTask. Edit mode does the reverse and locks cbTask,
        /// so the task cannot be switched in the middle of an edit.
        /// </summary>
        private void Status(int i)
        {
            if (i == 0)
            {
                m_WF_MManage.Init();

                this.txtNome.Enabled = false;
                this.txtDescAtt.Enabled = false;
                this.txtMail.Enabled = false;
                this.cbGruppoUtenti.Enabled = false;
                this.cbTipoMail.Enabled = false;
                this.txtGGStima.Enabled = false;
                this.ckChiusura.Enabled = false;
                this.ckAggArticoloDocFull.Enabled = false;
                this.ckAbilAnnullRiapertTask.Enabled = false;
                this.ckAbilitaNote.Enabled = false;

                this.gridCorpoCatego.Enabled = false;
                this.radMenuCategorieCampo.Enabled = false;

                lbNome.Enabled = false;
                lbDescAtt.Enabled = false;
                lbMail.Enabled = false;
                lbGruppo.Enabled = false;
                lbGGStima.Enabled = false;
                groupDettaglio.Visible = false;

                this.cbTask.Enabled = true;
                // When the index really changes, this raises SelectedIndexChanged and so reaches
                // VisualizzaTask. Whether a task then opens depends on bLoadForm.
                cbTask.SelectedIndex = 0;
            }
            else
            {
                this.txtNome.Enabled = true;
                this.txtDescAtt.Enabled = true;
                this.txtMail.Enabled = true;
                this.cbGruppoUtenti.Enabled = true;
                this.txtGGStima.Enabled = true;
                this.cbTipoMail.Enabled = true;
                this.ckChiusura.Enabled = true;
                this.ckAggArticoloDocFull.Enabled = true;
                this.ckAbilAnnullRiapertTask.Enabled = true;
                this.ckAbilitaNote.Enabled = true;

                this.gridCorpoCatego.Enabled = true;
                this.radMenuCategorieCampo.Enabled = true;

                lbNome.Enabled = true;
                lbDescAtt.Enabled = true;
                lbMail.Enabled = true;
                lbGruppo.Enabled = true;
                lbGGStima.Enabled = true;
                groupDettaglio.Visible = true;

                this.cbTask.Enabled = false;
            }
        }

        /// <summary>
        /// The category source stays empty until a task is opened. The grid is bound to
        /// bCorpoCateg, so later DataSource swaps on bCorpoCateg show up in it.
        /// </summary>
        private void BindingDataControls()
        {
            bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
            bCorpoCateg.DataSource = null;

            gridCorpoCatego.DataSource = bCorpoCateg;
            gridCorpoCatego.Refresh();
        }

        /// <summary>
        /// Meant to run once from Load, because DataBindings.Add throws if the same control
        /// property is bound twice. A null task list stops the method early with a warning, and the
        /// detail controls then stay unbound.
        /// </summary>
        private void InitDataControl()
        {
            NomeMetodo = "LoadComboCategoria";
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                cbTipoMail.DisplayMember = "wfe_CodiceEmail";
                cbTipoMail.ValueMember = "wfe_CodiceEmail";
                cbTipoMail.DataSource = m_WF_MManage.GetAllWfEmail();

                cbGruppoUtenti.DisplayMember = "DescrizioneEstesa";
                cbGruppoUtenti.ValueMember = "CodGruppo";
                cbGruppoUtenti.DataSource = m_WF_MManage.GetAllGruppi();

                BindingModelli.DataSource = m_WF_MManage.GetAllWF_Task();
                if (BindingModelli.DataSource == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, clsErrori.enumTipoErrore.NoTasks, ClsStrutture.enumTipoErrore.Avviso);

                    return;
                }
                // cbTask shows the "nome" field and its SelectedValue is the "codice" field, which
                // btnModifica_Click and btnViibilita_Click read as an int.
                cbTask.DisplayMember = "nome";
                cbTask.ValueMember = "codice";
                cbTask.DataSource = BindingModelli;

                InitializeGridCorpoCat();

                BindingDataControls();

                // These simple bindings follow bCorpo.Current, so changing bCorpo.Position or
                // DataSource changes the task the fields show and edit.
                this.txtNome.DataBindings.Add("Text", bCorpo, "nome");
                this.txtDescAtt.DataBindings.Add("Text", bCorpo, "descrAtt");
                this.txtMail.DataBindings.Add("Text", bCorpo, "email");
                this.cbGruppoUtenti.DataBindings.Add("SelectedValue", bCorpo, "codGruppo");
                this.cbTipoMail.DataBindings.Add("SelectedValue", bCorpo, "wmc_CodiceEmail");
                this.txtGGStima.DataBindings.Add("Text", bCorpo, "ggStima");
                this.ckChiusura.DataBindings.Add("IsChecked", bCorpo, "flgChiusura");
                this.ckAggArticoloDocFull.DataBindings.Add("IsChecked", bCorpo, "flgDocuFull");
                this.ckAbilAnnullRiapertTask.DataBindings.Add("IsChecked", bCorpo, "flgCancPrevTask");
                this.ckAbilitaNote.DataBindings.Add("IsChecked", bCorpo, "flgAbiliNote");
                this.ckDisabilita.DataBindings.Add("IsChecked", bCorpo, "flgDistattivo");
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Builds the two category columns by hand while AutoGenerateColumns stays on. The combo
        /// column stores the category's Codice in CodiceTp and shows its Descrizione, taken from
        /// GetAllCategorie.
        /// </summary>
        private void InitializeGridCorpoCat()
        {
            GridViewDataColumn column = null;

            gridCorpoCatego.DataSource = null;
            gridCorpoCatego.ShowGroupPanel = false;
            gridCorpoCatego.EnableGrouping = false;
            gridCorpoCatego.MasterTemplate.AutoGenerateColumns = true;

            column = new GridViewComboBoxColumn();
            column.FieldName = "CodiceTp";
            (column as GridViewComboBoxColumn).DisplayMember = "Descrizione";
            (column as GridViewComboBoxColumn).ValueMember = "Codice";
            column.HeaderText = "Categoria";
            (column as GridViewComboBoxColumn).DataSource = m_WF_MManage.GetAllCategorie();
            column.Width = 220;

            this.gridCorpoCatego.Columns.Add(column);

            column = new GridViewCheckBoxColumn();
            column.Width = 45;
            column.FieldName = "flgObblig";
            column.HeaderText = "Obblig.";
            this.gridCorpoCatego.Columns.Add(column);

            // The DataSource was cleared above, so a row is selected only if the grid already
            // holds rows.
            if (gridCorpoCatego.Rows.Count != 0)
            {
                gridCorpoCatego.CurrentRow = gridCorpoCatego.Rows[0];
            }
        }

        /// <summary>
        /// Answering No keeps the form open. Answering Yes restores the row at bCorpo.Position
        /// before closing.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // controllo se occorre salvare il record in caso di modifca o inserimento 
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.AbbandonaModifiche, MessageBoxButtonsBF.SiNo) == DialogResultBF.No)
                {
                    return;
                }
                else
                {
                    m_WF_MManage.RipristinaRiga(bCorpo.Position);
                }
            }
            this.Close();
        }

        /// <summary>
        /// Pending changes are confirmed first: No aborts, and Yes restores the task at
        /// bCorpo.Position and returns to read mode. Only after that does the method start a new
        /// task.
        /// </summary>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            try
            {
                if (m_WF_MManage.isChange || m_WF_MManage.isNew)
                {
                    if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.AbbandonaModifiche, MessageBoxButtonsBF.SiNo) == DialogResultBF.No)
                    {
                        return;
                    }
                    else
                    {
                        m_WF_MManage.RipristinaTask(bCorpo.Position);

                        bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                        bCorpo.MoveFirst();

                        Status(0);
                    }
                }
                
                m_WF_MManage.Init();

                bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                // AddNew appends to the bound list and moves Position to the new item. The next
                // line reads index Count-1 for that reason: if the list held n items, the new one
                // sits at index n.
                bCorpo.AddNew();
                bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count-1].oCorpo_Cat;

                m_WF_MManage.NuovoTask();

                // Category rows are added only after NuovoTask, and the grid source is then bound
                // again to the element at bCorpo.Position.
                m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].corpoCategoria_Nuovo();
                bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat;

                gridCorpoCatego.DataSource = bCorpoCateg;
                gridCorpoCatego.Refresh();

                // Edit mode must come before the focus call, because disabled controls cannot
                // receive focus. The focus goes to the hosted inner text box of txtNome.
                Status(1);
                ((RadHostItem)txtNome.TextBoxElement.TextBoxItem).HostedControl.Focus();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "btnNuovo_Click", ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Moves focus to the menu first so that any in-progress edit is committed before the
            // flags are read.
            radMenuMetadato.Focus();

            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.AbbandonaModifiche, MessageBoxButtonsBF.SiNo) == DialogResultBF.No)
                {
                    return;
                }
                else
                {
                    m_WF_MManage.RipristinaTask(bCorpo.Position);

                    bCorpo.MoveFirst();

                    // Index 0 is used only when the list is non-empty. Unlike elsewhere in this
                    // class, the grid is bound straight to oCorpo_Cat here and not through
                    // bCorpoCateg.
                    if (m_WF_MManage.ocol_Corpo.Count > 0)
                    {
                        bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat;
                    }

                    if (m_WF_MManage.ocol_Corpo.Count > 0)
                    {
                        gridCorpoCatego.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat;
                        gridCorpoCatego.Refresh();
                    }
                }
            }
            Status(0);
        }

        /// <summary>
        /// Walks ocol_Corpo with a counter to find the element at bCorpo.Position. The delete is
        /// refused when any element's padreId equals that element's codice, so an element another
        /// one points to is never removed.
        /// </summary>
        private void btnCancella_Click(object sender, EventArgs e)
        {
            if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Elimina, MessageBoxButtonsBF.SiNo) == DialogResultBF.Si)
            {
                int index;
                index = 0;
                foreach (clsWF_MCorpo corpo in m_WF_MManage.ocol_Corpo)
                {
                    if (index == bCorpo.Position)
                    {
                        if (m_WF_MManage.ocol_Corpo.Exists(x => x.padreId == m_WF_MManage.ocol_Corpo[index].codice))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "btnCancellaRiga_Click", clsErrori.enumTipoErrore.TestataContieneArticoli, ClsStrutture.enumTipoErrore.Bloccante);
                            return;
                        }
                        m_WF_MManage.EliminaRiga(corpo);

                        // Stops the loop right after EliminaRiga, so the enumeration does not go
                        // on past any change that call makes to the list.
                        break;
                    }
                    index++;
                }
                Status(0);
            }
        }

        /// <summary>
        /// Looks for the element whose codice matches the sender's codice, shows its categories,
        /// moves bCorpo to it and marks it as edited. Status(1) runs even when nothing matches.
        /// </summary>
        private void ntsNavi1_click(object sender, EventArgs e)
        {
            NTSNavi ntsNavi1 = (NTSNavi)sender;
            int index = 0;
            foreach (clsWF_MCorpo corpo in m_WF_MManage.ocol_Corpo)
            {
                if (corpo.codice == ntsNavi1.codice)
                {
                    bCorpoCateg.DataSource = corpo.oCorpo_Cat;
                    gridCorpoCatego.DataSource = bCorpoCateg;
                    gridCorpoCatego.Refresh();

                    bCorpo.Position = index;
                    m_WF_MManage.EditRiga(bCorpo.Position);
                    break;
                }
                index++;
            }
            Status(1);
        }

        /// <summary>
        /// Also wired to the Modifica menu item, so that button opens the selected task through the
        /// same path as a combo change.
        /// </summary>
        private void cbModelli_SelectedValueChanged(object sender, EventArgs e)
        {
            VisualizzaTask();
        }

        private void VisualizzaTask()
        {
            // Answering Yes goes on without a restore call here; btnModifica_Click then
            // reinitialises the manager and opens the selected task.
            if (m_WF_MManage.isChange || m_WF_MManage.isNew)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.AbbandonaModifiche, MessageBoxButtonsBF.SiNo) == DialogResultBF.No)
                {
                    return;
                }
            }
            if (bLoadForm)
                return;

            // An empty value string stops the method, so no task is opened.
            if (!String.IsNullOrEmpty(cbTask.SelectedValue.ToString()))
            {
                btnModifica_Click(null, null);
            }
        }

        private void cbModelli_KeyDown(object sender, EventArgs e)
        {
            cbModelli_SelectedValueChanged(null, null);
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            string indirizzo = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The same SalvaTask used by save is called here with true. On success the task
                // list is reloaded under bLoadForm, as in btnSalva_Click.
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.EliminaTask, MessageBoxButtonsBF.SiNo) == DialogResultBF.Si)
                {
                    if (m_WF_MManage.SalvaTask(true))
                    {
                        this.bLoadForm = true;
                        BindingModelli.DataSource = m_WF_MManage.GetAllWF_Task();
                        this.cbTask.DataSource = BindingModelli;
                        bLoadForm = false;

                        Status(0);
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, indirizzo, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// A null row calls DeleteCorpoCategoTask. A modified row, with at least one task loaded,
        /// calls NuovaRigaTask.
        /// </summary>
        private void gridCorpoCatego_RowValidated(object sender, RowValidatedEventArgs e)
        {
            if (e.Row == null)
                m_WF_MManage.DeleteCorpoCategoTask();
            else if (m_WF_MManage.ocol_Corpo.Count > 0)
            {
                if (e.Row.IsModified)
                {
                    m_WF_MManage.NuovaRigaTask();
                }
            }
        }

        private void cbTask_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            VisualizzaTask();
        }

        // modifiche per la gestione delle categorie dei campi
        private void SelDeseCorpoCategorie(bool bSele)
        {
            try
            {
                foreach (clsWF_MCorpo_Categorie item in m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat)
                {
                    if (bSele)
                        item.flgObblig = true;
                    else
                        item.flgObblig = false;
                }
                gridCorpoCatego.MasterTemplate.Refresh();
            }
            catch (Exception ex)
            {

            }
        }

        private void radMenuCatCampoSelAll_Click(object sender, EventArgs e)
        {
            SelDeseCorpoCategorie(true);

        }

        private void radMenuCatCampoDesel_Click(object sender, EventArgs e)
        {
            SelDeseCorpoCategorie(false);
        }


        /// <summary>
        /// The empty check stops RemoveAt from running with no row to remove.
        /// BindingSource.RemoveAt takes the current row out of the underlying oCorpo_Cat list
        /// before the manager is notified.
        /// </summary>
        private void radMenuCatCampoElimina_Click(object sender, EventArgs e)
        {
            if (bCorpoCateg.Count > 0)
            {
                bCorpoCateg.RemoveAt(bCorpoCateg.Position);
                m_WF_MManage.EliminaTestataCategoria();
            }
        }

        private void btnViibilita_Click(object sender, EventArgs e)
        {
            try
            {
                // Unboxing a null SelectedValue to int throws, and the catch below ignores it, so
                // no dialog opens.
                int codiceAttivita = (int)cbTask.SelectedValue;

                if (codiceAttivita > 0)
                {
                    Frm_WF_PermessiAttivitaGruppi oFrm = new Frm_WF_PermessiAttivitaGruppi(codiceAttivita);
                    // The permissions dialog for this task code is shown modally. It is disposed
                    // explicitly, because a form shown with ShowDialog is not disposed when it
                    // closes.
                    oFrm.ShowDialog();
                    oFrm.Dispose();
                }
            }
            catch (Exception ex)
            {

            }
        }
    }
}
