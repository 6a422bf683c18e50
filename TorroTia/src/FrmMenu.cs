/*
 * Main ribbon window of the application, acting as the MDI container for every screen it opens.
 * The constructor builds and styles the ribbon and registers the form with ClsFramework. On Load
 * it checks module licences and the database connection and asks for a login when none exists.
 * Only after a valid login does it set tab visibility by role, program type and licence, and
 * enable the ribbon. Clicking a ribbon tab opens its child form through OpenMdiChildren, which
 * asks before opening a second copy, and each tab's MouseDown swaps background images so the
 * pressed tab looks highlighted.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using GestoreMessaggi;

namespace TorroTia {
    /// <summary>
    /// Form principale che contiene i menù delle voci di menù del sistema: tra le quali:
    /// 
    /// - Elaborazione
    /// - Schedulazione
    /// - Oggetti Categorie
    /// - Visualizza Log
    /// - Info
    /// - Esci
    /// </summary>
    public class FrmMenu : RadRibbonForm {

        /// <summary>
        /// Informazioni gestite all'interno della classe
        /// </summary>
        #region MembriDellaClasse

        private const string NomeClasse = "FrmMenu";
        /// <summary>
        /// Created in Load with attiva false and shown modally only when no login exists yet. Load
        /// then decides on ClsFramework.Login, not on anything the dialog returns.
        /// </summary>
        private Login.FrmLogin frmLogin;
        /// <summary>
        /// Identifica se il  form è attivo e in focus
        /// </summary>
        private bool attiva;
        /// <summary>
        /// Utile per gestire la sicurezza degli utenti in base al gruppo di appartenenza
        /// </summary>
        public GestoreFramework.ClsSecurity objSecurity;
        /// <summary>
        /// Identifica se è la prima volta che viene lanciato l'evento Activate del form
        /// </summary>
        private bool bPrimaVoltaActivate;
        /// <summary>
        /// Identifica la prima volta che viene cliccata l'uscita incondizionata
        /// </summary>
        private bool bUscitaIncondizionata;
        /// <summary>
        /// Gestisce il numero di form che vengono aperti, al fine di rendere visibile / non visibile il
        /// menù per la chiusura contemporanea di tutti i form aperti
        /// </summary>
        private int numFormAperti;
        #endregion 

        /// <summary>
        /// Nasconde tutte le voci di menù all'inizializzazione del progetto
        /// </summary>
        private void NascondiTuttiIMenu() {

            const string NomeMetodo = "NascondiTuttiIMenu";
            string nomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
        }

        private void RicercaEstesa() {
        }

        #region InizializzazioneOggettiDiBase

        /// <summary>
        /// Crea gli oggetti di base per la gestione delle mappature
        /// </summary>
        /// <returns></returns>
        public bool CreaOggettiBase() {
            // Becomes true once both creation calls return without throwing; the bool results of
            // those calls do not affect it.
            bool result= false;
            try {
                 CreaOggettoMappaturaGestionale();                  
                 CreaOggettoMappaturaIntegrazioneTramiteXml();

                 result = true;
            }
            catch (Exception ex) {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                     this,
                                     "Si è verificata la seguente eccezione nella procedura di creazione oggetti di base:" + ex.ToString(),
                                     "objFWork.TitoloMsgBox",
                                     ClsStrutture.enumTipoErrore.Errore
                                                                                          );
                // An exception from either call ends up here, so a throw in the first call also
                // skips the second.
                result = false;
            }
            return result;
        }

         /// <summary>
        ///  Crea l'oggetto per la gestione delle mappature di integrazione con il gestionale
        /// </summary>
        /// <returns></returns>
        public bool CreaOggettoMappaturaGestionale() {
            const string NomeMetodo = "CreaOggettoMappaturaGestionale";
            // nomeFunzione, for example 'FrmMenu.CreaOggettoMappaturaGestionale', is what names
            // this method in the error report.
            string nomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            bool result = false;
            try {
                result = true;
            }
            catch (Exception ex) {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                     this,
                                     nomeFunzione,
                                     "Si è verificata la seguente eccezione nella procedura di creazione oggetto di mappatura gestionale:" + ex.ToString(),
                                     ClsStrutture.enumTipoErrore.Errore
                                                                              );
            }
            // Stays false only if the try block throws before the assignment.
            return result;
        }

        /// <summary>
        /// Crea l'oggetto per la gestione delle mappature di integrazione tramite gli xml
        /// </summary>
        /// <returns></returns>
        public bool CreaOggettoMappaturaIntegrazioneTramiteXml() {
            const string NomeMetodo = "CreaOggettoMappaturaIntegrazioneTramiteXml";
            string nomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            bool result = false;
            try {
                 result = true;
            }
            catch (Exception ex) {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                     this,   
                                     nomeFunzione,
                                     "Si è verificata la seguente eccezione nella procedura di creazione oggetto di mappatura integrazione tramite xml:" + ex.ToString(),
                                     ClsStrutture.enumTipoErrore.Errore
                                                                                  );
            }
            return result;
        }
        #endregion


        #region Gestione Form Principale
     
        /// <summary>
        /// Costruttore del form principale del progetto.
        /// </summary>
        /// <param name="senderMenu"></param>
        public FrmMenu(object senderMenu) {
            const string NomeMetodo = "FrmMenu";
            string nomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            senderMenu = this;

            //creo i componenti di questo form
            InitializeComponent();
         
            // Styling must follow InitializeComponent, because it works on the tabs, groups and
            // buttons that call creates.
            ImpostaGraficaMenu();

            // Collapsed removes the ribbon's application button from the layout entirely.
            this.radRbnBarMenu.RibbonBarElement.ApplicationButtonElement.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;

            //dichiaro che questa form è quella da cui viene distribuito il framework all'interno di esso
            GestoreFramework.ClsFramework.senderFramework = this;
        }

        /// <summary>
        /// Metodo che imposta la grafica del ribbon menu
        /// </summary>
        private void ImpostaGraficaMenu() {
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabInfo);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabVisualizzaLog);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabElaborazione);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabOggettiCategorie);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadTabRibbon(rbnTabSchedulazione);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupAnagrafica);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupModuliMacchina);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupParametri);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupUtility);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaRadRibbonBarGroup(rbnBarGroupCambioDittaPassword);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnAnagraficaUtenti);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnAnagraficaGruppi);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnAnagraficaDitte);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnBarcode);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnCambioDitta);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnCancellazioneFascicoliTemp);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnConnessioneDB);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnGenerali);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnModuliMacchina);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnPassword);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnPuliziaCartelleArchiviazione);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnScanner);
            UtilityInterfaccia.ClsUtilityTelerik.ImpostaPulsanteRibbonBar(btnFormFogli);
        }
        #endregion


        /// <summary>
        /// Controlla se il computer ha il permesso da remoto di visualizzare le voci del menù. Tali voci,
        /// verranno visualizzate ed abilitate solo se l'autorizzazione è presente ed il login sarà valido.
        /// 
        /// Questo è il codice del modulo TorroTia che seganala parametri, la login e la sicurezza
        /// 
        /// id modulo: 
        /// - 1   TorroTia;
        /// - 10  Business File; 
        /// - 99  SDK;
        /// 
        /// </summary>
        private void FrmMenu_Load(object sender, EventArgs e) {
            const string NomeMetodo = "FrmMenu_Load";
            string nomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try {
                // A local security object used only for these two checks; VisibilitaMenu later
                // creates the separate objSecurity field.
                GestoreFramework.ClsSecurity objSecurty = new GestoreFramework.ClsSecurity(this);
                if (!objSecurty.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.BusinessFile)  && objSecurty.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.ChiamataOCX))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                             this, 
                                             "Main",
                                             "Moduli BF10 e/o SDK ",
                                             ClsStrutture.enumTipoErrore.Errore 
                                                                                          );
                    // Returning here skips the connection, login and visibility steps, so the
                    // ribbon keeps the enabled, fully visible state it has after
                    // InitializeComponent.
                    return;
                }

                // Both flags are reset on every Load, before any login is attempted.
                bPrimaVoltaActivate = true;
                bUscitaIncondizionata  = false;

                // If no connection can be opened, the parameters dialog is shown modally and the
                // connection is tested again. A second failure closes this form and ends the
                // application.
                if (!GestoreFramework.ClsFramework.CreaConnessioneAlDb(true)) {
                    //visualizza il form contenente i parametri di connessione
                    TelerikWinFormGriglie.Frm_ParametiConnessione frm_ParametiConnessione = new TelerikWinFormGriglie.Frm_ParametiConnessione();
                    frm_ParametiConnessione.WindowState = FormWindowState.Normal;
                    frm_ParametiConnessione.ShowDialog();

                    if (!GestoreFramework.ClsFramework.TestConnessione()) {
                        // The dialog is disposed on both paths, because closing a form shown with
                        // ShowDialog does not dispose it.
                        frm_ParametiConnessione.Dispose();
                        Close();
                        Application.Exit();
                        return;
                    }
                    frm_ParametiConnessione.Dispose();
                }
                // Must be set before any child form gets this form as its MdiParent, since
                // WinForms rejects a parent that is not an MDI container.
                this.IsMdiContainer = true;
                //disabilita il menù
                this.radRbnBarMenu.Enabled = false;

                attiva = false;
                // The ribbon has just been disabled, so no tab can be used until the checks below
                // succeed.
                frmLogin = new Login.FrmLogin(attiva);

                // If ClsFramework already holds a login, the dialog is skipped.
                if (GestoreFramework.ClsFramework.Login == string.Empty)
                {
                    frmLogin.ShowDialog();
                }

                //se il login è valido apro il menù, altrimenti la schermata principale 
                //non verrà aperta.
                try {
                    // frmLogin has just been assigned, so the outcome rests on ClsFramework.Login;
                    // an empty login after the dialog closes this main form.
                    if ((frmLogin != null) && (GestoreFramework.ClsFramework.Login != string.Empty)) {
                        if (bPrimaVoltaActivate) {
                            bPrimaVoltaActivate = false;
                            // When launched from the SDK, no base objects are created and the
                            // ribbon stays disabled.
                            if (!GestoreFramework.ClsFramework.IsLanciatoDaSDK) {
                                // The return value is ignored; CreaOggettiBase reports its own
                                // exceptions.
                                CreaOggettiBase();
                                //se lanciato in modalità standalone dall'esterno il form del menù dovrà rimanere nascosto
                                if (!GestoreFramework.ClsFramework.IsLanciatoStandaloneDaEsterno) {
                                    // Visibility is set while the ribbon is still disabled. The
                                    // title then comes from ClsFramework.TitoloProgramma and goes
                                    // on ClsComune.mdiPrincipale, which must already be assigned,
                                    // or the inner catch reports a null reference.
                                    VisibilitaMenu();
                                    //riabilita il menu
                                    this.radRbnBarMenu.Enabled = true;
                                     //assegno il titolo del programma
                                    ClsComune.mdiPrincipale.Text = GestoreFramework.ClsFramework.TitoloProgramma;
                                }
                                else {
                                    // In standalone mode launched from outside, the enabling step
                                    // is never reached, so the ribbon stays disabled.
                                    NascondiTuttiIMenu();
                                }
                            }
                        }
                    }
                    else {
                        Close();
                    }
                }
                catch (Exception ex) {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                             this,
                                             nomeFunzione,
                                             "Si è verificata la seguente eccezione nella Procedura di Attivazione Form principale:" + ex.ToString(),
                                              ClsStrutture.enumTipoErrore.Errore
                                                                      );
                }
            }
            catch(Exception ex) {
                // The outer catch covers the licence, connection and login steps; the inner one
                // covers only the setup after login.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                               this,
                                               nomeFunzione,
                                               "Si è verificata la seguente eccezione nella routine di lancio form principale del Programma:" + ex.ToString(),
                                               ClsStrutture.enumTipoErrore.Errore
                                                                            );            
            }
        }

        private void FrmMenu_MdiChildActivate(object sender, EventArgs e) {
        }

        private void RadBtnThemeAqua_Click(object sender, EventArgs e) {
            // Each theme handler changes only the ribbon bar's ThemeName; the form itself keeps
            // the ThemeBF theme set in InitializeComponent.
            this.radRbnBarMenu.ThemeName = "Aqua";
        }

        private void RabBtnThemeTelerikMetroBlue_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "TelerikMetroBlue";
        }

        private void RabBtnThemeDesert_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "Desert";
        }

        private void RadBtnThemeBreeze_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "Breeze";
        }

        private void RabBtnThemeOffice2010Blue_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "Office2010Blue";
        }

        private void RadBtnThemeHighControlBlack_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "HighContrastBlack";
        }

        private void RadBtnThemeWindows7_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "Window7";
        }

        private void RadBtnThemeBF_Click(object sender, EventArgs e) {
            this.radRbnBarMenu.ThemeName = "ThemeBF";
        }

        #region visibilita menù


        /// <summary>
        /// Gestisce la visibilità delle voci di menù in base a:
        /// 
        /// - Tipo di programma;
        /// - Login( login di tipo amministratore; );
        /// - Abilitazione del computer al modulo;
        /// 
        /// Il caricamento della visibilità avviene prima della grafica delle voci di menù dove i paramentri
        /// sono già stati definiti a valle dell'apertura del form del login e di vefiche
        /// </summary>
        public void VisibilitaMenu() {
            const string NomeMetodo = "VisibilitaMenu";
            string nomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
         
            // Recreated on each call and kept in the public objSecurity field, with this form as
            // its senderPerGestore.
            objSecurity = new GestoreFramework.ClsSecurity(this);
            objSecurity.senderPerGestore = this;
            try {
                // These four tabs start visible for every user; the steps below may hide them
                // again.
                rbnTabEsci.Visibility                                   = Telerik.WinControls.ElementVisibility.Visible;//chiudi
                rbnTabInfo.Visibility                                   = Telerik.WinControls.ElementVisibility.Visible; //informazioni programma
                rbnTabVisualizzaLog.Visibility                          = Telerik.WinControls.ElementVisibility.Visible;//visualizza log
                rbnTabElaborazione.Visibility                           = Telerik.WinControls.ElementVisibility.Visible;//elaborazione
                
                //Verifico il computer se è abilitato al modulo TorroTia
                bool _isComputerAbilitatoBusinessFileEA = objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.TorroTia);
                
                // Only administrators get the Schedulazione and Oggetti Categorie tabs.
                if (GestoreFramework.ClsFramework.IsAmministratore)
                {
                    rbnTabSchedulazione.Visibility                          = Telerik.WinControls.ElementVisibility.Visible;
                    rbnTabOggettiCategorie.Visibility                   = Telerik.WinControls.ElementVisibility.Visible;
                }
                else
                {
                    rbnTabSchedulazione.Visibility                           = Telerik.WinControls.ElementVisibility.Hidden;
                    rbnTabOggettiCategorie.Visibility                    = Telerik.WinControls.ElementVisibility.Hidden;
                }

                // Program type CE hides the Info tab; any other type shows it.
                if (GestoreFramework.ClsFramework.TipoProgramma == ClsStrutture.enumTipoProgramma.CE)
                {
                    rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                }
                else
                {
                    rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

                //imposta la tab press del primo pulsante del menù
                rbnTorroTia.IsSelected = true;
                // rbnTorroTia is not in the list from GetListaRibbonTab, so nothing is removed and
                // all seven listed tabs get the out image.
                ImpostaMouseOver(rbnTorroTia, GetListaRibbonTab());
                rbnTorroTia.BackgroundImage = TorroTia.Properties.Resources.pulsanti_ribbon_out;

                // Placed last, this block overrides every choice above: without the TorroTia
                // module, all six tabs, Esci included, end hidden regardless of role or program
                // type. Moving it earlier would let the later steps show them again.
                if (!_isComputerAbilitatoBusinessFileEA)
                {
                    rbnTabEsci.Visibility               = Telerik.WinControls.ElementVisibility.Hidden;//chiudi
                    rbnTabInfo.Visibility               = Telerik.WinControls.ElementVisibility.Hidden; //informazioni programma
                    rbnTabVisualizzaLog.Visibility      = Telerik.WinControls.ElementVisibility.Hidden;//visualizza log
                    rbnTabElaborazione.Visibility       = Telerik.WinControls.ElementVisibility.Hidden;//elaborazione
                    rbnTabSchedulazione.Visibility      = Telerik.WinControls.ElementVisibility.Hidden;//schedulazione
                    rbnTabOggettiCategorie.Visibility   = Telerik.WinControls.ElementVisibility.Hidden;//oggetti categorie
                }
            }
            catch (Exception ex) {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(
                                                           this,
                                                           nomeFunzione,
                                                           "Si è verificata la seguente eccezione nella routine di gestione visibilità menù:" + ex.ToString(),
                                                           ClsStrutture.enumTipoErrore.Errore 
                                                                                          );
            }
        }
        #endregion

        /// <summary>
        /// Imposta il mouse over selezionado il tab corrente all'interno della lista visualizzandola di blu.
        /// </summary>
        /// <param name="rbnTabCorrente"></param>
        /// <param name="list"></param>
        private void ImpostaMouseOver(RibbonTab rbnTabCorrente, List< RibbonTab> list) {
            // The list comes fresh from GetListaRibbonTab on every call, so removing the current
            // tab does not affect later calls. For rbnTabInfo, that tab gets the over image and
            // the other six listed tabs get the out image.
            rbnTabCorrente.BackgroundImage = TorroTia.Properties.Resources.pulsanti_ribbon_over;
            list.Remove(rbnTabCorrente);
            
            foreach (RibbonTab tab in list) {
                tab.BackgroundImage = TorroTia.Properties.Resources.pulsanti_ribbon_out;
            }
        }

        /// <summary>
        /// Restituisce il nome completo di classe e metodo che lo ha chiamato, in modo da poter prelevare
        /// in seguito la classe e la funzione richiamata per la gestione degli errori.
        /// </summary>
        /// <param name="NomeClasse"></param>
        /// <param name="NomeMetodo"></param>
        /// <returns></returns>
        public static string GetChiamante(string NomeClasse, string NomeMetodo ) {
            // For example, ('FrmMenu', 'VisibilitaMenu') gives 'FrmMenu.VisibilitaMenu', which is
            // passed to GeneraErrore as the function name.
            return NomeClasse + "." + NomeMetodo;
        }

        /// <summary>
        /// Gestici il mouse over per tutte le ribbon tab presenti sul menù
        /// </summary>
        /// <returns></returns>
        public List< RibbonTab> GetListaRibbonTab() {
            // Holds seven tabs. It includes rbnTabBusFil, which is not among the ribbon's
            // CommandTabs, but leaves out rbnTorroTia.
            List< RibbonTab> list = new List< RibbonTab>()
            {
                this.rbnTabOggettiCategorie,
                this.rbnTabBusFil,
                this.rbnTabSchedulazione,
                this.rbnTabEsci,
                this.rbnTabInfo,
                this.rbnTabVisualizzaLog,
                this.rbnTabElaborazione
            };
            return list;
        }

        #region eventi pulsanti ribbon menù
        #region rbnTabStrutturaArchivio
        /// <summary>
        /// Pulsante che gestisce il cambio del colore di backgroud alla selezione dei due pulsanti presenti come 
        /// ribbon tab
        /// </summary>
        private void rbnTabStrutturaArchivio_MouseDown(object sender, MouseEventArgs e) {                    
            // Despite its name, InitializeComponent binds this handler to rbnTabElaborazione's
            // MouseDown, so it highlights that tab.
            ImpostaMouseOver(rbnTabElaborazione, GetListaRibbonTab());
        }
        #endregion

        #region rbnTabDocumenti
        /// <summary>
        /// Gestisce il mouseover portando il colore del background dell'ibbon tab selezionata
        /// </summary>
        private void rbnTabDocumenti_MouseDown(object sender, MouseEventArgs e) {
            // Bound to rbnTabSchedulazione's MouseDown.
            ImpostaMouseOver(rbnTabSchedulazione, GetListaRibbonTab());
        }
        #endregion

        #region rbnTabArchSostitutivaFirmaDigitale
        private void rbnTabArchSostitutivaFirmaDigitale_MouseDown(object sender, MouseEventArgs e) {
            // Bound to rbnTabOggettiCategorie's MouseDown.
            ImpostaMouseOver(rbnTabOggettiCategorie, GetListaRibbonTab());
        }

        #endregion

        #region rbnTabInfo

        private void rbnTabInfo_MouseDown(object sender, MouseEventArgs e) {
            ImpostaMouseOver(rbnTabInfo, GetListaRibbonTab());
        }

        private void rbnTabEsci_MouseDown(object sender, MouseEventArgs e) {
            ImpostaMouseOver(rbnTabEsci, GetListaRibbonTab());
        }
        #endregion
        #region rbnTabIntegrazioneGestionale
        private void rbnTabIntegrazioneGestionale_MouseDown(object sender, MouseEventArgs e) {
            // Bound to rbnTabVisualizzaLog's MouseDown.
            ImpostaMouseOver(rbnTabVisualizzaLog, GetListaRibbonTab());
        }
        #endregion

        #region rbnBarGroupStrutturaArchivio


        private void btnRicercaEstesa_Click(object sender, EventArgs e)
        {
        }

        private void btnFascicoli_Click(object sender, EventArgs e)
        {
        }

        private void btnVerificaDocMancanti_Click(object sender, EventArgs e)
        {
        }
        #endregion

        #region rbnBarGroupCambioDittaPassword


        private void btnCambioDitta_Click(object sender, EventArgs e)
        {
        }

        private void btnPassword_Click(object sender, EventArgs e)
        {
        }
        #endregion

        #region rbnBarGroupAnagrafica
        private void btnAnagraficaDitte_Click(object sender, EventArgs e)
        {
            // Opens a new instance on every click, without the duplicate check that
            // OpenMdiChildren performs for the same form type.
            Frm_ElaboraLink frm_Elabora = new Frm_ElaboraLink();
            frm_Elabora.MdiParent = this;
            frm_Elabora.Show();
        }



        private void btnScanner_Click(object sender, EventArgs e)
        {
            BF_Twain.Scanner scanner = new BF_Twain.Scanner();
            // This form is passed to the scanner object, which handles the scanner parameters
            // itself.
            scanner.ParametriScanner(this);
        }



        private void btnCancellazioneFascicoliTemp_Click(object sender, EventArgs e)
        {
        }

        private void btnPuliziaCartelleArchiviazione_Click(object sender, EventArgs e)
        {
        }
        #endregion

        #region rbnBarGroupArchiviazioneSostitutiva

        private void btnParametriArchSost_Click(object sender, EventArgs e)
        {
        }

        private void btnAccountMarcaTemporale_Click(object sender, EventArgs e)
        {
        }

        private void btnTipologieDocumento_Click(object sender, EventArgs e)
        {
        }


        private void btnClassiRaggruppamento_Click(object sender, EventArgs e)
        {
        }

        private void btnGestDitteImprontaInformatica_Click(object sender, EventArgs e)
        {
        }

        private void btnGestDelegatiConservazione_Click(object sender, EventArgs e)
        {
        }

        private void btnLotti_Click(object sender, EventArgs e)
        {
        }

        #endregion

        #region rbnBarGroupFirmaDigitale



        private void btnAssocOggettiCategorie_Click(object sender, EventArgs e)
        {
        }

        private void btnGestTipiDocumenti_Click(object sender, EventArgs e)
        {
        }

        private void btnGestOggetti_Click(object sender, EventArgs e)
        {
        }
        #endregion

        #region rbnBarGroupMappature
        private void btnAssOggettiCategorie_Click(object sender, EventArgs e)
        {
        }

        private void btnMapCategorieTagXML_Click(object sender, EventArgs e)
        {
        }

        #endregion

        #region rbnTabEsci
        /// <summary>
        /// Chiude il programma
        /// </summary>
        private void RbnTabEsci_Click(object sender, EventArgs e) {
            // Application.Exit runs only when the user answers Si to the exit confirmation; any
            // other answer leaves the program open.
            if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.UscitaDalSistemaConfermaS_N, ClsGestioneMessaggi.MessageBoxButtonsBF.SiNo) == ClsGestioneMessaggi.DialogResultBF.Si) {
                Application.Exit();
            }
        }

        #endregion

        #region rbnTabInfo
        private void RbnTabInfo_Click(object sender, EventArgs e) {
            // Opened directly as an MDI child, so repeated clicks open more info windows.
            InfoProdottoBF.Frm_Info frm_Info = new InfoProdottoBF.Frm_Info();
            frm_Info.MdiParent = this;
            frm_Info.WindowState = FormWindowState.Normal;
            frm_Info.Show();
        }
        #endregion

        #region rbnTabElaborazione
        private void rbnTabElaborazione_Click(object sender, EventArgs e) {
            // The Elaborazione tab and the Ditte button open the same form type, but only this
            // path goes through the duplicate check.
            Frm_ElaboraLink frm_Elabora = new Frm_ElaboraLink();
            OpenMdiChildren(frm_Elabora);   
        }
        #endregion

        #region rbnTabOggettiCategorie

        private void rbnTabOggettiCategorie_Click(object sender, EventArgs e) {
            frm_DiffAssociaCategorieLink frm_DiffAssociaCategorieLink = new frm_DiffAssociaCategorieLink();
            OpenMdiChildren(frm_DiffAssociaCategorieLink);  
        }
        #endregion

        #region rbnTabSchedulazione
        /// <summary>
        /// Schedulazione processo
        /// </summary>
        private void rbnTabSchedulazione_Click(object sender, EventArgs e) {
            // Reachable only by administrators, because VisibilitaMenu hides this tab for everyone
            // else.
            Frm_Schedula form = new Frm_Schedula();
            OpenMdiChildren(form);
        }
        #endregion

        #region rbnTabVisualizzaLog
        private void rbnTabVisualizzaLog_Click(object sender, EventArgs e) {
            Frm_VisualizzaLog visualLog = new Frm_VisualizzaLog();
            OpenMdiChildren(visualLog); 
        }
        #endregion
        #endregion

        //Metodo che apre un form come MDI child, verificando se un form dello stesso tipo è già aperto
        private void OpenMdiChildren(Form form) {
            // Looks for an open child of the same type and the same Tag. Tag is compared as object
            // references, so two null Tags count as a match.
            foreach (Form mdiChildren in this.MdiChildren) {
                if (mdiChildren.GetType() == form.GetType() && mdiChildren.Tag == form.Tag) {
                    // Any answer other than Si stops the search and opens the new form anyway. Si
                    // focuses the existing child and returns, leaving the new form unshown.
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.FormGiaAperta_SeiSicuro) != ClsGestioneMessaggi.DialogResultBF.Si) {
                        break;
                    }
                    else {
                        mdiChildren.Focus();
                        return;
                    }
                }
            }
            // The child is made an MDI child of this form and centred on screen in normal state,
            // whatever the window state of the other children.
            form.MdiParent = this;
            form.WindowState = FormWindowState .Normal;
            form.StartPosition = FormStartPosition.CenterScreen;
            
            //visualizza il form
            form.Show();  
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Stays null because InitializeComponent never assigns it, so Dispose passes straight to
        /// the base class.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadRibbonBarGroup radRibbonBarGroup1;
        private Telerik.WinControls.UI.RadButtonElement radButtonElement1;
        private Telerik.WinControls.UI.RadGalleryElement radGalleryElement1;
        private Telerik.WinControls.UI.RadGalleryItem radGalleryItem1;
        private Telerik.WinControls.UI.RadGalleryItem radGalleryItem2;
        private Telerik.WinControls.UI.RadGalleryItem radGalleryItem3;
        private Telerik.WinControls.UI.RadGalleryItem radGalleryItem4;
        private Telerik.WinControls.UI.RadGalleryItem radGalleryItem5;
        private Telerik.WinControls.UI.RadGalleryItem radGalleryItem6;
        private Telerik.WinControls.UI.RadRibbonBarGroup rbnBarGroupCambioDittaPassword;
        private Telerik.WinControls.UI.RadButtonElement btnCambioDitta;
        private Telerik.WinControls.UI.RadButtonElement btnPassword;
        private Telerik.WinControls.UI.RadButtonElement radButtonElement6;
        private Telerik.WinControls.UI.RadPanel pnlArancio;
        /// <summary>
        /// Created and included by GetListaRibbonTab for highlighting, but not added to the
        /// ribbon's CommandTabs.
        /// </summary>
        private Telerik.WinControls.UI.RibbonTab rbnTabBusFil;
        private Telerik.WinControls.UI.RadRibbonBarGroup rbnBarGroupAnagrafica;
        private Telerik.WinControls.UI.RadButtonElement btnAnagraficaDitte;
        private Telerik.WinControls.UI.RadButtonElement btnAnagraficaUtenti;
        private Telerik.WinControls.UI.RadButtonElement btnAnagraficaGruppi;
        private Telerik.WinControls.UI.RadRibbonBarGroup rbnBarGroupParametri;
        private Telerik.WinControls.UI.RadButtonElement btnGenerali;
        private Telerik.WinControls.UI.RadButtonElement btnScanner;
        private Telerik.WinControls.UI.RadButtonElement btnBarcode;
        private Telerik.WinControls.UI.RadButtonElement btnConnessioneDB;
        private Telerik.WinControls.UI.RadRibbonBarGroup rbnBarGroupUtility;
        private Telerik.WinControls.UI.RadButtonElement btnCancellazioneFascicoliTemp;
        private Telerik.WinControls.UI.RadButtonElement btnPuliziaCartelleArchiviazione;
        private Telerik.WinControls.UI.RadRibbonBarGroup rbnBarGroupModuliMacchina;
        private Telerik.WinControls.UI.RadButtonElement btnModuliMacchina;
        private Telerik.WinControls.UI.RadButtonElement btnFormFogli;
        /// <summary>
        /// First command tab; VisibilitaMenu selects it after login.
        /// </summary>
        private Telerik.WinControls.UI.RibbonTab rbnTorroTia;
        private Telerik.WinControls.UI.RibbonTab rbnTabElaborazione;
        private Telerik.WinControls.UI.RibbonTab rbnTabSchedulazione;
        private Telerik.WinControls.UI.RibbonTab rbnTabOggettiCategorie;
        private Telerik.WinControls.UI.RibbonTab rbnTabVisualizzaLog;
        private Telerik.WinControls.UI.RibbonTab rbnTabInfo;
        private Telerik.WinControls.UI.RibbonTab rbnTabEsci;
        /// <summary>
        /// Disabled in Load until a valid login, then enabled again only in normal launch mode.
        /// </summary>
        private Telerik.WinControls.UI.RadRibbonBar radRbnBarMenu;
        private Telerik.WinControls.UI.RadRibbonBarBackstageView radRibbonBarBackstageView1;

        /// <summary>
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the whole ribbon. CommandTabs receive rbnTorroTia followed by the six tabs in
        /// display order. Each of those six gets its Click and MouseDown handlers here, and the
        /// form's Load is bound to FrmMenu_Load. The rest of the class depends on these bindings,
        /// so any edit must keep them.
        /// </summary>
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmMenu));
            this.radRibbonBarGroup1 = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.radButtonElement1 = new Telerik.WinControls.UI.RadButtonElement();
            this.radGalleryElement1 = new Telerik.WinControls.UI.RadGalleryElement();
            this.radGalleryItem1 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem2 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem3 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem4 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem5 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem6 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radButtonElement6 = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabBusFil = new Telerik.WinControls.UI.RibbonTab();
            this.pnlArancio = new Telerik.WinControls.UI.RadPanel();
            this.rbnBarGroupCambioDittaPassword = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnCambioDitta = new Telerik.WinControls.UI.RadButtonElement();
            this.btnPassword = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupAnagrafica = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnAnagraficaDitte = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAnagraficaUtenti = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAnagraficaGruppi = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupParametri = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnGenerali = new Telerik.WinControls.UI.RadButtonElement();
            this.btnScanner = new Telerik.WinControls.UI.RadButtonElement();
            this.btnBarcode = new Telerik.WinControls.UI.RadButtonElement();
            this.btnConnessioneDB = new Telerik.WinControls.UI.RadButtonElement();
            this.btnFormFogli = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupUtility = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnCancellazioneFascicoliTemp = new Telerik.WinControls.UI.RadButtonElement();
            this.btnPuliziaCartelleArchiviazione = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupModuliMacchina = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnModuliMacchina = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTorroTia = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabElaborazione = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabSchedulazione = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabOggettiCategorie = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabVisualizzaLog = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabInfo = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabEsci = new Telerik.WinControls.UI.RibbonTab();
            this.radRbnBarMenu = new Telerik.WinControls.UI.RadRibbonBar();
            this.radRibbonBarBackstageView1 = new Telerik.WinControls.UI.RadRibbonBarBackstageView();
            ((System.ComponentModel.ISupportInitialize)(this.pnlArancio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRbnBarMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRibbonBarBackstageView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radRibbonBarGroup1
            // 
            this.radRibbonBarGroup1.AccessibleDescription = "oper grid";
            this.radRibbonBarGroup1.AccessibleName = "oper grid";
            this.radRibbonBarGroup1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radButtonElement1,
            this.radGalleryElement1});
            this.radRibbonBarGroup1.Margin = new System.Windows.Forms.Padding(0);
            this.radRibbonBarGroup1.MaxSize = new System.Drawing.Size(0, 0);
            this.radRibbonBarGroup1.MinSize = new System.Drawing.Size(0, 0);
            this.radRibbonBarGroup1.Name = "radRibbonBarGroup1";
            this.radRibbonBarGroup1.Text = "oper grid";
            this.radRibbonBarGroup1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radButtonElement1
            // 
            this.radButtonElement1.AccessibleDescription = "carica grid";
            this.radButtonElement1.AccessibleName = "carica grid";
            this.radButtonElement1.Class = "RibbonBarButtonElement";
            this.radButtonElement1.FlipText = false;
            this.radButtonElement1.Image = null;
            this.radButtonElement1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radButtonElement1.Name = "radButtonElement1";
            this.radButtonElement1.Text = "carica grid";
            this.radButtonElement1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.radButtonElement1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radButtonElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryElement1
            // 
            this.radGalleryElement1.AutoSize = true;
            this.radGalleryElement1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radGalleryItem1,
            this.radGalleryItem2,
            this.radGalleryItem3,
            this.radGalleryItem4,
            this.radGalleryItem5,
            this.radGalleryItem6});
            this.radGalleryElement1.MaxColumns = 2;
            this.radGalleryElement1.MaxRows = 3;
            this.radGalleryElement1.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryElement1.MinSize = new System.Drawing.Size(50, 50);
            this.radGalleryElement1.Name = "radGalleryElement1";
            this.radGalleryElement1.Padding = new System.Windows.Forms.Padding(2, 2, 0, 0);
            this.radGalleryElement1.StretchHorizontally = false;
            this.radGalleryElement1.StretchVertically = false;
            this.radGalleryElement1.Text = "";
            this.radGalleryElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem1
            // 
            this.radGalleryItem1.AccessibleDescription = "radGalleryItem1";
            this.radGalleryItem1.AccessibleName = "radGalleryItem1";
            this.radGalleryItem1.DescriptionText = "";
            this.radGalleryItem1.Image = null;
            this.radGalleryItem1.MaxSize = new System.Drawing.Size(100, 100);
            this.radGalleryItem1.Name = "radGalleryItem1";
            this.radGalleryItem1.StretchHorizontally = false;
            this.radGalleryItem1.StretchVertically = false;
            this.radGalleryItem1.Text = "";
            this.radGalleryItem1.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // radGalleryItem2
            // 
            this.radGalleryItem2.DescriptionText = "";
            this.radGalleryItem2.Image = null;
            this.radGalleryItem2.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem2.Name = "radGalleryItem2";
            this.radGalleryItem2.StretchHorizontally = false;
            this.radGalleryItem2.StretchVertically = false;
            this.radGalleryItem2.Text = "";
            this.radGalleryItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem3
            // 
            this.radGalleryItem3.DescriptionText = "";
            this.radGalleryItem3.Image = null;
            this.radGalleryItem3.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem3.Name = "radGalleryItem3";
            this.radGalleryItem3.StretchHorizontally = false;
            this.radGalleryItem3.StretchVertically = false;
            this.radGalleryItem3.Text = "";
            this.radGalleryItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem4
            // 
            this.radGalleryItem4.DescriptionText = "";
            this.radGalleryItem4.Image = null;
            this.radGalleryItem4.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem4.Name = "radGalleryItem4";
            this.radGalleryItem4.StretchHorizontally = false;
            this.radGalleryItem4.StretchVertically = false;
            this.radGalleryItem4.Text = "";
            this.radGalleryItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem5
            // 
            this.radGalleryItem5.DescriptionText = "";
            this.radGalleryItem5.Image = null;
            this.radGalleryItem5.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem5.Name = "radGalleryItem5";
            this.radGalleryItem5.StretchHorizontally = false;
            this.radGalleryItem5.StretchVertically = false;
            this.radGalleryItem5.Text = "";
            this.radGalleryItem5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem6
            // 
            this.radGalleryItem6.DescriptionText = "";
            this.radGalleryItem6.Image = null;
            this.radGalleryItem6.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem6.Name = "radGalleryItem6";
            this.radGalleryItem6.StretchHorizontally = false;
            this.radGalleryItem6.StretchVertically = false;
            this.radGalleryItem6.Text = "";
            this.radGalleryItem6.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radButtonElement6
            // 
            this.radButtonElement6.AccessibleDescription = "OFFICE 2010";
            this.radButtonElement6.AccessibleName = "OFFICE 2010";
            this.radButtonElement6.Name = "radButtonElement6";
            this.radButtonElement6.Text = "OFFICE 2010";
            this.radButtonElement6.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnTabBusFil
            // 
            this.rbnTabBusFil.AutoEllipsis = false;
            this.rbnTabBusFil.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize;
            this.rbnTabBusFil.BackgroundImage = null;
            this.rbnTabBusFil.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnTabBusFil.Class = "RibbonTab";
            this.rbnTabBusFil.Image = null;
            this.rbnTabBusFil.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rbnTabBusFil.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnTabBusFil.IsSelected = true;
            this.rbnTabBusFil.MinSize = new System.Drawing.Size(150, 8);
            this.rbnTabBusFil.Name = "rbnTabBusFil";
            this.rbnTabBusFil.Text = "";
            this.rbnTabBusFil.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // pnlArancio
            // 
            this.pnlArancio.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(221)))), ((int)(((byte)(99)))), ((int)(((byte)(26)))));
            this.pnlArancio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pnlArancio.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlArancio.Location = new System.Drawing.Point(0, 76);
            this.pnlArancio.Name = "pnlArancio";
            this.pnlArancio.RootElement.AccessibleDescription = null;
            this.pnlArancio.RootElement.AccessibleName = null;
            this.pnlArancio.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 76, 200, 100);
            this.pnlArancio.Size = new System.Drawing.Size(1220, 5);
            this.pnlArancio.TabIndex = 3;
            this.pnlArancio.ThemeName = "ThemeBF";
            // 
            // rbnBarGroupCambioDittaPassword
            // 
            this.rbnBarGroupCambioDittaPassword.AccessibleDescription = "CAMBIO";
            this.rbnBarGroupCambioDittaPassword.AccessibleName = "CAMBIO";
            this.rbnBarGroupCambioDittaPassword.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCambioDitta,
            this.btnPassword});
            this.rbnBarGroupCambioDittaPassword.Name = "rbnBarGroupCambioDittaPassword";
            this.rbnBarGroupCambioDittaPassword.Text = "Cambio";
            this.rbnBarGroupCambioDittaPassword.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnCambioDitta
            // 
            this.btnCambioDitta.AccessibleDescription = "DITTA";
            this.btnCambioDitta.AccessibleName = "DITTA";
            this.btnCambioDitta.Class = "RibbonBarButtonElement";
            this.btnCambioDitta.Image = global::TorroTia.Properties.Resources.CambioDitta;
            this.btnCambioDitta.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCambioDitta.MaxSize = new System.Drawing.Size(0, 0);
            this.btnCambioDitta.Name = "btnCambioDitta";
            this.btnCambioDitta.StretchHorizontally = true;
            this.btnCambioDitta.StretchVertically = true;
            this.btnCambioDitta.Text = "Ditta";
            this.btnCambioDitta.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnCambioDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCambioDitta.Click += new System.EventHandler(this.btnCambioDitta_Click);
            // 
            // btnPassword
            // 
            this.btnPassword.AccessibleDescription = "PASSWORD";
            this.btnPassword.AccessibleName = "PASSWORD";
            this.btnPassword.Class = "RibbonBarButtonElement";
            this.btnPassword.Image = global::TorroTia.Properties.Resources.CambioPassword;
            this.btnPassword.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPassword.Name = "btnPassword";
            this.btnPassword.Text = "Password";
            this.btnPassword.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnPassword.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPassword.Click += new System.EventHandler(this.btnPassword_Click);
            // 
            // rbnBarGroupAnagrafica
            // 
            this.rbnBarGroupAnagrafica.AccessibleDescription = "ANAGRAFICA";
            this.rbnBarGroupAnagrafica.AccessibleName = "ANAGRAFICA";
            this.rbnBarGroupAnagrafica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAnagraficaDitte,
            this.btnAnagraficaUtenti,
            this.btnAnagraficaGruppi});
            this.rbnBarGroupAnagrafica.Name = "rbnBarGroupAnagrafica";
            this.rbnBarGroupAnagrafica.Text = "Anagrafica";
            this.rbnBarGroupAnagrafica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAnagraficaDitte
            // 
            this.btnAnagraficaDitte.AccessibleDescription = "DITTE";
            this.btnAnagraficaDitte.AccessibleName = "DITTE";
            this.btnAnagraficaDitte.Class = "RibbonBarButtonElement";
            this.btnAnagraficaDitte.Image = global::TorroTia.Properties.Resources.AnagraficaDitte;
            this.btnAnagraficaDitte.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnagraficaDitte.Name = "btnAnagraficaDitte";
            this.btnAnagraficaDitte.Text = "Ditte";
            this.btnAnagraficaDitte.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAnagraficaDitte.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnagraficaDitte.Click += new System.EventHandler(this.btnAnagraficaDitte_Click);
            // 
            // btnAnagraficaUtenti
            // 
            this.btnAnagraficaUtenti.AccessibleDescription = "UTENTI";
            this.btnAnagraficaUtenti.AccessibleName = "UTENTI";
            this.btnAnagraficaUtenti.Class = "RibbonBarButtonElement";
            this.btnAnagraficaUtenti.Image = global::TorroTia.Properties.Resources.AnagraficaUtenti;
            this.btnAnagraficaUtenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnagraficaUtenti.Name = "btnAnagraficaUtenti";
            this.btnAnagraficaUtenti.Text = "Utenti";
            this.btnAnagraficaUtenti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAnagraficaUtenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAnagraficaGruppi
            // 
            this.btnAnagraficaGruppi.AccessibleDescription = "GRUPPI";
            this.btnAnagraficaGruppi.AccessibleName = "GRUPPI";
            this.btnAnagraficaGruppi.Class = "RibbonBarButtonElement";
            this.btnAnagraficaGruppi.Image = global::TorroTia.Properties.Resources.AnagraficaGruppi;
            this.btnAnagraficaGruppi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnagraficaGruppi.Name = "btnAnagraficaGruppi";
            this.btnAnagraficaGruppi.Text = "Gruppi";
            this.btnAnagraficaGruppi.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAnagraficaGruppi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnBarGroupParametri
            // 
            this.rbnBarGroupParametri.AccessibleDescription = "PARAMETRI";
            this.rbnBarGroupParametri.AccessibleName = "PARAMETRI";
            this.rbnBarGroupParametri.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnGenerali,
            this.btnScanner,
            this.btnBarcode,
            this.btnConnessioneDB,
            this.btnFormFogli});
            this.rbnBarGroupParametri.Name = "rbnBarGroupParametri";
            this.rbnBarGroupParametri.Text = "Parametri";
            this.rbnBarGroupParametri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnGenerali
            // 
            this.btnGenerali.AccessibleDescription = "GENERALI";
            this.btnGenerali.AccessibleName = "GENERALI";
            this.btnGenerali.Class = "RibbonBarButtonElement";
            this.btnGenerali.Image = global::TorroTia.Properties.Resources.ParametriGenerali;
            this.btnGenerali.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGenerali.Name = "btnGenerali";
            this.btnGenerali.Text = "Generali";
            this.btnGenerali.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnGenerali.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnScanner
            // 
            this.btnScanner.AccessibleDescription = "SCANNER";
            this.btnScanner.AccessibleName = "SCANNER";
            this.btnScanner.Class = "RibbonBarButtonElement";
            this.btnScanner.Image = global::TorroTia.Properties.Resources.ParametriScanner;
            this.btnScanner.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnScanner.Name = "btnScanner";
            this.btnScanner.Text = "Scanner";
            this.btnScanner.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnScanner.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnScanner.Click += new System.EventHandler(this.btnScanner_Click);
            // 
            // btnBarcode
            // 
            this.btnBarcode.AccessibleDescription = "BARCODE";
            this.btnBarcode.AccessibleName = "BARCODE";
            this.btnBarcode.Class = "RibbonBarButtonElement";
            this.btnBarcode.Image = global::TorroTia.Properties.Resources.ParametriBarcode;
            this.btnBarcode.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnBarcode.Name = "btnBarcode";
            this.btnBarcode.Text = "Barcode";
            this.btnBarcode.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnBarcode.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnConnessioneDB
            // 
            this.btnConnessioneDB.AccessibleDescription = "CONN DB";
            this.btnConnessioneDB.AccessibleName = "CONN DB";
            this.btnConnessioneDB.Class = "RibbonBarButtonElement";
            this.btnConnessioneDB.Image = global::TorroTia.Properties.Resources.ParametriConnessioneDB;
            this.btnConnessioneDB.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnConnessioneDB.Name = "btnConnessioneDB";
            this.btnConnessioneDB.Text = "Conn. DB";
            this.btnConnessioneDB.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnConnessioneDB.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnFormFogli
            // 
            this.btnFormFogli.AccessibleDescription = "Formato Fogli";
            this.btnFormFogli.AccessibleName = "Formato Fogli";
            this.btnFormFogli.Class = "RibbonBarButtonElement";
            this.btnFormFogli.Image = global::TorroTia.Properties.Resources.ParametriFormatoFogli;
            this.btnFormFogli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFormFogli.Name = "btnFormFogli";
            this.btnFormFogli.Text = "Formato Fogli";
            this.btnFormFogli.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFormFogli.ToolTipText = "Formato Fogli";
            this.btnFormFogli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnBarGroupUtility
            // 
            this.rbnBarGroupUtility.AccessibleDescription = "UTILITY";
            this.rbnBarGroupUtility.AccessibleName = "UTILITY";
            this.rbnBarGroupUtility.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCancellazioneFascicoliTemp,
            this.btnPuliziaCartelleArchiviazione});
            this.rbnBarGroupUtility.Name = "rbnBarGroupUtility";
            this.rbnBarGroupUtility.Text = "Utility";
            this.rbnBarGroupUtility.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnCancellazioneFascicoliTemp
            // 
            this.btnCancellazioneFascicoliTemp.AccessibleDescription = "CANC ARCHIVI TEMP";
            this.btnCancellazioneFascicoliTemp.AccessibleName = "CANC ARCHIVI TEMP";
            this.btnCancellazioneFascicoliTemp.Class = "RibbonBarButtonElement";
            this.btnCancellazioneFascicoliTemp.Image = global::TorroTia.Properties.Resources.UtilityCancellazioneFileTemporanei;
            this.btnCancellazioneFascicoliTemp.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancellazioneFascicoliTemp.Name = "btnCancellazioneFascicoliTemp";
            this.btnCancellazioneFascicoliTemp.Text = "Canc. Fascicoli Temp";
            this.btnCancellazioneFascicoliTemp.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnCancellazioneFascicoliTemp.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCancellazioneFascicoliTemp.Click += new System.EventHandler(this.btnCancellazioneFascicoliTemp_Click);
            // 
            // btnPuliziaCartelleArchiviazione
            // 
            this.btnPuliziaCartelleArchiviazione.AccessibleDescription = "CLEAR CARTELLE ARCHIVIAZIONE";
            this.btnPuliziaCartelleArchiviazione.AccessibleName = "CLEAR CARTELLE ARCHIVIAZIONE";
            this.btnPuliziaCartelleArchiviazione.Class = "RibbonBarButtonElement";
            this.btnPuliziaCartelleArchiviazione.Image = global::TorroTia.Properties.Resources.UtilityPuliziaCartellaArchiviazione;
            this.btnPuliziaCartelleArchiviazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPuliziaCartelleArchiviazione.Name = "btnPuliziaCartelleArchiviazione";
            this.btnPuliziaCartelleArchiviazione.Text = "Clear cartella archiviaz.";
            this.btnPuliziaCartelleArchiviazione.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnPuliziaCartelleArchiviazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPuliziaCartelleArchiviazione.Click += new System.EventHandler(this.btnPuliziaCartelleArchiviazione_Click);
            // 
            // rbnBarGroupModuliMacchina
            // 
            this.rbnBarGroupModuliMacchina.AccessibleDescription = "MODULI MACCHINA";
            this.rbnBarGroupModuliMacchina.AccessibleName = "MODULI MACCHINA";
            this.rbnBarGroupModuliMacchina.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnModuliMacchina});
            this.rbnBarGroupModuliMacchina.Name = "rbnBarGroupModuliMacchina";
            this.rbnBarGroupModuliMacchina.Text = "Moduli";
            this.rbnBarGroupModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnModuliMacchina
            // 
            this.btnModuliMacchina.AccessibleDescription = "MOD. MACCHINA";
            this.btnModuliMacchina.AccessibleName = "MOD. MACCHINA";
            this.btnModuliMacchina.Class = "RibbonBarButtonElement";
            this.btnModuliMacchina.Image = global::TorroTia.Properties.Resources.ModuliMacchina;
            this.btnModuliMacchina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModuliMacchina.Name = "btnModuliMacchina";
            this.btnModuliMacchina.Text = "Macchina";
            this.btnModuliMacchina.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnTorroTia
            // 
            this.rbnTorroTia.AccessibleDescription = "<html><p>Arch. sostitutiva </p><p>e firma digitale</p></html>";
            this.rbnTorroTia.AccessibleName = "<html><p>Arch. sostitutiva </p><p>e firma digitale</p></html>";
            this.rbnTorroTia.AutoEllipsis = false;
            this.rbnTorroTia.AutoSize = false;
            this.rbnTorroTia.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTorroTia.BackgroundImage")));
            this.rbnTorroTia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTorroTia.Bounds = new System.Drawing.Rectangle(0, 0, 145, 51);
            this.rbnTorroTia.Class = "RibbonTab";
            this.rbnTorroTia.Image = ((System.Drawing.Image)(resources.GetObject("rbnTorroTia.Image")));
            this.rbnTorroTia.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rbnTorroTia.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnTorroTia.IsSelected = false;
            this.rbnTorroTia.MinSize = new System.Drawing.Size(0, 0);
            this.rbnTorroTia.Name = "rbnTorroTia";
            this.rbnTorroTia.Text = "<html><p>Arch. sostitutiva </p><p>e firma digitale</p></html>";
            this.rbnTorroTia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnTabElaborazione
            // 
            this.rbnTabElaborazione.AccessibleDescription = "Elaborazione";
            this.rbnTabElaborazione.AccessibleName = "Elaborazione";
            this.rbnTabElaborazione.AutoEllipsis = false;
            this.rbnTabElaborazione.AutoSize = true;
            this.rbnTabElaborazione.BackgroundImage = global::TorroTia.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabElaborazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabElaborazione.Class = "RibbonTab";
            this.rbnTabElaborazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.rbnTabElaborazione.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabElaborazione.HorizontalLineColor = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.Image = global::TorroTia.Properties.Resources.StrutturaArchivio;
            this.rbnTabElaborazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rbnTabElaborazione.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnTabElaborazione.ImageTransparentColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(170)))), ((int)(((byte)(170)))));
            this.rbnTabElaborazione.IsSelected = false;
            this.rbnTabElaborazione.LeftShadowInnerColor1 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.LeftShadowInnerColor2 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.LeftShadowOuterColor1 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.LeftShadowOuterColor2 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.MaxSize = new System.Drawing.Size(0, 0);
            this.rbnTabElaborazione.Name = "rbnTabElaborazione";
            this.rbnTabElaborazione.RightShadowInnerColor1 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.RightShadowInnerColor2 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.RightShadowOuterColor1 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.RightShadowOuterColor2 = System.Drawing.Color.Gray;
            this.rbnTabElaborazione.Text = "Elaborazione";
            this.rbnTabElaborazione.ToolTipText = "Elaborazione collegamento differito documenti";
            this.rbnTabElaborazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabElaborazione.Click += new System.EventHandler(this.rbnTabElaborazione_Click);
            this.rbnTabElaborazione.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabStrutturaArchivio_MouseDown);
            // 
            // rbnTabSchedulazione
            // 
            this.rbnTabSchedulazione.AccessibleDescription = "Documenti";
            this.rbnTabSchedulazione.AccessibleName = "Documenti";
            this.rbnTabSchedulazione.AutoEllipsis = false;
            this.rbnTabSchedulazione.AutoSize = true;
            this.rbnTabSchedulazione.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabSchedulazione.BackgroundImage")));
            this.rbnTabSchedulazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabSchedulazione.Class = "";
            this.rbnTabSchedulazione.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabSchedulazione.Image = global::TorroTia.Properties.Resources.Documenti;
            this.rbnTabSchedulazione.IsSelected = false;
            this.rbnTabSchedulazione.Name = "rbnTabSchedulazione";
            this.rbnTabSchedulazione.Text = "Schedulazione";
            this.rbnTabSchedulazione.ToolTipText = "Documenti";
            this.rbnTabSchedulazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabSchedulazione.Click += new System.EventHandler(this.rbnTabSchedulazione_Click);
            this.rbnTabSchedulazione.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabDocumenti_MouseDown);
            // 
            // rbnTabOggettiCategorie
            // 
            this.rbnTabOggettiCategorie.AccessibleDescription = "Arch. sostitutiva e firma digitale";
            this.rbnTabOggettiCategorie.AccessibleName = "Arch. sostitutiva e firma digitale";
            this.rbnTabOggettiCategorie.AutoEllipsis = false;
            this.rbnTabOggettiCategorie.AutoSize = true;
            this.rbnTabOggettiCategorie.BackgroundImage = global::TorroTia.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabOggettiCategorie.Class = "RibbonTab";
            this.rbnTabOggettiCategorie.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabOggettiCategorie.Image = global::TorroTia.Properties.Resources.ArchiviazioneSostitutivaFirmaDigitale;
            this.rbnTabOggettiCategorie.IsSelected = false;
            this.rbnTabOggettiCategorie.Name = "rbnTabOggettiCategorie";
            this.rbnTabOggettiCategorie.Text = "Oggetti Categorie";
            this.rbnTabOggettiCategorie.ToolTipText = "Oggetti categorie";
            this.rbnTabOggettiCategorie.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabOggettiCategorie.Click += new System.EventHandler(this.rbnTabOggettiCategorie_Click);
            this.rbnTabOggettiCategorie.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabArchSostitutivaFirmaDigitale_MouseDown);
            // 
            // rbnTabVisualizzaLog
            // 
            this.rbnTabVisualizzaLog.AccessibleDescription = "Integrazione con gestionale";
            this.rbnTabVisualizzaLog.AccessibleName = "Integrazione con gestionale";
            this.rbnTabVisualizzaLog.AutoEllipsis = false;
            this.rbnTabVisualizzaLog.AutoSize = true;
            this.rbnTabVisualizzaLog.BackgroundImage = global::TorroTia.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabVisualizzaLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabVisualizzaLog.Class = "RibbonTab";
            this.rbnTabVisualizzaLog.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabVisualizzaLog.Image = global::TorroTia.Properties.Resources.IntegrazioneGestionale;
            this.rbnTabVisualizzaLog.IsSelected = false;
            this.rbnTabVisualizzaLog.Name = "rbnTabVisualizzaLog";
            this.rbnTabVisualizzaLog.Text = "Visualizza Log";
            this.rbnTabVisualizzaLog.ToolTipText = "Visualizzazione log";
            this.rbnTabVisualizzaLog.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabVisualizzaLog.Click += new System.EventHandler(this.rbnTabVisualizzaLog_Click);
            this.rbnTabVisualizzaLog.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabIntegrazioneGestionale_MouseDown);
            // 
            // rbnTabInfo
            // 
            this.rbnTabInfo.AccessibleDescription = "Info";
            this.rbnTabInfo.AccessibleName = "Info";
            this.rbnTabInfo.AutoEllipsis = false;
            this.rbnTabInfo.AutoSize = true;
            this.rbnTabInfo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabInfo.BackgroundImage")));
            this.rbnTabInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabInfo.Class = "RibbonTab";
            this.rbnTabInfo.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabInfo.Image = ((System.Drawing.Image)(resources.GetObject("rbnTabInfo.Image")));
            this.rbnTabInfo.IsSelected = false;
            this.rbnTabInfo.Name = "rbnTabInfo";
            this.rbnTabInfo.Text = "";
            this.rbnTabInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rbnTabInfo.ToolTipText = "Informazioni ";
            this.rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabInfo.Click += new System.EventHandler(this.RbnTabInfo_Click);
            this.rbnTabInfo.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabInfo_MouseDown);
            // 
            // rbnTabEsci
            // 
            this.rbnTabEsci.AccessibleDescription = "Esci";
            this.rbnTabEsci.AccessibleName = "Esci";
            this.rbnTabEsci.AutoEllipsis = false;
            this.rbnTabEsci.AutoSize = true;
            this.rbnTabEsci.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabEsci.BackgroundImage")));
            this.rbnTabEsci.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabEsci.Class = "RibbonTab";
            this.rbnTabEsci.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabEsci.Image = ((System.Drawing.Image)(resources.GetObject("rbnTabEsci.Image")));
            this.rbnTabEsci.IsSelected = false;
            this.rbnTabEsci.Name = "rbnTabEsci";
            this.rbnTabEsci.Text = "";
            this.rbnTabEsci.ToolTipText = "Esci";
            this.rbnTabEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabEsci.Click += new System.EventHandler(this.RbnTabEsci_Click);
            this.rbnTabEsci.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabEsci_MouseDown);
            // 
            // radRbnBarMenu
            // 
            this.radRbnBarMenu.ApplicationMenuAnimantionType = Telerik.WinControls.UI.FadeAnimationType.FadeOut;
            this.radRbnBarMenu.AutoSize = true;
            this.radRbnBarMenu.BackColor = System.Drawing.Color.Transparent;
            this.radRbnBarMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.radRbnBarMenu.BackstageControl = this.radRibbonBarBackstageView1;
            this.radRbnBarMenu.CommandTabs.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnTorroTia,
            this.rbnTabElaborazione,
            this.rbnTabSchedulazione,
            this.rbnTabOggettiCategorie,
            this.rbnTabVisualizzaLog,
            this.rbnTabInfo,
            this.rbnTabEsci});
            this.radRbnBarMenu.ExitButton.AccessibleDescription = "Exit";
            this.radRbnBarMenu.ExitButton.AccessibleName = "Exit";
            this.radRbnBarMenu.ExitButton.ButtonElement.AccessibleDescription = "Exit";
            this.radRbnBarMenu.ExitButton.ButtonElement.AccessibleName = "Exit";
            this.radRbnBarMenu.ExitButton.Text = "Exit";
            this.radRbnBarMenu.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(6)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.radRbnBarMenu.Location = new System.Drawing.Point(0, 0);
            this.radRbnBarMenu.Margin = new System.Windows.Forms.Padding(1);
            this.radRbnBarMenu.Name = "radRbnBarMenu";
            this.radRbnBarMenu.OptionsButton.AccessibleDescription = "Options";
            this.radRbnBarMenu.OptionsButton.AccessibleName = "Options";
            this.radRbnBarMenu.OptionsButton.ButtonElement.AccessibleDescription = "Options";
            this.radRbnBarMenu.OptionsButton.ButtonElement.AccessibleName = "Options";
            this.radRbnBarMenu.OptionsButton.Text = "Options";
            this.radRbnBarMenu.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.radRbnBarMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 400, 108);
            this.radRbnBarMenu.RootElement.StretchVertically = true;
            this.radRbnBarMenu.ShowExpandButton = false;
            this.radRbnBarMenu.Size = new System.Drawing.Size(941, 76);
            this.radRbnBarMenu.StartButtonImage = null;
            this.radRbnBarMenu.StartMenuWidth = -1;
            this.radRbnBarMenu.TabIndex = 1;
            this.radRbnBarMenu.UseCompatibleTextRendering = false;
            ((Telerik.WinControls.UI.RadRibbonBarElement)(this.radRbnBarMenu.GetChildAt(0))).Text = "";
            ((Telerik.WinControls.UI.RadToggleButtonElement)(this.radRbnBarMenu.GetChildAt(0).GetChildAt(8))).ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off;
            ((Telerik.WinControls.UI.RadToggleButtonElement)(this.radRbnBarMenu.GetChildAt(0).GetChildAt(8))).Enabled = true;
            ((Telerik.WinControls.UI.RadToggleButtonElement)(this.radRbnBarMenu.GetChildAt(0).GetChildAt(8))).ShouldPaint = false;
            ((Telerik.WinControls.UI.RadToggleButtonElement)(this.radRbnBarMenu.GetChildAt(0).GetChildAt(8))).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // radRibbonBarBackstageView1
            // 
            this.radRibbonBarBackstageView1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.radRibbonBarBackstageView1.BackColor = System.Drawing.SystemColors.ActiveBorder;
            this.radRibbonBarBackstageView1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.radRibbonBarBackstageView1.Enabled = false;
            this.radRibbonBarBackstageView1.EnableKeyMap = true;
            this.radRibbonBarBackstageView1.Location = new System.Drawing.Point(-57, 88);
            this.radRibbonBarBackstageView1.Name = "radRibbonBarBackstageView1";
            this.radRibbonBarBackstageView1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.radRibbonBarBackstageView1.RootElement.StretchHorizontally = false;
            this.radRibbonBarBackstageView1.RootElement.StretchVertically = false;
            this.radRibbonBarBackstageView1.SelectedItem = null;
            this.radRibbonBarBackstageView1.Size = new System.Drawing.Size(1055, 513);
            this.radRibbonBarBackstageView1.TabIndex = 2;
            // 
            // FrmMenu
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.ClientSize = new System.Drawing.Size(1220, 602);
            this.Controls.Add(this.pnlArancio);
            this.Controls.Add(this.radRbnBarMenu);
            this.Controls.Add(this.radRibbonBarBackstageView1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = null;
            this.Name = "FrmMenu";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Business File";
            this.ThemeName = "ThemeBF";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            this.Load += new System.EventHandler(this.FrmMenu_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlArancio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRbnBarMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRibbonBarBackstageView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
