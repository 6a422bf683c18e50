/*
 * Form for pointing navigation at a backup database. Load binds the grid to the backup history
 * from ClsBackUpStorico, fills the authentication list and restores the size saved for the current
 * login; double-clicking a row copies that backup's code, dates, index folder and connection data
 * into the fields. Test Connessione only tries the typed connection, while Salva passes it with
 * the index folder to ClsBackUpNavigazione and the parameters, then closes every MDI child window.
 * The online database button resets backup navigation and closes the same windows. Each handler
 * reports its errors through ClsGestioneMessaggi, and the size is saved again on close.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreFramework;
using Utility;
using System.IO;
using UtilityInterfaccia;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Form TelerikWinFormGriglie.frmImpostaNavigazione.
    /// </summary>
    public class frmImpostaNavigazione : TelerikBase
    {
        #region Variabili

        private const string NomeClasse = "frmImpostaNavigazione";

        /// <summary>
        /// Id of the history row last loaded by SetImpostazioniBackUp; 0 until a row is loaded.
        /// </summary>
        int id_BackUp = 0;

        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnConnessione;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadGridView grdElencoBackUp;
        private Telerik.WinControls.UI.RadMaskedEditBox txtBackUpDataesecuzione;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadMaskedEditBox txtBackUpDataFine;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadMaskedEditBox txtBackUpDataInizio;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton btnPathFirmati;
        private Telerik.WinControls.UI.RadMaskedEditBox txtBackUpCartellaIndicizzati;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadMaskedEditBox txtBackUpCodice;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadDropDownList cmbConnessioniTipoAutenticazione;
        private Telerik.WinControls.UI.RadTextBox txtConnessioniPASSWORD;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel lblPASSWORD;
        private Telerik.WinControls.UI.RadMaskedEditBox txtConnessioniUTENTE;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMaskedEditBox txtConnessioniDATABASE;
        private Telerik.WinControls.UI.RadMaskedEditBox txtConnessioniServer;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadMenuItem btnDBOnLine;

        /// <summary>
        /// Stores and restores the form's width and height under the key
        /// FORM_IMPOSTAZIONI_NAVIGAZIONE for the current login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        private string codCategorieSelezionate = "";

        #endregion Variabili

        /// <summary>
        /// Costruttore classe.
        /// </summary>
        public frmImpostaNavigazione()
        {
            NomeMetodo = "frmImpostaNavigazionee";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);

            }
        }

        #region Eventi

        private void grdElencoBackUp_DoubleClick(object sender, EventArgs e)
        {
            NomeMetodo = "grdElencoBackUp_DoubleClick";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // CurrentRow is null when the grid has no rows or none is current, and a double
                // click then does nothing.
                if (grdElencoBackUp.CurrentRow != null)
                {
                    // The grid is bound to ClsBackUpStorico items in Load, so DataBoundItem casts
                    // back to the row's object.
                    ClsBackUpStorico _elemento = (ClsBackUpStorico)grdElencoBackUp.CurrentRow.DataBoundItem;
                    SetImpostazioniBackUp(_elemento);
                }

            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);

            }
        }

        private void frmImpostaNavigazione_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmImpostazioniBackUp_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The grid columns are declared in InitializeComponent with field names set to the
                // history object's properties, such as the hidden IdBAckUp and CodiceBackUp.
                grdElencoBackUp.DataSource = ClsBackUpStorico.GetAll();

                // Each item shows its first argument and carries the second as its value;
                // SQLSERVER and SQLSERVER_INTSEC are the values read back as authentication type.
                cmbConnessioniTipoAutenticazione.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
                cmbConnessioniTipoAutenticazione.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));

                // Reset must run after the items are added, because it selects SQLSERVER by value
                // and the list would otherwise have nothing to match.
                Reset();

                Int32 Width;
                Int32 Height;

                // GetRecent returns false when no size was saved for this login, and the designer
                // size then stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_NAVIGAZIONE", out Width, out Height))
                {
                    this.Width = Width;
                    this.Height = Height;
                    CenterToScreen();
                }

            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.NO_ASSISTANCE);

            }
        }

        #endregion Eventi

        #region Metodi Privati

        private void Reset()
        {
            NomeMetodo = "Reset";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // pannello dati
                txtBackUpCartellaIndicizzati.Text = "";
                txtBackUpCodice.Text = "";
                txtBackUpDataesecuzione.Text = "";
                txtBackUpDataFine.Text = "";
                txtBackUpDataInizio.Text = "";
                
                txtConnessioniServer.Text = "";
                txtConnessioniDATABASE.Text = "";
                txtConnessioniPASSWORD.Text = "";
                txtConnessioniUTENTE.Text = "";
                // Selecting by value puts the list back on MSSQL Server authentication.
                cmbConnessioniTipoAutenticazione.SelectedValue = "SQLSERVER";
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        
        }

        private void SetImpostazioniBackUp(ClsBackUpStorico backUp)
        {
            NomeMetodo = "GetImpostazioniBackUp";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Clearing first returns every field, including the authentication list, to its
                // default before the row's values are written.
                Reset();

                // IdBAckUp is nullable; a row without an id throws here and the catch leaves the
                // fields as Reset cleared them.
                id_BackUp = backUp.IdBAckUp.Value;

                this.txtBackUpCartellaIndicizzati.Text = backUp.CartellaBackupIndicizzati;
        
                this.txtBackUpCodice.Text = backUp.CodiceBackUp;

                this.txtBackUpDataesecuzione.Text= backUp.DataEsecuzione.ToString() ;
                this.txtBackUpDataInizio.Text=backUp.DataInizio.ToString();
                this.txtBackUpDataFine.Text=backUp.DataFine.ToString();

                this.txtConnessioniServer.Text = backUp.Server;
                this.txtConnessioniDATABASE.Text =backUp.Db ;
                this.txtConnessioniPASSWORD.Text = backUp.Password;
                this.txtConnessioniUTENTE.Text = backUp.Login;
                // The stored authentication type is matched against the list values SQLSERVER and
                // SQLSERVER_INTSEC.
                this.cmbConnessioniTipoAutenticazione.SelectedValue = backUp.TipoAutenticazione;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        #endregion Metodi Privati

        #region Metodi Protetti

        /// <summary>
        /// Chiamata a dispose.
        /// </summary>
        /// <param name="disposing">Flag dispose.</param>
        protected override void Dispose(bool disposing)
        {
            // The designer components are released only on an explicit Dispose, not from the
            // finalizer path.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione - non modificare
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostaNavigazione));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn3 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDBOnLine = new Telerik.WinControls.UI.RadMenuItem();
            this.btnConnessione = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdElencoBackUp = new Telerik.WinControls.UI.RadGridView();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.txtBackUpDataesecuzione = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.txtBackUpDataFine = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.txtBackUpDataInizio = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathFirmati = new Telerik.WinControls.UI.RadButton();
            this.txtBackUpCartellaIndicizzati = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtBackUpCodice = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.cmbConnessioniTipoAutenticazione = new Telerik.WinControls.UI.RadDropDownList();
            this.txtConnessioniPASSWORD = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtConnessioniUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtConnessioniDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtConnessioniServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoBackUp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoBackUp.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpDataesecuzione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpDataFine)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpDataInizio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpCartellaIndicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbConnessioniTipoAutenticazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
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
            this.radSplitContainer1.Size = new System.Drawing.Size(918, 599);
            this.radSplitContainer1.TabIndex = 32;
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
            this.splitPanel1.Size = new System.Drawing.Size(918, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2911748F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnDBOnLine,
            this.btnConnessione,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(918, 27);
            this.radMenu.TabIndex = 30;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Salva";
            this.btnElabora.Text = "Salva";
            this.btnElabora.ToolTipText = "Imposta navigazione di back up";
            this.btnElabora.UseCompatibleTextRendering = true;
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnDBOnLine
            // 
            this.btnDBOnLine.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDBOnLine.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaAnagrafe_rollOver_;
            this.btnDBOnLine.Name = "btnDBOnLine";
            this.btnDBOnLine.Text = "";
            this.btnDBOnLine.ToolTipText = "Imposta database on line ";
            this.btnDBOnLine.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnDBOnLine.Click += new System.EventHandler(this.btnDBOnLine_Click);
            // 
            // btnConnessione
            // 
            this.btnConnessione.AccessibleDescription = "radTest";
            this.btnConnessione.AccessibleName = "radTest";
            this.btnConnessione.Class = "";
            this.btnConnessione.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnConnessione.Image = ((System.Drawing.Image)(resources.GetObject("btnConnessione.Image")));
            this.btnConnessione.Name = "btnConnessione";
            this.btnConnessione.Tag = "Test Connessione";
            this.btnConnessione.Text = "Test Connessione";
            this.btnConnessione.ToolTipText = "Test Connessione";
            this.btnConnessione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnConnessione.Click += new System.EventHandler(this.btnConnessione_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grdElencoBackUp);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(918, 223);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.04272062F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -62);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdElencoBackUp
            // 
            this.grdElencoBackUp.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdElencoBackUp.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdElencoBackUp.MasterTemplate.AllowAddNewRow = false;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "IdBAckUp";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "IdBAckUp";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IdBAckUp";
            gridViewTextBoxColumn1.FieldName = "CodiceBackUp";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "CodiceBackUp";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "CodiceBackUp";
            gridViewTextBoxColumn1.Width = 100;
            gridViewDateTimeColumn1.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn1.FieldName = "DataEsecuzione";
            gridViewDateTimeColumn1.FormatString = "";
            gridViewDateTimeColumn1.HeaderText = "DataEsecuzione";
            gridViewDateTimeColumn1.IsAutoGenerated = true;
            gridViewDateTimeColumn1.Name = "DataEsecuzione";
            gridViewDateTimeColumn1.Width = 100;
            gridViewTextBoxColumn2.FieldName = "Server";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Server";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Server";
            gridViewTextBoxColumn2.Width = 100;
            gridViewTextBoxColumn3.FieldName = "Db";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "Db";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "Db";
            gridViewTextBoxColumn3.Width = 100;
            gridViewTextBoxColumn4.FieldName = "CartellaBackupIndicizzati";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "CartellaBackupIndicizzati";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "CartellaBackupIndicizzati";
            gridViewTextBoxColumn4.Width = 250;
            gridViewDateTimeColumn2.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn2.FieldName = "DataInizio";
            gridViewDateTimeColumn2.FormatString = "";
            gridViewDateTimeColumn2.HeaderText = "DataInizio";
            gridViewDateTimeColumn2.IsAutoGenerated = true;
            gridViewDateTimeColumn2.Name = "DataInizio";
            gridViewDateTimeColumn2.Width = 100;
            gridViewDateTimeColumn3.DataType = typeof(System.Nullable<System.DateTime>);
            gridViewDateTimeColumn3.FieldName = "DataFine";
            gridViewDateTimeColumn3.FormatString = "";
            gridViewDateTimeColumn3.HeaderText = "DataFine";
            gridViewDateTimeColumn3.IsAutoGenerated = true;
            gridViewDateTimeColumn3.Name = "DataFine";
            gridViewDateTimeColumn3.Width = 100;
            gridViewCheckBoxColumn1.FieldName = "FascicoliStoricizza";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "FascicoliStoricizza";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "FascicoliStoricizza";
            gridViewCheckBoxColumn2.FieldName = "LottiStoricizza";
            gridViewCheckBoxColumn2.FormatString = "";
            gridViewCheckBoxColumn2.HeaderText = "LottiStoricizza";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "LottiStoricizza";
            gridViewCheckBoxColumn3.FieldName = "TabelleDiBaseStoricizza";
            gridViewCheckBoxColumn3.FormatString = "";
            gridViewCheckBoxColumn3.HeaderText = "TabelleDiBaseStoricizza";
            gridViewCheckBoxColumn3.IsAutoGenerated = true;
            gridViewCheckBoxColumn3.Name = "TabelleDiBaseStoricizza";
            this.grdElencoBackUp.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewDateTimeColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewDateTimeColumn2,
            gridViewDateTimeColumn3,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewCheckBoxColumn3});
            this.grdElencoBackUp.Name = "grdElencoBackUp";
            this.grdElencoBackUp.ReadOnly = true;
            this.grdElencoBackUp.Size = new System.Drawing.Size(918, 223);
            this.grdElencoBackUp.TabIndex = 2;
            this.grdElencoBackUp.Text = "radGridView1";
            this.grdElencoBackUp.DoubleClick += new System.EventHandler(this.grdElencoBackUp_DoubleClick);
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.txtBackUpDataesecuzione);
            this.splitPanel3.Controls.Add(this.radLabel9);
            this.splitPanel3.Controls.Add(this.txtBackUpDataFine);
            this.splitPanel3.Controls.Add(this.radLabel7);
            this.splitPanel3.Controls.Add(this.txtBackUpDataInizio);
            this.splitPanel3.Controls.Add(this.radLabel6);
            this.splitPanel3.Controls.Add(this.btnPathFirmati);
            this.splitPanel3.Controls.Add(this.txtBackUpCartellaIndicizzati);
            this.splitPanel3.Controls.Add(this.radLabel5);
            this.splitPanel3.Controls.Add(this.txtBackUpCodice);
            this.splitPanel3.Controls.Add(this.radLabel1);
            this.splitPanel3.Controls.Add(this.radGroupBox2);
            this.splitPanel3.Location = new System.Drawing.Point(0, 254);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(918, 345);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.2484542F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 62);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // txtBackUpDataesecuzione
            // 
            this.txtBackUpDataesecuzione.AutoSize = true;
            this.txtBackUpDataesecuzione.Enabled = false;
            this.txtBackUpDataesecuzione.Location = new System.Drawing.Point(678, 27);
            this.txtBackUpDataesecuzione.MaxLength = 0;
            this.txtBackUpDataesecuzione.Name = "txtBackUpDataesecuzione";
            this.txtBackUpDataesecuzione.Size = new System.Drawing.Size(122, 18);
            this.txtBackUpDataesecuzione.TabIndex = 52;
            this.txtBackUpDataesecuzione.TabStop = false;
            this.txtBackUpDataesecuzione.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtBackUpDataesecuzione.ThemeName = "ThemeBF";
            // 
            // radLabel9
            // 
            this.radLabel9.Enabled = false;
            this.radLabel9.Location = new System.Drawing.Point(580, 29);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(92, 16);
            this.radLabel9.TabIndex = 51;
            this.radLabel9.Text = "Data Esecuzione";
            // 
            // txtBackUpDataFine
            // 
            this.txtBackUpDataFine.AutoSize = true;
            this.txtBackUpDataFine.Enabled = false;
            this.txtBackUpDataFine.Location = new System.Drawing.Point(423, 27);
            this.txtBackUpDataFine.MaxLength = 0;
            this.txtBackUpDataFine.Name = "txtBackUpDataFine";
            this.txtBackUpDataFine.Size = new System.Drawing.Size(151, 18);
            this.txtBackUpDataFine.TabIndex = 50;
            this.txtBackUpDataFine.TabStop = false;
            this.txtBackUpDataFine.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtBackUpDataFine.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.Enabled = false;
            this.radLabel7.Location = new System.Drawing.Point(290, 27);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(55, 16);
            this.radLabel7.TabIndex = 49;
            this.radLabel7.Text = "Data Fine";
            // 
            // txtBackUpDataInizio
            // 
            this.txtBackUpDataInizio.AutoSize = true;
            this.txtBackUpDataInizio.Enabled = false;
            this.txtBackUpDataInizio.Location = new System.Drawing.Point(133, 25);
            this.txtBackUpDataInizio.MaxLength = 0;
            this.txtBackUpDataInizio.Name = "txtBackUpDataInizio";
            this.txtBackUpDataInizio.Size = new System.Drawing.Size(151, 18);
            this.txtBackUpDataInizio.TabIndex = 48;
            this.txtBackUpDataInizio.TabStop = false;
            this.txtBackUpDataInizio.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtBackUpDataInizio.ThemeName = "ThemeBF";
            // 
            // radLabel6
            // 
            this.radLabel6.Enabled = false;
            this.radLabel6.Location = new System.Drawing.Point(3, 25);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(60, 16);
            this.radLabel6.TabIndex = 47;
            this.radLabel6.Text = "Data Inizio";
            // 
            // btnPathFirmati
            // 
            this.btnPathFirmati.Image = ((System.Drawing.Image)(resources.GetObject("btnPathFirmati.Image")));
            this.btnPathFirmati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathFirmati.Location = new System.Drawing.Point(741, 3);
            this.btnPathFirmati.Name = "btnPathFirmati";
            this.btnPathFirmati.Size = new System.Drawing.Size(22, 22);
            this.btnPathFirmati.TabIndex = 46;
            this.btnPathFirmati.ThemeName = "ThemeBF";
            // 
            // txtBackUpCartellaIndicizzati
            // 
            this.txtBackUpCartellaIndicizzati.AutoSize = true;
            this.txtBackUpCartellaIndicizzati.Location = new System.Drawing.Point(423, 3);
            this.txtBackUpCartellaIndicizzati.MaxLength = 0;
            this.txtBackUpCartellaIndicizzati.Name = "txtBackUpCartellaIndicizzati";
            this.txtBackUpCartellaIndicizzati.Size = new System.Drawing.Size(312, 18);
            this.txtBackUpCartellaIndicizzati.TabIndex = 45;
            this.txtBackUpCartellaIndicizzati.TabStop = false;
            this.txtBackUpCartellaIndicizzati.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtBackUpCartellaIndicizzati.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(290, 3);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(127, 16);
            this.radLabel5.TabIndex = 44;
            this.radLabel5.Text = "Path Bach-up indicizzati";
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // txtBackUpCodice
            // 
            this.txtBackUpCodice.AutoSize = true;
            this.txtBackUpCodice.Enabled = false;
            this.txtBackUpCodice.Location = new System.Drawing.Point(133, 3);
            this.txtBackUpCodice.MaxLength = 0;
            this.txtBackUpCodice.Name = "txtBackUpCodice";
            this.txtBackUpCodice.Size = new System.Drawing.Size(151, 18);
            this.txtBackUpCodice.TabIndex = 43;
            this.txtBackUpCodice.TabStop = false;
            this.txtBackUpCodice.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtBackUpCodice.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Enabled = false;
            this.radLabel1.Location = new System.Drawing.Point(3, 3);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(87, 16);
            this.radLabel1.TabIndex = 42;
            this.radLabel1.Text = "Codice Back Up";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.cmbConnessioniTipoAutenticazione);
            this.radGroupBox2.Controls.Add(this.txtConnessioniPASSWORD);
            this.radGroupBox2.Controls.Add(this.radLabel3);
            this.radGroupBox2.Controls.Add(this.lblPASSWORD);
            this.radGroupBox2.Controls.Add(this.txtConnessioniUTENTE);
            this.radGroupBox2.Controls.Add(this.radLabel2);
            this.radGroupBox2.Controls.Add(this.txtConnessioniDATABASE);
            this.radGroupBox2.Controls.Add(this.txtConnessioniServer);
            this.radGroupBox2.Controls.Add(this.radLabel4);
            this.radGroupBox2.Controls.Add(this.radLabel10);
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Nuovo Database";
            this.radGroupBox2.Location = new System.Drawing.Point(3, 58);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(760, 118);
            this.radGroupBox2.TabIndex = 41;
            this.radGroupBox2.Text = "Nuovo Database";
            // 
            // cmbConnessioniTipoAutenticazione
            // 
            this.cmbConnessioniTipoAutenticazione.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbConnessioniTipoAutenticazione.AutoSize = false;
            this.cmbConnessioniTipoAutenticazione.DropDownAnimationEnabled = true;
            this.cmbConnessioniTipoAutenticazione.Location = new System.Drawing.Point(131, 79);
            this.cmbConnessioniTipoAutenticazione.Name = "cmbConnessioniTipoAutenticazione";
            this.cmbConnessioniTipoAutenticazione.ShowImageInEditorArea = true;
            this.cmbConnessioniTipoAutenticazione.Size = new System.Drawing.Size(151, 16);
            this.cmbConnessioniTipoAutenticazione.TabIndex = 15;
            this.cmbConnessioniTipoAutenticazione.ThemeName = "ThemeBF";
            // 
            // txtConnessioniPASSWORD
            // 
            this.txtConnessioniPASSWORD.BackColor = System.Drawing.Color.White;
            this.txtConnessioniPASSWORD.ForeColor = System.Drawing.Color.Black;
            this.txtConnessioniPASSWORD.Location = new System.Drawing.Point(414, 51);
            this.txtConnessioniPASSWORD.Name = "txtConnessioniPASSWORD";
            this.txtConnessioniPASSWORD.PasswordChar = '*';
            this.txtConnessioniPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(414, 51, 100, 20);
            this.txtConnessioniPASSWORD.RootElement.StretchVertically = true;
            this.txtConnessioniPASSWORD.Size = new System.Drawing.Size(151, 24);
            this.txtConnessioniPASSWORD.TabIndex = 19;
            this.txtConnessioniPASSWORD.TabStop = false;
            this.txtConnessioniPASSWORD.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(5, 79);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(81, 16);
            this.radLabel3.TabIndex = 14;
            this.radLabel3.Text = "Autenticazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.Location = new System.Drawing.Point(288, 51);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(56, 16);
            this.lblPASSWORD.TabIndex = 18;
            this.lblPASSWORD.Text = "Password";
            this.lblPASSWORD.ThemeName = "ThemeBF";
            // 
            // txtConnessioniUTENTE
            // 
            this.txtConnessioniUTENTE.AutoSize = true;
            this.txtConnessioniUTENTE.Location = new System.Drawing.Point(414, 20);
            this.txtConnessioniUTENTE.MaxLength = 0;
            this.txtConnessioniUTENTE.Name = "txtConnessioniUTENTE";
            this.txtConnessioniUTENTE.Size = new System.Drawing.Size(151, 18);
            this.txtConnessioniUTENTE.TabIndex = 17;
            this.txtConnessioniUTENTE.TabStop = false;
            this.txtConnessioniUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtConnessioniUTENTE.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(288, 21);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(40, 16);
            this.radLabel2.TabIndex = 16;
            this.radLabel2.Text = "Utente";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtConnessioniDATABASE
            // 
            this.txtConnessioniDATABASE.AutoSize = true;
            this.txtConnessioniDATABASE.Location = new System.Drawing.Point(131, 50);
            this.txtConnessioniDATABASE.MaxLength = 0;
            this.txtConnessioniDATABASE.Name = "txtConnessioniDATABASE";
            this.txtConnessioniDATABASE.Size = new System.Drawing.Size(151, 18);
            this.txtConnessioniDATABASE.TabIndex = 13;
            this.txtConnessioniDATABASE.TabStop = false;
            this.txtConnessioniDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtConnessioniDATABASE.ThemeName = "ThemeBF";
            // 
            // txtConnessioniServer
            // 
            this.txtConnessioniServer.AutoSize = true;
            this.txtConnessioniServer.Location = new System.Drawing.Point(131, 19);
            this.txtConnessioniServer.MaxLength = 0;
            this.txtConnessioniServer.Name = "txtConnessioniServer";
            this.txtConnessioniServer.Size = new System.Drawing.Size(151, 18);
            this.txtConnessioniServer.TabIndex = 11;
            this.txtConnessioniServer.TabStop = false;
            this.txtConnessioniServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtConnessioniServer.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(5, 51);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(56, 16);
            this.radLabel4.TabIndex = 12;
            this.radLabel4.Text = "DataBase";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(5, 21);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(40, 16);
            this.radLabel10.TabIndex = 10;
            this.radLabel10.Text = "Server";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // frmImpostaNavigazione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(918, 599);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmImpostaNavigazione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ImpostaNavigazione";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostaNavigazione_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostaNavigazione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoBackUp.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdElencoBackUp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpDataesecuzione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpDataFine)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpDataInizio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpCartellaIndicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBackUpCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbConnessioniTipoAutenticazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtConnessioniServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion Codice generato da Progettazione Windows Form

        #endregion Metodi Protetti

        private void frmImpostaNavigazione_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmAssociazioneMultipla_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Saved under the same key that Load reads, so the next opening by this login
                // restores the size.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_NAVIGAZIONE", this.Width, this.Height);
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.NO_ASSISTANCE);

            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnConnessione_Click(object sender, EventArgs e)
        {
            NomeMetodo = "radMenuItem1_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The test connection is built only from the form fields, and nothing is saved.
                ClsBusConnessioni BusConnessioni = new ClsBusConnessioni();
                BusConnessioni.DataBase = txtConnessioniDATABASE.Text;
                BusConnessioni.Server = txtConnessioniServer.Text;
                BusConnessioni.Login = txtConnessioniUTENTE.Text;
                BusConnessioni.Password = txtConnessioniPASSWORD.Text;

                // SQLSERVER is the fallback when no authentication item is selected; the chosen
                // item's value replaces it.
                BusConnessioni.TipoDatabase = "SQLSERVER";

                if (cmbConnessioniTipoAutenticazione.SelectedValue != null)
                {
                    BusConnessioni.TipoDatabase = cmbConnessioniTipoAutenticazione.SelectedValue.ToString();
                }

                string Errore = "";
                // Success shows message Err_302 and failure Err_303, both as RICHIESTA.
                if (BusConnessioni.TestIstanzaConnessione(out Errore))
                {

                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.Err_302, ClsStrutture.enumTipoErrore.RICHIESTA);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.Err_303, ClsStrutture.enumTipoErrore.RICHIESTA);
                }


            }
            catch (Exception Err)
            {

                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            NomeMetodo = "radMenuItem1_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string errore = "";

                // Same fallback to SQLSERVER as the connection test when nothing is selected.
                string tipoAutenticazione = cmbConnessioniTipoAutenticazione.SelectedValue != null ? cmbConnessioniTipoAutenticazione.SelectedValue.ToString() : "SQLSERVER";

                // The backup connection is set from the typed server, database, user, password,
                // authentication type and index folder; on false, errore holds the text shown to
                // the user.
                if (ClsBackUpNavigazione.SettaConnessioneBackUp(txtConnessioniServer.Text, txtConnessioniDATABASE.Text, txtConnessioniUTENTE.Text, txtConnessioniPASSWORD.Text, tipoAutenticazione, txtBackUpCartellaIndicizzati.Text, out errore))
                {
                    // controllo sia indicato anche il path dove sono contenuti
                    
                    if (!ClsParametri.setPathBaseFileIndicizzati( txtBackUpCartellaIndicizzati.Text))
                    {
                        ClsBackUpNavigazione.ResetNavigazioneBackUp();
                    }

                    // All MDI child windows are closed whether or not the path was accepted;
                    // MdiParent must be set, or the resulting exception is reported by the catch
                    // below.
                    foreach (Form item in MdiParent.MdiChildren)
                    {
                        item.Close();
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, errore, ClsStrutture.enumTipoErrore.RICHIESTA);
                }


            }
            catch (Exception Err)
            {

                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }


        }
        private void btnDBOnLine_Click(object sender, EventArgs e)
        {
            // Returns to the online database by resetting backup navigation, then closes every MDI
            // child window, as Salva does after a successful change.
            ClsBackUpNavigazione.ResetNavigazioneBackUp();
            foreach (Form item in MdiParent.MdiChildren)
            {
                item.Close();
            }
        }
    }
}
