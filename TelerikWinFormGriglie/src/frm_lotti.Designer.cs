namespace TelerikWinFormGriglie
{
	partial class frm_lotti : UtilityInterfaccia.TelerikBase
	{
		#region Windows Form Designer generated code

		/// <summary>
		/// Metodo necessario per il supporto della finestra di progettazione. 
		/// Non modificare il contenuto del metodo con l'editor di codice.
		/// </summary>
		private void InitializeComponent()
		{
			Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn4 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
			Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn4 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn5 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
			Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
			Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn8 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn9 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn10 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn11 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn12 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn13 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn14 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn15 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn16 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn17 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn18 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn6 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.Data.SortDescriptor sortDescriptor1 = new Telerik.WinControls.Data.SortDescriptor();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_lotti));
			this.grdLottiGestione = new Telerik.WinControls.UI.RadGridView();
			this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
			this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
			this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
			this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
			this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
			this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
			this.btnFiltra = new Telerik.WinControls.UI.RadMenuItem();
			this.btnFiltraRimuovi = new Telerik.WinControls.UI.RadMenuItem();
			this.btnViewDoc = new Telerik.WinControls.UI.RadMenuItem();
			this.btnChiudiLotto = new Telerik.WinControls.UI.RadMenuItem();
			this.btnApriLotto = new Telerik.WinControls.UI.RadMenuItem();
			this.btnFirmaLotto = new Telerik.WinControls.UI.RadMenuItem();
			this.btPreparaMasterizzazione = new Telerik.WinControls.UI.RadMenuItem();
			this.btnSpezzaLotto = new Telerik.WinControls.UI.RadMenuItem();
			this.btnInviaDocumentiDocEasy = new Telerik.WinControls.UI.RadMenuItem();
			this.btnPDA = new Telerik.WinControls.UI.RadMenuItem();
			this.btnVisualizzaRicevute = new Telerik.WinControls.UI.RadMenuItem();
			this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
			this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
			this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
			this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
			this.radMenu = new Telerik.WinControls.UI.RadMenu();
			this.btnVisualizzaIPdV = new Telerik.WinControls.UI.RadMenuItem();
			this.btnViewIControlloPeriodico = new Telerik.WinControls.UI.RadMenuItem();
			this.btnVerificaIntegritaperiodica = new Telerik.WinControls.UI.RadMenuItem();
			this.btnExportPdVZip = new Telerik.WinControls.UI.RadMenuItem();
			this.btnInviaDocumentiFenberia = new Telerik.WinControls.UI.RadMenuItem();
			this.btnAggiornaStatoFenberia = new Telerik.WinControls.UI.RadMenuItem();
			this.btnRigeneraXml = new Telerik.WinControls.UI.RadMenuItem();
			this.btnCheck = new Telerik.WinControls.UI.RadMenuItem();
			this.btnIPdD = new Telerik.WinControls.UI.RadMenuItem();
			this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
			this.ddlOperatoreStatoConservazione = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlStatoConservazione = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
			this.prBarElaborazione = new Telerik.WinControls.UI.RadProgressBar();
			this.ddlOperatoreAnnoImp = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlOperatoreDitta = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlDitta = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
			this.ddlOperatoreClasse = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlClasse = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
			this.ddlAnnoA = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlAnno = new Telerik.WinControls.UI.RadDropDownList();
			this.txtAnnoAlabel = new Telerik.WinControls.UI.RadLabel();
			this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
			this.ddlOperatoreTipoDocumento = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlOperatoreStatoDoceasy = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlOperatoreStato = new Telerik.WinControls.UI.RadDropDownList();
			this.ddlTipoDocumento = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
			this.dtDataFirmaA = new Telerik.WinControls.UI.RadDateTimePicker();
			this.dtDataFirmaDa = new Telerik.WinControls.UI.RadDateTimePicker();
			this.txtDataFirmaA = new Telerik.WinControls.UI.RadLabel();
			this.ddlOperatoreDataFirma = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
			this.dtDataChiusuraA = new Telerik.WinControls.UI.RadDateTimePicker();
			this.dtDataChiusuraDa = new Telerik.WinControls.UI.RadDateTimePicker();
			this.txtDataChiusuraA = new Telerik.WinControls.UI.RadLabel();
			this.ddlOperatoreDatatChiusura = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
			this.dtDataCreazionaA = new Telerik.WinControls.UI.RadDateTimePicker();
			this.dtDataCreazioneDa = new Telerik.WinControls.UI.RadDateTimePicker();
			this.txtDataCreazioneA = new Telerik.WinControls.UI.RadLabel();
			this.ddlOperatoreDatatCreazione = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
			this.ddlStatoDoceasy = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
			this.ddlStato = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
			this.txtCodice = new Telerik.WinControls.UI.RadTextBox();
			this.ddlOperatoreCodici = new Telerik.WinControls.UI.RadDropDownList();
			this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
			this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
			((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
			this.radSplitContainer1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
			this.splitPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
			this.splitPanel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoConservazione)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlStatoConservazione)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreAnnoImp)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDitta)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreClasse)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlClasse)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlAnnoA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlAnno)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtAnnoAlabel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreTipoDocumento)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoDoceasy)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlTipoDocumento)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaDa)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtDataFirmaA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDataFirma)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraDa)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtDataChiusuraA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatChiusura)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataCreazionaA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataCreazioneDa)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtDataCreazioneA)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatCreazione)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlStatoDoceasy)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlStato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtCodice)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreCodici)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
			this.splitPanel3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// grdLottiGestione
			// 
			this.grdLottiGestione.AutoScroll = true;
			this.grdLottiGestione.BackColor = System.Drawing.Color.White;
			this.grdLottiGestione.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
			this.grdLottiGestione.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
			this.grdLottiGestione.Cursor = System.Windows.Forms.Cursors.Default;
			this.grdLottiGestione.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grdLottiGestione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
			this.grdLottiGestione.ForeColor = System.Drawing.Color.Black;
			this.grdLottiGestione.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.grdLottiGestione.Location = new System.Drawing.Point(0, 0);
			// 
			// grdLottiGestione.MasterTemplate
			// 
			this.grdLottiGestione.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			gridViewCheckBoxColumn1.EnableExpressionEditor = false;
			gridViewCheckBoxColumn1.FieldName = "IsSeleziona";
			gridViewCheckBoxColumn1.FormatString = "";
			gridViewCheckBoxColumn1.HeaderText = "Seleziona";
			gridViewCheckBoxColumn1.MinWidth = 50;
			gridViewCheckBoxColumn1.Name = "Seleziona";
			gridViewCheckBoxColumn1.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
			gridViewCheckBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			gridViewCheckBoxColumn1.Width = 94;
			gridViewTextBoxColumn1.EnableExpressionEditor = false;
			gridViewTextBoxColumn1.FieldName = "CodDescrittivo";
			gridViewTextBoxColumn1.FormatString = "";
			gridViewTextBoxColumn1.HeaderText = "Nome Lotto";
			gridViewTextBoxColumn1.IsAutoGenerated = true;
			gridViewTextBoxColumn1.MinWidth = 50;
			gridViewTextBoxColumn1.Name = "CodDescrittivo";
			gridViewTextBoxColumn1.Width = 103;
			gridViewDecimalColumn1.EnableExpressionEditor = false;
			gridViewDecimalColumn1.FieldName = "Codice";
			gridViewDecimalColumn1.HeaderText = "Codice";
			gridViewDecimalColumn1.IsAutoGenerated = true;
			gridViewDecimalColumn1.MinWidth = 50;
			gridViewDecimalColumn1.Name = "Codice";
			gridViewDecimalColumn1.ReadOnly = true;
			gridViewDecimalColumn1.Width = 79;
			gridViewTextBoxColumn2.FieldName = "StatoFenberia";
			gridViewTextBoxColumn2.FormatString = "";
			gridViewTextBoxColumn2.HeaderText = "Fenberia";
			gridViewTextBoxColumn2.IsVisible = false;
			gridViewTextBoxColumn2.Name = "StatoFenberia";
			gridViewComboBoxColumn1.DisplayMember = "Value";
			gridViewComboBoxColumn1.EnableExpressionEditor = false;
			gridViewComboBoxColumn1.FieldName = "Stato";
			gridViewComboBoxColumn1.FormatString = "";
			gridViewComboBoxColumn1.HeaderText = "Stato";
			gridViewComboBoxColumn1.MinWidth = 50;
			gridViewComboBoxColumn1.Name = "Stato";
			gridViewComboBoxColumn1.ReadOnly = true;
			gridViewComboBoxColumn1.ValueMember = "key";
			gridViewComboBoxColumn1.Width = 71;
			gridViewTextBoxColumn3.EnableExpressionEditor = false;
			gridViewTextBoxColumn3.FieldName = "PDV_Stato";
			gridViewTextBoxColumn3.FormatString = "";
			gridViewTextBoxColumn3.HeaderText = "Stato Versamento";
			gridViewTextBoxColumn3.IsVisible = false;
			gridViewTextBoxColumn3.MinWidth = 50;
			gridViewTextBoxColumn3.Name = "StatoVersamento";
			gridViewTextBoxColumn4.EnableExpressionEditor = false;
			gridViewTextBoxColumn4.FieldName = "PDA_Stato";
			gridViewTextBoxColumn4.FormatString = "";
			gridViewTextBoxColumn4.HeaderText = "Stato Archiviazione";
			gridViewTextBoxColumn4.MinWidth = 50;
			gridViewTextBoxColumn4.Name = "Archiviazione";
			gridViewTextBoxColumn4.Width = 141;
			gridViewTextBoxColumn5.EnableExpressionEditor = false;
			gridViewTextBoxColumn5.FieldName = "StatoDocEasy";
			gridViewTextBoxColumn5.FormatString = "";
			gridViewTextBoxColumn5.HeaderText = "DocEasy";
			gridViewTextBoxColumn5.MinWidth = 50;
			gridViewTextBoxColumn5.Name = "Doc Easy";
			gridViewTextBoxColumn5.ReadOnly = true;
			gridViewTextBoxColumn5.Width = 90;
			gridViewTextBoxColumn5.WrapText = true;
			gridViewDateTimeColumn1.EnableExpressionEditor = false;
			gridViewDateTimeColumn1.FieldName = "DataCreazione";
			gridViewDateTimeColumn1.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			gridViewDateTimeColumn1.FormatString = "";
			gridViewDateTimeColumn1.HeaderText = "Data Creazione";
			gridViewDateTimeColumn1.IsAutoGenerated = true;
			gridViewDateTimeColumn1.MinWidth = 50;
			gridViewDateTimeColumn1.Name = "DataCreazione";
			gridViewDateTimeColumn1.ReadOnly = true;
			gridViewDateTimeColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
			gridViewDateTimeColumn1.Width = 123;
			gridViewDateTimeColumn2.EnableExpressionEditor = false;
			gridViewDateTimeColumn2.FieldName = "DataChiusura";
			gridViewDateTimeColumn2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			gridViewDateTimeColumn2.FormatString = "";
			gridViewDateTimeColumn2.HeaderText = "Data Chiusura";
			gridViewDateTimeColumn2.IsAutoGenerated = true;
			gridViewDateTimeColumn2.MinWidth = 50;
			gridViewDateTimeColumn2.Name = "DataChiusura";
			gridViewDateTimeColumn2.ReadOnly = true;
			gridViewDateTimeColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
			gridViewDateTimeColumn2.Width = 117;
			gridViewDateTimeColumn3.EnableExpressionEditor = false;
			gridViewDateTimeColumn3.FieldName = "DataFirma";
			gridViewDateTimeColumn3.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			gridViewDateTimeColumn3.FormatString = "";
			gridViewDateTimeColumn3.HeaderText = "Data Firma";
			gridViewDateTimeColumn3.IsAutoGenerated = true;
			gridViewDateTimeColumn3.MinWidth = 50;
			gridViewDateTimeColumn3.Name = "DataFirma";
			gridViewDateTimeColumn3.ReadOnly = true;
			gridViewDateTimeColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
			gridViewDateTimeColumn3.Width = 100;
			gridViewComboBoxColumn2.DisplayMember = "Descrizione";
			gridViewComboBoxColumn2.EnableExpressionEditor = false;
			gridViewComboBoxColumn2.FieldName = "TipoDocumento";
			gridViewComboBoxColumn2.FormatString = "";
			gridViewComboBoxColumn2.HeaderText = "Tipo Documento";
			gridViewComboBoxColumn2.MinWidth = 50;
			gridViewComboBoxColumn2.Name = "TipoDocumento";
			gridViewComboBoxColumn2.ValueMember = "Codice";
			gridViewComboBoxColumn2.Width = 127;
			gridViewComboBoxColumn3.DisplayMember = "Descrizione";
			gridViewComboBoxColumn3.EnableExpressionEditor = false;
			gridViewComboBoxColumn3.FieldName = "ClasseRaggruppamento";
			gridViewComboBoxColumn3.FormatString = "";
			gridViewComboBoxColumn3.HeaderText = "Classe Raggr.";
			gridViewComboBoxColumn3.MinWidth = 50;
			gridViewComboBoxColumn3.Name = "ClasseRaggruppamento";
			gridViewComboBoxColumn3.ValueMember = "Codice";
			gridViewComboBoxColumn3.Width = 116;
			gridViewDecimalColumn2.EnableExpressionEditor = false;
			gridViewDecimalColumn2.FieldName = "AnnoImpostaImprontaInf";
			gridViewDecimalColumn2.FormatString = "";
			gridViewDecimalColumn2.HeaderText = "Anno Imposta";
			gridViewDecimalColumn2.IsAutoGenerated = true;
			gridViewDecimalColumn2.MinWidth = 50;
			gridViewDecimalColumn2.Name = "AnnoImpostaImprontaInf";
			gridViewDecimalColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			gridViewDecimalColumn2.Width = 114;
			gridViewComboBoxColumn4.DisplayMember = "Descrizione";
			gridViewComboBoxColumn4.EnableExpressionEditor = false;
			gridViewComboBoxColumn4.FieldName = "CodiceAnagraficaDittaImprontaInf";
			gridViewComboBoxColumn4.FormatString = "";
			gridViewComboBoxColumn4.HeaderText = "Anagrafica Ditta Imp. Inf.";
			gridViewComboBoxColumn4.MinWidth = 50;
			gridViewComboBoxColumn4.Name = "CodiceAnagraficaDittaImprontaInf";
			gridViewComboBoxColumn4.ValueMember = "Codice";
			gridViewComboBoxColumn4.Width = 169;
			gridViewTextBoxColumn6.EnableExpressionEditor = false;
			gridViewTextBoxColumn6.FieldName = "ValoreCampoRottura";
			gridViewTextBoxColumn6.FormatString = "";
			gridViewTextBoxColumn6.HeaderText = "Valore Rottura 1";
			gridViewTextBoxColumn6.IsAutoGenerated = true;
			gridViewTextBoxColumn6.MinWidth = 50;
			gridViewTextBoxColumn6.Name = "ValoreCampoRottura";
			gridViewTextBoxColumn6.Width = 126;
			gridViewTextBoxColumn7.EnableExpressionEditor = false;
			gridViewTextBoxColumn7.FieldName = "ValoreCampoRottura2";
			gridViewTextBoxColumn7.FormatString = "";
			gridViewTextBoxColumn7.HeaderText = "Valore Rottura 2";
			gridViewTextBoxColumn7.IsAutoGenerated = true;
			gridViewTextBoxColumn7.MinWidth = 50;
			gridViewTextBoxColumn7.Name = "ValoreCampoRottura2";
			gridViewTextBoxColumn7.Width = 126;
			gridViewDecimalColumn3.EnableExpressionEditor = false;
			gridViewDecimalColumn3.FieldName = "InizioProgressivo";
			gridViewDecimalColumn3.FormatString = "";
			gridViewDecimalColumn3.HeaderText = "Progr. Num Iniziale";
			gridViewDecimalColumn3.IsAutoGenerated = true;
			gridViewDecimalColumn3.MinWidth = 50;
			gridViewDecimalColumn3.Name = "InizioProgressivo";
			gridViewDecimalColumn3.Width = 140;
			gridViewDecimalColumn4.EnableExpressionEditor = false;
			gridViewDecimalColumn4.FieldName = "FineProgressivo";
			gridViewDecimalColumn4.FormatString = "";
			gridViewDecimalColumn4.HeaderText = "Progr. Num. Finale";
			gridViewDecimalColumn4.IsAutoGenerated = true;
			gridViewDecimalColumn4.MinWidth = 50;
			gridViewDecimalColumn4.Name = "FineProgressivo";
			gridViewDecimalColumn4.Width = 139;
			gridViewDateTimeColumn4.EnableExpressionEditor = false;
			gridViewDateTimeColumn4.FieldName = "InizioProgressivoData";
			gridViewDateTimeColumn4.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			gridViewDateTimeColumn4.FormatString = "";
			gridViewDateTimeColumn4.HeaderText = "Progr. Data Iniziale";
			gridViewDateTimeColumn4.IsAutoGenerated = true;
			gridViewDateTimeColumn4.MinWidth = 50;
			gridViewDateTimeColumn4.Name = "InizioProgressivoData";
			gridViewDateTimeColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
			gridViewDateTimeColumn4.Width = 140;
			gridViewDateTimeColumn5.EnableExpressionEditor = false;
			gridViewDateTimeColumn5.FieldName = "FineProgressivoData";
			gridViewDateTimeColumn5.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			gridViewDateTimeColumn5.FormatString = "";
			gridViewDateTimeColumn5.HeaderText = "Progr. Data Finale";
			gridViewDateTimeColumn5.IsAutoGenerated = true;
			gridViewDateTimeColumn5.MinWidth = 50;
			gridViewDateTimeColumn5.Name = "FineProgressivoData";
			gridViewDateTimeColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
			gridViewDateTimeColumn5.Width = 136;
			gridViewCheckBoxColumn2.EnableExpressionEditor = false;
			gridViewCheckBoxColumn2.FieldName = "SaltaControlliProgrConAltriLotti";
			gridViewCheckBoxColumn2.FormatString = "";
			gridViewCheckBoxColumn2.HeaderText = "Salta Controlli Progr. con altri Lotti";
			gridViewCheckBoxColumn2.MinWidth = 50;
			gridViewCheckBoxColumn2.Name = "SaltaControlliProgrConAltriLotti";
			gridViewCheckBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			gridViewCheckBoxColumn2.Width = 216;
			gridViewCheckBoxColumn3.EnableExpressionEditor = false;
			gridViewCheckBoxColumn3.FieldName = "SaltaControlliProgrInLotto";
			gridViewCheckBoxColumn3.FormatString = "";
			gridViewCheckBoxColumn3.HeaderText = "Salta Controlli Progr. in Lotto";
			gridViewCheckBoxColumn3.MinWidth = 50;
			gridViewCheckBoxColumn3.Name = "SaltaControlliProgrInLotto";
			gridViewCheckBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			gridViewCheckBoxColumn3.Width = 189;
			gridViewCheckBoxColumn4.FieldName = "SaltaControlliFirmaValida";
			gridViewCheckBoxColumn4.FormatString = "";
			gridViewCheckBoxColumn4.HeaderText = "Salta Controlli Firma Valida";
			gridViewCheckBoxColumn4.Name = "SaltaControlliFirmaValida";
			gridViewCheckBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			gridViewCheckBoxColumn4.Width = 181;
			gridViewTextBoxColumn8.EnableExpressionEditor = false;
			gridViewTextBoxColumn8.FieldName = "CodSupportoArchiviazioneMassa";
			gridViewTextBoxColumn8.FormatString = "";
			gridViewTextBoxColumn8.HeaderText = "Cod. Supporto Archiviaz.";
			gridViewTextBoxColumn8.IsAutoGenerated = true;
			gridViewTextBoxColumn8.MinWidth = 50;
			gridViewTextBoxColumn8.Name = "CodSupportoArchiviazioneMassa";
			gridViewTextBoxColumn8.Width = 169;
			gridViewTextBoxColumn9.EnableExpressionEditor = false;
			gridViewTextBoxColumn9.FieldName = "Note";
			gridViewTextBoxColumn9.FormatString = "";
			gridViewTextBoxColumn9.HeaderText = "Note";
			gridViewTextBoxColumn9.IsAutoGenerated = true;
			gridViewTextBoxColumn9.MinWidth = 50;
			gridViewTextBoxColumn9.Name = "Note";
			gridViewTextBoxColumn9.Width = 68;
			gridViewTextBoxColumn10.EnableExpressionEditor = false;
			gridViewTextBoxColumn10.FieldName = "CodiceDitta";
			gridViewTextBoxColumn10.HeaderText = "Cod. Ditta";
			gridViewTextBoxColumn10.IsAutoGenerated = true;
			gridViewTextBoxColumn10.IsVisible = false;
			gridViewTextBoxColumn10.MinWidth = 50;
			gridViewTextBoxColumn10.Name = "CodiceDitta";
			gridViewTextBoxColumn11.EnableExpressionEditor = false;
			gridViewTextBoxColumn11.FieldName = "DataChiusura_Str";
			gridViewTextBoxColumn11.HeaderText = "DataChiusura_Str";
			gridViewTextBoxColumn11.IsAutoGenerated = true;
			gridViewTextBoxColumn11.IsVisible = false;
			gridViewTextBoxColumn11.Name = "DataChiusura_Str";
			gridViewTextBoxColumn12.EnableExpressionEditor = false;
			gridViewTextBoxColumn12.FieldName = "DataFirma_Str";
			gridViewTextBoxColumn12.HeaderText = "DataFirma_Str";
			gridViewTextBoxColumn12.IsAutoGenerated = true;
			gridViewTextBoxColumn12.IsVisible = false;
			gridViewTextBoxColumn12.Name = "DataFirma_Str";
			gridViewTextBoxColumn13.EnableExpressionEditor = false;
			gridViewTextBoxColumn13.FieldName = "DataCreazione_Str";
			gridViewTextBoxColumn13.HeaderText = "DataCreazione_Str";
			gridViewTextBoxColumn13.IsAutoGenerated = true;
			gridViewTextBoxColumn13.IsVisible = false;
			gridViewTextBoxColumn13.Name = "DataCreazione_Str";
			gridViewTextBoxColumn14.EnableExpressionEditor = false;
			gridViewTextBoxColumn14.FieldName = "InizioProgressivoData_Str";
			gridViewTextBoxColumn14.HeaderText = "InizioProgressivoData_Str";
			gridViewTextBoxColumn14.IsAutoGenerated = true;
			gridViewTextBoxColumn14.IsVisible = false;
			gridViewTextBoxColumn14.Name = "InizioProgressivoData_Str";
			gridViewTextBoxColumn15.EnableExpressionEditor = false;
			gridViewTextBoxColumn15.FieldName = "FineProgressivoData_Str";
			gridViewTextBoxColumn15.HeaderText = "FineProgressivoData_Str";
			gridViewTextBoxColumn15.IsAutoGenerated = true;
			gridViewTextBoxColumn15.IsVisible = false;
			gridViewTextBoxColumn15.MinWidth = 50;
			gridViewTextBoxColumn15.Name = "FineProgressivoData_Str";
			gridViewTextBoxColumn16.EnableExpressionEditor = false;
			gridViewTextBoxColumn16.FieldName = "NomeXmlPerInvioASolrilin";
			gridViewTextBoxColumn16.HeaderText = "NomeXmlPerInvioASolrilin";
			gridViewTextBoxColumn16.IsAutoGenerated = true;
			gridViewTextBoxColumn16.IsVisible = false;
			gridViewTextBoxColumn16.MinWidth = 50;
			gridViewTextBoxColumn16.Name = "NomeXmlPerInvioASolrilin";
			gridViewTextBoxColumn17.EnableExpressionEditor = false;
			gridViewTextBoxColumn17.FieldName = "RespintoDaSolrilin";
			gridViewTextBoxColumn17.HeaderText = "RespintoDaSolrilin";
			gridViewTextBoxColumn17.IsAutoGenerated = true;
			gridViewTextBoxColumn17.IsVisible = false;
			gridViewTextBoxColumn17.MinWidth = 50;
			gridViewTextBoxColumn17.Name = "RespintoDaSolrilin";
			gridViewTextBoxColumn18.EnableExpressionEditor = false;
			gridViewTextBoxColumn18.FieldName = "ScartiDocEasy";
			gridViewTextBoxColumn18.FormatString = "";
			gridViewTextBoxColumn18.HeaderText = "Scarti DocEasy";
			gridViewTextBoxColumn18.MinWidth = 50;
			gridViewTextBoxColumn18.Name = "ScartiDocEasy";
			gridViewTextBoxColumn18.ReadOnly = true;
			gridViewTextBoxColumn18.Width = 122;
			gridViewDateTimeColumn6.FieldName = "DataUltimaVerificaIntegrita";
			gridViewDateTimeColumn6.FormatString = "";
			gridViewDateTimeColumn6.HeaderText = "Ultima Verifica Integrità";
			gridViewDateTimeColumn6.Name = "UltimaVerificaIntegrita";
			gridViewDateTimeColumn6.ReadOnly = true;
			gridViewDateTimeColumn6.Width = 161;
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn1);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn1);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn1);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn1);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn2);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn3);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn2);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn3);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn2);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewComboBoxColumn4);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn6);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn7);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn3);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDecimalColumn4);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn4);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn5);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn2);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn3);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewCheckBoxColumn4);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn8);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn9);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn10);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn11);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn12);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn13);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn14);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn15);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn16);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn17);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewTextBoxColumn18);
			this.grdLottiGestione.MasterTemplate.Columns.Add(gridViewDateTimeColumn6);
			this.grdLottiGestione.MasterTemplate.EnableAlternatingRowColor = true;
			this.grdLottiGestione.MasterTemplate.EnableFiltering = true;
			this.grdLottiGestione.MasterTemplate.EnableGrouping = false;
			this.grdLottiGestione.MasterTemplate.MultiSelect = true;
			this.grdLottiGestione.MasterTemplate.ShowFilteringRow = false;
			this.grdLottiGestione.MasterTemplate.ShowHeaderCellButtons = true;
			sortDescriptor1.PropertyName = "Seleziona";
			this.grdLottiGestione.MasterTemplate.SortDescriptors.AddRange(new Telerik.WinControls.Data.SortDescriptor[] {
			sortDescriptor1});
			this.grdLottiGestione.Name = "grdLottiGestione";
			this.grdLottiGestione.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.grdLottiGestione.ShowHeaderCellButtons = true;
			this.grdLottiGestione.Size = new System.Drawing.Size(912, 520);
			this.grdLottiGestione.TabIndex = 4;
			this.grdLottiGestione.ThemeName = "ThemeBF";
			this.grdLottiGestione.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdLottiGestione_CellBeginEdit);
			this.grdLottiGestione.DefaultValuesNeeded += new Telerik.WinControls.UI.GridViewRowEventHandler(this.grd_DefaultValuesNeeded);
			// 
			// btnSalva
			// 
			this.btnSalva.AccessibleDescription = "Salva";
			this.btnSalva.AccessibleName = "Salva";
			this.btnSalva.Class = "";
			this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
			this.btnSalva.Name = "btnSalva";
			this.btnSalva.Text = "Salva";
			this.btnSalva.ToolTipText = "Salva";
			this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
			// 
			// btnSalvaEsci
			// 
			this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
			this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
			this.btnSalvaEsci.Class = "";
			this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
			this.btnSalvaEsci.Name = "btnSalvaEsci";
			this.btnSalvaEsci.Tag = "Salva ed esci";
			this.btnSalvaEsci.Text = "Salva ed esci";
			this.btnSalvaEsci.ToolTipText = "Salva ed esci";
			this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
			// 
			// btnNuovaRiga
			// 
			this.btnNuovaRiga.AccessibleDescription = "NUOVA RIGA";
			this.btnNuovaRiga.AccessibleName = "NUOVA RIGA";
			this.btnNuovaRiga.Class = "";
			this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
			this.btnNuovaRiga.Name = "btnNuovaRiga";
			this.btnNuovaRiga.Tag = "Nuova riga";
			this.btnNuovaRiga.Text = "Nuova riga";
			this.btnNuovaRiga.ToolTipText = "Nuova riga";
			this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
			// 
			// btnSalvaRiga
			// 
			this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
			this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
			this.btnSalvaRiga.Class = "";
			this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
			this.btnSalvaRiga.Name = "btnSalvaRiga";
			this.btnSalvaRiga.Tag = "Salva riga";
			this.btnSalvaRiga.Text = "Salva riga";
			this.btnSalvaRiga.ToolTipText = "Salva riga";
			this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
			// 
			// btnRipristina
			// 
			this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
			this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
			this.btnRipristina.Class = "";
			this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
			this.btnRipristina.Name = "btnRipristina";
			this.btnRipristina.Tag = "Ripristina";
			this.btnRipristina.Text = "Ripristina";
			this.btnRipristina.ToolTipText = "Ripristina";
			this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnRipristina.Click += new System.EventHandler(this.btnAnnullaRiga_Click);
			// 
			// btnElimina
			// 
			this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
			this.btnElimina.AccessibleName = "CANCELLA RIGHE";
			this.btnElimina.Class = "";
			this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
			this.btnElimina.Name = "btnElimina";
			this.btnElimina.Text = "Elimina riga";
			this.btnElimina.ToolTipText = "Elimina riga";
			this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnEliminaRiga_Click);
			// 
			// btnFiltra
			// 
			this.btnFiltra.AccessibleDescription = "btnFiltra";
			this.btnFiltra.AccessibleName = "btnFiltra";
			this.btnFiltra.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnFiltra.Image = global::TelerikWinFormGriglie.Properties.Resources.FiltroDocumenti_rollOver_;
			this.btnFiltra.Name = "btnFiltra";
			this.btnFiltra.Text = "";
			this.btnFiltra.ToolTipText = "Applica Filtri";
			this.btnFiltra.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnFiltra.Click += new System.EventHandler(this.btnFiltra_Click);
			// 
			// btnFiltraRimuovi
			// 
			this.btnFiltraRimuovi.AccessibleDescription = "FiltraRimuovi";
			this.btnFiltraRimuovi.AccessibleName = "FiltraRimuovi";
			this.btnFiltraRimuovi.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnFiltraRimuovi.Image = global::TelerikWinFormGriglie.Properties.Resources.ChiudiIlPannelloFiltri__rollOver_;
			this.btnFiltraRimuovi.Name = "btnFiltraRimuovi";
			this.btnFiltraRimuovi.Text = "";
			this.btnFiltraRimuovi.ToolTipText = "Rimuovi filtri";
			this.btnFiltraRimuovi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnFiltraRimuovi.Click += new System.EventHandler(this.btnResetFiltri_Click);
			// 
			// btnViewDoc
			// 
			this.btnViewDoc.AccessibleDescription = "Visualizza Documenti in lotto";
			this.btnViewDoc.AccessibleName = "Visualizza Documenti in lotto";
			this.btnViewDoc.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnViewDoc.Image = ((System.Drawing.Image)(resources.GetObject("btnViewDoc.Image")));
			this.btnViewDoc.Name = "btnViewDoc";
			this.btnViewDoc.Text = "Visualizza Documenti in lotto";
			this.btnViewDoc.ToolTipText = "Visualizza Documenti in lotto";
			this.btnViewDoc.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnViewDoc.Click += new System.EventHandler(this.btnViewDoc_Click);
			// 
			// btnChiudiLotto
			// 
			this.btnChiudiLotto.AccessibleDescription = "Chiudi Lotto";
			this.btnChiudiLotto.AccessibleName = "Chiudi Lotto";
			this.btnChiudiLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnChiudiLotto.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudiLotto.Image")));
			this.btnChiudiLotto.Name = "btnChiudiLotto";
			this.btnChiudiLotto.Text = "Chiudi Lotto";
			this.btnChiudiLotto.ToolTipText = "Chiudi Lotto";
			this.btnChiudiLotto.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnChiudiLotto.Click += new System.EventHandler(this.btnChiudiLotto_Click);
			// 
			// btnApriLotto
			// 
			this.btnApriLotto.AccessibleDescription = "Apri Lotto";
			this.btnApriLotto.AccessibleName = "Apri Lotto";
			this.btnApriLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnApriLotto.Image = ((System.Drawing.Image)(resources.GetObject("btnApriLotto.Image")));
			this.btnApriLotto.Name = "btnApriLotto";
			this.btnApriLotto.Text = "Apri Lotto";
			this.btnApriLotto.ToolTipText = "Apri lotto";
			this.btnApriLotto.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnApriLotto.Click += new System.EventHandler(this.btnApriLotto_Click);
			// 
			// btnFirmaLotto
			// 
			this.btnFirmaLotto.AccessibleDescription = "Firma Lotto";
			this.btnFirmaLotto.AccessibleName = "Firma Lotto";
			this.btnFirmaLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnFirmaLotto.Image = ((System.Drawing.Image)(resources.GetObject("btnFirmaLotto.Image")));
			this.btnFirmaLotto.Name = "btnFirmaLotto";
			this.btnFirmaLotto.Tag = "Firma Lotto";
			this.btnFirmaLotto.Text = "Firma Lotto";
			this.btnFirmaLotto.ToolTipText = "Firma Lotto";
			this.btnFirmaLotto.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
			this.btnFirmaLotto.Click += new System.EventHandler(this.btnFirmaLotto_Click);
			// 
			// btPreparaMasterizzazione
			// 
			this.btPreparaMasterizzazione.AccessibleDescription = "PreparaMasterizzazione";
			this.btPreparaMasterizzazione.AccessibleName = "PreparaMasterizzazione";
			this.btPreparaMasterizzazione.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btPreparaMasterizzazione.Image = ((System.Drawing.Image)(resources.GetObject("btPreparaMasterizzazione.Image")));
			this.btPreparaMasterizzazione.Name = "btPreparaMasterizzazione";
			this.btPreparaMasterizzazione.Text = "PreparaMasterizzazione";
			this.btPreparaMasterizzazione.ToolTipText = "Copia i lotti filtrati in un cartella";
			this.btPreparaMasterizzazione.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
			this.btPreparaMasterizzazione.Click += new System.EventHandler(this.btPreparaMasterizzazione_Click);
			// 
			// btnSpezzaLotto
			// 
			this.btnSpezzaLotto.AccessibleDescription = "SpezzaLotto";
			this.btnSpezzaLotto.AccessibleName = "SpezzaLotto";
			this.btnSpezzaLotto.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnSpezzaLotto.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaCampiArchiviazione_rollOver_;
			this.btnSpezzaLotto.Name = "btnSpezzaLotto";
			this.btnSpezzaLotto.Text = "SpezzaLotto";
			this.btnSpezzaLotto.ToolTipText = "Spezza il Lotto";
			this.btnSpezzaLotto.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnSpezzaLotto.Click += new System.EventHandler(this.btnSpezzaLotto_Click);
			// 
			// btnInviaDocumentiDocEasy
			// 
			this.btnInviaDocumentiDocEasy.AccessibleDescription = "InviaDocumentiDocEasy";
			this.btnInviaDocumentiDocEasy.AccessibleName = "InviaDocumentiDocEasy";
			this.btnInviaDocumentiDocEasy.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnInviaDocumentiDocEasy.Image = ((System.Drawing.Image)(resources.GetObject("btnInviaDocumentiDocEasy.Image")));
			this.btnInviaDocumentiDocEasy.Name = "btnInviaDocumentiDocEasy";
			this.btnInviaDocumentiDocEasy.Text = "InviaDocumentiDocEasy";
			this.btnInviaDocumentiDocEasy.ToolTipText = "Invia documenti in lotto a DocEasy";
			this.btnInviaDocumentiDocEasy.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnInviaDocumentiDocEasy.Click += new System.EventHandler(this.btnInviaDocumentiDocEasy_Click);
			// 
			// btnPDA
			// 
			this.btnPDA.AccessibleDescription = "InvioPdA";
			this.btnPDA.AccessibleName = "InvioPdA";
			this.btnPDA.AutoSize = false;
			this.btnPDA.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize;
			this.btnPDA.Bounds = new System.Drawing.Rectangle(0, 0, 28, 29);
			this.btnPDA.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnPDA.Image = ((System.Drawing.Image)(resources.GetObject("btnPDA.Image")));
			this.btnPDA.Name = "btnPDA";
			this.btnPDA.StretchHorizontally = true;
			this.btnPDA.StretchVertically = true;
			this.btnPDA.Text = "PdA";
			this.btnPDA.ToolTipText = "Invio Pacchetti di Archiviazione";
			this.btnPDA.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnPDA.Click += new System.EventHandler(this.btnPdA_Click);
			// 
			// btnVisualizzaRicevute
			// 
			this.btnVisualizzaRicevute.AccessibleDescription = "VisualizzaRicevute";
			this.btnVisualizzaRicevute.AccessibleName = "VisualizzaRicevute";
			this.btnVisualizzaRicevute.AutoSize = false;
			this.btnVisualizzaRicevute.Bounds = new System.Drawing.Rectangle(0, 0, 28, 29);
			this.btnVisualizzaRicevute.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnVisualizzaRicevute.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaRicevute.Image")));
			this.btnVisualizzaRicevute.Name = "btnVisualizzaRicevute";
			this.btnVisualizzaRicevute.StretchHorizontally = true;
			this.btnVisualizzaRicevute.StretchVertically = true;
			this.btnVisualizzaRicevute.Text = "Vis.Ric.";
			this.btnVisualizzaRicevute.ToolTipText = "Visualizza il Rapporto di Versamento";
			this.btnVisualizzaRicevute.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnVisualizzaRicevute.Click += new System.EventHandler(this.btnVisualizzaRicevute_Click);
			// 
			// btnEsci
			// 
			this.btnEsci.AccessibleDescription = "ESCI";
			this.btnEsci.AccessibleName = "ESCI";
			this.btnEsci.Class = "";
			this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
			this.btnEsci.Name = "btnEsci";
			this.btnEsci.Tag = "Esci";
			this.btnEsci.Text = "Esci";
			this.btnEsci.ToolTipText = "Esci";
			this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
			// 
			// radSplitContainer1
			// 
			this.radSplitContainer1.Controls.Add(this.splitPanel1);
			this.radSplitContainer1.Controls.Add(this.splitPanel2);
			this.radSplitContainer1.Controls.Add(this.splitPanel3);
			this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
			this.radSplitContainer1.Name = "radSplitContainer1";
			this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
			// 
			// 
			// 
			this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.radSplitContainer1.Size = new System.Drawing.Size(912, 706);
			this.radSplitContainer1.TabIndex = 5;
			this.radSplitContainer1.TabStop = false;
			this.radSplitContainer1.Text = "radSplitContainer1";
			// 
			// splitPanel1
			// 
			this.splitPanel1.Controls.Add(this.radMenu);
			this.splitPanel1.Location = new System.Drawing.Point(0, 0);
			this.splitPanel1.Name = "splitPanel1";
			// 
			// 
			// 
			this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel1.Size = new System.Drawing.Size(912, 25);
			this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2974819F);
			this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 28);
			this.splitPanel1.TabIndex = 0;
			this.splitPanel1.TabStop = false;
			this.splitPanel1.Text = "splitPanel1";
			// 
			// radMenu
			// 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
			this.btnElimina,
			this.btnFiltra,
			this.btnFiltraRimuovi,
			this.btnViewDoc,
			this.btnChiudiLotto,
			this.btnApriLotto,
			this.btnSpezzaLotto,
            this.btnInviaDocumentiDocEasy,
            this.btnPDA,
			this.btnVisualizzaRicevute,
            this.btnVisualizzaIPdV,
            this.btnViewIControlloPeriodico,
            this.btnVerificaIntegritaperiodica,
			this.btnExportPdVZip,
			this.btnInviaDocumentiFenberia,
			this.btnAggiornaStatoFenberia,
			this.btnRigeneraXml,
			this.btnEsci,
			this.btnCheck,
			this.btnIPdD,
			this.btnFirmaLotto,
			this.btPreparaMasterizzazione});
			this.radMenu.Location = new System.Drawing.Point(0, 0);
			this.radMenu.Name = "radMenu";
			this.radMenu.Size = new System.Drawing.Size(912, 30);
			this.radMenu.TabIndex = 3;
			this.radMenu.ThemeName = "ThemeBF";
			// 
			// btnVisualizzaIPdV
			// 
			this.btnVisualizzaIPdV.AccessibleDescription = "IPdV";
			this.btnVisualizzaIPdV.AccessibleName = "IPdV";
			this.btnVisualizzaIPdV.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnVisualizzaIPdV.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaIPdV.Image")));
			this.btnVisualizzaIPdV.Name = "btnVisualizzaIPdV";
			this.btnVisualizzaIPdV.Text = "IPdV";
			this.btnVisualizzaIPdV.ToolTipText = "Visualizza Indici PdV";
			this.btnVisualizzaIPdV.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnVisualizzaIPdV.Click += new System.EventHandler(this.btnVisualizzaIPdV_Click);
			// 
			// btnViewIControlloPeriodico
			// 
			this.btnViewIControlloPeriodico.AccessibleDescription = "ControlloPeriodico";
			this.btnViewIControlloPeriodico.AccessibleName = "ControlloPeriodico";
			this.btnViewIControlloPeriodico.AutoSize = true;
			this.btnViewIControlloPeriodico.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnViewIControlloPeriodico.FitToSizeMode = Telerik.WinControls.RadFitToSizeMode.FitToParentBounds;
			this.btnViewIControlloPeriodico.Image = ((System.Drawing.Image)(resources.GetObject("btnViewIControlloPeriodico.Image")));
			this.btnViewIControlloPeriodico.Name = "btnViewIControlloPeriodico";
			this.btnViewIControlloPeriodico.StretchHorizontally = true;
			this.btnViewIControlloPeriodico.StretchVertically = true;
			this.btnViewIControlloPeriodico.Text = "Visualizza Indici Controllo Periodico";
			this.btnViewIControlloPeriodico.ToolTipText = "Visualizza Indici Controllo Periodico";
			this.btnViewIControlloPeriodico.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnViewIControlloPeriodico.Click += new System.EventHandler(this.btnViewIControlloPeriodico_Click);
			// 
			// btnVerificaIntegritaperiodica
			// 
			this.btnVerificaIntegritaperiodica.AccessibleDescription = "VerificaIntegrita";
			this.btnVerificaIntegritaperiodica.AccessibleName = "VerificaIntegrita";
			this.btnVerificaIntegritaperiodica.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnVerificaIntegritaperiodica.Image = ((System.Drawing.Image)(resources.GetObject("btnVerificaIntegritaperiodica.Image")));
			this.btnVerificaIntegritaperiodica.Name = "btnVerificaIntegritaperiodica";
			this.btnVerificaIntegritaperiodica.Text = "VerificaIntegrita";
			this.btnVerificaIntegritaperiodica.ToolTipText = "Verifica periodica integrità file";
			this.btnVerificaIntegritaperiodica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnVerificaIntegritaperiodica.Click += new System.EventHandler(this.btnVerificaIntegritaperiodica_Click);
			// 
			// btnExportPdVZip
			// 
			this.btnExportPdVZip.AccessibleDescription = "radMenuItem1";
			this.btnExportPdVZip.AccessibleName = "radMenuItem1";
			this.btnExportPdVZip.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnExportPdVZip.Image = global::TelerikWinFormGriglie.Properties.Resources.CollegamentiPredefiniti_rollOver_;
			this.btnExportPdVZip.Name = "btnExportPdVZip";
			this.btnExportPdVZip.Text = "radMenuItem1";
			this.btnExportPdVZip.ToolTipText = "Esporta il Pacchetto di Versamento su disco locale";
			this.btnExportPdVZip.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnExportPdVZip.Click += new System.EventHandler(this.btnExportPdVZip_Click);
			// 
			// btnInviaDocumentiFenberia
			// 
			this.btnInviaDocumentiFenberia.AccessibleDescription = "InviaDocumentiFenberia";
			this.btnInviaDocumentiFenberia.AccessibleName = "InviaDocumentiFenberia";
			this.btnInviaDocumentiFenberia.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnInviaDocumentiFenberia.Image = ((System.Drawing.Image)(resources.GetObject("btnInviaDocumentiFenberia.Image")));
			this.btnInviaDocumentiFenberia.Name = "btnInviaDocumentiFenberia";
			this.btnInviaDocumentiFenberia.Text = "InviaDocumentiFenberia";
			this.btnInviaDocumentiFenberia.ToolTipText = "Invia documenti in lotto a Fenberia";
			this.btnInviaDocumentiFenberia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnInviaDocumentiFenberia.Click += new System.EventHandler(this.btnInviaDocumentiFenberia_Click);
			// 
			// btnAggiornaStatoFenberia
			// 
			this.btnAggiornaStatoFenberia.AccessibleDescription = "Aggiorna Stato Fenberia";
			this.btnAggiornaStatoFenberia.AccessibleName = "Aggiorna Stato Fenberia";
			this.btnAggiornaStatoFenberia.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnAggiornaStatoFenberia.Image = global::TelerikWinFormGriglie.Properties.Resources.ControlloAssociazioneTabellaSelezionata_rollOver_;
			this.btnAggiornaStatoFenberia.Name = "btnAggiornaStatoFenberia";
			this.btnAggiornaStatoFenberia.Text = "Aggiorna Stato Fenberia";
			this.btnAggiornaStatoFenberia.ToolTipText = "Aggiorna Stato Fenberia";
			this.btnAggiornaStatoFenberia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnAggiornaStatoFenberia.Click += new System.EventHandler(this.btnAggiornaStatoFenberia_Click);
			// 
			// btnRigeneraXml
			// 
			this.btnRigeneraXml.AccessibleDescription = "Rigenera Xml";
			this.btnRigeneraXml.AccessibleName = "Rigenera Xml";
			this.btnRigeneraXml.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnRigeneraXml.Image = global::TelerikWinFormGriglie.Properties.Resources.AllineaDatiGestionale_rollOver_;
			this.btnRigeneraXml.Name = "btnRigeneraXml";
			this.btnRigeneraXml.Text = "Rigenera Xml";
			this.btnRigeneraXml.ToolTipText = "Rigenera Xml";
			this.btnRigeneraXml.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnRigeneraXml.Click += new System.EventHandler(this.btnRigeneraXml_Click);
			// 
			// btnCheck
			// 
			this.btnCheck.AccessibleDescription = "Check";
			this.btnCheck.AccessibleName = "Check";
			this.btnCheck.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnCheck.Image = ((System.Drawing.Image)(resources.GetObject("btnCheck.Image")));
			this.btnCheck.Name = "btnCheck";
			this.btnCheck.Text = "Check";
			this.btnCheck.ToolTipText = "Verifica fattibilità chiusura lotto";
			this.btnCheck.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
			this.btnCheck.Click += new System.EventHandler(this.btnCheck_Click);
			// 
			// btnIPdD
			// 
			this.btnIPdD.AccessibleDescription = "Tutti IPdD";
			this.btnIPdD.AccessibleName = "Tutti IPdD";
			this.btnIPdD.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
			this.btnIPdD.Image = ((System.Drawing.Image)(resources.GetObject("btnIPdD.Image")));
			this.btnIPdD.Name = "btnIPdD";
			this.btnIPdD.Text = "Tutti Indici PdD";
			this.btnIPdD.ToolTipText = "Tutti Indici PdD";
			this.btnIPdD.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
			this.btnIPdD.Click += new System.EventHandler(this.btnIPdD_Click);
			// 
			// splitPanel2
			// 
			this.splitPanel2.Controls.Add(this.ddlOperatoreStatoConservazione);
			this.splitPanel2.Controls.Add(this.ddlStatoConservazione);
			this.splitPanel2.Controls.Add(this.radLabel11);
			this.splitPanel2.Controls.Add(this.prBarElaborazione);
			this.splitPanel2.Controls.Add(this.ddlOperatoreAnnoImp);
			this.splitPanel2.Controls.Add(this.ddlOperatoreDitta);
			this.splitPanel2.Controls.Add(this.ddlDitta);
			this.splitPanel2.Controls.Add(this.radLabel10);
			this.splitPanel2.Controls.Add(this.ddlOperatoreClasse);
			this.splitPanel2.Controls.Add(this.ddlClasse);
			this.splitPanel2.Controls.Add(this.radLabel9);
			this.splitPanel2.Controls.Add(this.ddlAnnoA);
			this.splitPanel2.Controls.Add(this.ddlAnno);
			this.splitPanel2.Controls.Add(this.txtAnnoAlabel);
			this.splitPanel2.Controls.Add(this.radLabel5);
			this.splitPanel2.Controls.Add(this.ddlOperatoreTipoDocumento);
			this.splitPanel2.Controls.Add(this.ddlOperatoreStatoDoceasy);
			this.splitPanel2.Controls.Add(this.ddlOperatoreStato);
			this.splitPanel2.Controls.Add(this.ddlTipoDocumento);
			this.splitPanel2.Controls.Add(this.radLabel8);
			this.splitPanel2.Controls.Add(this.dtDataFirmaA);
			this.splitPanel2.Controls.Add(this.dtDataFirmaDa);
			this.splitPanel2.Controls.Add(this.txtDataFirmaA);
			this.splitPanel2.Controls.Add(this.ddlOperatoreDataFirma);
			this.splitPanel2.Controls.Add(this.radLabel7);
			this.splitPanel2.Controls.Add(this.dtDataChiusuraA);
			this.splitPanel2.Controls.Add(this.dtDataChiusuraDa);
			this.splitPanel2.Controls.Add(this.txtDataChiusuraA);
			this.splitPanel2.Controls.Add(this.ddlOperatoreDatatChiusura);
			this.splitPanel2.Controls.Add(this.radLabel6);
			this.splitPanel2.Controls.Add(this.dtDataCreazionaA);
			this.splitPanel2.Controls.Add(this.dtDataCreazioneDa);
			this.splitPanel2.Controls.Add(this.txtDataCreazioneA);
			this.splitPanel2.Controls.Add(this.ddlOperatoreDatatCreazione);
			this.splitPanel2.Controls.Add(this.radLabel4);
			this.splitPanel2.Controls.Add(this.ddlStatoDoceasy);
			this.splitPanel2.Controls.Add(this.radLabel3);
			this.splitPanel2.Controls.Add(this.ddlStato);
			this.splitPanel2.Controls.Add(this.radLabel2);
			this.splitPanel2.Controls.Add(this.txtCodice);
			this.splitPanel2.Controls.Add(this.ddlOperatoreCodici);
			this.splitPanel2.Controls.Add(this.radLabel1);
			this.splitPanel2.Location = new System.Drawing.Point(0, 28);
			this.splitPanel2.Name = "splitPanel2";
			// 
			// 
			// 
			this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel2.Size = new System.Drawing.Size(912, 155);
			this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1348698F);
			this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 155);
			this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -206);
			this.splitPanel2.TabIndex = 1;
			this.splitPanel2.TabStop = false;
			this.splitPanel2.Text = "splitPanel2";
			// 
			// ddlOperatoreStatoConservazione
			// 
			this.ddlOperatoreStatoConservazione.DropDownAnimationEnabled = true;
			this.ddlOperatoreStatoConservazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreStatoConservazione.Location = new System.Drawing.Point(116, 124);
			this.ddlOperatoreStatoConservazione.Name = "ddlOperatoreStatoConservazione";
			this.ddlOperatoreStatoConservazione.ShowImageInEditorArea = true;
			this.ddlOperatoreStatoConservazione.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreStatoConservazione.TabIndex = 286;
			// 
			// ddlStatoConservazione
			// 
			this.ddlStatoConservazione.DropDownAnimationEnabled = true;
			this.ddlStatoConservazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlStatoConservazione.Location = new System.Drawing.Point(228, 124);
			this.ddlStatoConservazione.Name = "ddlStatoConservazione";
			this.ddlStatoConservazione.ShowImageInEditorArea = true;
			this.ddlStatoConservazione.Size = new System.Drawing.Size(145, 16);
			this.ddlStatoConservazione.TabIndex = 285;
			// 
			// radLabel11
			// 
            this.radLabel11.BackColor = System.Drawing.Color.Transparent;
            this.radLabel11.Location = new System.Drawing.Point(12, 124);
			this.radLabel11.Name = "radLabel11";
			this.radLabel11.Size = new System.Drawing.Size(103, 16);
			this.radLabel11.TabIndex = 284;
			this.radLabel11.Text = "Stato Archiviazione";
			// 
			// prBarElaborazione
			// 
			this.prBarElaborazione.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.prBarElaborazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
			this.prBarElaborazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.prBarElaborazione.ImageIndex = -1;
			this.prBarElaborazione.ImageKey = "";
			this.prBarElaborazione.ImageLayout = System.Windows.Forms.ImageLayout.Center;
			this.prBarElaborazione.ImageScalingSize = new System.Drawing.Size(0, 0);
			this.prBarElaborazione.Location = new System.Drawing.Point(379, 124);
			this.prBarElaborazione.Name = "prBarElaborazione";
			this.prBarElaborazione.SeparatorColor1 = System.Drawing.Color.White;
			this.prBarElaborazione.SeparatorColor2 = System.Drawing.Color.White;
			this.prBarElaborazione.SeparatorColor3 = System.Drawing.Color.White;
			this.prBarElaborazione.SeparatorColor4 = System.Drawing.Color.White;
			this.prBarElaborazione.SeparatorWidth = 0;
			this.prBarElaborazione.ShowProgressIndicators = true;
			this.prBarElaborazione.Size = new System.Drawing.Size(519, 23);
			this.prBarElaborazione.Step = 1;
			this.prBarElaborazione.StepWidth = 13;
			this.prBarElaborazione.SweepAngle = 120;
			this.prBarElaborazione.TabIndex = 282;
			this.prBarElaborazione.Text = "0";
			// 
			// ddlOperatoreAnnoImp
			// 
			this.ddlOperatoreAnnoImp.DropDownAnimationEnabled = true;
			this.ddlOperatoreAnnoImp.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreAnnoImp.Location = new System.Drawing.Point(470, 80);
			this.ddlOperatoreAnnoImp.Name = "ddlOperatoreAnnoImp";
			this.ddlOperatoreAnnoImp.ShowImageInEditorArea = true;
			this.ddlOperatoreAnnoImp.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreAnnoImp.TabIndex = 281;
			this.ddlOperatoreAnnoImp.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreAnnoImp_SelectedIndexChanged);
			// 
			// ddlOperatoreDitta
			// 
			this.ddlOperatoreDitta.DropDownAnimationEnabled = true;
			this.ddlOperatoreDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreDitta.Location = new System.Drawing.Point(470, 102);
			this.ddlOperatoreDitta.Name = "ddlOperatoreDitta";
			this.ddlOperatoreDitta.ShowImageInEditorArea = true;
			this.ddlOperatoreDitta.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreDitta.TabIndex = 280;
			// 
			// ddlDitta
			// 
			this.ddlDitta.DropDownAnimationEnabled = true;
			this.ddlDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlDitta.Location = new System.Drawing.Point(582, 102);
			this.ddlDitta.Name = "ddlDitta";
			this.ddlDitta.ShowImageInEditorArea = true;
			this.ddlDitta.Size = new System.Drawing.Size(145, 16);
			this.ddlDitta.TabIndex = 279;
			// 
			// radLabel10
			// 
            this.radLabel10.BackColor = System.Drawing.Color.Transparent;
            this.radLabel10.Location = new System.Drawing.Point(379, 102);
			this.radLabel10.Name = "radLabel10";
			this.radLabel10.Size = new System.Drawing.Size(73, 16);
			this.radLabel10.TabIndex = 278;
			this.radLabel10.Text = "Ditta Imp. Inf.";
			// 
			// ddlOperatoreClasse
			// 
			this.ddlOperatoreClasse.DropDownAnimationEnabled = true;
			this.ddlOperatoreClasse.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreClasse.Location = new System.Drawing.Point(116, 102);
			this.ddlOperatoreClasse.Name = "ddlOperatoreClasse";
			this.ddlOperatoreClasse.ShowImageInEditorArea = true;
			this.ddlOperatoreClasse.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreClasse.TabIndex = 277;
			// 
			// ddlClasse
			// 
			this.ddlClasse.DropDownAnimationEnabled = true;
			this.ddlClasse.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlClasse.Location = new System.Drawing.Point(228, 102);
			this.ddlClasse.Name = "ddlClasse";
			this.ddlClasse.ShowImageInEditorArea = true;
			this.ddlClasse.Size = new System.Drawing.Size(145, 16);
			this.ddlClasse.TabIndex = 276;
			// 
			// radLabel9
			// 
            this.radLabel9.BackColor = System.Drawing.Color.Transparent;
            this.radLabel9.Location = new System.Drawing.Point(12, 102);
			this.radLabel9.Name = "radLabel9";
			this.radLabel9.Size = new System.Drawing.Size(44, 16);
			this.radLabel9.TabIndex = 275;
			this.radLabel9.Text = "Classe ";
			// 
			// ddlAnnoA
			// 
			this.ddlAnnoA.DropDownAnimationEnabled = true;
			this.ddlAnnoA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlAnnoA.Location = new System.Drawing.Point(753, 80);
			this.ddlAnnoA.Name = "ddlAnnoA";
			this.ddlAnnoA.ShowImageInEditorArea = true;
			this.ddlAnnoA.Size = new System.Drawing.Size(145, 16);
			this.ddlAnnoA.TabIndex = 274;
			// 
			// ddlAnno
			// 
			this.ddlAnno.DropDownAnimationEnabled = true;
			this.ddlAnno.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlAnno.Location = new System.Drawing.Point(582, 80);
			this.ddlAnno.Name = "ddlAnno";
			this.ddlAnno.ShowImageInEditorArea = true;
			this.ddlAnno.Size = new System.Drawing.Size(145, 16);
			this.ddlAnno.TabIndex = 273;
			// 
			// txtAnnoAlabel
			// 
            this.txtAnnoAlabel.BackColor = System.Drawing.Color.Transparent;
            this.txtAnnoAlabel.Enabled = false;
			this.txtAnnoAlabel.Location = new System.Drawing.Point(733, 80);
			this.txtAnnoAlabel.Name = "txtAnnoAlabel";
			this.txtAnnoAlabel.Size = new System.Drawing.Size(14, 16);
			this.txtAnnoAlabel.TabIndex = 272;
			this.txtAnnoAlabel.Text = "A";
			this.txtAnnoAlabel.Visible = false;
			// 
			// radLabel5
			// 
            this.radLabel5.BackColor = System.Drawing.Color.Transparent;
            this.radLabel5.Location = new System.Drawing.Point(379, 80);
			this.radLabel5.Name = "radLabel5";
			this.radLabel5.Size = new System.Drawing.Size(33, 16);
			this.radLabel5.TabIndex = 271;
			this.radLabel5.Text = "Anno";
			// 
			// ddlOperatoreTipoDocumento
			// 
			this.ddlOperatoreTipoDocumento.DropDownAnimationEnabled = true;
			this.ddlOperatoreTipoDocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreTipoDocumento.Location = new System.Drawing.Point(116, 80);
			this.ddlOperatoreTipoDocumento.Name = "ddlOperatoreTipoDocumento";
			this.ddlOperatoreTipoDocumento.ShowImageInEditorArea = true;
			this.ddlOperatoreTipoDocumento.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreTipoDocumento.TabIndex = 270;
			// 
			// ddlOperatoreStatoDoceasy
			// 
			this.ddlOperatoreStatoDoceasy.DropDownAnimationEnabled = true;
			this.ddlOperatoreStatoDoceasy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreStatoDoceasy.Location = new System.Drawing.Point(116, 58);
			this.ddlOperatoreStatoDoceasy.Name = "ddlOperatoreStatoDoceasy";
			this.ddlOperatoreStatoDoceasy.ShowImageInEditorArea = true;
			this.ddlOperatoreStatoDoceasy.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreStatoDoceasy.TabIndex = 269;
			// 
			// ddlOperatoreStato
			// 
			this.ddlOperatoreStato.DropDownAnimationEnabled = true;
			this.ddlOperatoreStato.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreStato.Location = new System.Drawing.Point(116, 36);
			this.ddlOperatoreStato.Name = "ddlOperatoreStato";
			this.ddlOperatoreStato.ShowImageInEditorArea = true;
			this.ddlOperatoreStato.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreStato.TabIndex = 268;
			// 
			// ddlTipoDocumento
			// 
			this.ddlTipoDocumento.DropDownAnimationEnabled = true;
			this.ddlTipoDocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlTipoDocumento.Location = new System.Drawing.Point(228, 80);
			this.ddlTipoDocumento.Name = "ddlTipoDocumento";
			this.ddlTipoDocumento.ShowImageInEditorArea = true;
			this.ddlTipoDocumento.Size = new System.Drawing.Size(145, 16);
			this.ddlTipoDocumento.TabIndex = 267;
			// 
			// radLabel8
			// 
            this.radLabel8.BackColor = System.Drawing.Color.Transparent;
            this.radLabel8.Location = new System.Drawing.Point(12, 80);
			this.radLabel8.Name = "radLabel8";
			this.radLabel8.Size = new System.Drawing.Size(89, 16);
			this.radLabel8.TabIndex = 266;
			this.radLabel8.Text = "Tipo Documento";
			// 
			// dtDataFirmaA
			// 
			this.dtDataFirmaA.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataFirmaA.Location = new System.Drawing.Point(753, 54);
			this.dtDataFirmaA.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataFirmaA.MinDate = new System.DateTime(0L);
			this.dtDataFirmaA.Name = "dtDataFirmaA";
			this.dtDataFirmaA.NullableValue = null;
			this.dtDataFirmaA.NullDate = new System.DateTime(0L);
			this.dtDataFirmaA.Size = new System.Drawing.Size(145, 20);
			this.dtDataFirmaA.TabIndex = 265;
			this.dtDataFirmaA.TabStop = false;
			this.dtDataFirmaA.ThemeName = "ThemeBF";
			this.dtDataFirmaA.Value = new System.DateTime(0L);
			this.dtDataFirmaA.Visible = false;
			// 
			// dtDataFirmaDa
			// 
			this.dtDataFirmaDa.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataFirmaDa.Location = new System.Drawing.Point(582, 54);
			this.dtDataFirmaDa.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataFirmaDa.MinDate = new System.DateTime(0L);
			this.dtDataFirmaDa.Name = "dtDataFirmaDa";
			this.dtDataFirmaDa.NullableValue = null;
			this.dtDataFirmaDa.NullDate = new System.DateTime(0L);
			this.dtDataFirmaDa.Size = new System.Drawing.Size(145, 20);
			this.dtDataFirmaDa.TabIndex = 264;
			this.dtDataFirmaDa.TabStop = false;
			this.dtDataFirmaDa.ThemeName = "ThemeBF";
			this.dtDataFirmaDa.Value = new System.DateTime(0L);
			// 
			// txtDataFirmaA
			// 
            this.txtDataFirmaA.BackColor = System.Drawing.Color.Transparent;
            this.txtDataFirmaA.Enabled = false;
			this.txtDataFirmaA.Location = new System.Drawing.Point(733, 58);
			this.txtDataFirmaA.Name = "txtDataFirmaA";
			this.txtDataFirmaA.Size = new System.Drawing.Size(14, 16);
			this.txtDataFirmaA.TabIndex = 263;
			this.txtDataFirmaA.Text = "A";
			this.txtDataFirmaA.Visible = false;
			// 
			// ddlOperatoreDataFirma
			// 
			this.ddlOperatoreDataFirma.DropDownAnimationEnabled = true;
			this.ddlOperatoreDataFirma.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreDataFirma.Location = new System.Drawing.Point(470, 58);
			this.ddlOperatoreDataFirma.Name = "ddlOperatoreDataFirma";
			this.ddlOperatoreDataFirma.ShowImageInEditorArea = true;
			this.ddlOperatoreDataFirma.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreDataFirma.TabIndex = 262;
			this.ddlOperatoreDataFirma.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreDataFirma_SelectedIndexChanged);
			// 
			// radLabel7
			// 
            this.radLabel7.BackColor = System.Drawing.Color.Transparent;
            this.radLabel7.Location = new System.Drawing.Point(379, 58);
			this.radLabel7.Name = "radLabel7";
			this.radLabel7.Size = new System.Drawing.Size(62, 16);
			this.radLabel7.TabIndex = 261;
			this.radLabel7.Text = "Data Firma";
			// 
			// dtDataChiusuraA
			// 
			this.dtDataChiusuraA.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataChiusuraA.Location = new System.Drawing.Point(753, 32);
			this.dtDataChiusuraA.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataChiusuraA.MinDate = new System.DateTime(0L);
			this.dtDataChiusuraA.Name = "dtDataChiusuraA";
			this.dtDataChiusuraA.NullableValue = null;
			this.dtDataChiusuraA.NullDate = new System.DateTime(0L);
			this.dtDataChiusuraA.Size = new System.Drawing.Size(145, 20);
			this.dtDataChiusuraA.TabIndex = 260;
			this.dtDataChiusuraA.TabStop = false;
			this.dtDataChiusuraA.ThemeName = "ThemeBF";
			this.dtDataChiusuraA.Value = new System.DateTime(0L);
			this.dtDataChiusuraA.Visible = false;
			// 
			// dtDataChiusuraDa
			// 
			this.dtDataChiusuraDa.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataChiusuraDa.Location = new System.Drawing.Point(582, 32);
			this.dtDataChiusuraDa.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataChiusuraDa.MinDate = new System.DateTime(0L);
			this.dtDataChiusuraDa.Name = "dtDataChiusuraDa";
			this.dtDataChiusuraDa.NullableValue = null;
			this.dtDataChiusuraDa.NullDate = new System.DateTime(0L);
			this.dtDataChiusuraDa.Size = new System.Drawing.Size(145, 20);
			this.dtDataChiusuraDa.TabIndex = 259;
			this.dtDataChiusuraDa.TabStop = false;
			this.dtDataChiusuraDa.ThemeName = "ThemeBF";
			this.dtDataChiusuraDa.Value = new System.DateTime(0L);
			// 
			// txtDataChiusuraA
			// 
            this.txtDataChiusuraA.BackColor = System.Drawing.Color.Transparent;
            this.txtDataChiusuraA.Enabled = false;
			this.txtDataChiusuraA.Location = new System.Drawing.Point(733, 36);
			this.txtDataChiusuraA.Name = "txtDataChiusuraA";
			this.txtDataChiusuraA.Size = new System.Drawing.Size(14, 16);
			this.txtDataChiusuraA.TabIndex = 258;
			this.txtDataChiusuraA.Text = "A";
			this.txtDataChiusuraA.Visible = false;
			// 
			// ddlOperatoreDatatChiusura
			// 
			this.ddlOperatoreDatatChiusura.DropDownAnimationEnabled = true;
			this.ddlOperatoreDatatChiusura.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreDatatChiusura.Location = new System.Drawing.Point(470, 36);
			this.ddlOperatoreDatatChiusura.Name = "ddlOperatoreDatatChiusura";
			this.ddlOperatoreDatatChiusura.ShowImageInEditorArea = true;
			this.ddlOperatoreDatatChiusura.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreDatatChiusura.TabIndex = 257;
			this.ddlOperatoreDatatChiusura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreDatatChiusura_SelectedIndexChanged);
			// 
			// radLabel6
			// 
            this.radLabel6.BackColor = System.Drawing.Color.Transparent;
            this.radLabel6.Location = new System.Drawing.Point(379, 36);
			this.radLabel6.Name = "radLabel6";
			this.radLabel6.Size = new System.Drawing.Size(79, 16);
			this.radLabel6.TabIndex = 256;
			this.radLabel6.Text = "Data Chiusura";
			// 
			// dtDataCreazionaA
			// 
			this.dtDataCreazionaA.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataCreazionaA.Location = new System.Drawing.Point(753, 10);
			this.dtDataCreazionaA.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataCreazionaA.MinDate = new System.DateTime(0L);
			this.dtDataCreazionaA.Name = "dtDataCreazionaA";
			this.dtDataCreazionaA.NullableValue = null;
			this.dtDataCreazionaA.NullDate = new System.DateTime(0L);
			this.dtDataCreazionaA.Size = new System.Drawing.Size(145, 20);
			this.dtDataCreazionaA.TabIndex = 255;
			this.dtDataCreazionaA.TabStop = false;
			this.dtDataCreazionaA.ThemeName = "ThemeBF";
			this.dtDataCreazionaA.Value = new System.DateTime(0L);
			this.dtDataCreazionaA.Visible = false;
			// 
			// dtDataCreazioneDa
			// 
			this.dtDataCreazioneDa.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataCreazioneDa.Location = new System.Drawing.Point(582, 10);
			this.dtDataCreazioneDa.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataCreazioneDa.MinDate = new System.DateTime(0L);
			this.dtDataCreazioneDa.Name = "dtDataCreazioneDa";
			this.dtDataCreazioneDa.NullableValue = null;
			this.dtDataCreazioneDa.NullDate = new System.DateTime(0L);
			this.dtDataCreazioneDa.Size = new System.Drawing.Size(145, 20);
			this.dtDataCreazioneDa.TabIndex = 254;
			this.dtDataCreazioneDa.TabStop = false;
			this.dtDataCreazioneDa.ThemeName = "ThemeBF";
			this.dtDataCreazioneDa.Value = new System.DateTime(0L);
			// 
			// txtDataCreazioneA
			// 
            this.txtDataCreazioneA.BackColor = System.Drawing.Color.Transparent;
            this.txtDataCreazioneA.Enabled = false;
			this.txtDataCreazioneA.Location = new System.Drawing.Point(733, 14);
			this.txtDataCreazioneA.Name = "txtDataCreazioneA";
			this.txtDataCreazioneA.Size = new System.Drawing.Size(14, 16);
			this.txtDataCreazioneA.TabIndex = 253;
			this.txtDataCreazioneA.Text = "A";
			this.txtDataCreazioneA.Visible = false;
			// 
			// ddlOperatoreDatatCreazione
			// 
			this.ddlOperatoreDatatCreazione.DropDownAnimationEnabled = true;
			this.ddlOperatoreDatatCreazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreDatatCreazione.Location = new System.Drawing.Point(470, 14);
			this.ddlOperatoreDatatCreazione.Name = "ddlOperatoreDatatCreazione";
			this.ddlOperatoreDatatCreazione.ShowImageInEditorArea = true;
			this.ddlOperatoreDatatCreazione.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreDatatCreazione.TabIndex = 252;
			this.ddlOperatoreDatatCreazione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatoreDatatCreazione_SelectedIndexChanged);
			// 
			// radLabel4
			// 
            this.radLabel4.BackColor = System.Drawing.Color.Transparent;
            this.radLabel4.Location = new System.Drawing.Point(379, 14);
			this.radLabel4.Name = "radLabel4";
			this.radLabel4.Size = new System.Drawing.Size(85, 16);
			this.radLabel4.TabIndex = 251;
			this.radLabel4.Text = "Data Creazione";
			// 
			// ddlStatoDoceasy
			// 
			this.ddlStatoDoceasy.DropDownAnimationEnabled = true;
			this.ddlStatoDoceasy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlStatoDoceasy.Location = new System.Drawing.Point(228, 58);
			this.ddlStatoDoceasy.Name = "ddlStatoDoceasy";
			this.ddlStatoDoceasy.ShowImageInEditorArea = true;
			this.ddlStatoDoceasy.Size = new System.Drawing.Size(145, 16);
			this.ddlStatoDoceasy.TabIndex = 250;
			// 
			// radLabel3
			// 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 58);
			this.radLabel3.Name = "radLabel3";
			this.radLabel3.Size = new System.Drawing.Size(81, 16);
			this.radLabel3.TabIndex = 249;
			this.radLabel3.Text = "Stato DocEasy";
			// 
			// ddlStato
			// 
			this.ddlStato.DropDownAnimationEnabled = true;
			this.ddlStato.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlStato.Location = new System.Drawing.Point(228, 36);
			this.ddlStato.Name = "ddlStato";
			this.ddlStato.ShowImageInEditorArea = true;
			this.ddlStato.Size = new System.Drawing.Size(145, 16);
			this.ddlStato.TabIndex = 248;
			// 
			// radLabel2
			// 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(12, 36);
			this.radLabel2.Name = "radLabel2";
			this.radLabel2.Size = new System.Drawing.Size(33, 16);
			this.radLabel2.TabIndex = 247;
			this.radLabel2.Text = "Stato";
			// 
			// txtCodice
			// 
			this.txtCodice.Location = new System.Drawing.Point(228, 10);
			this.txtCodice.Name = "txtCodice";
			this.txtCodice.Size = new System.Drawing.Size(145, 20);
			this.txtCodice.TabIndex = 246;
			this.txtCodice.TabStop = false;
			// 
			// ddlOperatoreCodici
			// 
			this.ddlOperatoreCodici.DropDownAnimationEnabled = true;
			this.ddlOperatoreCodici.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlOperatoreCodici.Location = new System.Drawing.Point(116, 14);
			this.ddlOperatoreCodici.Name = "ddlOperatoreCodici";
			this.ddlOperatoreCodici.ShowImageInEditorArea = true;
			this.ddlOperatoreCodici.Size = new System.Drawing.Size(106, 16);
			this.ddlOperatoreCodici.TabIndex = 245;
			// 
			// radLabel1
			// 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 14);
			this.radLabel1.Name = "radLabel1";
			this.radLabel1.Size = new System.Drawing.Size(98, 16);
			this.radLabel1.TabIndex = 244;
			this.radLabel1.Text = "Codice Descrittivo";
			// 
			// splitPanel3
			// 
			this.splitPanel3.Controls.Add(this.grdLottiGestione);
			this.splitPanel3.Location = new System.Drawing.Point(0, 186);
			this.splitPanel3.Name = "splitPanel3";
			// 
			// 
			// 
			this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel3.Size = new System.Drawing.Size(912, 520);
			this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.4323517F);
			this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 206);
			this.splitPanel3.TabIndex = 2;
			this.splitPanel3.TabStop = false;
			this.splitPanel3.Text = "splitPanel3";
			// 
			// frm_lotti
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(912, 706);
			this.Controls.Add(this.radSplitContainer1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = NomeClasse;
			this.RootElement.ApplyShapeToControl = true;
			this.Text = "GESTIONE LOTTI";
			this.ThemeName = "ThemeBF";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_lotti_FormClosed);
			this.Load += new System.EventHandler(this.frm_lotti_Load);
			((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grdLottiGestione)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
			this.radSplitContainer1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
			this.splitPanel1.ResumeLayout(false);
			this.splitPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
			this.splitPanel2.ResumeLayout(false);
			this.splitPanel2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoConservazione)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlStatoConservazione)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.prBarElaborazione)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreAnnoImp)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDitta)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlDitta)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreClasse)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlClasse)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlAnnoA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlAnno)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtAnnoAlabel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreTipoDocumento)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStatoDoceasy)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreStato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlTipoDocumento)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataFirmaDa)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtDataFirmaA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDataFirma)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataChiusuraDa)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtDataChiusuraA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatChiusura)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataCreazionaA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataCreazioneDa)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtDataCreazioneA)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreDatatCreazione)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlStatoDoceasy)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlStato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtCodice)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ddlOperatoreCodici)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
			this.splitPanel3.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
