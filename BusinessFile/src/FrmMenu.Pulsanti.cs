/*
 * Ribbon button handlers of the main MDI menu form. Most handlers build a new
 * TelerikWinFormGriglie form and pass it to OpenMdiChildren. That method looks for an open MDI
 * child with the same type and Tag, lets the user switch to it, or opens the new form as a centred
 * child of this form. A few handlers first check a ClsASLottiTestata permission, open a modal
 * dialog instead, or re-run VisibilitaMenu so the ribbon follows module changes made in that
 * dialog. btn_MouseDown keeps the orange fill on the last pressed button of ListaBtn.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using InfoProdottoBF;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using GestoreMessaggi;


namespace BusinessFile
{
    public partial class FrmMenu : RadRibbonForm
    {
        #region Gestione menu
        /// <summary>
        /// A new form instance is created on every click; OpenMdiChildren decides whether it is
        /// shown or an already open one is focused instead.
        /// </summary>
        private void btnConnessioneDB_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_ParametiConnessione FrmParamConn = new TelerikWinFormGriglie.Frm_ParametiConnessione();
            OpenMdiChildren(FrmParamConn);
        }

        private void btnFormFogli_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_FormatoFoglio frmFF = new TelerikWinFormGriglie.frm_FormatoFoglio();
            OpenMdiChildren(frmFF);
        }

        /// <summary>
        /// Opens the same form type as btnPersonalizzazioni_Click, so OpenMdiChildren treats a
        /// click on either button as a possible duplicate of the other.
        /// </summary>
        private void btnParametriPersonalizzati_Click(object sender, EventArgs e)
        {
			TelerikWinFormGriglie.FrmPersonalizzazioniParametri frmPP = new TelerikWinFormGriglie.FrmPersonalizzazioniParametri();
            OpenMdiChildren(frmPP);
        }

        private void btnCancellazioneFascicoliTemp_Click(object sender, EventArgs e)
        {

        }

        private void btnPuliziaCartelleArchiviazione_Click(object sender, EventArgs e)
        {

        }
        #endregion

        private void btnModuliMacchina_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_ModuliMacchina frm;
            // Shown modally outside the MDI area and disposed as soon as ShowDialog returns.
            frm = new TelerikWinFormGriglie.Frm_ModuliMacchina() { StartPosition = FormStartPosition.CenterScreen };
            frm.ShowDialog();
            frm.Dispose();
            // Runs only after the dialog has closed, so the ribbon is recomputed from module
            // enablement as it stands then; VisibilitaMenu may prompt and close this form when
            // neither ArchSostitutiva nor FATTEL is enabled.
            VisibilitaMenu();
        }

        private void btnOutlookImpostazioni_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmImpostazioniOutlook frmIO = new TelerikWinFormGriglie.frmImpostazioniOutlook();
            OpenMdiChildren(frmIO);
        }

        private void btnOutlookEmailPec_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ImpostazionePecMail frmPEC = new TelerikWinFormGriglie.frm_ImpostazionePecMail(true);
            OpenMdiChildren(frmPEC);
        }

        private void btnParametriArchSost_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ParametriArchiiviazioneSostitutiva frmParamAS = new TelerikWinFormGriglie.frm_ParametriArchiiviazioneSostitutiva();
            OpenMdiChildren(frmParamAS);
        }

        private void btnAccountMarcaTemporale_Click(object sender, EventArgs e)
        {
            // No MDI child is opened here: a ClsDigitalSign is built with this form and
            // ShowTsaAccounts is called on it directly.
            GestoreFramework.ClsDigitalSign DigSign = new GestoreFramework.ClsDigitalSign(this);
            DigSign.ShowTsaAccounts();
        }


        private void btnTipologieDocumento_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_TipologieDocumento FrmTipologieDocumento = new TelerikWinFormGriglie.frm_TipologieDocumento();
            OpenMdiChildren(FrmTipologieDocumento);
        }

        private void btnClassiRaggruppamento_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ClassiRaggruppamento FrmClassiRaggruppamento = new TelerikWinFormGriglie.frm_ClassiRaggruppamento();
            OpenMdiChildren(FrmClassiRaggruppamento);
        }

        private void btnGestDitteImprontaInformatica_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_DitteImprontaInformatica FrmImpronta = new TelerikWinFormGriglie.frm_DitteImprontaInformatica();
            OpenMdiChildren(FrmImpronta);
        }

        private void btnGestDelegatiConservazione_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_delegatiConservazione FrmGestDelegCons = new TelerikWinFormGriglie.frm_delegatiConservazione();
            OpenMdiChildren(FrmGestDelegCons);
        }

        private void btnVisualizzaVerificatore_Click(object sender, EventArgs e)
        {
            // The button that leads here is shown by VisibilitaMenu only with the
            // VerificaConservazione module and an IsAmministratore or IsUtenteConservatore user.
            TelerikWinFormGriglie.frm_VisibilitaVerificatore FrmVerificatore = new TelerikWinFormGriglie.frm_VisibilitaVerificatore();
            OpenMdiChildren(FrmVerificatore);
        }

        private void btnLotti_Click(object sender, EventArgs e)
        {
            string erroreOut = "";
            // The out parameter carries the reason text, which is appended to the information
            // message; in that case frm_lotti is never created.
            if (!GestoreFramework.ClsASLottiTestata.IsUtenteAbilitatoLotti(out erroreOut))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "MDI", " Attenzione non è possibile ulizzare la gestione dei lotti. " + erroreOut, Utility.ClsStrutture.enumTipoErrore.information);
                return;
            }

            TelerikWinFormGriglie.frm_lotti FrmLotti = new TelerikWinFormGriglie.frm_lotti();
            OpenMdiChildren(FrmLotti);
        }

        private void btnAssocDitte_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaDitte FrmAssDitt = new TelerikWinFormGriglie.frm_AssociaDitte();
            OpenMdiChildren(FrmAssDitt);
        }

        private void btnAssocUtenti_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaUtenti FrmAssUtenti = new TelerikWinFormGriglie.frm_AssociaUtenti();
            OpenMdiChildren(FrmAssUtenti);
        }

        private void btnAssocTabBaseTabGest_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaTabelleBase form = new TelerikWinFormGriglie.frm_AssociaTabelleBase();
            OpenMdiChildren(form);
        }

        private void btnAssocOggettiCategorie_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaCategorieLink FrmLinkCatTipi = new TelerikWinFormGriglie.frm_AssociaCategorieLink();
            OpenMdiChildren(FrmLinkCatTipi);
        }

        private void btnConnDBgest_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_ConnessioneGestionale FrmConnGest = new TelerikWinFormGriglie.Frm_ConnessioneGestionale();
            OpenMdiChildren(FrmConnGest);
        }

        private void btnGestTipiDocumenti_Click(object sender, EventArgs e)
        {
        }

        private void btnGestOggetti_Click(object sender, EventArgs e)
        {
        }

        private void btnAssOggettiCategorie_Click(object sender, EventArgs e)
        {
        }

        private void btnMapCategorieTagXML_Click(object sender, EventArgs e)
        {
        }

        private void RbnTabEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void RbnTabInfo_Click(object sender, EventArgs e)
        {
            InfoProdottoBF.Frm_Info FrmInfo = new InfoProdottoBF.Frm_Info();
            OpenMdiChildren(FrmInfo);
        }

        private void radbtnImpostazioni_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AsCategorieLotti FrmAsCatLot = new TelerikWinFormGriglie.frm_AsCategorieLotti();
            OpenMdiChildren(FrmAsCatLot);
        }

        private void btnNotifiche_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmCampiNotifiche form = new TelerikWinFormGriglie.frmCampiNotifiche();
            OpenMdiChildren(form);
        }

        private void btnRicercaEstesa_Click_1(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmRicercaEstesa form = new TelerikWinFormGriglie.frmRicercaEstesa();
            OpenMdiChildren(form);
        }

		private void btnFE_DataEntry_Click(object sender, EventArgs e)
		{
            TelerikWinFormGriglie.frm_FE_DataEntry form = new TelerikWinFormGriglie.frm_FE_DataEntry();
            OpenMdiChildren(form);
        }

		private void btnFE_SoggettoEmittente_Click(object sender, EventArgs e)
		{
            TelerikWinFormGriglie.frm_FE_SoggettiEmittenti form = new TelerikWinFormGriglie.frm_FE_SoggettiEmittenti();
            OpenMdiChildren(form);
        }

		private void btnFE_SyncPec_Click(object sender, EventArgs e)
		{
			TelerikWinFormGriglie.FormSyncPec form = new TelerikWinFormGriglie.FormSyncPec();
            OpenMdiChildren(form);
        }

		private void btnFE_GestDitteImprontaInformatica_Click(object sender, EventArgs e)
        {
            // Any exception thrown while building or opening the form is caught and dropped, so a
            // failure shows neither a window nor a message.
            try
            {
                TelerikWinFormGriglie.frm_DitteImprontaInformatica FrmImpronta = new TelerikWinFormGriglie.frm_DitteImprontaInformatica();
                OpenMdiChildren(FrmImpronta);
            }
            catch
            {

            }
        }

        private void btnConsolle_Click(object sender, EventArgs e)
        {
            // As above, exceptions are caught and dropped without a message.
            try
            {
                TelerikWinFormGriglie.frm_FE_Consolle frm = new TelerikWinFormGriglie.frm_FE_Consolle();
                OpenMdiChildren(frm);
            }
            catch
            {

            }
        }

        /// <summary>
        /// The sender is cast to RadButtonElement, so a sender of any other type makes the cast
        /// throw. Every element in ListaBtn is reset to a transparent fill first and the pressed
        /// one is painted orange afterwards, so among the ListaBtn buttons only the last one
        /// pressed keeps the orange fill.
        /// </summary>
        public void btn_MouseDown(System.Object sender, System.Windows.Forms.MouseEventArgs e) 
        {
            RadButtonElement btn = (RadButtonElement)sender;

            foreach (RadButtonElement bt in ListaBtn)
            {
                bt.ButtonFillElement.BackColor = System.Drawing.Color.Transparent;
            }
            
            btn.ButtonFillElement.BackColor = System.Drawing.Color.Orange;
        }

		private void btnWF_Modelli_Click_1(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_ModGestione frm = new TelerikWinFormGriglie.FrmWF_ModGestione();
            OpenMdiChildren(frm);
        }

        private void rbnTabWorkFlow_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            // Gives the WorkFlow tab the 'over' background and every other tab returned by
            // GetListaRibbonTab the 'out' background.
            ImpostaMouseOver(rbnTabWorkFlow, GetListaRibbonTab());
        }

        private void btnWF_Task_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_TaskGestione frm = new TelerikWinFormGriglie.FrmWF_TaskGestione();
            OpenMdiChildren(frm);
        }

        private void radMenuWFConsolle_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_Consolle frm = new TelerikWinFormGriglie.FrmWF_Consolle();
            OpenMdiChildren(frm);
        }

        private void rbnTabFatturaElettronica_Click(object sender, EventArgs e)
        {

        }

        private void btnAssociaTabBaseOggetti_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_TabelleBaseOggetti form = new TelerikWinFormGriglie.frm_TabelleBaseOggetti();
            OpenMdiChildren(form);
        }

        private void btnPersonalizzazioni_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmPersonalizzazioniParametri FrmPP = new TelerikWinFormGriglie.FrmPersonalizzazioniParametri();
            OpenMdiChildren(FrmPP);
        }

        private void btnNomeFascicoli_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmNomeFascicolo FrmNomeFascicoli = new TelerikWinFormGriglie.frmNomeFascicolo();
            OpenMdiChildren(FrmNomeFascicoli);

        }

		private void btnWFEmail_Click(object sender, EventArgs e)
		{
			TelerikWinFormGriglie.FrmWF_Email FrmWEmail = new TelerikWinFormGriglie.FrmWF_Email();
            OpenMdiChildren(FrmWEmail);
        }

        /// <summary>
        /// Apertura maschera storico.
        /// </summary>
        private void btnNavigazioneStorico_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmImpostaNavigazione frm = new TelerikWinFormGriglie.frmImpostaNavigazione();
            OpenMdiChildren(frm);
        }

        /// <summary>
        /// Apertura maschera numeratori del protocollo
        /// </summary>
        private void btnNumeratoriProtocollo_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmProtocollo frm = new TelerikWinFormGriglie.frmProtocollo();
            OpenMdiChildren(frm);
        }

        /// <summary>
        /// Apertura maschera parametrizzazione GDPR.
        /// </summary>
        private void btnImpostazioniGDPR_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ImpostazioniGDPR frm = new TelerikWinFormGriglie.frm_ImpostazioniGDPR();
            OpenMdiChildren(frm);
        }

        /// <summary>
        /// Apertura maschera di ricera log soggetti.
        /// </summary>
        private void btnLogGDPR_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_RicercaLog frm = new TelerikWinFormGriglie.frm_RicercaLog();
            OpenMdiChildren(frm);
        }
		#region Metodi
		/// <summary>
		/// Guard against duplicate MDI children. An open child matches when its runtime type equals
		/// the new form's type and its Tag is the same. Tag is compared with object ==, that is by
		/// reference: untagged forms match each other through null, and viewers tagged with the
		/// same string literal match because literals are interned. On the first match the user is
		/// asked: Yes focuses that child and returns without showing the new form, while any other
		/// answer ends the search and the new form opens as an extra instance.
		/// </summary>
		private void OpenMdiChildren(RadForm form)
        {
            foreach (RadForm f in this.MdiChildren)
            {
                if (f.GetType() == form.GetType() && f.Tag == form.Tag)
                {
					// DialogResult.Yes is cast to DialogResultBF, so the two enums are compared by
					// their numeric values.
					if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.ApriMaschera) == (ClsGestioneMessaggi.DialogResultBF)System.Windows.Forms.DialogResult.Yes)
					{
						f.Focus();

						return;
                    }
                    else
                    {
                        break;
                    }
                }
            }
            // Reached when no open child matched or the user declined to switch; the new form is
            // centred, given normal size and parented to this MDI container before Show.
            form.StartPosition = FormStartPosition.CenterScreen;
            form.WindowState = FormWindowState.Normal;
            form.MdiParent = this;
            form.Show();
        }

        #endregion

        private void btnPdD_Click_1(object sender, EventArgs e)
        {
            string erroreOut = "";
            // Access requires IsUtenteConservatore or IsUtenteVerificatore. Because of &&, the
            // verifier check runs only for users who fail the conservator check, and its erroreOut
            // text is not used in the message.
            if ((!GestoreFramework.ClsASLottiTestata.IsUtenteConservatore()) && (!GestoreFramework.ClsASLottiTestata.IsUtenteVerificatore(out erroreOut)))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "MDI", " Attenzione non è possibile ulizzare la visualizzazione pacchetti di distribuzione. ", Utility.ClsStrutture.enumTipoErrore.information);
                return;
            }

            TelerikWinFormGriglie.frmPacchettoDistribuzione FrmPdD = new TelerikWinFormGriglie.frmPacchettoDistribuzione();
            OpenMdiChildren(FrmPdD);
        }

        /// <summary>
        /// Disposes the designer components container, when there is one, before the base
        /// RadRibbonForm cleanup; when disposing is false only the base runs.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }

            base.Dispose(disposing);
        }
    }
}
