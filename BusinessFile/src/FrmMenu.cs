/*
 * Main ribbon window of the application; it hosts other forms as MDI children. The constructor
 * builds the designer controls, applies the shared Telerik styling to the ribbon tabs, groups and
 * listed buttons, hides the application button and publishes the instance through
 * ClsFramework.senderFramework. On Load the ribbon stays disabled while the database connection is
 * created and tested. The connection dialog and then the login dialog are shown as needed. The
 * ribbon is enabled only after a login completed here, outside SDK and external standalone mode;
 * in external standalone mode several tabs are hidden instead. On closing, the user is asked to
 * confirm unless a process named draranex is running, and a confirmed close disposes the MDI
 * children and then the form.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using GestoreFiles;
using GestoreFramework;
using GestoreMessaggi;
using Login;
using Telerik.WinControls;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using UtilityInterfaccia;


namespace BusinessFile
{
    public partial class FrmMenu : Telerik.WinControls.UI.RadRibbonForm



    {
        /*************************/
        /* Id Classe x Messaggi  */
        /*************************/
        const string NomeClasse = "FrmMenu";
        /*************************/
        /* Flags                 */
        /*************************/
        bool attiva;
        /*************************/
        /* Inizializza Gestioni  */
        /*************************/
        public ClsSecurity objSecurity;
        /// <summary>
        /// Set to true at the start of FrmMenu_Load and cleared once the post-login setup branch
        /// has run. Within Load it is therefore always true when checked, and this method is the
        /// only place that reads it.
        /// </summary>
        bool bPrimaVoltaActivate = false;

        /// <summary>
        /// Designer-created ribbon tabs, groups and buttons. ImpostaGraficaMenu and
        /// CaricaListaControlli read them directly, so they must exist before the constructor calls
        /// ImpostaGraficaMenu.
        /// </summary>
        private RibbonTab rbnTabStrumenti;
        private RadRibbonBarGroup radRibbonBarGroup1;
        private RadButtonElement radButtonElement1;
        private RadGalleryElement radGalleryElement1;
        private RadGalleryItem radGalleryItem1;
        private RadGalleryItem radGalleryItem2;
        private RadGalleryItem radGalleryItem3;
        private RadGalleryItem radGalleryItem4;
        private RadGalleryItem radGalleryItem5;
        private RadRibbonBar radRbnBarMenu;
        private RadRibbonBarGroup rbnBarGroupCambioDittaPassword;
        private RadButtonElement btnCambioDitta;
        private RoundRectShape roundRectShape1;
        private RadButtonElement btnPassword;
        private RibbonTab rbnTabStrutturaArchivio;
        private RibbonTab rbnTabDocumenti;
        private RibbonTab rbnTabIntegrazioneGestionale;
        private RibbonTab rbnTabInfo;
        private RibbonTab rbnTabEsci;
        private RadRibbonBarGroup rbnBarGroupRicercaEstesa;
        private RadButtonElement btnRicercaBase;
        private RadRibbonBarGroup rbnBarGroupGestione;
        private RadButtonElement btnIndicizzazione;
        private RadButtonElement btnFascicoli;
        private RadRibbonBarGroup rbnBarGroupCategorie;
        private RadRibbonBarGroup rbnBarGroupMetadati;
        private RadButtonElement btnCategorie;
        private RadButtonElement btnMetadati;
        private RadRibbonBarBackstageView radRibbonBarBackstageView1;
        private RadPanel pnlArancio;
        private RadButtonElement btnTabelleBase;
        private RadButtonElement btnAlimenta;
        private RadButtonElement btnStrumenti;
        private RadRibbonBarGroup rbnBarGroupTabelleBase;
        private RibbonTab rbnTabBusFil;
        private RibbonTab rbnBusinessFile;
        private RadRibbonBarGroup rbnBarGroupAnagrafica;
        private RadButtonElement btnAnagraficaDitte;
        private RadButtonElement btnAnagraficaUtenti;
        private RadButtonElement btnAnagraficaGruppi;
        private RadRibbonBarGroup rbnBarGroupParametri;
        private RadButtonElement btnGenerali;
        private RadButtonElement btnScanner;
        private RadButtonElement btnBarcode;
        private RadButtonElement btnConnessioneDB;
        private RadRibbonBarGroup rbnBarGroupUtility;
        private RadButtonElement btnCancellazioneFascicoliTemp;
        private RadButtonElement btnPuliziaCartelleArchiviazione;
        private RadRibbonBarGroup rbnBarGroupModuliMacchina;
        private RadRibbonBarGroup rbnBarOutlook;
        private RadRibbonBarGroup rbnBarGroupProtocollo;
        private RadRibbonBarGroup rbnBarGrouGDPR;
        private RibbonTab rbnTabArchSostitutivaFirmaDigitale;
        private RibbonTab rbnTabIntegrazioneXML;
        private RadButtonElement btnModuliMacchina;
        private RadButtonElement btnOutlookImpostazioni;
        private RadButtonElement btnOutlookEmailPec;
        private RadRibbonBarGroup rbnBarGroupAssociazioniIntegrazioneGest;
        private RadButtonElement btnAssocDitte;
        private RadButtonElement btnAssocUtenti;
        private RadButtonElement btnAssocTabBaseTabGest;
        private RadButtonElement btnAssocOggettiCategorie;
        private RadRibbonBarGroup rbnBarGroupConnessioniGest;
        private RadButtonElement btnConnDBgest;
        private RadRibbonBarGroup rbnBarGroupGestioneIntXML;
        private RadButtonElement btnGestTipiDocumenti;
        private RadButtonElement btnGestOggetti;
        private RadRibbonBarGroup rbnBarGroupAssocXML;
        private RadButtonElement btnAssOggettiCategorie;
        private RadRibbonBarGroup rbnBarGroupParametriArchSost;
        private RadButtonElement btnParametriArchSost;
        private RadRibbonBarGroup rbnBarGroupGestDocClassiArchSost;
        private RadButtonElement btnTipologieDocumento;
        private RadButtonElement btnClassiRaggruppamento;
        private RadRibbonBarGroup rbnBarGroupImprontaInformaticaArchsost;
        private RadButtonElement btnGestDitteImprontaInformatica;
        private RadButtonElement btnGestDelegatiConservazione;
        private RadButtonElement btnFormFogli;
        private RadButtonElement btnParametriPersonalizzati;
        private RadButtonElement btnAccountMarcaTemporale;
        private RadRibbonBarGroup rbnBarGroupLottiArchSost;
        private RadButtonElement btnLotti;
        private RadButtonElement btnMapCategorieTagXML;
        private RadRibbonBarGroup radRibbonBarGroup2;
        private RadButtonElement radbtnImpostazioni;
        private RadButtonElement btnNotifiche;
        private RadButtonElement btnRicercaEstesa;
        private RibbonTab rbnTabFatturaElettronica;
        private RadRibbonBarGroup radRibbonBarGroupFatturaElettronica;
        private RadButtonElement btnFE_DataEntry;
        private RadButtonElement btnFE_SoggEmittente;
        private RadButtonElement btnFE_SyncPec;
        private RadButtonElement btnFE_GestDitteImprontaInformatica;
        private RadButtonElement radButtonElement2;
        private RadButtonElement radButtonElement3;
        private RadButtonElement btnConsolle;
        private RibbonTab rbnTabWorkFlow;
        private RibbonTab ribbonTab1;
        private RadRibbonBarGroup rbnBarGroupWF_dataEntry;
        private RadButtonElement btnWF_Modelli;
        private RadButtonElement radButtonElement4;
        private RadButtonElement radButtonElement5;
        private RadButtonElement btnWF_Task;
        private RadButtonElement radMenuWFConsolle;
        private RadButtonElement btnAssociaTabBaseOggetti;
        private RadButtonElement btnNomeFascicoli;
        private RadButtonElement btnWFEmail;
        private RadButtonElement btnNavigazioneStorico;
        private RadButtonElement btnNumeratoriProtocollo;
        private RadButtonElement btnImpostazioniGDPR;
        private RadButtonElement btnPdD;
        private RadButtonElement btnVisualizzaVerificatore;
        private RadButtonElement btnMappaturaCategoriaFE_Xml;
        private RadButtonElement btnLogGDPR;

        /// <summary>
        /// Applies the common button look: 8 pt font, black text and a transparent fill. It also
        /// attaches btn_MouseDown, so a button passed in twice gets the handler twice.
        /// ImpostaGraficaMenu calls this once for each entry in ListaBtn.
        /// </summary>
        public void ImpostaPulsanteRibbonBar(RadButtonElement btn)
        {
            btn.Font = new Font("Soho Gothic Pro Medium", 8, GraphicsUnit.Point);
            btn.ForeColor = Color.Black;
            btn.MouseDown += new MouseEventHandler(btn_MouseDown);            
            btn.ButtonFillElement.BackColor = Color.Transparent;
        }


      
        /********************************************/
        /* Nasconde i menù in modalità SDK          */
        /********************************************/
        private void NascondiTuttiIMenu()
        {
            // The name is passed to GetChiamante together with the class name; the returned caller
            // string is not used here.
            var strNomeFunzione = "NascondiTuttiIMenu";
            GetChiamante(NomeClasse, strNomeFunzione);

            // Hides the categories group and five tabs: documents, tools, digital archiving and
            // signature, management integration, and XML integration. Tabs not listed here, such
            // as Info, archive structure, electronic invoice and workflow, keep their current
            // visibility.
            rbnBarGroupCategorie.Visibility = ElementVisibility.Hidden;

            rbnTabDocumenti.Visibility = ElementVisibility.Hidden;
            rbnTabStrumenti.Visibility = ElementVisibility.Hidden;
            rbnTabArchSostitutivaFirmaDigitale.Visibility = ElementVisibility.Hidden;
            rbnTabIntegrazioneGestionale.Visibility = ElementVisibility.Hidden;
            rbnTabIntegrazioneXML.Visibility = ElementVisibility.Hidden;
                
        }
        /********************************************/
        /* ImpostaFunzioni Di Ricerca Estesa        */
        /********************************************/
        private void RicercaEstesa()
        {

        }

        /********************************************/
        /* Crea Gestioni                            */
        /********************************************/

        public bool CreaOggettiBase()
        {
            // Starts false so that a caught exception leaves the method reporting failure.
            bool bFunzioneRiuscita = false;
            try
            {
                // The boolean results of both creation calls are not checked, so the method
                // returns false only when one of them throws.
                CreaOggettoMappaturaGestionale();

                CreaOggettoMappaturaIntegrazioneTramiteXml();
              
                bFunzioneRiuscita = true;
            }
            catch (System.Exception ex)
            {
                // The exception text is appended to a fixed message, and the error is raised with
                // the exception error type.
                ClsGestioneMessaggi.GeneraErrore(this, "Si è verificata la seguente eccezione nella procedura di creazione oggetti di base:" + ex.ToString(), "objFWork.TitoloMsgBox",
                    Utility.ClsStrutture.enumTipoErrore.Eccezione);
                bFunzioneRiuscita = false;
             }
            return bFunzioneRiuscita;
        }


        /// <summary>
        /// The try body returns true directly. The false result and the error report can only come
        /// from an exception raised inside the try. GetChiamante runs before the try, so an
        /// exception there is not caught here.
        /// </summary>
        public bool CreaOggettoMappaturaGestionale()
        {
            const string strNomeFunzione = "CreaOggettoMappaturaGestionale";
            var strChiamante = GetChiamante(NomeClasse, strNomeFunzione);

            bool bFunzioneRiuscita = false;

            try
            {
                // Success path; bFunzioneRiuscita is never set and is returned only after the
                // catch.
                return true;
            }
            catch (Exception ex)
            {
                // Reports the exception through the shared message handler, using the caller
                // string built above as context, and then falls through to return false.
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString());
            }
            return bFunzioneRiuscita;
        
        }



        /// <summary>
        /// Same shape as CreaOggettoMappaturaGestionale: the try returns true immediately, and
        /// false is returned only after an exception is caught and reported.
        /// </summary>
        public bool CreaOggettoMappaturaIntegrazioneTramiteXml()
        {
            const string strNomeFunzione = "CreaOggettoMappaturaIntegrazioneTramiteXml";
            var strChiamante = GetChiamante(NomeClasse, strNomeFunzione);

            bool bFunzioneRiuscita = false;

            try
            {
                return true;
            }
            catch (Exception ex)
            {
                // The reported text prefixes the exception details with a message naming XML
                // mapping-object creation.
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, "Si è verificata la seguente eccezione nella procedura di creazione oggetto di mappatura integrazione tramite xml:" + ex.ToString());
            }
            return bFunzioneRiuscita;
        
        }



        /// <summary>
        /// Builds the ribbon caption from framework state. For example, title "BF", company code
        /// "001" and login "admin" give "BF ( Ditta: 001 - Utente: admin)". FrmMenu_Load calls it
        /// inside an empty catch, so a failure here leaves the caption unchanged.
        /// </summary>
        private void TitleFormInfo()
        {
            // Note the space after "(" and none before ")", exactly as concatenated.
            radRbnBarMenu.Text = GestoreFramework.ClsFramework.TitoloProgramma + " ( Ditta: " + GestoreFramework.ClsFramework.CodiceDitta + " - Utente: " + GestoreFramework.ClsFramework.Login + ")";
        }

        /// <summary>
        /// Filled by CaricaListaControlli and then walked by ImpostaGraficaMenu to style each
        /// button. It starts empty and is filled once for each ImpostaGraficaMenu call.
        /// </summary>
        private List<RadButtonElement> ListaBtn = new List<RadButtonElement>();
        /// <summary>
        /// The senderMenu argument is only overwritten locally, so the caller's variable does not
        /// receive this form.
        /// </summary>
        public FrmMenu(Object senderMenu)
        {
            var strNomeFunzione = NomeClasse;
            GetChiamante(NomeClasse, strNomeFunzione);

            senderMenu = this;
            // ImpostaGraficaMenu reads the ribbon fields, so it must run after InitializeComponent
            // has created them.
            InitializeComponent(); ImpostaGraficaMenu();
            // Collapsing the application button removes the ribbon's start-menu entry point. The
            // backstage view declared above is therefore not reachable through it.
            radRbnBarMenu.RibbonBarElement.ApplicationButtonElement.Visibility = ElementVisibility.Collapsed;
            // Stores this form in a static framework field so that other framework code can reach
            // the main menu.
            ClsFramework.senderFramework = this;

        }

        /// <summary>
        /// Handles the main window closing. The confirmation and cleanup run only when no draranex
        /// process is found.
        /// </summary>
        private void FrmMenu_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Set by a scan of every running process. The name is lower-cased before comparison,
            // so "DraRanex" also matches.
            bool MRTRunning = false;
            foreach (var p in Process.GetProcesses())
                if (p.ProcessName.ToLower() == "draranex")
                    MRTRunning = true;

            // When such a process exists, the close goes ahead without a prompt and without
            // CleanUp.
            if (!MRTRunning)
            {
                /* Domanda di conferma */
                if (clsMessaggioCustom.show(
                    Utility.clsErrori.enumTipoErrore.ConfermaChiusuraApplicazione,
                    ClsGestioneMessaggi.MessageBoxButtonsBF.ImageQuestion_YesNo) == ClsGestioneMessaggi.DialogResultBF.NO)
                {
                    /* Chiusura annullata */
                    e.Cancel = true;
                }
                else
                {
                    /* Close Form */
                    CleanUp();
                }
            }
        }

        /// <summary>
        /// Disposes every open MDI child that is not already disposed, drops the security object
        /// reference and then disposes this form. It is called from FrmMenu_FormClosing after the
        /// user confirms.
        /// </summary>
        void CleanUp()
        {
            
            // MdiChildren returns an array snapshot, so disposing children while looping does not
            // change the sequence being enumerated.
            foreach (var frmMdiChild in MdiChildren)
            {
                if (!frmMdiChild.IsDisposed)
                    frmMdiChild.Dispose();
            }

            // Clearing the reference only detaches the object from this form; no dispose call is
            // made on it.
            if (null != objSecurity) objSecurity = null;

            // Disposes the form from inside its own FormClosing handler, after the children are
            // gone.
            Dispose();


        }
        /// <summary>
        /// Styling order: tabs, then groups, then the buttons gathered in ListaBtn, then the ribbon
        /// bar itself, and finally the ThemeBF theme name. Setting the theme last means it is
        /// applied after the per-element settings.
        /// </summary>
        private void ImpostaGraficaMenu()
        {
            // Nine tabs are styled here. rbnTabEsci, rbnTabBusFil, rbnBusinessFile and ribbonTab1
            // are not passed to ImpostaRadTabRibbon.
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabIntegrazioneXML);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabInfo);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabIntegrazioneGestionale);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabStrumenti);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabStrutturaArchivio);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabArchSostitutivaFirmaDigitale);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabDocumenti);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabFatturaElettronica);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabWorkFlow);

            // Each listed group goes through the shared group styling; radRibbonBarGroup1 is not
            // included.
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupAnagrafica);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupAssociazioniIntegrazioneGest);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupAssocXML);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupCategorie);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupConnessioniGest);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupGestione);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupGestioneIntXML);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupMetadati);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupModuliMacchina);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupParametri);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupParametriArchSost);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupRicercaEstesa);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupUtility);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupTabelleBase);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupCambioDittaPassword);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupGestDocClassiArchSost);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupImprontaInformaticaArchsost);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupLottiArchSost);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupWF_dataEntry);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(radRibbonBarGroup2);           
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(radRibbonBarGroupFatturaElettronica);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarOutlook);            
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupProtocollo);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGrouGDPR);

            // Must run before the loop, because ListaBtn is empty until CaricaListaControlli fills
            // it.
            CaricaListaControlli();
            // Each button gets the font, color, fill and MouseDown handler from
            // ImpostaPulsanteRibbonBar.
            foreach(var btn in ListaBtn)           
            ImpostaPulsanteRibbonBar(btn);
         

            // The whole ribbon bar is styled after its tabs, groups and buttons.
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadMenu(radRbnBarMenu);
            this.radRbnBarMenu.ThemeName = "ThemeBF";
        }

        /// <summary>
        /// Adds 60 buttons to ListaBtn. Declared buttons not added here, such as btnLogGDPR,
        /// btnOutlook-independent items like radButtonElement1 to radButtonElement5 and
        /// btnFE_DataEntry's neighbours outside the list, do not receive the shared styling or the
        /// btn_MouseDown handler. Calling it again would add every button a second time.
        /// </summary>
        private void CaricaListaControlli()
        {
            ListaBtn.Add(btnAnagraficaUtenti);
            ListaBtn.Add(btnAnagraficaGruppi);
            ListaBtn.Add(btnAccountMarcaTemporale);
            ListaBtn.Add(btnAlimenta);
            ListaBtn.Add(btnAnagraficaDitte);
            ListaBtn.Add(btnAssocDitte);
            ListaBtn.Add(btnAssocOggettiCategorie);
            ListaBtn.Add(btnAssocTabBaseTabGest);
            ListaBtn.Add(btnAssocUtenti);
            ListaBtn.Add(btnAssOggettiCategorie);
            ListaBtn.Add(btnBarcode);
            ListaBtn.Add(btnCambioDitta);
            ListaBtn.Add(btnCancellazioneFascicoliTemp);
            ListaBtn.Add(btnCategorie);
            ListaBtn.Add(btnClassiRaggruppamento);
            ListaBtn.Add(btnConnDBgest);
            ListaBtn.Add(btnConnessioneDB);
            ListaBtn.Add(btnFascicoli);
            ListaBtn.Add(btnGenerali);
            ListaBtn.Add(btnGestDelegatiConservazione);
            ListaBtn.Add(btnGestDitteImprontaInformatica);
            ListaBtn.Add(btnGestOggetti);
            ListaBtn.Add(btnGestTipiDocumenti);
            ListaBtn.Add(btnIndicizzazione);
            ListaBtn.Add(btnLotti);
            ListaBtn.Add(btnPdD );
            ListaBtn.Add(btnVisualizzaVerificatore);
            ListaBtn.Add(btnMapCategorieTagXML);
            ListaBtn.Add(btnMetadati);
            ListaBtn.Add(btnModuliMacchina);
            ListaBtn.Add(btnParametriArchSost);
            ListaBtn.Add(btnPassword);
            ListaBtn.Add(btnPuliziaCartelleArchiviazione);
            ListaBtn.Add(btnRicercaBase);
            ListaBtn.Add(btnScanner);
            ListaBtn.Add(btnStrumenti);
            ListaBtn.Add(btnTabelleBase);
            ListaBtn.Add(btnTipologieDocumento);
            ListaBtn.Add(btnFormFogli);
            ListaBtn.Add(btnParametriPersonalizzati);
            ListaBtn.Add(btnRicercaEstesa);
            ListaBtn.Add(radbtnImpostazioni);
            ListaBtn.Add(btnNotifiche);          
            ListaBtn.Add(btnFE_DataEntry);            
            ListaBtn.Add(btnFE_GestDitteImprontaInformatica);
            ListaBtn.Add(btnFE_SoggEmittente);
            ListaBtn.Add(btnFE_SyncPec);
            ListaBtn.Add(btnConsolle);
            ListaBtn.Add(btnWF_Modelli);           
            ListaBtn.Add(btnWF_Task);
            ListaBtn.Add(radMenuWFConsolle);           
            ListaBtn.Add(btnAssociaTabBaseOggetti);
            ListaBtn.Add(btnNomeFascicoli);
            ListaBtn.Add(btnWFEmail);
            ListaBtn.Add(btnNavigazioneStorico);
            ListaBtn.Add(btnOutlookImpostazioni);
            ListaBtn.Add(btnOutlookEmailPec);
            ListaBtn.Add(btnNumeratoriProtocollo);
            ListaBtn.Add(btnMappaturaCategoriaFE_Xml);
            ListaBtn.Add(btnImpostazioniGDPR);
        }
        /// <summary>
        /// Runs the startup sequence: database check, optional connection dialog, login, then menu
        /// setup. The ribbon stays disabled unless the full success path is reached.
        /// </summary>
        private void FrmMenu_Load(object sender, EventArgs e)
        {
            const string strNomeFunzione = "FrmMenu_Load";
            var strChiamante = GetChiamante(NomeClasse, strNomeFunzione);

            // Turns this form into the MDI host that CleanUp later walks through MdiChildren.
            this.IsMdiContainer = true;

            /********************************************/
            /* Viene disabilitato per non far accedere  */
            /* dopo la creazione dei componenti         */
            /********************************************/
            radRbnBarMenu.Enabled = false;


            // Outer handler. Exceptions whose Source is "mscorlib" are swallowed without any
            // message; all others are reported as launch errors.
            try
            {
                bPrimaVoltaActivate = true;
                bool bConnesso = false;

                //Verifica Connessione DB
                bConnesso = ClsFramework.CreaConnessioneAlDb(true);

                // The connection is tested only if it was created; otherwise bConnesso stays false
                // and the dialog below is shown.
                if (bConnesso)
                {
                    bConnesso = ClsFramework.TestConnessione();
                }

                // Either a failed creation or a failed test leads here. The user gets one chance
                // to edit the connection parameters in a modal dialog, then the connection is
                // tested again.
                if (!bConnesso)
                {
                    // The dialog is created, shown modally and disposed before the retest, so the
                    // retest runs only after the user closes it.
                    TelerikWinFormGriglie.Frm_ParametiConnessione FormParam = new TelerikWinFormGriglie.Frm_ParametiConnessione();
                    FormParam.WindowState = FormWindowState.Normal;
                    FormParam.ShowDialog();
                    FormParam.Dispose();

                    // Only TestConnessione is repeated here; CreaConnessioneAlDb is not called
                    // again.
                    bConnesso = ClsFramework.TestConnessione();
                    if (!bConnesso)
                    {
                        // A second failure closes the form and ends the application's message
                        // loops; the return skips the login step.
                        this.Close();
                        Application.Exit();
                        return;
                    }
                }


                // Passed to the FrmLogin constructor as its only argument.
                attiva = false;
                /********************************************/
                /* Mostro form di login                     */
                /********************************************/
                FrmLogin Form = null;

                // The login dialog is shown only when no login is recorded yet. If a login is
                // already present, Form stays null, the check below fails and the form is closed.
                if (ClsFramework.Login == String.Empty)
                {
                    Form = new FrmLogin(attiva);
                    Form.ShowDialog();
                }
                try
                {
                    
                    // Both conditions are required: the dialog must have been shown here and must
                    // have left a non-empty Login. For example, cancelling the dialog with Login
                    // still empty takes the else branch and closes the form.
                    if (Form != null && ClsFramework.Login != String.Empty)
                    {
                        // Clearing the flag first keeps the setup below from running a second time
                        // if this code is reached again.
                        if (bPrimaVoltaActivate)
                        {
                            bPrimaVoltaActivate = false;

                            /********************************************/
                            /* Inizializzo Gestioni                     */
                            /********************************************/
                            if (!ClsFramework.IsLanciatoDaSDK)
                            {
                                /***************************/
                                /* Personalizzazione Menu  */
                                /***************************/
                                CreaOggettiBase();
                                // Standalone launch from outside skips VisibilitaMenu and leaves
                                // the ribbon disabled, hiding the main tabs instead. In SDK mode
                                // neither branch runs, so the ribbon also stays disabled and
                                // CreaOggettiBase is not called.
                                if (!ClsFramework.IsLanciatoStandaloneDaEsterno)
                                {
                                    // Visibility is set before the ribbon is enabled, so the user
                                    // never interacts with the menu in its unadjusted state.
                                    VisibilitaMenu();

                                    /* Ora attivo in abilita al menu l'accesso */
                                    radRbnBarMenu.Enabled = true;
                                    // Sets the caption of the shared main MDI form to the plain
                                    // program title. TitleFormInfo then sets the ribbon caption
                                    // with company code and user.
                                    ClsComune.mdiPrincipale.Text = ClsFramework.TitoloProgramma;
                                }
                                else
                                    NascondiTuttiIMenu();
                            }

                        }

                        // The login dialog was shown modally and is no longer needed; it is
                        // disposed here only on the successful-login path.
                        if (Form != null && !Form.IsDisposed)
                            Form.Dispose();
                    }
                    else
                    {
                        // No valid login: the main form closes, which raises FrmMenu_FormClosing
                        // with its confirmation prompt.
                        this.Close();
                    }
                    try
                    {
                        // Runs on both branches, even after Close. Any exception is ignored, so a
                        // missing value only leaves the caption as it was.
                        TitleFormInfo();
                    }
                    catch 
                    {
                       
                    }
                }
                catch (System.Exception ex)
                {
                    // Errors in the post-login setup are reported here with their own message, so
                    // they do not reach the outer mscorlib filter.
                    ClsGestioneMessaggi.GeneraErrore(this, strChiamante,
                        "Si è verificata la seguente eccezione nella Procedura di Attivazione Form principale:" + ex.ToString());
                }
            }
            catch (System.Exception ex)
            {
                // Exceptions whose Source is "mscorlib" end the method silently, with the ribbon
                // still disabled.
                if (ex.Source != "mscorlib")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, strChiamante,
                        "Si è verificata la seguente eccezione nella routine di lancio form principale del Programma:" + ex.ToString());
                }
            }
        }


    }
}
