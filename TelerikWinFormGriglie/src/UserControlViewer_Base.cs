/*
 * Shows a document's file. Graphic files, recognised by extension after GetFileWithoutENCR, are
 * loaded as pages into the image viewer, with a thumbnail strip next to it. Any other file shows
 * only its name and can be fetched and opened with ScaricaDocumento. Rotating, adding or removing
 * pages is allowed only when check-in/out is off or the document is in edit mode, and each of
 * these sets DocumentIsChanged. SetNewFile then writes the pages to a new file in the document's
 * working folder and points the document at it. The two viewers keep the same focused page through
 * their FocusedIndexChanged handlers.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Codecs.Encoders;
using Vintasoft.Imaging.Print;
using Vintasoft.Imaging.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Visualizzatore del file di un documento: le pagine dei file grafici (pdf, tiff, immagini) con le miniature, zoom, rotazione,
    /// stampa ed esportazione; i file di altro tipo si scaricano (check-out) e si aprono con il loro programma
    /// </summary>
    public class UserControlViewer_Base : UserControl
    {
        private const string NomeClasse = "UserControlViewer_Base";
        /// <summary>
        /// Compared against the lower-cased extension, so "SCAN.PDF" matches ".pdf".
        /// </summary>
        private static readonly string[] EstensioniGrafiche = { ".pdf", ".tif", ".tiff", ".jpg", ".jpeg", ".png", ".bmp", ".gif" };

        private ClsDocumento documento;
        private int paginaInStampa;

        #region Proprietà

        /// <summary>Il file si vede nel visualizzatore (pdf, tiff, immagini)</summary>
        internal static bool IsFileGrafico(string file)
        {
            // A null name becomes empty, which has no extension and so counts as non-graphic.
            string nome = VELTADEX_Utility_Cript.ClsHelperCripty.GetFileWithoutENCR(file ?? "");
            return EstensioniGrafiche.Contains(Path.GetExtension(nome).ToLowerInvariant());
        }

        /// <summary>Le pagine sono state cambiate (ruotate, aggiunte, tolte) e vanno salvate con SetNewFile</summary>
        public bool DocumentIsChanged { get; set; }

        /// <summary>Il documento è in modifica (check-in/check-out): solo allora le sue pagine si cambiano</summary>
        public bool IsModifica { get; set; }

        /// <summary>Dopo lo scarico il file si apre con il suo programma</summary>
        public bool IsApriDocModifica { get; set; } = true;

        /// <summary>Lo scarico va nella cartella locale dell'utente invece che in quella degli estratti</summary>
        public bool IsLocalUserDownload { get; set; } = true;

        public bool IsAbilitatoCheckInOut { get; set; }
        public string UtenteFileEstratto { get; set; }
        public string PathCartellaEstratti { get; set; }
        public string PathCartellaLocaleUtente { get; set; }

        /// <summary>Il file del documento non si vede nel visualizzatore e si scarica per aprirlo</summary>
        public bool IsDocScaricabile
        {
            get { return documento != null && !IsFileGrafico(NomeFileDocumento()); }
        }

        /// <summary>Mostra i pulsanti per aggiungere e togliere pagine e per eliminare il file</summary>
        public bool SetButtonAddRemoveVisibilita
        {
            set
            {
                btnAggiungiPagine.Visible = value;
                btnRimuoviPagina.Visible = value;
                btnEliminaFile.Visible = value;
            }
        }

        public event EventHandler currentDocDeleded;

        #endregion

        public UserControlViewer_Base()
        {
            InitializeComponent();
        }

        #region Metodi pubblici

        /// <summary>
        /// Mostra il file del documento (lo stream già caricato, altrimenti il file del documento)
        /// </summary>
        public void LoadFile(ClsDocumento doc, bool bImpersonator)
        {
            string chiamante = Cls_Base.GetChiamante(NomeClasse, "LoadFile");
            // Clearing comes first, so a null document, a non-graphic file or a failed load leaves
            // an empty viewer.
            ResetImages();
            documento = doc;
            if (doc == null)
                return;
            try
            {
                // Takes PathCompletoFileDowload first, which is the path SetNewFile sets after
                // saving changed pages.
                string nomeFile = NomeFileDocumento();
                lblInfo.Text = Path.GetFileName(nomeFile);
                // For non-graphic files only the name is shown; opening them is left to
                // ScaricaDocumento.
                if (!IsFileGrafico(nomeFile))
                    return;
                // The file is read only when the document has no stream yet, so a stream already
                // loaded is reused.
                if (doc.StreamFile == null && !string.IsNullOrEmpty(nomeFile))
                    doc.LoadStreamFromfile(nomeFile, bImpersonator);
                if (doc.StreamFile == null)
                    return;
                // One stream can hold several pages, such as a multipage pdf or tiff; the
                // thumbnails get the same page list.
                imageViewer.Images.Add(doc.StreamFile);
                thumbnailViewer.Images.AddRange(imageViewer.Images);
                imageViewer.FocusedIndex = 0;
                AggiornaPagine();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(ParentForm, chiamante, clsErrori.enumTipoErrore.ErroreCaricamentoIlFileFallito, ClsStrutture.enumTipoErrore.Warning, ex.Message);
            }
        }

        /// <summary>
        /// Scarica il file del documento nella cartella degli estratti (check-out) o in quella locale dell'utente e lo apre
        /// </summary>
        public void ScaricaDocumento()
        {
            string chiamante = Cls_Base.GetChiamante(NomeClasse, "ScaricaDocumento");
            if (documento == null)
                return;
            // The extracted-files folder is used only when check-in/out is on, local download is
            // off and the path is set. Otherwise it is the user's local folder, or the document's
            // working folder when that path is empty. With the default IsLocalUserDownload true,
            // the local folder is chosen.
            string cartella = IsAbilitatoCheckInOut && !IsLocalUserDownload && !string.IsNullOrEmpty(PathCartellaEstratti) ? PathCartellaEstratti
                            : !string.IsNullOrEmpty(PathCartellaLocaleUtente) ? PathCartellaLocaleUtente : documento.GetPath_APPOGGIO();
            string pathScaricato;
            if (!documento.DowloadFileInPath(cartella, out pathScaricato, false))
            {
                ClsGestioneMessaggi.GeneraErrore(ParentForm, chiamante, clsErrori.enumTipoErrore.File_NonTrovato1, ClsStrutture.enumTipoErrore.Warning, documento.PathCompletoFile);
                return;
            }
            if (IsApriDocModifica)
            {
                try
                {
                    // Given a file path, Process.Start opens it with the program associated with
                    // its extension.
                    Process.Start(pathScaricato);
                }
                catch (Exception ex)
                {
                    ClsGestioneMessaggi.GeneraErrore(ParentForm, chiamante, ex.Message, ClsStrutture.enumTipoErrore.Warning);
                }
            }
        }

        public void ResetImages()
        {
            thumbnailViewer.Images.Clear();
            // Viewer images are disposed as well as removed, while the thumbnail list is only
            // cleared.
            imageViewer.Images.ClearAndDisposeItems();
            DocumentIsChanged = false;
            lblInfo.Text = string.Empty;
            AggiornaPagine();
        }

        public void ResetFile()
        {
            ResetImages();
            documento = null;
        }

        /// <summary>
        /// Scrive le pagine cambiate in un nuovo file, che diventa il file del documento
        /// </summary>
        public void SetNewFile()
        {
            string chiamante = Cls_Base.GetChiamante(NomeClasse, "SetNewFile");
            if (documento == null || imageViewer.Images.Count == 0)
                return;
            try
            {
                string nomeFile = Path.GetFileName(VELTADEX_Utility_Cript.ClsHelperCripty.GetFileWithoutENCR(NomeFileDocumento()));
                EncoderBase encoder = AvailableEncoders.CreateEncoder(nomeFile);
                // Several pages in a single-image format are saved as tiff. For example,
                // "scan.jpg" with 3 pages becomes "scan.tif", while a 1-page jpg keeps its format.
                if (!(encoder is MultipageEncoderBase) && imageViewer.Images.Count > 1)
                {
                    // più pagine in un formato di una sola immagine: si scrive un tiff
                    nomeFile = Path.ChangeExtension(nomeFile, ".tif");
                    encoder = AvailableEncoders.CreateEncoder(nomeFile);
                }
                // The pages are written to the document's working folder, not over the file they
                // came from.
                string nuovoFile = Path.Combine(documento.GetPath_APPOGGIO(), nomeFile);
                imageViewer.Images.SaveSync(nuovoFile, encoder);
                // Reloading the stream and setting PathCompletoFileDowload makes NomeFileDocumento
                // and later loads use the new file.
                documento.LoadStreamFromfile(nuovoFile, false);
                documento.PathCompletoFileDowload = nuovoFile;
                DocumentIsChanged = false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(ParentForm, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERROR);
            }
        }

        public void DeleteObj()
        {
            ResetFile();
        }

        #endregion

        #region Metodi privati

        private string NomeFileDocumento()
        {
            try
            {
                // With no document, the exception is caught and the name is empty.
                return !string.IsNullOrEmpty(documento.PathCompletoFileDowload) ? documento.PathCompletoFileDowload : documento.PathCompletoFile;
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        private bool PagineModificabili
        {
            // Page edits need at least one page, plus edit mode whenever check-in/out is on.
            get { return imageViewer.Images.Count > 0 && (!IsAbilitatoCheckInOut || IsModifica); }
        }

        private void AggiornaPagine()
        {
            // FocusedIndex counts from zero, so the first of 3 pages shows "1 / 3".
            lblPagina.Text = imageViewer.Images.Count == 0 ? string.Empty : (imageViewer.FocusedIndex + 1) + " / " + imageViewer.Images.Count;
        }

        /// <summary>
        /// After a page is added or removed, the thumbnails are rebuilt from the viewer and the
        /// same page is focused again.
        /// </summary>
        private void CambiaPagine()
        {
            DocumentIsChanged = true;
            thumbnailViewer.Images.Clear();
            thumbnailViewer.Images.AddRange(imageViewer.Images);
            thumbnailViewer.FocusedIndex = imageViewer.FocusedIndex;
            AggiornaPagine();
        }

        private void Ruota(float angolo)
        {
            if (!PagineModificabili || imageViewer.Image == null)
                return;
            new ProcessingCommand(imageViewer.Image).ExecuteRotate(angolo);
            DocumentIsChanged = true;
        }

        #endregion

        #region Eventi

        private void btnZoomPiu_Click(object sender, EventArgs e)
        {
            // Each click multiplies the zoom by 1.25 (100 becomes 125), and zooming out divides by
            // the same factor, so one click in and one out returns to the start.
            imageViewer.Zoom = imageViewer.Zoom * 1.25f;
        }

        private void btnZoomMeno_Click(object sender, EventArgs e)
        {
            imageViewer.Zoom = imageViewer.Zoom / 1.25f;
        }

        private void btnRuotaSinistra_Click(object sender, EventArgs e)
        {
            // The left turn is a 270-degree rotation; the right turn is 90.
            Ruota(270);
        }

        private void btnRuotaDestra_Click(object sender, EventArgs e)
        {
            Ruota(90);
        }

        private void btnStampa_Click(object sender, EventArgs e)
        {
            if (imageViewer.Images.Count == 0)
                return;
            printDialog1.Document = imagePrintDocument1;
            if (printDialog1.ShowDialog() == DialogResult.OK)
                imagePrintDocument1.Print();
        }

        private void imagePrintDocument1_BeginPrint(object sender, System.Drawing.Printing.PrintEventArgs e)
        {
            // The counter resets for each print job, so every job starts from the first page.
            paginaInStampa = 0;
        }

        private void imagePrintDocument1_PrintImage(object sender, PrintImageEventArgs e)
        {
            // Pages print in viewer order. With 3 pages, HasMoreImages is true after pages 1 and 2
            // and false after page 3.
            e.Image = imageViewer.Images[paginaInStampa];
            paginaInStampa++;
            e.HasMoreImages = paginaInStampa < imageViewer.Images.Count;
        }

        private void btnEsporta_Click(object sender, EventArgs e)
        {
            if (documento == null || imageViewer.Images.Count == 0)
                return;
            using (frm_exportFile frm = new frm_exportFile(documento, Path.GetFileName(NomeFileDocumento()), imageViewer.Images))
            {
                frm.ShowDialog();
            }
        }

        private void btnAggiungiPagine_Click(object sender, EventArgs e)
        {
            // Same rule as PagineModificabili, but without needing existing pages, so an empty
            // viewer can get its first pages.
            if (documento == null || (IsAbilitatoCheckInOut && !IsModifica))
                return;
            if (openFileDialog1.ShowDialog() != DialogResult.OK)
                return;
            imageViewer.Images.Add(openFileDialog1.FileName);
            CambiaPagine();
        }

        private void btnRimuoviPagina_Click(object sender, EventArgs e)
        {
            // At least 2 pages are required, so removing never leaves the file without pages.
            if (!PagineModificabili || imageViewer.Images.Count < 2)
                return;
            // The page is taken before RemoveAt and disposed afterwards, once it is out of the
            // collection.
            VintasoftImage pagina = imageViewer.Image;
            imageViewer.Images.RemoveAt(imageViewer.FocusedIndex);
            pagina.Dispose();
            CambiaPagine();
        }

        /// <summary>
        /// Elimina dalla cartella il file che si sta indicizzando (solo documenti nuovi)
        /// </summary>
        private void btnEliminaFile_Click(object sender, EventArgs e)
        {
            // Only documents not yet saved (IdDocumento 0) can have their file deleted here.
            if (documento == null || documento.IdDocumento != 0)
                return;
            // The name is read before ResetFile clears the document; after that, NomeFileDocumento
            // would return an empty string.
            string file = NomeFileDocumento();
            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.eCONFERMAANNULLAMODIFICA) != ClsGestioneMessaggi.DialogResultBF.Yes)
                return;
            ResetFile();
            GestoreFiles.ClsGestoreFiles.DeleteFile(file, false);
            // Subscribers are notified only after the viewer is reset and the delete has been
            // requested.
            if (currentDocDeleded != null)
                currentDocDeleded(this, EventArgs.Empty);
        }

        private void thumbnailViewer_FocusedIndexChanged(object sender, FocusedIndexChangedEventArgs e)
        {
            // Choosing a thumbnail moves the main viewer to the same page.
            imageViewer.FocusedIndex = e.FocusedIndex;
        }

        private void imageViewer_FocusedIndexChanged(object sender, FocusedIndexChangedEventArgs e)
        {
            // Page changes in the main viewer update the thumbnail focus and the counter.
            thumbnailViewer.FocusedIndex = e.FocusedIndex;
            AggiornaPagine();
        }

        #endregion

        #region Codice generato dalla Progettazione Windows Form

        private ImageViewer imageViewer;
        private ThumbnailViewer thumbnailViewer;
        private ToolStrip barraComandi;
        private ToolStripButton btnZoomPiu;
        private ToolStripButton btnZoomMeno;
        private ToolStripButton btnRuotaSinistra;
        private ToolStripButton btnRuotaDestra;
        private ToolStripButton btnStampa;
        private ToolStripButton btnEsporta;
        private ToolStripButton btnAggiungiPagine;
        private ToolStripButton btnRimuoviPagina;
        private ToolStripButton btnEliminaFile;
        private ToolStripLabel lblPagina;
        private ToolStripLabel lblInfo;
        private ImagePrintDocument imagePrintDocument1;
        private PrintDialog printDialog1;
        private OpenFileDialog openFileDialog1;

        private void InitializeComponent()
        {
            this.imageViewer = new ImageViewer();
            this.thumbnailViewer = new ThumbnailViewer();
            this.barraComandi = new ToolStrip();
            this.btnZoomPiu = new ToolStripButton("Zoom +");
            this.btnZoomMeno = new ToolStripButton("Zoom -");
            this.btnRuotaSinistra = new ToolStripButton("Ruota a sinistra");
            this.btnRuotaDestra = new ToolStripButton("Ruota a destra");
            this.btnStampa = new ToolStripButton("Stampa");
            this.btnEsporta = new ToolStripButton("Esporta");
            this.btnAggiungiPagine = new ToolStripButton("Aggiungi pagine");
            this.btnRimuoviPagina = new ToolStripButton("Rimuovi pagina");
            this.btnEliminaFile = new ToolStripButton("Elimina file");
            this.lblPagina = new ToolStripLabel();
            this.lblInfo = new ToolStripLabel();
            this.imagePrintDocument1 = new ImagePrintDocument();
            this.printDialog1 = new PrintDialog();
            this.openFileDialog1 = new OpenFileDialog();
            this.SuspendLayout();
            //
            // barraComandi
            //
            this.barraComandi.GripStyle = ToolStripGripStyle.Hidden;
            this.barraComandi.Items.AddRange(new ToolStripItem[] { this.btnZoomPiu, this.btnZoomMeno, this.btnRuotaSinistra, this.btnRuotaDestra,
                this.btnStampa, this.btnEsporta, this.btnAggiungiPagine, this.btnRimuoviPagina, this.btnEliminaFile, this.lblPagina, this.lblInfo });
            this.barraComandi.Name = "barraComandi";
            this.btnZoomPiu.Click += new EventHandler(this.btnZoomPiu_Click);
            this.btnZoomMeno.Click += new EventHandler(this.btnZoomMeno_Click);
            this.btnRuotaSinistra.Click += new EventHandler(this.btnRuotaSinistra_Click);
            this.btnRuotaDestra.Click += new EventHandler(this.btnRuotaDestra_Click);
            this.btnStampa.Click += new EventHandler(this.btnStampa_Click);
            this.btnEsporta.Click += new EventHandler(this.btnEsporta_Click);
            this.btnAggiungiPagine.Click += new EventHandler(this.btnAggiungiPagine_Click);
            this.btnRimuoviPagina.Click += new EventHandler(this.btnRimuoviPagina_Click);
            this.btnEliminaFile.Click += new EventHandler(this.btnEliminaFile_Click);
            this.btnAggiungiPagine.Visible = false;
            this.btnRimuoviPagina.Visible = false;
            this.btnEliminaFile.Visible = false;
            //
            // thumbnailViewer
            //
            this.thumbnailViewer.Dock = DockStyle.Left;
            this.thumbnailViewer.Name = "thumbnailViewer";
            this.thumbnailViewer.ThumbnailSize = new Size(90, 90);
            this.thumbnailViewer.Width = 120;
            this.thumbnailViewer.FocusedIndexChanged += new EventHandler<FocusedIndexChangedEventArgs>(this.thumbnailViewer_FocusedIndexChanged);
            //
            // imageViewer
            //
            this.imageViewer.Dock = DockStyle.Fill;
            this.imageViewer.Name = "imageViewer";
            this.imageViewer.FocusedIndexChanged += new EventHandler<FocusedIndexChangedEventArgs>(this.imageViewer_FocusedIndexChanged);
            //
            // imagePrintDocument1
            //
            this.imagePrintDocument1.Center = true;
            this.imagePrintDocument1.PrintScaleMode = PrintScaleMode.BestFit;
            this.imagePrintDocument1.BeginPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_BeginPrint);
            this.imagePrintDocument1.PrintImage += new EventHandler<PrintImageEventArgs>(this.imagePrintDocument1_PrintImage);
            //
            // UserControlViewer_Base
            //
            this.Controls.Add(this.imageViewer);
            this.Controls.Add(this.thumbnailViewer);
            this.Controls.Add(this.barraComandi);
            this.Name = "UserControlViewer_Base";
            this.Size = new Size(600, 500);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
