namespace TelerikWinFormGriglie
{
    partial class frm_DitteImprontaInformatica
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
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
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
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn19 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn20 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn21 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn22 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn23 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn24 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn25 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn26 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn27 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn28 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn29 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn30 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn31 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn32 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn33 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn34 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn35 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn36 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn37 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn38 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn39 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn40 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn41 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DitteImprontaInformatica));
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnApri = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDuplica = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDuplicaPec = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 27);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "TitContab_CodFiscale";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "TitContab_CodFiscale";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "TitContab_CodFiscale";
            gridViewTextBoxColumn1.Width = 16;
            gridViewTextBoxColumn2.FieldName = "TitContab_TipoSoggetto";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "TitContab_TipoSoggetto";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.IsVisible = false;
            gridViewTextBoxColumn2.Name = "TitContab_TipoSoggetto";
            gridViewTextBoxColumn2.Width = 16;
            gridViewTextBoxColumn3.FieldName = "TitContab_Cognome";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "TitContab_Cognome";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.IsVisible = false;
            gridViewTextBoxColumn3.Name = "TitContab_Cognome";
            gridViewTextBoxColumn3.Width = 16;
            gridViewTextBoxColumn4.FieldName = "TitContab_Nome";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "TitContab_Nome";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "TitContab_Nome";
            gridViewTextBoxColumn4.Width = 16;
            gridViewTextBoxColumn5.FieldName = "TitContab_Sesso";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "TitContab_Sesso";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "TitContab_Sesso";
            gridViewTextBoxColumn5.Width = 16;
            gridViewTextBoxColumn6.FieldName = "TitContab_ComuneStatoNascita";
            gridViewTextBoxColumn6.FormatString = "";
            gridViewTextBoxColumn6.HeaderText = "TitContab_ComuneStatoNascita";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.IsVisible = false;
            gridViewTextBoxColumn6.Name = "TitContab_ComuneStatoNascita";
            gridViewTextBoxColumn6.Width = 16;
            gridViewTextBoxColumn7.FieldName = "TitContab_Provincia";
            gridViewTextBoxColumn7.FormatString = "";
            gridViewTextBoxColumn7.HeaderText = "TitContab_Provincia";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.IsVisible = false;
            gridViewTextBoxColumn7.Name = "TitContab_Provincia";
            gridViewTextBoxColumn7.Width = 16;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "TitContab_DataNascita";
            gridViewDateTimeColumn1.FormatString = "";
            gridViewDateTimeColumn1.HeaderText = "TitContab_DataNascita";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.IsVisible = false;
            gridViewDateTimeColumn1.Name = "TitContab_DataNascita";
            gridViewDateTimeColumn1.Width = 16;
            gridViewTextBoxColumn8.FieldName = "TitContab_DataNascita_Str";
            gridViewTextBoxColumn8.FormatString = "";
            gridViewTextBoxColumn8.HeaderText = "TitContab_DataNascita_Str";
            gridViewTextBoxColumn8.IsAutoGenerated = true;
            gridViewTextBoxColumn8.IsVisible = false;
            gridViewTextBoxColumn8.Name = "TitContab_DataNascita_Str";
            gridViewTextBoxColumn8.Width = 16;
            gridViewTextBoxColumn9.FieldName = "TitContab_Denominazione";
            gridViewTextBoxColumn9.FormatString = "";
            gridViewTextBoxColumn9.HeaderText = "TitContab_Denominazione";
            gridViewTextBoxColumn9.IsAutoGenerated = true;
            gridViewTextBoxColumn9.IsVisible = false;
            gridViewTextBoxColumn9.Name = "TitContab_Denominazione";
            gridViewTextBoxColumn9.Width = 16;
            gridViewTextBoxColumn10.FieldName = "TitContab_DomFisc_ComuneStato";
            gridViewTextBoxColumn10.FormatString = "";
            gridViewTextBoxColumn10.HeaderText = "TitContab_DomFisc_ComuneStato";
            gridViewTextBoxColumn10.IsAutoGenerated = true;
            gridViewTextBoxColumn10.IsVisible = false;
            gridViewTextBoxColumn10.Name = "TitContab_DomFisc_ComuneStato";
            gridViewTextBoxColumn10.Width = 16;
            gridViewTextBoxColumn11.FieldName = "TitContab_DomFisc_Provincia";
            gridViewTextBoxColumn11.FormatString = "";
            gridViewTextBoxColumn11.HeaderText = "TitContab_DomFisc_Provincia";
            gridViewTextBoxColumn11.IsAutoGenerated = true;
            gridViewTextBoxColumn11.IsVisible = false;
            gridViewTextBoxColumn11.Name = "TitContab_DomFisc_Provincia";
            gridViewTextBoxColumn11.Width = 16;
            gridViewTextBoxColumn12.FieldName = "TitContab_DomFisc_FrazVia";
            gridViewTextBoxColumn12.FormatString = "";
            gridViewTextBoxColumn12.HeaderText = "TitContab_DomFisc_FrazVia";
            gridViewTextBoxColumn12.IsAutoGenerated = true;
            gridViewTextBoxColumn12.IsVisible = false;
            gridViewTextBoxColumn12.Name = "TitContab_DomFisc_FrazVia";
            gridViewTextBoxColumn12.Width = 16;
            gridViewTextBoxColumn13.FieldName = "TitContab_DomFisc_NumCivico";
            gridViewTextBoxColumn13.FormatString = "";
            gridViewTextBoxColumn13.HeaderText = "TitContab_DomFisc_NumCivico";
            gridViewTextBoxColumn13.IsAutoGenerated = true;
            gridViewTextBoxColumn13.IsVisible = false;
            gridViewTextBoxColumn13.Name = "TitContab_DomFisc_NumCivico";
            gridViewTextBoxColumn13.Width = 16;
            gridViewTextBoxColumn14.FieldName = "TitContab_DomFisc_Cap";
            gridViewTextBoxColumn14.FormatString = "";
            gridViewTextBoxColumn14.HeaderText = "TitContab_DomFisc_Cap";
            gridViewTextBoxColumn14.IsAutoGenerated = true;
            gridViewTextBoxColumn14.IsVisible = false;
            gridViewTextBoxColumn14.Name = "TitContab_DomFisc_Cap";
            gridViewTextBoxColumn14.Width = 16;
            gridViewTextBoxColumn15.FieldName = "TitContab_FatturazioneElettronica";
            gridViewTextBoxColumn15.FormatString = "";
            gridViewTextBoxColumn15.HeaderText = "TitContab_FatturazioneElettronica";
            gridViewTextBoxColumn15.IsAutoGenerated = true;
            gridViewTextBoxColumn15.IsVisible = false;
            gridViewTextBoxColumn15.Name = "TitContab_FatturazioneElettronica";
            gridViewTextBoxColumn15.Width = 16;
            gridViewTextBoxColumn16.FieldName = "RespConserv_CodFiscale";
            gridViewTextBoxColumn16.FormatString = "";
            gridViewTextBoxColumn16.HeaderText = "RespConserv_CodFiscale";
            gridViewTextBoxColumn16.IsAutoGenerated = true;
            gridViewTextBoxColumn16.IsVisible = false;
            gridViewTextBoxColumn16.Name = "RespConserv_CodFiscale";
            gridViewTextBoxColumn16.Width = 16;
            gridViewTextBoxColumn17.FieldName = "RespConserv_TipoSoggetto";
            gridViewTextBoxColumn17.FormatString = "";
            gridViewTextBoxColumn17.HeaderText = "RespConserv_TipoSoggetto";
            gridViewTextBoxColumn17.IsAutoGenerated = true;
            gridViewTextBoxColumn17.IsVisible = false;
            gridViewTextBoxColumn17.Name = "RespConserv_TipoSoggetto";
            gridViewTextBoxColumn17.Width = 16;
            gridViewTextBoxColumn18.FieldName = "RespConserv_Cognome";
            gridViewTextBoxColumn18.FormatString = "";
            gridViewTextBoxColumn18.HeaderText = "RespConserv_Cognome";
            gridViewTextBoxColumn18.IsAutoGenerated = true;
            gridViewTextBoxColumn18.IsVisible = false;
            gridViewTextBoxColumn18.Name = "RespConserv_Cognome";
            gridViewTextBoxColumn18.Width = 16;
            gridViewTextBoxColumn19.FieldName = "RespConserv_Nome";
            gridViewTextBoxColumn19.FormatString = "";
            gridViewTextBoxColumn19.HeaderText = "RespConserv_Nome";
            gridViewTextBoxColumn19.IsAutoGenerated = true;
            gridViewTextBoxColumn19.IsVisible = false;
            gridViewTextBoxColumn19.Name = "RespConserv_Nome";
            gridViewTextBoxColumn19.Width = 16;
            gridViewTextBoxColumn20.FieldName = "RespConserv_Sesso";
            gridViewTextBoxColumn20.FormatString = "";
            gridViewTextBoxColumn20.HeaderText = "RespConserv_Sesso";
            gridViewTextBoxColumn20.IsAutoGenerated = true;
            gridViewTextBoxColumn20.IsVisible = false;
            gridViewTextBoxColumn20.Name = "RespConserv_Sesso";
            gridViewTextBoxColumn20.Width = 16;
            gridViewTextBoxColumn21.FieldName = "RespConserv_ComuneStatoNascita";
            gridViewTextBoxColumn21.FormatString = "";
            gridViewTextBoxColumn21.HeaderText = "RespConserv_ComuneStatoNascita";
            gridViewTextBoxColumn21.IsAutoGenerated = true;
            gridViewTextBoxColumn21.IsVisible = false;
            gridViewTextBoxColumn21.Name = "RespConserv_ComuneStatoNascita";
            gridViewTextBoxColumn21.Width = 16;
            gridViewTextBoxColumn22.FieldName = "RespConserv_Provincia";
            gridViewTextBoxColumn22.FormatString = "";
            gridViewTextBoxColumn22.HeaderText = "RespConserv_Provincia";
            gridViewTextBoxColumn22.IsAutoGenerated = true;
            gridViewTextBoxColumn22.IsVisible = false;
            gridViewTextBoxColumn22.Name = "RespConserv_Provincia";
            gridViewTextBoxColumn22.Width = 16;
            gridViewDateTimeColumn2.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn2.FieldName = "RespConserv_DataNascita";
            gridViewDateTimeColumn2.FormatString = "";
            gridViewDateTimeColumn2.HeaderText = "RespConserv_DataNascita";
            gridViewDateTimeColumn2.IsAutoGenerated = true;
            gridViewDateTimeColumn2.IsVisible = false;
            gridViewDateTimeColumn2.Name = "RespConserv_DataNascita";
            gridViewDateTimeColumn2.Width = 16;
            gridViewTextBoxColumn23.FieldName = "RespConserv_DataNascita_Str";
            gridViewTextBoxColumn23.FormatString = "";
            gridViewTextBoxColumn23.HeaderText = "RespConserv_DataNascita_Str";
            gridViewTextBoxColumn23.IsAutoGenerated = true;
            gridViewTextBoxColumn23.IsVisible = false;
            gridViewTextBoxColumn23.Name = "RespConserv_DataNascita_Str";
            gridViewTextBoxColumn23.Width = 16;
            gridViewTextBoxColumn24.FieldName = "RespConserv_Denominazione";
            gridViewTextBoxColumn24.FormatString = "";
            gridViewTextBoxColumn24.HeaderText = "RespConserv_Denominazione";
            gridViewTextBoxColumn24.IsAutoGenerated = true;
            gridViewTextBoxColumn24.IsVisible = false;
            gridViewTextBoxColumn24.Name = "RespConserv_Denominazione";
            gridViewTextBoxColumn24.Width = 16;
            gridViewTextBoxColumn25.FieldName = "RespConserv_DomFisc_ComuneStato";
            gridViewTextBoxColumn25.FormatString = "";
            gridViewTextBoxColumn25.HeaderText = "RespConserv_DomFisc_ComuneStato";
            gridViewTextBoxColumn25.IsAutoGenerated = true;
            gridViewTextBoxColumn25.IsVisible = false;
            gridViewTextBoxColumn25.Name = "RespConserv_DomFisc_ComuneStato";
            gridViewTextBoxColumn25.Width = 16;
            gridViewTextBoxColumn26.FieldName = "RespConserv_DomFisc_Provincia";
            gridViewTextBoxColumn26.FormatString = "";
            gridViewTextBoxColumn26.HeaderText = "RespConserv_DomFisc_Provincia";
            gridViewTextBoxColumn26.IsAutoGenerated = true;
            gridViewTextBoxColumn26.IsVisible = false;
            gridViewTextBoxColumn26.Name = "RespConserv_DomFisc_Provincia";
            gridViewTextBoxColumn26.Width = 16;
            gridViewTextBoxColumn27.FieldName = "RespConserv_DomFisc_FrazVia";
            gridViewTextBoxColumn27.FormatString = "";
            gridViewTextBoxColumn27.HeaderText = "RespConserv_DomFisc_FrazVia";
            gridViewTextBoxColumn27.IsAutoGenerated = true;
            gridViewTextBoxColumn27.IsVisible = false;
            gridViewTextBoxColumn27.Name = "RespConserv_DomFisc_FrazVia";
            gridViewTextBoxColumn27.Width = 16;
            gridViewTextBoxColumn28.FieldName = "RespConserv_DomFisc_NumCivico";
            gridViewTextBoxColumn28.FormatString = "";
            gridViewTextBoxColumn28.HeaderText = "RespConserv_DomFisc_NumCivico";
            gridViewTextBoxColumn28.IsAutoGenerated = true;
            gridViewTextBoxColumn28.IsVisible = false;
            gridViewTextBoxColumn28.Name = "RespConserv_DomFisc_NumCivico";
            gridViewTextBoxColumn28.Width = 16;
            gridViewTextBoxColumn29.FieldName = "RespConserv_DomFisc_Cap";
            gridViewTextBoxColumn29.FormatString = "";
            gridViewTextBoxColumn29.HeaderText = "RespConserv_DomFisc_Cap";
            gridViewTextBoxColumn29.IsAutoGenerated = true;
            gridViewTextBoxColumn29.IsVisible = false;
            gridViewTextBoxColumn29.Name = "RespConserv_DomFisc_Cap";
            gridViewTextBoxColumn29.Width = 16;
            gridViewTextBoxColumn30.FieldName = "IntermediarioTrasm_Usato";
            gridViewTextBoxColumn30.FormatString = "";
            gridViewTextBoxColumn30.HeaderText = "IntermediarioTrasm_Usato";
            gridViewTextBoxColumn30.IsAutoGenerated = true;
            gridViewTextBoxColumn30.IsVisible = false;
            gridViewTextBoxColumn30.Name = "IntermediarioTrasm_Usato";
            gridViewTextBoxColumn30.Width = 16;
            gridViewTextBoxColumn31.FieldName = "IntermediarioTrasm_CodFisc";
            gridViewTextBoxColumn31.FormatString = "";
            gridViewTextBoxColumn31.HeaderText = "IntermediarioTrasm_CodFisc";
            gridViewTextBoxColumn31.IsAutoGenerated = true;
            gridViewTextBoxColumn31.IsVisible = false;
            gridViewTextBoxColumn31.Name = "IntermediarioTrasm_CodFisc";
            gridViewTextBoxColumn31.Width = 16;
            gridViewTextBoxColumn32.FieldName = "IntermediarioTrasm_NumIscrCaf";
            gridViewTextBoxColumn32.FormatString = "";
            gridViewTextBoxColumn32.HeaderText = "IntermediarioTrasm_NumIscrCaf";
            gridViewTextBoxColumn32.IsAutoGenerated = true;
            gridViewTextBoxColumn32.IsVisible = false;
            gridViewTextBoxColumn32.Name = "IntermediarioTrasm_NumIscrCaf";
            gridViewTextBoxColumn32.Width = 16;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn1.FieldName = "IntermediarioTrasm_ImpegnoTrasm";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "IntermediarioTrasm_ImpegnoTrasm";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IntermediarioTrasm_ImpegnoTrasm";
            gridViewDecimalColumn1.Width = 16;
            gridViewDateTimeColumn3.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn3.FieldName = "IntermediarioTrasm_DataImpegno";
            gridViewDateTimeColumn3.FormatString = "";
            gridViewDateTimeColumn3.HeaderText = "IntermediarioTrasm_DataImpegno";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.IsVisible = false;
            gridViewDateTimeColumn3.Name = "IntermediarioTrasm_DataImpegno";
            gridViewDateTimeColumn3.Width = 16;
            gridViewTextBoxColumn33.FieldName = "IntermediarioTrasm_DataImpegno_Str";
            gridViewTextBoxColumn33.FormatString = "";
            gridViewTextBoxColumn33.HeaderText = "IntermediarioTrasm_DataImpegno_Str";
            gridViewTextBoxColumn33.IsAutoGenerated = true;
            gridViewTextBoxColumn33.IsVisible = false;
            gridViewTextBoxColumn33.Name = "IntermediarioTrasm_DataImpegno_Str";
            gridViewTextBoxColumn33.Width = 16;
            gridViewTextBoxColumn34.FieldName = "LuogoCons_ComuneStato";
            gridViewTextBoxColumn34.FormatString = "";
            gridViewTextBoxColumn34.HeaderText = "LuogoCons_ComuneStato";
            gridViewTextBoxColumn34.IsAutoGenerated = true;
            gridViewTextBoxColumn34.IsVisible = false;
            gridViewTextBoxColumn34.Name = "LuogoCons_ComuneStato";
            gridViewTextBoxColumn34.Width = 16;
            gridViewTextBoxColumn35.FieldName = "LuogoCons_Provincia";
            gridViewTextBoxColumn35.FormatString = "";
            gridViewTextBoxColumn35.HeaderText = "LuogoCons_Provincia";
            gridViewTextBoxColumn35.IsAutoGenerated = true;
            gridViewTextBoxColumn35.IsVisible = false;
            gridViewTextBoxColumn35.Name = "LuogoCons_Provincia";
            gridViewTextBoxColumn35.Width = 16;
            gridViewTextBoxColumn36.FieldName = "LuogoCons_FrazVia";
            gridViewTextBoxColumn36.FormatString = "";
            gridViewTextBoxColumn36.HeaderText = "LuogoCons_FrazVia";
            gridViewTextBoxColumn36.IsAutoGenerated = true;
            gridViewTextBoxColumn36.IsVisible = false;
            gridViewTextBoxColumn36.Name = "LuogoCons_FrazVia";
            gridViewTextBoxColumn36.Width = 16;
            gridViewTextBoxColumn37.FieldName = "LuogoCons_NumCivico";
            gridViewTextBoxColumn37.FormatString = "";
            gridViewTextBoxColumn37.HeaderText = "LuogoCons_NumCivico";
            gridViewTextBoxColumn37.IsAutoGenerated = true;
            gridViewTextBoxColumn37.IsVisible = false;
            gridViewTextBoxColumn37.Name = "LuogoCons_NumCivico";
            gridViewTextBoxColumn37.Width = 16;
            gridViewTextBoxColumn38.FieldName = "LuogoCons_Cap";
            gridViewTextBoxColumn38.FormatString = "";
            gridViewTextBoxColumn38.HeaderText = "LuogoCons_Cap";
            gridViewTextBoxColumn38.IsAutoGenerated = true;
            gridViewTextBoxColumn38.IsVisible = false;
            gridViewTextBoxColumn38.Name = "LuogoCons_Cap";
            gridViewTextBoxColumn38.Width = 16;
            gridViewTextBoxColumn39.FieldName = "Codice";
            gridViewTextBoxColumn39.FormatString = "";
            gridViewTextBoxColumn39.HeaderText = "Codice";
            gridViewTextBoxColumn39.IsAutoGenerated = true;
            gridViewTextBoxColumn39.Name = "Codice";
            gridViewTextBoxColumn39.Width = 337;
            gridViewTextBoxColumn40.FieldName = "Descrizione";
            gridViewTextBoxColumn40.FormatString = "";
            gridViewTextBoxColumn40.HeaderText = "Descrizione";
            gridViewTextBoxColumn40.IsAutoGenerated = true;
            gridViewTextBoxColumn40.Name = "Descrizione";
            gridViewTextBoxColumn40.Width = 337;
            gridViewTextBoxColumn41.FieldName = "DatiTrasm_SoggettoObbTrasm";
            gridViewTextBoxColumn41.FormatString = "";
            gridViewTextBoxColumn41.HeaderText = "DatiTrasm_SoggettoObbTrasm";
            gridViewTextBoxColumn41.IsAutoGenerated = true;
            gridViewTextBoxColumn41.IsVisible = false;
            gridViewTextBoxColumn41.Name = "DatiTrasm_SoggettoObbTrasm";
            gridViewTextBoxColumn41.Width = 28;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            gridViewDateTimeColumn1,
            gridViewTextBoxColumn8,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10,
            gridViewTextBoxColumn11,
            gridViewTextBoxColumn12,
            gridViewTextBoxColumn13,
            gridViewTextBoxColumn14,
            gridViewTextBoxColumn15,
            gridViewTextBoxColumn16,
            gridViewTextBoxColumn17,
            gridViewTextBoxColumn18,
            gridViewTextBoxColumn19,
            gridViewTextBoxColumn20,
            gridViewTextBoxColumn21,
            gridViewTextBoxColumn22,
            gridViewDateTimeColumn2,
            gridViewTextBoxColumn23,
            gridViewTextBoxColumn24,
            gridViewTextBoxColumn25,
            gridViewTextBoxColumn26,
            gridViewTextBoxColumn27,
            gridViewTextBoxColumn28,
            gridViewTextBoxColumn29,
            gridViewTextBoxColumn30,
            gridViewTextBoxColumn31,
            gridViewTextBoxColumn32,
            gridViewDecimalColumn1,
            gridViewDateTimeColumn3,
            gridViewTextBoxColumn33,
            gridViewTextBoxColumn34,
            gridViewTextBoxColumn35,
            gridViewTextBoxColumn36,
            gridViewTextBoxColumn37,
            gridViewTextBoxColumn38,
            gridViewTextBoxColumn39,
            gridViewTextBoxColumn40,
            gridViewTextBoxColumn41});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(694, 538);
            this.grd.TabIndex = 4;
            this.grd.ThemeName = "ThemeBF";
            this.grd.DoubleClick += new System.EventHandler(this.grd_DoubleClick);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaRiga,
            this.btnApri,
            this.btnDuplica,
            this.btnElimina,
            this.btnDuplicaPec,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(694, 27);
            this.radMenu.TabIndex = 3;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVA RIGA";
            this.btnNuovaRiga.AccessibleName = "NUOVA RIGA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnApri
            // 
            this.btnApri.AccessibleDescription = "Apri";
            this.btnApri.AccessibleName = "Apri";
            this.btnApri.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnApri.Image = ((System.Drawing.Image)(resources.GetObject("btnApri.Image")));
            this.btnApri.Name = "btnApri";
            this.btnApri.Text = "Apri";
            this.btnApri.ToolTipText = " Apri Ditta";
            this.btnApri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnApri.Click += new System.EventHandler(this.btnApri_Click);
            // 
            // btnDuplica
            // 
            this.btnDuplica.AccessibleDescription = "Duplica";
            this.btnDuplica.AccessibleName = "Duplica";
            this.btnDuplica.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDuplica.Image = ((System.Drawing.Image)(resources.GetObject("btnDuplica.Image")));
            this.btnDuplica.Name = "btnDuplica";
            this.btnDuplica.Text = "Duplica";
            this.btnDuplica.ToolTipText = "Duplica";
            this.btnDuplica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDuplica.Click += new System.EventHandler(this.btnDuplica_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
            this.btnElimina.AccessibleName = "CANCELLA RIGHE";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // btnDuplicaPec
            // 
            this.btnDuplicaPec.AccessibleDescription = "btnDuplicaPec";
            this.btnDuplicaPec.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnDuplicaPec.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaCampiArchiviazione_rollOver_;
            this.btnDuplicaPec.Name = "btnDuplicaPec";
            this.btnDuplicaPec.Text = "";
            this.btnDuplicaPec.ToolTipText = "Duplica Pec";
            this.btnDuplicaPec.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDuplicaPec.Click += new System.EventHandler(this.btnDuplicaPec_Click);
            // 
            // frm_DitteImprontaInformatica
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(694, 565);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_DitteImprontaInformatica";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "DITTE IMPRONTA INFORMATICA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_DitteImprontaInformatica_FormClosed);
            this.Load += new System.EventHandler(this.frm_DitteImprontaInformatica_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem btnApri;
        private Telerik.WinControls.UI.RadMenuItem btnDuplica;
        private Telerik.WinControls.UI.RadMenuItem btnDuplicaPec;
    }
}
