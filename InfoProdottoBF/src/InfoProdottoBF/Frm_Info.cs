/*
 * Fills the labels of the product-information form when it loads. Program title and version come
 * from ClsFramework, and the licence holder and reseller come from datiLicenzaExt. If the caller
 * has not set datiLicenzaExt by load time, the licence is read from the database through
 * ClsSecurity. Holder fields can then be replaced one at a time by values in DATI_LIC_CLIENTE.xml
 * in the application folder, which is deserialized into DatiLicenza.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using UtilityInterfaccia;
using System.Xml.Serialization;
using System.IO;
using Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;

namespace InfoProdottoBF
{
	/// <summary>
	/// Frm_Info
	/// </summary>
	public partial class Frm_Info : TelerikBase
	{
        /// <summary>
        /// A caller may set this before showing the form, so Frm_Info_Load uses it and skips the
        /// database read; null means it is loaded there.
        /// </summary>
        public ClsDatiLicenza datiLicenzaExt;
		/// <summary>
		/// Costruttore
		/// </summary>
		public Frm_Info()
		{
			//
			// Necessario per la sostituzione del designer
			//
			InitializeComponent();
            datiLicenzaExt = null;
		}
		
		/// <summary>
		/// Carico e mostro i dati della licenza
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void Frm_Info_Load(object sender, EventArgs e)
		{
			this.Text = "INFORMAZIONI SU " + ClsFramework.TitoloProgramma.ToUpper();
			this.lblTitle.Text = ClsFramework.TitoloProgramma;
			this.lblVersione.Text = "Versione: " + ClsFramework.VersioneConFix_StringConPunto();
			this.lblProduttore.Text = "Esempio Software Srl" + Environment.NewLine +
				"Via Roma, 1" + Environment.NewLine +
				"00000 - Citta (XX)" + Environment.NewLine +
				"tel. 000 0000000" + Environment.NewLine +
				"fax 000 0000001" + Environment.NewLine +
				"website: http://www.esempio-software.example ";
            
            if(datiLicenzaExt == null)
            {
                // If reading the licence from the database fails, the form is closed.
                if (!new ClsSecurity(this).LeggiLicenzaDaDB())
                {
                    this.Close();
                }
                datiLicenzaExt = ClsSecurity.infoLicenza;
            }
            this.lbRSC.Text = datiLicenzaExt.RagSocCliente;
            this.lbINDC.Text = datiLicenzaExt.ComuneCliente + " (" + datiLicenzaExt.ProvCliente + ")";
            this.lbPIC.Text = "Partita IVA: " + datiLicenzaExt.PivaCliente;
            // The XML file is optional; when it is absent, the labels keep the licence values set
            // just above.
            string percorso_file = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "DATI_LIC_CLIENTE.xml");
            if(File.Exists(percorso_file))
            {
                DatiLicenza dl = (DatiLicenza)ClsUtilityXml.DeSerializeFromFile(percorso_file, typeof(DatiLicenza));
                // Each holder field replaces the licence value only when it is non-null and
                // non-empty, so blank elements in the XML keep what the licence shows.
                if (dl.RagSocCliente != null && dl.RagSocCliente != "")
                {
                    this.lbRSC.Text = dl.RagSocCliente;
                }
                if (dl.ComuneCliente != null && dl.ComuneCliente != "")
                {
                    this.lbINDC.Text = dl.ComuneCliente.Trim();
                }
                // The province is appended to the comune text; for example, XML values "Milano"
                // and "MI" give "Milano (MI)".
                if (dl.ProvCliente != null && dl.ProvCliente != "")
                {
                    this.lbINDC.Text += " (" + dl.ProvCliente.Trim() + ")";
                }
                if (dl.PartIvaCliente != null && dl.PartIvaCliente != "")
                {
                    this.lbPIC.Text = "Partita IVA: " + dl.PartIvaCliente.Trim();
                }
            }
           
            this.lbRSR.Text = datiLicenzaExt.RagSocRivenditore;
            this.lbindR.Text = datiLicenzaExt.ComuneRivenditore + " (" + datiLicenzaExt.ProvRivenditore + ")";
            this.lbPIR.Text = "Partita IVA: " + datiLicenzaExt.PivaRivenditore;
            // An empty expiry string hides the label instead of showing only the prefix.
            if (datiLicenzaExt.DataScadenza == "")
            {
                this.lbDatScad.Visible = false;
            }
            else
            {
                this.lbDatScad.Visible = true;
                this.lbDatScad.Text = "Data Scadenza: " + datiLicenzaExt.DataScadenza;
            }
        }
	}
}
