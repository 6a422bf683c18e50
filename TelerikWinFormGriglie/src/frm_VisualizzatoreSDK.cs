/*
 * Sets the enabled and visible state of the viewer form's toolbar controls from how the form was
 * opened (extended search, folders, SDK or normal consultation), from the edit flag bInModifica
 * and from the current document docCorrente. AbilitazionePulsanti works in layers: it first resets
 * defaults, then applies one branch per opening mode, then applies shared rules, computer module
 * permissions, electronic invoice and archived document rules, and finally
 * VisualizzaPulsantifromDuplica, which locks the command bars when the form was opened for
 * duplication. Every layer overwrites properties set by the earlier ones, so the order of the
 * assignments decides the final state. The extended search branch returns early and skips all of
 * the later layers.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using UtilityInterfaccia;
using Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : TelerikBase
    {
        #region AbilitazionePulsanti

        /// <summary>
        /// Recomputes every toolbar state from the form flags CallByRicercaEstesa, CallByFascicoli,
        /// SDK, bInModifica and bCallByDuplica, from docCorrente and from docFatturaElettronicaXml.
        /// When bViewInfo is true, it calls VisualizzaInfoFile once the states are set.
        /// </summary>
        private void AbilitazionePulsanti(bool bViewInfo)
        {
            // These are the defaults applied before any branch. A control that the chosen branch
            // does not touch keeps the value set here. Signing, export all, file all, delete all,
            // attribute update and duplicate all start disabled.
            btnOpen.Enabled = true;
            btnSfogliaFile.Enabled = true;
            txtRicerca.Enabled = true;
            // The two icon setups run again at the end of the method, but the extended search
            // branch returns before that point, so for that branch these are the only calls.
            ImpostaIconaStatoEstrazione();
            ImpostaIconaSalvaInteraCartella();
            this.btnValorizzaAttributi_FE.Visible = false; // disabilito di def il btn quando arriva dalla ricerca o da altri viewer
            this.btnfiltraStessaEmail.Visible= false; //disabilito def
            btnFirmaDigitalmenteFileCorrente.Enabled = false;
            btnFirmaDigitFileFiltrati.Enabled = false;
            btnCancellaFileFirmato.Enabled = false;
            btnExportAll.Enabled = false;
            btnFascicolaAll.Enabled = false;
            btnEliminaTutti.Enabled = false;
            btnAggiornaAttributi.Enabled = false;
            btnDuplica.Enabled = false;
            // In the extended search branch the method returns before the lot defaults, the
            // Lettura and Firma module checks, the electronic invoice and archived document rules,
            // the duplication lock and the final icon refresh. None of those rules apply when the
            // form is opened from extended search.
            if (CallByRicercaEstesa)
            {
                this.pnlIntestazione.Text = GetLabelRicerca();
                btnAnnullaFiltri.Enabled = false;
                btnFiltraCategorie.Enabled = false;
                txtFiltroCategorie.Enabled = false;
                btnInserimento.Enabled = false;
                btnRicercaModifica.Enabled = false;
                btnFirmaDigitalmenteFileCorrente.Enabled = false;
                btnFirmaDigitFileFiltrati.Enabled = false;
                btnCancellaFileFirmato.Enabled = false;

                // In edit mode the file loading controls (open, search text, browse, reload) are
                // switched on and the filter and lot controls off. The else branch applies the
                // opposite set and also enables signing.
                if (bInModifica)
                {
                    btnAnnulla.Enabled = true;
                    btnElimina.Enabled = false;
                    chkMantieniFile.Visible = true;
                    btnSalva.Enabled = true;
                    chkMantieniFile.Visible = true;
                    btnOpen.Enabled = true;
                    txtRicerca.Enabled = true;
                    btnSfogliaFile.Enabled = true;
                    btnEntraInModifica.Enabled = false;
                    btnFiltraDocumenti.Enabled = false;
                    btnAssociaFileCorrenteaLotto.Enabled = false;
                    btnAssociaFileFiltratiALotto.Enabled = false;
                    btnRimuoviFileDaLotto.Enabled = false;
                    btnRicaricaFiles.Enabled = true;
                    btnAnnullaFiltri.Enabled = false;
                }
                else
                {
                    btnAnnulla.Enabled = false;
                    btnElimina.Enabled = true;
                    btnEliminaTutti.Enabled = true;
                    chkMantieniFile.Visible = false;
                    btnSalva.Enabled = false;
                    chkMantieniFile.Visible = false;
                    btnOpen.Enabled = false;
                    txtRicerca.Enabled = false;
                    btnSfogliaFile.Enabled = false;
                    btnEntraInModifica.Enabled = true;
                    btnFiltraDocumenti.Enabled = true;
                    btnAnnullaFiltri.Enabled = true;
                    btnRicaricaFiles.Enabled = false;
                    btnAssociaFileCorrenteaLotto.Enabled = true;
                    btnAssociaFileFiltratiALotto.Enabled = true;
                    btnRimuoviFileDaLotto.Enabled = true;
                    btnFirmaDigitalmenteFileCorrente.Enabled = true;
                    btnFirmaDigitFileFiltrati.Enabled = true;
                    btnCancellaFileFirmato.Enabled = true;
                }
                
                // SetProtocollo runs before the document-dependent rules. In the other paths it
                // runs near the end of the method.
                SetProtocollo();
                // Se sono abilitato comunque a fascicolare
                if(docCorrente != null)
                {
                    btnFascicola.Enabled = true;
                    btnAssociazioneMultipla.Enabled = true;
                    btnFascicolaAll.Enabled = true;
                    btnExportAll.Enabled = true;

                    btnCancellaFileFirmato.Enabled = docCorrente.IsFirmato && !docCorrente.IsXmlFirmato;

                }
                else
                {
                    btnFirmaDigitalmenteFileCorrente.Enabled = false;
                    btnFirmaDigitFileFiltrati.Enabled = false;
                    btnFascicola.Enabled = false;
                    btnAssociazioneMultipla.Enabled = false;
                    btnCancellaFileFirmato.Enabled = false;
                }
                btnInfoMultifile.Visible = false;
                lblFascicoli.Visible = false;

                // This branch returns right after this point, so this is its only call to
                // VisualizzaInfoFile.
                if (bViewInfo)
                {
                    VisualizzaInfoFile();
                }

                return;
            }


            // The summary button is shown on every path that reaches this point. The only place it
            // is hidden again is the new document case in edit mode.
            this.btnRiepilogo.Visible = true;

            // In folder mode the remove-from-folder button is shown and enabled. Most entry,
            // search and filter controls end up disabled whatever bInModifica is, and only
            // btnSalva follows the edit flag.
            if (CallByFascicoli)
            {
                btnTogliDaFascicolo.Enabled = true;
                btnTogliDaFascicolo.Visibility = ElementVisibility.Visible;
                btnRicercaModifica.Enabled = false;
                btnElimina.Enabled = true;
                btnEntraInModifica.Enabled = true;
                btnSalva.Enabled = false;
                if (bInModifica)
                {
                    btnSalva.Enabled = true;
                }
                else
                {
                    btnRicercaModifica.Enabled = true;
                }

                btnRicercaModifica.Enabled = false;
                btnInserimento.Enabled = false;
                btnFiltraDocumenti.Enabled = false;
                btnAnnullaFiltri.Enabled = false;
                btnAnnulla.Enabled = false;
                this.pnlIntestazione.Text = GetLabelRicerca();
                btnFascicola.Enabled = false;
                btnAssociazioneMultipla.Enabled = false;
                chkMantieniFile.Visible = false;
                btnOpen.Enabled = false;
                txtRicerca.Enabled = false;
                btnSfogliaFile.Enabled = false;
                btnRicaricaFiles.Enabled = false;
                btnFiltraDocumenti.Enabled = false;
                btnAnnullaFiltri.Enabled = false;

                txtFiltroCategorie.Enabled = false;
                btnFiltraCategorie.Enabled = false;
                // A null SelectedValue or a SelectedIndex of -1 means no category is chosen in
                // cmbCambiaCategoria. In that case the document and category filter controls are
                // set off.
                if ((cmbCambiaCategoria.SelectedValue == null) || (cmbCambiaCategoria.SelectedIndex == -1))
                {
                    btnFiltraDocumenti.Enabled = false;
                    btnAnnullaFiltri.Enabled = false;
                    txtFiltroCategorie.Enabled = false;
                    btnFiltraCategorie.Enabled = false;
                }
                btnRicercaModifica.Enabled = false;
                btnInserimento.Enabled = false;

                // With a current document in folder mode, signing is enabled. Cancelling the
                // signed file again needs IsFirmato true and IsXmlFirmato false.
                if (docCorrente != null)
                {
                    btnFirmaDigitalmenteFileCorrente.Enabled = true;
                    btnFirmaDigitFileFiltrati.Enabled = true;

                    if (docCorrente.IsFirmato && !docCorrente.IsXmlFirmato)
                        btnCancellaFileFirmato.Enabled = true;

                }
            }
            else
            {
                // Outside folder mode, the remove-from-folder button is hidden through
                // ElementVisibility.Hidden as well as disabled.
                btnTogliDaFascicolo.Enabled = false;
                btnTogliDaFascicolo.Visibility = ElementVisibility.Hidden;
                // In the SDK branch the file loading controls and document filtering are enabled
                // and the category filter is off. The current document then picks one of three
                // cases: new, in edit, or read only.
                if (this.SDK)
                {

                    this.pnlIntestazione.Text = GetLabelRicerca();
                    btnEntraInModifica.Enabled = true;
                    btnSalva.Enabled = false;
                    btnAnnulla.Enabled = false;
                    btnElimina.Enabled = true;
                    btnFascicola.Enabled = false;
                    btnAssociazioneMultipla.Enabled = false;
                    btnFascicolaAll.Enabled = true;
                    btnExportAll.Enabled = true;
                    chkMantieniFile.Visible = true;
                    btnOpen.Enabled = true;
                    txtRicerca.Enabled = true;
                    btnSfogliaFile.Enabled = true;
                    btnRicaricaFiles.Enabled = false;


                    this.txtFiltroCategorie.Enabled = false;
                    this.btnFiltraCategorie.Enabled = false;

                    btnFiltraDocumenti.Enabled = true;
                    if (docCorrente != null)
                    {                        
                         //Se è un inserimento
                        if (docCorrente.IdDocumento == 0)
                        {
                            this.pnlIntestazione.Text = GetLabelRicerca();
                            this.chkMantieniFile.Visible = true;
                            this.btnOpen.Enabled = true;
                            this.btnRicaricaFiles.Enabled = true;
                            this.txtFiltroCategorie.Enabled = false;
                            this.btnFiltraCategorie.Enabled = false;
                            this.btnSalva.Enabled = true;
                            this.btnAnnulla.Enabled = true;
                            this.btnEntraInModifica.Enabled = false;
                            this.btnElimina.Enabled = false;

                        }
                        else if (bInModifica)
                        {
                            btnSalva.Enabled = true;
                            btnAnnulla.Enabled = true;
                            btnElimina.Enabled = false;
                        }
                        else
                        {
                            // In a saved document that is not being edited, signing is enabled.
                            // Cancelling the signed file follows the same IsFirmato and not
                            // IsXmlFirmato rule used elsewhere.
                            btnFirmaDigitalmenteFileCorrente.Enabled = true;
                            btnFirmaDigitFileFiltrati.Enabled = true;

                            if (docCorrente.IsFirmato && !docCorrente.IsXmlFirmato)
                                btnCancellaFileFirmato.Enabled = true;
                        }
                    }
                }
                else if (!bInModifica)//Maschera in consultazione
                {
                    btnEliminaTutti.Enabled = true;

                    if (docCorrente != null)
                    {
                        btnFascicolaAll.Enabled = true;
                        btnExportAll.Enabled = true;
                        btnFirmaDigitalmenteFileCorrente.Enabled = true;
                        btnFirmaDigitFileFiltrati.Enabled = true;

                        if (docCorrente.IsFirmato && !docCorrente.IsXmlFirmato)
                            btnCancellaFileFirmato.Enabled = true;
                    }
                    btnInfoMultifile.Visible = false;
                    lblFascicoli.Visible = false;
                    btnAggiornaAttributi.Enabled = true;
                    btnRicercaModifica.Enabled = false;
                    btnInserimento.Enabled = true;
                    btnFiltraDocumenti.Enabled = true;
                    btnAnnullaFiltri.Enabled = true;
                    //Se non ci sono risultati nella ricerca
                    btnSalva.Enabled = false;
                    btnAnnulla.Enabled = false;
                    this.pnlIntestazione.Text = GetLabelRicerca();
                    btnFascicola.Enabled = false;
                    btnAssociazioneMultipla.Enabled = false;
                    chkMantieniFile.Visible = false;
                    btnOpen.Enabled = false;
                    txtRicerca.Enabled = false;
                    btnSfogliaFile.Enabled = false;
                    btnRicaricaFiles.Enabled = false;
                    //Se ci sono risultati nella ricerca
                    btnFiltraDocumenti.Enabled = true;
                    btnAnnullaFiltri.Enabled = true;
                    btnElimina.Enabled = true;
                    btnEntraInModifica.Enabled = true;
                    this.txtFiltroCategorie.Enabled = true;
                    this.btnFiltraCategorie.Enabled = true;

                    // With SelectedIndex -1, document filtering and filter reset end disabled. The
                    // category filter text and button are enabled again right after, so they stay
                    // usable.
                    if ((cmbCambiaCategoria.SelectedValue == null) || (cmbCambiaCategoria.SelectedIndex == -1))
                    {
                        btnFiltraDocumenti.Enabled = false;
                        btnAnnullaFiltri.Enabled = false;
                    }

                    this.txtFiltroCategorie.Enabled = true;
                    this.btnFiltraCategorie.Enabled = true;

                    btnRicercaModifica.Enabled = false;
                    btnInserimento.Enabled = true;
                }

                else     // In Modifica
                {
                    // In the edit branch the header reads "MODIFICA". Save, Cancel, filing and
                    // file loading are enabled, and filters, enter-edit and delete are disabled.
                    this.txtFiltroCategorie.Enabled = false;
                    this.btnFiltraCategorie.Enabled = false;

                    btnSalva.Enabled = true;
                    btnAnnulla.Enabled = true;
                    btnEntraInModifica.Enabled = false;
                    btnElimina.Enabled = false;
                    btnFiltraDocumenti.Enabled = false;
                    btnAnnullaFiltri.Enabled = false;
                    btnFascicola.Enabled = true;
                    btnAssociazioneMultipla.Enabled = true;

                    this.pnlIntestazione.Text = "MODIFICA";



                    chkMantieniFile.Visible = true;
                    btnOpen.Enabled = true;
                    txtRicerca.Enabled = true;
                    btnSfogliaFile.Enabled = true;
                    btnRicaricaFiles.Enabled = false;
                    btnRicaricaFiles.Enabled = true;

                    //Se è un inserimento
                    if (docCorrente != null && docCorrente.IdDocumento == 0)
                    {
                        // nascondo il button riepilogo che mi evidenzia il tipo
                        // di scelta in essere .. S/M/Q
                        this.btnRiepilogo.Visible = false;
                        this.pnlIntestazione.Text = "INSERIMENTO";
                        btnOpen.Enabled = true;
                        txtRicerca.Enabled = true;
                        btnSfogliaFile.Enabled = true;
                        btnEntraInModifica.Enabled = false;
                        btnRicercaModifica.Enabled = true;
                        btnInserimento.Enabled = false;
                    }



                }

            }


            // This layer is shared by all paths that did not return early. The lot buttons are
            // reset to off here and are turned on further down only outside edit mode.
            btnAssociaFileCorrenteaLotto.Enabled = false;
            btnAssociaFileFiltratiALotto.Enabled = false;
            btnRimuoviFileDaLotto.Enabled = false;

            // Filing and multiple association now depend only on whether docCorrente exists. This
            // overrides the branch settings, such as the folder and SDK branches that disabled
            // them.
            if (docCorrente != null)
            {
                btnFascicola.Enabled = true;
                btnAssociazioneMultipla.Enabled = true;
            }
            else
            {
                btnFascicola.Enabled = false;
                btnAssociazioneMultipla.Enabled = false;
            }

            // The multifile info button and the folders label end hidden on every path.
            lblFascicoli.Visible = false;
            btnInfoMultifile.Visible = false;
            // Outside edit mode the three lot buttons are enabled. The Lettura check and the
            // archived document rule below can still turn them off.
            if (!bInModifica)
            {
                btnAssociaFileCorrenteaLotto.Enabled = true;
                btnAssociaFileFiltratiALotto.Enabled = true;
                btnRimuoviFileDaLotto.Enabled = true;
                if (docCorrente != null && docCorrente.IdDocumento != null && !docCorrente.IsFirmato)
                    btnDuplica.Enabled = true;
                btnDuplica.Enabled = true;

            }

            // The viewer control's add and remove buttons follow the visibility of
            // chkMantieniFile, but only when Tag is not null and its upper-cased text is not
            // "DOC_REINDEX". Edit mode forces them visible further down.
            if (this.Tag != null && this.Tag.ToString().ToUpper() != "DOC_REINDEX")
                ucVisualizzatore.SetButtonAddRemoveVisibilita = chkMantieniFile.Visible;

            // When the computer is enabled for the Lettura module, editing, deleting, signing,
            // filing and lot actions are all disabled and export all is explicitly enabled.
            // Filters and duplicate are not touched by this block.
            ClsSecurity security = new ClsSecurity(this);
            if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Lettura))
            {
                btnAggiornaAttributi.Enabled = false;
                btnAnnulla.Enabled = false;
                btnAssociaFileCorrenteaLotto.Enabled = false;
                btnAssociaFileFiltratiALotto.Enabled = false;
                btnElimina.Enabled = false;
                btnEliminaTutti.Enabled = false;
                btnEntraInModifica.Enabled = false;
                btnExportAll.Enabled = true;
                btnFascicola.Enabled = false;
                btnAssociazioneMultipla.Enabled = false;
                btnFascicolaAll.Enabled = false;
                btnFirmaDigitalmenteFileCorrente.Enabled = false;
                btnFirmaDigitFileFiltrati.Enabled = false;
                btnCancellaFileFirmato.Enabled = false;
                btnInserimento.Enabled = false;
                btnRicaricaFiles.Enabled = false;
                btnRicercaModifica.Enabled = false;
                btnRimuoviFileDaLotto.Enabled = false;
                btnSalva.Enabled = false;
                btnTogliDaFascicolo.Enabled = false;
            }

            // Without the Firma module, the three signing controls are disabled whatever the
            // earlier layers set.
            if (!security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Firma))
            {
                btnFirmaDigitalmenteFileCorrente.Enabled = false;
                btnFirmaDigitFileFiltrati.Enabled = false;
                btnCancellaFileFirmato.Enabled = false;
            }

            // The electronic invoice info button starts hidden. It is shown only for documents
            // flagged IsFE, IsStoricizzato or IsPecFE_Passiva.
            btnIfoFileFE.Visible = false;
            if(docCorrente != null && docCorrente.IdDocumento != null)
            {

                // For these document types, attribute update is allowed. Cancel, filter reset,
                // signed-file cancel, delete, delete all and signing are disabled.
                if ((docCorrente.IsFE || docCorrente.IsStoricizzato || docCorrente.IsPecFE_Passiva))
                {
                    btnIfoFileFE.Visible = true;

                    btnAggiornaAttributi.Enabled = true;
                    btnAnnulla.Enabled = false;
                    btnAnnullaFiltri.Enabled = false;
                    btnCancellaFileFirmato.Enabled = false;
                    btnElimina.Enabled = false;
                    btnEliminaTutti.Enabled = false;
                    
                    // Enter-edit keeps its earlier state only when the document is a manual
                    // archive or its state is modifiable. Otherwise it is disabled.
                    if (!docCorrente.IsFE_Arc_Manuale && !docCorrente.IsFE_Stato_Modificabile) //se lo stato è modificabile permetto l'inserimento nell'entrata modifica
                        btnEntraInModifica.Enabled = false;
                    
                    // When not in edit mode, Save stays off until docFatturaElettronicaXml has
                    // been loaded.
                    if (docFatturaElettronicaXml==null && !bInModifica)
                        btnSalva.Enabled = false;//disabilito fino a quando non viene caricato un file xml di fattura

                    btnFirmaDigitalmenteFileCorrente.Enabled = false;
                    btnFirmaDigitFileFiltrati.Enabled = false;
                }

                // This runs after the electronic invoice block, so for an archived document delete
                // and delete all are re-enabled. For example, IsStoricizzato true first gets
                // btnElimina false in the block above and then true here. Attribute update, lot
                // and filing actions are turned off.
                if(docCorrente.IsStoricizzato)
                {
                    btnElimina.Enabled = true;
                    btnEliminaTutti.Enabled = true;
                    btnAggiornaAttributi.Enabled = false;
                    btnAssociaFileCorrenteaLotto.Enabled = false;
                    btnAssociaFileFiltratiALotto.Enabled = false;
                    btnFascicola.Enabled = false;
                    btnRimuoviFileDaLotto.Enabled = false;
                }
            }
            
            
            // In edit mode this overrides the Tag-based rule above and always shows the viewer's
            // add and remove buttons.
            if(bInModifica)
                ucVisualizzatore.SetButtonAddRemoveVisibilita = true;

            if (bViewInfo)
            {
                VisualizzaInfoFile();
            }

            // The icons and the protocol state are refreshed after the permission and document
            // rules have been applied.
            ImpostaIconaStatoEstrazione();
            ImpostaIconaSalvaInteraCartella();
            SetProtocollo();
            // The duplication lock runs after almost every other setting, so its disabling wins.
            // Only the attribute-valuation visibility and the signed document file lock below come
            // after it.
            this.VisualizzaPulsantifromDuplica();


            this.btnValorizzaAttributi_FE.Visible = false; // disabilito di def il btn quando arriva dalla ricerca o da altri viewer
            // The attribute-valuation button is shown only in edit mode, for a current document
            // whose IdCategoria is not null.
            if (bInModifica && docCorrente != null && docCorrente.IdCategoria!=null)
            {
                this.btnValorizzaAttributi_FE.Visible = true;
            }

            // When a signed document is being edited, open, browse and the search text are
            // disabled, so no other file can be loaded through them.
            if(bInModifica && docCorrente != null && docCorrente.IsFirmato)
            {
                this.btnOpen.Enabled = false;
                this.btnSfogliaFile.Enabled = false;
                this.txtRicerca.Enabled= false;
            }
            
        }
        #endregion

        #region Utility
        /// <summary>
        /// When bCallByDuplica is set, this disables every item in the four command bars. It then
        /// sets the lot and remove-from-folder buttons off explicitly and enables only Save. It
        /// runs near the end of AbilitazionePulsanti, so later layers do not undo it.
        /// </summary>
        private void VisualizzaPulsantifromDuplica()
        {
            if (bCallByDuplica)
            {
                foreach (RadCommandBarBaseItem item in this.cmdBarPrincipale.Items)
                {
                    item.Enabled = false;

                }

                foreach (RadCommandBarBaseItem item in this.cmdBarSecondaria.Items)
                {
                    item.Enabled = false;

                }

                foreach (RadCommandBarBaseItem item in this.cmdBarTerza.Items)
                {
                    item.Enabled = false;

                }
                foreach (RadCommandBarBaseItem item in this.cmdBarCheckInOut.Items)
                {
                    item.Enabled = false;

                }

                btnAssociaFileFiltratiALotto.Enabled = false;
                btnRimuoviFileDaLotto.Enabled = false;
                btnAssociaFileCorrenteaLotto.Enabled = false;
                btnTogliDaFascicolo.Enabled = false;
                // Save is re-enabled after the loops, so it is the only command bar item that this
                // method leaves enabled.
                btnSalva.Enabled = true;

            }
        }
        #endregion
    }
}
