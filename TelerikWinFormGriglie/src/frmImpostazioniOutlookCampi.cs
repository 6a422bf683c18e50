/*
 * Lets the user map each field of one category to an Outlook property and save the mapping for
 * that category and email type. The constructor taking a header fills the labels and checkbox from
 * it. Load fills the combo column's choices, loads the detail rows for the header's category code
 * and email type, binds them to the grid and restores the saved window size. Saving sends those
 * same bound rows to Salva, and closing the form stores the current size under the same key.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frmImpostazioniOutlookCampi : TelerikBase
    {
        private const String NomeClasse = "frmImpostazioniOutlookCampi";

        GestoreFramework.ClsOutlook_Mappatura_Testata outlookTestata = new GestoreFramework.ClsOutlook_Mappatura_Testata();
        /// <summary>
        /// Replaced in Load by the loaded rows; until Load runs this is an empty collection, so
        /// saving would send no rows.
        /// </summary>
        GestoreFramework.ClsOutlook_Mappatura_Dettaglio_Collection outlookDettaglio = new GestoreFramework.ClsOutlook_Mappatura_Dettaglio_Collection();

        public GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();

        public frmImpostazioniOutlookCampi()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Chains to the parameterless constructor so the controls exist before the labels and
        /// checkbox are set.
        /// </summary>
        public frmImpostazioniOutlookCampi(GestoreFramework.ClsOutlook_Mappatura_Testata _outlookTestata)
            : this()
        {
            outlookTestata = _outlookTestata;

            lblCategoria.Text = _outlookTestata.Descrizione;
            lblTipo.Text = _outlookTestata.TipoEmail;
            chkDefault.Checked = _outlookTestata.DefaultArchiviazioneManuale;
        }

        private void frmImpostazioniOutlookCampi_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmImpostazioniOutlookCampi_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The combo column is named "CampoOutlook"; the hidden text column bound to the
                // same field is named "CampoOutlook2", so this lookup gets the combo.
                var cb = (Telerik.WinControls.UI.GridViewComboBoxColumn)grGrid.Columns["CampoOutlook"];

                List<string> lstProperties = (new Utility.ClsOutlook()).GetProperties();
                // Adds a blank choice; after Sort it comes first, because an empty string orders
                // before any non-empty one.
                lstProperties.Add("");
                lstProperties.Sort();

                cb.DataSource = lstProperties; 

                outlookDettaglio = GestoreFramework.ClsOutlook_Mappatura_Dettaglio.GetCampiCategoriaOutlookDettagli(outlookTestata.Codicecategoria, outlookTestata.TipoEmail);
                grGrid.DataSource = outlookDettaglio;

                int larghezza;
                int altezza;

                // When no size is stored, the designer size of 692 by 466 is kept.
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_CAMPI", out larghezza, out altezza))
                {
                    Width = larghezza;
                    Height = altezza;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            String errore = String.Empty;
            // Passes the collection bound to the grid in Load; on failure the form stays open and
            // shows the returned error.
            if (GestoreFramework.ClsOutlook_Mappatura_Dettaglio.Salva(outlookDettaglio, outlookTestata.Codicecategoria, outlookTestata.TipoEmail, chkDefault.Checked, out errore))
            {
                Close();
            }
            else
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", errore, ClsStrutture.enumTipoErrore.Critico);
            }
        }

        private void frmImpostazioniOutlookCampi_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmImpostazioniOutlookCampi_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Uses the same key as GetRecent in Load, so the next opening restores this size.
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_CAMPI", Width, Height);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }
    }
}
