/*
 * Sets up the company management form, which has tab pages and a grid of associated delegates. The
 * load handler shows or hides the electronic-invoicing tab pages depending on `bModuloFE`, and it
 * fills their drop-down lists only when those pages are shown. It then loads the company data,
 * applies edit rules, and restores the window size saved for the current login. The close handler
 * saves the size under the same key. `VisualizzaDelegati` configures the delegates grid so that
 * each row's `IdDelegato` is displayed as the matching delegate's short description.
 */
using System;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.Primitives;

using GestoreMessaggi;
using GestoreFramework;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaImprontaInformaticaGestione : TelerikBase
    {
        /// <summary>
        /// Runs its steps in a fixed order: select the start page, set tab visibility, fill the
        /// invoicing combos, call `VisualizzaDitta` and then `Editabilita`, and finally restore the
        /// window size. If any step throws, the steps after it are skipped.
        /// </summary>
        private void frm_DittaImprontaInformaticaGestione_Load(object sender, EventArgs e)
        {
            // `GetChiamante` combines this name with `NomeClasse` to label where a reported error
            // came from.
            NomeMetodo = "frm_ASDittaImprontaInformaticaGestione_Load";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Impostazione iniziale tabControl
                this.pgDitta.SelectedPage = this.radPageFE_Titolare;

                // `LoadComboFE` runs only in the branch where the invoicing pages are visible.
                // When the module is off, those combos stay empty.
                if (bModuloFE == false)
                {
                    // Nascondo tutte le schede tipiche della fatturazione elettronica
                    radPageFE_CedenteDettaglio.Item.Visibility = ElementVisibility.Hidden;
                    radPageFE_Rappresent.Item.Visibility = ElementVisibility.Hidden;
                    radPageFE_Cedente.Item.Visibility = ElementVisibility.Hidden;
                    radPageFE_Pec.Item.Visibility = ElementVisibility.Hidden;
                    radPageFE_Terzo.Item.Visibility = ElementVisibility.Hidden;
                    radPageFE_Trasmittente.Item.Visibility = ElementVisibility.Hidden;
                }
                else
                {
                    // mostro tutte le schede tipiche della fatturazione elettronica
                    radPageFE_CedenteDettaglio.Item.Visibility = ElementVisibility.Visible;
                    radPageFE_Rappresent.Item.Visibility = ElementVisibility.Visible;
                    radPageFE_Cedente.Item.Visibility = ElementVisibility.Visible;
                    radPageFE_Pec.Item.Visibility = ElementVisibility.Visible;
                    radPageFE_Terzo.Item.Visibility = ElementVisibility.Visible;
                    radPageFE_Trasmittente.Item.Visibility = ElementVisibility.Visible;

                    // carico i combo tipici della fatturazione elettronica
                    LoadComboFE();
                }

                // These page visibilities are set whatever the value of `bModuloFE`: pages 3 to 5
                // are always hidden and page 2 is always shown.
                radPageViewPage5.Item.Visibility = ElementVisibility.Hidden;
                radPageViewPage4.Item.Visibility = ElementVisibility.Hidden;
                radPageViewPage3.Item.Visibility = ElementVisibility.Hidden;
                radPageViewPage2.Item.Visibility = ElementVisibility.Visible;

                VisualizzaDitta();

                Editabilita();

                // raccolgo le informazioni di form da client side
                int iLarghezza, iAltezza;
                // The size is applied only when a saved entry exists for this login. The key must
                // match the one written in the FormClosed handler. `CenterToScreen` runs after the
                // resize so the new size is centred.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_GESTIONE", out iLarghezza, out iAltezza) == true)
                {
                    this.Width = iLarghezza;
                    this.Height = iAltezza;
                    CenterToScreen();
                }
            }
            catch(Exception ex)
            {
                // A failure anywhere in the load is reported with `Errore` severity, and the form
                // stays open in whatever state it reached.
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Fills the invoicing combos with fixed code/description pairs, plus one list loaded from
        /// a decoding table. `Items.Add` appends, so a second call would duplicate the entries;
        /// only the load handler calls it.
        /// </summary>
        private void LoadComboFE()
        {
            // combo socio unico fattura elettronica
            this.ddlFE_Cedente_Rea_SocioUnico.Items.Add(new RadListDataItem("", ""));
            // The first item, with an empty text and value, lets the field stay unset.
            this.ddlFE_Cedente_Rea_SocioUnico.Items.Add(new RadListDataItem("SU - Socio Unico", "SU"));
            this.ddlFE_Cedente_Rea_SocioUnico.Items.Add(new RadListDataItem("SM - Più Soci", "SM"));

            // combo stato liquidazione fattura elettronica
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Items.Add(new RadListDataItem("", ""));
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Items.Add(new RadListDataItem("LS - In liquidazione", "LS"));
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Items.Add(new RadListDataItem("LN - Non in liqidazione", "LN"));

            // combo regime fiscale fattura elettronica
            ClsFE_Decodifica_Collection oRegimeFiscali = ClsFE_Decodifica.GetAllCollection(FE_TabellaDecodifica.Regime_Fiscale);
            // This combo is data-bound: it shows each entry's `Descrizione` and uses its `Codice`
            // as the selected value.
            this.ddlFE_Cedente_RegimeFiscale.DataSource = oRegimeFiscali;
            this.ddlFE_Cedente_RegimeFiscale.DisplayMember = "Descrizione";
            this.ddlFE_Cedente_RegimeFiscale.ValueMember = "Codice";

            // combo protocollo smtp fattura elettronica - uscita
            this.cmbProtConnessioneSmtp.Items.Add(new RadListDataItem("SSL", 0));
            // These items carry integer values, 0 for SSL and 1 for START_TLS, unlike the string
            // codes of the combos above.
            this.cmbProtConnessioneSmtp.Items.Add(new RadListDataItem("START_TLS", 1));

            // combo protocollo smtp fattura elettronica - entrata
            this.cmbPassive_ProtocolloSmtp.Items.Add(new RadListDataItem("SSL", 0));
            this.cmbPassive_ProtocolloSmtp.Items.Add(new RadListDataItem("START_TLS", 1));
        }

        private void frm_DittaImprontaInformaticaGestione_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Runs when the form closes and saves its current width and height under the key read
            // at load time.
            NomeMetodo = "frm_ASDittaImprontaInformaticaGestione_FormClosed";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // salvo su db le dimensioni del form
                rec.SetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_GESTIONE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                // A failure to save the size is only reported; the form has already closed.
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// funzione di visualizzazione dei delegati associati
        /// </summary>
        private void VisualizzaDelegati()
        {
            NomeMetodo = "VisualizzaDelegati";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Fill mode stretches the columns to the grid width, and grouping is turned off
                // both in the panel and in the template.
                grdDelegati.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                grdDelegati.ShowGroupPanel = false;
                grdDelegati.MasterTemplate.EnableGrouping = false;
                grdDelegati.EnableHotTracking = true;
                grdDelegati.MasterTemplate.AutoGenerateColumns = true;

                ClsAsImprontaInfDelegati_Collection oDelegati = new ClsAsImprontaInfDelegati_Collection();

                // The `Delegato` column must already exist in the grid. If it is missing, the cast
                // fails and the error is reported as an `Avviso`.
                GridViewComboBoxColumn ddlDelegato = (GridViewComboBoxColumn)grdDelegati.Columns["Delegato"];

                oDelegati = ClsAsImprontaInfDelegati.GetAllCollection();

                // Each row's `IdDelegato` is matched against a delegate's `Id`, and the cell shows
                // that delegate's `DescrSintetica`. For example, a row with `IdDelegato` 4 shows
                // the description of the delegate whose `Id` is 4.
                ddlDelegato.FieldName = "IdDelegato";
                ddlDelegato.ValueMember = "Id";
                ddlDelegato.DisplayMember = "DescrSintetica";
                ddlDelegato.DataSource = oDelegati;
                // The lookup list is bound to the combo column before the rows are bound to the
                // grid.
                grdDelegati.DataSource = collDelegatiAssociati;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Avviso);
            }
        }
    }
}
