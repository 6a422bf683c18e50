/*
 * Holds the state of the document viewer form and the code around it. The state covers the current
 * document and its navigation list, SDK and Outlook inputs, lot and fascicle context,
 * duplicate-mode flags, and the designer controls. The constructors store the caller's inputs
 * before calling frmVisualizzatore. Lot and fascicle loaders fetch a document list, narrow the
 * category combo to the categories present and show the first document. Export and bulk-fascicle
 * actions take their documents from listaDocumenti or from the SDK map. On close, window layout is
 * saved per login unless this is a duplicate viewer, and child controls are released.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie.ArchiviazioneSostitutiva;

using GestoreMessaggi;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : UtilityInterfaccia.TelerikBase, IDisposable
    {
        /// <summary>
        /// Releases docCorrente and clears the field, then disposes the viewer control and the
        /// thumbnail viewer when present. It then calls the base Dispose and suppresses
        /// finalization.
        /// </summary>
        public void Dispose()
        {
            if (this.docCorrente != null)
            {
                this.docCorrente.Dispose();
                this.docCorrente = null;
            }
            this.ucVisualizzatore.Dispose();
            if (MiniatureViewer != null)
                MiniatureViewer.Dispose();
            base.Dispose();
            GC.SuppressFinalize(this);
        }

        #region Variabili e Proprietà
        /// <summary>
        /// This is passed to GetChiamante together with the method name to label error reports.
        /// </summary>
        private const string NomeClasse = "frm_Visualizzatore";

        /// <summary>
        /// Cleared and set to null when the form closes.
        /// </summary>
        public List<int> DimensioniMiniature = new System.Collections.Generic.List<int>();
        public int indexMiniature = 3;
        /// <summary>
        /// The six provenance fields start empty, and btnDuplica_Click copies them into a duplicate
        /// viewer.
        /// </summary>
        public string OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_SERIE = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_REGISTRO = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE = "";

        // per chiedere se aggiornare o no
        private bool IsMostraMessaggioAggiorna = true;

        /// <summary>
        /// Set by the same-email search and cleared by btnRimuoviFiltriCategorie_Click. While it is
        /// true, the category combo lists only the categories with hits.
        /// </summary>
        private bool bRicercaMultipla = false;
        /// <summary>
        /// Stays null until the same-email search finds hits. Each hit is also added to
        /// listaDocumenti.
        /// </summary>
        private List<Documento> listaDocumentiByRicercaMultipla;

        private bool bMessaggio;
        public bool bCambioPath;

        public bool bDisabilitaSelezione;

        public GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();
        /// <summary>
        /// Starts at -1, and btnDuplica_Click passes it to ImpostaRicerca when it reloads the
        /// current search.
        /// </summary>
        private int indexFileCorrente = -1;

        private string pathCartellaEstratti = string.Empty;
        private string pathCartellaLocaleUtente = string.Empty;

        private bool IsModuloCheckInOutAbilitato = false;

        private bool IsModuloCheckInOutAbilitato_FileGrafici = false;

        private bool IsLockFileEstratto = false;

        private bool IsLockFileEstrattoOwner = false;
        private string utenteFileEstratto = string.Empty;

        //outlook
        private ClsOutlook objOutlook;
        private int codiceCategoriaOutlookAttributiXML;
        private bool ForzaCategoriaOutlookAttributiXML;
        private int CategoriaOutlook = 0;
        private string Id_Msg_out = "";
        private string PathOutlook = "";
        private Dictionary<int, string> ElencoValoriCampiOutlook = new Dictionary<int, string>();

        private frmFiltroDinamico frmFiltroAttivo;
        private List<Documento> lDocumentiOriginali;
        private int idDocumentoVisualizzareOriginali;
        private int idCategoriaVisualizzareOriginali;

        //lotti
        public bool CallByLotti;
        public bool CallByRicercaEstesa;
        private ClsASLottiTestata lottoCorrente;

        //fascicoli
        public bool CallByFascicoli;
        private TestaFascicolo fascicoloCorrente;

        //workflow
        private List<int> categorieAmmesseIndicizzazione;
        private int? idFascicoloWorkFlow;

        //SDK
        private bool SDK;
        private ClsDocumento docSDK = null;
        public ClsDocumento docFatturaElettronicaXml = null;
        /// <summary>
        /// Maps a category code to the ids of SDK documents. GetListaDocDaSDK flattens it into a
        /// list of Documento entries.
        /// </summary>
        private Dictionary<int, List<int>> listaDocumentiSDK = null;

        private string[] ElencoFilesCartella;

        /// <summary>
        /// While true, removing the category filter does not reload documents, and the invoice
        /// button stays visible after use.
        /// </summary>
        private bool bInModifica = false;
        /// <summary>
        /// Lowered while the category combo's data source is replaced, and raised again once the
        /// combo is bound.
        /// </summary>
        private bool bRefreshCombo = true;
        private bool bDisabilitaFocusedIndexChanged = true;

        /// <summary>
        /// The document shown in the viewer. Dispose releases it and sets it to null.
        /// </summary>
        private ClsDocumento docCorrente;
        /// <summary>
        /// The navigation list. Loaders show its first element and put its count in the counter
        /// label.
        /// </summary>
        private List<Documento> listaDocumenti;

        private ClsCategoria clsCat;

        /// <summary>
        /// Passed to ImpostaRicerca when the current search is rerun.
        /// </summary>
        private List<Utility.ClsFiltroGenerico> lstFiltriDocCorrente = new List<Utility.ClsFiltroGenerico>();

        //usare per usare la duplica
        public bool bCallByDuplica = false;
        /// <summary>
        /// In duplicate mode, its downloaded file is deleted when the form closes, and its category
        /// is preselected in the combo.
        /// </summary>
        public ClsDocumento docDaDuplicare;
        private string snomeFileduplicato = "";

        bool AttivaVisualizzazioneInserimento;
        #endregion

        #region Costruttori

        /// <summary>
        /// This Outlook constructor also receives a source document, the SDK flag and a category.
        /// The fields are assigned before frmVisualizzatore runs, and the file checkbox is forced
        /// on and locked after it.
        /// </summary>
        public frm_Visualizzatore(ClsDocumento doc, bool bProvieneSDK, string IdMessaggio, string _PathOutlook, bool bInserimento, ClsOutlook _objOutlook, int Categoria, Dictionary<int, string> _ElencoValoriCampiOutlook, int _codiceCatgoriaOutlook)
        {
            Id_Msg_out = IdMessaggio;
            objOutlook = _objOutlook;
            PathOutlook = _PathOutlook;
            CategoriaOutlook = Categoria;
            AttivaVisualizzazioneInserimento = bInserimento;

            docSDK = doc;
            SDK = bProvieneSDK;
            ElencoValoriCampiOutlook = _ElencoValoriCampiOutlook;
            codiceCategoriaOutlookAttributiXML = _codiceCatgoriaOutlook;
            this.frmVisualizzatore();
            chkMantieniFile.Checked = true;
            chkMantieniFile.Enabled = false;
        }

        /// <summary>
        /// The SDK constructor stores only the document, message id, SDK flag and insert flag, and
        /// leaves the file checkbox as the designer sets it.
        /// </summary>
        public frm_Visualizzatore(ClsDocumento doc, bool bProvieneSDK, string IdMessaggio, bool bInserimento)
        {
            AttivaVisualizzazioneInserimento = bInserimento;

            this.docSDK = doc;
            this.Id_Msg_out = IdMessaggio;
            SDK = bProvieneSDK;
            this.frmVisualizzatore();
        }

        /// <summary>
        /// This Outlook constructor has no source document, but it can force the XML attribute
        /// category through _bforzaCategoriaOutlook. The file checkbox is locked on, as in the
        /// other Outlook overload.
        /// </summary>
        public frm_Visualizzatore(bool bInserimento, string IdMessaggio, string _PathOutlook, ClsOutlook _objOutlook, Dictionary<int, string> _ElencoValoriCampiOutlook, int _codiceCatgoriaOutlook, bool _bforzaCategoriaOutlook)
        {
            AttivaVisualizzazioneInserimento = bInserimento;

            Id_Msg_out = IdMessaggio;
            objOutlook = _objOutlook;
            PathOutlook = _PathOutlook;
            ElencoValoriCampiOutlook = _ElencoValoriCampiOutlook;
            codiceCategoriaOutlookAttributiXML = _codiceCatgoriaOutlook;
            ForzaCategoriaOutlookAttributiXML = _bforzaCategoriaOutlook;
            this.frmVisualizzatore();
            chkMantieniFile.Checked = true;
            chkMantieniFile.Enabled = false;
        }

        #endregion

        #region Codice generato dalla Progettazione Windows Form

        /// <summary>
        /// The designer's component container, released by Dispose(bool).
        /// </summary>
        private System.ComponentModel.IContainer components;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel2;
        private SplitPanel splitPanel1;
        private RadPanel pnlComandiVisualizzatore;
        private RadSplitContainer radSplitContainer2;
        private SplitPanel splitPanel3;
        private SplitPanel splitPanel4;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private RadPanel pnlThumbnailAltro;
        private RadPanel pnlThumbnailAltoRicerca;
        private RadButton btnOpen;
        private RadTextBox txtRicerca;
        private RadPanel pnlBarraArancio;
        private RadSplitContainer radSplitContainer3;
        private SplitPanel splitPanel5;
        private RadPanel pnlCmdViewerAlto;
        private SplitPanel splitPanel6;
        private Telerik.WinControls.EllipseShape ellipseShape1;
        private RadLabel lblTotDocumenti;
        private RadTextBox txtIdDocumentoCorrente;
        private RadButton btnUltimoDocumento;
        private RadButton btnNextDocumento;
        private RadButton btnPrevDocumento;
        private RadButton btnPrimoDocumento;
        private RadPanel pnlPageView;
        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private RadPanel pnlUserControlViewer;
        private UserControlViewer_Base userControlViewer_Base1;
        private UserControlDocumento userControlDocumento1;
        private RadCommandBar radCommandBarMenu;
        private CommandBarRowElement commandBarRowElementMenu;
        private CommandBarStripElement cmdBarSecondaria;
        private CommandBarButton btnInserimento;
        private CommandBarButton btnRicercaModifica;
        private CommandBarButton btnAcquisisciDocumenti;
        private CommandBarButton btnFirmaDigitalmenteFileCorrente;
        private CommandBarButton btnFirmaDigitFileFiltrati;
        private CommandBarButton btnCancellaFileFirmato;
        private CommandBarButton btnAssociaFileCorrenteaLotto;
        private CommandBarButton btnAssociaFileFiltratiALotto;
        private CommandBarButton btnRimuoviFileDaLotto;
        private CommandBarStripElement cmdBarPrincipale;
        private CommandBarButton btnEntraInModifica;
        private CommandBarButton btnSalva;
        private CommandBarButton btnAnnulla;
        private CommandBarButton btnElimina;
        private CommandBarButton btnFascicola;
        private CommandBarButton btnFascicolaAll;
        private CommandBarButton btnExportAll;
        private RadButton btnRicaricaFiles;
        private CommandBarButton btnFiltraDocumenti;
        private RadDropDownList cmbCambiaCategoria;
        private RadPanel pnlIntestazione;
        private CommandBarRowElement commandBarRowElement1;
        private RadSplitContainer radSplitContainerPrincipale;
        private RadCheckBox chkMantieniFile;
        private SplitPanel splitPanel7;
        private SplitPanel splitPanel8;
        private SplitPanel splitPanel9;
        private CommandBarRowElement commandBarRowElement3;
        private UserControlViewer_Base ucVisualizzatore;
        private RadPageView pvDocumentView;
        private RadPageViewPage pvThumbnailView;
        private RadPanel pnlThumbnail;
        private RadPageViewPage pvProvaVisualizzatore;
        private UserControlDocumento ucAttributiDocumento;
        private CommandBarButton btnAnnullaFiltri;
        private CommandBarButton btnAggiornaAttributi;
        private CommandBarButton btnEliminaTutti;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private RadSplitContainer radSplitContainer4;
        private SplitPanel splitPanel10;
        private System.Windows.Forms.GroupBox thumbnailsGroupBox;
        private System.Windows.Forms.Label sizeLabel;
        private SplitPanel splitPanel11;
        private FolderThumbnailViewer MiniatureViewer;
        private RadDropDownList thumbnailSizeComboBox;
        private CommandBarStripElement cmdBarTerza;
        private CommandBarTextBox txtFiltroCategorie;
        private CommandBarButton btnFiltraCategorie;
        private RadButton radBrnZoomPiu;
        private RadButton radBtnZoomMeno;
        private CommandBarHostItem chkFiltroAllCategorie;
        private SplitPanel splitPanel12;
        private UcFascicoli ucFascicoli1;
        private RadCheckBox chkBloccaCategoria;
        private CommandBarStripElement commandBarStripElement2;
        private CommandBarButton btnTogliDaFascicolo;
        private RadButton btnRiepilogo;
        private CommandBarRowElement commandBarRowElement2;
        private CommandBarStripElement commandBarStripElement3;
        private RadButton lblFascicoli;
        private RadButton btnInLotto;
        private TelerikWinFormGriglie.ArchiviazioneSostitutiva.UcLotti ucLotti1;
        private RadButton btnIfoFileFirmato;
        private RadButton btnIfoFileFE;
        private CommandBarButton btnChiudi2;
        private RadButton btnSfogliaFile;
        private RadButton btnApri;
        private RadButton btnChiudi;
        private RadButton btnInfoMultifile;
        private CommandBarButton btnAssociazioneMultipla;
        private CommandBarButton btnVisualizzaAssociazioneMultipla;
        private CommandBarStripElement cmdBarCheckInOut;
        private CommandBarButton cmbtnCheckIn;
        private CommandBarButton cmbtnCheckIn_Next;
        private RadButton IconaDocStatoLock;
        private CommandBarButton cmbtnUndocheckout;
        private RadCheckBox chkSalvaCartellaIntera;
        private RadButton btnProtocollo1;
        private CommandBarButton btnDuplica;
        private RadButton btnfiltraStessaEmail;
        private CommandBarButton btnRimuoviFiltriCategorie;
        private RadButton btnValorizzaAttributi_FE;

        #endregion

        #region Evento di chiusura

        /// <summary>
        /// Raised from the FormClosed handler after the layout settings are saved. Exceptions
        /// thrown by subscribers are swallowed there.
        /// </summary>
        [Category("Action"), Description("Generato quando si chiude la pagina.")]
        public event EventHandler currentFormClose;

        #endregion

        #region LOTTI

        /// <summary>
        /// Returns bPulisci: false when the lot has documents, otherwise the value passed in. For
        /// example, an empty lot with bPulisci true shows a warning, unloads the document, clears
        /// the combo and returns true.
        /// </summary>
        private bool AggiornaLotto(bool bPulisci, ClsASLottiTestata lotto)
        {

            ClsASLottiTestata lottoManager = new ClsASLottiTestata(this);
            // This local list shadows the field of the same name, and it is assigned to
            // this.listaDocumenti only when it is non-empty.
            List<Documento> listaDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(lotto.Codice.Value);

            if (listaDocumenti != null && listaDocumenti.Count > 0)
            {
                //dovrebbe otterre la lista dei documenti a partire dal numero di sequenza nella query, ordinati per numero
                //e quindi prendere lo 0
                //fissiamo il documento corrente in base alle descrizioni
                List<Int32> CategorieAmmesse = new List<int>();
                // Collects each category present once, so the combo offers only categories that
                // hold lot documents.
                foreach (Documento doc in listaDocumenti)
                {
                    if (!CategorieAmmesse.Contains(doc.idCategoria))
                    {
                        CategorieAmmesse.Add(doc.idCategoria);
                    }
                }
                bRefreshCombo = false;
                // This overload reloads with Caricacategoria when more than one category is
                // present. The first lot document is then loaded explicitly.
                LoadComboCategoriaSDK(CategorieAmmesse);
                this.listaDocumenti = listaDocumenti;
                bRefreshCombo = true;
                CaricaDocumento(listaDocumenti[0].idCategoria, listaDocumenti[0].idDocumento, 0);
                lblTotDocumenti.Text = " \\ " + listaDocumenti.Count.ToString();
                txtIdDocumentoCorrente.Text = (1).ToString();
                lblTotDocumenti.Visible = true;
                // The lot is remembered only after its documents have been loaded.
                lottoCorrente = lotto;
                bPulisci = false;
            }
            else
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ELENCODOCUMENTIVUOTO, ClsStrutture.enumTipoErrore.WARNING);

            if (bPulisci)
            {
                // Clearing happens only when the caller asked for it and the lot turned out empty.
                ScaricaDocumento(true, 0);
                cmbCambiaCategoria.Items.Clear();
                lottoCorrente = null;
            }
            return bPulisci;
        }

        #endregion

        #region FASCICOLI

        /// <summary>
        /// Like AggiornaLotto, except that when bPulisci is true the view is cleared before the
        /// documents are loaded. It returns false once documents were shown.
        /// </summary>
        private bool AggiornaFascicolo(bool bPulisci, TestaFascicolo fascicolo)
        {

            ClsFascicolo fascicoloManager = new ClsFascicolo(this);
            List<Documento> listaDocumenti = fascicoloManager.GetDocumentiPerFascicolo(fascicolo.Codice.Value);

            if (bPulisci)
            {
                ScaricaDocumento(true, 0);
                cmbCambiaCategoria.Items.Clear();
                fascicoloCorrente = null;
            }

            // Collects each category present once before binding the combo and showing the first
            // fascicle document.
            if (listaDocumenti != null && listaDocumenti.Count > 0)
            {
                //dovrebbe otterre la lista dei documenti a partire dal numero di sequenza nella query, ordinati per numero
                //e quindi prendere lo 0
                //fissiamo il documento corrente in base alle descrizioni
                List<Int32> CategorieAmmesse = new List<int>();
                foreach (Documento doc in listaDocumenti)
                {
                    if (!CategorieAmmesse.Contains(doc.idCategoria))
                    {
                        CategorieAmmesse.Add(doc.idCategoria);
                    }
                }
                bRefreshCombo = false;
                LoadComboCategoriaSDK(CategorieAmmesse);
                this.listaDocumenti = listaDocumenti;
                bRefreshCombo = true;
                CaricaDocumento(listaDocumenti[0].idCategoria, listaDocumenti[0].idDocumento, 0);
                lblTotDocumenti.Text = " \\ " + listaDocumenti.Count.ToString();
                txtIdDocumentoCorrente.Text = (1).ToString();
                fascicoloCorrente = fascicolo;
                bPulisci = false;
            }
            else
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ELENCODOCUMENTIVUOTO, ClsStrutture.enumTipoErrore.WARNING);

            if (bPulisci)
            {
                ScaricaDocumento(true, 0);
                cmbCambiaCategoria.Items.Clear();
                fascicoloCorrente = null;
            }
            return bPulisci;
        }

        private void btnTogliDaFascicolo_Click(object sender, EventArgs e)
        {
            // Removing works only in a viewer opened for fascicles, with a current document and a
            // fascicle that has a code.
            if (CallByFascicoli)
            {
                if (this.docCorrente != null && fascicoloCorrente != null)
                {
                    if (fascicoloCorrente.Codice.HasValue)
                    {
                        if (this.docCorrente.EliminaDaFascicolo(fascicoloCorrente.Codice.Value))
                        {
                            bool bPulisci = true;
                            // The fascicle is reloaded with clearing requested. If the removed
                            // document was the last one, the view and the combo are emptied.
                            bPulisci = AggiornaFascicolo(bPulisci, fascicoloCorrente);

                        }
                        else
                            ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.IDFASCICOLOVUOTO, ClsStrutture.enumTipoErrore.INFORMATION);
                    }
                }
            }
        }

        private void btnFascicola_Click(object sender, EventArgs e)
        {
            if (this.docCorrente != null)
            {
                // A saved document with read-only permission cannot be put into a fascicle. An
                // unsaved document is always allowed.
                if (this.docCorrente.PermessoDoc == ClsStrutture.enumPermessi.Lettura && this.docCorrente.IdDocumento != 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DOCUMENTONONSELEZIONATO, ClsStrutture.enumTipoErrore.INFORMATION);
                }
                else
                {
                    frmRicercaFascicolo frmRicercaFascicolo = new frmRicercaFascicolo(this.docCorrente, this.MdiParent, SDK);
                    frmRicercaFascicolo.ShowDialog();
                    lblFascicoli.Visible = false;
                    // After the modal search closes, the fascicle label is hidden and the file
                    // info is refreshed before the dialog is disposed.
                    VisualizzaInfoFile();
                    frmRicercaFascicolo.Dispose();
                }
            }
        }

        private void btnExportAll_Click(object sender, EventArgs e)
        {
            if (this.docCorrente != null)
            {
                //Controllo preliminari prima di avviare la creazione dello zip
                string monitorPath = "", fileName = "";
                string serie = "", annoRegistro = "", registro = "";
                string strErrore = "";
                // Zip preconditions are checked first. Only registro from their outputs is passed
                // to the parameters dialog below.
                if (!ClsZip.ControlliPreliminariZip("exportFile", out monitorPath, out fileName, out serie, out annoRegistro, out registro, out strErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", strErrore, ClsStrutture.enumTipoErrore.WARNING);
                    return;
                }

                // A copy of listaDocumenti is taken so that the permission filtering below does
                // not shrink the navigation list. In SDK mode the flattened SDK map is used
                // instead.
                List<Utility.Documento> documenti = new List<Utility.Documento>(listaDocumenti);
                if (SDK && listaDocumentiSDK != null)
                    documenti = GetListaDocDaSDK();

                List<int> idCategoria = new List<int>();
                foreach (Utility.Documento documento in documenti)
                {
                    if (!idCategoria.Contains(documento.idCategoria))
                        idCategoria.Add(documento.idCategoria);
                }

                foreach (int cat in idCategoria)
                {
                    // Categories with the copy permission keep all their documents. Without it, a
                    // category with no extended per-user permission loses all its documents.
                    if (!ClsCategoria.GetCategoriaPErmessiCopiaFile(cat))
                    {
                        if (!ClsUtenteVisibilita.GetCategoriaConPermessiEstesiCopiaUtenteDitta(cat))
                        {
                            documenti.RemoveAll(x => x.idCategoria == cat);       
                        }
                        else
                        {
                            // With the extended permission, each document of the category is
                            // fetched, and only those with Super or Supervisore permission are
                            // kept and re-added at the end of the list.
                            List<Documento> documenticat = new List<Documento>();
                            foreach(Documento documento in documenti)
                            {
                                if(documento.idCategoria== cat)
                                {
                                    ClsDocumento doc = ClsDocumento.GetDocumentoById(documento.idCategoria,documento.idDocumento,false);
                                    if(doc.PermessoDoc == ClsStrutture.enumPermessi.Super || doc.PermessoDoc == ClsStrutture.enumPermessi.Supervisore)
                                    {
                                        documenticat.Add(documento);
                                    }
                                }
                            }
                            documenti.RemoveAll(x => x.idCategoria == cat);
                            foreach(Documento documento in documenticat)
                            {
                                documenti.Add(documento);
                            }
                        }
                    }
                }

                // When filtering removes every document, the search-permission message is shown
                // and no zip dialog opens.
                if (documenti.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.NOPERMESSORICERCA, ClsStrutture.enumTipoErrore.INFORMATION);
                    return;
                }

                //mostro la maschera dei parametri di compattazione.
                frm_ParametriZip ecc = new frm_ParametriZip("", "", "exportFile.zip","",registro,documenti);
                ecc.ShowDialog();
                ecc.Dispose();                
            }
            else
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DOCUMENTONONSELEZIONATO, ClsStrutture.enumTipoErrore.INFORMATION);
        }

        private List<Documento> GetListaDocDaSDK()
        {
            try
            {
                List<Utility.Documento> documenti = new List<Documento>();
                // Flattens the map into pairs in key order; for example {5: [10, 11]} gives (5,
                // 10) and (5, 11). Any exception makes the method return null.
                foreach (int key in listaDocumentiSDK.Keys)
                    foreach (int iddoc in listaDocumentiSDK[key].ConvertAll(x => x))
                        documenti.Add(new Documento(key, iddoc));
                return documenti;
            }
            catch (Exception)
            {
                return null;
            }
        }

        private void btnFascicolaAll_Click(object sender, EventArgs e)
        {
            if (this.docCorrente != null)
            {
                // Unlike the export, this uses listaDocumenti itself rather than a copy. SDK mode
                // uses the flattened map.
                List<Utility.Documento> documenti = listaDocumenti;
                if (SDK && listaDocumentiSDK != null)
                    documenti = GetListaDocDaSDK();
                frmRicercaFascicolo frmRicercaFascicolo = new frmRicercaFascicolo(documenti,this.MdiParent, SDK);
                frmRicercaFascicolo.ShowDialog();
                lblFascicoli.Visible = false;
                // After the dialog, the current document's fascicle is reread from storage. The
                // casts require IdCategoria and IdDocumento to have values.
                this.docCorrente.Fascicolo = CorpoFascicolo.GetByDocumento((int)this.docCorrente.IdCategoria, (int)this.docCorrente.IdDocumento);
                VisualizzaInfoFile();
                frmRicercaFascicolo.Dispose();
            }
            else
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DOCUMENTONONSELEZIONATO, ClsStrutture.enumTipoErrore.INFORMATION);

        }

        #endregion

        #region Evento frm_Visualizzatore_Load

        private bool LoadComboCategoriaSDK(List<int> categorieammesse)
        {
            // Defaults to Reload true, so loading more than one category, or exactly one, also
            // calls Caricacategoria.
            return LoadComboCategoriaSDK(categorieammesse, true);
        }

        private void frm_Visualizzatore_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_Visualizzatore_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            if (frmFiltroAttivo != null)
            {
                frmFiltroAttivo.Close();
            }

            // A duplicate viewer deletes the downloaded file of docDaDuplicare, if it exists, and
            // drops the reference.
            if (bCallByDuplica)
            {
                if (docDaDuplicare != null && GestoreFiles.ClsGestoreFiles.EsistenzaFile(docDaDuplicare.PathCompletoFileDowload))
                    GestoreFiles.ClsGestoreFiles.DeleteFile(docDaDuplicare.PathCompletoFileDowload);
                docDaDuplicare = null;
            }

            try
            {
                // Only a viewer that is not a duplicate saves its layout per login: window size,
                // attribute panel size, maximized state and the all-categories filter flag.
                if (!bCallByDuplica)
                {
                    rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE", this.Width, this.Height);
                    // A collapsed attribute panel is stored with width 0 and its height. Otherwise
                    // its width is stored with the form height.
                    if (splitPanel2.Collapsed)
                        rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_ATTRIBUTI", 0, splitPanel2.Height);
                    else
                        rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_ATTRIBUTI", splitPanel2.Width, this.Height);

                    if (this.WindowState == FormWindowState.Maximized)
                        rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_MASSIMIZZATA", 1, 1);
                    else
                        rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_MASSIMIZZATA", 0, 0);

                    if (((RadCheckBoxElement)this.chkFiltroAllCategorie.HostedItem).Checked)
                        rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_FILTRO_ALL_CATEGORIE", 1, 1);
                    else
                        rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VISUALIZZATORE_FILTRO_ALL_CATEGORIE", 0, 0);

                }

                // The close event is raised last inside the try block, so a failure while saving
                // settings skips it.
                if (this.currentFormClose != null)
                    currentFormClose(this, new EventArgs());
            }
            catch
            {
            }
            finally
            {
                // The finally block always runs. It detaches the deleted-document handler,
                // disposes the child controls and drops the shared references.
                this.ucVisualizzatore.DeleteObj();
                this.ucVisualizzatore.currentDocDeleded -= new EventHandler(ucVisualizzatore_currentDocDeleded);
                this.ucVisualizzatore.Dispose();
                this.ucAttributiDocumento.Dispose();
                this.ucFascicoli1.Dispose();
                this.ucLotti1.Dispose();
                if (DimensioniMiniature != null)
                {
                    DimensioniMiniature.Clear();
                    DimensioniMiniature = null;
                }
                docSDK = null;
                rec = null;
            }
            
            
        }

        private bool LoadComboCategoriaSDK(List<int> categorieammesse, bool Reload)
        {
            NomeMetodo = "LoadComboCategoria";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // bRefreshCombo stays false while the combo is rebound. If an exception occurs, it
                // is left false.
                this.bRefreshCombo = false;

                //metto le categorie relativi a documenti già inseriti
                List<TestaCategoria> appo = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false);

                // The loop walks backwards so that removing an entry does not skip the next one.
                // Every visible category whose code is not admitted is dropped.
                for (int i = appo.Count - 1; i >= 0; i--)
                {
                    if (!categorieammesse.Contains(appo[i].Codice.Value))
                    {
                        appo.Remove(appo[i]);
                    }
                }

                cmbCambiaCategoria.Width = 200;
                cmbCambiaCategoria.DisplayMember = "Descrizione";
                cmbCambiaCategoria.ValueMember = "Codice";
                // The combo is bound to the result of CheckCategorie, not directly to appo. The
                // counts below still come from appo.
                cmbCambiaCategoria.DataSource = CheckCategorie(appo);
                // With several categories the first is selected. In duplicate mode the duplicated
                // document's category is selected instead, when the bound list contains it.
                if (appo.Count > 1)
                {
                    if (!bMessaggio)
                    {
                        bMessaggio = true;
                    }
                    cmbCambiaCategoria.SelectedIndex = 0;

                    if (bCallByDuplica && docDaDuplicare != null)
                    {
                        if (docDaDuplicare.IdCategoria.HasValue && (cmbCambiaCategoria.DataSource as List<GestoreFramework.TestaCategoria>).Find(x => x.Codice == docDaDuplicare.IdCategoria.Value) != null)
                            cmbCambiaCategoria.SelectedValue = docDaDuplicare.IdCategoria.Value;
                    }
                    this.bRefreshCombo = true;
                    // Caricacategoria runs only when Reload is true and at least one category
                    // remains.
                    if (Reload)
                        Caricacategoria();
                }
                else
                    if (appo.Count == 0)
                    {
                        // With no categories the combo is cleared, disabled and shows "Categoria
                        // non presente".
                        cmbCambiaCategoria.SelectedIndex = -1;
                        this.cmbCambiaCategoria.Text = "Categoria non presente";
                        this.cmbCambiaCategoria.Enabled = false;
                    }
                    else if (appo.Count == 1)
                    {
                        // With a single category nothing is selected explicitly; the combo is only
                        // re-enabled for refresh before the optional reload.
                        this.bRefreshCombo = true;
                        if (Reload)
                            Caricacategoria();
                    }

                this.bRefreshCombo = true;
                return true;

            }
            catch (Exception ex)
            {
                // Any exception is reported with its full text and returns false.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERROR);
                return false;
            }
        }
        
        #endregion
    }
}
