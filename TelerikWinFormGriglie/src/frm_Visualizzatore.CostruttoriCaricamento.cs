/*
 * Builds and loads a document viewer form that can be opened in many modes: inserting a new
 * document, duplicating one, showing a RicercaEstesa list, a lotti or fascicoli view, a message
 * folder, an SDK request or an FE document. Each constructor stores its inputs in fields and then
 * calls frmVisualizzatore, which runs the registration check, lays out the split panels and hooks
 * the delete event. The Load event, or a SettaParametri reload, then calls LoadForm, which picks
 * one loading path from those fields. ResetVariabili and the bSaltaInit flag let an existing
 * instance be reused.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

using GestoreMessaggi;

using Telerik.WinControls;
using Telerik.WinControls.UI;

using Rectangle = System.Drawing.Rectangle;


namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : UtilityInterfaccia.TelerikBase
    {
        #region Constructor

        /// <summary>
        /// Duplication entry point: the flags are stored before frmVisualizzatore runs, and
        /// LoadForm later sees bCallByDuplica and calls LoadDaDuplica on docDaDuplicare.
        /// </summary>
        public frm_Visualizzatore(GestoreFramework.ClsDocumento doc, bool bProvieneSDK, bool DaDuplica, bool bInserimento)
        {
            bCallByDuplica = DaDuplica;
            SDK = bProvieneSDK;
            docDaDuplicare = doc;

            // Looks for the body value whose category field is named NomeFileOriginale; if the
            // document has no body values or no such entry, snomeFileduplicato keeps its previous
            // value.
            if (docDaDuplicare != null && docDaDuplicare.ValoriCorpo != null)
            {
                var valoreNomeFile = docDaDuplicare.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                if (valoreNomeFile != null)
                    snomeFileduplicato = valoreNomeFile.Valore;
            }
            AttivaVisualizzazioneInserimento = bInserimento;
            frmVisualizzatore();
        }

        /// <summary>
        /// Id_Msg_out selects the message folder: LoadForm hands it to LoadOutlook on the non-SDK
        /// path or to ImpostaPathOutlook on the SDK path.
        /// </summary>
        public frm_Visualizzatore(bool bInserimento, string IdMessaggio)
        {
            AttivaVisualizzazioneInserimento = bInserimento;
            Id_Msg_out = IdMessaggio;
            frmVisualizzatore();
        }

        /// <summary>
        /// Returns the form's state to that of a freshly built viewer so the same instance can be
        /// loaded again; the reload methods call it before storing their new parameters, since it
        /// clears SDK, docSDK, listaDocumentiSDK and AttivaVisualizzazioneInserimento.
        /// CallByFascicoli and bCallByDuplica are not touched here.
        /// </summary>
        private void ResetVariabili()
        {
            txtRicerca.Text = "";
            this.bRicercaMultipla = false;
            this.listaDocumentiByRicercaMultipla = null;
            this.bMessaggio = false;
            this.frmFiltroAttivo = null;
            lDocumentiOriginali = null;
            idDocumentoVisualizzareOriginali = 0;
            idCategoriaVisualizzareOriginali = 0;
            this.CallByLotti = false;
            this.CallByRicercaEstesa = false;
            this.fascicoloCorrente = null;
            this.lottoCorrente = null;
            this.bCambioPath = false;
            this.bDisabilitaSelezione = false;
            // A new empty list: frmVisualizzatore, which follows on every reload path, refills it
            // through LodDimensioniMiniature, and index 3 then points at the fourth size, 128.
            this.DimensioniMiniature = new List<int>();
            indexMiniature = 3;
            this.SDK = false;
            this.docSDK = null;
            this.docFatturaElettronicaXml = null;
            this.listaDocumentiSDK = null;
            this.ElencoFilesCartella = null;
            // -1 marks that no file from ElencoFilesCartella is loaded.
            this.indexFileCorrente = -1;
            this.bRefreshCombo = true;
            this.bDisabilitaFocusedIndexChanged = true;
            this.bInModifica = false;
            this.docCorrente = null;
            this.listaDocumenti = null;
            // clsCat is rebuilt here and again in frmVisualizzatore, bound to this form.
            clsCat = new GestoreFramework.ClsCategoria(this);
            this.lstFiltriDocCorrente = new List<Utility.ClsFiltroGenerico>();
            this.AttivaVisualizzazioneInserimento = false;

            // Header and tab captions go back to their default text.
            this.btnFiltraCategorie.Text = "Ricerca testuale";
            this.pnlIntestazione.Text = "RICERCA";
            this.pvProvaVisualizzatore.Text = "DATI DOCUMENTO";

            this.MiniatureViewer.SelectedFolder = null;
            this.MiniatureViewer.ThumbnailContextMenu = null;

            this.ucLotti1.Visible = false;
            ucAttributiDocumento.bInserimentoIncategoria = false;
            ucAttributiDocumento.IsEditabile = false;
            ucAttributiDocumento.ListaDatiUserControl = null;
            ucAttributiDocumento.ListaDatiUserControlOriginale = null;
            ucVisualizzatore.DocumentIsChanged = false;
        }

        /// <summary>
        /// With FormChiamante.None only the designer controls are created; frmVisualizzatore is
        /// skipped, so no registration check, panel layout, delete handler or tooltips are set up.
        /// </summary>
        public frm_Visualizzatore(Utility.ClsStrutture.FormChiamante oggettoChiamante)
        {
            if (oggettoChiamante == Utility.ClsStrutture.FormChiamante.None)
            {
                InitializeComponent();
                return;
            }
            CreatefrmForFascicolo(oggettoChiamante);

        }

        /// <summary>
        /// Shared by the caller-based constructors: CallByFascicoli is set only for FormFascicoli
        /// and must be set before frmVisualizzatore, which reads it to decide whether splitPanel12
        /// is kept and which side control is shown; any other caller gets the layout without that
        /// panel.
        /// </summary>
        private void CreatefrmForFascicolo(Utility.ClsStrutture.FormChiamante oggettoChiamante)
        {
            if (oggettoChiamante == Utility.ClsStrutture.FormChiamante.FormFascicoli)
                this.CallByFascicoli = true;

            frmVisualizzatore();
            this.Height = 1250;
        }

        /// <summary>
        /// The list and ids are kept in the Originali fields and also passed to
        /// LoadByRicercaEstesa, which fills the combo and shows the chosen document right away,
        /// before the form is shown.
        /// </summary>
        public frm_Visualizzatore(Utility.ClsStrutture.FormChiamante oggettoChiamante, List<Utility.Documento> lDocumenti, int idDocumentoVisualizzare, int idCategoriaVisualizzare)
        {
            if (oggettoChiamante == Utility.ClsStrutture.FormChiamante.RicercaEstesa)
                this.CallByRicercaEstesa = true;

            frmVisualizzatore();
            lDocumentiOriginali = lDocumenti;
            this.idDocumentoVisualizzareOriginali = idDocumentoVisualizzare;
            this.idCategoriaVisualizzareOriginali = idCategoriaVisualizzare;
            LoadByRicercaEstesa(lDocumenti, idDocumentoVisualizzare, idCategoriaVisualizzare);
        }

        /// <summary>
        /// Nothing is loaded when the list is null or empty. Otherwise the category combo is
        /// limited to the distinct idCategoria values in the order they first appear: for documents
        /// in categories 5, 7, 5 the combo gets 5 and 7.
        /// </summary>
        private void LoadByRicercaEstesa(List<Utility.Documento> lDocumenti, int idDocumentoVisualizzare, int idCategoriaVisualizzare)
        {
            if (lDocumenti != null)
            {
                if (lDocumenti.Count > 0)
                {
                    List<int> listaCategorie = new List<int>();

                    foreach (Utility.Documento singoloDocumento in lDocumenti)
                    {
                        if (!listaCategorie.Contains(singoloDocumento.idCategoria))
                        {
                            listaCategorie.Add(singoloDocumento.idCategoria);
                        }
                    }

                    // bRefreshCombo is held false only while the combo is filled and set back to
                    // true before CaricaDocumento loads the requested document.
                    bRefreshCombo = false;
                    LoadComboCategoriaSDK(listaCategorie, false);
                    this.listaDocumenti = lDocumenti;

                    bRefreshCombo = true;
                    CaricaDocumento(idCategoriaVisualizzare, idDocumentoVisualizzare, 0);
                    // The total is shown after a backslash, for example " \ 3" for three
                    // documents.
                    this.lblTotDocumenti.Text = " \\ " + listaDocumenti.Count.ToString();

                    // The position is the 1-based index of the entry matching both ids: with the
                    // requested document second in the list, txtIdDocumentoCorrente shows 2. If no
                    // entry matches, FindIndex returns -1 and the position shows 0.
                    int index = lDocumenti.FindIndex(X => X.idCategoria == idCategoriaVisualizzare && X.idDocumento == idDocumentoVisualizzare);

                    this.txtIdDocumentoCorrente.Text = (index + 1).ToString();
                }
            }
        }


        /// <summary>
        /// Apertura dal lotti
        /// </summary>
        /// <param name="clsLotto"></param>
        public frm_Visualizzatore(Utility.ClsStrutture.FormChiamante oggettoChiamante, GestoreFramework.ClsASLottiTestata clsLotto)
        {
            // CallByLotti must be set before frmVisualizzatore so the lotti panel is shown and
            // placed in the split container; the lot itself is applied afterwards because ucLotti1
            // is created by that setup.
            if (oggettoChiamante == Utility.ClsStrutture.FormChiamante.FormLotti)
            {
                this.CallByLotti = true;
            }
            frmVisualizzatore();
            if (clsLotto != null)
            {
                this.ucLotti1.SetLotto(clsLotto);
                AggiornaLotto(true, clsLotto);
            }
            this.Height = 1250;
        }


        /// <summary>
        /// Apertura dal fascioli
        /// </summary>
        /// <param name="fascicolo"></param>
        public frm_Visualizzatore(Utility.ClsStrutture.FormChiamante oggettoChiamante, GestoreFramework.TestaFascicolo fascicolo)
        {
            // Same layout path as the single-argument constructor; the fascicolo is passed to
            // ucFascicoli1 only when not null.
            CreatefrmForFascicolo(oggettoChiamante);
            if (fascicolo != null)
            {
                ucFascicoli1.SetFascicolo(fascicolo);
            }
        }



        /// <summary>
        /// Apertura visualizzatore dalla ricerca, va preliminarmente creato
        /// </summary>
        /// <param name="listaDocSDK"></param>
        /// <param name="bProvieneSDK"></param>
        public frm_Visualizzatore(Dictionary<int, List<int>> listaDocSDK, bool bProvieneSDK)
        {
            // Runs the full setup including InitializeComponent, since bReload is false and
            // nothing is reset.
            SettaParametriVisualizzatoreRicerca(listaDocSDK, bProvieneSDK, false);
        }

        /// <summary>
        /// Serves both construction and reuse. With bReload true the state is reset first, then the
        /// new list and SDK flag are stored so the reset cannot clear them, setup runs without
        /// InitializeComponent because the controls already exist, and LoadForm is called directly
        /// because the form's Load event has already fired.
        /// </summary>
        public void SettaParametriVisualizzatoreRicerca(Dictionary<int, List<int>> listaDocSDK, bool bProvieneSDK, bool bReload)
        {
            if (bReload)
                ResetVariabili();

            listaDocumentiSDK = listaDocSDK;
            SDK = bProvieneSDK;
            frmVisualizzatore(bReload);
            if (bReload)
                LoadForm();
        }

        /// <summary>
        /// Costruttore forms
        /// </summary>
        public frm_Visualizzatore(GestoreFramework.ClsDocumento doc, bool bProvieneSDK)
        {
            // docSDK, with SDK true, makes LoadSDK treat the form as inserting this document.
            docSDK = doc;
            SDK = bProvieneSDK;
            frmVisualizzatore();
        }

        /// <summary>
        /// Tolgo le categorie visibili se il computer non è abilitato modulo B
        /// </summary>
        /// <param name="c"></param>
        /// <returns></returns>
        private List<GestoreFramework.TestaCategoria> CheckCategorie(List<GestoreFramework.TestaCategoria> c)
        {
            // Filters the list in place and returns the same instance. When the computer lacks
            // both module B and B_SOSP, only categories whose code is in the allowed list built
            // below are kept; a computer with either module gets the list unchanged.
            try
            {
                GestoreFramework.ClsSecurity clsSec = new GestoreFramework.ClsSecurity(this);

                if (!clsSec.IsComputerAbilitatoModuloB(Utility.ClsStrutture.enumModuli.B))
                {
                    if (!clsSec.IsComputerAbilitatoModuloB(Utility.ClsStrutture.enumModuli.B_SOSP))
                    {
                        //fattura elettronica passiva ammessa
                        GestoreFramework.ClsFE_Entity_Collection coll = GestoreFramework.ClsFE_Entity.GetAllCollection(GestoreFramework.FE_TabellaDecodifica.FE_TipoDocumento);
                        // The allowed list gathers codes from the FE_TipoDocumento table, the
                        // optional parameter categories, the four RALVENIA categories, the
                        // FATT_ELETTR_PASS associations and idCategoriaFePassive; duplicates are
                        // harmless because the list is only searched with Contains.
                        List<int> codCatFe = new List<int>();
                        if (coll != null)
                        {
                            if (coll.Count > 0)
                            {
                                foreach (GestoreFramework.ClsFE_Entity c2 in coll)
                                {
                                    codCatFe.Add(c2.CodCategoria);
                                }
                            }
                        }
                        //allegati
                        GestoreFramework.ClsParametri ragg = GestoreFramework.ClsParametri.GetRecordParametri();
                        // Each parameter category is added only when its nullable id has a value.
                        if (ragg.idCategoriaAllegati != null)
                        {
                            codCatFe.Add(ragg.idCategoriaAllegati.Value);
                        }
                        //notifiche
                        if (ragg.idCategoriaNotifiche != null)
                        {
                            codCatFe.Add(ragg.idCategoriaNotifiche.Value);
                        }
                        //manuali
                        if (ragg.idCategoriaManuale != null)
                        {
                            codCatFe.Add(ragg.idCategoriaManuale.Value);
                        }

                        //RalveNia
                        codCatFe.Add(GestoreFramework.ClsRALVENIAParametri.getIdCategoriaRicevute());
                        codCatFe.Add(GestoreFramework.ClsRALVENIAParametri.getidCatIndicePdD());
                        codCatFe.Add(GestoreFramework.ClsRALVENIAParametri.getidCatIndicePdV());
                        codCatFe.Add(GestoreFramework.ClsRALVENIAParametri.getidCatRappContrInteg());

                        //Associazioni categoria - exp1 passivo
                        GestoreFramework.ClsTestaAssociazioneCategoriaGestionale.TestaAssociazioneCategoriaGestionale_Collection collAssoc = (new GestoreFramework.ClsTestaAssociazioneCategoriaGestionale(this)).GetAllCollection("FATT_ELETTR_PASS");
                        if (collAssoc != null)
                        {
                            if (collAssoc.Count > 0)
                            {
                                foreach (GestoreFramework.ClsTestaAssociazioneCategoriaGestionale assc in collAssoc)
                                {
                                    codCatFe.Add(assc.CodCategoria.Value);
                                }
                            }
                        }

                        //categoria export xml passivo
                        if (ragg.idCategoriaFePassive != null)
                        {
                            codCatFe.Add(ragg.idCategoriaFePassive.Value);
                        }

                        // Walks from the last index down so that removing c[i] does not shift the
                        // items still to be visited; with codes [1,2,3] and only 2 allowed, index
                        // 2 and then index 0 are removed, leaving [2].
                        for (int i = c.Count - 1; i >= 0; i--)
                        {
                            int codCat = c[i].Codice.Value;
                            if (!codCatFe.Contains(codCat))
                                c.Remove(c[i]);
                        }
                    }
                }
                return c;
            }
            catch (Exception)
            {
                // Any exception is swallowed and the list returned as it stands; since removal
                // happens only in the final loop, a failure while building the allowed list leaves
                // it unfiltered.
                return c;
            }
        }

        /// <summary>
        /// Applies a new fascicolo to an already built form and reloads it; unlike the other reload
        /// methods it neither resets state nor reruns setup.
        /// </summary>
        public void SettaParametriVisualizzatoreFascicolo(Utility.ClsStrutture.FormChiamante oggettoChiamante, GestoreFramework.TestaFascicolo fascicolo)
        {

            if (fascicolo != null)
            {
                ucFascicoli1.SetFascicolo(fascicolo);
            }
            LoadForm();
        }

        /// <summary>
        /// Eventualmente si può usare per rilanciare il visualizzatore con documenti diversi
        /// anzichè distruggerlo e ricrearlo
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="bProvieneSDK"></param>
        /// <param name="bReload"></param>
        public void SettaParametriVisualizzatore(GestoreFramework.ClsDocumento doc, bool bProvieneSDK, bool bReload)
        {
            // Reuse for a single document: state is reset first, then docSDK and SDK are stored
            // and the side panels are hidden.
            if (bReload)
                ResetVariabili();

            docSDK = doc;
            SDK = bProvieneSDK;
            ucFascicoli1.Visible = false;
            ucLotti1.Visible = false;
            splitPanel12.Visible = false;


            try
            {
                // splitPanel12 is taken out of the main container so the remaining panels fill the
                // form; any exception from this is ignored.
                radSplitContainerPrincipale.Controls.Remove(splitPanel12);
                radSplitContainerPrincipale.AutoSize = true;
                radSplitContainerPrincipale.Dock = DockStyle.Fill;
            }
            catch (Exception)
            {
            }

            // LoadForm runs here only on reload; on first use the Load event calls it.
            if (bReload)
                LoadForm();
        }
       

        public frm_Visualizzatore(GestoreFramework.ClsDocumento doc)
        {
            // A non-null docFatturaElettronicaXml makes LoadForm take the LoadFE branch ahead of
            // both SDK and non-SDK loading.
            docFatturaElettronicaXml = doc;
            SDK = false;
            frmVisualizzatore();
        }

        /// <summary>
        /// Inserisce un singolo documento
        /// </summary>
        public frm_Visualizzatore()
        {
            // The combo is filled after setup, using whatever AttivaVisualizzazioneInserimento
            // holds at this point.
            frmVisualizzatore();
            LoadComboCategoria(AttivaVisualizzazioneInserimento);
        }

        public frm_Visualizzatore(bool bInserimento)
        {
            AttivaVisualizzazioneInserimento = bInserimento;
            frmVisualizzatore();
        }

        /// <summary>
        /// Normal construction path: full setup including InitializeComponent.
        /// </summary>
        private void frmVisualizzatore()
        {
            frmVisualizzatore(false);
        }

        /// <summary>
        /// Common setup. Callers store CallByFascicoli, CallByLotti and SDK before calling, because
        /// the panel layout below depends on them. bSaltaInit is true only when an existing
        /// instance is reloaded and its controls already exist.
        /// </summary>
        private void frmVisualizzatore(bool bSaltaInit)
        {
            String NomeMetodo = NomeClasse;
            clsCat = new GestoreFramework.ClsCategoria(this);
            String strMsg = String.Empty;
            // If the registration check fails, an error is raised and the method returns before
            // any control is created or configured.
            if (!Utility.utilityVisualizzatore.RegistrazioneVintaSoft(ref strMsg))
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodo, strMsg, Utility.ClsStrutture.enumTipoErrore.Error);
                return;
            }

            // The thumbnail sizes are appended before the controls are created.
            LodDimensioniMiniature();
            if (!bSaltaInit)
                InitializeComponent();
            ucVisualizzatore.currentDocDeleded += new EventHandler(ucVisualizzatore_currentDocDeleded);


            // With a fascicoli or lotti caller the matching side control is shown and splitPanel12
            // is kept. Both panels are removed and added back, panel12 first, so splitPanel12 ends
            // up before splitPanel9 in the container's order.
            if (CallByFascicoli | CallByLotti)
            {
                if (CallByFascicoli)
                {
                    ucFascicoli1.Visible = true;
                    // ucFascicoli1 receives the form's SDK flag.
                    ucFascicoli1.FromSdk = SDK;
                    ucLotti1.Visible = false;
                }
                else
                {
                    ucFascicoli1.Visible = false;
                    ucLotti1.Visible = true;
                }

                this.splitPanel12.Visible = true;


                radSplitContainerPrincipale.Controls.Remove(splitPanel12);
                radSplitContainerPrincipale.Controls.Remove(splitPanel9);
                radSplitContainerPrincipale.Controls.Add(splitPanel12);

                radSplitContainerPrincipale.Controls.Add(splitPanel9);

            }
            else
            {
                // Without such a caller splitPanel12 is hidden, disposed and removed, and the
                // nested containers and views are set to AutoSize with the main container docked
                // to fill, so the remaining panels take the space.
                ucFascicoli1.Visible = false;
                ucLotti1.Visible = false;
                this.splitPanel12.Visible = false;
                this.splitPanel12.Dispose();


                radSplitContainerPrincipale.Controls.Remove(splitPanel12);


                radSplitContainerPrincipale.AutoSize = true;
                radSplitContainerPrincipale.Dock = DockStyle.Fill;

                splitPanel2.AutoSize = true;

                radSplitContainer2.AutoSize = true;

                splitPanel4.AutoSize = true;

                pnlPageView.AutoSize = true;

                pvDocumentView.AutoSize = true;
                pvProvaVisualizzatore.AutoSize = true;
                ucAttributiDocumento.AutoSize = true;
            }

            // The "Tutte le categorie" check box is hosted in chkFiltroAllCategorie; the Load
            // handler casts HostedItem back to RadCheckBoxElement, so this assignment must happen
            // first.
            RadCheckBoxElement checkBoxElement2 = new RadCheckBoxElement();
            checkBoxElement2.Text = "Tutte le categorie";
            chkFiltroAllCategorie.HostedItem = checkBoxElement2;

            InitToolTipText();
        }


        /// <summary>
        /// Overload utilizzato dall'indicizzatore
        /// o durante una nuova indicizzazione dalle categorie 
        /// o dal menu pratiche
        /// </summary>
        /// <param name="bInserimento">indica se l'indicizzatore è in fase di inserimento</param>
        /// <param name="codFascicolo">cod fascicolo se indicizzato da fascicolo</param>
        /// <param name="categorieammesse">categorie ammesse durante l'indicizzazione (vengono decurtate da quelle abilitate nel computer e dall'utente corrente)</param>
        /// <param name="oggettoChiamante">tipo oggetto chiamante</param>
        public frm_Visualizzatore(bool bInserimento, int codFascicolo, System.Collections.Generic.List<int> categorieammesse, Utility.ClsStrutture.FormChiamante oggettoChiamante)
        {

            // categorieAmmesseIndicizzazione is read by LoadBF to limit the combo to these
            // categories when inserting; bMessaggio is set after setup and is cleared again by
            // ResetVariabili.
            this.categorieAmmesseIndicizzazione = categorieammesse;
            this.idFascicoloWorkFlow = codFascicolo;
            this.AttivaVisualizzazioneInserimento = bInserimento;
            frmVisualizzatore();
            bMessaggio = true;
        }


        #endregion

        #region Metodi scatenati dalle maschere chiamanti

        /// <summary>
        /// After the viewer deletes the current document, a folder being browsed is listed again
        /// and the same position reloaded, clamped to the new last index. With five files and the
        /// fifth deleted, the new list has four, index 4 becomes 3 and the new last file is shown;
        /// deleting the second keeps index 1, which now holds the file that followed it.
        /// </summary>
        private void ucVisualizzatore_currentDocDeleded(object sender, EventArgs e)
        {
            if (ElencoFilesCartella != null)
            {
                int indexPrecedente = indexFileCorrente;
                // If CaricaDocumentiDaPath returns false, the index and the view are left as they
                // are.
                if (CaricaDocumentiDaPath(SelectedFolder))
                {
                    indexFileCorrente = indexPrecedente;
                    if (indexFileCorrente >= ElencoFilesCartella.Length - 1)
                    {
                        indexFileCorrente = ElencoFilesCartella.Length - 1;
                    }
                    CaricaFileFromFileSystem(indexFileCorrente);
                }
            }
        }

        #endregion


        #region Metodi Eventi Vari

        /// <summary>
        /// Sets hover text for the navigation and file buttons.
        /// </summary>
        private void InitToolTipText()
        {// btnOpen, btnRicaricaFiles, btnNextDocumento, btnPrimoDocumento, btnPrevDocumento, btnUltimoDocumento, btnSfogliaFile
            btnOpen.ButtonElement.ToolTipText = "Seleziona cartella";
            btnRicaricaFiles.ButtonElement.ToolTipText = "Aggiorna elenco file";
            btnNextDocumento.ButtonElement.ToolTipText = "Documento successivo";
            btnPrimoDocumento.ButtonElement.ToolTipText = "Primo documento";
            btnPrevDocumento.ButtonElement.ToolTipText = "Documento precedente";
            btnUltimoDocumento.ButtonElement.ToolTipText = "Ultimo documento";
            btnSfogliaFile.ButtonElement.ToolTipText = "Seleziona file";


        }

        void pnlIntestazione_Click(object sender, EventArgs e)
        {
        }


        /// <summary>
        /// LoadForm runs first so the content is loaded before the stored layout is applied. Each
        /// stored setting is read per login with GetRecent and applied only when it exists; several
        /// keys keep a flag in the width value rather than a size.
        /// </summary>
        private void frm_Visualizzatore_Load(object sender, EventArgs e)
        {
            LoadForm();
            this.pnlIntestazione.Click += new System.EventHandler(this.pnlIntestazione_Click);

            int height;
            int width;

            if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE", out width, out height))
            {
                this.Width = width;
                this.Height = height;
            }
            if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_MASSIMIZZATA", out width, out height))
            {
                // For the maximized key, a width of 1 means the form was left maximized.
                if (width == 1)
                {
                    this.WindowState = FormWindowState.Maximized;
                }
            }
            if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_ATTRIBUTI", out width, out height))
            {
                // For the attributes key, width 0 means the panel was collapsed; any other value
                // is its width.
                if (width == 0)
                {
                    this.splitPanel2.Collapsed = true;
                }
                else
                {
                    this.splitPanel2.Collapsed = false;
                    this.splitPanel2.Width = width;
                }
                ImpostaApriChiudi();
            }

            if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_FILTRO_ALL_CATEGORIE", out width, out height))
            {
                // For the filter key, width 0 unchecks "Tutte le categorie" and any other value
                // checks it.
                if (width == 0)
                {
                    ((RadCheckBoxElement)(chkFiltroAllCategorie.HostedItem)).Checked = false;
                }
                else
                {
                    ((RadCheckBoxElement)(chkFiltroAllCategorie.HostedItem)).Checked = true;
                }
            }

            String valoreMantieniFile = String.Empty;

            GestoreFramework.ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.MantieniFile, GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out valoreMantieniFile);

            // The MantieniFile parameter turns on chkMantieniFile only when its value is S in
            // either case; a missing or different value leaves the check box as designed.
            if (!String.IsNullOrEmpty(valoreMantieniFile) && valoreMantieniFile.ToUpper() == "S")
            {
                this.chkMantieniFile.Checked = true;
            }

            // Centering comes after the size restore so it uses the restored size.
            CenterRadFormToScreen();
            ImpostaCommandBar();

            this.btnRiepilogo.ButtonElement.ToolTipText = "Info";
            this.btnChiudi.ButtonElement.ToolTipText = "Chiudi pannello documento";
            this.btnApri.ButtonElement.ToolTipText = "Apri pannello documento";
            this.radSplitContainer2.Height = this.Height - 100;
            this.btnProtocollo1.ButtonElement.ToolTipText = "Modifica protocollo";
            this.IconaDocStatoLock.Click += new EventHandler(IconaDocStatoLock_Click);
        }

        /// <summary>
        /// Centers the form in its screen's working area only in Normal state, so a maximized form
        /// is left alone. With a working area at X 0 and 1920 wide and a 1200-wide form, X is 0 +
        /// 720/2 = 360; a 2000-wide form would give -40, which Math.Max raises to 0 so the left
        /// edge stays on screen. Y is centered and clamped the same way, then moved 30 pixels up;
        /// errors are ignored.
        /// </summary>
        private void CenterRadFormToScreen()
        {
            try
            {
                if (this.WindowState == FormWindowState.Normal)
                {
                    Rectangle screen = Screen.FromControl(this).WorkingArea;

                    this.Location = new Point
                    {

                        X = Math.Max(screen.X, screen.X + (screen.Width - this.Width) / 2),
                        Y = Math.Max(screen.Y, screen.Y + (screen.Height - this.Height) / 2) - 30

                    };
                }
            }
            catch
            {
            }

        }

        /// <summary>
        /// Chooses one loading path from the fields set by the constructors or reload methods:
        /// duplication prep first when bCallByDuplica, then LoadFE if docFatturaElettronicaXml is
        /// set, otherwise LoadBF and LoadOutlook without SDK, or LoadSDK plus the message folder
        /// when Id_Msg_out is set.
        /// </summary>
        private void LoadForm()
        {
            this.chkMantieniFile.BackColor = Color.White;
            // The document count label is cleared for every caller except lotti.
            if (!this.CallByLotti)
            {
                this.lblTotDocumenti.Text = string.Empty;
            }
            LetturaParametriConcorrenza();

            // LoadDaDuplica runs before the branch choice because with SDK it sets docSDK, which
            // LoadSDK then inserts.
            if (bCallByDuplica)
            {
                LoadDaDuplica();
            }

            if (docFatturaElettronicaXml != null)
            {
                LoadFE();
            }
            else
            {
                if (!this.SDK)

                {
                    LoadBF();
                    LoadOutlook();
                }
                else
                {
                    LoadSDK();
                    if (!String.IsNullOrEmpty(Id_Msg_out))
                    {
                        ImpostaPathOutlook();
                    }
                }
            }
        }


        /// <summary>
        /// Prepares a copy of the document's file so the duplicate can be saved as a new document.
        /// If the file is not present locally it is downloaded; if it is still missing, the error
        /// description is produced and the form is closed.
        /// </summary>
        private void LoadDaDuplica()
        {
            Boolean DaDowload = false;
            if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(docDaDuplicare.PathCompletoFileDowload, false))
            {
                docDaDuplicare.DowloadFile();
                DaDowload = true;

                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(docDaDuplicare.PathCompletoFileDowload, false))
                {
                    Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.File_NonTrovato1, new string[] { docDaDuplicare.PathCompletoFileDowload });
                    this.Close();
                    return;
                }
            }


            // The copy sits next to the file with _DocDuplicare before the extension: doc.pdf
            // becomes doc_DocDuplicare.pdf in the same folder. Any earlier copy with that name is
            // deleted first.
            System.String newFilr = System.IO.Path.GetDirectoryName(docDaDuplicare.PathCompletoFileDowload) + "\\" +
                                    System.IO.Path.GetFileNameWithoutExtension(docDaDuplicare.PathCompletoFileDowload) + "_DocDuplicare" + System.IO.Path.GetExtension(docDaDuplicare.PathCompletoFileDowload);

            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(newFilr, false))
            {
                GestoreFiles.ClsGestoreFiles.DeleteFile(newFilr, false);
            }

            GestoreFiles.ClsGestoreFiles.CopiaFile(docDaDuplicare.PathCompletoFileDowload, newFilr, GestoreFramework.TipoImpersonator.Applicativo);

            // The source is deleted only when this method downloaded it, so a file that was
            // already on disk is kept.
            if (DaDowload)
            {
                GestoreFiles.ClsGestoreFiles.DeleteFile(docDaDuplicare.PathCompletoFileDowload, false);
            }

            // The document is marked as a duplicate, IdDocumento goes to 0 (the value LoadBF gives
            // a new document) and both paths now point to the copy.
            docDaDuplicare.IsFromDuplicazione = true;
            docDaDuplicare.IdDocumento = 0;
            docDaDuplicare.PathCompletoFileDowload = newFilr;
            docDaDuplicare.PathCompletoFile = newFilr;
            docDaDuplicare.MantieniFileOriginale = true;
            if (SDK)
            {
                docSDK = docDaDuplicare;
            }

        }

        /// <summary>
        /// Only acts when Id_Msg_out is set. The category comes from the forced XML value when
        /// ForzaCategoriaOutlookAttributiXML is on and assigning it succeeds, otherwise from the
        /// default mapping for objOutlook.Tipo, applied only if positive. Errors in choosing the
        /// category are ignored and ImpostaPathOutlook still runs.
        /// </summary>
        private void LoadOutlook()
        {
            if (!String.IsNullOrEmpty(Id_Msg_out))
            {
                try
                {
                    Int32 codiceCategoria = 0;

                    if (objOutlook != null)
                    {
                        Boolean categoriaImpostata = false;
                        if (ForzaCategoriaOutlookAttributiXML)
                        {
                            //Su richiesta dell'operatore forzo a valorizzazione degli attributi dell'xml
                            try
                            {
                                cmbCambiaCategoria.SelectedValue = codiceCategoriaOutlookAttributiXML;
                                categoriaImpostata = true;
                            }
                            catch (Exception)
                            {

                            }
                        }

                        if (!categoriaImpostata)
                        {
                            Int32? codCategoriaOutlook = GestoreFramework.ClsOutlook_Mappatura_Testata.GetCategoriaDefaultByTipo(objOutlook.Tipo);
                            if (codCategoriaOutlook != null)
                            {
                                codiceCategoria = codCategoriaOutlook.Value;
                            }

                            if (codiceCategoria > 0)
                            {
                                cmbCambiaCategoria.SelectedValue = codiceCategoria;
                            }
                        }
                    }

                }
                catch (Exception)
                {

                }

                ImpostaPathOutlook();
            }
        }

        /// <summary>
        /// Looks for LOG_EMAIL\&lt;Id_Msg_out&gt; under PATH_APPLICAZIONE and falls back to
        /// PathOutlook when that folder does not exist. The first document is shown only when the
        /// folder lists successfully, but MantieniAttributi is called in either case.
        /// </summary>
        private void ImpostaPathOutlook()
        {
            String outlookPath = System.IO.Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");

            outlookPath = System.IO.Path.Combine(outlookPath, Id_Msg_out);

            if (!System.IO.Directory.Exists(outlookPath))//nel caso della visualizzazione di più documenti nel caso 
                //della visualizzazione di più documenti presenti nella cartella LOG_EMAIL target, es: Outlook 2003  CDOEX (CdoExVersion.CdoEx_v2003),
            {
                outlookPath = this.PathOutlook;
            }

            if (CaricaDocumentiDaPath(outlookPath))
            {
                this.SelectedFolder = outlookPath;
                CaricaPrimoDocumento();
            }
            ucAttributiDocumento.MantieniAttributi();
        }

        /// <summary>
        /// Limits the combo to the document's own category. A document with IdDocumento 0 is shown
        /// from its in-memory body values, with protocol change allowed if AmmettiCambioProtocollo;
        /// otherwise the form enters edit mode and loads the stored document by category and id.
        /// </summary>
        private void LoadFE()
        {
            if (docFatturaElettronicaXml != null)
            {
                List<int> categorietesta = new List<int>();
                categorietesta.Add(docFatturaElettronicaXml.IdCategoria.Value);
                docCorrente = new GestoreFramework.ClsDocumento(this);
                docCorrente = docFatturaElettronicaXml;
                LoadComboCategoriaSDK(categorietesta);
                if (docFatturaElettronicaXml.IdDocumento == 0)
                {
                    docCorrente = docFatturaElettronicaXml;
                    ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0);
                }
                else
                {
                    this.bInModifica = true;
                    CaricaDocumento(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, 0);
                    AbilitazionePulsanti();

                }

            }
        }

        /// <summary>
        /// Without insert mode this only refreshes the buttons. In insert mode the combo is limited
        /// to categorieAmmesseIndicizzazione when given, or filled normally, and a new empty
        /// document with IdDocumento 0 is started in edit mode.
        /// </summary>
        private void LoadBF()
        {
            AbilitazionePulsanti();
            if (AttivaVisualizzazioneInserimento)
            {
                if (categorieAmmesseIndicizzazione != null)
                {
                    LoadComboCategoriaSDK(categorieAmmesseIndicizzazione, false);
                }
                else
                {
                    LoadComboCategoria(AttivaVisualizzazioneInserimento);
                }
                //impostoil doc in modifica
                this.bInModifica = true;
                docCorrente = new GestoreFramework.ClsDocumento(this);
                docCorrente.IdDocumento = 0;
                // Buttons are refreshed again now that bInModifica and docCorrente are set.
                AbilitazionePulsanti();
                Inserimento();
            }
        }

        /// <summary>
        /// Builds the category list for the combo, then either inserts docSDK or, without one,
        /// loads categories in view mode.
        /// </summary>
        private void LoadSDK()
        {

            String categorieStringaInsert = string.Empty;
            String categorieStringaView = string.Empty;
            List<int> listaCategorieBoolean = new List<int>();
            if (!(docSDK == null))
            {
                // For a document not from XML, the archiving categories come from its
                // BusSalvataggio, and CategoriaOutlook is added when positive and not already
                // present.
                if (!docSDK.BusSalvataggio.FromXml)
                {
                    listaCategorieBoolean = docSDK.BusSalvataggio.GetCategorieArchiviazione(out categorieStringaInsert, out categorieStringaView, false, false, false);

                    if (CategoriaOutlook > 0)
                    {
                        if (!listaCategorieBoolean.Contains(CategoriaOutlook))
                        {
                            listaCategorieBoolean.Add(CategoriaOutlook);
                        }
                    }
                }
                else
                {
                    //categorie dell'xml
                    Dictionary<int, String> listaCatXml = GestoreFramework.ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(docSDK.BusSalvataggio.CodiceOggetto, docSDK.BusSalvataggio.TipoOggetto);
                    // From XML, the categories are the keys of the linked-object dictionary; the
                    // first key enumerated becomes docSDK.IdCategoria, and docSDK becomes the
                    // current document.
                    listaCategorieBoolean = new List<int>();
                    if (listaCatXml != null)
                    {
                        foreach (KeyValuePair<int, String> singolaCat in listaCatXml)
                        {
                            listaCategorieBoolean.Add(singolaCat.Key);
                        }
                    }
                    if (listaCategorieBoolean != null && listaCategorieBoolean.Count > 0)
                    {
                        docSDK.IdCategoria = listaCategorieBoolean[0];
                    }
                    this.docCorrente = docSDK;
                }
            }
            else
            {
                // Without docSDK, the categories are the keys of listaDocumentiSDK, the dictionary
                // passed for a search.
                if (listaDocumentiSDK != null)
                {
                    listaCategorieBoolean = new List<int>(listaDocumentiSDK.Keys);

                }
            }
            // Duplication replaces whatever was built above with every visible category, ordered
            // by description.
            if (bCallByDuplica)
            {
                List<GestoreFramework.TestaCategoria> lstCateg = GestoreFramework.ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true);
                listaCategorieBoolean = new List<int>();
                foreach (GestoreFramework.TestaCategoria singola in lstCateg)
                {
                    listaCategorieBoolean.Add(singola.Codice.Value);
                }
            }

            LoadComboCategoriaSDK(listaCategorieBoolean, false);

            if (!(docSDK == null))
            {
                Inserimento();
            }
            else
            {
                Caricacategoria();
                this.bInModifica = false;
                AbilitazionePulsanti();
            }
        }


        /// <summary>
        /// Appends the six thumbnail sizes in ascending order without clearing the list first; the
        /// reload path gets an empty list from ResetVariabili.
        /// </summary>
        private void LodDimensioniMiniature()
        {
            DimensioniMiniature.Add(32);
            DimensioniMiniature.Add(64);
            DimensioniMiniature.Add(100);
            DimensioniMiniature.Add(128);
            DimensioniMiniature.Add(256);
            DimensioniMiniature.Add(512);
        }

        #endregion
    }
}
