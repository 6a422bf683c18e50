namespace TelerikWinFormGriglie
{
    partial class FrmWF_TaskGestione
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_TaskGestione));
            this.radSplitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.pnMain = new Telerik.WinControls.UI.RadPanel();
            this.cbTask = new Telerik.WinControls.UI.RadDropDownList();
            this.groupDettaglio = new Telerik.WinControls.UI.RadGroupBox();
            this.radSplitContainer1 = new System.Windows.Forms.SplitContainer();
            this.radMenuCategorieCampo = new Telerik.WinControls.UI.RadMenu();
            this.radMenuCatCampoElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuCatCampoDesel = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuCatCampoSelAll = new Telerik.WinControls.UI.RadMenuItem();
            this.gridCorpoCatego = new Telerik.WinControls.UI.RadGridView();
            this.ckDisabilita = new Telerik.WinControls.UI.RadCheckBox();
            this.lbTipoMail = new Telerik.WinControls.UI.RadLabel();
            this.cbTipoMail = new Telerik.WinControls.UI.RadDropDownList();
            this.ckAbilAnnullRiapertTask = new Telerik.WinControls.UI.RadCheckBox();
            this.ckAbilitaNote = new Telerik.WinControls.UI.RadCheckBox();
            this.ckAggArticoloDocFull = new Telerik.WinControls.UI.RadCheckBox();
            this.txtGGStima = new Telerik.WinControls.UI.RadTextBox();
            this.lbGGStima = new Telerik.WinControls.UI.RadLabel();
            this.lbGruppo = new Telerik.WinControls.UI.RadLabel();
            this.lbMail = new Telerik.WinControls.UI.RadLabel();
            this.lbDescAtt = new Telerik.WinControls.UI.RadLabel();
            this.lbNome = new Telerik.WinControls.UI.RadLabel();
            this.ckChiusura = new Telerik.WinControls.UI.RadCheckBox();
            this.cbGruppoUtenti = new Telerik.WinControls.UI.RadDropDownList();
            this.txtMail = new Telerik.WinControls.UI.RadTextBox();
            this.txtDescAtt = new Telerik.WinControls.UI.RadTextBox();
            this.txtNome = new Telerik.WinControls.UI.RadTextBox();
            this.lbTask = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnModifica = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuova = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnViibilita = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.bCorpo = new System.Windows.Forms.BindingSource(this.components);
            this.bCorpoCateg = new System.Windows.Forms.BindingSource(this.components);
            this.BindingModelli = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).BeginInit();
            this.radSplitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnMain)).BeginInit();
            this.pnMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbTask)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupDettaglio)).BeginInit();
            this.groupDettaglio.SuspendLayout();
            this.radSplitContainer1.Panel1.SuspendLayout();
            this.radSplitContainer1.Panel2.SuspendLayout();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuCategorieCampo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckDisabilita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbTipoMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbTipoMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilAnnullRiapertTask)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilitaNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAggArticoloDocFull)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGStima)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGGStima)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDescAtt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbNome)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbGruppoUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescAtt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNome)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbTask)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpoCateg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BindingModelli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer
            // 
            this.radSplitContainer.Controls.Add(this.splitPanel3);
            this.radSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer.Name = "radSplitContainer";
            this.radSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer.RootElement.MinSize = new System.Drawing.Size(25, 100);
            this.radSplitContainer.Size = new System.Drawing.Size(492, 546);
            this.radSplitContainer.SizeInfo.MinimumSize = new System.Drawing.Size(25, 100);
            this.radSplitContainer.SplitterWidth = 4;
            this.radSplitContainer.TabIndex = 13;
            this.radSplitContainer.TabStop = false;
            this.radSplitContainer.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.pnMain);
            this.splitPanel3.Controls.Add(this.radMenuMetadato);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(492, 546);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.2467653F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 272);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // pnMain
            // 
            this.pnMain.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pnMain.Controls.Add(this.cbTask);
            this.pnMain.Controls.Add(this.groupDettaglio);
            this.pnMain.Controls.Add(this.lbTask);
            this.pnMain.Location = new System.Drawing.Point(0, 33);
            this.pnMain.Name = "pnMain";
            this.pnMain.Size = new System.Drawing.Size(489, 509);
            this.pnMain.TabIndex = 1;
            // 
            // cbTask
            // 
            this.cbTask.DropDownAnimationEnabled = true;
            this.cbTask.Location = new System.Drawing.Point(49, 15);
            this.cbTask.Name = "cbTask";
            this.cbTask.ShowImageInEditorArea = true;
            this.cbTask.Size = new System.Drawing.Size(430, 16);
            this.cbTask.TabIndex = 34;
            this.cbTask.Text = "radDropDownList1";
            this.cbTask.ThemeName = "ThemeBF";
            this.cbTask.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cbTask_SelectedIndexChanged);
            // 
            // groupDettaglio
            // 
            this.groupDettaglio.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupDettaglio.Controls.Add(this.radSplitContainer1);
            this.groupDettaglio.Controls.Add(this.ckDisabilita);
            this.groupDettaglio.Controls.Add(this.lbTipoMail);
            this.groupDettaglio.Controls.Add(this.cbTipoMail);
            this.groupDettaglio.Controls.Add(this.ckAbilAnnullRiapertTask);
            this.groupDettaglio.Controls.Add(this.ckAbilitaNote);
            this.groupDettaglio.Controls.Add(this.ckAggArticoloDocFull);
            this.groupDettaglio.Controls.Add(this.txtGGStima);
            this.groupDettaglio.Controls.Add(this.lbGGStima);
            this.groupDettaglio.Controls.Add(this.lbGruppo);
            this.groupDettaglio.Controls.Add(this.lbMail);
            this.groupDettaglio.Controls.Add(this.lbDescAtt);
            this.groupDettaglio.Controls.Add(this.lbNome);
            this.groupDettaglio.Controls.Add(this.ckChiusura);
            this.groupDettaglio.Controls.Add(this.cbGruppoUtenti);
            this.groupDettaglio.Controls.Add(this.txtMail);
            this.groupDettaglio.Controls.Add(this.txtDescAtt);
            this.groupDettaglio.Controls.Add(this.txtNome);
            this.groupDettaglio.FooterImageIndex = -1;
            this.groupDettaglio.FooterImageKey = "";
            this.groupDettaglio.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office;
            this.groupDettaglio.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center;
            this.groupDettaglio.HeaderImageIndex = -1;
            this.groupDettaglio.HeaderImageKey = "";
            this.groupDettaglio.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.groupDettaglio.HeaderText = "Elenco Task";
            this.groupDettaglio.Location = new System.Drawing.Point(7, 37);
            this.groupDettaglio.Name = "groupDettaglio";
            this.groupDettaglio.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.groupDettaglio.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.groupDettaglio.Size = new System.Drawing.Size(472, 459);
            this.groupDettaglio.TabIndex = 33;
            this.groupDettaglio.Text = "Elenco Task";
            this.groupDettaglio.ThemeName = "ThemeBF";
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Location = new System.Drawing.Point(23, 291);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // radSplitContainer1.Panel1
            // 
            this.radSplitContainer1.Panel1.Controls.Add(this.radMenuCategorieCampo);
            // 
            // radSplitContainer1.Panel2
            // 
            this.radSplitContainer1.Panel2.Controls.Add(this.gridCorpoCatego);
            this.radSplitContainer1.Size = new System.Drawing.Size(373, 151);
            this.radSplitContainer1.SplitterDistance = 25;
            this.radSplitContainer1.TabIndex = 25;
            // 
            // radMenuCategorieCampo
            // 
            this.radMenuCategorieCampo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radMenuCategorieCampo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuCatCampoElimina,
            this.radMenuCatCampoDesel,
            this.radMenuCatCampoSelAll});
            this.radMenuCategorieCampo.Location = new System.Drawing.Point(0, 0);
            this.radMenuCategorieCampo.Name = "radMenuCategorieCampo";
            this.radMenuCategorieCampo.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.radMenuCategorieCampo.Size = new System.Drawing.Size(373, 27);
            this.radMenuCategorieCampo.TabIndex = 60;
            this.radMenuCategorieCampo.Text = "MENU METADATO";
            this.radMenuCategorieCampo.ThemeName = "ThemeBF";
            // 
            // radMenuCatCampoElimina
            // 
            this.radMenuCatCampoElimina.AccessibleDescription = "Cancella";
            this.radMenuCatCampoElimina.AccessibleName = "Cancella";
            this.radMenuCatCampoElimina.Class = "";
            this.radMenuCatCampoElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuCatCampoElimina.Image = TelerikWinFormGriglie.Properties.Resources.EliminaRighe_rollOver_;
            this.radMenuCatCampoElimina.Name = "radMenuCatCampoElimina";
            this.radMenuCatCampoElimina.Text = "Cancella";
            this.radMenuCatCampoElimina.ToolTipText = "Elimina Categoria";
            this.radMenuCatCampoElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuCatCampoElimina.Click += new System.EventHandler(this.radMenuCatCampoElimina_Click);
            // 
            // radMenuCatCampoDesel
            // 
            this.radMenuCatCampoDesel.AccessibleDescription = "Deseleziona ";
            this.radMenuCatCampoDesel.AccessibleName = "Deseleziona ";
            this.radMenuCatCampoDesel.Class = "";
            this.radMenuCatCampoDesel.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuCatCampoDesel.DropDownHeaderImage = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagLettura_rollOver_;
            this.radMenuCatCampoDesel.Image = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagLettura_rollOver_;
            this.radMenuCatCampoDesel.Name = "radMenuCatCampoDesel";
            this.radMenuCatCampoDesel.Text = "Salva";
            this.radMenuCatCampoDesel.ToolTipText = "Deseleziona tutte le categorie";
            this.radMenuCatCampoDesel.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuCatCampoDesel.Click += new System.EventHandler(this.radMenuCatCampoDesel_Click);
            // 
            // radMenuCatCampoSelAll
            // 
            this.radMenuCatCampoSelAll.AccessibleDescription = "Seleziona tutte le categorie obbligatorie";
            this.radMenuCatCampoSelAll.AccessibleName = "Seleziona tutte le categorie obbligatorie";
            this.radMenuCatCampoSelAll.Class = "";
            this.radMenuCatCampoSelAll.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuCatCampoSelAll.Image = global::TelerikWinFormGriglie.Properties.Resources.SelezionaFlagLettura_rollOver_;
            this.radMenuCatCampoSelAll.Name = "radMenuCatCampoSelAll";
            this.radMenuCatCampoSelAll.Tag = "Ripristina";
            this.radMenuCatCampoSelAll.Text = "Ripristina";
            this.radMenuCatCampoSelAll.ToolTipText = "Seleziona tutte le categorie ";
            this.radMenuCatCampoSelAll.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuCatCampoSelAll.Click += new System.EventHandler(this.radMenuCatCampoSelAll_Click);
            // 
            // gridCorpoCatego
            // 
            this.gridCorpoCatego.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridCorpoCatego.Location = new System.Drawing.Point(0, 0);
            // 
            // gridCorpoCatego
            // 
            this.gridCorpoCatego.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.gridCorpoCatego.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.gridCorpoCatego.Name = "gridCorpoCatego";
            this.gridCorpoCatego.Size = new System.Drawing.Size(373, 122);
            this.gridCorpoCatego.TabIndex = 24;
            this.gridCorpoCatego.Text = "radGridView1";
            // 
            // ckDisabilita
            // 
            this.ckDisabilita.Location = new System.Drawing.Point(295, 228);
            this.ckDisabilita.Name = "ckDisabilita";
            this.ckDisabilita.Size = new System.Drawing.Size(66, 16);
            this.ckDisabilita.TabIndex = 24;
            this.ckDisabilita.Text = "Disabilita";
            this.ckDisabilita.ThemeName = "ThemeBF";
            // 
            // lbTipoMail
            // 
            this.lbTipoMail.Location = new System.Drawing.Point(23, 208);
            this.lbTipoMail.Name = "lbTipoMail";
            this.lbTipoMail.Size = new System.Drawing.Size(52, 16);
            this.lbTipoMail.TabIndex = 15;
            this.lbTipoMail.Text = "Tipo mail";
            // 
            // cbTipoMail
            // 
            this.cbTipoMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbTipoMail.DropDownAnimationEnabled = true;
            this.cbTipoMail.Location = new System.Drawing.Point(23, 225);
            this.cbTipoMail.Name = "cbTipoMail";
            this.cbTipoMail.ShowImageInEditorArea = true;
            this.cbTipoMail.Size = new System.Drawing.Size(208, 16);
            this.cbTipoMail.TabIndex = 16;
            this.cbTipoMail.ThemeName = "ThemeBF";
            // 
            // ckAbilAnnullRiapertTask
            // 
            this.ckAbilAnnullRiapertTask.Location = new System.Drawing.Point(295, 184);
            this.ckAbilAnnullRiapertTask.Name = "ckAbilAnnullRiapertTask";
            this.ckAbilAnnullRiapertTask.Size = new System.Drawing.Size(118, 16);
            this.ckAbilAnnullRiapertTask.TabIndex = 19;
            this.ckAbilAnnullRiapertTask.Text = "Abilita respinta task";
            this.ckAbilAnnullRiapertTask.ThemeName = "ThemeBF";
            // 
            // ckAbilitaNote
            // 
            this.ckAbilitaNote.Location = new System.Drawing.Point(295, 206);
            this.ckAbilitaNote.Name = "ckAbilitaNote";
            this.ckAbilitaNote.Size = new System.Drawing.Size(119, 16);
            this.ckAbilitaNote.TabIndex = 20;
            this.ckAbilitaNote.Text = "Obbliga note utente";
            this.ckAbilitaNote.ThemeName = "ThemeBF";
            // 
            // ckAggArticoloDocFull
            // 
            this.ckAggArticoloDocFull.Location = new System.Drawing.Point(295, 69);
            this.ckAggArticoloDocFull.Name = "ckAggArticoloDocFull";
            this.ckAggArticoloDocFull.Size = new System.Drawing.Size(160, 16);
            this.ckAggArticoloDocFull.TabIndex = 18;
            this.ckAggArticoloDocFull.Text = "Agg. Articolo doc. Completa";
            this.ckAggArticoloDocFull.ThemeName = "ThemeBF";
            this.ckAggArticoloDocFull.Visible = false;
            // 
            // txtGGStima
            // 
            this.txtGGStima.Location = new System.Drawing.Point(23, 265);
            this.txtGGStima.Name = "txtGGStima";
            this.txtGGStima.Size = new System.Drawing.Size(66, 20);
            this.txtGGStima.TabIndex = 22;
            this.txtGGStima.TabStop = false;
            this.txtGGStima.ThemeName = "ThemeBF";
            // 
            // lbGGStima
            // 
            this.lbGGStima.Location = new System.Drawing.Point(23, 248);
            this.lbGGStima.Name = "lbGGStima";
            this.lbGGStima.Size = new System.Drawing.Size(59, 16);
            this.lbGGStima.TabIndex = 21;
            this.lbGGStima.Text = "GG. Stima";
            // 
            // lbGruppo
            // 
            this.lbGruppo.Location = new System.Drawing.Point(23, 167);
            this.lbGruppo.Name = "lbGruppo";
            this.lbGruppo.Size = new System.Drawing.Size(75, 16);
            this.lbGruppo.TabIndex = 13;
            this.lbGruppo.Text = "Gruppo utenti";
            // 
            // lbMail
            // 
            this.lbMail.Location = new System.Drawing.Point(23, 119);
            this.lbMail.Name = "lbMail";
            this.lbMail.Size = new System.Drawing.Size(38, 16);
            this.lbMail.TabIndex = 11;
            this.lbMail.Text = "E-mail";
            // 
            // lbDescAtt
            // 
            this.lbDescAtt.Location = new System.Drawing.Point(23, 75);
            this.lbDescAtt.Name = "lbDescAtt";
            this.lbDescAtt.Size = new System.Drawing.Size(76, 16);
            this.lbDescAtt.TabIndex = 9;
            this.lbDescAtt.Text = "Descr. Attività";
            // 
            // lbNome
            // 
            this.lbNome.Location = new System.Drawing.Point(23, 30);
            this.lbNome.Name = "lbNome";
            this.lbNome.Size = new System.Drawing.Size(72, 16);
            this.lbNome.TabIndex = 7;
            this.lbNome.Text = "Nome attività";
            // 
            // ckChiusura
            // 
            this.ckChiusura.Location = new System.Drawing.Point(295, 47);
            this.ckChiusura.Name = "ckChiusura";
            this.ckChiusura.Size = new System.Drawing.Size(103, 16);
            this.ckChiusura.TabIndex = 17;
            this.ckChiusura.Text = "Task di chiusura";
            this.ckChiusura.ThemeName = "ThemeBF";
            this.ckChiusura.Visible = false;
            // 
            // cbGruppoUtenti
            // 
            this.cbGruppoUtenti.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cbGruppoUtenti.DropDownAnimationEnabled = true;
            this.cbGruppoUtenti.Location = new System.Drawing.Point(23, 184);
            this.cbGruppoUtenti.Name = "cbGruppoUtenti";
            this.cbGruppoUtenti.ShowImageInEditorArea = true;
            this.cbGruppoUtenti.Size = new System.Drawing.Size(208, 16);
            this.cbGruppoUtenti.TabIndex = 14;
            this.cbGruppoUtenti.ThemeName = "ThemeBF";
            // 
            // txtMail
            // 
            this.txtMail.Location = new System.Drawing.Point(23, 136);
            this.txtMail.Name = "txtMail";
            this.txtMail.Size = new System.Drawing.Size(390, 20);
            this.txtMail.TabIndex = 12;
            this.txtMail.TabStop = false;
            this.txtMail.ThemeName = "ThemeBF";
            // 
            // txtDescAtt
            // 
            this.txtDescAtt.Location = new System.Drawing.Point(23, 93);
            this.txtDescAtt.Name = "txtDescAtt";
            this.txtDescAtt.Size = new System.Drawing.Size(390, 20);
            this.txtDescAtt.TabIndex = 10;
            this.txtDescAtt.TabStop = false;
            this.txtDescAtt.ThemeName = "ThemeBF";
            // 
            // txtNome
            // 
            this.txtNome.Location = new System.Drawing.Point(23, 47);
            this.txtNome.Name = "txtNome";
            this.txtNome.Size = new System.Drawing.Size(264, 20);
            this.txtNome.TabIndex = 8;
            this.txtNome.TabStop = false;
            this.txtNome.ThemeName = "ThemeBF";
            // 
            // lbTask
            // 
            this.lbTask.Location = new System.Drawing.Point(7, 15);
            this.lbTask.Name = "lbTask";
            this.lbTask.Size = new System.Drawing.Size(31, 16);
            this.lbTask.TabIndex = 0;
            this.lbTask.Text = "Task";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnModifica,
            this.btnNuova,
            this.btnRipristina,
            this.btnElimina,
            this.btnViibilita,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(492, 27);
            this.radMenuMetadato.TabIndex = 23;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "SALVA";
            this.btnSalva.ToolTipText = "SALVA";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnModifica
            // 
            this.btnModifica.Class = "";
            this.btnModifica.Image = global::TelerikWinFormGriglie.Properties.Resources.EntraInModifica_rollOver_;
            this.btnModifica.Name = "btnModifica";
            this.btnModifica.Text = "";
            this.btnModifica.ToolTipText = "MODIFICA";
            this.btnModifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnModifica.Click += new System.EventHandler(this.cbModelli_SelectedValueChanged);
            // 
            // btnNuova
            // 
            this.btnNuova.AccessibleDescription = "NUOVO";
            this.btnNuova.AccessibleName = "NUOVO";
            this.btnNuova.Class = "";
            this.btnNuova.Image = ((System.Drawing.Image)(resources.GetObject("btnNuova.Image")));
            this.btnNuova.Name = "btnNuova";
            this.btnNuova.Text = "";
            this.btnNuova.ToolTipText = "NUOVO";
            this.btnNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuova.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.Class = "";
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Text = "";
            this.btnRipristina.ToolTipText = "RIPRISTINA";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "ELIMINA";
            this.btnElimina.AccessibleName = "ELIMINA";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "ELIMINA";
            this.btnElimina.ToolTipText = "ELIMINA";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnViibilita
            // 
            this.btnViibilita.AccessibleDescription = "Visibilita";
            this.btnViibilita.AccessibleName = "Visibilita";
            this.btnViibilita.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnViibilita.Image = global::TelerikWinFormGriglie.Properties.Resources.GestioneVisibilitaUtenti_rollOver_;
            this.btnViibilita.Name = "btnViibilita";
            this.btnViibilita.Text = "Visibilita";
            this.btnViibilita.ToolTipText = "Visibilita";
            this.btnViibilita.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnViibilita.Click += new System.EventHandler(this.btnViibilita_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.ToolTipText = "ESCI";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // documentContainer1
            // 
            this.documentContainer1.Location = new System.Drawing.Point(0, 0);
            this.documentContainer1.Name = "documentContainer1";
            // 
            // 
            // 
            this.documentContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.documentContainer1.Size = new System.Drawing.Size(200, 200);
            this.documentContainer1.SizeInfo.SizeMode = ((Telerik.WinControls.UI.Docking.SplitPanelSizeMode)((Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill | Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute)));
            this.documentContainer1.TabIndex = 0;
            this.documentContainer1.TabStop = false;
            // 
            // FrmWF_TaskGestione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(492, 546);
            this.Controls.Add(this.radSplitContainer);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Bold);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(500, 14);
            this.Name = "FrmWF_TaskGestione";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "GESTIONE TASK WORKFLOW";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_TaskGestione_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_TaskGestione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer)).EndInit();
            this.radSplitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pnMain)).EndInit();
            this.pnMain.ResumeLayout(false);
            this.pnMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbTask)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupDettaglio)).EndInit();
            this.groupDettaglio.ResumeLayout(false);
            this.groupDettaglio.PerformLayout();
            this.radSplitContainer1.Panel1.ResumeLayout(false);
            this.radSplitContainer1.Panel1.PerformLayout();
            this.radSplitContainer1.Panel2.ResumeLayout(false);
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuCategorieCampo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridCorpoCatego)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckDisabilita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbTipoMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbTipoMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilAnnullRiapertTask)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAbilitaNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckAggArticoloDocFull)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGGStima)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGGStima)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDescAtt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbNome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbGruppoUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescAtt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNome)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbTask)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.documentContainer1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bCorpoCateg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BindingModelli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadPanel pnMain;
        private Telerik.WinControls.UI.RadGroupBox groupDettaglio;
        private Telerik.WinControls.UI.RadCheckBox ckAbilAnnullRiapertTask;
        private Telerik.WinControls.UI.RadCheckBox ckAbilitaNote;
        private Telerik.WinControls.UI.RadCheckBox ckAggArticoloDocFull;
        private Telerik.WinControls.UI.RadTextBox txtGGStima;
        private Telerik.WinControls.UI.RadLabel lbGGStima;
        private Telerik.WinControls.UI.RadLabel lbGruppo;
        private Telerik.WinControls.UI.RadLabel lbMail;
        private Telerik.WinControls.UI.RadLabel lbDescAtt;
        private Telerik.WinControls.UI.RadLabel lbNome;
        private Telerik.WinControls.UI.RadCheckBox ckChiusura;
        private Telerik.WinControls.UI.RadDropDownList cbGruppoUtenti;
        private Telerik.WinControls.UI.RadTextBox txtMail;
        private Telerik.WinControls.UI.RadTextBox txtDescAtt;
        private Telerik.WinControls.UI.RadTextBox txtNome;
        private Telerik.WinControls.UI.RadLabel lbTask;
        private Telerik.WinControls.UI.Docking.DocumentContainer documentContainer1;
        private System.Windows.Forms.BindingSource bindingPiede;
        private System.Windows.Forms.BindingSource bCorpo;
        private System.Windows.Forms.BindingSource bCorpoCateg;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnModifica;
        private Telerik.WinControls.UI.RadMenuItem btnNuova;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private System.Windows.Forms.BindingSource BindingModelli;
        private Telerik.WinControls.UI.RadDropDownList cbTask;
        private Telerik.WinControls.UI.RadLabel lbTipoMail;
        private Telerik.WinControls.UI.RadDropDownList cbTipoMail;
        private Telerik.WinControls.UI.RadCheckBox ckDisabilita;
        private System.Windows.Forms.SplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.RadMenu radMenuCategorieCampo;
        private Telerik.WinControls.UI.RadMenuItem radMenuCatCampoElimina;
        private Telerik.WinControls.UI.RadMenuItem radMenuCatCampoDesel;
        private Telerik.WinControls.UI.RadMenuItem radMenuCatCampoSelAll;
        private Telerik.WinControls.UI.RadMenuItem btnViibilita;
        private Telerik.WinControls.UI.RadGridView gridCorpoCatego;
    }
}
