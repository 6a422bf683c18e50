/*
 * Export dialog that saves the current document to a chosen folder, or zips it and attaches the
 * zip to a new Outlook mail. The constructor takes the document and its decoded page images, fills
 * the page and extension drop-downs from the page count and the incoming file name, and pre-fills
 * both name boxes. The Elabora menu item branches on the selected radio option. Disk export goes
 * through SalvaFileAs, which either downloads the document unchanged or re-encodes the images with
 * the encoder that matches the destination extension. The e-mail path writes copies into the App
 * folder, zips them and deletes the copies before opening the mail.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Threading;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.IO;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Codecs;
using Vintasoft.Imaging.Codecs.Decoders;
using Vintasoft.Imaging.Codecs.Encoders;
using Vintasoft.Imaging.ImageProcessing;
using Vintasoft.Imaging.Utils;
using Vintasoft.Imaging.Metadata;
using GestoreMessaggi;
using GestoreFramework;
using Utility;

using UtilityInterfaccia;
using GestoreFiles;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Form holding the export options; the page images in imagesCorrente and the document in
    /// docCorrente are shared by every handler below.
    /// </summary>
    public class frm_exportFile : UtilityInterfaccia.TelerikBase
    {

        #region VARIABILI E COSTANTI PRIVATE

        /// <summary>
        /// Passed to GetChiamante so error reports name this form as the caller.
        /// </summary>
        private const string NomeClasse = "frm_exportFile";

        /// <summary>
        /// Page images supplied by the caller. Count decides whether the page picker is shown,
        /// which extensions are offered, and whether SalvaFileAs saves one image or the whole
        /// collection.
        /// </summary>
        private ImageCollection imagesCorrente = null;

        public ClsRecent rec = new GestoreFramework.ClsRecent();
        
        /// <summary>
        /// Replaced by the constructor argument; the placeholder only matters when the
        /// parameterless constructor is used.
        /// </summary>
        private ClsDocumento docCorrente = new ClsDocumento(null);

        /// <summary>
        /// Extension found in the incoming file name, or "" if none was found.
        /// cmbPagine_SelectedIndexChanged reuses it to re-select the same entry after rebuilding
        /// the list.
        /// </summary>
        private string estensione = ""; 

        #region PROPRIETA/METODI PER EFFETTUARE LA CONVERSIONE DI UN FILE

        // Stream utilizzato per la destinazione PDF nelle conversioni di un file multipag
        // in un file PDF, e da un PDF in un multipag
        private FileStream _multipageDestStream = null;
        // multipage encoder utilizzato per la codifica del PDF
        private MultipageEncoderBase _multipageEncoder = null;
        // Motore di rendering utilizzato per la sorgente PDF
        private RenderingSettings _renderingSettings = null;
        // Nome del file di origine
        private string _sourceFilename = string.Empty;
        // Nome del file di destinazione
        private string _destFilename = string.Empty;
        // Oggetto Thread utilizzato per eseguire la conversione
        private Thread _convertThread = null;
        // Flag che indica la cancellazione della conversione
        private bool _cancelConvertation = false;
        // Flag che indica se si è verificato un errore o meno
        private bool _convertationError = false;
        #endregion

        #region CONTROLLI

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadRadioButton btnInviaEmail;
        private Telerik.WinControls.UI.RadRadioButton optSalvaSuDisco;
        private Telerik.WinControls.UI.RadGroupBox gbSalvaSuDisco;
        private Telerik.WinControls.UI.RadButton btnPathBase;
        private Telerik.WinControls.UI.RadTextBox txtPathBase;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtNomeFile;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadGroupBox gbSendEmail;
        private Telerik.WinControls.UI.RadTextBox txtNomeAllegato;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadDropDownList cmbEstenzione;
        private Telerik.WinControls.UI.RadCheckBox chkFirmato;
        private Telerik.WinControls.UI.RadDropDownList cmbPagine;
        private Telerik.WinControls.UI.RadLabel lblPagina;

        #endregion
        
        #endregion
      
        #region COSTRUTTORI -----------------------------------------------------------------------

        /// <summary>
        ///  Costruttore
        /// </summary>        
        /// <remarks>Utilizzato dalla designer window.</remarks>
        public frm_exportFile()
        {
            // Only builds the controls; imagesCorrente stays null, so the handlers that read its
            // Count need the other constructor.
            this.InitializeComponent();
        }


        /// <summary>
        /// costruttore
        /// </summary>
        /// <param name="_Doc"></param>
        /// <param name="NomeFile"></param>
        /// <returns>nulla</returns>              
        public frm_exportFile(ClsDocumento _Doc, string NomeFile, ImageCollection images)
            : base()
        {
            // The constructor reports errors under the class name, since no method name is set
            // here.
            this.NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                docCorrente = _Doc;
                imagesCorrente = images;

                List<string> lstEstensioni = LoadEstensioniAmmesse(images.Count);
                // With zero or one image only index 0 exists, so there is nothing to choose and
                // the page picker is hidden.
                if (images.Count <= 1)
                {
                    this.cmbPagine.Visible = false;
                    this.lblPagina.Visible = false;
                }
                else
                {
                    this.cmbPagine.Visible = true;
                    this.lblPagina.Visible = true;
                    // caricamento delle pagine
                    for (int iNumPag = 1; iNumPag <= images.Count; iNumPag++)
                    {
                        // Items show 1..N with the page number as the value. For 3 images the list
                        // is 1, 2, 3, then Tutte with value 0, which SalvaFileAs and
                        // cmbPagine_SelectedIndexChanged read as all pages.
                        this.cmbPagine.Items.Add(new Telerik.WinControls.UI.RadListDataItem(iNumPag.ToString(), iNumPag));
                    }
                    this.cmbPagine.Items.Add(new Telerik.WinControls.UI.RadListDataItem("Tutte", 0));
                }

                if (ClsGestoreFiles.TrovaEstensione(NomeFile, out estensione))
                {
                    // An extension outside the allowed list (for example ".docx") is added and
                    // locked, and the page picker is hidden. SalvaFileAs then sees an unchanged
                    // extension with no page picker and takes the plain copy branch instead of
                    // re-encoding.
                    if (lstEstensioni.Find(x => x.ToLower().Trim() == estensione.ToLower().Trim()) == null)
                    {
                        lstEstensioni.Add(estensione.ToLower().Trim());
                        this.cmbEstenzione.DataSource = lstEstensioni;
                        // Every list entry is lower case, so the lowered extension is what matches
                        // an item.
                        this.cmbEstenzione.SelectedValue = estensione.ToLower();
                        this.cmbEstenzione.Enabled = false;
                        this.cmbPagine.Visible = false;
                        this.lblPagina.Visible = false;
                    }
                    else
                    {
                        this.cmbEstenzione.DataSource = lstEstensioni;
                        this.cmbEstenzione.SelectedValue = estensione.ToLower();
                    }
                    // Strips the extension from the suggested name: "scan.pdf" with ".pdf" gives
                    // idx 4 and "scan". The idx > 0 test keeps a name made only of the extension,
                    // such as ".pdf" (idx 0), whole.
                    int idx = NomeFile.LastIndexOf(estensione);
                    if (idx > 0)
                        NomeFile = NomeFile.Substring(0, idx);
                }
                this.txtNomeAllegato.Text = NomeFile;
                this.txtNomeFile.Text = NomeFile;
                // The signed-file checkbox is shown only for signed documents; its Visible state
                // is checked later alongside Checked before the signed file is included.
                this.chkFirmato.Visible = false;
                if (_Doc.IsFirmato)
                {
                    this.chkFirmato.Visible = true;
                }

            }

            catch (Exception Errore)
            {
                // Any exception while preparing the dialog is reported as fatal, and the form is
                // left as far as it got.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.Fatale);
            }
        }

        /// <summary>
        /// Single-image raster formats are offered only for 0 or 1 page; .pdf, .tif, .tiff and .gif
        /// are always offered. So 1 page gives 8 entries and 3 pages give 4.
        /// </summary>
        private List<string> LoadEstensioniAmmesse(int iNumeroPagine)
        {
            List<string> lstEstensioni = new List<string>();
            if (iNumeroPagine <= 1)
            {
                lstEstensioni.Add(".jpg");
                lstEstensioni.Add(".jpeg");
                lstEstensioni.Add(".png");
                lstEstensioni.Add(".bmp");
            }
            lstEstensioni.Add(".pdf");
            lstEstensioni.Add(".tif");
            lstEstensioni.Add(".tiff");
            lstEstensioni.Add(".gif");
            return lstEstensioni;
        }

        #endregion

        #region EVENTI DI BASSO LIVELLO -----------------------------------------------------------

        /// <summary>
        /// Repeats the signed check from the constructor when the form loads.
        /// </summary>
        private void frm_exportFile_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "frm_exportFile_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (docCorrente.IsFirmato)
                {
                    this.chkFirmato.Visible = true;
                }
                return;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.Fatale);
            }
        }

        /// <summary>
        /// Only sets the method name for error reporting; nothing is released on close.
        /// </summary>
        private void frm_exportFile_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "frm_exportFile_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
       
        #endregion

        #region EVENTI FORM -----------------------------------------------------------------------
        #endregion

        #region PULSANTI --------------------------------------------------------------------------

        /// <summary>
        /// Both radio handlers share SetOption, so switching options runs it once for the button
        /// that turns off and once for the one that turns on.
        /// </summary>
        private void btnInviaEmail_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            SetOption();
        }

        private void optSalvaSuDisco_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            SetOption();
        }

        /// <summary>
        /// Enables the group box of whichever option is checked and disables the other. If neither
        /// is checked, both keep their current state.
        /// </summary>
        private void SetOption()
        {
            if (this.optSalvaSuDisco.IsChecked)
            {
                gbSendEmail.Enabled = false;
                gbSalvaSuDisco.Enabled = true;
            }
            if (this.btnInviaEmail.IsChecked)
            {
                gbSendEmail.Enabled = true;
                gbSalvaSuDisco.Enabled = false;
            }
        }

        /// <summary>
        /// Validates the typed folder rather than opening a picker. An existing folder is
        /// normalised through ImpostaCartella. A missing folder raises an error, puts focus back in
        /// the box and resets the text to ImpostaCartella(""). An empty box is passed through
        /// ImpostaCartella unchanged.
        /// </summary>
        private void SetPath()
        {
            // The reported method name is the button handler's, not this method's.
            this.NomeMetodo = "btnPathBaseFileSalvati_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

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
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.CartellaNonEsistente, ClsStrutture.enumTipoErrore.Errore, this.txtPathBase.Text);
                        this.txtPathBase.TextBoxElement.TextBoxItem.HostedControl.Select();
                        this.txtPathBase.Text = ClsFunzioni.ImpostaCartella("");
                    }
                }
                else
                {
                    this.txtPathBase.Text = ClsFunzioni.ImpostaCartella(this.txtPathBase.Text);
                }
                return;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                this.txtPathBase.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Delegates to SetPath; the outer catch reports anything SetPath rethrows.
        /// </summary>
        private void btnPathBase_Click_1(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnPathBaseFileSalvati_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                this.SetPath();
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                this.txtPathBase.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Runs the selected export. Disk mode returns before any of the e-mail steps.
        /// </summary>
        private void btnElabora_Click_1(object sender, EventArgs e)
        {
            if (this.optSalvaSuDisco.IsChecked)
            {
                // The empty check comes before the existence check, so the two cases give
                // different messages.
                if (this.txtPathBase.Text == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.PathVuoto, ClsStrutture.enumTipoErrore.Errore);
                    return;
                }

                if (ClsGestoreFiles.EsistenzaCartella(this.txtPathBase.Text, false))
                {
                    // The completion message appears only when SalvaFileAs returns true; a
                    // declined overwrite or a missing encoder returns false and shows nothing more
                    // here.
                    if (SalvaFileAs(this.txtPathBase.Text))
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.SalvataggioCompletato, ClsStrutture.enumTipoErrore.Informazione);
                }
                else
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CartellaBaseNonPresente, ClsStrutture.enumTipoErrore.Errore, this.txtPathBase.Text);
                return;
            }
            string percorsoFileZip = string.Empty;
            string messaggiZip = string.Empty;

            // Both the copy of the document and the zip are written under App in the application
            // path.
            percorsoFileZip = System.IO.Path.Combine(ClsFramework.PathApplicazione, "App");
            string PathSalvataggio = System.IO.Path.Combine(percorsoFileZip, this.txtNomeAllegato.Text);

            #region .: AZIONE SALVA SU DISCO :.

            string estensione2 = "";
            // If the attachment name has no extension, the document's own is appended: "fattura"
            // becomes "fattura.pdf" when PathCompletoFile ends in ".pdf".
            ClsGestoreFiles.TrovaEstensione(ClsGestoreFiles.GetNomeFilesFromPath(PathSalvataggio), out estensione2, false);
            if (string.IsNullOrEmpty(estensione2))
            {   // metto l'estensione del file correntemente edito
                ClsGestoreFiles.TrovaEstensione(ClsGestoreFiles.GetNomeFilesFromPath(this.docCorrente.PathCompletoFile), out estensione2, false);
                PathSalvataggio += estensione2;
            }
            // Reloads the document bytes from PathCompletoFile so StreamFile holds the file
            // content before it is written out.
            docCorrente.LoadStreamFromfile(docCorrente.PathCompletoFile, true);
            if (!ClsGestoreFiles.SalvaFileByPathAssoluto(docCorrente.StreamFile, PathSalvataggio, false, false))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.erroreSalvataggio, ClsStrutture.enumTipoErrore.Errore, PathSalvataggio);
                return;
            }

            // The zip takes the attachment name without its extension: App\fattura.zip for the
            // example above.
            percorsoFileZip = System.IO.Path.Combine(percorsoFileZip, (System.IO.Path.GetFileNameWithoutExtension(PathSalvataggio) + ".zip"));

            #endregion

            #region .: ZIP :.
            string PercorsoFileSource = string.Empty;
            // The signed file is copied next to the main copy, keeping its own extension. If the
            // copy fails, PercorsoFileSource is reset to "" and the zip gets only the main file.
            if ((docCorrente.IsFirmato) && (this.chkFirmato.Visible) && (this.chkFirmato.Checked))
            {
                PercorsoFileSource = System.IO.Path.Combine(System.IO.Path.Combine(ClsFramework.PathApplicazione, "App"), this.txtNomeAllegato.Text);
                ClsGestoreFiles.TrovaEstensione(ClsGestoreFiles.GetNomeFilesFromPath(this.docCorrente.PathCompletoFileFirmato), out estensione2, false);
                PercorsoFileSource += estensione2;
                if (!ClsGestoreFiles.CopiaFileDeleteDest(docCorrente.PathCompletoFileFirmato, PercorsoFileSource, TipoImpersonator.SimpleUser))
                {
                    PercorsoFileSource = "";
                }
            }

            // Reads .Value on IdCategoria and IdDocumento, so both must have values here;
            // messaggiZip receives the failure text shown below.
            if (ClsZip.ComprimiFile(PathSalvataggio, PercorsoFileSource, percorsoFileZip, docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, ref messaggiZip))
            {
                try
                {
                    // The temporary copies are removed once the zip exists; the zip itself stays,
                    // because the mail attaches it.
                    ClsGestoreFiles.DeleteFile(PathSalvataggio, false);
                    if (!String.IsNullOrEmpty(PercorsoFileSource))
                    {
                        ClsGestoreFiles.DeleteFile(PercorsoFileSource, false);
                    }


                    // Any exception in this block, including Outlook being unavailable or a delete
                    // failing, is reported as AzioneNonAbilitata.
                    Microsoft.Office.Interop.Outlook.Application outlook = new Microsoft.Office.Interop.Outlook.Application();
                    Microsoft.Office.Interop.Outlook._MailItem mailItem = (Microsoft.Office.Interop.Outlook._MailItem)
                       outlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem);

                    // olByValue attaches a copy of the zip. Display(false) opens the mail without
                    // blocking, and the user sends it.
                    mailItem.Attachments.Add(percorsoFileZip, Microsoft.Office.Interop.Outlook.OlAttachmentType.olByValue, System.Reflection.Missing.Value, System.Reflection.Missing.Value);
                    mailItem.Display(false);
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.AzioneNonAbilitata, ClsStrutture.enumTipoErrore.Errore);
                }
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreGenerazioneZip, ClsStrutture.enumTipoErrore.Errore, messaggiZip);
            }
            #endregion
            return;
        }

        /// <summary>
        /// Saves to PathBase and returns true on success. The optional signed file is downloaded
        /// first. Then the main file is either downloaded as is or re-encoded from imagesCorrente
        /// through the Vintasoft encoder chosen by the destination extension.
        /// </summary>
        private bool SalvaFileAs(string PathBase)
        {
            string strPathCompletoFirmato = "";
            string strPathCompletoDestination = "";
            //  file firmato?
            string nomeFile;
            // Signed file name: the typed name plus the document's extension, plus the signed
            // file's extension when that differs. "scan" with ".pdf" and ".p7m" gives
            // "scan.pdf.p7m"; with equal extensions it gives "scan.pdf".
            if (this.docCorrente.IsFirmato && (this.chkFirmato.Visible) && (this.chkFirmato.Checked))
            {
                nomeFile = this.txtNomeFile.Text + Path.GetExtension(this.docCorrente.PathCompletoFile);
                if (Path.GetExtension(this.docCorrente.PathCompletoFile).Trim().ToUpper() != Path.GetExtension(this.docCorrente.PathCompletoFileFirmato).Trim().ToUpper())
                {
                    nomeFile += Path.GetExtension(this.docCorrente.PathCompletoFileFirmato);
                }

                if (!string.IsNullOrEmpty(nomeFile))
                {
                    strPathCompletoFirmato = System.IO.Path.Combine(PathBase, nomeFile);
                    this.docCorrente.DowloadFileFirmato(this.docCorrente.PathCompletoFileFirmato, strPathCompletoFirmato, false);
                }
            }

            // The main file uses the extension chosen in the combo, or the document's own when
            // nothing is selected.
            nomeFile = this.txtNomeFile.Text;
            if (cmbEstenzione.SelectedValue != null && cmbEstenzione.SelectedValue.ToString() != String.Empty)
            {
                nomeFile += cmbEstenzione.SelectedValue;
            }
            else
            {
                nomeFile += Path.GetExtension(this.docCorrente.PathCompletoFile);
            }


            // A byte copy is made when the destination extension equals the source one and either
            // the page picker is hidden or it holds no selection or Tutte (value 0). Any other
            // case re-encodes.
            strPathCompletoDestination = System.IO.Path.Combine(PathBase, nomeFile);

            //  Se l'estensione e stata lasciata invariata  
            if (Path.GetExtension(this.docCorrente.PathCompletoFile).ToLower() == Path.GetExtension(strPathCompletoDestination).ToLower() &
                (!this.cmbPagine.Visible || (this.cmbPagine.SelectedValue == null || this.cmbPagine.SelectedValue.ToString() == "0")))
            {
                //richiesta di sovrascrittura
                bool Copia = true;

                // No overwrite prompt when the destination is the same path the signed download
                // just wrote.
                if (ClsGestoreFiles.EsistenzaFile(strPathCompletoDestination, false))
                    if (strPathCompletoFirmato != strPathCompletoDestination && UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.FileEsistente) == ClsGestioneMessaggi.DialogResultBF.OptionNO)
                        Copia = false;
                if (Copia)
                {
                    // PathCompletoFileDowload is read before DowloadFile and written back
                    // afterwards, so whatever that call leaves in it does not persist.
                    string PathToDowload = this.docCorrente.PathCompletoFileDowload;
                    this.docCorrente.DowloadFile(strPathCompletoDestination, false);
                    this.docCorrente.PathCompletoFileDowload = PathToDowload;
                    // Records the save in the GDPR event log with the document's category and id,
                    // which the casts require to have values.
                    GestoreFramework.ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.SalvataggioFile, (int)this.docCorrente.IdCategoria, (int)this.docCorrente.IdDocumento);
                    return true;
                }
                return false;
            }

            bool _ret = false;

            // From here on the file is re-encoded; declining the overwrite prompt returns false
            // before anything is written.
            if (ClsGestoreFiles.EsistenzaFile(strPathCompletoDestination, true))
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.FileEsistente) == ClsGestioneMessaggi.DialogResultBF.OptionNO)
                    return false;
            }

            _sourceFilename = this.docCorrente.PathCompletoFile;
            _destFilename = strPathCompletoDestination;
            EncoderBase encoderBase1 = null;
            // The encoder is chosen from the destination file's extension; null means no encoder
            // exists for it, which is reported with the combo value.
            encoderBase1 = AvailableEncoders.CreateEncoder(_destFilename);
            if (encoderBase1 == null)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreEsportazioneFileNonSupportatoConEstensione, ClsStrutture.enumTipoErrore.Fatale, cmbEstenzione.SelectedValue.ToString());
                return false;
            }
            // Annotations are written in VintasoftBinary only when the chosen encoder supports
            // that format.
            if ((encoderBase1.SupportedAnnotationsFormat & AnnotationsFormat.VintasoftBinary) != 0)
                encoderBase1.AnnotationsFormat = AnnotationsFormat.VintasoftBinary;

            // One image is saved when the collection has a single image or a specific page is
            // chosen. The item value is 1-based and converted to an index: page 3 becomes pag 2.
            // With a single image, pag stays 0.
            if (this.imagesCorrente.Count == 1 || (this.cmbPagine.Visible && this.cmbPagine.SelectedValue != null && this.cmbPagine.SelectedValue.ToString() != "0" )) //solo una pagina da salvare oppure
            {
                int pag= 0;
                if (this.cmbPagine.Visible && this.cmbPagine.SelectedValue != null && this.cmbPagine.SelectedValue.ToString() != "0")
                {
                    int.TryParse(this.cmbPagine.SelectedValue.ToString(), out pag);
                    if (pag > 0)
                        pag--;
                }
                // FileMode.Create overwrites an existing file; the using block closes the stream
                // even if SaveImage throws.
                using (FileStream destFileStream = new FileStream(_destFilename, FileMode.Create, FileAccess.ReadWrite))
                {
                    encoderBase1.SaveImage(imagesCorrente[pag], destFileStream);
                    _ret = true;
                }
            }
            else  // multipag export
            {
                // All pages are written into one file through the encoder; an empty collection
                // returns false without writing.
                if (this.imagesCorrente.Count > 1)
                {
                    imagesCorrente.SaveSync(_destFilename, encoderBase1);
                    _ret = true;
                }
                else
                    return false;
            }
            return _ret;
        }

        /// <summary>
        /// Rebuilds the extension list when the page changes. A specific page (value &gt; 0) gets
        /// the 1-page list with all 8 formats. Tutte (0) or no selection gets the list for the full
        /// image count. The original extension is then re-selected.
        /// </summary>
        private void cmbPagine_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            List<string> lstEstensioni = LoadEstensioniAmmesse(this.imagesCorrente.Count);
            if (this.cmbPagine.SelectedValue != null)
            {
                int pag = 0;
                int.TryParse(this.cmbPagine.SelectedValue.ToString(), out pag);
                if (pag > 0)
                {
                    lstEstensioni = LoadEstensioniAmmesse(1);
                }
            }
            this.cmbEstenzione.DataSource = lstEstensioni;
            this.cmbEstenzione.SelectedValue = estensione.ToLower();
        }
         
        #endregion

        #region DESIGNER --------------------------------------------------------------------------

        /// <summary>
        /// Disposes the designer component container before the base form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds and lays out the controls and wires their events. optSalvaSuDisco starts On and
        /// gbSendEmail starts disabled, which matches what SetOption would set for disk mode.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_exportFile));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.chkFirmato = new Telerik.WinControls.UI.RadCheckBox();
            this.gbSendEmail = new Telerik.WinControls.UI.RadGroupBox();
            this.txtNomeAllegato = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.gbSalvaSuDisco = new Telerik.WinControls.UI.RadGroupBox();
            this.cmbPagine = new Telerik.WinControls.UI.RadDropDownList();
            this.lblPagina = new Telerik.WinControls.UI.RadLabel();
            this.cmbEstenzione = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtNomeFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBase = new Telerik.WinControls.UI.RadButton();
            this.txtPathBase = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.btnInviaEmail = new Telerik.WinControls.UI.RadRadioButton();
            this.optSalvaSuDisco = new Telerik.WinControls.UI.RadRadioButton();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFirmato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbSendEmail)).BeginInit();
            this.gbSendEmail.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeAllegato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbSalvaSuDisco)).BeginInit();
            this.gbSalvaSuDisco.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPagine)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPagina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbEstenzione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnInviaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optSalvaSuDisco)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.BackColor = System.Drawing.Color.White;
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(687, 298);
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
            this.splitPanel1.Size = new System.Drawing.Size(687, 25);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.4327957F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -161);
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
            this.radMenu.Size = new System.Drawing.Size(687, 27);
            this.radMenu.TabIndex = 7;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Elabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.ToolTipText = "Elabora esportazione";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click_1);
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
            this.splitPanel2.Controls.Add(this.chkFirmato);
            this.splitPanel2.Controls.Add(this.gbSendEmail);
            this.splitPanel2.Controls.Add(this.gbSalvaSuDisco);
            this.splitPanel2.Controls.Add(this.btnInviaEmail);
            this.splitPanel2.Controls.Add(this.optSalvaSuDisco);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(687, 270);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.4327957F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 161);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // chkFirmato
            // 
            this.chkFirmato.BackColor = System.Drawing.Color.Transparent;
            this.chkFirmato.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkFirmato.Location = new System.Drawing.Point(13, 231);
            this.chkFirmato.Name = "chkFirmato";
            this.chkFirmato.Size = new System.Drawing.Size(108, 16);
            this.chkFirmato.TabIndex = 13;
            this.chkFirmato.Text = "Includi file firmato";
            // 
            // gbSendEmail
            // 
            this.gbSendEmail.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbSendEmail.BackColor = System.Drawing.Color.Transparent;
            this.gbSendEmail.Controls.Add(this.txtNomeAllegato);
            this.gbSendEmail.Controls.Add(this.radLabel5);
            this.gbSendEmail.Enabled = false;
            this.gbSendEmail.FooterImageIndex = -1;
            this.gbSendEmail.FooterImageKey = "";
            this.gbSendEmail.HeaderImageIndex = -1;
            this.gbSendEmail.HeaderImageKey = "";
            this.gbSendEmail.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.gbSendEmail.HeaderText = "";
            this.gbSendEmail.Location = new System.Drawing.Point(13, 174);
            this.gbSendEmail.Name = "gbSendEmail";
            this.gbSendEmail.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.gbSendEmail.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.gbSendEmail.Size = new System.Drawing.Size(667, 51);
            this.gbSendEmail.TabIndex = 10;
            this.gbSendEmail.ThemeName = "ThemeBF";
            // 
            // txtNomeAllegato
            // 
            this.txtNomeAllegato.Location = new System.Drawing.Point(91, 11);
            this.txtNomeAllegato.Name = "txtNomeAllegato";
            this.txtNomeAllegato.Size = new System.Drawing.Size(561, 20);
            this.txtNomeAllegato.TabIndex = 12;
            this.txtNomeAllegato.TabStop = false;
            this.txtNomeAllegato.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(6, 15);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(79, 16);
            this.radLabel5.TabIndex = 11;
            this.radLabel5.Text = "Nome allegato";
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // gbSalvaSuDisco
            // 
            this.gbSalvaSuDisco.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbSalvaSuDisco.BackColor = System.Drawing.Color.Transparent;
            this.gbSalvaSuDisco.Controls.Add(this.cmbPagine);
            this.gbSalvaSuDisco.Controls.Add(this.lblPagina);
            this.gbSalvaSuDisco.Controls.Add(this.cmbEstenzione);
            this.gbSalvaSuDisco.Controls.Add(this.radLabel2);
            this.gbSalvaSuDisco.Controls.Add(this.txtNomeFile);
            this.gbSalvaSuDisco.Controls.Add(this.radLabel1);
            this.gbSalvaSuDisco.Controls.Add(this.btnPathBase);
            this.gbSalvaSuDisco.Controls.Add(this.txtPathBase);
            this.gbSalvaSuDisco.Controls.Add(this.radLabel3);
            this.gbSalvaSuDisco.FooterImageIndex = -1;
            this.gbSalvaSuDisco.FooterImageKey = "";
            this.gbSalvaSuDisco.HeaderImageIndex = -1;
            this.gbSalvaSuDisco.HeaderImageKey = "";
            this.gbSalvaSuDisco.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.gbSalvaSuDisco.HeaderText = "";
            this.gbSalvaSuDisco.Location = new System.Drawing.Point(12, 38);
            this.gbSalvaSuDisco.Name = "gbSalvaSuDisco";
            this.gbSalvaSuDisco.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.gbSalvaSuDisco.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.gbSalvaSuDisco.Size = new System.Drawing.Size(666, 92);
            this.gbSalvaSuDisco.TabIndex = 1;
            this.gbSalvaSuDisco.ThemeName = "ThemeBF";
            // 
            // cmbPagine
            // 
            this.cmbPagine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbPagine.DropDownAnimationEnabled = true;
            this.cmbPagine.Location = new System.Drawing.Point(420, 64);
            this.cmbPagine.Name = "cmbPagine";
            this.cmbPagine.ShowImageInEditorArea = true;
            this.cmbPagine.Size = new System.Drawing.Size(174, 16);
            this.cmbPagine.TabIndex = 10;
            this.cmbPagine.ThemeName = "ThemeBF";
            this.cmbPagine.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbPagine_SelectedIndexChanged);
            // 
            // lblPagina
            // 
            this.lblPagina.Location = new System.Drawing.Point(303, 64);
            this.lblPagina.Name = "lblPagina";
            this.lblPagina.Size = new System.Drawing.Size(42, 16);
            this.lblPagina.TabIndex = 9;
            this.lblPagina.Text = "Pagina";
            this.lblPagina.ThemeName = "ThemeBF";
            // 
            // cmbEstenzione
            // 
            this.cmbEstenzione.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbEstenzione.DropDownAnimationEnabled = true;
            this.cmbEstenzione.Location = new System.Drawing.Point(123, 64);
            this.cmbEstenzione.Name = "cmbEstenzione";
            this.cmbEstenzione.ShowImageInEditorArea = true;
            this.cmbEstenzione.Size = new System.Drawing.Size(174, 16);
            this.cmbEstenzione.TabIndex = 8;
            this.cmbEstenzione.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(6, 64);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(80, 16);
            this.radLabel2.TabIndex = 7;
            this.radLabel2.Text = "Estensione file";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtNomeFile
            // 
            this.txtNomeFile.Location = new System.Drawing.Point(123, 38);
            this.txtNomeFile.Name = "txtNomeFile";
            this.txtNomeFile.Size = new System.Drawing.Size(530, 20);
            this.txtNomeFile.TabIndex = 6;
            this.txtNomeFile.TabStop = false;
            this.txtNomeFile.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(6, 42);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(57, 16);
            this.radLabel1.TabIndex = 5;
            this.radLabel1.Text = "Nome file ";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // btnPathBase
            // 
            this.btnPathBase.Image = ((System.Drawing.Image)(resources.GetObject("btnPathBase.Image")));
            this.btnPathBase.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBase.Location = new System.Drawing.Point(123, 10);
            this.btnPathBase.Name = "btnPathBase";
            this.btnPathBase.Size = new System.Drawing.Size(51, 22);
            this.btnPathBase.TabIndex = 3;
            this.btnPathBase.ThemeName = "ThemeBF";
            this.btnPathBase.Click += new System.EventHandler(this.btnPathBase_Click_1);
            // 
            // txtPathBase
            // 
            this.txtPathBase.Location = new System.Drawing.Point(180, 12);
            this.txtPathBase.Name = "txtPathBase";
            this.txtPathBase.Size = new System.Drawing.Size(473, 20);
            this.txtPathBase.TabIndex = 4;
            this.txtPathBase.TabStop = false;
            this.txtPathBase.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(5, 16);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(112, 16);
            this.radLabel3.TabIndex = 2;
            this.radLabel3.Text = "Cartella destinazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // btnInviaEmail
            // 
            this.btnInviaEmail.BackColor = System.Drawing.Color.Transparent;
            this.btnInviaEmail.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.btnInviaEmail.Location = new System.Drawing.Point(12, 150);
            this.btnInviaEmail.Name = "btnInviaEmail";
            this.btnInviaEmail.Size = new System.Drawing.Size(174, 18);
            this.btnInviaEmail.TabIndex = 9;
            this.btnInviaEmail.Text = "Invia come allegato e-mail";
            this.btnInviaEmail.ThemeName = "ThemeBF";
            this.btnInviaEmail.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.btnInviaEmail_ToggleStateChanged);
            // 
            // optSalvaSuDisco
            // 
            this.optSalvaSuDisco.BackColor = System.Drawing.Color.Transparent;
            this.optSalvaSuDisco.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.optSalvaSuDisco.Location = new System.Drawing.Point(12, 14);
            this.optSalvaSuDisco.Name = "optSalvaSuDisco";
            this.optSalvaSuDisco.Size = new System.Drawing.Size(105, 18);
            this.optSalvaSuDisco.TabIndex = 0;
            this.optSalvaSuDisco.TabStop = true;
            this.optSalvaSuDisco.Text = "Salva su disco";
            this.optSalvaSuDisco.ThemeName = "ThemeBF";
            this.optSalvaSuDisco.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optSalvaSuDisco.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.optSalvaSuDisco_ToggleStateChanged);
            // 
            // frm_exportFile
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(687, 298);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frm_exportFile";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "ESPORTA FILE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frm_exportFile_FormClosed);
            this.Load += new System.EventHandler(this.frm_exportFile_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkFirmato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbSendEmail)).EndInit();
            this.gbSendEmail.ResumeLayout(false);
            this.gbSendEmail.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeAllegato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbSalvaSuDisco)).EndInit();
            this.gbSalvaSuDisco.ResumeLayout(false);
            this.gbSalvaSuDisco.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPagine)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPagina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbEstenzione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnInviaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optSalvaSuDisco)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
   }
}
