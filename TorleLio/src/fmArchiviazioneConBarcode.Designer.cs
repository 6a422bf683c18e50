namespace TorleLio
{
    partial class fmArchiviazioneConBarcode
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(fmArchiviazioneConBarcode));
            this.lblCartellaBaseLavoro = new Telerik.WinControls.UI.RadLabel();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.stStatoElaborazione = new System.Windows.Forms.ToolStripStatusLabel();
            this.grpModoRiconoscimento = new System.Windows.Forms.GroupBox();
            this.lblNoteBarcodeSpecifici = new Telerik.WinControls.UI.RadLabel();
            this.optRiconoscimentoBarcodePersonalizzati = new System.Windows.Forms.RadioButton();
            this.optRiconoscimentoBarcodeGenerici = new System.Windows.Forms.RadioButton();
            this.optRiconoscimentoBarcodeSpecifici = new System.Windows.Forms.RadioButton();
            this.grpOpzioniArchiviazione = new System.Windows.Forms.GroupBox();
            this.optAppendFile = new System.Windows.Forms.RadioButton();
            this.optSostituisciFile = new System.Windows.Forms.RadioButton();
            this.optNessunaArchviazione = new System.Windows.Forms.RadioButton();
            this.chkSpezzaFile = new Telerik.WinControls.UI.RadCheckBox();
            this.chkArchiviaFile = new Telerik.WinControls.UI.RadCheckBox();
            this.chkImpostaCartelleComeDefaultTutteDitta = new Telerik.WinControls.UI.RadCheckBox();
            this.edCartellaBaseLavoro = new Telerik.WinControls.UI.RadTextBox();
            this.edCartellaInputSpezzamento = new Telerik.WinControls.UI.RadTextBox();
            this.cmdCambiaCartellaBaseLavoro = new Telerik.WinControls.UI.RadButton();
            this.cmdCambiaCartellaInputSpezzamento = new Telerik.WinControls.UI.RadButton();
            this.lblCartellaInputSpezzamento = new Telerik.WinControls.UI.RadLabel();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnInfoLicenza = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.radCbSaltaPaginaBianca = new Telerik.WinControls.UI.RadCheckBox();
            this.chkImpostaCartelleComeDefaultDittaCorrente = new Telerik.WinControls.UI.RadCheckBox();
            this.chkInvioEmailProblArchiviazione = new Telerik.WinControls.UI.RadCheckBox();
            this.lblNumFilePrevisti = new Telerik.WinControls.UI.RadLabel();
            this.edNumeroFilePrevisti = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.chkArchiviazioneMultipla = new Telerik.WinControls.UI.RadCheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaBaseLavoro)).BeginInit();
            this.statusStrip1.SuspendLayout();
            this.grpModoRiconoscimento.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNoteBarcodeSpecifici)).BeginInit();
            this.grpOpzioniArchiviazione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkSpezzaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultTutteDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaInputSpezzamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaInputSpezzamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaInputSpezzamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radCbSaltaPaginaBianca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultDittaCorrente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkInvioEmailProblArchiviazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumFilePrevisti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNumeroFilePrevisti)).BeginInit();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviazioneMultipla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblCartellaBaseLavoro
            // 
            this.lblCartellaBaseLavoro.AutoSize = false;
            this.lblCartellaBaseLavoro.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblCartellaBaseLavoro.Location = new System.Drawing.Point(14, 367);
            this.lblCartellaBaseLavoro.Name = "lblCartellaBaseLavoro";
            // 
            // 
            // 
            this.lblCartellaBaseLavoro.RootElement.AccessibleDescription = null;
            this.lblCartellaBaseLavoro.RootElement.AccessibleName = null;
            this.lblCartellaBaseLavoro.Size = new System.Drawing.Size(628, 14);
            this.lblCartellaBaseLavoro.TabIndex = 0;
            this.lblCartellaBaseLavoro.Text = "Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare" +
                " l\'elaborazione)";
            this.lblCartellaBaseLavoro.ThemeName = "ThemeBF";
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.stStatoElaborazione});
            this.statusStrip1.Location = new System.Drawing.Point(0, 501);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(679, 22);
            this.statusStrip1.TabIndex = 10;
            this.statusStrip1.Text = "statusStrip1";
            // 
            // stStatoElaborazione
            // 
            this.stStatoElaborazione.Name = "stStatoElaborazione";
            this.stStatoElaborazione.Size = new System.Drawing.Size(0, 17);
            // 
            // grpModoRiconoscimento
            // 
            this.grpModoRiconoscimento.Controls.Add(this.lblNoteBarcodeSpecifici);
            this.grpModoRiconoscimento.Controls.Add(this.optRiconoscimentoBarcodePersonalizzati);
            this.grpModoRiconoscimento.Controls.Add(this.optRiconoscimentoBarcodeGenerici);
            this.grpModoRiconoscimento.Controls.Add(this.optRiconoscimentoBarcodeSpecifici);
            this.grpModoRiconoscimento.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.grpModoRiconoscimento.Location = new System.Drawing.Point(11, 87);
            this.grpModoRiconoscimento.Name = "grpModoRiconoscimento";
            this.grpModoRiconoscimento.Size = new System.Drawing.Size(659, 122);
            this.grpModoRiconoscimento.TabIndex = 11;
            this.grpModoRiconoscimento.TabStop = false;
            this.grpModoRiconoscimento.Text = "Modalità riconoscimento Barcode";
            // 
            // lblNoteBarcodeSpecifici
            // 
            this.lblNoteBarcodeSpecifici.AutoSize = false;
            this.lblNoteBarcodeSpecifici.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblNoteBarcodeSpecifici.BorderVisible = true;
            this.lblNoteBarcodeSpecifici.Location = new System.Drawing.Point(164, 19);
            this.lblNoteBarcodeSpecifici.Name = "lblNoteBarcodeSpecifici";
            // 
            // 
            // 
            this.lblNoteBarcodeSpecifici.RootElement.AccessibleDescription = null;
            this.lblNoteBarcodeSpecifici.RootElement.AccessibleName = null;
            this.lblNoteBarcodeSpecifici.Size = new System.Drawing.Size(488, 35);
            this.lblNoteBarcodeSpecifici.TabIndex = 8;
            // 
            // optRiconoscimentoBarcodePersonalizzati
            // 
            this.optRiconoscimentoBarcodePersonalizzati.AutoSize = true;
            this.optRiconoscimentoBarcodePersonalizzati.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optRiconoscimentoBarcodePersonalizzati.Location = new System.Drawing.Point(10, 97);
            this.optRiconoscimentoBarcodePersonalizzati.Name = "optRiconoscimentoBarcodePersonalizzati";
            this.optRiconoscimentoBarcodePersonalizzati.Size = new System.Drawing.Size(131, 17);
            this.optRiconoscimentoBarcodePersonalizzati.TabIndex = 7;
            this.optRiconoscimentoBarcodePersonalizzati.Text = "Barcode personalizzati";
            this.optRiconoscimentoBarcodePersonalizzati.UseVisualStyleBackColor = true;
            this.optRiconoscimentoBarcodePersonalizzati.CheckedChanged += new System.EventHandler(this.optRiconoscimentoBarcodePersonalizzati_CheckedChanged);
            // 
            // optRiconoscimentoBarcodeGenerici
            // 
            this.optRiconoscimentoBarcodeGenerici.AutoSize = true;
            this.optRiconoscimentoBarcodeGenerici.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optRiconoscimentoBarcodeGenerici.Location = new System.Drawing.Point(10, 58);
            this.optRiconoscimentoBarcodeGenerici.Name = "optRiconoscimentoBarcodeGenerici";
            this.optRiconoscimentoBarcodeGenerici.Size = new System.Drawing.Size(105, 17);
            this.optRiconoscimentoBarcodeGenerici.TabIndex = 6;
            this.optRiconoscimentoBarcodeGenerici.Text = "Barcode generici";
            this.optRiconoscimentoBarcodeGenerici.UseVisualStyleBackColor = true;
            this.optRiconoscimentoBarcodeGenerici.CheckedChanged += new System.EventHandler(this.optRiconoscimentoBarcodeGenerici_CheckedChanged);
            // 
            // optRiconoscimentoBarcodeSpecifici
            // 
            this.optRiconoscimentoBarcodeSpecifici.AutoSize = true;
            this.optRiconoscimentoBarcodeSpecifici.Checked = true;
            this.optRiconoscimentoBarcodeSpecifici.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optRiconoscimentoBarcodeSpecifici.Location = new System.Drawing.Point(11, 19);
            this.optRiconoscimentoBarcodeSpecifici.Name = "optRiconoscimentoBarcodeSpecifici";
            this.optRiconoscimentoBarcodeSpecifici.Size = new System.Drawing.Size(106, 17);
            this.optRiconoscimentoBarcodeSpecifici.TabIndex = 5;
            this.optRiconoscimentoBarcodeSpecifici.TabStop = true;
            this.optRiconoscimentoBarcodeSpecifici.Text = "Barcode specifici";
            this.optRiconoscimentoBarcodeSpecifici.UseVisualStyleBackColor = true;
            this.optRiconoscimentoBarcodeSpecifici.CheckedChanged += new System.EventHandler(this.optRiconoscimentoBarcodeSpecifici_CheckedChanged);
            // 
            // grpOpzioniArchiviazione
            // 
            this.grpOpzioniArchiviazione.Controls.Add(this.optAppendFile);
            this.grpOpzioniArchiviazione.Controls.Add(this.optSostituisciFile);
            this.grpOpzioniArchiviazione.Controls.Add(this.optNessunaArchviazione);
            this.grpOpzioniArchiviazione.Location = new System.Drawing.Point(12, 220);
            this.grpOpzioniArchiviazione.Name = "grpOpzioniArchiviazione";
            this.grpOpzioniArchiviazione.Size = new System.Drawing.Size(319, 89);
            this.grpOpzioniArchiviazione.TabIndex = 12;
            this.grpOpzioniArchiviazione.TabStop = false;
            this.grpOpzioniArchiviazione.Text = "Opzioni archiviazione se presente";
            // 
            // optAppendFile
            // 
            this.optAppendFile.AutoSize = true;
            this.optAppendFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optAppendFile.Location = new System.Drawing.Point(8, 64);
            this.optAppendFile.Name = "optAppendFile";
            this.optAppendFile.Size = new System.Drawing.Size(158, 17);
            this.optAppendFile.TabIndex = 24;
            this.optAppendFile.Text = "Aggiungi file a quelli presenti";
            this.optAppendFile.UseVisualStyleBackColor = true;
            // 
            // optSostituisciFile
            // 
            this.optSostituisciFile.AutoSize = true;
            this.optSostituisciFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optSostituisciFile.Location = new System.Drawing.Point(8, 41);
            this.optSostituisciFile.Name = "optSostituisciFile";
            this.optSostituisciFile.Size = new System.Drawing.Size(140, 17);
            this.optSostituisciFile.TabIndex = 23;
            this.optSostituisciFile.Text = "Sostituisci il file esistente";
            this.optSostituisciFile.UseVisualStyleBackColor = true;
            // 
            // optNessunaArchviazione
            // 
            this.optNessunaArchviazione.AutoSize = true;
            this.optNessunaArchviazione.Checked = true;
            this.optNessunaArchviazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optNessunaArchviazione.Location = new System.Drawing.Point(8, 19);
            this.optNessunaArchviazione.Name = "optNessunaArchviazione";
            this.optNessunaArchviazione.Size = new System.Drawing.Size(132, 17);
            this.optNessunaArchviazione.TabIndex = 22;
            this.optNessunaArchviazione.TabStop = true;
            this.optNessunaArchviazione.Text = "Nessuna archiviazione";
            this.optNessunaArchviazione.UseVisualStyleBackColor = true;
            // 
            // chkSpezzaFile
            // 
            this.chkSpezzaFile.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkSpezzaFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkSpezzaFile.Location = new System.Drawing.Point(12, 37);
            this.chkSpezzaFile.Name = "chkSpezzaFile";
            // 
            // 
            // 
            this.chkSpezzaFile.RootElement.AccessibleDescription = null;
            this.chkSpezzaFile.RootElement.AccessibleName = null;
            this.chkSpezzaFile.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 37, 100, 18);
            this.chkSpezzaFile.RootElement.StretchHorizontally = true;
            this.chkSpezzaFile.RootElement.StretchVertically = true;
            this.chkSpezzaFile.Size = new System.Drawing.Size(130, 18);
            this.chkSpezzaFile.TabIndex = 13;
            this.chkSpezzaFile.Text = "Spezza File";
            this.chkSpezzaFile.ThemeName = "ThemeBF";
            this.chkSpezzaFile.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.chkSpezzaFile.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkSpezzaFile_ToggleStateChanged);
            // 
            // chkArchiviaFile
            // 
            this.chkArchiviaFile.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkArchiviaFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkArchiviaFile.Location = new System.Drawing.Point(12, 58);
            this.chkArchiviaFile.Name = "chkArchiviaFile";
            // 
            // 
            // 
            this.chkArchiviaFile.RootElement.AccessibleDescription = null;
            this.chkArchiviaFile.RootElement.AccessibleName = null;
            this.chkArchiviaFile.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 58, 100, 18);
            this.chkArchiviaFile.RootElement.StretchHorizontally = true;
            this.chkArchiviaFile.RootElement.StretchVertically = true;
            this.chkArchiviaFile.Size = new System.Drawing.Size(130, 18);
            this.chkArchiviaFile.TabIndex = 14;
            this.chkArchiviaFile.Text = "Archivia File";
            this.chkArchiviaFile.ThemeName = "ThemeBF";
            this.chkArchiviaFile.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.chkArchiviaFile.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkArchiviaFile_ToggleStateChanged);
            // 
            // chkImpostaCartelleComeDefaultTutteDitta
            // 
            this.chkImpostaCartelleComeDefaultTutteDitta.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkImpostaCartelleComeDefaultTutteDitta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkImpostaCartelleComeDefaultTutteDitta.Location = new System.Drawing.Point(11, 419);
            this.chkImpostaCartelleComeDefaultTutteDitta.Name = "chkImpostaCartelleComeDefaultTutteDitta";
            // 
            // 
            // 
            this.chkImpostaCartelleComeDefaultTutteDitta.RootElement.AccessibleDescription = null;
            this.chkImpostaCartelleComeDefaultTutteDitta.RootElement.AccessibleName = null;
            this.chkImpostaCartelleComeDefaultTutteDitta.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 419, 100, 18);
            this.chkImpostaCartelleComeDefaultTutteDitta.RootElement.StretchHorizontally = true;
            this.chkImpostaCartelleComeDefaultTutteDitta.RootElement.StretchVertically = true;
            this.chkImpostaCartelleComeDefaultTutteDitta.Size = new System.Drawing.Size(649, 18);
            this.chkImpostaCartelleComeDefaultTutteDitta.TabIndex = 15;
            this.chkImpostaCartelleComeDefaultTutteDitta.Text = "Imposta le cartelle come default per l\'utente";
            this.chkImpostaCartelleComeDefaultTutteDitta.ThemeName = "ThemeBF";
            // 
            // edCartellaBaseLavoro
            // 
            this.edCartellaBaseLavoro.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.edCartellaBaseLavoro.ForeColor = System.Drawing.Color.Transparent;
            this.edCartellaBaseLavoro.Location = new System.Drawing.Point(12, 387);
            this.edCartellaBaseLavoro.Name = "edCartellaBaseLavoro";
            // 
            // 
            // 
            this.edCartellaBaseLavoro.RootElement.AccessibleDescription = null;
            this.edCartellaBaseLavoro.RootElement.AccessibleName = null;
            this.edCartellaBaseLavoro.RootElement.ControlBounds = new System.Drawing.Rectangle(12, 387, 100, 20);
            this.edCartellaBaseLavoro.RootElement.StretchVertically = true;
            this.edCartellaBaseLavoro.Size = new System.Drawing.Size(628, 20);
            this.edCartellaBaseLavoro.TabIndex = 18;
            this.edCartellaBaseLavoro.TabStop = false;
            this.edCartellaBaseLavoro.ThemeName = "ThemeBF";
            // 
            // edCartellaInputSpezzamento
            // 
            this.edCartellaInputSpezzamento.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.edCartellaInputSpezzamento.ForeColor = System.Drawing.Color.Transparent;
            this.edCartellaInputSpezzamento.Location = new System.Drawing.Point(11, 335);
            this.edCartellaInputSpezzamento.Name = "edCartellaInputSpezzamento";
            // 
            // 
            // 
            this.edCartellaInputSpezzamento.RootElement.AccessibleDescription = null;
            this.edCartellaInputSpezzamento.RootElement.AccessibleName = null;
            this.edCartellaInputSpezzamento.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 335, 100, 20);
            this.edCartellaInputSpezzamento.RootElement.StretchVertically = true;
            this.edCartellaInputSpezzamento.Size = new System.Drawing.Size(629, 20);
            this.edCartellaInputSpezzamento.TabIndex = 19;
            this.edCartellaInputSpezzamento.TabStop = false;
            this.edCartellaInputSpezzamento.ThemeName = "ThemeBF";
            // 
            // cmdCambiaCartellaBaseLavoro
            // 
            this.cmdCambiaCartellaBaseLavoro.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmdCambiaCartellaBaseLavoro.Image = ((System.Drawing.Image)(resources.GetObject("cmdCambiaCartellaBaseLavoro.Image")));
            this.cmdCambiaCartellaBaseLavoro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.cmdCambiaCartellaBaseLavoro.Location = new System.Drawing.Point(646, 383);
            this.cmdCambiaCartellaBaseLavoro.Name = "cmdCambiaCartellaBaseLavoro";
            // 
            // 
            // 
            this.cmdCambiaCartellaBaseLavoro.RootElement.AccessibleDescription = null;
            this.cmdCambiaCartellaBaseLavoro.RootElement.AccessibleName = null;
            this.cmdCambiaCartellaBaseLavoro.RootElement.ControlBounds = new System.Drawing.Rectangle(646, 383, 130, 24);
            this.cmdCambiaCartellaBaseLavoro.Size = new System.Drawing.Size(24, 24);
            this.cmdCambiaCartellaBaseLavoro.TabIndex = 21;
            this.cmdCambiaCartellaBaseLavoro.ThemeName = "ThemeBF";
            this.cmdCambiaCartellaBaseLavoro.Click += new System.EventHandler(this.cmdCambiaCartellaBaseLavoro_Click);
            // 
            // cmdCambiaCartellaInputSpezzamento
            // 
            this.cmdCambiaCartellaInputSpezzamento.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmdCambiaCartellaInputSpezzamento.Image = ((System.Drawing.Image)(resources.GetObject("cmdCambiaCartellaInputSpezzamento.Image")));
            this.cmdCambiaCartellaInputSpezzamento.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.cmdCambiaCartellaInputSpezzamento.Location = new System.Drawing.Point(646, 331);
            this.cmdCambiaCartellaInputSpezzamento.Name = "cmdCambiaCartellaInputSpezzamento";
            // 
            // 
            // 
            this.cmdCambiaCartellaInputSpezzamento.RootElement.AccessibleDescription = null;
            this.cmdCambiaCartellaInputSpezzamento.RootElement.AccessibleName = null;
            this.cmdCambiaCartellaInputSpezzamento.RootElement.ControlBounds = new System.Drawing.Rectangle(646, 331, 130, 24);
            this.cmdCambiaCartellaInputSpezzamento.Size = new System.Drawing.Size(24, 24);
            this.cmdCambiaCartellaInputSpezzamento.TabIndex = 22;
            this.cmdCambiaCartellaInputSpezzamento.ThemeName = "ThemeBF";
            this.cmdCambiaCartellaInputSpezzamento.Click += new System.EventHandler(this.cmdCambiaCartellaInputSpezzamento_Click);
            // 
            // lblCartellaInputSpezzamento
            // 
            this.lblCartellaInputSpezzamento.AutoSize = false;
            this.lblCartellaInputSpezzamento.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblCartellaInputSpezzamento.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.lblCartellaInputSpezzamento.Location = new System.Drawing.Point(11, 316);
            this.lblCartellaInputSpezzamento.Name = "lblCartellaInputSpezzamento";
            // 
            // 
            // 
            this.lblCartellaInputSpezzamento.RootElement.AccessibleDescription = null;
            this.lblCartellaInputSpezzamento.RootElement.AccessibleName = null;
            this.lblCartellaInputSpezzamento.Size = new System.Drawing.Size(629, 16);
            this.lblCartellaInputSpezzamento.TabIndex = 24;
            this.lblCartellaInputSpezzamento.Text = "Cartella input (cartella in cui devono risiedere i file da analizzare)";
            this.lblCartellaInputSpezzamento.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Avvia Elaborazione";
            this.btnElabora.AccessibleName = "Avvia Elaborazione";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Avvia Elaborazione";
            this.btnElabora.Text = "Avvia Elaborazione";
            this.btnElabora.ToolTipText = "Avvia Elaborazione";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnInfoLicenza
            // 
            this.btnInfoLicenza.AccessibleDescription = "INFO LICENZA";
            this.btnInfoLicenza.AccessibleName = "INFO LICENZA";
            this.btnInfoLicenza.Class = "";
            this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
            this.btnInfoLicenza.Name = "btnInfoLicenza";
            this.btnInfoLicenza.Tag = "Info Licenza";
            this.btnInfoLicenza.Text = "Info Licenza";
            this.btnInfoLicenza.ToolTipText = "Info Licenza";
            this.btnInfoLicenza.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnInfoLicenza.Click += new System.EventHandler(this.btnInfoLicenza_Click);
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
            // radMenuMetadato
            // 
            this.radMenuMetadato.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci,
            this.btnInfoLicenza});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            // 
            // 
            // 
            this.radMenuMetadato.RootElement.AccessibleDescription = null;
            this.radMenuMetadato.RootElement.AccessibleName = null;
            this.radMenuMetadato.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenuMetadato.Size = new System.Drawing.Size(679, 27);
            this.radMenuMetadato.TabIndex = 27;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.radCbSaltaPaginaBianca);
            this.groupBox1.Location = new System.Drawing.Point(351, 220);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(319, 50);
            this.groupBox1.TabIndex = 15;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Opzioni spezzamento";
            // 
            // radCbSaltaPaginaBianca
            // 
            this.radCbSaltaPaginaBianca.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radCbSaltaPaginaBianca.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radCbSaltaPaginaBianca.Location = new System.Drawing.Point(10, 19);
            this.radCbSaltaPaginaBianca.Name = "radCbSaltaPaginaBianca";
            // 
            // 
            // 
            this.radCbSaltaPaginaBianca.RootElement.AccessibleDescription = null;
            this.radCbSaltaPaginaBianca.RootElement.AccessibleName = null;
            this.radCbSaltaPaginaBianca.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 18);
            this.radCbSaltaPaginaBianca.RootElement.StretchHorizontally = true;
            this.radCbSaltaPaginaBianca.RootElement.StretchVertically = true;
            this.radCbSaltaPaginaBianca.Size = new System.Drawing.Size(185, 18);
            this.radCbSaltaPaginaBianca.TabIndex = 14;
            this.radCbSaltaPaginaBianca.Text = "Salta pagine bianche";
            // 
            // chkImpostaCartelleComeDefaultDittaCorrente
            // 
            this.chkImpostaCartelleComeDefaultDittaCorrente.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkImpostaCartelleComeDefaultDittaCorrente.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkImpostaCartelleComeDefaultDittaCorrente.Location = new System.Drawing.Point(11, 440);
            this.chkImpostaCartelleComeDefaultDittaCorrente.Name = "chkImpostaCartelleComeDefaultDittaCorrente";
            // 
            // 
            // 
            this.chkImpostaCartelleComeDefaultDittaCorrente.RootElement.AccessibleDescription = null;
            this.chkImpostaCartelleComeDefaultDittaCorrente.RootElement.AccessibleName = null;
            this.chkImpostaCartelleComeDefaultDittaCorrente.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 437, 100, 18);
            this.chkImpostaCartelleComeDefaultDittaCorrente.RootElement.StretchHorizontally = true;
            this.chkImpostaCartelleComeDefaultDittaCorrente.RootElement.StretchVertically = true;
            this.chkImpostaCartelleComeDefaultDittaCorrente.Size = new System.Drawing.Size(403, 16);
            this.chkImpostaCartelleComeDefaultDittaCorrente.TabIndex = 28;
            this.chkImpostaCartelleComeDefaultDittaCorrente.Text = "Imposta le cartelle come default per l\'utente e la ditta corrente (param. pers.)";
            this.chkImpostaCartelleComeDefaultDittaCorrente.ThemeName = "ThemeBF";
            // 
            // chkInvioEmailProblArchiviazione
            // 
            this.chkInvioEmailProblArchiviazione.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkInvioEmailProblArchiviazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkInvioEmailProblArchiviazione.Location = new System.Drawing.Point(11, 457);
            this.chkInvioEmailProblArchiviazione.Name = "chkInvioEmailProblArchiviazione";
            // 
            // 
            // 
            this.chkInvioEmailProblArchiviazione.RootElement.AccessibleDescription = null;
            this.chkInvioEmailProblArchiviazione.RootElement.AccessibleName = null;
            this.chkInvioEmailProblArchiviazione.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 465, 100, 18);
            this.chkInvioEmailProblArchiviazione.RootElement.StretchHorizontally = true;
            this.chkInvioEmailProblArchiviazione.RootElement.StretchVertically = true;
            this.chkInvioEmailProblArchiviazione.Size = new System.Drawing.Size(629, 18);
            this.chkInvioEmailProblArchiviazione.TabIndex = 29;
            this.chkInvioEmailProblArchiviazione.Text = "Invia e-mail di notifica in caso di errori/anomalie rilevati durante l’acquisizion" +
                "e";
            this.chkInvioEmailProblArchiviazione.ThemeName = "ThemeBF";
            this.chkInvioEmailProblArchiviazione.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // lblNumFilePrevisti
            // 
            this.lblNumFilePrevisti.AutoSize = false;
            this.lblNumFilePrevisti.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblNumFilePrevisti.Font = new System.Drawing.Font("Microsoft Sans Serif", 7F);
            this.lblNumFilePrevisti.Location = new System.Drawing.Point(175, 37);
            this.lblNumFilePrevisti.Name = "lblNumFilePrevisti";
            // 
            // 
            // 
            this.lblNumFilePrevisti.RootElement.AccessibleDescription = null;
            this.lblNumFilePrevisti.RootElement.AccessibleName = null;
            this.lblNumFilePrevisti.Size = new System.Drawing.Size(350, 19);
            this.lblNumFilePrevisti.TabIndex = 30;
            this.lblNumFilePrevisti.Text = "Numero di documenti complessivi attesi dallo spezza file (0=non fare il controllo" +
                ")";
            this.lblNumFilePrevisti.ThemeName = "ThemeBF";
            // 
            // edNumeroFilePrevisti
            // 
            this.edNumeroFilePrevisti.AutoSize = true;
            this.edNumeroFilePrevisti.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.edNumeroFilePrevisti.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.edNumeroFilePrevisti.Location = new System.Drawing.Point(517, 36);
            this.edNumeroFilePrevisti.MaxLength = 8;
            this.edNumeroFilePrevisti.Name = "edNumeroFilePrevisti";
            // 
            // 
            // 
            this.edNumeroFilePrevisti.RootElement.AccessibleDescription = null;
            this.edNumeroFilePrevisti.RootElement.AccessibleName = null;
            this.edNumeroFilePrevisti.RootElement.ControlBounds = new System.Drawing.Rectangle(517, 36, 100, 20);
            this.edNumeroFilePrevisti.RootElement.StretchVertically = true;
            this.edNumeroFilePrevisti.Size = new System.Drawing.Size(44, 18);
            this.edNumeroFilePrevisti.TabIndex = 35;
            this.edNumeroFilePrevisti.TabStop = false;
            this.edNumeroFilePrevisti.Text = "0";
            this.edNumeroFilePrevisti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.edNumeroFilePrevisti.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.edNumeroFilePrevisti.ThemeName = "ThemeBF";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.chkArchiviazioneMultipla);
            this.groupBox2.Location = new System.Drawing.Point(351, 277);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(319, 43);
            this.groupBox2.TabIndex = 36;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Opzioni archiviazione";
            // 
            // chkArchiviazioneMultipla
            // 
            this.chkArchiviazioneMultipla.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.chkArchiviazioneMultipla.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkArchiviazioneMultipla.Location = new System.Drawing.Point(10, 19);
            this.chkArchiviazioneMultipla.Name = "chkArchiviazioneMultipla";
            // 
            // 
            // 
            this.chkArchiviazioneMultipla.RootElement.AccessibleDescription = null;
            this.chkArchiviazioneMultipla.RootElement.AccessibleName = null;
            this.chkArchiviazioneMultipla.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 18);
            this.chkArchiviazioneMultipla.Size = new System.Drawing.Size(192, 16);
            this.chkArchiviazioneMultipla.TabIndex = 0;
            this.chkArchiviazioneMultipla.Text = "Archiviazione multipla in categorie";
            // 
            // fmArchiviazioneConBarcode
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(679, 523);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.edNumeroFilePrevisti);
            this.Controls.Add(this.lblNumFilePrevisti);
            this.Controls.Add(this.chkInvioEmailProblArchiviazione);
            this.Controls.Add(this.chkImpostaCartelleComeDefaultDittaCorrente);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.lblCartellaBaseLavoro);
            this.Controls.Add(this.lblCartellaInputSpezzamento);
            this.Controls.Add(this.cmdCambiaCartellaInputSpezzamento);
            this.Controls.Add(this.cmdCambiaCartellaBaseLavoro);
            this.Controls.Add(this.edCartellaInputSpezzamento);
            this.Controls.Add(this.edCartellaBaseLavoro);
            this.Controls.Add(this.chkImpostaCartelleComeDefaultTutteDitta);
            this.Controls.Add(this.chkArchiviaFile);
            this.Controls.Add(this.chkSpezzaFile);
            this.Controls.Add(this.grpOpzioniArchiviazione);
            this.Controls.Add(this.grpModoRiconoscimento);
            this.Controls.Add(this.radMenuMetadato);
            this.Controls.Add(this.statusStrip1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "fmArchiviazioneConBarcode";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "ARCHIVIAZIONE BARCODE";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.fmArchiviazioneConBarcode_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaBaseLavoro)).EndInit();
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.grpModoRiconoscimento.ResumeLayout(false);
            this.grpModoRiconoscimento.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNoteBarcodeSpecifici)).EndInit();
            this.grpOpzioniArchiviazione.ResumeLayout(false);
            this.grpOpzioniArchiviazione.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkSpezzaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultTutteDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaInputSpezzamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdCambiaCartellaInputSpezzamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCartellaInputSpezzamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radCbSaltaPaginaBianca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkImpostaCartelleComeDefaultDittaCorrente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkInvioEmailProblArchiviazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumFilePrevisti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edNumeroFilePrevisti)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkArchiviazioneMultipla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

                                                                            }
        #endregion

        private Telerik.WinControls.UI.RadLabel lblCartellaBaseLavoro;
        private Telerik.WinControls.UI.RadCheckBox chkSpezzaFile;

        private System.Windows.Forms.StatusStrip statusStrip1;
        private System.Windows.Forms.ToolStripStatusLabel stStatoElaborazione;

        private System.Windows.Forms.GroupBox grpModoRiconoscimento;
        private System.Windows.Forms.GroupBox grpOpzioniArchiviazione;
        private Telerik.WinControls.UI.RadTextBox edCartellaBaseLavoro;
        private System.Windows.Forms.RadioButton optRiconoscimentoBarcodePersonalizzati;
        private System.Windows.Forms.RadioButton optRiconoscimentoBarcodeGenerici;
        private System.Windows.Forms.RadioButton optRiconoscimentoBarcodeSpecifici;
        private Telerik.WinControls.UI.RadCheckBox chkArchiviaFile;
        private Telerik.WinControls.UI.RadCheckBox chkImpostaCartelleComeDefaultTutteDitta;
        private Telerik.WinControls.UI.RadTextBox edCartellaInputSpezzamento;
        private Telerik.WinControls.UI.RadButton cmdCambiaCartellaBaseLavoro;
        private Telerik.WinControls.UI.RadButton cmdCambiaCartellaInputSpezzamento;
        private Telerik.WinControls.UI.RadLabel lblCartellaInputSpezzamento;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnInfoLicenza;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private System.Windows.Forms.GroupBox groupBox1;
        private Telerik.WinControls.UI.RadCheckBox radCbSaltaPaginaBianca;
        private Telerik.WinControls.UI.RadLabel lblNoteBarcodeSpecifici;
        private Telerik.WinControls.UI.RadCheckBox chkImpostaCartelleComeDefaultDittaCorrente;
        private Telerik.WinControls.UI.RadCheckBox chkInvioEmailProblArchiviazione;
        private Telerik.WinControls.UI.RadLabel lblNumFilePrevisti;
        private Telerik.WinControls.UI.RadMaskedEditBox edNumeroFilePrevisti;
        private System.Windows.Forms.RadioButton optAppendFile;
        private System.Windows.Forms.RadioButton optSostituisciFile;
        private System.Windows.Forms.RadioButton optNessunaArchviazione;
        private System.Windows.Forms.GroupBox groupBox2;
        private Telerik.WinControls.UI.RadCheckBox chkArchiviazioneMultipla;
    }
}
