namespace TelerikWinFormGriglie
{
    partial class frm_AsCategorieLotti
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AsCategorieLotti));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn6 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn7 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn8 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn9 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn6 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn7 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn8 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn9 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn10 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn11 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn10 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn12 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn13 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn14 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn15 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn11 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn12 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.radMenuItem6 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem7 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem10 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem12 = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.chkCampiSistema = new Telerik.WinControls.UI.RadCheckBox();
            this.chkCampiObbligatori = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlClasseRaggruppamento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTipologiaDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem3 = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem4 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem5 = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkCampiSistema)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCampiObbligatori)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipologiaDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.Class = "";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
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
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(742, 366);
            this.radSplitContainer1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 250);
            this.radSplitContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative;
            this.radSplitContainer1.TabIndex = 3;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radMenu);
            this.splitPanel3.Location = new System.Drawing.Point(0, 0);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(742, 25);
            this.splitPanel3.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.01444789F);
            this.splitPanel3.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel3.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radMenuItem6,
            this.radMenuItem7,
            this.radMenuItem10,
            this.radMenuItem12});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(742, 27);
            this.radMenu.TabIndex = 5;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // radMenuItem6
            // 
            this.radMenuItem6.AccessibleDescription = "Salva";
            this.radMenuItem6.AccessibleName = "Salva";
            this.radMenuItem6.Class = "";
            this.radMenuItem6.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem6.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem6.Image")));
            this.radMenuItem6.Name = "radMenuItem6";
            this.radMenuItem6.Text = "Salva";
            this.radMenuItem6.ToolTipText = "Salva";
            this.radMenuItem6.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem6.Click += new System.EventHandler(this.radMenuItem6_Click);
            // 
            // radMenuItem7
            // 
            this.radMenuItem7.AccessibleDescription = "SALVA e ESCI";
            this.radMenuItem7.AccessibleName = "SALVA e ESCI";
            this.radMenuItem7.Class = "";
            this.radMenuItem7.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem7.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem7.Image")));
            this.radMenuItem7.Name = "radMenuItem7";
            this.radMenuItem7.Tag = "Salva ed esci";
            this.radMenuItem7.Text = "Salva ed esci";
            this.radMenuItem7.ToolTipText = "Salva ed esci";
            this.radMenuItem7.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem7.Click += new System.EventHandler(this.radMenuItem7_Click);
            // 
            // radMenuItem10
            // 
            this.radMenuItem10.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.radMenuItem10.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.radMenuItem10.Class = "";
            this.radMenuItem10.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem10.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem10.Image")));
            this.radMenuItem10.Name = "radMenuItem10";
            this.radMenuItem10.Tag = "Ripristina";
            this.radMenuItem10.Text = "Ripristina";
            this.radMenuItem10.ToolTipText = "Ripristina";
            this.radMenuItem10.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem10.Click += new System.EventHandler(this.radMenuItem10_Click);
            // 
            // radMenuItem12
            // 
            this.radMenuItem12.AccessibleDescription = "ESCI";
            this.radMenuItem12.AccessibleName = "ESCI";
            this.radMenuItem12.Class = "";
            this.radMenuItem12.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem12.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem12.Image")));
            this.radMenuItem12.Name = "radMenuItem12";
            this.radMenuItem12.Tag = "Esci";
            this.radMenuItem12.Text = "Esci";
            this.radMenuItem12.ToolTipText = "Esci";
            this.radMenuItem12.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem12.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.chkCampiSistema);
            this.splitPanel1.Controls.Add(this.chkCampiObbligatori);
            this.splitPanel1.Controls.Add(this.ddlClasseRaggruppamento);
            this.splitPanel1.Controls.Add(this.radLabel2);
            this.splitPanel1.Controls.Add(this.ddlTipologiaDocumento);
            this.splitPanel1.Controls.Add(this.radLabel1);
            this.splitPanel1.Controls.Add(this.ddlCategoria);
            this.splitPanel1.Controls.Add(this.lblCodice);
            this.splitPanel1.Location = new System.Drawing.Point(0, 28);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(742, 80);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3252212F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 80);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 80);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -186);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // chkCampiSistema
            // 
            this.chkCampiSistema.BackColor = System.Drawing.Color.Transparent;
            this.chkCampiSistema.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkCampiSistema.Location = new System.Drawing.Point(414, 28);
            this.chkCampiSistema.Name = "chkCampiSistema";
            this.chkCampiSistema.Size = new System.Drawing.Size(159, 16);
            this.chkCampiSistema.TabIndex = 33;
            this.chkCampiSistema.Text = "Visualizza campi di sistema";
            this.chkCampiSistema.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkCampiSistema.ThemeName = "ThemeBF";
            this.chkCampiSistema.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkCampiSistema_ToggleStateChanged);
            // 
            // chkCampiObbligatori
            // 
            this.chkCampiObbligatori.BackColor = System.Drawing.Color.Transparent;
            this.chkCampiObbligatori.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkCampiObbligatori.Location = new System.Drawing.Point(414, 6);
            this.chkCampiObbligatori.Name = "chkCampiObbligatori";
            this.chkCampiObbligatori.Size = new System.Drawing.Size(199, 16);
            this.chkCampiObbligatori.TabIndex = 32;
            this.chkCampiObbligatori.Text = "Imposta campi categoria obbligatori";
            this.chkCampiObbligatori.ThemeName = "ThemeBF";
            // 
            // ddlClasseRaggruppamento
            // 
            this.ddlClasseRaggruppamento.DropDownAnimationEnabled = true;
            this.ddlClasseRaggruppamento.Location = new System.Drawing.Point(137, 50);
            this.ddlClasseRaggruppamento.Name = "ddlClasseRaggruppamento";
            this.ddlClasseRaggruppamento.ShowImageInEditorArea = true;
            this.ddlClasseRaggruppamento.Size = new System.Drawing.Size(213, 16);
            this.ddlClasseRaggruppamento.TabIndex = 30;
            this.ddlClasseRaggruppamento.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel2.Location = new System.Drawing.Point(12, 50);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(127, 16);
            this.radLabel2.TabIndex = 29;
            this.radLabel2.Text = "Classe raggruppamento";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // ddlTipologiaDocumento
            // 
            this.ddlTipologiaDocumento.DropDownAnimationEnabled = true;
            this.ddlTipologiaDocumento.Location = new System.Drawing.Point(137, 28);
            this.ddlTipologiaDocumento.Name = "ddlTipologiaDocumento";
            this.ddlTipologiaDocumento.ShowImageInEditorArea = true;
            this.ddlTipologiaDocumento.Size = new System.Drawing.Size(213, 16);
            this.ddlTipologiaDocumento.TabIndex = 28;
            this.ddlTipologiaDocumento.ThemeName = "ThemeBF";
            this.ddlTipologiaDocumento.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(this.ddlTipologiaDocumento_SelectedIndexChanging);
            this.ddlTipologiaDocumento.SelectedValueChanged += new System.EventHandler(this.ddlTipologiaDocumento_SelectedValueChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel1.Location = new System.Drawing.Point(12, 28);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(111, 16);
            this.radLabel1.TabIndex = 27;
            this.radLabel1.Text = "Tipologia documento";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // ddlCategoria
            // 
            this.ddlCategoria.DropDownAnimationEnabled = true;
            this.ddlCategoria.Location = new System.Drawing.Point(137, 6);
            this.ddlCategoria.Name = "ddlCategoria";
            this.ddlCategoria.ShowImageInEditorArea = true;
            this.ddlCategoria.Size = new System.Drawing.Size(213, 16);
            this.ddlCategoria.TabIndex = 27;
            this.ddlCategoria.ThemeName = "ThemeBF";
            this.ddlCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlCategoria_SelectedIndexChanged);
            // 
            // lblCodice
            // 
            this.lblCodice.BackColor = System.Drawing.Color.Transparent;
            this.lblCodice.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.lblCodice.Location = new System.Drawing.Point(12, 6);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(55, 16);
            this.lblCodice.TabIndex = 12;
            this.lblCodice.Text = "Categoria";
            this.lblCodice.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.grd);
            this.splitPanel2.Location = new System.Drawing.Point(0, 111);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(742, 255);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3185841F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 186);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "CategoriaDescrizione";
            gridViewTextBoxColumn1.FormatString = "";
            gridViewTextBoxColumn1.HeaderText = "Campo categoria";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "CategoriaDescrizione";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 70;
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "CategoriaTipo";
            gridViewComboBoxColumn1.FormatString = "";
            gridViewComboBoxColumn1.HeaderText = "Tipo";
            gridViewComboBoxColumn1.Name = "CategoriaTipo";
            gridViewComboBoxColumn1.ReadOnly = true;
            gridViewComboBoxColumn1.ValueMember = "lettera";
            gridViewComboBoxColumn1.Width = 23;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn1.FieldName = "CategoriaLunghezza";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "Lunghezza";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "CategoriaLunghezza";
            gridViewDecimalColumn1.ReadOnly = true;
            gridViewDecimalColumn1.Width = 48;
            gridViewTextBoxColumn2.FieldName = "Descrizione";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Campo Tipologia Documenti";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.IsVisible = false;
            gridViewTextBoxColumn2.Name = "Descrizione";
            gridViewTextBoxColumn2.Width = 45;
            gridViewComboBoxColumn2.DisplayMember = null;
            gridViewComboBoxColumn2.FieldName = "TipiDocumento_CodCampo";
            gridViewComboBoxColumn2.FormatString = "";
            gridViewComboBoxColumn2.HeaderText = "Campo Tipologia Documento";
            gridViewComboBoxColumn2.Name = "TipiDocumento_CodCampo";
            gridViewComboBoxColumn2.ValueMember = null;
            gridViewComboBoxColumn2.Width = 116;
            gridViewComboBoxColumn3.DisplayMember = "Descrizione";
            gridViewComboBoxColumn3.FieldName = "Tipo";
            gridViewComboBoxColumn3.FormatString = "";
            gridViewComboBoxColumn3.HeaderText = "Tipo";
            gridViewComboBoxColumn3.Name = "Tipo";
            gridViewComboBoxColumn3.ReadOnly = true;
            gridViewComboBoxColumn3.ValueMember = "lettera";
            gridViewComboBoxColumn3.Width = 23;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn2.FieldName = "Lunghezza";
            gridViewDecimalColumn2.FormatString = "";
            gridViewDecimalColumn2.HeaderText = "Lunghezza";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Lunghezza";
            gridViewDecimalColumn2.ReadOnly = true;
            gridViewDecimalColumn2.Width = 48;
            gridViewCheckBoxColumn1.FieldName = "ProgressivoNumerico";
            gridViewCheckBoxColumn1.FormatString = "";
            gridViewCheckBoxColumn1.HeaderText = "ProgressivoNumerico";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "ProgressivoNumerico";
            gridViewCheckBoxColumn1.ReadOnly = true;
            gridViewCheckBoxColumn1.Width = 88;
            gridViewCheckBoxColumn2.FieldName = "ProgressivoDataDa";
            gridViewCheckBoxColumn2.FormatString = "";
            gridViewCheckBoxColumn2.HeaderText = "ProgressivoDataDa";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "ProgressivoDataDa";
            gridViewCheckBoxColumn2.ReadOnly = true;
            gridViewCheckBoxColumn2.Width = 79;
            gridViewCheckBoxColumn3.FieldName = "ProgressivoDataA";
            gridViewCheckBoxColumn3.FormatString = "";
            gridViewCheckBoxColumn3.HeaderText = "ProgressivoDataA";
            gridViewCheckBoxColumn3.IsAutoGenerated = true;
            gridViewCheckBoxColumn3.Name = "ProgressivoDataA";
            gridViewCheckBoxColumn3.ReadOnly = true;
            gridViewCheckBoxColumn3.Width = 75;
            gridViewCheckBoxColumn4.FieldName = "ChiavePrimaria";
            gridViewCheckBoxColumn4.FormatString = "";
            gridViewCheckBoxColumn4.HeaderText = "ChiavePrimaria";
            gridViewCheckBoxColumn4.Name = "ChiavePrimaria";
            gridViewCheckBoxColumn4.ReadOnly = true;
            gridViewCheckBoxColumn4.Width = 65;
            gridViewTextBoxColumn3.FieldName = "DescrizioneTabellaBase";
            gridViewTextBoxColumn3.FormatString = "";
            gridViewTextBoxColumn3.HeaderText = "DescrizioneTabellaBase";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "DescrizioneTabellaBase";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 96;
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "CodScheda";
            gridViewDecimalColumn3.FormatString = "";
            gridViewDecimalColumn3.HeaderText = "CodScheda";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "CodScheda";
            gridViewDecimalColumn3.ReadOnly = true;
            gridViewDecimalColumn3.Width = 15;
            gridViewDecimalColumn4.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn4.FieldName = "NumCampo";
            gridViewDecimalColumn4.FormatString = "";
            gridViewDecimalColumn4.HeaderText = "NumCampo";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.IsVisible = false;
            gridViewDecimalColumn4.Name = "NumCampo";
            gridViewDecimalColumn4.ReadOnly = true;
            gridViewDecimalColumn4.Width = 15;
            gridViewDecimalColumn5.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn5.FieldName = "CodGruppo";
            gridViewDecimalColumn5.FormatString = "";
            gridViewDecimalColumn5.HeaderText = "CodGruppo";
            gridViewDecimalColumn5.IsAutoGenerated = true;
            gridViewDecimalColumn5.IsVisible = false;
            gridViewDecimalColumn5.Name = "CodGruppo";
            gridViewDecimalColumn5.ReadOnly = true;
            gridViewDecimalColumn5.Width = 15;
            gridViewDecimalColumn6.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn6.FieldName = "CodCategoria";
            gridViewDecimalColumn6.FormatString = "";
            gridViewDecimalColumn6.HeaderText = "CodCategoria";
            gridViewDecimalColumn6.IsAutoGenerated = true;
            gridViewDecimalColumn6.IsVisible = false;
            gridViewDecimalColumn6.Name = "CodCategoria";
            gridViewDecimalColumn6.ReadOnly = true;
            gridViewDecimalColumn6.Width = 15;
            gridViewDecimalColumn7.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn7.FieldName = "CodCampoCategoria";
            gridViewDecimalColumn7.FormatString = "";
            gridViewDecimalColumn7.HeaderText = "CodCampoCategoria";
            gridViewDecimalColumn7.IsAutoGenerated = true;
            gridViewDecimalColumn7.IsVisible = false;
            gridViewDecimalColumn7.Name = "CodCampoCategoria";
            gridViewDecimalColumn7.ReadOnly = true;
            gridViewDecimalColumn7.Width = 15;
            gridViewDecimalColumn8.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn8.FieldName = "CodCampoTipoDocumento";
            gridViewDecimalColumn8.FormatString = "";
            gridViewDecimalColumn8.HeaderText = "CodCampoTipoDocumento";
            gridViewDecimalColumn8.IsAutoGenerated = true;
            gridViewDecimalColumn8.IsVisible = false;
            gridViewDecimalColumn8.Name = "CodCampoTipoDocumento";
            gridViewDecimalColumn8.ReadOnly = true;
            gridViewDecimalColumn8.Width = 15;
            gridViewDecimalColumn9.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn9.FieldName = "CodTipoDocumento";
            gridViewDecimalColumn9.FormatString = "";
            gridViewDecimalColumn9.HeaderText = "CodTipoDocumento";
            gridViewDecimalColumn9.IsAutoGenerated = true;
            gridViewDecimalColumn9.IsVisible = false;
            gridViewDecimalColumn9.Name = "CodTipoDocumento";
            gridViewDecimalColumn9.ReadOnly = true;
            gridViewDecimalColumn9.Width = 15;
            gridViewCheckBoxColumn5.FieldName = "CampoDiSistema";
            gridViewCheckBoxColumn5.FormatString = "";
            gridViewCheckBoxColumn5.HeaderText = "CampoDiSistema";
            gridViewCheckBoxColumn5.IsAutoGenerated = true;
            gridViewCheckBoxColumn5.IsVisible = false;
            gridViewCheckBoxColumn5.Name = "CampoDiSistema";
            gridViewCheckBoxColumn5.ReadOnly = true;
            gridViewCheckBoxColumn5.Width = 20;
            gridViewCheckBoxColumn6.FieldName = "Visibile";
            gridViewCheckBoxColumn6.FormatString = "";
            gridViewCheckBoxColumn6.HeaderText = "Visibile";
            gridViewCheckBoxColumn6.IsAutoGenerated = true;
            gridViewCheckBoxColumn6.IsVisible = false;
            gridViewCheckBoxColumn6.Name = "Visibile";
            gridViewCheckBoxColumn6.ReadOnly = true;
            gridViewCheckBoxColumn6.Width = 20;
            gridViewCheckBoxColumn7.FieldName = "CampoRottura";
            gridViewCheckBoxColumn7.FormatString = "";
            gridViewCheckBoxColumn7.HeaderText = "CampoRottura";
            gridViewCheckBoxColumn7.IsAutoGenerated = true;
            gridViewCheckBoxColumn7.IsVisible = false;
            gridViewCheckBoxColumn7.Name = "CampoRottura";
            gridViewCheckBoxColumn7.ReadOnly = true;
            gridViewCheckBoxColumn7.Width = 20;
            gridViewCheckBoxColumn8.FieldName = "Obbligatorio";
            gridViewCheckBoxColumn8.FormatString = "";
            gridViewCheckBoxColumn8.HeaderText = "Obbligatorio";
            gridViewCheckBoxColumn8.IsAutoGenerated = true;
            gridViewCheckBoxColumn8.IsVisible = false;
            gridViewCheckBoxColumn8.Name = "Obbligatorio";
            gridViewCheckBoxColumn8.ReadOnly = true;
            gridViewCheckBoxColumn8.Width = 20;
            gridViewCheckBoxColumn9.FieldName = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn9.FormatString = "";
            gridViewCheckBoxColumn9.HeaderText = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn9.IsAutoGenerated = true;
            gridViewCheckBoxColumn9.IsVisible = false;
            gridViewCheckBoxColumn9.Name = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn9.ReadOnly = true;
            gridViewCheckBoxColumn9.Width = 20;
            gridViewTextBoxColumn4.FieldName = "CodiceMetadatoSolrilin";
            gridViewTextBoxColumn4.FormatString = "";
            gridViewTextBoxColumn4.HeaderText = "CodiceMetadatoSolrilin";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "CodiceMetadatoSolrilin";
            gridViewTextBoxColumn4.ReadOnly = true;
            gridViewTextBoxColumn4.Width = 15;
            gridViewCheckBoxColumn10.FieldName = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn10.FormatString = "";
            gridViewCheckBoxColumn10.HeaderText = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn10.IsAutoGenerated = true;
            gridViewCheckBoxColumn10.IsVisible = false;
            gridViewCheckBoxColumn10.Name = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn10.ReadOnly = true;
            gridViewCheckBoxColumn10.Width = 20;
            gridViewCheckBoxColumn11.FieldName = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn11.FormatString = "";
            gridViewCheckBoxColumn11.HeaderText = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn11.IsAutoGenerated = true;
            gridViewCheckBoxColumn11.IsVisible = false;
            gridViewCheckBoxColumn11.Name = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn11.ReadOnly = true;
            gridViewCheckBoxColumn11.Width = 20;
            gridViewDecimalColumn10.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn10.FieldName = "CodCampo";
            gridViewDecimalColumn10.FormatString = "";
            gridViewDecimalColumn10.HeaderText = "CodCampo";
            gridViewDecimalColumn10.IsAutoGenerated = true;
            gridViewDecimalColumn10.IsVisible = false;
            gridViewDecimalColumn10.Name = "CodCampo";
            gridViewDecimalColumn10.ReadOnly = true;
            gridViewDecimalColumn10.Width = 15;
            gridViewTextBoxColumn5.FieldName = "Nome";
            gridViewTextBoxColumn5.FormatString = "";
            gridViewTextBoxColumn5.HeaderText = "Nome";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "Nome";
            gridViewTextBoxColumn5.ReadOnly = true;
            gridViewTextBoxColumn5.Width = 15;
            gridViewTextBoxColumn6.FieldName = "ValDefault";
            gridViewTextBoxColumn6.FormatString = "";
            gridViewTextBoxColumn6.HeaderText = "ValDefault";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.IsVisible = false;
            gridViewTextBoxColumn6.Name = "ValDefault";
            gridViewTextBoxColumn6.ReadOnly = true;
            gridViewTextBoxColumn6.Width = 15;
            gridViewCheckBoxColumn12.FieldName = "CampoAggiuntivo";
            gridViewCheckBoxColumn12.FormatString = "";
            gridViewCheckBoxColumn12.HeaderText = "CampoAggiuntivo";
            gridViewCheckBoxColumn12.IsAutoGenerated = true;
            gridViewCheckBoxColumn12.IsVisible = false;
            gridViewCheckBoxColumn12.Name = "CampoAggiuntivo";
            gridViewCheckBoxColumn12.ReadOnly = true;
            gridViewCheckBoxColumn12.Width = 20;
            gridViewCheckBoxColumn13.FieldName = "Univoco";
            gridViewCheckBoxColumn13.FormatString = "";
            gridViewCheckBoxColumn13.HeaderText = "Univoco";
            gridViewCheckBoxColumn13.IsAutoGenerated = true;
            gridViewCheckBoxColumn13.IsVisible = false;
            gridViewCheckBoxColumn13.Name = "Univoco";
            gridViewCheckBoxColumn13.ReadOnly = true;
            gridViewCheckBoxColumn13.Width = 20;
            gridViewCheckBoxColumn14.FieldName = "CampoCategoriaObbligatorio";
            gridViewCheckBoxColumn14.FormatString = "";
            gridViewCheckBoxColumn14.HeaderText = "CampoCategoriaObbligatorio";
            gridViewCheckBoxColumn14.IsAutoGenerated = true;
            gridViewCheckBoxColumn14.IsVisible = false;
            gridViewCheckBoxColumn14.Name = "CampoCategoriaObbligatorio";
            gridViewCheckBoxColumn14.ReadOnly = true;
            gridViewCheckBoxColumn14.Width = 20;
            gridViewTextBoxColumn7.FieldName = "Metadato";
            gridViewTextBoxColumn7.FormatString = "";
            gridViewTextBoxColumn7.HeaderText = "Metadato";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.IsVisible = false;
            gridViewTextBoxColumn7.Name = "Metadato";
            gridViewTextBoxColumn7.ReadOnly = true;
            gridViewTextBoxColumn7.Width = 15;
            gridViewCheckBoxColumn15.FieldName = "NascondiAdUtente";
            gridViewCheckBoxColumn15.FormatString = "";
            gridViewCheckBoxColumn15.HeaderText = "NascondiAdUtente";
            gridViewCheckBoxColumn15.IsAutoGenerated = true;
            gridViewCheckBoxColumn15.IsVisible = false;
            gridViewCheckBoxColumn15.Name = "NascondiAdUtente";
            gridViewCheckBoxColumn15.ReadOnly = true;
            gridViewCheckBoxColumn15.Width = 20;
            gridViewDecimalColumn11.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn11.FieldName = "CodTabella";
            gridViewDecimalColumn11.FormatString = "";
            gridViewDecimalColumn11.HeaderText = "CodTabella";
            gridViewDecimalColumn11.IsAutoGenerated = true;
            gridViewDecimalColumn11.IsVisible = false;
            gridViewDecimalColumn11.Name = "CodTabella";
            gridViewDecimalColumn11.ReadOnly = true;
            gridViewDecimalColumn11.Width = 15;
            gridViewDecimalColumn12.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn12.FieldName = "Posizione";
            gridViewDecimalColumn12.FormatString = "";
            gridViewDecimalColumn12.HeaderText = "Posizione";
            gridViewDecimalColumn12.IsAutoGenerated = true;
            gridViewDecimalColumn12.IsVisible = false;
            gridViewDecimalColumn12.Name = "Posizione";
            gridViewDecimalColumn12.ReadOnly = true;
            gridViewDecimalColumn12.Width = 9;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn2,
            gridViewComboBoxColumn2,
            gridViewComboBoxColumn3,
            gridViewDecimalColumn2,
            gridViewCheckBoxColumn1,
            gridViewCheckBoxColumn2,
            gridViewCheckBoxColumn3,
            gridViewCheckBoxColumn4,
            gridViewTextBoxColumn3,
            gridViewDecimalColumn3,
            gridViewDecimalColumn4,
            gridViewDecimalColumn5,
            gridViewDecimalColumn6,
            gridViewDecimalColumn7,
            gridViewDecimalColumn8,
            gridViewDecimalColumn9,
            gridViewCheckBoxColumn5,
            gridViewCheckBoxColumn6,
            gridViewCheckBoxColumn7,
            gridViewCheckBoxColumn8,
            gridViewCheckBoxColumn9,
            gridViewTextBoxColumn4,
            gridViewCheckBoxColumn10,
            gridViewCheckBoxColumn11,
            gridViewDecimalColumn10,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewCheckBoxColumn12,
            gridViewCheckBoxColumn13,
            gridViewCheckBoxColumn14,
            gridViewTextBoxColumn7,
            gridViewCheckBoxColumn15,
            gridViewDecimalColumn11,
            gridViewDecimalColumn12});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(742, 255);
            this.grd.TabIndex = 30;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellEditorInitialized += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellEditorInitialized);
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.AccessibleDescription = "Salva";
            this.radMenuItem1.AccessibleName = "Salva";
            this.radMenuItem1.Class = "";
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "Salva";
            this.radMenuItem1.ToolTipText = "Salva";
            this.radMenuItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem2
            // 
            this.radMenuItem2.AccessibleDescription = "SALVA e ESCI";
            this.radMenuItem2.AccessibleName = "SALVA e ESCI";
            this.radMenuItem2.Class = "";
            this.radMenuItem2.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem2.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem2.Image")));
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Tag = "Salva ed esci";
            this.radMenuItem2.Text = "Salva ed esci";
            this.radMenuItem2.ToolTipText = "Salva ed esci";
            this.radMenuItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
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
            // 
            // radMenuItem3
            // 
            this.radMenuItem3.AccessibleDescription = "SALVA RIGA";
            this.radMenuItem3.AccessibleName = "SALVA RIGA";
            this.radMenuItem3.Class = "";
            this.radMenuItem3.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem3.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem3.Image")));
            this.radMenuItem3.Name = "radMenuItem3";
            this.radMenuItem3.Tag = "Salva riga";
            this.radMenuItem3.Text = "Salva riga";
            this.radMenuItem3.ToolTipText = "Salva riga";
            this.radMenuItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem4
            // 
            this.radMenuItem4.AccessibleDescription = "CANCELLA RIGHE";
            this.radMenuItem4.AccessibleName = "CANCELLA RIGHE";
            this.radMenuItem4.Class = "";
            this.radMenuItem4.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem4.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem4.Image")));
            this.radMenuItem4.Name = "radMenuItem4";
            this.radMenuItem4.Text = "Elimina riga";
            this.radMenuItem4.ToolTipText = "Elimina riga";
            this.radMenuItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radMenuItem5
            // 
            this.radMenuItem5.AccessibleDescription = "ESCI";
            this.radMenuItem5.AccessibleName = "ESCI";
            this.radMenuItem5.Class = "";
            this.radMenuItem5.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem5.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem5.Image")));
            this.radMenuItem5.Name = "radMenuItem5";
            this.radMenuItem5.Tag = "Esci";
            this.radMenuItem5.Text = "Esci";
            this.radMenuItem5.ToolTipText = "Esci";
            this.radMenuItem5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // frm_AsCategorieLotti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(742, 366);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_AsCategorieLotti";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "IMPOSTAZIONI PER ARCHIVIAZIONE SOSTITUTIVA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_AsCategorieLotti_FormClosed);
            this.Load += new System.EventHandler(this.frm_AsCategorieLotti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkCampiSistema)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCampiObbligatori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipologiaDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Telerik.WinControls.UI.RadDropDownList ddlClasseRaggruppamento;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList ddlTipologiaDocumento;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlCategoria;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem3;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem4;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem5;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem6;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem7;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem10;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem12;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadCheckBox chkCampiObbligatori;
        private Telerik.WinControls.UI.RadCheckBox chkCampiSistema;
    }
}
