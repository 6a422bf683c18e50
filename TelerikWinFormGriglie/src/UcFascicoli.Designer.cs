namespace TelerikWinFormGriglie
{
	partial class UcFascicoli
	{
		/// <summary> 
		/// Variabile di progettazione necessaria.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary> 
		/// Pulire le risorse in uso.
		/// </summary>
		/// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Codice generato da Progettazione componenti

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UcFascicoli));
			this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
			this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
			this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
			this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
			this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
			this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
			this.btnRicerca = new Telerik.WinControls.UI.RadMenuItem();
			this.btnStampa = new Telerik.WinControls.UI.RadMenuItem();
			this.btnCreaZip = new Telerik.WinControls.UI.RadMenuItem();
			this.btnImportDaFascicoli = new Telerik.WinControls.UI.RadMenuItem();
			this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
			this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
			this.ddlWF = new Telerik.WinControls.UI.RadDropDownList();
			this.clsWFMTestaBindingSource = new System.Windows.Forms.BindingSource(this.components);
			this.lblWF = new Telerik.WinControls.UI.RadLabel();
			this.chBlocco = new Telerik.WinControls.UI.RadCheckBox();
			this.chCompleto = new Telerik.WinControls.UI.RadCheckBox();
			this.imageViewer1 = new Vintasoft.Imaging.UI.ImageViewer();
			this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
			this.txtRiferimento3 = new Telerik.WinControls.UI.RadTextBox();
			this.txtFascicolo = new Telerik.WinControls.UI.RadTextBox();
			this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
			this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
			this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
			this.txtRiferimento2 = new Telerik.WinControls.UI.RadTextBox();
			this.txtRiferimento1 = new Telerik.WinControls.UI.RadTextBox();
			this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
			this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
			this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
			this.txtNote = new Telerik.WinControls.UI.RadTextBox();
			this.dtDataChiusura = new Telerik.WinControls.UI.RadDateTimePicker();
			this.dtDataApertura = new Telerik.WinControls.UI.RadDateTimePicker();
			this.imagePrintDocument1 = new Vintasoft.Imaging.Print.ImagePrintDocument();
			this.printDialog1 = new System.Windows.Forms.PrintDialog();
			this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
			this.radSplitContainer1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
			this.splitPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
			this.splitPanel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.ddlWF)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaBindingSource)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblWF)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.chBlocco)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.chCompleto)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).BeginInit();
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
			// 
			// 
			// 
			this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.radSplitContainer1.Size = new System.Drawing.Size(768, 123);
			this.radSplitContainer1.TabIndex = 18;
			this.radSplitContainer1.TabStop = false;
			this.radSplitContainer1.Text = "radSplitContainer1";
			this.radSplitContainer1.ThemeName = "ThemeBF";
			// 
			// splitPanel1
			// 
			this.splitPanel1.Controls.Add(this.radMenuMetadato);
			this.splitPanel1.Location = new System.Drawing.Point(0, 0);
			this.splitPanel1.Name = "splitPanel1";
			// 
			// 
			// 
			this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel1.Size = new System.Drawing.Size(768, 25);
			this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3949416F);
			this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
			this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
			this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -101);
			this.splitPanel1.TabIndex = 0;
			this.splitPanel1.TabStop = false;
			this.splitPanel1.Text = "splitPanel1";
			this.splitPanel1.ThemeName = "ThemeBF";
			// 
			// radMenuMetadato
			// 
			this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnEliminaRiga,
            this.btnRicerca,
            this.btnStampa,
            this.btnCreaZip,
            this.btnImportDaFascicoli,
            this.radMenuItem1});
			this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
			this.radMenuMetadato.Name = "radMenuMetadato";
			this.radMenuMetadato.Size = new System.Drawing.Size(768, 31);
			this.radMenuMetadato.TabIndex = 38;
			this.radMenuMetadato.Text = "MENU METADATO";
			this.radMenuMetadato.ThemeName = "ThemeBF";
			// 
			// btnNuovaRiga
			// 
			this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
			this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
			this.btnNuovaRiga.Class = "";
			this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
			this.btnNuovaRiga.Name = "btnNuovaRiga";
			this.btnNuovaRiga.Tag = "Nuovo Fascicolo";
			this.btnNuovaRiga.Text = "Nuovo Fascicolo";
			this.btnNuovaRiga.ToolTipText = "Nuovo Fascicolo";
			this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
			// 
			// btnSalvaRiga
			// 
			this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
			this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
			this.btnSalvaRiga.Class = "";
			this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
			this.btnSalvaRiga.Name = "btnSalvaRiga";
			this.btnSalvaRiga.Tag = "Salva Fascicolo";
			this.btnSalvaRiga.Text = "Salva Fascicolo";
			this.btnSalvaRiga.ToolTipText = "Salva Fascicolo";
			this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
			// 
			// btnEliminaRiga
			// 
			this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
			this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
			this.btnEliminaRiga.Class = "";
			this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
			this.btnEliminaRiga.Name = "btnEliminaRiga";
			this.btnEliminaRiga.Tag = "Elimina Fascicolo";
			this.btnEliminaRiga.Text = "Elimina Fascicolo";
			this.btnEliminaRiga.ToolTipText = "Elimina Fascicolo";
			this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnEliminaRiga.Click += new System.EventHandler(this.btnElimina_Click);
			// 
			// btnRicerca
			// 
			this.btnRicerca.AccessibleDescription = "Ricerca";
			this.btnRicerca.AccessibleName = "Ricerca";
			this.btnRicerca.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnRicerca.DropDownHeaderImage = ((System.Drawing.Image)(resources.GetObject("btnRicerca.DropDownHeaderImage")));
			this.btnRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnRicerca.Image")));
			this.btnRicerca.Name = "btnRicerca";
			this.btnRicerca.Tag = "Ricerca";
			this.btnRicerca.Text = "Ricerca";
			this.btnRicerca.ToolTipText = "Ricerca";
			this.btnRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnRicerca.Click += new System.EventHandler(this.btnRicerca_Click);
			// 
			// btnStampa
			// 
			this.btnStampa.AccessibleDescription = "Stampa";
			this.btnStampa.AccessibleName = "Stampa";
			this.btnStampa.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnStampa.Image = ((System.Drawing.Image)(resources.GetObject("btnStampa.Image")));
			this.btnStampa.Name = "btnStampa";
			this.btnStampa.Tag = "Stampa fascicolo";
			this.btnStampa.Text = "Stampa fascicolo";
			this.btnStampa.ToolTipText = "Stampa documenti del fascicolo";
			this.btnStampa.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnStampa.Click += new System.EventHandler(this.btnStampa_Click);
			// 
			// btnCreaZip
			// 
			this.btnCreaZip.AccessibleDescription = "Crea File Zip";
			this.btnCreaZip.AccessibleName = "Crea File Zip";
			this.btnCreaZip.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnCreaZip.Image = global::TelerikWinFormGriglie.Properties.Resources.CollegamentiPredefiniti_rollOver_;
			this.btnCreaZip.Name = "btnCreaZip";
			this.btnCreaZip.Text = "Crea File Zip";
			this.btnCreaZip.ToolTipText = "Crea File Zip";
			this.btnCreaZip.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnCreaZip.Click += new System.EventHandler(this.btnCreaZip_Click);
			// 
			// btnImportDaFascicoli
			// 
			this.btnImportDaFascicoli.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaCampiArchiviazione_rollOver_;
			this.btnImportDaFascicoli.Name = "btnImportDaFascicoli";
			this.btnImportDaFascicoli.Text = "";
			this.btnImportDaFascicoli.ToolTipText = "Import da fascicoli";
			this.btnImportDaFascicoli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnImportDaFascicoli.Click += new System.EventHandler(this.btnImportDaFascicoli_Click);
			// 
			// radMenuItem1
			// 
			this.radMenuItem1.AccessibleDescription = "Chiudi";
			this.radMenuItem1.AccessibleName = "Chiudi";
			this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
			this.radMenuItem1.Name = "radMenuItem1";
			this.radMenuItem1.Tag = "Chiudi";
			this.radMenuItem1.Text = "Chiudi";
			this.radMenuItem1.ToolTipText = "Chiudi";
			this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
			this.radMenuItem1.Click += new System.EventHandler(this.radMenuItem1_Click);
			// 
			// splitPanel2
			// 
			this.splitPanel2.Controls.Add(this.ddlWF);
			this.splitPanel2.Controls.Add(this.lblWF);
			this.splitPanel2.Controls.Add(this.chBlocco);
			this.splitPanel2.Controls.Add(this.chCompleto);
			this.splitPanel2.Controls.Add(this.imageViewer1);
			this.splitPanel2.Controls.Add(this.radLabel8);
			this.splitPanel2.Controls.Add(this.txtRiferimento3);
			this.splitPanel2.Controls.Add(this.txtFascicolo);
			this.splitPanel2.Controls.Add(this.radLabel7);
			this.splitPanel2.Controls.Add(this.radLabel5);
			this.splitPanel2.Controls.Add(this.radLabel4);
			this.splitPanel2.Controls.Add(this.txtRiferimento2);
			this.splitPanel2.Controls.Add(this.txtRiferimento1);
			this.splitPanel2.Controls.Add(this.radLabel3);
			this.splitPanel2.Controls.Add(this.radLabel2);
			this.splitPanel2.Controls.Add(this.radLabel1);
			this.splitPanel2.Controls.Add(this.txtNote);
			this.splitPanel2.Controls.Add(this.dtDataChiusura);
			this.splitPanel2.Controls.Add(this.dtDataApertura);
			this.splitPanel2.Location = new System.Drawing.Point(0, 28);
			this.splitPanel2.Name = "splitPanel2";
			// 
			// 
			// 
			this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel2.Size = new System.Drawing.Size(768, 95);
			this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3949416F);
			this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 101);
			this.splitPanel2.TabIndex = 1;
			this.splitPanel2.TabStop = false;
			this.splitPanel2.Text = "splitPanel2";
			this.splitPanel2.ThemeName = "ThemeBF";
			// 
			// ddlWF
			// 
			this.ddlWF.AutoCompleteDisplayMember = "Descrizione";
			this.ddlWF.AutoCompleteValueMember = "Codice";
			this.ddlWF.DataSource = this.clsWFMTestaBindingSource;
			this.ddlWF.DisplayMember = "Descrizione";
			this.ddlWF.DropDownAnimationEnabled = true;
			this.ddlWF.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
			this.ddlWF.Location = new System.Drawing.Point(535, 10);
			this.ddlWF.Name = "ddlWF";
			this.ddlWF.ShowImageInEditorArea = true;
			this.ddlWF.Size = new System.Drawing.Size(210, 16);
			this.ddlWF.TabIndex = 147;
			this.ddlWF.ValueMember = "Codice";
			// 
			// lblWF
			// 
			this.lblWF.BackColor = System.Drawing.Color.Transparent;
			this.lblWF.Location = new System.Drawing.Point(460, 10);
			this.lblWF.Name = "lblWF";
			this.lblWF.Size = new System.Drawing.Size(60, 16);
			this.lblWF.TabIndex = 53;
			this.lblWF.Text = "Work Flow";
			this.lblWF.ThemeName = "ThemeBF";
			// 
			// chBlocco
			// 
			this.chBlocco.Location = new System.Drawing.Point(676, 64);
			this.chBlocco.Name = "chBlocco";
			this.chBlocco.Size = new System.Drawing.Size(64, 16);
			this.chBlocco.TabIndex = 52;
			this.chBlocco.Text = "Bloccato";
			// 
			// chCompleto
			// 
			this.chCompleto.Location = new System.Drawing.Point(676, 38);
			this.chCompleto.Name = "chCompleto";
			this.chCompleto.Size = new System.Drawing.Size(69, 16);
			this.chCompleto.TabIndex = 51;
			this.chCompleto.Text = "Completo";
			// 
			// imageViewer1
			// 
			this.imageViewer1.AutoScroll = true;
			this.imageViewer1.Location = new System.Drawing.Point(735, 10);
			this.imageViewer1.MaxThreadsForRendering = 8;
			this.imageViewer1.Name = "imageViewer1";
			this.imageViewer1.Size = new System.Drawing.Size(26, 15);
			this.imageViewer1.TabIndex = 0;
			this.imageViewer1.Text = "imageViewer1";
			this.imageViewer1.Visible = false;
			// 
			// radLabel8
			// 
			this.radLabel8.BackColor = System.Drawing.Color.Transparent;
			this.radLabel8.Location = new System.Drawing.Point(457, 58);
			this.radLabel8.Name = "radLabel8";
			this.radLabel8.Size = new System.Drawing.Size(74, 16);
			this.radLabel8.TabIndex = 46;
			this.radLabel8.Text = "Riferimento 3";
			this.radLabel8.ThemeName = "ThemeBF";
			// 
			// txtRiferimento3
			// 
			this.txtRiferimento3.BackColor = System.Drawing.Color.Transparent;
			this.txtRiferimento3.Location = new System.Drawing.Point(535, 58);
			this.txtRiferimento3.Name = "txtRiferimento3";
			this.txtRiferimento3.Size = new System.Drawing.Size(135, 20);
			this.txtRiferimento3.TabIndex = 45;
			this.txtRiferimento3.TabStop = false;
			this.txtRiferimento3.ThemeName = "ThemeBF";
			// 
			// txtFascicolo
			// 
			this.txtFascicolo.BackColor = System.Drawing.Color.Transparent;
			this.txtFascicolo.Location = new System.Drawing.Point(93, 5);
			this.txtFascicolo.Name = "txtFascicolo";
			this.txtFascicolo.Size = new System.Drawing.Size(361, 20);
			this.txtFascicolo.TabIndex = 50;
			this.txtFascicolo.TabStop = false;
			this.txtFascicolo.ThemeName = "ThemeBF";
			// 
			// radLabel7
			// 
			this.radLabel7.BackColor = System.Drawing.Color.Transparent;
			this.radLabel7.Location = new System.Drawing.Point(6, 5);
			this.radLabel7.Name = "radLabel7";
			this.radLabel7.Size = new System.Drawing.Size(54, 16);
			this.radLabel7.TabIndex = 48;
			this.radLabel7.Text = "Fascicolo";
			this.radLabel7.ThemeName = "ThemeBF";
			// 
			// radLabel5
			// 
			this.radLabel5.BackColor = System.Drawing.Color.Transparent;
			this.radLabel5.Location = new System.Drawing.Point(234, 61);
			this.radLabel5.Name = "radLabel5";
			this.radLabel5.Size = new System.Drawing.Size(74, 16);
			this.radLabel5.TabIndex = 44;
			this.radLabel5.Text = "Riferimento 2";
			this.radLabel5.ThemeName = "ThemeBF";
			// 
			// radLabel4
			// 
			this.radLabel4.BackColor = System.Drawing.Color.Transparent;
			this.radLabel4.Location = new System.Drawing.Point(6, 64);
			this.radLabel4.Name = "radLabel4";
			this.radLabel4.Size = new System.Drawing.Size(74, 16);
			this.radLabel4.TabIndex = 43;
			this.radLabel4.Text = "Riferimento 1";
			this.radLabel4.ThemeName = "ThemeBF";
			// 
			// txtRiferimento2
			// 
			this.txtRiferimento2.BackColor = System.Drawing.Color.Transparent;
			this.txtRiferimento2.Location = new System.Drawing.Point(319, 59);
			this.txtRiferimento2.Name = "txtRiferimento2";
			this.txtRiferimento2.Size = new System.Drawing.Size(135, 20);
			this.txtRiferimento2.TabIndex = 37;
			this.txtRiferimento2.TabStop = false;
			this.txtRiferimento2.ThemeName = "ThemeBF";
			// 
			// txtRiferimento1
			// 
			this.txtRiferimento1.BackColor = System.Drawing.Color.Transparent;
			this.txtRiferimento1.Location = new System.Drawing.Point(93, 62);
			this.txtRiferimento1.Name = "txtRiferimento1";
			this.txtRiferimento1.Size = new System.Drawing.Size(135, 20);
			this.txtRiferimento1.TabIndex = 38;
			this.txtRiferimento1.TabStop = false;
			this.txtRiferimento1.ThemeName = "ThemeBF";
			// 
			// radLabel3
			// 
			this.radLabel3.BackColor = System.Drawing.Color.Transparent;
			this.radLabel3.Location = new System.Drawing.Point(460, 41);
			this.radLabel3.Name = "radLabel3";
			this.radLabel3.Size = new System.Drawing.Size(30, 16);
			this.radLabel3.TabIndex = 39;
			this.radLabel3.Text = "Note";
			this.radLabel3.ThemeName = "ThemeBF";
			// 
			// radLabel2
			// 
			this.radLabel2.BackColor = System.Drawing.Color.Transparent;
			this.radLabel2.Location = new System.Drawing.Point(234, 39);
			this.radLabel2.Name = "radLabel2";
			this.radLabel2.Size = new System.Drawing.Size(79, 16);
			this.radLabel2.TabIndex = 47;
			this.radLabel2.Text = "Data Chiusura";
			this.radLabel2.ThemeName = "ThemeBF";
			// 
			// radLabel1
			// 
			this.radLabel1.BackColor = System.Drawing.Color.Transparent;
			this.radLabel1.Location = new System.Drawing.Point(6, 40);
			this.radLabel1.Name = "radLabel1";
			this.radLabel1.Size = new System.Drawing.Size(77, 16);
			this.radLabel1.TabIndex = 40;
			this.radLabel1.Text = "Data Apertura";
			this.radLabel1.ThemeName = "ThemeBF";
			// 
			// txtNote
			// 
			this.txtNote.BackColor = System.Drawing.Color.Transparent;
			this.txtNote.Location = new System.Drawing.Point(534, 37);
			this.txtNote.Name = "txtNote";
			this.txtNote.Size = new System.Drawing.Size(135, 20);
			this.txtNote.TabIndex = 36;
			this.txtNote.TabStop = false;
			this.txtNote.ThemeName = "ThemeBF";
			// 
			// dtDataChiusura
			// 
			this.dtDataChiusura.CustomFormat = "dd/mm/yyyy";
			this.dtDataChiusura.Format = System.Windows.Forms.DateTimePickerFormat.Short;
			this.dtDataChiusura.Location = new System.Drawing.Point(319, 36);
			this.dtDataChiusura.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataChiusura.MinDate = new System.DateTime(((long)(0)));
			this.dtDataChiusura.Name = "dtDataChiusura";
			this.dtDataChiusura.NullableValue = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
			this.dtDataChiusura.NullDate = new System.DateTime(((long)(0)));
			this.dtDataChiusura.Size = new System.Drawing.Size(134, 20);
			this.dtDataChiusura.TabIndex = 42;
			this.dtDataChiusura.TabStop = false;
			this.dtDataChiusura.Text = "13/06/2013";
			this.dtDataChiusura.ThemeName = "ThemeBF";
			this.dtDataChiusura.Value = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
			// 
			// dtDataApertura
			// 
			this.dtDataApertura.Format = System.Windows.Forms.DateTimePickerFormat.Long;
			this.dtDataApertura.Location = new System.Drawing.Point(94, 37);
			this.dtDataApertura.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
			this.dtDataApertura.MinDate = new System.DateTime(((long)(0)));
			this.dtDataApertura.Name = "dtDataApertura";
			this.dtDataApertura.NullableValue = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
			this.dtDataApertura.NullDate = new System.DateTime(((long)(0)));
			this.dtDataApertura.Size = new System.Drawing.Size(134, 20);
			this.dtDataApertura.TabIndex = 41;
			this.dtDataApertura.TabStop = false;
			this.dtDataApertura.Text = "giovedì 13 giugno 2013";
			this.dtDataApertura.ThemeName = "ThemeBF";
			this.dtDataApertura.Value = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
			// 
			// imagePrintDocument1
			// 
			this.imagePrintDocument1.Center = false;
			this.imagePrintDocument1.DistanceBetweenImages = 0;
			this.imagePrintDocument1.PrintScaleMode = Vintasoft.Imaging.Print.PrintScaleMode.BestFit;
			this.imagePrintDocument1.PrintImage += new System.EventHandler<Vintasoft.Imaging.Print.PrintImageEventArgs>(this.imagePrintDocument1_PrintImage);
			this.imagePrintDocument1.BeginPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_BeginPrint);
			this.imagePrintDocument1.EndPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_EndPrint);
			this.imagePrintDocument1.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.imagePrintDocument1_PrintPage);
			// 
			// printDialog1
			// 
			this.printDialog1.AllowCurrentPage = true;
			this.printDialog1.AllowSelection = true;
			this.printDialog1.AllowSomePages = true;
			this.printDialog1.Document = this.imagePrintDocument1;
			this.printDialog1.ShowNetwork = false;
			// 
			// UcFascicoli
			// 
			this.AccessibleDescription = "Fascicoli";
			this.AccessibleName = "UcFascicoli";
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.radSplitContainer1);
			this.Name = "UcFascicoli";
			this.Size = new System.Drawing.Size(768, 123);
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
			this.radSplitContainer1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
			this.splitPanel1.ResumeLayout(false);
			this.splitPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
			this.splitPanel2.ResumeLayout(false);
			this.splitPanel2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.ddlWF)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaBindingSource)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblWF)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.chBlocco)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.chCompleto)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).EndInit();
			this.ResumeLayout(false);

		}

		#endregion

		private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
		private Telerik.WinControls.UI.SplitPanel splitPanel1;
		private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
		private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
		private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
		private Telerik.WinControls.UI.SplitPanel splitPanel2;
		private Telerik.WinControls.UI.RadLabel radLabel8;
		private Telerik.WinControls.UI.RadTextBox txtRiferimento3;
		private Telerik.WinControls.UI.RadTextBox txtFascicolo;
		private Telerik.WinControls.UI.RadLabel radLabel7;
		private Telerik.WinControls.UI.RadLabel radLabel5;
		private Telerik.WinControls.UI.RadLabel radLabel4;
		private Telerik.WinControls.UI.RadTextBox txtRiferimento2;
		private Telerik.WinControls.UI.RadTextBox txtRiferimento1;
		private Telerik.WinControls.UI.RadLabel radLabel3;
		private Telerik.WinControls.UI.RadLabel radLabel2;
		private Telerik.WinControls.UI.RadLabel radLabel1;
		private Telerik.WinControls.UI.RadTextBox txtNote;
		private Telerik.WinControls.UI.RadDateTimePicker dtDataChiusura;
		private Telerik.WinControls.UI.RadDateTimePicker dtDataApertura;
		private Telerik.WinControls.UI.RadMenuItem btnRicerca;
		private Vintasoft.Imaging.Print.ImagePrintDocument imagePrintDocument1;
		private System.Windows.Forms.PrintDialog printDialog1;
		private System.Windows.Forms.SaveFileDialog saveFileDialog1;
		private Vintasoft.Imaging.UI.ImageViewer imageViewer1;
		private Telerik.WinControls.UI.RadMenu radMenuMetadato;
		private Telerik.WinControls.UI.RadMenuItem btnStampa;
		private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
		private Telerik.WinControls.UI.RadMenuItem btnCreaZip;
		private Telerik.WinControls.UI.RadCheckBox chBlocco;
		private Telerik.WinControls.UI.RadCheckBox chCompleto;
		private Telerik.WinControls.UI.RadLabel lblWF;
		private Telerik.WinControls.UI.RadMenuItem btnImportDaFascicoli;
		private Telerik.WinControls.UI.RadDropDownList ddlWF;
		private System.Windows.Forms.BindingSource clsWFMTestaBindingSource;
	}
}
