/*
 * Edits workflow models through one clsWF_MManage instance that holds the open model's header,
 * header categories, activities and per-activity categories. On load it fills the lookup columns
 * (categories, groups, e-mail types) and the model drop-down. Picking a model or pressing New
 * reinitialises the manager and rebinds the four grids through VisualizzaModello. Save, Duplicate
 * and Delete go through the manager's Salva, then reload the model list and rebind. Actions that
 * discard work first ask for confirmation when the manager reports a new or changed model.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Modelli di flusso di lavoro: testata, categorie del flusso, attività e categorie di ogni attività (clsWF_MManage)
    /// </summary>
    public class FrmWF_ModGestione : TelerikBase
    {
        private const string NomeClasse = "FrmWF_ModGestione";

        /// <summary>
        /// The grids are bound to this instance's lists, so cell edits change its objects, and
        /// every save or reset goes through it.
        /// </summary>
        private readonly clsWF_MManage m_WF_MManage = new clsWF_MManage();

        private RadMenu radMenu;
        private RadMenuItem btnNuovo;
        private RadMenuItem btnSalva;
        private RadMenuItem btnDuplica;
        private RadMenuItem btnElimina;
        private RadMenuItem btnRipristina;
        private RadMenuItem btnEsci;
        private RadDropDownList cbModelli;
        private TableLayoutPanel tlpGriglie;
        private RadGridView gridTesta;
        private RadGridView gridTestaCatego;
        private RadGridView gridCorpo;
        private RadGridView gridCorpoCatego;

        public FrmWF_ModGestione()
        {
            InitializeComponent();
        }

        private void FrmWF_ModGestione_Load(object sender, EventArgs e)
        {
            NomeMetodo = "FrmWF_ModGestione_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Gives the manager this form as its static sender before any other manager call.
                clsWF_MManage.senderStatico = this;
                m_WF_MManage.Init();
                // Column 0 of both category grids is the category combo built in
                // InitializeComponent, and both share the same category list.
                foreach (RadGridView grid in new[] { gridTestaCatego, gridCorpoCatego })
                {
                    GridViewComboBoxColumn colCategoria = (GridViewComboBoxColumn)grid.Columns[0];
                    colCategoria.DataSource = m_WF_MManage.GetAllCategorie();
                    colCategoria.DisplayMember = "Descrizione";
                    colCategoria.ValueMember = "Codice";
                }
                // Columns are found by the Name set in InitializeComponent, so renaming them there
                // breaks these lookups.
                GridViewComboBoxColumn colGruppo = (GridViewComboBoxColumn)gridCorpo.Columns["codGruppo"];
                colGruppo.DataSource = m_WF_MManage.GetAllGruppi();
                colGruppo.DisplayMember = "DescrizioneEstesa";
                colGruppo.ValueMember = "CodGruppo";
                GridViewComboBoxColumn colEmail = (GridViewComboBoxColumn)gridCorpo.Columns["wmc_CodiceEmail"];
                colEmail.DataSource = m_WF_MManage.GetAllWfEmail();
                colEmail.DisplayMember = "wfe_CodiceEmail";
                colEmail.ValueMember = "wfe_CodiceEmail";
                CaricaModelli();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void CaricaModelli()
        {
            cbModelli.DisplayMember = "Descrizione";
            cbModelli.ValueMember = "Codice";
            cbModelli.DataSource = m_WF_MManage.GetAllWF_MTesta();
        }

        /// <summary>Collega le griglie alle liste del modello aperto</summary>
        private void VisualizzaModello()
        {
            // Setting null first forces a rebind even when the same list object is assigned again,
            // as after Salva and Ripristina.
            gridTesta.DataSource = null;
            gridTesta.DataSource = m_WF_MManage.ocol_Testa;
            gridTestaCatego.DataSource = null;
            gridTestaCatego.DataSource = m_WF_MManage.ocol_T_Cat;
            gridCorpo.DataSource = null;
            gridCorpo.DataSource = m_WF_MManage.ocol_Corpo;
            CaricaAttivitaPadre();
            VisualizzaCategorieAttivita();
        }

        /// <summary>Le attività del modello tra cui scegliere il padre di un'attività (la prima, vuota, per la radice)</summary>
        private void CaricaAttivitaPadre()
        {
            // The blank clsWF_MCorpo placed first is the choice for an activity with no parent.
            // The list is rebuilt when an activity is added, so the new row can be picked as a
            // parent.
            List<clsWF_MCorpo> attivita = new List<clsWF_MCorpo> { new clsWF_MCorpo() };
            attivita.AddRange(m_WF_MManage.ocol_Corpo);
            GridViewComboBoxColumn colPadre = (GridViewComboBoxColumn)gridCorpo.Columns["padreId"];
            colPadre.DisplayMember = "nome";
            colPadre.ValueMember = "codice";
            colPadre.DataSource = attivita;
        }

        private void VisualizzaCategorieAttivita()
        {
            gridCorpoCatego.DataSource = null;
            // Runs on every current-row change in gridCorpo. When no bound activity is current,
            // the category grid stays empty.
            if (gridCorpo.CurrentRow != null && gridCorpo.CurrentRow.DataBoundItem is clsWF_MCorpo)
            {
                clsWF_MCorpo attivita = (clsWF_MCorpo)gridCorpo.CurrentRow.DataBoundItem;
                // Creating the list on demand lets the user add categories to an activity that had
                // none, since the grid edits this list in place.
                if (attivita.oCorpo_Cat == null)
                    attivita.oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
                gridCorpoCatego.DataSource = attivita.oCorpo_Cat;
            }
        }

        /// <summary>
        /// Returns true when nothing is new or changed. Otherwise it asks a yes/no question and
        /// returns true only on Yes.
        /// </summary>
        private bool ConfermaAbbandono()
        {
            return !(m_WF_MManage.isNew || m_WF_MManage.isChange)
                || clsMessaggioCustom.show(clsErrori.enumTipoErrore.AbbandonaModifiche, ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.Si;
        }

        private void cbModelli_SelectedValueChanged(object sender, EventArgs e)
        {
            // Ignores null, non-integer and zero values, so only a real model code opens a model.
            if (cbModelli.SelectedValue == null || !(cbModelli.SelectedValue is int) || (int)cbModelli.SelectedValue == 0)
                return;
            if (!ConfermaAbbandono())
                return;
            m_WF_MManage.Init();
            // The grids are rebound only when Apri succeeds.
            if (m_WF_MManage.Apri((int)cbModelli.SelectedValue))
                VisualizzaModello();
        }

        private void btnNuovo_Click(object sender, EventArgs e)
        {
            if (!ConfermaAbbandono())
                return;
            m_WF_MManage.Init();
            m_WF_MManage.Nuovo();
            // A new model starts with one empty header row, because gridTesta does not allow
            // adding rows itself.
            m_WF_MManage.ocol_Testa.Add(new clsWF_MTesta());
            VisualizzaModello();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Commits any cell still in edit so its value reaches the manager's lists before
            // saving.
            foreach (RadGridView grid in new[] { gridTesta, gridTestaCatego, gridCorpo, gridCorpoCatego })
                grid.EndEdit();
            // Salva(false) saves and btnElimina_Click passes true to delete. On success the
            // manager is reset, the model list reloaded and the grids rebound.
            if (m_WF_MManage.Salva(false))
            {
                m_WF_MManage.Ripristina();
                CaricaModelli();
                VisualizzaModello();
            }
        }

        private void btnDuplica_Click(object sender, EventArgs e)
        {
            // Duplicates only when a model is open, then saves the copy at once through the Save
            // handler.
            if (m_WF_MManage.ocol_Testa.Count > 0 && m_WF_MManage.Duplica())
                btnSalva_Click(sender, e);
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            if (m_WF_MManage.ocol_Testa.Count == 0)
                return;
            if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.Elimina, ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.Si && m_WF_MManage.Salva(true))
            {
                m_WF_MManage.Ripristina();
                CaricaModelli();
                VisualizzaModello();
            }
        }

        /// <summary>
        /// Discards edits and rebinds, then runs the selection handler again to reopen the model
        /// chosen in the drop-down.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            m_WF_MManage.Ripristina();
            VisualizzaModello();
            cbModelli_SelectedValueChanged(sender, e);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            if (ConfermaAbbandono())
                Close();
        }

        /// <summary>
        /// Lets the manager complete the row just added, then refreshes the parent choices so the
        /// new activity is selectable as a parent.
        /// </summary>
        private void gridCorpo_UserAddedRow(object sender, EventArgs e)
        {
            m_WF_MManage.NuovoRiga();
            CaricaAttivitaPadre();
        }

        private void gridTestaCatego_UserAddedRow(object sender, EventArgs e)
        {
            m_WF_MManage.NuovaTestataCategoria();
        }

        private void InitializeComponent()
        {
            this.radMenu = new RadMenu();
            this.btnNuovo = new RadMenuItem();
            this.btnSalva = new RadMenuItem();
            this.btnDuplica = new RadMenuItem();
            this.btnElimina = new RadMenuItem();
            this.btnRipristina = new RadMenuItem();
            this.btnEsci = new RadMenuItem();
            this.cbModelli = new RadDropDownList();
            this.tlpGriglie = new TableLayoutPanel();
            this.gridTesta = new RadGridView();
            this.gridTestaCatego = new RadGridView();
            this.gridCorpo = new RadGridView();
            this.gridCorpoCatego = new RadGridView();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.Click += new EventHandler(this.btnNuovo_Click);
            this.btnSalva.Text = "Salva";
            this.btnSalva.Click += new EventHandler(this.btnSalva_Click);
            this.btnDuplica.Text = "Duplica";
            this.btnDuplica.Click += new EventHandler(this.btnDuplica_Click);
            this.btnElimina.Text = "Elimina";
            this.btnElimina.Click += new EventHandler(this.btnElimina_Click);
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.Click += new EventHandler(this.btnRipristina_Click);
            this.btnEsci.Text = "Esci";
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnNuovo, this.btnSalva, this.btnDuplica, this.btnElimina, this.btnRipristina, this.btnEsci });
            this.radMenu.Name = "radMenu";
            // 
            // cbModelli
            // 
            this.cbModelli.Dock = DockStyle.Top;
            this.cbModelli.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cbModelli.Name = "cbModelli";
            this.cbModelli.SelectedValueChanged += new EventHandler(this.cbModelli_SelectedValueChanged);
            // 
            // griglie: flusso e sue categorie sopra, attività e loro categorie sotto
            // 
            GridViewComboBoxColumn colTestaCategoria = new GridViewComboBoxColumn();
            colTestaCategoria.FieldName = "CodiceTp";
            colTestaCategoria.HeaderText = "Categoria";
            GridViewCheckBoxColumn colTestaObblig = new GridViewCheckBoxColumn();
            colTestaObblig.FieldName = "flgObblig";
            colTestaObblig.HeaderText = "Obbligatoria";
            this.gridTestaCatego.MasterTemplate.AutoGenerateColumns = false;
            this.gridTestaCatego.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colTestaCategoria, colTestaObblig });
            this.gridTestaCatego.UserAddedRow += (s, e) => this.gridTestaCatego_UserAddedRow(s, EventArgs.Empty);
            GridViewComboBoxColumn colCorpoCategoria = new GridViewComboBoxColumn();
            colCorpoCategoria.FieldName = "codiceTp";
            colCorpoCategoria.HeaderText = "Categoria";
            GridViewCheckBoxColumn colCorpoObblig = new GridViewCheckBoxColumn();
            colCorpoObblig.FieldName = "flgObblig";
            colCorpoObblig.HeaderText = "Obbligatoria";
            this.gridCorpoCatego.MasterTemplate.AutoGenerateColumns = false;
            this.gridCorpoCatego.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colCorpoCategoria, colCorpoObblig });
            GridViewTextBoxColumn colNome = new GridViewTextBoxColumn();
            colNome.FieldName = "nome";
            colNome.HeaderText = "Attività";
            GridViewTextBoxColumn colDescrizione = new GridViewTextBoxColumn();
            colDescrizione.FieldName = "descrAtt";
            colDescrizione.HeaderText = "Descrizione";
            GridViewComboBoxColumn colGruppo = new GridViewComboBoxColumn();
            colGruppo.FieldName = "codGruppo";
            colGruppo.HeaderText = "Gruppo";
            colGruppo.Name = "codGruppo";
            GridViewDecimalColumn colGiorni = new GridViewDecimalColumn();
            colGiorni.FieldName = "ggStima";
            colGiorni.HeaderText = "Giorni";
            GridViewComboBoxColumn colEmail = new GridViewComboBoxColumn();
            colEmail.FieldName = "wmc_CodiceEmail";
            colEmail.HeaderText = "Tipo e-mail";
            colEmail.Name = "wmc_CodiceEmail";
            GridViewComboBoxColumn colPadre = new GridViewComboBoxColumn();
            colPadre.FieldName = "padreId";
            colPadre.HeaderText = "Attività padre";
            colPadre.Name = "padreId";
            GridViewCheckBoxColumn colChiusura = new GridViewCheckBoxColumn();
            colChiusura.FieldName = "flgChiusura";
            colChiusura.HeaderText = "Chiusura";
            this.gridCorpo.MasterTemplate.AutoGenerateColumns = false;
            this.gridCorpo.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.gridCorpo.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colNome, colDescrizione, colGruppo, colGiorni, colEmail, colPadre, colChiusura });
            this.gridCorpo.CurrentRowChanged += (s, e) => this.VisualizzaCategorieAttivita();
            this.gridCorpo.UserAddedRow += (s, e) => this.gridCorpo_UserAddedRow(s, EventArgs.Empty);
            this.gridTesta.MasterTemplate.AllowAddNewRow = false;
            this.tlpGriglie.ColumnCount = 2;
            this.tlpGriglie.RowCount = 2;
            this.tlpGriglie.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 65F));
            this.tlpGriglie.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 35F));
            this.tlpGriglie.RowStyles.Add(new RowStyle(SizeType.Percent, 30F));
            this.tlpGriglie.RowStyles.Add(new RowStyle(SizeType.Percent, 70F));
            this.gridTesta.Name = "gridTesta";
            this.gridTestaCatego.Name = "gridTestaCatego";
            this.gridCorpo.Name = "gridCorpo";
            this.gridCorpoCatego.Name = "gridCorpoCatego";
            foreach (RadGridView grid in new[] { this.gridTesta, this.gridTestaCatego, this.gridCorpo, this.gridCorpoCatego })
            {
                grid.Dock = DockStyle.Fill;
                this.tlpGriglie.Controls.Add(grid);
            }
            this.tlpGriglie.Dock = DockStyle.Fill;
            // 
            // FrmWF_ModGestione
            // 
            this.ClientSize = new System.Drawing.Size(1000, 640);
            this.Controls.Add(this.tlpGriglie);
            this.Controls.Add(this.cbModelli);
            this.Controls.Add(this.radMenu);
            this.Name = "FrmWF_ModGestione";
            this.Text = "Modelli di flusso di lavoro";
            this.Load += new EventHandler(this.FrmWF_ModGestione_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
