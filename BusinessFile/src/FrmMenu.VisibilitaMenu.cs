/*
 * Decides which ribbon tabs, groups and buttons of the main menu are shown. The inputs are module
 * flags from ClsSecurity, modules on the licence, the user flags IsAmministratore,
 * IsUtenteConservatore and IsUtenteVerificatore, a per-company parameter and the program type.
 * VisibilitaMenu may close the whole form when neither ArchSostitutiva nor FATTEL is enabled, and
 * gives verifier users a reduced ribbon through VisibilitaVerificatore. Otherwise it selects the
 * main tab and reorders the tabs so that Hidden ones go last. Later assignments override earlier
 * ones, so their order matters. The tab MouseDown handlers share ImpostaMouseOver and
 * GetListaRibbonTab for highlighting, and the Application Button handlers open their forms through
 * OpenMdiChildren.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Utility;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Localization;

namespace BusinessFile
{
    public partial class FrmMenu : RadRibbonForm
    {
        #region Menus

        /// <summary>
        /// Recomputes the whole visibility state on each call and is also re-run after the
        /// machine-modules dialog. Enablement flags come from
        /// objSecurity.IsComputerAbilitatoModulo, while the protocol and GDPR groups use
        /// IsModuloPresenteSuLic. The method returns early, without touching the tab order, when it
        /// closes the form or the user is a verifier.
        /// </summary>
        public void VisibilitaMenu()
        {

            string NomeMetodo = "VisibilitaMenu";
            // Identifier passed to the error messages below: the class name joined to the method
            // name by GetChiamante.
            string uniqueid = GetChiamante(NomeClasse, NomeMetodo);

            // A new ClsSecurity replaces the objSecurity field on every call, with this form set
            // as senderPerGestore.
            objSecurity = new ClsSecurity(this);
            objSecurity.senderPerGestore = this;

            bool moduloAbilitatoFE = false;
            bool moduloAbilitatoSA = false;
            bool moduloAbilitatoINT = false;
            bool moduloAbilitatoCONS = false;
            bool moduloIntegrazioneGestionaleProtocollo = false;
            bool moduloIntegrazioneGestionaleCommesse = false;
            bool moduloIntegrazioneXML = false;
            bool EsporaDocumenti = false;
            string strMessaggio = "";      

            try
            {
                moduloAbilitatoSA = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.ArchSostitutiva);
                
                EsporaDocumenti = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.EsportaDocumenti);
                moduloAbilitatoFE = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FATTEL);
                moduloAbilitatoINT = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Integrazione);

                // Neither ArchSostitutiva nor FATTEL is enabled. An IsAmministratore user is asked
                // whether to enable modules through Frm_ModuliMacchina, and answering No closes
                // the menu form. Any other user gets a critical error and the form is closed.
                if (!(moduloAbilitatoSA || moduloAbilitatoFE))
                {
                    if (ClsFramework.IsAmministratore)
                    {
                        if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.Messaggio_Informazione_Installazia_Modulo, null) == ClsGestioneMessaggi.DialogResultBF.No)
                        {
                            Close();
                            return;
                        }

                        TelerikWinFormGriglie.Frm_ModuliMacchina frmModuliMacchina = new TelerikWinFormGriglie.Frm_ModuliMacchina();
                        frmModuliMacchina.ShowDialog();
                        frmModuliMacchina.Dispose();

                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, uniqueid, clsErrori.enumTipoErrore.ModuloNonAbilitato, ClsStrutture.enumTipoErrore.Critico);
                        Close();
                        return;
                    }

                    // Both flags are read again after the dialog, because the dialog may have
                    // changed them; if both are still off, a critical error is shown and the form
                    // is closed.
                    moduloAbilitatoSA = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.ArchSostitutiva);
                    moduloAbilitatoFE = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FATTEL);

                    if (!(moduloAbilitatoSA | moduloAbilitatoFE))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, uniqueid, clsErrori.enumTipoErrore.ModuloNonAbilitato_Installatore_SA_FE, ClsStrutture.enumTipoErrore.Critico);
                        Close();
                        return;
                    }
                }

                moduloIntegrazioneGestionaleProtocollo = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneGestionaleProtocollo);
                // The commesse flag is true when either IntegrazioneGestionaleCommesse or
                // IntegrazioneGestionaleMagazzino is enabled.
                moduloIntegrazioneGestionaleCommesse = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneGestionaleCommesse) || objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneGestionaleMagazzino);
                moduloIntegrazioneXML = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneXML);
                moduloAbilitatoCONS = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.VerificaConservazione);

                // ArchSostitutiva takes precedence: it forces Integrazione, the gestionale and XML
                // integrations and VerificaConservazione off, so every element driven by those
                // flags below ends hidden. Example: with both ArchSostitutiva and Integrazione
                // enabled, btnBarcode ends Hidden.
                if (moduloAbilitatoSA)
                {
                    moduloAbilitatoINT = false;
                    moduloIntegrazioneGestionaleProtocollo = false;
                    moduloIntegrazioneXML = false;
                    moduloIntegrazioneGestionaleCommesse = false;
                    moduloAbilitatoCONS = false;
                }

                // The Utility group starts Collapsed; the branch below for non-administrators or
                // ArchSostitutiva switches it to Hidden.
                rbnBarGroupUtility.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                btnBarcode.Visibility = (moduloAbilitatoINT ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Hidden);
                // This tab follows the commesse flag here; for verifier users it is forced visible
                // again near the end.
                rbnTabArchSostitutivaFirmaDigitale.Visibility = (moduloIntegrazioneGestionaleCommesse ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Hidden);
                btnVisualizzaVerificatore.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                // The verifier button needs the VerificaConservazione flag and a user who is
                // IsAmministratore or IsUtenteConservatore; otherwise it stays Hidden.
                if (ClsFramework.IsAmministratore || ClsASLottiTestata.IsUtenteConservatore())
                {
                    btnVisualizzaVerificatore.Visibility =  (moduloAbilitatoCONS ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Hidden);
                }
                rbnTabIntegrazioneGestionale.Visibility = (moduloIntegrazioneGestionaleProtocollo ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Hidden);
                rbnTabFatturaElettronica.Visibility = (moduloAbilitatoFE ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Hidden);

                // FE_VisualizzaMenuConsolle is read for the current company and login. When the
                // lookup succeeds, a trimmed value equal to "n" in any case hides btnConsolle, and
                // any other value leaves the button as it is. When the lookup fails and val is
                // blank, btnConsolle is hidden only if the commesse flag is set. Example: a stored
                // " N " hides the button.
                if (moduloAbilitatoFE)
                {
                    // verifica se visualizzare le funzionalità presso il consolle
                    string val = "";
                    if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_VisualizzaMenuConsolle, ClsFramework.CodiceDitta, ClsFramework.Login, out val))
                    {
                        if (val.Trim().ToLower() == "n".ToLower())
                        {
                            btnConsolle.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                        }
                    }
                    else if (val.Trim().Trim() == "")
                    {
                        if (moduloIntegrazioneGestionaleCommesse)
                        {
                            btnConsolle.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                        }
                    }
                }

                

                rbnTabIntegrazioneXML.Visibility = (moduloIntegrazioneXML ? Telerik.WinControls.ElementVisibility.Hidden : Telerik.WinControls.ElementVisibility.Hidden); // La gestione è stata predisposta ma al momento non visibile in menù in attesa di sviluppi.
                // This assignment replaces the protocol-based value given to the same tab above,
                // so the tab ends Hidden whatever the flags are.
                rbnTabIntegrazioneGestionale.Visibility = (moduloIntegrazioneGestionaleCommesse ? Telerik.WinControls.ElementVisibility.Hidden : Telerik.WinControls.ElementVisibility.Hidden);  // La gestione è stata predisposta ma al momento non visibile in menù in attesa di sviluppi.

                // The WorkFlow tab follows its module for every user, but its three buttons and
                // the Outlook bar start Hidden and are re-shown below only for IsAmministratore
                // users.
                bool moduloDocWorkFlowAbilitato = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.WorkFlow);

                rbnTabWorkFlow.Visibility = (moduloDocWorkFlowAbilitato ? Telerik.WinControls.ElementVisibility.Visible : Telerik.WinControls.ElementVisibility.Hidden);
                btnWF_Modelli.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                btnWF_Task.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                btnWFEmail.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                rbnBarOutlook.Visibility = Telerik.WinControls.ElementVisibility.Hidden;

                rbnBarGroupProtocollo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                // This second ClsSecurity is used only for licence checks. The protocol group
                // needs IntegrazioneProtocollo on the licence and
                // ClsUtenti.IsUtenteAbilitatoProtocollo; the GDPR group needs Gdpr on the licence
                // and IsAmministratore.
                ClsSecurity objSecurityLicenza = new ClsSecurity(this);
                if (objSecurityLicenza.IsModuloPresenteSuLic(ClsStrutture.enumModuli.IntegrazioneProtocollo) && ClsUtenti.IsUtenteAbilitatoProtocollo())
                {
                    rbnBarGroupProtocollo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

                rbnBarGrouGDPR.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                if (objSecurityLicenza.IsModuloPresenteSuLic(ClsStrutture.enumModuli.Gdpr) && ClsFramework.IsAmministratore)
                {
                    rbnBarGrouGDPR.Visibility = Telerik.WinControls.ElementVisibility.Visible;

                }

                if ((ClsFramework.IsAmministratore) & (moduloDocWorkFlowAbilitato))
                {
                    btnWF_Modelli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    btnWF_Task.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    btnWFEmail.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

                // The configuration groups are hidden for non-administrators, and also for
                // administrators when ArchSostitutiva is enabled; for that second case the
                // machine-modules group is brought back further down.
                if ((!ClsFramework.IsAmministratore) || (moduloAbilitatoSA))
                {
                    rbnBarGroupMetadati.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupCategorie.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnTabelleBase.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupAnagrafica.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnGenerali.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnBarcode.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnAnagraficaDitte.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnAnagraficaGruppi.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnAnagraficaUtenti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnConnessioneDB.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupUtility.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupParametriArchSost.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupGestDocClassiArchSost.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupImprontaInformaticaArchsost.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    radRibbonBarGroup2.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnTabIntegrazioneGestionale.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnTabIntegrazioneXML.Visibility = Telerik.WinControls.ElementVisibility.Hidden;

                
                }

                // With ArchSostitutiva enabled, the tools, indexing and parameters entries are
                // hidden for every user, administrators included.
                if (moduloAbilitatoSA)
                {
                    btnStrumenti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    btnIndicizzazione.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnBarGroupParametri.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                }

                // Undoes the hiding above for this one case. Example: an IsAmministratore user
                // with ArchSostitutiva gets the machine-modules group Hidden by the previous
                // branch and Visible here.
                if (moduloAbilitatoSA && ClsFramework.IsAmministratore)
                {
                    rbnBarGroupModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

                // The Outlook bar can become visible only for IsAmministratore users with
                // MailFissaEmailFissa enabled; for anyone else it keeps the Hidden set above.
                if (ClsFramework.IsAmministratore)
                {
                    rbnBarOutlook.Visibility = (objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.MailFissaEmailFissa)?Telerik.WinControls.ElementVisibility.Visible: Telerik.WinControls.ElementVisibility.Hidden);
                }


                // The Info tab is hidden when ClsFramework.TipoProgramma is Scanner and shown for
                // every other program type.
                if (ClsFramework.TipoProgramma == ClsStrutture.enumTipoProgramma.Scanner)
                {
                    rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                }
                else
                {
                    rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

                // For verifier users, VisibilitaVerificatore collapses nearly everything, and then
                // only the ArchSostitutivaFirmaDigitale tab and the Lotti group are shown again,
                // with btnLotti itself collapsed. The return skips the tab selection and
                // reordering below, so the collapsed tabs keep their positions.
                if (ClsASLottiTestata.IsUtenteVerificatore(out strMessaggio))
                {
                    VisibilitaVerificatore();
                    rbnTabArchSostitutivaFirmaDigitale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    rbnBarGroupLottiArchSost.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    this.btnLotti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                    return;
                }

                //forzo la selezione della Tab BusFil
                this.rbnBusinessFile.IsSelected = true;               
                // ImpostaMouseOver paints rbnBusinessFile 'over' and the listed tabs 'out', and
                // the next line then sets rbnBusinessFile to 'out' as well, so after this step
                // every tab involved carries the 'out' image.
                ImpostaMouseOver(rbnBusinessFile, GetListaRibbonTab());
                this.rbnBusinessFile.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;



                //Normale ordinamento TAB
                List<RibbonTab> listaRibonTabDaRiordinare = new List<RibbonTab>();
                RibbonTab tabCorrenteEsci = null;
                RibbonTab tabCorrenteInfo = null;
                // Hidden tabs are collected here and removed in a separate loop, so CommandTabs is
                // not modified while it is being enumerated.
                foreach (RibbonTab rbTabCorrente in radRbnBarMenu.CommandTabs)
                {
                    // Only Hidden counts here; Collapsed tabs stay where they are.
                    if (rbTabCorrente.Visibility == Telerik.WinControls.ElementVisibility.Hidden)
                    {
                        listaRibonTabDaRiordinare.Add(rbTabCorrente);
                    }
                    // Esci and Info are found by Name; if either is missing, its variable stays
                    // null and null is what gets passed to Remove and Add below.
                    if (rbTabCorrente.Name == "rbnTabEsci")
                    {
                        tabCorrenteEsci = rbTabCorrente;
                    }

                    if (rbTabCorrente.Name == "rbnTabInfo")
                    {
                        tabCorrenteInfo = rbTabCorrente;
                    }

                }


                //rimuovo le Tab nascoste
                foreach (RibbonTab rbTabCorrente in listaRibonTabDaRiordinare)
                {
                    radRbnBarMenu.CommandTabs.Remove(rbTabCorrente);
                }

                radRbnBarMenu.CommandTabs.Remove(tabCorrenteEsci);
                radRbnBarMenu.CommandTabs.Remove(tabCorrenteInfo);

                radRbnBarMenu.CommandTabs.Add(tabCorrenteInfo);
                radRbnBarMenu.CommandTabs.Add(tabCorrenteEsci);

                foreach (RibbonTab rbTabCorrente in listaRibonTabDaRiordinare)
                {
                    radRbnBarMenu.CommandTabs.Add(rbTabCorrente);
                }


            }
            catch (Exception ex)
            {
                // Any exception ends the method with a critical error containing ex.ToString();
                // elements set before the failure keep their new visibility.
                ClsGestioneMessaggi.GeneraErrore(this, uniqueid, @"Si è verificata la seguente eccezione nella routine di gestione visibilità menù:" + ex.ToString(), ClsStrutture.enumTipoErrore.Critico);

            }

        }


        /// <summary>
        /// Reduced ribbon for verifier users. Every listed tab, group and button is set to
        /// Collapsed, which in Telerik's ElementVisibility takes no layout space, unlike Hidden.
        /// VisibilitaMenu re-shows the few elements needed afterwards, so this call has to come
        /// first.
        /// </summary>
        private void VisibilitaVerificatore()
        {

            rbnBarGroupUtility.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnBarcode.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabArchSostitutivaFirmaDigitale.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnVisualizzaVerificatore.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnVisualizzaVerificatore.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabIntegrazioneGestionale.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabFatturaElettronica.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabIntegrazioneXML.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabIntegrazioneGestionale.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;  
            rbnTabWorkFlow.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnWF_Modelli.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnWF_Task.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnWFEmail.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnBarOutlook.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnBarGroupProtocollo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupProtocollo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnWF_Modelli.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnWF_Task.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            btnWFEmail.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnBarGroupMetadati.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupCategorie.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnTabelleBase.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupAnagrafica.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnGenerali.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnBarcode.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnAnagraficaDitte.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnAnagraficaGruppi.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnAnagraficaUtenti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnConnessioneDB.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupUtility.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupParametriArchSost.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupGestDocClassiArchSost.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupImprontaInformaticaArchsost.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            radRibbonBarGroup2.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabIntegrazioneGestionale.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabIntegrazioneXML.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnStrumenti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            btnIndicizzazione.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupParametri.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarGroupModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnBarOutlook.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabStrutturaArchivio.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabDocumenti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabStrumenti.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabArchSostitutivaFirmaDigitale.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabIntegrazioneGestionale.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabIntegrazioneXML.Visibility = Telerik.WinControls.ElementVisibility.Collapsed; 
            rbnTabFatturaElettronica.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;

        }

        /// <summary>
        /// Gives rbnTabCorrente the 'over' background and every other tab in list the 'out' one.
        /// rbnTabCorrente is removed from list first so the loop does not overwrite it. The list is
        /// changed in place; callers pass a fresh list from GetListaRibbonTab each time, so the
        /// removal does not carry over between calls.
        /// </summary>
        private void ImpostaMouseOver(RibbonTab rbnTabCorrente,List <RibbonTab> list)
        {
            rbnTabCorrente.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_over;
            list.Remove(rbnTabCorrente);
            foreach (RibbonTab rbn in list)
            {
                rbn.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            }

        }



        /// <summary>
        /// Joins class and method name with a dot, so ("A", "B") gives "A.B"; VisibilitaMenu uses
        /// the result as the identifier in its error messages.
        /// </summary>
        public static string GetChiamante(string NomeClasse, string NomeMetodo)
        {
            return NomeClasse + "." + NomeMetodo;
        }

        /// <summary>
        /// Metodo che restituisce la collezione delle tab
        /// </summary>
        /// <returns></returns>
        public List <RibbonTab> GetListaRibbonTab()
        {
            // A new list is built on every call with the eleven tabs that take part in the
            // over/out highlighting; rbnBusinessFile is not among them.
            List<RibbonTab> ListaRibbonTAB = new List<RibbonTab>();
            ListaRibbonTAB.Add(rbnTabArchSostitutivaFirmaDigitale);
            ListaRibbonTAB.Add(rbnTabBusFil);
            ListaRibbonTAB.Add(rbnTabDocumenti);
            ListaRibbonTAB.Add(rbnTabEsci);
            ListaRibbonTAB.Add(rbnTabInfo);
            ListaRibbonTAB.Add(rbnTabIntegrazioneGestionale);
            ListaRibbonTAB.Add(rbnTabIntegrazioneXML);
            ListaRibbonTAB.Add(rbnTabStrumenti);
            ListaRibbonTAB.Add(rbnTabStrutturaArchivio);
            ListaRibbonTAB.Add(rbnTabFatturaElettronica);
            ListaRibbonTAB.Add(rbnTabWorkFlow);
            return ListaRibbonTAB;
        }

        /// <summary>
        /// Each tab's MouseDown handler gives that tab the 'over' image and the other tabs from
        /// GetListaRibbonTab the 'out' one.
        /// </summary>
        private void rbnTabStrutturaArchivio_MouseDown(object sender, MouseEventArgs e)
        { 
            ImpostaMouseOver(rbnTabStrutturaArchivio, GetListaRibbonTab());
        }

        private void rbnTabDocumenti_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabDocumenti, GetListaRibbonTab());
        }

        private void rbnTabStrumenti_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabStrumenti, GetListaRibbonTab());
        }

        private void rbnTabFatturaElettronica_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabFatturaElettronica, GetListaRibbonTab());
        }

        private void rbnTabArchSostitutivaFirmaDigitale_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabArchSostitutivaFirmaDigitale, GetListaRibbonTab());
        }

        private void rbnTabIntegrazioneXML_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabIntegrazioneXML, GetListaRibbonTab());
        }

        private void rbnTabInfo_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabInfo, GetListaRibbonTab());
        }

        private void rbnTabEsci_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabEsci, GetListaRibbonTab());
        }

        private void rbnTabIntegrazioneGestionale_MouseDown(object sender, MouseEventArgs e)
        {
            ImpostaMouseOver(rbnTabIntegrazioneGestionale, GetListaRibbonTab());
        }





        #endregion

        #region Application Button

        /// <summary>
        /// Application menu handlers: each one builds the matching management form and passes it to
        /// OpenMdiChildren.
        /// </summary>
        private void RadBtnTabelleBase_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_TabellaBase frmTabellaBase = new TelerikWinFormGriglie.frm_TabellaBase();
            OpenMdiChildren(frmTabellaBase);
        }

        private void RadBtnAlimenta_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AlimentaTabellaBase frmAlimentaTabBase = new TelerikWinFormGriglie.frm_AlimentaTabellaBase();
            OpenMdiChildren(frmAlimentaTabBase);

        }

        private void btnStrumenti_Click(object sender, EventArgs e)
        {
            // btnStrumenti is hidden by VisibilitaMenu with ArchSostitutiva enabled and collapsed
            // for verifier users.
            TelerikWinFormGriglie.Frm_TabelleBaseExcel frmTabellaBaseExcel = new TelerikWinFormGriglie.Frm_TabelleBaseExcel();
            OpenMdiChildren(frmTabellaBaseExcel);
        }

        private void btnCategorie_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_Categorie f = new TelerikWinFormGriglie.Frm_Categorie();
            OpenMdiChildren(f);
        }

        private void btnMappaturaCategoria_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmImpostazioniFE_XML_Campi f = new TelerikWinFormGriglie.frmImpostazioniFE_XML_Campi();
            OpenMdiChildren(f);
        }




        #region Metadati

        private void RadBtnMetadati_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_Metadato frmMetadato = new TelerikWinFormGriglie.Frm_Metadato();
            OpenMdiChildren(frmMetadato);
        }
        #endregion

        #region Documenti

        private void RbnBtnRicercaBase_Click(object sender, EventArgs e)
        {
            // The Tag marks the viewer mode. Because OpenMdiChildren matches on type and Tag, base
            // search, reindex and archive viewers can be open together without the switch prompt,
            // while a second base search triggers it.
            TelerikWinFormGriglie.frm_Visualizzatore visualizzatore = new TelerikWinFormGriglie.frm_Visualizzatore();
            visualizzatore.Tag = "DOC_BASE";
            OpenMdiChildren(visualizzatore);
        }

        private void btnRicercaEstesa_Click(object sender, EventArgs e)
        {

        }

        private void RbnBtnIndicizzazione_Click(object sender, EventArgs e)
        {
            // Same form type as the base search, built with true and given its own Tag, so
            // OpenMdiChildren treats it as a separate window.
            TelerikWinFormGriglie.frm_Visualizzatore visualizzatore = new TelerikWinFormGriglie.frm_Visualizzatore(true);
            visualizzatore.Tag = "DOC_REINDEX";
            OpenMdiChildren(visualizzatore);
        }

        private void btnFascicoli_Click(object sender, EventArgs e)
        {
            // The third viewer variant; its DOC_ARCHIVE Tag keeps it apart from the other two in
            // OpenMdiChildren.
            TelerikWinFormGriglie.frm_Visualizzatore visualizzatore = new TelerikWinFormGriglie.frm_Visualizzatore(ClsStrutture.FormChiamante.btnFascicoli);
            visualizzatore.Tag = "DOC_ARCHIVE";
            OpenMdiChildren(visualizzatore);
        }
        #endregion

        #region Anagrafica

        /// <summary>
        /// Changing company requires an empty MDI area; if any child is open, only a warning is
        /// shown. The dialog is modal, and TitleFormInfo is called after it has been disposed.
        /// </summary>
        private void btnCambioDitta_Click(object sender, EventArgs e)
        {
            //Controllo quale delle frm MDI sono aperte.
            if (MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.frm_CambioDitta _frmCambioDitta = new TelerikWinFormGriglie.frm_CambioDitta();
                _frmCambioDitta.StartPosition = FormStartPosition.CenterScreen;
                _frmCambioDitta.ShowDialog();
                _frmCambioDitta.Dispose();
                TitleFormInfo();
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "MDI", @" Prima di cambiare la ditta chiudere tutte le pagine attualmete aperte.", ClsStrutture.enumTipoErrore.Attenzione);
            }
        }

        private void btnPassword_Click(object sender, EventArgs e)
        {

            // Modal password dialog, centred on screen and disposed after it closes; it does not
            // go through OpenMdiChildren.
            Login.frm_cambioPassword _frmCambioPassword = new Login.frm_cambioPassword();
            _frmCambioPassword.StartPosition = FormStartPosition.CenterScreen;
            _frmCambioPassword.ShowDialog();
            _frmCambioPassword.Dispose();
        }

        /// <summary>
        /// As with the company change, the form opens only while no MDI child is open; since there
        /// are none, the duplicate prompt inside OpenMdiChildren cannot appear.
        /// </summary>
        private void btnAnagraficaDitte_Click(object sender, EventArgs e)
        {
            //Controllo quale delle frm MDI sono aperte.
            if (MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.Frm_Ditte _Frm_Ditte = new TelerikWinFormGriglie.Frm_Ditte();
                OpenMdiChildren(_Frm_Ditte);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "MDI", @" Prima di entrare nella gestione delle ditte chiudere tutte le pagine attualmete aperte.", ClsStrutture.enumTipoErrore.Attenzione);

            }
        }

        /// <summary>
        /// Same empty-MDI rule as btnAnagraficaDitte_Click.
        /// </summary>
        private void btnAnagraficaUtenti_Click(object sender, EventArgs e)
        {
            //Controllo quale delle frm MDI sono aperte.
            if (MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.Frm_Utenti _Frm_Utenti = new TelerikWinFormGriglie.Frm_Utenti();
                OpenMdiChildren(_Frm_Utenti);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "MDI", @" Prima di entrare nella gestione degli utenti  chiudere tutte le pagine attualmete aperte.", ClsStrutture.enumTipoErrore.Attenzione);

            }

        }

        /// <summary>
        /// Same empty-MDI rule as btnAnagraficaDitte_Click.
        /// </summary>
        private void btnAnagraficaGruppi_Click(object sender, EventArgs e)
        {

            //Controllo quale delle frm MDI sono aperte.
            if (MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.Frm_Gruppo _Frm_Gruppo = new TelerikWinFormGriglie.Frm_Gruppo();
                OpenMdiChildren(_Frm_Gruppo);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "MDI", @" Prima di entrare nella gestione dei gruppi  chiudere tutte le pagine attualmete aperte.", ClsStrutture.enumTipoErrore.Attenzione);

            }
        }



        #endregion

        #region Utility

        /// <summary>
        /// btnGenerali is shown by VisibilitaMenu only to IsAmministratore users without
        /// ArchSostitutiva.
        /// </summary>
        private void btnGenerali_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_Parametri frmParam = new TelerikWinFormGriglie.Frm_Parametri();
            OpenMdiChildren(frmParam);
        }

        /// <summary>
        /// No MDI child is opened here: a BF_Twain.Scanner is created and ParametriScanner is
        /// called with this form.
        /// </summary>
        private void btnScanner_Click(object sender, EventArgs e)
        {
            BF_Twain.Scanner _BF_Twain = new BF_Twain.Scanner();
            _BF_Twain.ParametriScanner(this);
        }

        /// <summary>
        /// btnBarcode ends visible only with the Integrazione flag, no ArchSostitutiva, an
        /// IsAmministratore user and a user who is not a verifier.
        /// </summary>
        private void btnBarcode_Click(object sender, EventArgs e)
        {

            TelerikWinFormGriglie.Frm_ParametriBarcode frmParamBarcode = new TelerikWinFormGriglie.Frm_ParametriBarcode();
            OpenMdiChildren(frmParamBarcode);
        }



        #endregion

        #endregion
    }

}
