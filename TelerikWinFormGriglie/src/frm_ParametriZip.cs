/*
 * Collects the settings for building a zip archive of documents, or, in a reduced mode, only a
 * destination path and a reason. The full constructor keeps the document list and shows the
 * password, comment, category and option groups. The two shorter constructors go through
 * initParamZip, which turns on the reduced mode, hides those groups and shows the reason field.
 * Load works out the selected categories and restores the saved window size, and FormClosed stores
 * it again. btnElabora_Click checks the folder and file name, then either hands PathFileZip and
 * Motivazione back to the caller or filters the documents by category and compresses them through
 * ClsZip.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;
using Utility;
using System.Diagnostics;
using UtilityInterfaccia;
using Telerik.WinControls.UI;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// After the dialog closes, a caller in the reduced mode reads PathFileZip and Motivazione. In
    /// the full mode the form runs the compression itself and closes only when it succeeds.
    /// </summary>
    public class frm_ParametriZip : TelerikBase
    {
        #region COSTANTI

        private const string NomeClasse = "frm_ParametriZip";
        #endregion

        #region DICHIARAZIONE DELLE VARIABILI

        /// <summary>
        /// True only when the form is built through initParamZip. It switches Load, FormClosed and
        /// btnElabora_Click to the reduced behaviour: fixed size, no size saving and no
        /// compression.
        /// </summary>
        private bool bSoloSelezioneCartella = false;
        /// <summary>
        /// When true, btnElabora_Click in the reduced mode keeps the dialog open while the reason
        /// is empty or only whitespace.
        /// </summary>
        private bool MotivazioneObbligatoria = false;
        /// <summary>
        /// Reads and writes the form size under the key "FORM_PARAMETRI_ZIP" for the current login,
        /// and only in the full mode.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        string pathLog = "";
        string pathApp = "";
        string NomeCompletoFileZip = "";
        string NomeCompletoFileLog = "";
        string CartellaDiBaseFileDaZippare = "";
        /// <summary>
        /// The documents to compress. It is null in the reduced mode, which is how Load knows to
        /// skip loading categories. btnCategorie_Click and the full branch of btnElabora_Click read
        /// it directly.
        /// </summary>
        List<Utility.Documento> listaDoc = new List<Utility.Documento>();
        /// <summary>
        /// Selected category ids, each followed by ';'. For example, ids 3 and 7 give "3;7;", and
        /// Split(';') on it returns "3", "7" and a trailing empty entry.
        /// </summary>
        private string ElencoCategorie = "";
        /// <summary>
        /// Set in the reduced mode before the reason check, so it can already hold a path while the
        /// dialog stays open asking for the reason.
        /// </summary>
        public string PathFileZip = "";
        public string Motivazione = "";

        #endregion

        #region COSTRUTTORE

        //costruttore
        public frm_ParametriZip(string _pathLog, string _pathApp, string _NomeCompletoFileZip, string _NomeCompletoFileLog, string _CartellaDiBaseFileDaZippare, List<Utility.Documento> _listaDoc)
        {
            //recupero nome metodo
            NomeMetodo = NomeClasse;
            // strChiamante is passed to GeneraErrore so the reported error names this constructor
            // as its source.
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Must run before any field that touches txtNomeFile or txtPathBase, because
                // InitializeComponent is where those controls are created.
                InitializeComponent();

                this.pathLog = _pathLog;
                this.pathApp = _pathApp;
                this.listaDoc = _listaDoc;
                this.NomeCompletoFileZip = _NomeCompletoFileZip;
                this.NomeCompletoFileLog = _NomeCompletoFileLog;
                this.CartellaDiBaseFileDaZippare = _CartellaDiBaseFileDaZippare;

                //carico il nome file in base al nome del primo documento
                this.txtNomeFile.Text = ClsGestoreFiles.GetNomeFilesFromPath(NomeCompletoFileZip);
                // The destination folder starts as the application path received by the
                // constructor.
                this.txtPathBase.Text = this.pathApp.Replace("\\", "\\");
                txtPathBase.Text = pathApp;
            }
            catch (Exception ex)
            {
                // Errors are reported and not rethrown, so the caller still gets a form, possibly
                // only partly set up.
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErrGenerico);

            }
        }

        /// <summary>
        /// Reduced mode, where the caller decides whether a reason is required.
        /// </summary>
        public frm_ParametriZip(string _NomeCompletoFileZip, bool _MotivazioneObbligatoria)
        {
            initParamZip(_NomeCompletoFileZip, _MotivazioneObbligatoria);
        }

        /// <summary>
        /// Reduced mode with the reason optional.
        /// </summary>
        public frm_ParametriZip(string _NomeCompletoFileZip)
        {
            initParamZip(_NomeCompletoFileZip, false);
        }

        /// <summary>
        /// Sets up the reduced mode. It has no try/catch, so exceptions reach whoever called the
        /// constructor.
        /// </summary>
        private void initParamZip(string _NomeCompletoFileZip, bool _MotivazioneObbligatoria)
        {
            InitializeComponent();
            this.bSoloSelezioneCartella = true;
            this.pathLog = "";
            this.pathApp = "";
            // A null listaDoc is what makes Load skip the category list.
            this.listaDoc = null;
            this.NomeCompletoFileZip = _NomeCompletoFileZip;
            this.NomeCompletoFileLog = "";
            this.CartellaDiBaseFileDaZippare = "";

            //carico il nome file in base al nome del primo documento
            this.txtNomeFile.Text = ClsGestoreFiles.GetNomeFilesFromPath(NomeCompletoFileZip);
            // pathApp was just cleared, so the folder box starts blank and btnElabora_Click
            // reports a missing path until it is filled.
            txtPathBase.Text = this.pathApp.Replace("\\", "\\");
            txtPathBase.Text = pathApp;

            // Hides the groups the reduced mode never uses and shows the reason controls, which
            // InitializeComponent leaves hidden.
            this.grdPassword.Visible = false;
            this.grdCommento.Visible = false;
            this.grdCategorieSele.Visible = false;
            this.grdOpzioni.Visible = false;
            this.txtMotivazione.Visible = true;
            this.lblMotivazione.Visible = true;
            MotivazioneObbligatoria = _MotivazioneObbligatoria;
        }
        #endregion

        #region LOAD

        //load
        private void frm_ParametriZip_Load(object sender, EventArgs e)
        {
            //recupero nome metodo
            NomeMetodo = "frm_ParametriZip_Load";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The checkbox always ends up visible, so in btnElabora_Click the Firmato flag
                // follows only its Checked state.
                chkFirmato.Visible = false;
                chkFirmato.Visible = true;
                if (listaDoc != null)
                {
                    // The first selection is every distinct category in the documents, so by
                    // default no document is filtered out.
                    IEnumerable<string> ElencoCategorie = listaDoc.Select(x => x.idCategoria.ToString()).Distinct();
                    this.ElencoCategorie = "";
                    foreach (string cat in ElencoCategorie)
                    {
                        this.ElencoCategorie += cat + ";";
                    }
                    LoadCategorieSelezionate(this.ElencoCategorie);
                }
                if (bSoloSelezioneCartella)
                {
                    // The reduced mode uses a fixed compact size and ignores any saved size.
                    this.Width = 541;
                    this.Height = 173;
                    CenterToScreen();
                }
                else
                {
                    string nomeForm = string.Empty;

                    int Width;
                    int Height;

                    // If a saved size exists it is applied and the form recentred; otherwise the
                    // designer size stays.
                    if (rec.GetRecent(ClsFramework.Login, "FORM_PARAMETRI_ZIP", out Width, out Height))
                    {
                        this.Width = Width;
                        this.Height = Height;
                        CenterToScreen();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErrGenerico);
            }
        }

        /// <summary>
        /// Looks up the categories named in the semicolon list and binds them to lvCategorie,
        /// showing Descrizione with Codice as the value. A null result leaves the list as it was.
        /// Exceptions are rethrown to the caller.
        /// </summary>
        private void LoadCategorieSelezionate(string ElencoCategorie)
        {
            try
            {
                // The array passed here includes the empty entry that comes from the trailing ';'.
                TestaCategoria_Collection c = TestaCategoria.GetCategorieTestataInLista(ElencoCategorie.Split(';').ToArray());

                if (c != null)
                {
                    this.lvCategorie.DataSource = c;
                    this.lvCategorie.DisplayMember = "Descrizione";
                    this.lvCategorie.ValueMember = "Codice";
                    this.lvCategorie.HorizontalScrollState = this.lvCategorie.HorizontalScrollState;
                }

            }
            catch 
            {
                throw;
            }
        }

        /// <summary>
        /// Stores the closing size so that the next Load in the full mode can restore it.
        /// </summary>
        private void frm_ParametriZip_FormClosed(object sender, FormClosedEventArgs e)
        {
            //recupero nome metodo
            NomeMetodo = "frm_ParametriZip_FormClosed";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!bSoloSelezioneCartella)
                {
                    // Skipped in the reduced mode so the compact size never overwrites the saved
                    // full size.
                    rec.SetRecent(ClsFramework.Login, "FORM_PARAMETRI_ZIP", Width, Height);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErrBloccante);
            }
        }
        #endregion

        #region EVENTI

        //password
        private void chkPassword_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            // The password box can be edited only while its checkbox is on. It starts read-only
            // from the designer.
            this.txtPassword.ReadOnly = !this.chkPassword.Checked;
        }

        //commento
        private void chkCommento_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            // Same rule as the password box, for the comment box.
            this.txtCommento.ReadOnly = !this.chkCommento.Checked;
        }

        /// <summary>
        /// Checks the folder typed by the user. If the folder exists, the text is normalised
        /// through ImpostaCartella. If it does not exist, the error is shown, focus goes back to
        /// the box and the text is replaced by ImpostaCartella of an empty string. A blank box is
        /// passed straight to ImpostaCartella.
        /// </summary>
        private void SetPath()
        {
            //recupero nome metodo
            NomeMetodo = "btnPathBaseFileSalvati_Click";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (!this.txtPathBase.Text.Equals(string.Empty))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(this.txtPathBase.Text, false))
                    {
                        this.txtPathBase.Text = ClsFunzioni.ImpostaCartella(this.txtPathBase.Text);
                    }
                    else
                    {
                        // The inner hosted text box is selected so the user can correct the path
                        // right away.
                        ClsGestioneMessaggi.GeneraErrore(this, strChiamante, clsErrori.enumTipoErrore.CartellaNonEsistente, Utility.ClsStrutture.enumTipoErrore.ErrBloccante, this.txtPathBase.Text);
                        ((RadHostItem)this.txtPathBase.TextBoxElement.TextBoxItem).HostedControl.Select();

                        this.txtPathBase.Text = ClsFunzioni.ImpostaCartella(string.Empty);
                    }
                }
                else
                {
                    this.txtPathBase.Text = ClsFunzioni.ImpostaCartella(this.txtPathBase.Text);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErrGenerico);
                ((RadHostItem)this.txtPathBase.TextBoxElement.TextBoxItem).HostedControl.Select();
            }
        }

        //elabora
        private void btnElabora_Click(object sender, EventArgs e)
        {
            // Filled by ClsZip.ComprimiCartella and shown as a warning or as part of a failure.
            string msgOutPut = "";

            // Checks run in this order: blank folder, blank name, folder that does not exist. Each
            // shows a blocking error and leaves the dialog open.
            if (txtPathBase.Text.Trim() == string.Empty)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.PathPercorsoInesistente, ClsStrutture.enumTipoErrore.ErrBloccante);
                return;
            }
            if (this.txtNomeFile.Text.Trim() == string.Empty)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.InserireNomeFile, ClsStrutture.enumTipoErrore.ErrBloccante);
                return;
            }
            if (!ClsGestoreFiles.EsistenzaCartella(this.txtPathBase.Text, false))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CreaCartella, ClsStrutture.enumTipoErrore.ErrBloccante, this.txtPathBase.Text);
                return;
            }

            // For example, folder C:\Out and name atti give C:\Out\atti.
            string path = this.txtPathBase.Text + "\\" + this.txtNomeFile.Text;

            string estensioneNomeFile = "";

            // With no extension found the result becomes C:\Out\atti.zip. A name that already has
            // an extension is kept as it is.
            if (!ClsGestoreFiles.TrovaEstensione(path, out estensioneNomeFile))
            {
                path += ".zip";
            }

            // The reduced mode only returns values: nothing is compressed.
            if (this.bSoloSelezioneCartella)
            {
                PathFileZip = path;
                Motivazione = txtMotivazione.Text;
                // Checked after PathFileZip and Motivazione are assigned, so a failed check leaves
                // both filled while the form stays open.
                if(MotivazioneObbligatoria && string.IsNullOrEmpty(Motivazione.Trim()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", " Inserire la motivazione", ClsStrutture.enumTipoErrore.ErrNonBloccante);
                    return;
                }
                this.Close();
                return;
            }

            string PathOutputZip = "";

            bool Firmato = false;
            // Counts only when the checkbox is both visible and checked.
            if (this.chkFirmato.Visible && this.chkFirmato.Checked)
                Firmato = true;

            // Keeps only documents whose category id is in the selection. For example, "3;7;"
            // keeps categories 3 and 7 and drops 5.
            List<Utility.Documento> DocSelezioniti = new List<Utility.Documento>();
            foreach (Utility.Documento doc in listaDoc)
                if (this.ElencoCategorie.Split(';').Contains(doc.idCategoria.ToString()))
                    DocSelezioniti.Add(doc);


            // The compression gets the selected documents, the target path and the option flags
            // with their texts. It returns the output path used below, and any message for the
            // user.
            if (ClsZip.ComprimiCartella(DocSelezioniti, path, chkConservaSeparazioneCategorie.Checked, chkPassword.Checked, this.txtPassword.Text, chkCommento.Checked, this.txtCommento.Text, Firmato, out PathOutputZip, out msgOutPut))
            {
                // A non-empty message is shown as a warning before the completion notice.
                if (!string.IsNullOrEmpty(msgOutPut))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", msgOutPut, ClsStrutture.enumTipoErrore.ErrNonBloccante);
                }
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.OperazioneCompletata, ClsStrutture.enumTipoErrore.ErrNonBloccante);

                //invio mail
                if (this.chkAllegaEmail.Checked)
                {
                    try
                    {
                        // Opens a new Outlook mail with the archive attached and shows it without
                        // blocking. Any error becomes a mail-failure message and does not stop the
                        // remaining steps.
                        Microsoft.Office.Interop.Outlook.Application outlookApp = new Microsoft.Office.Interop.Outlook.Application();
                        Microsoft.Office.Interop.Outlook.MailItem email = (Microsoft.Office.Interop.Outlook.MailItem)outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem);

                        email.Attachments.Add(path, Microsoft.Office.Interop.Outlook.OlAttachmentType.olByValue, System.Type.Missing, System.Type.Missing);
                        email.Display(false);
                    }
                    catch
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.InvioMailFallito, ClsStrutture.enumTipoErrore.ErrBloccante);
                    }
                }

                //apro cartella
                if (this.chkApriCartella.Checked)
                {
                    // The shell opens the output path returned by the compression.
                    System.Diagnostics.Process.Start(PathOutputZip);
                }

                // The form closes only after a successful compression. On failure it stays open
                // and shows msgOutPut.
                this.Close();
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.OperazioneFallita, ClsStrutture.enumTipoErrore.ErrGenerico, msgOutPut);
            }
        }

        //path
        private void btnPathBase_Click(object sender, EventArgs e)
        {
            //recupero nome metodo
            NomeMetodo = "btnPathBaseFileSalvati_Click";
            // SetPath catches its own exceptions. This handler catches only what escapes it.
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                SetPath();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ErrGenerico);
                ((RadHostItem)this.txtPathBase.TextBoxElement.TextBoxItem).HostedControl.Select();
            }
        }

        /// <summary>
        /// Builds the list of every category in the documents and opens the filter dialog modally,
        /// passing the current selection and that full list. Afterwards it takes back
        /// sElencoCategorie and reloads the list view. The button sits in grdCategorieSele, which
        /// is hidden in the reduced mode, where listaDoc is null.
        /// </summary>
        private void btnCategorie_Click(object sender, EventArgs e)
        {
            IEnumerable<string> ElencoCategorie =
                    listaDoc.Select(x => x.idCategoria.ToString()).Distinct();
            string ElencoCat = "";
            foreach (string cat in ElencoCategorie)
            {
                ElencoCat += cat + ";";
            }

            frmFiltroCategorieExport frm = new frmFiltroCategorieExport(this.ElencoCategorie, ElencoCat);
            frm.ShowDialog();
            this.ElencoCategorie = frm.sElencoCategorie;
            LoadCategorieSelezionate(this.ElencoCategorie);
            // Disposed only after sElencoCategorie has been read.
            frm.Dispose();
        }

        //esci
        private void btnEsci_Click(object sender, EventArgs e)
        {
            //chiudo la maschera
            this.Close();
        }
        #endregion

        #region codice generato automaticamente


        /// <summary>
        /// Holds the designer components and is released in Dispose.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadButton btnPathBase;
        private Telerik.WinControls.UI.RadTextBox txtPathBase;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadGroupBox grdOpzioni;
        private Telerik.WinControls.UI.RadGroupBox grdCommento;
        private Telerik.WinControls.UI.RadGroupBox grdPassword;
        private Telerik.WinControls.UI.RadTextBox txtNomeFile;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadCheckBox chkPassword;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadCheckBox chkApriCartella;
        private Telerik.WinControls.UI.RadCheckBox chkConservaSeparazioneCategorie;
        private Telerik.WinControls.UI.RadCheckBox chkAllegaEmail;
        private Telerik.WinControls.UI.RadCheckBox chkCommento;
        private Telerik.WinControls.UI.RadTextBox txtCommento;
        private Telerik.WinControls.UI.RadCheckBox chkFirmato;
        private Telerik.WinControls.UI.RadGroupBox grdCategorieSele;
        private Telerik.WinControls.UI.RadListView lvCategorie;
        private Telerik.WinControls.UI.RadButton btnCategorie;
        private Telerik.WinControls.UI.RadLabel lblMotivazione;
        private Telerik.WinControls.UI.RadTextBox txtMotivazione;
        private Telerik.WinControls.UI.RadMenu radMenu;

        /// <summary>
        /// Disposes the designer components, then the base form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Creates the controls and wires the event handlers: btnElabora and btnEsci are menu
        /// items, chkApriCartella starts checked, and the reason controls start hidden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_ParametriZip));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.grdCategorieSele = new Telerik.WinControls.UI.RadGroupBox();
            this.btnCategorie = new Telerik.WinControls.UI.RadButton();
            this.lvCategorie = new Telerik.WinControls.UI.RadListView();
            this.grdOpzioni = new Telerik.WinControls.UI.RadGroupBox();
            this.chkFirmato = new Telerik.WinControls.UI.RadCheckBox();
            this.chkApriCartella = new Telerik.WinControls.UI.RadCheckBox();
            this.chkConservaSeparazioneCategorie = new Telerik.WinControls.UI.RadCheckBox();
            this.chkAllegaEmail = new Telerik.WinControls.UI.RadCheckBox();
            this.grdCommento = new Telerik.WinControls.UI.RadGroupBox();
            this.txtCommento = new Telerik.WinControls.UI.RadTextBox();
            this.chkCommento = new Telerik.WinControls.UI.RadCheckBox();
            this.grdPassword = new Telerik.WinControls.UI.RadGroupBox();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.chkPassword = new Telerik.WinControls.UI.RadCheckBox();
            this.txtNomeFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBase = new Telerik.WinControls.UI.RadButton();
            this.txtPathBase = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtMotivazione = new Telerik.WinControls.UI.RadTextBox();
            this.lblMotivazione = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieSele)).BeginInit();
            this.grdCategorieSele.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdOpzioni)).BeginInit();
            this.grdOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFirmato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkApriCartella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkConservaSeparazioneCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllegaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCommento)).BeginInit();
            this.grdCommento.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtCommento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCommento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPassword)).BeginInit();
            this.grdPassword.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMotivazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMotivazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(533, 440);
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(533, 25);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(533, 27);
            this.radMenu.TabIndex = 6;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Elabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.lblMotivazione);
            this.splitPanel2.Controls.Add(this.txtMotivazione);
            this.splitPanel2.Controls.Add(this.grdCategorieSele);
            this.splitPanel2.Controls.Add(this.grdOpzioni);
            this.splitPanel2.Controls.Add(this.grdCommento);
            this.splitPanel2.Controls.Add(this.grdPassword);
            this.splitPanel2.Controls.Add(this.txtNomeFile);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Controls.Add(this.btnPathBase);
            this.splitPanel2.Controls.Add(this.txtPathBase);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(533, 412);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // grdCategorieSele
            // 
            this.grdCategorieSele.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdCategorieSele.BackColor = System.Drawing.Color.Transparent;
            this.grdCategorieSele.Controls.Add(this.btnCategorie);
            this.grdCategorieSele.Controls.Add(this.lvCategorie);
            this.grdCategorieSele.FooterImageIndex = -1;
            this.grdCategorieSele.FooterImageKey = "";
            this.grdCategorieSele.HeaderImageIndex = -1;
            this.grdCategorieSele.HeaderImageKey = "";
            this.grdCategorieSele.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grdCategorieSele.HeaderText = "Seleziona categorie";
            this.grdCategorieSele.Location = new System.Drawing.Point(15, 192);
            this.grdCategorieSele.Name = "grdCategorieSele";
            this.grdCategorieSele.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdCategorieSele.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdCategorieSele.Size = new System.Drawing.Size(502, 83);
            this.grdCategorieSele.TabIndex = 11;
            this.grdCategorieSele.Text = "Seleziona categorie";
            // 
            // btnCategorie
            // 
            this.btnCategorie.Location = new System.Drawing.Point(252, 21);
            this.btnCategorie.Name = "btnCategorie";
            this.btnCategorie.Size = new System.Drawing.Size(20, 20);
            this.btnCategorie.TabIndex = 13;
            this.btnCategorie.Tag = "Base";
            this.btnCategorie.Text = "...";
            this.btnCategorie.Click += new System.EventHandler(this.btnCategorie_Click);
            // 
            // lvCategorie
            // 
            this.lvCategorie.AllowColumnResize = false;
            this.lvCategorie.AllowEdit = false;
            this.lvCategorie.GroupItemSize = new System.Drawing.Size(200, 20);
            this.lvCategorie.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide;
            this.lvCategorie.ItemSize = new System.Drawing.Size(200, 20);
            this.lvCategorie.Location = new System.Drawing.Point(12, 21);
            this.lvCategorie.Name = "lvCategorie";
            this.lvCategorie.Size = new System.Drawing.Size(234, 53);
            this.lvCategorie.TabIndex = 12;
            this.lvCategorie.Tag = "Base";
            // 
            // grdOpzioni
            // 
            this.grdOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdOpzioni.BackColor = System.Drawing.Color.Transparent;
            this.grdOpzioni.Controls.Add(this.chkFirmato);
            this.grdOpzioni.Controls.Add(this.chkApriCartella);
            this.grdOpzioni.Controls.Add(this.chkConservaSeparazioneCategorie);
            this.grdOpzioni.Controls.Add(this.chkAllegaEmail);
            this.grdOpzioni.FooterImageIndex = -1;
            this.grdOpzioni.FooterImageKey = "";
            this.grdOpzioni.HeaderImageIndex = -1;
            this.grdOpzioni.HeaderImageKey = "";
            this.grdOpzioni.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grdOpzioni.HeaderText = "Opzioni";
            this.grdOpzioni.Location = new System.Drawing.Point(13, 281);
            this.grdOpzioni.Name = "grdOpzioni";
            this.grdOpzioni.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdOpzioni.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdOpzioni.Size = new System.Drawing.Size(504, 114);
            this.grdOpzioni.TabIndex = 14;
            this.grdOpzioni.Text = "Opzioni";
            this.grdOpzioni.ThemeName = "ThemeBF";
            // 
            // chkFirmato
            // 
            this.chkFirmato.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkFirmato.Location = new System.Drawing.Point(14, 87);
            this.chkFirmato.Name = "chkFirmato";
            this.chkFirmato.Size = new System.Drawing.Size(91, 16);
            this.chkFirmato.TabIndex = 18;
            this.chkFirmato.Text = "Includi firmato";
            this.chkFirmato.ThemeName = "ThemeBF";
            // 
            // chkApriCartella
            // 
            this.chkApriCartella.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkApriCartella.Location = new System.Drawing.Point(14, 43);
            this.chkApriCartella.Name = "chkApriCartella";
            this.chkApriCartella.Size = new System.Drawing.Size(339, 16);
            this.chkApriCartella.TabIndex = 16;
            this.chkApriCartella.Text = "Apri cartella destinazione file(s) .zip al termine dell\'elaborazione";
            this.chkApriCartella.ThemeName = "ThemeBF";
            this.chkApriCartella.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // chkConservaSeparazioneCategorie
            // 
            this.chkConservaSeparazioneCategorie.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkConservaSeparazioneCategorie.Location = new System.Drawing.Point(14, 21);
            this.chkConservaSeparazioneCategorie.Name = "chkConservaSeparazioneCategorie";
            this.chkConservaSeparazioneCategorie.Size = new System.Drawing.Size(207, 16);
            this.chkConservaSeparazioneCategorie.TabIndex = 15;
            this.chkConservaSeparazioneCategorie.Text = "Conserva la separazione in categorie";
            this.chkConservaSeparazioneCategorie.ThemeName = "ThemeBF";
            // 
            // chkAllegaEmail
            // 
            this.chkAllegaEmail.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkAllegaEmail.Location = new System.Drawing.Point(14, 65);
            this.chkAllegaEmail.Name = "chkAllegaEmail";
            this.chkAllegaEmail.Size = new System.Drawing.Size(347, 16);
            this.chkAllegaEmail.TabIndex = 17;
            this.chkAllegaEmail.Text = "Invia file(s) .zip coma allegati E-MAIL al termine dell\'elaborazione";
            this.chkAllegaEmail.ThemeName = "ThemeBF";
            // 
            // grdCommento
            // 
            this.grdCommento.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdCommento.BackColor = System.Drawing.Color.Transparent;
            this.grdCommento.Controls.Add(this.txtCommento);
            this.grdCommento.Controls.Add(this.chkCommento);
            this.grdCommento.FooterImageIndex = -1;
            this.grdCommento.FooterImageKey = "";
            this.grdCommento.HeaderImageIndex = -1;
            this.grdCommento.HeaderImageKey = "";
            this.grdCommento.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grdCommento.HeaderText = "Commento";
            this.grdCommento.Location = new System.Drawing.Point(273, 67);
            this.grdCommento.Name = "grdCommento";
            this.grdCommento.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdCommento.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdCommento.Size = new System.Drawing.Size(246, 119);
            this.grdCommento.TabIndex = 8;
            this.grdCommento.Text = "Commento";
            this.grdCommento.ThemeName = "ThemeBF";
            // 
            // txtCommento
            // 
            this.txtCommento.Location = new System.Drawing.Point(14, 43);
            this.txtCommento.Multiline = true;
            this.txtCommento.Name = "txtCommento";
            this.txtCommento.ReadOnly = true;
            this.txtCommento.RootElement.StretchVertically = true;
            this.txtCommento.Size = new System.Drawing.Size(218, 65);
            this.txtCommento.TabIndex = 10;
            this.txtCommento.TabStop = false;
            this.txtCommento.Text = " ";
            this.txtCommento.ThemeName = "ThemeBF";
            // 
            // chkCommento
            // 
            this.chkCommento.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkCommento.Location = new System.Drawing.Point(14, 21);
            this.chkCommento.Name = "chkCommento";
            this.chkCommento.Size = new System.Drawing.Size(118, 16);
            this.chkCommento.TabIndex = 9;
            this.chkCommento.Text = "Inserisci commento";
            this.chkCommento.ThemeName = "ThemeBF";
            this.chkCommento.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkCommento_ToggleStateChanged);
            // 
            // grdPassword
            // 
            this.grdPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdPassword.BackColor = System.Drawing.Color.Transparent;
            this.grdPassword.Controls.Add(this.txtPassword);
            this.grdPassword.Controls.Add(this.chkPassword);
            this.grdPassword.FooterImageIndex = -1;
            this.grdPassword.FooterImageKey = "";
            this.grdPassword.HeaderImageIndex = -1;
            this.grdPassword.HeaderImageKey = "";
            this.grdPassword.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grdPassword.HeaderText = "Password";
            this.grdPassword.Location = new System.Drawing.Point(15, 67);
            this.grdPassword.Name = "grdPassword";
            this.grdPassword.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdPassword.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdPassword.Size = new System.Drawing.Size(246, 119);
            this.grdPassword.TabIndex = 5;
            this.grdPassword.Text = "Password";
            this.grdPassword.ThemeName = "ThemeBF";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(14, 43);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.ReadOnly = true;
            this.txtPassword.Size = new System.Drawing.Size(219, 20);
            this.txtPassword.TabIndex = 7;
            this.txtPassword.TabStop = false;
            this.txtPassword.ThemeName = "ThemeBF";
            // 
            // chkPassword
            // 
            this.chkPassword.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkPassword.Location = new System.Drawing.Point(14, 21);
            this.chkPassword.Name = "chkPassword";
            this.chkPassword.Size = new System.Drawing.Size(113, 16);
            this.chkPassword.TabIndex = 6;
            this.chkPassword.Text = "Inserisci password";
            this.chkPassword.ThemeName = "ThemeBF";
            this.chkPassword.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkPassword_ToggleStateChanged);
            // 
            // txtNomeFile
            // 
            this.txtNomeFile.Location = new System.Drawing.Point(95, 41);
            this.txtNomeFile.Name = "txtNomeFile";
            this.txtNomeFile.Size = new System.Drawing.Size(422, 20);
            this.txtNomeFile.TabIndex = 4;
            this.txtNomeFile.TabStop = false;
            this.txtNomeFile.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(13, 45);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(75, 16);
            this.radLabel1.TabIndex = 3;
            this.radLabel1.Text = "Nome file .zip";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // btnPathBase
            // 
            this.btnPathBase.Image = ((System.Drawing.Image)(resources.GetObject("btnPathBase.Image")));
            this.btnPathBase.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBase.Location = new System.Drawing.Point(169, 17);
            this.btnPathBase.Name = "btnPathBase";
            this.btnPathBase.Size = new System.Drawing.Size(51, 22);
            this.btnPathBase.TabIndex = 1;
            this.btnPathBase.ThemeName = "ThemeBF";
            this.btnPathBase.Click += new System.EventHandler(this.btnPathBase_Click);
            // 
            // txtPathBase
            // 
            this.txtPathBase.Location = new System.Drawing.Point(226, 19);
            this.txtPathBase.Name = "txtPathBase";
            this.txtPathBase.Size = new System.Drawing.Size(291, 20);
            this.txtPathBase.TabIndex = 2;
            this.txtPathBase.TabStop = false;
            this.txtPathBase.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 19);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(150, 16);
            this.radLabel3.TabIndex = 0;
            this.radLabel3.Text = "Cartella destinazione file .zip";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // txtMotivazione
            // 
            this.txtMotivazione.Location = new System.Drawing.Point(95, 67);
            this.txtMotivazione.Name = "txtMotivazione";
            this.txtMotivazione.Size = new System.Drawing.Size(422, 20);
            this.txtMotivazione.TabIndex = 5;
            this.txtMotivazione.TabStop = false;
            this.txtMotivazione.ThemeName = "ThemeBF";
            this.txtMotivazione.Visible = false;
            // 
            // lblMotivazione
            // 
            this.lblMotivazione.BackColor = System.Drawing.Color.Transparent;
            this.lblMotivazione.Location = new System.Drawing.Point(15, 67);
            this.lblMotivazione.Name = "lblMotivazione";
            this.lblMotivazione.Size = new System.Drawing.Size(67, 16);
            this.lblMotivazione.TabIndex = 4;
            this.lblMotivazione.Text = "Motivazione";
            this.lblMotivazione.ThemeName = "ThemeBF";
            this.lblMotivazione.Visible = false;
            // 
            // frm_ParametriZip
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(533, 440);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_ParametriZip";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "PARAMETRI ZIP";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_ParametriZip_FormClosed);
            this.Load += new System.EventHandler(this.frm_ParametriZip_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategorieSele)).EndInit();
            this.grdCategorieSele.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdOpzioni)).EndInit();
            this.grdOpzioni.ResumeLayout(false);
            this.grdOpzioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFirmato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkApriCartella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkConservaSeparazioneCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllegaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCommento)).EndInit();
            this.grdCommento.ResumeLayout(false);
            this.grdCommento.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtCommento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCommento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdPassword)).EndInit();
            this.grdPassword.ResumeLayout(false);
            this.grdPassword.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMotivazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMotivazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        #endregion
    }
}
