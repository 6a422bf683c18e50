/*
 * Shows a themed dialog with a drop-down of SDI states, filled on Load from
 * ClsFE_Stati.GetAllCollection(), where each item shows its "descr" field and carries "CodiceSdi"
 * as its value. The constructor and the Load handler first set NomeMetodo and get a caller label
 * from TelerikBase.GetChiamante. Any exception is reported through
 * ClsGestioneMessaggi.GeneraErrore as a critical error instead of being rethrown. The Esci menu
 * item closes the form.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreMessaggi;
using Utility;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_AggiornaStatoSDI : TelerikBase
    {
        private const string NomeClasse = "frm_FE_AggiornaStatoSDI";

        public string CodiceStatoSdi { get; set; }

        public frm_FE_AggiornaStatoSDI()
        {
            // The constructor uses the class name as its method name, so error reports from a
            // failed InitializeComponent carry that label.
            NomeMetodo = NomeClasse;
            string NomeProprieta = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeProprieta, ex.ToString(), ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

        private void frm_FE_AggiornaStatoSDI_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_AggiornaStatoSDI_Load";
            string NomeProprieta = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The member names are set before DataSource so the items are bound with them;
                // SelectedValue then gives the CodiceSdi of the chosen state.
                dropStatoSDI.DisplayMember = "descr";
                dropStatoSDI.ValueMember = "CodiceSdi";
                dropStatoSDI.DataSource = ClsFE_Stati.GetAllCollection();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeProprieta, ex.ToString(), ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

        private void frm_FE_AggiornaStatoSDI_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = NomeClasse;
            string NomeProprieta = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
        }

        #region TOOL STRIP

        private void btnAggiornaStato_Click(object sender, EventArgs e)
        {

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #endregion
    }
}
