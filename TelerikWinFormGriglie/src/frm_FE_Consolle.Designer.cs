namespace TelerikWinFormGriglie
{
    partial class frm_FE_Consolle
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn4 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn4 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn11 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn12 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_Consolle));
            this.grdConsolle = new Telerik.WinControls.UI.RadGridView();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.txtDataInizioRecuperoEmail = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.cmdSelezionaTutti = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDeseleziona = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarSeparator1 = new Telerik.WinControls.UI.CommandBarSeparator();
            this.btnImport = new Telerik.WinControls.UI.CommandBarButton();
            this.btnModifica = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisualizza = new Telerik.WinControls.UI.CommandBarButton();
            this.btnFirma = new Telerik.WinControls.UI.CommandBarButton();
            this.btnInvioSDI = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAggiornaStatoSDI = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaFirmato = new Telerik.WinControls.UI.CommandBarButton();
            this.btnElimina = new Telerik.WinControls.UI.CommandBarButton();
            this.btnNote = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarSeparator3 = new Telerik.WinControls.UI.CommandBarSeparator();
            this.btnStampaPdf = new Telerik.WinControls.UI.CommandBarButton();
            this.btnCambioDittaImpInf = new Telerik.WinControls.UI.CommandBarButton();
            this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement2 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarLabel1 = new Telerik.WinControls.UI.CommandBarLabel();
            this.txtTopGriglia = new Telerik.WinControls.UI.CommandBarTextBox();
            this.btnFiltra = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarLabel2 = new Telerik.WinControls.UI.CommandBarLabel();
            this.txtDataInizioLettura = new Telerik.WinControls.UI.CommandBarTextBox();
            this.btnControlloNotifiche = new Telerik.WinControls.UI.CommandBarButton();
            this.btnViewNotifiche = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAddNotifica = new Telerik.WinControls.UI.CommandBarButton();
            this.DocEasyCmd = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnInvioFattureDocEasy = new Telerik.WinControls.UI.CommandBarButton();
            this.btnControlloStatoDoceEasy = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement4 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnFiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.btnApplicaFiltriImpostati = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarRowElement2 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarRowElement3 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.chkMantieniNotifiche = new System.Windows.Forms.CheckBox();
            this.uC_FE_FiltroConsolle1 = new TelerikWinFormGriglie.FatturaElettronica.UC_FE_FiltroConsolle();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.oFDXmlImport = new System.Windows.Forms.OpenFileDialog();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataInizioRecuperoEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdConsolle
            // 
            this.grdConsolle.AutoScroll = true;
            this.grdConsolle.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdConsolle.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdConsolle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdConsolle.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdConsolle.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdConsolle.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdConsolle.MasterTemplate.AllowAddNewRow = false;
            gridViewCheckBoxColumn1.FieldName = "Selezionato";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "Selezionato";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "Selezionato";
            gridViewCheckBoxColumn1.Width = 86;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "ID_Record";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "ID Record";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "ID_Record";
            gridViewDecimalColumn1.Width = 77;
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "CodiceCategoria";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Categoria";
            gridViewComboBoxColumn1.Name = "ddlCodCategoria";
            gridViewComboBoxColumn1.ValueMember = "Codice";
            gridViewComboBoxColumn1.Width = 75;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "ChiaveRecordCategoria";
            gridViewDecimalColumn2.FormatString = "";
            gridViewDecimalColumn2.HeaderText = "Chiave Record Cat.";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.Name = "ChiaveRecordCategoria";
            gridViewDecimalColumn2.Width = 24;
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "ChiaveRecordCategoriaPDF";
            gridViewDecimalColumn3.FormatString = "";
            gridViewDecimalColumn3.HeaderText = "Chiave Record Cat. PDF";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "ChiaveRecordCategoriaPDF";
            gridViewDecimalColumn3.Width = 25;
            gridViewTextBoxColumn1.FieldName = "CodiceDitta";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Codice Ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodiceDitta";
            gridViewTextBoxColumn1.Width = 26;
            gridViewTextBoxColumn2.FieldName = "CodiceDittaImprontaInformatica";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Codice Ditta Imp. Inf.";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "CodiceDittaImprontaInformatica";
            gridViewTextBoxColumn2.Width = 132;
            gridViewComboBoxColumn2.DisplayMember = "descr";
            gridViewComboBoxColumn2.FieldName = "StatoCodice";
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Stato";
            gridViewComboBoxColumn2.Name = "ddlStato";
            gridViewComboBoxColumn2.ValueMember = "codice";
            gridViewComboBoxColumn2.Width = 53;
            gridViewComboBoxColumn3.DisplayMember = "descr";
            gridViewComboBoxColumn3.FieldName = "StatoSDI";
            gridViewComboBoxColumn3.FormatString = "";
            gridViewComboBoxColumn3.HeaderText = "Stato SDI";
            gridViewComboBoxColumn3.Name = "ddlStatoSDI";
            gridViewComboBoxColumn3.ValueMember = "codice";
            gridViewComboBoxColumn3.Width = 75;
            gridViewComboBoxColumn4.DisplayMember = "descr";
            gridViewComboBoxColumn4.FieldName = "StatoPA";
            gridViewComboBoxColumn4.FormatString = "";
            gridViewComboBoxColumn4.HeaderText = "Stato PA";
            gridViewComboBoxColumn4.Name = "ddlStatoPA";
            gridViewComboBoxColumn4.ValueMember = "codice";
            gridViewComboBoxColumn4.Width = 71;
            gridViewTextBoxColumn3.FieldName = "StatoDocEasy";
            gridViewTextBoxColumn3.HeaderText = "Stato DocEasy";
            gridViewTextBoxColumn3.Name = "StatoDocEasy";
            gridViewTextBoxColumn3.Width = 101;
            gridViewTextBoxColumn4.FieldName = "NomeFileOriginale";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "Nome File Originale";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "NomeFileOriginale";
            gridViewTextBoxColumn4.Width = 27;
            gridViewTextBoxColumn5.FieldName = "IdSdi";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "ID SDI";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "IdSdi";
            gridViewTextBoxColumn5.Width = 59;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "DataInvioSdi";
            gridViewDateTimeColumn1.FormatString = "";
            gridViewDateTimeColumn1.HeaderText = "Data Invio SDI";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "DataInvioSdi";
            gridViewDateTimeColumn1.Width = 99;
            gridViewDateTimeColumn2.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn2.FieldName = "DataPresaInCaricoPA";
            gridViewDateTimeColumn2.FormatString = "";
            gridViewDateTimeColumn2.HeaderText = "Data Presa In Carico PA";
            gridViewDateTimeColumn2.IsAutoGenerated = true;
            gridViewDateTimeColumn2.Name = "DataPresaInCaricoPA";
            gridViewDateTimeColumn2.Width = 149;
            gridViewTextBoxColumn6.FieldName = "U_MsgIdPec";
            gridViewTextBoxColumn6.FormatString = "";
            gridViewTextBoxColumn6.HeaderText = "ID Mess. Pec.";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.Name = "U_MsgIdPec";
            gridViewTextBoxColumn6.Width = 96;
            gridViewDateTimeColumn3.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn3.FieldName = "DataGenerazioneXML";
            gridViewDateTimeColumn3.FormatString = "";
            gridViewDateTimeColumn3.HeaderText = "Data Generazione XML";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.Name = "DataGenerazioneXML";
            gridViewDateTimeColumn3.Width = 144;
            gridViewTextBoxColumn7.FieldName = "Note";
            gridViewTextBoxColumn7.FormatString = "";
            gridViewTextBoxColumn7.HeaderText = "Note";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.Name = "Note";
            gridViewDateTimeColumn4.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn4.FieldName = "DocData";
            gridViewDateTimeColumn4.FormatString = "";
            gridViewDateTimeColumn4.HeaderText = "Data Doc.";
            gridViewDateTimeColumn4.IsAutoGenerated = true;
            gridViewDateTimeColumn4.Name = "DocData";
            gridViewDateTimeColumn4.Width = 76;
            gridViewTextBoxColumn8.FieldName = "DocNum";
            gridViewTextBoxColumn8.FormatString = "";
            gridViewTextBoxColumn8.HeaderText = "Num. Doc.";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.Name = "DocNum";
            gridViewTextBoxColumn8.Width = 80;
            gridViewTextBoxColumn9.FieldName = "DocTipo";
            gridViewTextBoxColumn9.FormatString = "";
            gridViewTextBoxColumn9.HeaderText = "Tipo Doc.";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.Name = "DocTipo";
            gridViewTextBoxColumn9.Width = 75;
            gridViewTextBoxColumn10.FieldName = "DocCliente";
            gridViewTextBoxColumn10.FormatString = "";
            gridViewTextBoxColumn10.HeaderText = "Doc. Cliente";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.Name = "DocCliente";
            gridViewTextBoxColumn10.Width = 88;
            gridViewTextBoxColumn11.FieldName = "DocClienteRagioneSociale";
            gridViewTextBoxColumn11.FormatString = "";
            gridViewTextBoxColumn11.HeaderText = "Doc. Cliente Ragione Sociale";
            gridViewTextBoxColumn11.IsAutoGenerated = true;
            gridViewTextBoxColumn11.Name = "DocClienteRagioneSociale";
            gridViewTextBoxColumn11.Width = 173;
            gridViewTextBoxColumn12.FieldName = "DocSerie";
            gridViewTextBoxColumn12.FormatString = "";
            gridViewTextBoxColumn12.HeaderText = "Serie Doc.";
            gridViewTextBoxColumn12.IsAutoGenerated = true;
            gridViewTextBoxColumn12.Name = "DocSerie";
            gridViewTextBoxColumn12.Width = 79;
            this.grdConsolle.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewDecimalColumn1,
            gridViewComboBoxColumn1,
            gridViewDecimalColumn2,
            gridViewDecimalColumn3,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewComboBoxColumn2,
            gridViewComboBoxColumn3,
            gridViewComboBoxColumn4,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewDateTimeColumn1,
            gridViewDateTimeColumn2,
            gridViewTextBoxColumn6,
            gridViewDateTimeColumn3,
            gridViewTextBoxColumn7,
            gridViewDateTimeColumn4,
            gridViewTextBoxColumn8,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10,
            gridViewTextBoxColumn11,
            gridViewTextBoxColumn12});
            this.grdConsolle.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdConsolle.MasterTemplate.EnableFiltering = true;
            this.grdConsolle.MasterTemplate.ShowFilteringRow = false;
            this.grdConsolle.MasterTemplate.ShowGroupedColumns = true;
            this.grdConsolle.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdConsolle.Name = "grdConsolle";
            this.grdConsolle.ShowHeaderCellButtons = true;
            this.grdConsolle.Size = new System.Drawing.Size(1072, 331);
            this.grdConsolle.TabIndex = 5;
            this.grdConsolle.ThemeName = "ThemeBF";
            this.grdConsolle.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdConsolle_CellBeginEdit);
            this.grdConsolle.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdConsolle_CellEndEdit);
            this.grdConsolle.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdConsolle_CellValidating);
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(1072, 666);
            this.radSplitContainer1.TabIndex = 7;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.txtDataInizioRecuperoEmail);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(1072, 28);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1883365F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 28);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 28);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -99);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // txtDataInizioRecuperoEmail
            // 
            this.txtDataInizioRecuperoEmail.AutoSize = true;
            this.txtDataInizioRecuperoEmail.Dock = System.Windows.Forms.DockStyle.Top;
            this.txtDataInizioRecuperoEmail.Location = new System.Drawing.Point(0, 0);
            this.txtDataInizioRecuperoEmail.Name = "txtDataInizioRecuperoEmail";
            this.txtDataInizioRecuperoEmail.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1,
            this.commandBarRowElement2,
            this.commandBarRowElement3});
            this.txtDataInizioRecuperoEmail.Size = new System.Drawing.Size(1072, 83);
            this.txtDataInizioRecuperoEmail.TabIndex = 6;
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.DisplayName = null;
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement1,
            this.commandBarStripElement2,
            this.commandBarStripElement3,
            this.DocEasyCmd,
            this.commandBarStripElement4});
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
            this.cmdSelezionaTutti,
            this.btnDeseleziona,
            this.commandBarSeparator1,
            this.btnImport,
            this.btnModifica,
            this.btnVisualizza,
            this.btnFirma,
            this.btnInvioSDI,
            this.btnAggiornaStatoSDI,
            this.btnEliminaFirmato,
            this.btnElimina,
            this.btnNote,
            this.commandBarSeparator3,
            this.btnStampaPdf,
            this.btnCambioDittaImpInf,
            this.btnChiudi});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // cmdSelezionaTutti
            // 
            this.cmdSelezionaTutti.AccessibleDescription = "commandBarButton1";
            this.cmdSelezionaTutti.AccessibleName = "commandBarButton1";
            this.cmdSelezionaTutti.DisplayName = "Seleziona tutti";
            this.cmdSelezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("cmdSelezionaTutti.Image")));
            this.cmdSelezionaTutti.Name = "cmdSelezionaTutti";
            this.cmdSelezionaTutti.Text = "Seleziona tutti";
            this.cmdSelezionaTutti.ToolTipText = "Seleziona tutti";
            this.cmdSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.cmdSelezionaTutti.Click += new System.EventHandler(this.cmdSelezionaTutti_Click);
            // 
            // btnDeseleziona
            // 
            this.btnDeseleziona.AccessibleDescription = "Deseleziona";
            this.btnDeseleziona.AccessibleName = "Deseleziona";
            this.btnDeseleziona.DisplayName = "Deseleziona tutti";
            this.btnDeseleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnDeseleziona.Image")));
            this.btnDeseleziona.Name = "btnDeseleziona";
            this.btnDeseleziona.Text = "Deseleziona tutti";
            this.btnDeseleziona.ToolTipText = "Deseleziona tutti";
            this.btnDeseleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDeseleziona.Click += new System.EventHandler(this.btnDeseleziona_Click);
            // 
            // commandBarSeparator1
            // 
            this.commandBarSeparator1.AccessibleDescription = "commandBarSeparator1";
            this.commandBarSeparator1.AccessibleName = "commandBarSeparator1";
            this.commandBarSeparator1.DisplayName = "commandBarSeparator1";
            this.commandBarSeparator1.Name = "commandBarSeparator1";
            this.commandBarSeparator1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.commandBarSeparator1.VisibleInOverflowMenu = false;
            // 
            // btnImport
            // 
            this.btnImport.AccessibleDescription = "Import Manuale xml";
            this.btnImport.AccessibleName = "Import Manuale xml";
            this.btnImport.DisplayName = "Import file manuale xml";
            this.btnImport.Image = ((System.Drawing.Image)(resources.GetObject("btnImport.Image")));
            this.btnImport.Name = "btnImport";
            this.btnImport.Text = "Importa manualmente un file Xml";
            this.btnImport.ToolTipText = "Importa manualmente un file Xml";
            this.btnImport.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnImport.Click += new System.EventHandler(this.btnImport_Click);
            // 
            // btnModifica
            // 
            this.btnModifica.AccessibleDescription = "Modifica";
            this.btnModifica.AccessibleName = "Modifica";
            this.btnModifica.DisplayName = "Modifica";
            this.btnModifica.Image = ((System.Drawing.Image)(resources.GetObject("btnModifica.Image")));
            this.btnModifica.Name = "btnModifica";
            this.btnModifica.Text = "Modifica documento";
            this.btnModifica.ToolTipText = "Modifica documento";
            this.btnModifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnModifica.Click += new System.EventHandler(this.btnModifica_Click);
            // 
            // btnVisualizza
            // 
            this.btnVisualizza.AccessibleDescription = "Visualizza";
            this.btnVisualizza.AccessibleName = "Visualizza";
            this.btnVisualizza.DisplayName = "Visualizza";
            this.btnVisualizza.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizza.Image")));
            this.btnVisualizza.Name = "btnVisualizza";
            this.btnVisualizza.Text = "Visualizza documento";
            this.btnVisualizza.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizza.ToolTipText = "Visualizza documento";
            this.btnVisualizza.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizza.Click += new System.EventHandler(this.btnVisualizza_Click);
            // 
            // btnFirma
            // 
            this.btnFirma.AccessibleDescription = "Firma";
            this.btnFirma.AccessibleName = "Firma";
            this.btnFirma.DisplayName = "Firma";
            this.btnFirma.Image = ((System.Drawing.Image)(resources.GetObject("btnFirma.Image")));
            this.btnFirma.Name = "btnFirma";
            this.btnFirma.Text = "Firma il documento";
            this.btnFirma.ToolTipText = "Firma il documento";
            this.btnFirma.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFirma.Click += new System.EventHandler(this.btnFirma_Click);
            // 
            // btnInvioSDI
            // 
            this.btnInvioSDI.AccessibleDescription = "InvioSDI";
            this.btnInvioSDI.AccessibleName = "InvioSDI";
            this.btnInvioSDI.DisplayName = "Invio SDI";
            this.btnInvioSDI.Image = ((System.Drawing.Image)(resources.GetObject("btnInvioSDI.Image")));
            this.btnInvioSDI.Name = "btnInvioSDI";
            this.btnInvioSDI.Text = "Invia documento a SDI";
            this.btnInvioSDI.ToolTipText = "Invia documento a SDI";
            this.btnInvioSDI.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnInvioSDI.Click += new System.EventHandler(this.btnInvioSDI_Click);
            // 
            // btnAggiornaStatoSDI
            // 
            this.btnAggiornaStatoSDI.AccessibleDescription = "Aggiorna stato SDI";
            this.btnAggiornaStatoSDI.AccessibleName = "Aggiorna stato SDI";
            this.btnAggiornaStatoSDI.DisplayName = "Aggiorna stato SDI";
            this.btnAggiornaStatoSDI.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaStatoSDI.Image")));
            this.btnAggiornaStatoSDI.Name = "btnAggiornaStatoSDI";
            this.btnAggiornaStatoSDI.Text = "Aggiorna stato documento SDI";
            this.btnAggiornaStatoSDI.ToolTipText = "Aggiorna stato documento SDI";
            this.btnAggiornaStatoSDI.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnAggiornaStatoSDI.Click += new System.EventHandler(this.btnAggiornaStatoSDI_Click);
            // 
            // btnEliminaFirmato
            // 
            this.btnEliminaFirmato.AccessibleDescription = "Elimina Firmato";
            this.btnEliminaFirmato.AccessibleName = "Elimina Firmato";
            this.btnEliminaFirmato.DisplayName = "Elimina firmato";
            this.btnEliminaFirmato.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaFirmato.Image")));
            this.btnEliminaFirmato.Name = "btnEliminaFirmato";
            this.btnEliminaFirmato.Text = "Elimina firmato";
            this.btnEliminaFirmato.ToolTipText = "Elimina firmato";
            this.btnEliminaFirmato.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaFirmato.Click += new System.EventHandler(this.btnEliminaFirmato_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "Elimina File";
            this.btnElimina.AccessibleName = "Elimina File";
            this.btnElimina.DisplayName = "Elimina file";
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina file";
            this.btnElimina.ToolTipText = "Elimina file";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnNote
            // 
            this.btnNote.AccessibleDescription = "note";
            this.btnNote.AccessibleName = "note";
            this.btnNote.DisplayName = "Note";
            this.btnNote.Image = ((System.Drawing.Image)(resources.GetObject("btnNote.Image")));
            this.btnNote.Name = "btnNote";
            this.btnNote.Text = "Note";
            this.btnNote.ToolTipText = "Note";
            this.btnNote.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNote.Click += new System.EventHandler(this.btnNote_Click);
            // 
            // commandBarSeparator3
            // 
            this.commandBarSeparator3.AccessibleDescription = "commandBarSeparator3";
            this.commandBarSeparator3.AccessibleName = "commandBarSeparator3";
            this.commandBarSeparator3.DisplayName = "commandBarSeparator3";
            this.commandBarSeparator3.Name = "commandBarSeparator3";
            this.commandBarSeparator3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.commandBarSeparator3.VisibleInOverflowMenu = false;
            // 
            // btnStampaPdf
            // 
            this.btnStampaPdf.AccessibleDescription = "Stampa";
            this.btnStampaPdf.AccessibleName = "Stampa";
            this.btnStampaPdf.DisplayName = "Stampa anteprima";
            this.btnStampaPdf.Image = ((System.Drawing.Image)(resources.GetObject("btnStampaPdf.Image")));
            this.btnStampaPdf.Name = "btnStampaPdf";
            this.btnStampaPdf.Text = "Stampa anteprima";
            this.btnStampaPdf.ToolTipText = "Stampa anteprima";
            this.btnStampaPdf.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnStampaPdf.Click += new System.EventHandler(this.btnStampaPdf_Click);
            // 
            // btnCambioDittaImpInf
            // 
            this.btnCambioDittaImpInf.AccessibleDescription = "Cambio Ditta Impo Informatica";
            this.btnCambioDittaImpInf.AccessibleName = "Cambio Ditta Impo Informatica";
            this.btnCambioDittaImpInf.DisplayName = "Cambio Ditta Imp. Inf.";
            this.btnCambioDittaImpInf.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaAnagrafe_rollOver_;
            this.btnCambioDittaImpInf.Name = "btnCambioDittaImpInf";
            this.btnCambioDittaImpInf.Text = "Cambio Ditta Imp. Inf.";
            this.btnCambioDittaImpInf.ToolTipText = "Cambio Ditta Imp. Inf.";
            this.btnCambioDittaImpInf.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCambioDittaImpInf.Click += new System.EventHandler(this.btnCambioDittaImpInf_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.AccessibleDescription = "Chiudi";
            this.btnChiudi.AccessibleName = "Chiudi";
            this.btnChiudi.DisplayName = "Esci";
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Esci";
            this.btnChiudi.ToolTipText = "Esci";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // commandBarStripElement2
            // 
            this.commandBarStripElement2.DisplayName = "commandBarStripElement2";
            // 
            // 
            // 
            this.commandBarStripElement2.FloatingForm = null;
            this.commandBarStripElement2.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarLabel1,
            this.txtTopGriglia,
            this.btnFiltra});
            this.commandBarStripElement2.Name = "commandBarStripElement2";
            this.commandBarStripElement2.Text = "";
            // 
            // commandBarLabel1
            // 
            this.commandBarLabel1.AccessibleDescription = "Numero record ";
            this.commandBarLabel1.AccessibleName = "Numero record ";
            this.commandBarLabel1.AutoSize = false;
            this.commandBarLabel1.Bounds = new System.Drawing.Rectangle(0, 0, 100, 29);
            this.commandBarLabel1.DisplayName = "Numero record ";
            this.commandBarLabel1.Name = "commandBarLabel1";
            this.commandBarLabel1.Text = "Numero record";
            this.commandBarLabel1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // txtTopGriglia
            // 
            this.txtTopGriglia.DisplayName = "";
            this.txtTopGriglia.Name = "txtTopGriglia";
            this.txtTopGriglia.Text = "";
            this.txtTopGriglia.ToolTipText = "Imposta num record visibili";
            this.txtTopGriglia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.txtTopGriglia.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtTopGriglia_KeyPress);
            // 
            // btnFiltra
            // 
            this.btnFiltra.AccessibleDescription = "Filtra";
            this.btnFiltra.AccessibleName = "Filtra";
            this.btnFiltra.DisplayName = "Visualizza num. record impostati";
            this.btnFiltra.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltra.Image")));
            this.btnFiltra.Name = "btnFiltra";
            this.btnFiltra.Text = "Visualizza num. record impostati";
            this.btnFiltra.ToolTipText = "Visualizza num. record impostati";
            this.btnFiltra.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement3";
            // 
            // 
            // 
            this.commandBarStripElement3.FloatingForm = null;
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarLabel2,
            this.txtDataInizioLettura,
            this.btnControlloNotifiche,
            this.btnViewNotifiche,
            this.btnAddNotifica});
            this.commandBarStripElement3.Name = "commandBarStripElement3";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarLabel2
            // 
            this.commandBarLabel2.AccessibleDescription = "Data Inizio ";
            this.commandBarLabel2.AccessibleName = "Data Inizio ";
            this.commandBarLabel2.AutoSize = false;
            this.commandBarLabel2.Bounds = new System.Drawing.Rectangle(0, 0, 150, 29);
            this.commandBarLabel2.DisplayName = "commandBarLabel2";
            this.commandBarLabel2.Name = "commandBarLabel2";
            this.commandBarLabel2.Text = "Data inizio recupero email";
            this.commandBarLabel2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // txtDataInizioLettura
            // 
            this.txtDataInizioLettura.AutoSize = false;
            this.txtDataInizioLettura.Bounds = new System.Drawing.Rectangle(0, 4, 100, 22);
            this.txtDataInizioLettura.DefaultSize = new System.Drawing.Size(0, 0);
            this.txtDataInizioLettura.DisplayName = "commandBarTextBox1";
            this.txtDataInizioLettura.Name = "txtDataInizioLettura";
            this.txtDataInizioLettura.Text = "";
            this.txtDataInizioLettura.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnControlloNotifiche
            // 
            this.btnControlloNotifiche.AccessibleDescription = "LetturaNotifiche";
            this.btnControlloNotifiche.AccessibleName = "LetturaNotifiche";
            this.btnControlloNotifiche.DisplayName = "Lettura notifiche SDI";
            this.btnControlloNotifiche.Image = ((System.Drawing.Image)(resources.GetObject("btnControlloNotifiche.Image")));
            this.btnControlloNotifiche.Name = "btnControlloNotifiche";
            this.btnControlloNotifiche.Text = "Aggiorna le Notifiche SDI";
            this.btnControlloNotifiche.ToolTipText = "Aggiorna le Notifiche SDI";
            this.btnControlloNotifiche.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnControlloNotifiche.Click += new System.EventHandler(this.btnControlloNotifiche_Click);
            // 
            // btnViewNotifiche
            // 
            this.btnViewNotifiche.AccessibleDescription = "controllo Email";
            this.btnViewNotifiche.AccessibleName = "controllo Email";
            this.btnViewNotifiche.DisplayName = "Controllo email";
            this.btnViewNotifiche.Image = ((System.Drawing.Image)(resources.GetObject("btnViewNotifiche.Image")));
            this.btnViewNotifiche.Name = "btnViewNotifiche";
            this.btnViewNotifiche.Text = "Visualizza le Notifiche";
            this.btnViewNotifiche.ToolTipText = "Visualizza le Notifiche";
            this.btnViewNotifiche.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnViewNotifiche.Click += new System.EventHandler(this.btnViewNotifiche_Click);
            // 
            // btnAddNotifica
            // 
            this.btnAddNotifica.AccessibleDescription = "AddNotifica";
            this.btnAddNotifica.AccessibleName = "AddNotifica";
            this.btnAddNotifica.DisplayName = "Aggiungi file notifiche";
            this.btnAddNotifica.Image = global::TelerikWinFormGriglie.Properties.Resources.GestioneCampiPersonalizzati_rollOver_;
            this.btnAddNotifica.Name = "btnAddNotifica";
            this.btnAddNotifica.Text = "Aggiungi file Notifiche";
            this.btnAddNotifica.ToolTipText = "Aggiungi file notifiche";
            this.btnAddNotifica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAddNotifica.Click += new System.EventHandler(this.btnAddNotifica_Click);
            // 
            // DocEasyCmd
            // 
            this.DocEasyCmd.DisplayName = "commandBarStripElement5";
            // 
            // 
            // 
            this.DocEasyCmd.FloatingForm = null;
            this.DocEasyCmd.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnInvioFattureDocEasy,
            this.btnControlloStatoDoceEasy});
            this.DocEasyCmd.Name = "commandBarStripElement5";
            this.DocEasyCmd.Text = "";
            // 
            // btnInvioFattureDocEasy
            // 
            this.btnInvioFattureDocEasy.AccessibleDescription = "Invia DocEasy";
            this.btnInvioFattureDocEasy.AccessibleName = "Invia DocEasy";
            this.btnInvioFattureDocEasy.DisplayName = "Invia a DocEasy";
            this.btnInvioFattureDocEasy.DrawBorder = true;
            this.btnInvioFattureDocEasy.Image = ((System.Drawing.Image)(resources.GetObject("btnInvioFattureDocEasy.Image")));
            this.btnInvioFattureDocEasy.Name = "btnInvioFattureDocEasy";
            this.btnInvioFattureDocEasy.Text = "Invia a DocEasy";
            this.btnInvioFattureDocEasy.ToolTipText = "Invia a DocEasy";
            this.btnInvioFattureDocEasy.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnInvioFattureDocEasy.Click += new System.EventHandler(this.btnInvioFattureDocEasy_Click);
            // 
            // btnControlloStatoDoceEasy
            // 
            this.btnControlloStatoDoceEasy.AccessibleDescription = "Controllo Stato DoceEasy";
            this.btnControlloStatoDoceEasy.AccessibleName = "Controllo Stato DoceEasy";
            this.btnControlloStatoDoceEasy.DisplayName = "Controllo Stato DoceEasy";
            this.btnControlloStatoDoceEasy.Image = ((System.Drawing.Image)(resources.GetObject("btnControlloStatoDoceEasy.Image")));
            this.btnControlloStatoDoceEasy.Name = "btnControlloStatoDoceEasy";
            this.btnControlloStatoDoceEasy.Text = "Controllo Stato documento DoceEasy";
            this.btnControlloStatoDoceEasy.ToolTipText = "Controllo Stato documento DoceEasy";
            this.btnControlloStatoDoceEasy.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnControlloStatoDoceEasy.Click += new System.EventHandler(this.btnControlloStatoDoceEasy_Click);
            // 
            // commandBarStripElement4
            // 
            this.commandBarStripElement4.DisplayName = "commandBarStripElement4";
            // 
            // 
            // 
            this.commandBarStripElement4.FloatingForm = null;
            this.commandBarStripElement4.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnFiltro,
            this.btnApplicaFiltriImpostati});
            this.commandBarStripElement4.Name = "commandBarStripElement4";
            this.commandBarStripElement4.Text = "";
            // 
            // btnFiltro
            // 
            this.btnFiltro.AccessibleDescription = "Filtro";
            this.btnFiltro.AccessibleName = "Filtro";
            this.btnFiltro.DisplayName = "Filtri";
            this.btnFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltro.Image")));
            this.btnFiltro.Name = "btnFiltro";
            this.btnFiltro.Text = "Filtri";
            this.btnFiltro.ToolTipText = "Filtri";
            this.btnFiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltro.Click += new System.EventHandler(this.btnFiltro_Click);
            // 
            // btnApplicaFiltriImpostati
            // 
            this.btnApplicaFiltriImpostati.AccessibleDescription = "Filtra";
            this.btnApplicaFiltriImpostati.AccessibleName = "Filtra";
            this.btnApplicaFiltriImpostati.DisplayName = "Applica Filtri Impostati";
            this.btnApplicaFiltriImpostati.Image = ((System.Drawing.Image)(resources.GetObject("btnApplicaFiltriImpostati.Image")));
            this.btnApplicaFiltriImpostati.Name = "btnApplicaFiltriImpostati";
            this.btnApplicaFiltriImpostati.Text = "Applica Filtri Impostati";
            this.btnApplicaFiltriImpostati.ToolTipText = "Applica Filtri Impostati";
            this.btnApplicaFiltriImpostati.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnApplicaFiltriImpostati.Click += new System.EventHandler(this.btnApplicaFiltriImpostati_Click);
            // 
            // commandBarRowElement2
            // 
            this.commandBarRowElement2.DisplayName = null;
            this.commandBarRowElement2.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement2.Text = "";
            // 
            // commandBarRowElement3
            // 
            this.commandBarRowElement3.DisplayName = null;
            this.commandBarRowElement3.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement3.Text = "";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radSplitContainer2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 31);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(1072, 635);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.1883365F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 99);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel3);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(1072, 635);
            this.radSplitContainer2.TabIndex = 6;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.chkMantieniNotifiche);
            this.splitPanel3.Controls.Add(this.uC_FE_FiltroConsolle1);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(1072, 301);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.02400835F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -12);
            this.splitPanel3.TabIndex = 0;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // chkMantieniNotifiche
            // 
            this.chkMantieniNotifiche.AutoSize = true;
            this.chkMantieniNotifiche.Location = new System.Drawing.Point(473, 57);
            this.chkMantieniNotifiche.Name = "chkMantieniNotifiche";
            this.chkMantieniNotifiche.Size = new System.Drawing.Size(129, 17);
            this.chkMantieniNotifiche.TabIndex = 1;
            this.chkMantieniNotifiche.Text = "Mantieni Notifiche Sdi";
            this.chkMantieniNotifiche.UseVisualStyleBackColor = true;
            // 
            // uC_FE_FiltroConsolle1
            // 
            this.uC_FE_FiltroConsolle1.AutoScroll = true;
            this.uC_FE_FiltroConsolle1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.uC_FE_FiltroConsolle1.Location = new System.Drawing.Point(0, 0);
            this.uC_FE_FiltroConsolle1.Name = "uC_FE_FiltroConsolle1";
            this.uC_FE_FiltroConsolle1.Size = new System.Drawing.Size(1072, 301);
            this.uC_FE_FiltroConsolle1.TabIndex = 2;
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grdConsolle);
            this.splitPanel4.Location = new System.Drawing.Point(0, 304);
            this.splitPanel4.Name = "splitPanel4";
            // 
            // 
            // 
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(1072, 331);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.02400835F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 12);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // frm_FE_Consolle
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1072, 666);
            this.Controls.Add(this.radSplitContainer1);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_FE_Consolle";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "CONSOLLE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_FE_Consolle_FormClosed);
            this.Load += new System.EventHandler(this.frm_FE_Consolle_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdConsolle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDataInizioRecuperoEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        public Telerik.WinControls.UI.RadGridView grdConsolle;
        private System.Windows.Forms.OpenFileDialog oFDXmlImport;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private TelerikWinFormGriglie.FatturaElettronica.UC_FE_FiltroConsolle uC_FE_FiltroConsolle1;
        private System.Windows.Forms.CheckBox chkMantieniNotifiche;
        private Telerik.WinControls.UI.RadCommandBar txtDataInizioRecuperoEmail;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton cmdSelezionaTutti;
        private Telerik.WinControls.UI.CommandBarButton btnDeseleziona;
        private Telerik.WinControls.UI.CommandBarSeparator commandBarSeparator1;
        private Telerik.WinControls.UI.CommandBarButton btnImport;
        private Telerik.WinControls.UI.CommandBarButton btnModifica;
        private Telerik.WinControls.UI.CommandBarButton btnVisualizza;
        private Telerik.WinControls.UI.CommandBarButton btnFirma;
        private Telerik.WinControls.UI.CommandBarButton btnInvioSDI;
        private Telerik.WinControls.UI.CommandBarButton btnAggiornaStatoSDI;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaFirmato;
        private Telerik.WinControls.UI.CommandBarButton btnElimina;
        private Telerik.WinControls.UI.CommandBarButton btnNote;
        private Telerik.WinControls.UI.CommandBarButton btnStampaPdf;
        private Telerik.WinControls.UI.CommandBarButton btnCambioDittaImpInf;
        private Telerik.WinControls.UI.CommandBarSeparator commandBarSeparator3;
        private Telerik.WinControls.UI.CommandBarButton btnChiudi;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement2;
        private Telerik.WinControls.UI.CommandBarLabel commandBarLabel1;
        private Telerik.WinControls.UI.CommandBarTextBox txtTopGriglia;
        private Telerik.WinControls.UI.CommandBarButton btnFiltra;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarLabel commandBarLabel2;
        private Telerik.WinControls.UI.CommandBarTextBox txtDataInizioLettura;
        private Telerik.WinControls.UI.CommandBarButton btnControlloNotifiche;
        private Telerik.WinControls.UI.CommandBarButton btnViewNotifiche;
        private Telerik.WinControls.UI.CommandBarButton btnAddNotifica;
        private Telerik.WinControls.UI.CommandBarStripElement DocEasyCmd;
        private Telerik.WinControls.UI.CommandBarButton btnInvioFattureDocEasy;
        private Telerik.WinControls.UI.CommandBarButton btnControlloStatoDoceEasy;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement4;
        private Telerik.WinControls.UI.CommandBarButton btnFiltro;
        private Telerik.WinControls.UI.CommandBarButton btnApplicaFiltriImpostati;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement2;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement3;
    }
}
