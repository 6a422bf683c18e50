/*
 * Shows the workflow activities of one fascicolo that belong to one workflow, in a read-only grid.
 * The constructor builds the grid, docks it to fill the form and subscribes the Load handler. On
 * Load, the handler fetches every activity of codFascicolo, keeps those whose wmt_Codice equals
 * codWF, and binds them to the grid.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Le attività del flusso di lavoro svolte su un fascicolo
    /// </summary>
    public class frmWF_AttivitaFascicolo : TelerikBase
    {
        private readonly int codFascicolo;
        private readonly int codWF;
        private RadGridView grdAttivita;

        public frmWF_AttivitaFascicolo(int codFascicolo, int codWF)
        {
            this.codFascicolo = codFascicolo;
            this.codWF = codWF;
            this.grdAttivita = new RadGridView();
            this.SuspendLayout();
            this.grdAttivita.Dock = DockStyle.Fill;
            this.grdAttivita.MasterTemplate.AllowAddNewRow = false;
            this.grdAttivita.Name = "grdAttivita";
            this.grdAttivita.ReadOnly = true;
            this.ClientSize = new System.Drawing.Size(900, 400);
            this.Controls.Add(this.grdAttivita);
            this.Name = "frmWF_AttivitaFascicolo";
            this.Text = "Attività del fascicolo";
            this.Load += new EventHandler(this.frmWF_AttivitaFascicolo_Load);
            this.ResumeLayout(false);
        }

        private void frmWF_AttivitaFascicolo_Load(object sender, EventArgs e)
        {
            ClsWF_Attivita_Collection attivita = new ClsWF_Attivita_Collection();
            // The workflow filter is applied in memory afterwards. For example, with codWF 3, an
            // activity with wmt_Codice 5 is dropped.
            ClsWF_Attivita_Collection tutte = ClsWF_Attivita.GetByCodFascicolo(codFascicolo);
            // A null result leaves attivita empty, so the grid is bound to an empty collection
            // rather than to null.
            if (tutte != null)
                attivita.AddRange(tutte.FindAll(a => a.wmt_Codice == codWF));
            grdAttivita.DataSource = attivita;
        }
    }
}
