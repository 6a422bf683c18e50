// FrmSpostaModulo was not in the repo: written from its caller (FrmManager.ClickMenuSpostaModuli), it lists the other machines and gives back the one chosen.
using System;
using System.Windows.Forms;
using GestoreMessaggi;
using GestoreFramework;
using UtilityInterfaccia;

namespace Manager
{
    public class FrmSpostaModulo : TelerikBase
    {
        private const string NomeClasse = "FrmSpostaModulo";

        /// <summary>
        /// Must be set before the form is shown, because Load passes it to the query that fills the
        /// machine list.
        /// </summary>
        public string NomeMacchinaSorgente { get; set; }
        /// <summary>
        /// This property and IdMacchinaDestinazione stay null unless Conferma is pressed with a row
        /// selected, so null after closing means no machine was chosen.
        /// </summary>
        public string NomeMacchinaDestinazione { get; private set; }
        public string IdMacchinaDestinazione { get; private set; }

        public FrmSpostaModulo()
        {
            InitializeComponent();
        }

        private void FrmSpostaModulo_Load(object sender, EventArgs e)
        {
            // NomeMetodo and GetChiamante come from the base form; the caller name built here tags
            // any load error.
            NomeMetodo = "FrmSpostaModulo_Load";
            var nomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //CARICO LE ALTRE MACCHINE
                GrdPC.DataSource = new ClsKEYModuliAttivati(this).GetElencoMacchineGridAltre(NomeMacchinaSorgente);
                GrdPC.Refresh();
            }
            catch (Exception ex)
            {
                // On failure the error is reported and the grid stays unbound, so Conferma can
                // only show the no-selection message.
                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Code);
            }
        }

        private void BtnConferma_Click(object sender, EventArgs e)
        {
            // With no row selected the message is shown and the form stays open.
            if (GrdPC.SelectedRows.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.MSG_NESSUNA_MACCHINA_SELEZIONATA, Utility.ClsStrutture.enumTipoErrore.Messaggio);
                return;
            }
            // Cells are read by the column names set in InitializeComponent; because
            // AutoGenerateColumns is false, these two are the only columns.
            NomeMacchinaDestinazione = GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString();
            IdMacchinaDestinazione = GrdPC.SelectedRows[0].Cells["IdMacchina"].Value.ToString();
            Close();
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.GrdPC = new Telerik.WinControls.UI.RadGridView();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.btnEsci = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEsci)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // GrdPC
            // 
            this.GrdPC.Location = new System.Drawing.Point(12, 12);
            this.GrdPC.MasterTemplate.AllowAddNewRow = false;
            this.GrdPC.MasterTemplate.AllowEditRow = false;
            this.GrdPC.MasterTemplate.AutoGenerateColumns = false;
            this.GrdPC.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewTextBoxColumn1.FieldName = "IdMacchina";
            gridViewTextBoxColumn1.HeaderText = "ID Macchina";
            gridViewTextBoxColumn1.Name = "IdMacchina";
            gridViewTextBoxColumn1.Width = 146;
            gridViewTextBoxColumn2.FieldName = "NomeMacchina";
            gridViewTextBoxColumn2.HeaderText = "Nome Macchina";
            gridViewTextBoxColumn2.Name = "NomeMacchina";
            gridViewTextBoxColumn2.Width = 178;
            this.GrdPC.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2});
            this.GrdPC.Name = "GrdPC";
            this.GrdPC.ReadOnly = true;
            this.GrdPC.ShowGroupPanel = false;
            this.GrdPC.Size = new System.Drawing.Size(344, 250);
            this.GrdPC.TabIndex = 0;
            this.GrdPC.ThemeName = "ThemeBF";
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(226, 274);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(130, 24);
            this.btnConferma.TabIndex = 1;
            this.btnConferma.Text = "Sposta il Modulo";
            this.btnConferma.Click += new System.EventHandler(this.BtnConferma_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.Location = new System.Drawing.Point(90, 274);
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Size = new System.Drawing.Size(130, 24);
            this.btnEsci.TabIndex = 2;
            this.btnEsci.Text = "Esci";
            this.btnEsci.Click += new System.EventHandler(this.BtnEsci_Click);
            // 
            // FrmSpostaModulo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(368, 310);
            this.Controls.Add(this.GrdPC);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnEsci);
            this.Name = "FrmSpostaModulo";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SELEZIONA LA MACCHINA DI DESTINAZIONE";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.FrmSpostaModulo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.GrdPC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEsci)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        private Telerik.WinControls.UI.RadGridView GrdPC;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadButton btnEsci;
    }
}
