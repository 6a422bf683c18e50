/*
 * Read-only grid that lists the modules activated for this machine. They are looked up by the
 * machine name and hardware id that ClsSecurity reads, once, when the control loads. Any exception
 * during the lookup is shown as an error message, and the grid is then left without data.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Elenco dei moduli attivati su questo computer, con la data di attivazione
    /// </summary>
    public class UCModuliAttivi : UserControl
    {
        private const string NomeClasse = "UCModuliAttivi";

        private RadGridView grdModuli;

        public UCModuliAttivi()
        {
            this.grdModuli = new RadGridView();
            this.SuspendLayout();
            this.grdModuli.Dock = DockStyle.Fill;
            this.grdModuli.Name = "grdModuli";
            this.grdModuli.ReadOnly = true;
            // Together with ReadOnly this makes the list view-only: no new-row line and no cell
            // edits.
            this.grdModuli.MasterTemplate.AllowAddNewRow = false;
            this.grdModuli.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.Controls.Add(this.grdModuli);
            this.Name = "UCModuliAttivi";
            // The data is fetched on Load rather than in the constructor, so creating the control
            // does no security or database work.
            this.Load += new EventHandler(this.UCModuliAttivi_Load);
            this.ResumeLayout(false);
        }

        private void UCModuliAttivi_Load(object sender, EventArgs e)
        {
            string Chiamante = NomeClasse + ".UCModuliAttivi_Load";
            try
            {
                ClsSecurity security = new ClsSecurity(this);
                grdModuli.DataSource = DB.KEY_ModuliAttivati.GetElencoModuliGrid(security.GetNomeMacchina(), security.GetHardwareId());
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }
    }
}
