/*
 * Lets the user pick one active free activity from a read-only grid, add notes and choose whether
 * to force closure. Confirm copies these into the public fields and closes. Cancel or Escape
 * closes and leaves the fields at their defaults.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Scelta dell'attività libera da aprire alla chiusura dell'attività corrente, con le note
    /// </summary>
    public class FrmWF_SelezionaAttivitaLibera : TelerikBase
    {
        /// <summary>Attività libera scelta; null se annullato</summary>
        public int? id_Attivita_Libera = null;
        /// <summary>
        /// Filled only by Confirm; otherwise stays empty.
        /// </summary>
        public string noteInserite = string.Empty;
        public bool bForzaChiusura = false;

        private RadGridView grdAttivita;
        private RadLabel lblNote;
        private RadTextBox txtNote;
        private RadCheckBox chkForzaChiusura;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public FrmWF_SelezionaAttivitaLibera()
        {
            InitializeComponent();
        }

        private void FrmWF_SelezionaAttivitaLibera_Load(object sender, EventArgs e)
        {
            grdAttivita.DataSource = clsWF_MCorpo.GetAll_Attivita_LibereAttive();
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // With no bound row selected, Confirm does nothing and the window stays open.
            if (grdAttivita.CurrentRow == null || grdAttivita.CurrentRow.DataBoundItem == null)
                return;
            id_Attivita_Libera = ((clsWF_MCorpo)grdAttivita.CurrentRow.DataBoundItem).codice;
            noteInserite = txtNote.Text;
            bForzaChiusura = chkForzaChiusura.Checked;
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            GridViewTextBoxColumn colNome = new GridViewTextBoxColumn();
            GridViewTextBoxColumn colDescrizione = new GridViewTextBoxColumn();
            this.grdAttivita = new RadGridView();
            this.lblNote = new RadLabel();
            this.txtNote = new RadTextBox();
            this.chkForzaChiusura = new RadCheckBox();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            colNome.FieldName = "nome";
            colNome.HeaderText = "Attività";
            colDescrizione.FieldName = "descrAtt";
            colDescrizione.HeaderText = "Descrizione";
            this.grdAttivita.Location = new System.Drawing.Point(12, 12);
            this.grdAttivita.MasterTemplate.AllowAddNewRow = false;
            this.grdAttivita.MasterTemplate.AutoGenerateColumns = false;
            this.grdAttivita.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grdAttivita.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colNome, colDescrizione });
            this.grdAttivita.Name = "grdAttivita";
            this.grdAttivita.ReadOnly = true;
            this.grdAttivita.Size = new System.Drawing.Size(460, 200);
            this.grdAttivita.TabIndex = 0;
            this.lblNote.Location = new System.Drawing.Point(12, 222);
            this.lblNote.Text = "Note";
            this.txtNote.Location = new System.Drawing.Point(12, 242);
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new System.Drawing.Size(460, 60);
            this.txtNote.TabIndex = 1;
            this.chkForzaChiusura.Location = new System.Drawing.Point(12, 312);
            this.chkForzaChiusura.Name = "chkForzaChiusura";
            this.chkForzaChiusura.TabIndex = 2;
            this.chkForzaChiusura.Text = "Forza la chiusura";
            this.btnConferma.Location = new System.Drawing.Point(294, 340);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 3;
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(386, 340);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 4;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(484, 376);
            this.Controls.AddRange(new Control[] { this.grdAttivita, this.lblNote, this.txtNote, this.chkForzaChiusura, this.btnConferma, this.btnAnnulla });
            this.Name = "FrmWF_SelezionaAttivitaLibera";
            this.Text = "Apri attività libera";
            this.Load += new EventHandler(this.FrmWF_SelezionaAttivitaLibera_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
