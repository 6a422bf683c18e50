namespace TelerikWinFormGriglie
{
    partial class FrmWF_Consolle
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_Consolle));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.clsWFMTestaCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.clsWFMCorpoCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.statoWorkFlowBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNote = new Telerik.WinControls.UI.CommandBarButton();
            this.btnIndicizzazione = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisualizzaFascicolo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisualizzaAttivitaPerFascicolo = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdChiudiAttivita = new Telerik.WinControls.UI.CommandBarButton();
            this.btnChiudiApriLibera = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRinvia = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdCambiaGruppo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSelezionaNuovoFlusso = new Telerik.WinControls.UI.CommandBarButton();
            this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement2 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarLabel1 = new Telerik.WinControls.UI.CommandBarLabel();
            this.txtTopGriglia = new Telerik.WinControls.UI.CommandBarTextBox();
            this.btnFiltra = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdAttivitaAperte = new Telerik.WinControls.UI.CommandBarHostItem();
            this.cmdTuttiUtenti = new Telerik.WinControls.UI.CommandBarHostItem();
            this.commandBarRowElement2 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.txtDataInizioRecuperoEmail = new Telerik.WinControls.UI.RadCommandBar();
            this.grdConsolle = new Telerik.WinControls.UI.RadGridView();
            this.clsWFAttivitaCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.statoWorkFlowBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataInizioRecuperoEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // clsWFMTestaCollectionBindingSource
            // 
            this.clsWFMTestaCollectionBindingSource.DataSource = typeof(GestoreFramework.clsWF_MTesta_Collection);
            // 
            // clsWFMCorpoCollectionBindingSource
            // 
            this.clsWFMCorpoCollectionBindingSource.DataSource = typeof(GestoreFramework.clsWF_MCorpo_Collection);
            // 
            // statoWorkFlowBindingSource
            // 
            this.statoWorkFlowBindingSource.DataSource = typeof(Utility.StatoWorkFlow);
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.DisplayName = null;
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement1,
            this.commandBarStripElement2});
            this.commandBarRowElement1.Text = "";
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNote,
            this.btnIndicizzazione,
            this.btnVisualizzaFascicolo,
            this.btnVisualizzaAttivitaPerFascicolo,
            this.cmdChiudiAttivita,
            this.btnChiudiApriLibera,
            this.btnRinvia,
            this.cmdCambiaGruppo,
            this.btnSelezionaNuovoFlusso,
            this.btnChiudi});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // btnNote
            // 
            this.btnNote.AccessibleDescription = "note";
            this.btnNote.AccessibleName = "note";
            this.btnNote.DisplayName = "commandBarButton1";
            this.btnNote.Image = ((System.Drawing.Image)(resources.GetObject("btnNote.Image")));
            this.btnNote.Name = "btnNote";
            this.btnNote.Text = "";
            this.btnNote.ToolTipText = "Note";
            this.btnNote.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNote.Click += new System.EventHandler(this.btnNote_Click);
            // 
            // btnIndicizzazione
            // 
            this.btnIndicizzazione.AccessibleDescription = "Indicizzazione";
            this.btnIndicizzazione.AccessibleName = "Indicizzazione";
            this.btnIndicizzazione.DisplayName = "Indicizzazione";
            this.btnIndicizzazione.DrawBorder = true;
            this.btnIndicizzazione.Image = ((System.Drawing.Image)(resources.GetObject("btnIndicizzazione.Image")));
            this.btnIndicizzazione.Name = "btnIndicizzazione";
            this.btnIndicizzazione.Text = "Indicizzazione";
            this.btnIndicizzazione.ToolTipText = "Indicizzazione";
            this.btnIndicizzazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnIndicizzazione.Click += new System.EventHandler(this.btnIndicizzazione_Click);
            // 
            // btnVisualizzaFascicolo
            // 
            this.btnVisualizzaFascicolo.AccessibleDescription = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.AccessibleName = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.DisplayName = "commandBarButton1";
            this.btnVisualizzaFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaFascicolo.Image")));
            this.btnVisualizzaFascicolo.Name = "btnVisualizzaFascicolo";
            this.btnVisualizzaFascicolo.Text = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.ToolTipText = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizzaFascicolo.Click += new System.EventHandler(this.btnVisualizzaFascicolo_Click);
            // 
            // btnVisualizzaAttivitaPerFascicolo
            // 
            this.btnVisualizzaAttivitaPerFascicolo.AccessibleDescription = "Visualizza storico attività";
            this.btnVisualizzaAttivitaPerFascicolo.AccessibleName = "Visualizza storico attività";
            this.btnVisualizzaAttivitaPerFascicolo.DisplayName = "Visualizza storico attività";
            this.btnVisualizzaAttivitaPerFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaAttivitaPerFascicolo.Image")));
            this.btnVisualizzaAttivitaPerFascicolo.Name = "btnVisualizzaAttivitaPerFascicolo";
            this.btnVisualizzaAttivitaPerFascicolo.Text = "Visualizza storico attività";
            this.btnVisualizzaAttivitaPerFascicolo.ToolTipText = "Visualizza storico attività";
            this.btnVisualizzaAttivitaPerFascicolo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizzaAttivitaPerFascicolo.Click += new System.EventHandler(this.btnVisualizzaAttivitaPerFascicolo_Click);
            // 
            // cmdChiudiAttivita
            // 
            this.cmdChiudiAttivita.AccessibleDescription = "Chiudi Attivita";
            this.cmdChiudiAttivita.AccessibleName = "Chiudi Attivita";
            this.cmdChiudiAttivita.DisplayName = "Chiudi ";
            this.cmdChiudiAttivita.Image = ((System.Drawing.Image)(resources.GetObject("cmdChiudiAttivita.Image")));
            this.cmdChiudiAttivita.Name = "cmdChiudiAttivita";
            this.cmdChiudiAttivita.Text = "Chiudi Attivita";
            this.cmdChiudiAttivita.ToolTipText = "Chiudi Attivita";
            this.cmdChiudiAttivita.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.cmdChiudiAttivita.Click += new System.EventHandler(this.cmdChiudiAttivita_Click);
            // 
            // btnChiudiApriLibera
            // 
            this.btnChiudiApriLibera.AccessibleDescription = "Chiudi Attivita e Inserisci Libera";
            this.btnChiudiApriLibera.AccessibleName = "Chiudi Attivita e Inserisci Libera";
            this.btnChiudiApriLibera.DisplayName = "Chiudi Apri Libera";
            this.btnChiudiApriLibera.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudiApriLibera.Image")));
            this.btnChiudiApriLibera.Name = "btnChiudiApriLibera";
            this.btnChiudiApriLibera.Text = "Chiudi Attivita e Inserisci Libera";
            this.btnChiudiApriLibera.ToolTipText = "Chiudi attività e apri libera";
            this.btnChiudiApriLibera.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudiApriLibera.Click += new System.EventHandler(this.btnChiudiApriLibera_Click);
            // 
            // btnRinvia
            // 
            this.btnRinvia.AccessibleDescription = "Rinvia";
            this.btnRinvia.AccessibleName = "Rinvia";
            this.btnRinvia.DisplayName = "commandBarButton1";
            this.btnRinvia.Image = ((System.Drawing.Image)(resources.GetObject("btnRinvia.Image")));
            this.btnRinvia.Name = "btnRinvia";
            this.btnRinvia.Text = "Rinvia";
            this.btnRinvia.ToolTipText = "Respingi attività";
            this.btnRinvia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRinvia.Click += new System.EventHandler(this.btnRinvia_Click);
            // 
            // cmdCambiaGruppo
            // 
            this.cmdCambiaGruppo.AccessibleDescription = "CambiaGruppo";
            this.cmdCambiaGruppo.AccessibleName = "CambiaGruppo";
            this.cmdCambiaGruppo.DisplayName = "Cambia Gruppo";
            this.cmdCambiaGruppo.Image = ((System.Drawing.Image)(resources.GetObject("cmdCambiaGruppo.Image")));
            this.cmdCambiaGruppo.Name = "cmdCambiaGruppo";
            this.cmdCambiaGruppo.Text = "CambiaGruppo";
            this.cmdCambiaGruppo.ToolTipText = "Cambia Gruppo";
            this.cmdCambiaGruppo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.cmdCambiaGruppo.Click += new System.EventHandler(this.cmdCambiaGruppo_Click);
            // 
            // btnSelezionaNuovoFlusso
            // 
            this.btnSelezionaNuovoFlusso.DisplayName = "commandBarButton1";
            this.btnSelezionaNuovoFlusso.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaCampiArchiviazione_rollOver_;
            this.btnSelezionaNuovoFlusso.Name = "btnSelezionaNuovoFlusso";
            this.btnSelezionaNuovoFlusso.Text = "";
            this.btnSelezionaNuovoFlusso.ToolTipText = "Seleziona Nuovo Flusso";
            this.btnSelezionaNuovoFlusso.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSelezionaNuovoFlusso.Click += new System.EventHandler(this.btnSelezionaNuovoFlusso_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.AccessibleDescription = "Chiudi";
            this.btnChiudi.AccessibleName = "Chiudi";
            this.btnChiudi.DisplayName = "Chiudi";
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "";
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // commandBarStripElement2
            // 
            this.commandBarStripElement2.DisplayName = "commandBarStripElement2";
            this.commandBarStripElement2.FloatingForm = null;
            this.commandBarStripElement2.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarLabel1,
            this.txtTopGriglia,
            this.btnFiltra,
            this.cmdAttivitaAperte,
            this.cmdTuttiUtenti});
            this.commandBarStripElement2.Name = "commandBarStripElement2";
            this.commandBarStripElement2.Text = "";
            // 
            // commandBarLabel1
            // 
            this.commandBarLabel1.AccessibleDescription = "Numero record ";
            this.commandBarLabel1.AccessibleName = "Numero record ";
            this.commandBarLabel1.AutoSize = false;
            this.commandBarLabel1.Bounds = new System.Drawing.Rectangle(0, 0, 100, 29);
            this.commandBarLabel1.DisplayName = "commandBarLabel1";
            this.commandBarLabel1.Name = "commandBarLabel1";
            this.commandBarLabel1.Text = "Numero record ";
            this.commandBarLabel1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // txtTopGriglia
            // 
            this.txtTopGriglia.DisplayName = "";
            this.txtTopGriglia.Name = "txtTopGriglia";
            this.txtTopGriglia.Text = "";
            this.txtTopGriglia.ToolTipText = "Imposta num record visibili";
            this.txtTopGriglia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnFiltra
            // 
            this.btnFiltra.AccessibleDescription = "Filtra";
            this.btnFiltra.AccessibleName = "Filtra";
            this.btnFiltra.DisplayName = "Filtra";
            this.btnFiltra.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltra.Image")));
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Text = "";
            this.btnFiltra.ToolTipText = "Applica numero record";
            this.btnFiltra.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // cmdAttivitaAperte
            // 
            this.cmdAttivitaAperte.AccessibleDescription = "Attivita Aperte";
            this.cmdAttivitaAperte.AccessibleName = "Attivita Aperte";
            this.cmdAttivitaAperte.DisplayName = "commandBarHostItem1";
            this.cmdAttivitaAperte.Name = "cmdAttivitaAperte";
            this.cmdAttivitaAperte.Text = "Attivita Aperte";
            this.cmdAttivitaAperte.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // cmdTuttiUtenti
            // 
            this.cmdTuttiUtenti.AccessibleDescription = "cmdAttivitaTuttiUtenti";
            this.cmdTuttiUtenti.AccessibleName = "cmdAttivitaTuttiUtenti";
            this.cmdTuttiUtenti.DisplayName = "commandBarHostItem1";
            this.cmdTuttiUtenti.Name = "cmdTuttiUtenti";
            this.cmdTuttiUtenti.Text = "cmdAttivitaTuttiUtenti";
            this.cmdTuttiUtenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarRowElement2
            // 
            this.commandBarRowElement2.DisplayName = null;
            this.commandBarRowElement2.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement2.Text = "";
            // 
            // txtDataInizioRecuperoEmail
            // 
            this.txtDataInizioRecuperoEmail.AutoSize = true;
            this.txtDataInizioRecuperoEmail.Dock = System.Windows.Forms.DockStyle.Top;
            this.txtDataInizioRecuperoEmail.Location = new System.Drawing.Point(0, 0);
            this.txtDataInizioRecuperoEmail.Name = "txtDataInizioRecuperoEmail";
            this.txtDataInizioRecuperoEmail.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1,
            this.commandBarRowElement2});
            this.txtDataInizioRecuperoEmail.Size = new System.Drawing.Size(1219, 58);
            this.txtDataInizioRecuperoEmail.TabIndex = 7;
            // 
            // grdConsolle
            // 
            this.grdConsolle.AutoScroll = true;
            this.grdConsolle.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdConsolle.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdConsolle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdConsolle.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdConsolle.Location = new System.Drawing.Point(0, 58);
            // 
            // 
            // 
            this.grdConsolle.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdConsolle.MasterTemplate.AllowAddNewRow = false;
            this.grdConsolle.MasterTemplate.AllowEditRow = false;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "IdAttivitaWorkFlow";
            gridViewDecimalColumn1.HeaderText = "IdAttivitaWorkFlow";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IdAttivitaWorkFlow";
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "IdAttivitaWorkFlowPadre";
            gridViewDecimalColumn2.HeaderText = "IdAttivitaWorkFlowPadre";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.Name = "IdAttivitaWorkFlowPadre";
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "wmt_Codice";
            gridViewDecimalColumn3.HeaderText = "wmt_Codice";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "wmt_Codice";
            gridViewComboBoxColumn1.DataSource = this.clsWFMTestaCollectionBindingSource;
            gridViewComboBoxColumn1.DataType = typeof(System.Nullable<int>);
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "wmt_Codice";
            gridViewComboBoxColumn1.HeaderText = "Work flow";
            gridViewComboBoxColumn1.Name = "Work flow";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 110;
            gridViewTextBoxColumn1.FieldName = "DescrizioneFascicolo";
            gridViewTextBoxColumn1.HeaderText = "Descrizione Fascicolo";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "DescrizioneFascicolo";
            gridViewTextBoxColumn1.Width = 150;
            gridViewDecimalColumn4.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn4.FieldName = "codiceFascicolo";
            gridViewDecimalColumn4.HeaderText = "codiceFascicolo";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.IsVisible = false;
            gridViewDecimalColumn4.Name = "codiceFascicolo";
            gridViewDecimalColumn4.Width = 97;
            gridViewDecimalColumn5.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn5.FieldName = "wmc_codice";
            gridViewDecimalColumn5.HeaderText = "wmc_codice";
            gridViewDecimalColumn5.IsAutoGenerated = true;
            gridViewDecimalColumn5.IsVisible = false;
            gridViewDecimalColumn5.Name = "wmc_codice";
            gridViewDecimalColumn5.Width = 101;
            gridViewComboBoxColumn2.DataSource = this.clsWFMCorpoCollectionBindingSource;
            gridViewComboBoxColumn2.DataType = typeof(System.Nullable<int>);
            gridViewComboBoxColumn2.DisplayMember = "descrAtt";
            gridViewComboBoxColumn2.FieldName = "wmc_codice";
            gridViewComboBoxColumn2.HeaderText = "Attivita";
            gridViewComboBoxColumn2.Name = "Attivita";
            gridViewComboBoxColumn2.ValueMember = "codice";
            gridViewComboBoxColumn2.Width = 150;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "dataCreazione";
            gridViewDateTimeColumn1.HeaderText = "Data Creazione";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "dataCreazione";
            gridViewDateTimeColumn1.Width = 110;
            gridViewDateTimeColumn2.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn2.FieldName = "dataPrevistaChiusura";
            gridViewDateTimeColumn2.HeaderText = "Data Prevista Chiusura";
            gridViewDateTimeColumn2.IsAutoGenerated = true;
            gridViewDateTimeColumn2.Name = "dataPrevistaChiusura";
            gridViewDateTimeColumn2.Width = 110;
            gridViewDateTimeColumn3.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn3.FieldName = "dataChiusura";
            gridViewDateTimeColumn3.HeaderText = "Data Chiusura";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.Name = "dataChiusura";
            gridViewDateTimeColumn3.Width = 110;
            gridViewTextBoxColumn2.FieldName = "CodGruppoInCarico";
            gridViewTextBoxColumn2.HeaderText = "Gruppo  In Carico";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "CodGruppoInCarico";
            gridViewTextBoxColumn2.Width = 110;
            gridViewTextBoxColumn3.FieldName = "UtenteChiusura";
            gridViewTextBoxColumn3.HeaderText = "Utente Chiusura";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "UtenteChiusura";
            gridViewTextBoxColumn3.Width = 110;
            gridViewTextBoxColumn4.FieldName = "UtenteApertura";
            gridViewTextBoxColumn4.HeaderText = "Utente Apertura";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "UtenteApertura";
            gridViewTextBoxColumn4.Width = 110;
            gridViewComboBoxColumn3.DataSource = this.statoWorkFlowBindingSource;
            gridViewComboBoxColumn3.DisplayMember = "StatoDecodifica";
            gridViewComboBoxColumn3.FieldName = "stato";
            gridViewComboBoxColumn3.HeaderText = "Stato Attività";
            gridViewComboBoxColumn3.Name = "StatoAttivita";
            gridViewComboBoxColumn3.ValueMember = "StatoValue";
            gridViewTextBoxColumn5.FieldName = "Stato";
            gridViewTextBoxColumn5.HeaderText = "Stato";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "Stato";
            gridViewTextBoxColumn5.Width = 110;
            gridViewTextBoxColumn6.FieldName = "NotePerRespinta";
            gridViewTextBoxColumn6.HeaderText = "Note Mittente";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "NotePerRespinta";
            gridViewTextBoxColumn6.Width = 110;
            gridViewTextBoxColumn7.Expression = "";
            gridViewTextBoxColumn7.FieldName = "NoteUtente";
            gridViewTextBoxColumn7.HeaderText = "Note Utente";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.MaxLength = 10;
            gridViewTextBoxColumn7.Name = "NoteUtente";
            gridViewTextBoxColumn7.Width = 112;
            this.grdConsolle.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn1,
            gridViewDecimalColumn4,
            gridViewDecimalColumn5,
            gridViewComboBoxColumn2,
            gridViewDateTimeColumn1,
            gridViewDateTimeColumn2,
            gridViewDateTimeColumn3,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewComboBoxColumn3,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7});
            this.grdConsolle.MasterTemplate.DataSource = this.clsWFAttivitaCollectionBindingSource;
            this.grdConsolle.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdConsolle.MasterTemplate.EnableFiltering = true;
            this.grdConsolle.MasterTemplate.MultiSelect = true;
            this.grdConsolle.MasterTemplate.ShowFilteringRow = false;
            this.grdConsolle.MasterTemplate.ShowGroupedColumns = true;
            this.grdConsolle.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdConsolle.Name = "grdConsolle";
            this.grdConsolle.ShowHeaderCellButtons = true;
            this.grdConsolle.Size = new System.Drawing.Size(1219, 470);
            this.grdConsolle.TabIndex = 8;
            this.grdConsolle.ThemeName = "ThemeBF";
            this.grdConsolle.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdConsolle_CellFormatting);
            // 
            // clsWFAttivitaCollectionBindingSource
            // 
            this.clsWFAttivitaCollectionBindingSource.AllowNew = true;
            this.clsWFAttivitaCollectionBindingSource.DataSource = typeof(GestoreFramework.ClsWF_Attivita_Collection);
            // 
            // FrmWF_Consolle
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1219, 528);
            this.Controls.Add(this.grdConsolle);
            this.Controls.Add(this.txtDataInizioRecuperoEmail);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FrmWF_Consolle";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "CONSOLLE ATTIVITA' WORKFLOW  (utente: )";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_Consolle_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_Consolle_Load);
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.statoWorkFlowBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataInizioRecuperoEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFAttivitaCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton btnNote;
        private Telerik.WinControls.UI.CommandBarButton btnChiudi;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement2;
        private Telerik.WinControls.UI.CommandBarLabel commandBarLabel1;
        private Telerik.WinControls.UI.CommandBarTextBox txtTopGriglia;
        private Telerik.WinControls.UI.CommandBarButton btnFiltra;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement2;
        private Telerik.WinControls.UI.RadCommandBar txtDataInizioRecuperoEmail;
        public Telerik.WinControls.UI.RadGridView grdConsolle;
        private System.Windows.Forms.BindingSource clsWFAttivitaCollectionBindingSource;
        private System.Windows.Forms.BindingSource clsWFMTestaCollectionBindingSource;
        private System.Windows.Forms.BindingSource clsWFMCorpoCollectionBindingSource;
        private Telerik.WinControls.UI.CommandBarHostItem cmdAttivitaAperte;
        private Telerik.WinControls.UI.CommandBarButton cmdChiudiAttivita;
        private Telerik.WinControls.UI.CommandBarButton btnVisualizzaFascicolo;
        private Telerik.WinControls.UI.CommandBarButton btnIndicizzazione;
        private Telerik.WinControls.UI.CommandBarButton btnVisualizzaAttivitaPerFascicolo;
        private System.Windows.Forms.BindingSource statoWorkFlowBindingSource;
        private Telerik.WinControls.UI.CommandBarButton btnChiudiApriLibera;
        private Telerik.WinControls.UI.CommandBarButton btnRinvia;
        private Telerik.WinControls.UI.CommandBarHostItem cmdTuttiUtenti;
        private Telerik.WinControls.UI.CommandBarButton cmdCambiaGruppo;
        private Telerik.WinControls.UI.CommandBarButton btnSelezionaNuovoFlusso;
    }
}
