using System.ComponentModel;
using System.Drawing;
using TelerikWinFormGriglie.Properties;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    partial class frm_ImpostazionePecMail
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

		private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
		private Telerik.WinControls.UI.SplitPanel splitPanel1;
		private Telerik.WinControls.UI.SplitPanel splitPanel3;
		private Telerik.WinControls.UI.RadGridView grdMittenti;
		private Telerik.WinControls.UI.RadCommandBar btnDelete;
		private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
		private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
		private Telerik.WinControls.UI.CommandBarButton btnElabora;
		private Telerik.WinControls.UI.CommandBarButton btnSelectAll;
		private Telerik.WinControls.UI.CommandBarButton btnDeselezionaTutti;
		private Telerik.WinControls.UI.CommandBarButton btnNuovo;
		private Telerik.WinControls.UI.CommandBarButton btnEdit;
		private Telerik.WinControls.UI.CommandBarButton btnElimina;
		private Telerik.WinControls.UI.CommandBarButton btnChiudi;
		private Telerik.WinControls.UI.CommandBarButton btnCambioDitta;
        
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ImpostazionePecMail));
			Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
			Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn1 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			Telerik.WinControls.UI.GridViewDateTimeColumn gridViewDateTimeColumn2 = new Telerik.WinControls.UI.GridViewDateTimeColumn();
			this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
			this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
			this.btnDelete = new Telerik.WinControls.UI.RadCommandBar();
			this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
			this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
			this.btnElabora = new Telerik.WinControls.UI.CommandBarButton();
			this.btnSelectAll = new Telerik.WinControls.UI.CommandBarButton();
			this.btnDeselezionaTutti = new Telerik.WinControls.UI.CommandBarButton();
			this.btnNuovo = new Telerik.WinControls.UI.CommandBarButton();
			this.btnEdit = new Telerik.WinControls.UI.CommandBarButton();
			this.btnElimina = new Telerik.WinControls.UI.CommandBarButton();
			this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
			this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
			this.grdMittenti = new Telerik.WinControls.UI.RadGridView();
			this.btnCambioDitta = new Telerik.WinControls.UI.CommandBarButton();
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
			this.radSplitContainer1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
			this.splitPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.btnDelete)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
			this.splitPanel3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grdMittenti)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grdMittenti.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// radSplitContainer1
			// 
			this.radSplitContainer1.Controls.Add(this.splitPanel1);
			this.radSplitContainer1.Controls.Add(this.splitPanel3);
			this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
			this.radSplitContainer1.Name = "radSplitContainer1";
			this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
			// 
			// 
			// 
			this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.radSplitContainer1.Size = new System.Drawing.Size(1096, 504);
			this.radSplitContainer1.TabIndex = 0;
			this.radSplitContainer1.TabStop = false;
			this.radSplitContainer1.Text = "radSplitContainer1";
			// 
			// splitPanel1
			// 
			this.splitPanel1.Controls.Add(this.btnDelete);
			this.splitPanel1.Location = new System.Drawing.Point(0, 0);
			this.splitPanel1.Name = "splitPanel1";
			// 
			// 
			// 
			this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel1.Size = new System.Drawing.Size(1096, 25);
			this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -9.934108E-09F);
			this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
			this.splitPanel1.TabIndex = 0;
			this.splitPanel1.TabStop = false;
			this.splitPanel1.Text = "splitPanel1";
			// 
			// btnDelete
			// 
			this.btnDelete.AutoSize = true;
			this.btnDelete.Dock = System.Windows.Forms.DockStyle.Top;
			this.btnDelete.Location = new System.Drawing.Point(0, 0);
			this.btnDelete.Name = "btnDelete";
			this.btnDelete.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1});
			this.btnDelete.Size = new System.Drawing.Size(1096, 58);
			this.btnDelete.TabIndex = 8;
			this.btnDelete.Text = "radCommandBar1";
			// 
			// commandBarRowElement1
			// 
			this.commandBarRowElement1.DisplayName = null;
			this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
			this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement1});
			this.commandBarRowElement1.Text = "";
			// 
			// commandBarStripElement1
			// 
			this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
			this.commandBarStripElement1.FloatingForm = null;
			this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnElabora,
            this.btnSelectAll,
            this.btnDeselezionaTutti,
            this.btnNuovo,
            this.btnEdit,
            this.btnElimina,
            this.btnCambioDitta,
            this.btnChiudi});
			this.commandBarStripElement1.Name = "commandBarStripElement1";
			this.commandBarStripElement1.Text = "";
			// 
			// btnElabora
			// 
			this.btnElabora.AccessibleDescription = "Cancella";
			this.btnElabora.AccessibleName = "Cancella";
			this.btnElabora.DisplayName = "commandBarButton1";
			this.btnElabora.DrawText = false;
			this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
			this.btnElabora.Name = "btnElabora";
			this.btnElabora.Text = "commandBarButton1";
			this.btnElabora.ToolTipText = "Elabora";
			this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
			// 
			// btnSelectAll
			// 
			this.btnSelectAll.AccessibleDescription = "Seleziona tutti";
			this.btnSelectAll.AccessibleName = "Seleziona tutti";
			this.btnSelectAll.DisplayName = "commandBarButton1";
			this.btnSelectAll.DrawText = false;
			this.btnSelectAll.Image = ((System.Drawing.Image)(resources.GetObject("btnSelectAll.Image")));
			this.btnSelectAll.Name = "btnSelectAll";
			this.btnSelectAll.Text = "Seleziona tutti";
			this.btnSelectAll.ToolTipText = "Seleziona tutti";
			this.btnSelectAll.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
			// 
			// btnDeselezionaTutti
			// 
			this.btnDeselezionaTutti.AccessibleDescription = "Deseleziona Tutti";
			this.btnDeselezionaTutti.AccessibleName = "Deseleziona Tutti";
			this.btnDeselezionaTutti.DisplayName = "commandBarButton1";
			this.btnDeselezionaTutti.DrawText = false;
			this.btnDeselezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("btnDeselezionaTutti.Image")));
			this.btnDeselezionaTutti.Name = "btnDeselezionaTutti";
			this.btnDeselezionaTutti.Text = "Deseleziona Tutti";
			this.btnDeselezionaTutti.ToolTipText = "Deseleziona Tutti";
			this.btnDeselezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnDeselezionaTutti.Click += new System.EventHandler(this.btnDeselezionaTutti_Click);
			// 
			// btnNuovo
			// 
			this.btnNuovo.AccessibleDescription = "btnNuovo";
			this.btnNuovo.AccessibleName = "btnNuovo";
			this.btnNuovo.DisplayName = "commandBarButton1";
			this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
			this.btnNuovo.Name = "btnNuovo";
			this.btnNuovo.Text = "Nuovo";
			this.btnNuovo.ToolTipText = "Nuovo";
			this.btnNuovo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
			// 
			// btnEdit
			// 
			this.btnEdit.AccessibleDescription = "btnEdit";
			this.btnEdit.AccessibleName = "btnEdit";
			this.btnEdit.DisplayName = "Edit";
			this.btnEdit.DrawText = false;
			this.btnEdit.Image = ((System.Drawing.Image)(resources.GetObject("btnEdit.Image")));
			this.btnEdit.Name = "btnEdit";
			this.btnEdit.Text = "Visualizza";
			this.btnEdit.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnEdit.ToolTipText = "Modifica";
			this.btnEdit.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnEdit.Click += new System.EventHandler(this.btnEdit_Click);
			// 
			// btnElimina
			// 
			this.btnElimina.AccessibleDescription = "btnElimina";
			this.btnElimina.AccessibleName = "btnElimina";
			this.btnElimina.DisplayName = "Elimina";
			this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
			this.btnElimina.Name = "btnElimina";
			this.btnElimina.Text = "commandBarButton1";
			this.btnElimina.ToolTipText = "Elimina ";
			this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
			// 
			// btnChiudi
			// 
			this.btnChiudi.AccessibleDescription = "Chiudi";
			this.btnChiudi.AccessibleName = "Chiudi";
			this.btnChiudi.DisplayName = "Chiudi";
			this.btnChiudi.DrawText = false;
			this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
			this.btnChiudi.Name = "btnChiudi";
			this.btnChiudi.Text = "Chiudi";
			this.btnChiudi.ToolTipText = "Esci";
			this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
			// 
			// splitPanel3
			// 
			this.splitPanel3.Controls.Add(this.grdMittenti);
			this.splitPanel3.Location = new System.Drawing.Point(0, 28);
			this.splitPanel3.Name = "splitPanel3";
			// 
			// 
			// 
			this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel3.Size = new System.Drawing.Size(1096, 476);
			this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.1779449F);
			this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 71);
			this.splitPanel3.TabIndex = 2;
			this.splitPanel3.TabStop = false;
			this.splitPanel3.Text = "splitPanel3";
			// 
			// grdMittenti
			// 
			this.grdMittenti.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grdMittenti.Location = new System.Drawing.Point(0, 0);
			// 
			// 
			// 
			this.grdMittenti.MasterTemplate.AllowAddNewRow = false;
			this.grdMittenti.MasterTemplate.AutoGenerateColumns = false;
			gridViewCheckBoxColumn1.HeaderText = "Selezionata";
			gridViewCheckBoxColumn1.Name = "Selezionata";
			gridViewComboBoxColumn1.DisplayMember = "Descrizione";
			gridViewComboBoxColumn1.FieldName = "CodiceDitta";
			gridViewComboBoxColumn1.HeaderText = "CodiceDitta";
			gridViewComboBoxColumn1.Name = "CodiceDitta";
			gridViewComboBoxColumn1.ValueMember = "Codice";
			gridViewComboBoxColumn1.Width = 100;
			gridViewDecimalColumn1.DataType = typeof(int);
			gridViewDecimalColumn1.FieldName = "IdMailParametri";
			gridViewDecimalColumn1.FormatString = "";
			gridViewDecimalColumn1.HeaderText = "IdMailParametri";
			gridViewDecimalColumn1.IsAutoGenerated = true;
			gridViewDecimalColumn1.IsVisible = false;
			gridViewDecimalColumn1.Name = "IdMailParametri";
			gridViewDecimalColumn1.ReadOnly = true;
			gridViewTextBoxColumn1.FieldName = "indirizzoMittente";
			gridViewTextBoxColumn1.HeaderText = "Indirizzo Mittente";
			gridViewTextBoxColumn1.IsAutoGenerated = true;
			gridViewTextBoxColumn1.Name = "indirizzoMittente";
			gridViewTextBoxColumn1.ReadOnly = true;
			gridViewTextBoxColumn1.Width = 100;
			gridViewTextBoxColumn2.FieldName = "userName";
			gridViewTextBoxColumn2.FormatString = "";
			gridViewTextBoxColumn2.HeaderText = "User Name";
			gridViewTextBoxColumn2.IsAutoGenerated = true;
			gridViewTextBoxColumn2.Name = "userName";
			gridViewTextBoxColumn2.ReadOnly = true;
			gridViewTextBoxColumn2.Width = 100;
			gridViewTextBoxColumn3.FieldName = "password";
			gridViewTextBoxColumn3.FormatString = "";
			gridViewTextBoxColumn3.HeaderText = "Password";
			gridViewTextBoxColumn3.IsAutoGenerated = true;
			gridViewTextBoxColumn3.IsVisible = false;
			gridViewTextBoxColumn3.Name = "password";
			gridViewTextBoxColumn3.ReadOnly = true;
			gridViewTextBoxColumn3.Width = 100;
			gridViewTextBoxColumn4.FieldName = "imapPort";
			gridViewTextBoxColumn4.HeaderText = "Imap Port";
			gridViewTextBoxColumn4.IsAutoGenerated = true;
			gridViewTextBoxColumn4.Name = "imapPort";
			gridViewTextBoxColumn4.ReadOnly = true;
			gridViewTextBoxColumn5.FieldName = "imapAddress";
			gridViewTextBoxColumn5.HeaderText = "imapAddress";
			gridViewTextBoxColumn5.IsAutoGenerated = true;
			gridViewTextBoxColumn5.IsVisible = false;
			gridViewTextBoxColumn5.Name = "imapAddress";
			gridViewTextBoxColumn5.ReadOnly = true;
			gridViewTextBoxColumn6.FieldName = "mailbox";
			gridViewTextBoxColumn6.HeaderText = "Mailbox";
			gridViewTextBoxColumn6.IsAutoGenerated = true;
			gridViewTextBoxColumn6.Name = "mailbox";
			gridViewTextBoxColumn6.Width = 100;
			gridViewComboBoxColumn2.DisplayMember = "Descrizione";
			gridViewComboBoxColumn2.FieldName = "CodCategoria";
			gridViewComboBoxColumn2.HeaderText = "Categoria";
			gridViewComboBoxColumn2.Name = "Categoria";
			gridViewComboBoxColumn2.ReadOnly = true;
			gridViewComboBoxColumn2.ValueMember = "Codice";
			gridViewDecimalColumn2.DataType = typeof(int);
			gridViewDecimalColumn2.FieldName = "NumeroGiorniRecuperoEmail";
			gridViewDecimalColumn2.HeaderText = "Numero Giorni Recupero Email";
			gridViewDecimalColumn2.IsAutoGenerated = true;
			gridViewDecimalColumn2.Name = "NumeroGiorniRecuperoEmail";
			gridViewDateTimeColumn1.FieldName = "DataUltimoAggiornamento";
			gridViewDateTimeColumn1.HeaderText = "Data Aggiornamento";
			gridViewDateTimeColumn1.Name = "DataUltimoAggiornamento";
			gridViewDateTimeColumn1.ReadOnly = true;
			gridViewDateTimeColumn1.Width = 100;
			gridViewDateTimeColumn2.Expression = "";
			gridViewDateTimeColumn2.FieldName = "DataFineAggiornamento";
			gridViewDateTimeColumn2.Format = System.Windows.Forms.DateTimePickerFormat.Short;
			gridViewDateTimeColumn2.FormatInfo = new System.Globalization.CultureInfo("");
			gridViewDateTimeColumn2.FormatString = "";
			gridViewDateTimeColumn2.HeaderText = "Data Fine recupero";
			gridViewDateTimeColumn2.Name = "DataFineRecupero";
			gridViewDateTimeColumn2.Width = 100;
			this.grdMittenti.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewComboBoxColumn1,
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewComboBoxColumn2,
            gridViewDecimalColumn2,
            gridViewDateTimeColumn1,
            gridViewDateTimeColumn2});
			this.grdMittenti.Name = "grdMittenti";
			this.grdMittenti.Size = new System.Drawing.Size(1096, 476);
			this.grdMittenti.TabIndex = 0;
			this.grdMittenti.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdMittenti_CellBeginEdit);
			// 
			// btnCambioDitta
			// 
			this.btnCambioDitta.AccessibleDescription = "CambioDitta";
			this.btnCambioDitta.AccessibleName = "CambioDitta";
			this.btnCambioDitta.DisplayName = "CambioDitta";
			this.btnCambioDitta.Image = global::TelerikWinFormGriglie.Properties.Resources.DuplicaAssociazioniTraAziende_rollOver_;
			this.btnCambioDitta.Name = "btnCambioDitta";
			this.btnCambioDitta.Text = "commandBarButton1";
			this.btnCambioDitta.ToolTipText = "Cambio Ditta";
			this.btnCambioDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			this.btnCambioDitta.Click += new System.EventHandler(this.btnCambioDitta_Click);
			// 
			// frm_ImpostazionePecMail
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(1096, 504);
			this.Controls.Add(this.radSplitContainer1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "frm_ImpostazionePecMail";
			this.RootElement.ApplyShapeToControl = true;
			this.Text = "IMPOSTAZIONI PEC E-MAIL";
			this.ThemeName = "ThemeBF";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ImpostazionePecMail_FormClosed);
			this.Load += new System.EventHandler(this.frm_ImpostazionePecMail_Load);
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
			this.radSplitContainer1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
			this.splitPanel1.ResumeLayout(false);
			this.splitPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.btnDelete)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
			this.splitPanel3.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.grdMittenti.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grdMittenti)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);

        }

        #endregion
    }
}
