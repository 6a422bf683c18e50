/*
 * Lets the user view, create, edit, delete, print and zip one fascicolo record, held in
 * fascicoloCorrente. ResetFascicolo, SetFascicolo, SetControlliForNewFascicolo and the search
 * dialog replace that record, and WriteFascicolo copies it into the controls and decides which
 * menu buttons are enabled. Saving runs the other way: ReadFascicolo copies the controls back, the
 * record is validated, then updated or inserted, with an optional first workflow activity and a
 * link to Documento. Printing loads each document into the hidden imageViewer1 and drives
 * imagePrintDocument1, whose BeginPrint, PrintImage and EndPrint handlers share the underscore
 * fields to walk the viewer's images. Hosts follow changes through currentFascicoloChanged,
 * currentFascicoloInserted and closedUc.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Codecs.ImageFiles.Tiff;
using Vintasoft.Imaging.ImageProcessing;
using Vintasoft.Imaging.ImageProcessing.Transforms;
using Vintasoft.Imaging.Print;
using Vintasoft.Imaging.UI;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
	/// <summary>
	/// Winform per la gestione dei documenti contenuti nei Fascicoli
	/// </summary>
	public partial class UcFascicoli : UserControl
	{
		/// <summary>
		/// Record being shown and edited. The delete, save and print handlers read it without a
		/// null check, so the constructor's ResetFascicolo call must run before any of them fires.
		/// </summary>
		private TestaFascicolo fascicoloCorrente;
		/// <summary>
		/// Only forwarded to frmRicercaFascicolo when the search dialog opens.
		/// </summary>
		public bool FromSdk;
		/// <summary>
		/// Evento per l'impostazione del fascicolo corrente
		/// </summary>
		[Category("Action")]
		[Description("Generato quando il fascicolo corrente è cambiato.")]
		public event EventHandler currentFascicoloChanged;

		/// <summary>
		/// Raised only after Insert of a new record in btnSalvaRiga_Click; the Documento link step
		/// runs only when this event has a subscriber.
		/// </summary>
		[Category("Action")]
		[Description("Generato quando il fascicolo è stato inserito .")]
		public event EventHandler currentFascicoloInserted;

		/// <summary>
		/// Evento per la l'azione di chiusura della usercontrol
		/// </summary>
		[Category("Action")]
		[Description("Generato quando si vuole chiudere senza far nulla.")]
		public event EventHandler closedUc;
		#region relativo alla stampa

		/// <summary>
		/// When set, BeginPrint starts at the viewer's focused image and PrintImage prints that
		/// single image, then clears the flag.
		/// </summary>
		bool _isSinglePagePrinting;
		/// <summary>
		/// Index into imageViewer1.Images of the image PrintImage hands out next; BeginPrint sets
		/// it and each PrintImage call advances it by one.
		/// </summary>
		int _printingImageIndex;
		/// <summary>
		/// Allocated only for preview, one slot per viewer image, holding the printed page count at
		/// which each image began.
		/// </summary>
		int[] _indexesOfFirstPagesOfImages;
		/// <summary>
		/// The page flags make PrintPage draw text above and below the margins; the image flags
		/// make PrintImage enlarge each image to write text onto it.
		/// </summary>
		bool _showPageHeader;
		bool _showPageFooter;
		/// <summary>
		/// True when _printingImage is a copy made for printing and must be disposed before the
		/// next image or at EndPrint; false when it is the viewer's own image, which this code must
		/// not dispose.
		/// </summary>
		bool _disposePrintingImageAfterPrint;
		bool _showImageHeader;
		bool _showImageFooter;
		/// <summary>
		/// Image currently handed to the print document: either a viewer image or a processed copy,
		/// as _disposePrintingImageAfterPrint tells.
		/// </summary>
		VintasoftImage _printingImage;
		#endregion

		/// <summary>
		/// Document the control serves; when it has a Fascicolo collection, a newly inserted record
		/// is linked to its category.
		/// </summary>
		public ClsDocumento Documento
		{ get; set; }

		/// <summary>
		/// Prepares a blank record for a host: search, print, delete and new are disabled and the
		/// hidden close item appears so the user can leave through closedUc. Unlike ResetFascicolo
		/// it opens on today without reading the parameter and raises no change event.
		/// </summary>
		public void SetControlliForNewFascicolo()
		{
			btnRicerca.Enabled = false;
			btnStampa.Enabled = false;
			btnEliminaRiga.Enabled = false;
			btnNuovaRiga.Enabled = false;
			radMenuItem1.Visibility = ElementVisibility.Visible;
			this.fascicoloCorrente = new TestaFascicolo(this);
			this.fascicoloCorrente.DataApertura = DateTime.Today;
			this.fascicoloCorrente.DataChiusura = System.Convert.ToDateTime("31/12/2099");
			WriteFascicolo();
		}
        /// <summary>
        /// Handed to the import dialog; WriteFascicolo replaces it with a new empty dictionary each
        /// time a record is shown.
        /// </summary>
        private Dictionary<int, string> dElencoFascicoliAssociabili = new Dictionary<int, string>();
		
		public UcFascicoli()
		{
			InitializeComponent();
            this.Visible = true;
            // The workflow list must be bound before ResetFascicolo below, because WriteFascicolo
            // moves through this binding source and selects a workflow in ddlWF.
            this.clsWFMTestaBindingSource.DataSource = clsWF_MTesta.GetAllCollectionWithBullValue();
            using (ClsSecurity security = new ClsSecurity())
            {
                // The workflow label and list stay hidden when this computer is not enabled for
                // the WORKFLOW module.
                if (!security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.WORKFLOW))
                {
                    lblWF.Visible = false;
                    ddlWF.Visible = false;
                }
            }
			// Gives fascicoloCorrente its first value; the change event it raises reaches no
			// handler, since none can be attached while the constructor runs.
			ResetFascicolo();
		}

		public void LoadFascicoli()
		{
            this.Visible = true;
		}
		#region Eventi
 
		/// <summary>
		/// The search dialog is modal; when it returns at least one key only the first is loaded
		/// with GetByPk, listeners are told, and the form is refilled. A null or empty result
		/// leaves the current record as it was.
		/// </summary>
		private void btnRicerca_Click(object sender, EventArgs e)
		{
			using (frmRicercaFascicolo frmRic = new frmRicercaFascicolo(this.FromSdk))
			{
				frmRic.ShowDialog();
				if(frmRic.Fascicoli!=null)
					if (frmRic.Fascicoli.Count > 0)
					{
						fascicoloCorrente = new TestaFascicolo(this);
						fascicoloCorrente = TestaFascicolo.GetByPk(frmRic.Fascicoli[0]);
						if (currentFascicoloChanged != null)
							currentFascicoloChanged(this, new ChangedEventArgs(this.fascicoloCorrente));
						WriteFascicolo();
					}
			}
		}

		/// <summary>
		/// Routine pubblica per l'aggiornamento 
		/// della scheda dei fascicoli
		/// </summary>
		/// <param name="fascicolo"></param>
		public void SetFascicolo(TestaFascicolo fascicolo)
		{
			// The record must not be null, because WriteFascicolo reads its properties at once.
			this.fascicoloCorrente = fascicolo;
			if (currentFascicoloChanged != null)
				currentFascicoloChanged(this, new ChangedEventArgs(this.fascicoloCorrente));
			WriteFascicolo();
			this.Focus();
		}

		/// <summary>
		/// Copies the record into the controls and recomputes button states; the GRIGLIE check
		/// comes after the Codice branch so it overrides it.
		/// </summary>
		private void WriteFascicolo()
		{
			this.txtNote			.Text = fascicoloCorrente.Note;
 			this.txtRiferimento1	.Text = fascicoloCorrente.Riferimento1;
			this.txtRiferimento2	.Text = fascicoloCorrente.Riferimento2;
			this.txtRiferimento3	.Text = fascicoloCorrente.Riferimento3;
			this.txtFascicolo.Text = fascicoloCorrente.Descrizione;
			// A missing opening date shows the picker's MinDate; a missing closing date shows a
			// fixed date parsed from a string.
			if (fascicoloCorrente.DataApertura.HasValue)
				this.dtDataApertura.Value = fascicoloCorrente.DataApertura.Value;
			else
				this.dtDataApertura.Value = this.dtDataApertura.MinDate;

			if (fascicoloCorrente.DataChiusura.HasValue)
				this.dtDataChiusura.Value = fascicoloCorrente.DataChiusura.Value;
			else
				this.dtDataChiusura.Value = Convert.ToDateTime("31/12/2099");
			// A saved record (Codice set) can be saved and deleted only if IsModificabile allows;
			// a new record can be saved but not deleted, as it has nothing stored yet.
			if (fascicoloCorrente.Codice.HasValue)
			{
				btnSalvaRiga.Enabled = TestaFascicolo.IsModificabile(fascicoloCorrente.Codice.Value);
				btnEliminaRiga.Enabled = btnSalvaRiga.Enabled;
			}
			else
			{
				btnSalvaRiga.Enabled = true;
				btnEliminaRiga.Enabled = false;
			}

			chBlocco.Checked		= fascicoloCorrente.Blocco;
			chCompleto.Checked		= fascicoloCorrente.Completo;

			// On a computer enabled for the GRIGLIE module, save, delete and new are switched off
			// whatever was set above.
			if (new ClsSecurity().IsComputerAbilitatoModulo(ClsStrutture.enumModuli.GRIGLIE))
			{
				btnSalvaRiga.Enabled = false;
				btnEliminaRiga.Enabled = false;
				btnNuovaRiga.Enabled = false;
			}

            //Workflow
            this.clsWFMTestaBindingSource.MoveLast();
            this.ddlWF.Enabled = true;
			if (fascicoloCorrente.idWorkFlow.HasValue)
			{
				this.ddlWF.SelectedValue = fascicoloCorrente.idWorkFlow;
				this.ddlWF.Enabled  = false;
			}


            // Each shown record starts with an empty import dictionary and the import button
            // enabled.
            this.dElencoFascicoliAssociabili = new Dictionary<int, string>();
            this.btnImportDaFascicoli.Enabled = true;

		}

		private void btnElimina_Click(object sender, EventArgs e)
		{
			// Only a saved record can be deleted, after a yes/no prompt naming it; No returns
			// without touching the form. Success, failure (reported as blocking) and an unsaved
			// record all end in ResetFascicolo, which shows a blank record.
			if (fascicoloCorrente.Codice.HasValue)
			{
				try
				{
					if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.FASCICOLO_ELIMINA_ASK_CONFERMA_CANCELLAZIONE, new string[]{this.fascicoloCorrente.Descrizione}) == ClsGestioneMessaggi.DialogResultBF.SiYes)
					{
						this.fascicoloCorrente.Delete();
						ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.FASCICOLO_ELIMINATO_CORRETTAMENTE, ClsStrutture.enumTipoErrore.Informazione);
					}
					else
						return;
				}
				catch (Exception ex)
				{
					ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_NEL_DELETE_FASCICOLO, ClsStrutture.enumTipoErrore.Bloccante, new string[] { ex.ToString() });
				}
			}
			ResetFascicolo();
		}

		private void btnSalvaRiga_Click(object sender, System.EventArgs e)
		{
            // Captured before ReadFascicolo overwrites idWorkFlow from the list, so the two can be
            // compared. Example: a saved record with no workflow, user picks 3; oldWf is null,
            // idWorkFlow becomes 3, the first activity is generated and the list locks.
            int? oldWf = fascicoloCorrente.idWorkFlow;
			ReadFascicolo();
			string errore = "";
			// On failure ValidaDati fills errore, which is shown as a blocking error, and nothing
			// is stored.
			if (this.fascicoloCorrente.ValidaDati(out errore))
			{
				try
				{

					if (this.fascicoloCorrente.Codice != null)
					{
                        #region WORKFLOW
                        // Runs only for an existing record receiving its first workflow; if the
                        // first activity cannot be generated the error is shown, but the Update
                        // below still runs.
                        if (fascicoloCorrente.idWorkFlow != null && oldWf == null) 
                        {
                            //genera prima attività
                            if (!ClsWF_Attivita_Funzionalita.GeneraPrimaAttivita(fascicoloCorrente.idWorkFlow.Value, fascicoloCorrente.Codice.Value, out errore)) 
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, "", errore, ClsStrutture.enumTipoErrore.Bloccante);
                            }
                            this.ddlWF.Enabled = false;
                        }
                        #endregion

                        // A success message appears only when Update reports at least one row;
                        // zero shows nothing.
                        if (this.fascicoloCorrente.Update() > 0)
							ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.FASCICOLO_SALVATO_CORRETTAMENTE, ClsStrutture.enumTipoErrore.Informazione);
					}
					else
					{
						// The link step below reads fascicoloCorrente.Codice after this call.
						this.fascicoloCorrente.Insert(this.fascicoloCorrente.idWorkFlow);
						if (currentFascicoloInserted != null)
						{
							currentFascicoloInserted(this, new EventArgs());
							if (Documento != null && Documento.Fascicolo != null)
							{
								//aggiorno il corpo dei fascicoli relativi alla categoria del documento corrente (serve qundo dai fascicoli fai documenti e fascicola) 
								CorpoFascicoli_Collection fasTmp = new CorpoFascicoli_Collection();
								// Documento.IdCategoria must have a value, otherwise .Value throws
								// and the outer catch reports a save error.
								fasTmp.Add(new CorpoFascicolo(){CodCategoria = Documento.IdCategoria.Value , CodFascicolo = fascicoloCorrente.Codice , CodiceDitta = fascicoloCorrente.CodiceDitta, DaFascicolazioneAutomatica = "N"});
								// The document's list of fascicoli is replaced by this single
								// link; it is stored with Aggiorna only when the document has a
								// non-zero IdDocumento, otherwise the change stays in memory.
								this.Documento.Fascicolo.Clear();
								this.Documento.Fascicolo.Add(fasTmp[0]);
								if (this.Documento.IdDocumento != null)
								{
									if (this.Documento.IdDocumento != 0)
										this.Documento.Fascicolo.Aggiorna(Documento.IdCategoria.Value, Documento.IdDocumento.Value);
								}
								fasTmp = null;
							}
						}
						// After an insert the form resets to a blank record instead of showing the
						// one just saved; ResetFascicolo also raises currentFascicoloChanged.
						this.ResetFascicolo();
						ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.FASCICOLO_SALVATO_CORRETTAMENTE, ClsStrutture.enumTipoErrore.Informazione);
                        
					}
				}
				catch (Exception ex)
				{
					// Any exception from the workflow step, Update, Insert or the link step lands
					// here as a blocking error.
					ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_NEL_SAVE_FASCICOLO, ClsStrutture.enumTipoErrore.Bloccante, new string[] { ex.ToString() });
				}
			}
			else
				ClsGestioneMessaggi.GeneraErrore(this, "", errore, ClsStrutture.enumTipoErrore.Bloccante);
		}

        private void ReadFascicolo()
		{
			this.fascicoloCorrente.Note = this.txtNote.Text;
			this.fascicoloCorrente.Riferimento1 = this.txtRiferimento1.Text;
			this.fascicoloCorrente.Riferimento2 = this.txtRiferimento2.Text;
			this.fascicoloCorrente.Riferimento3 = this.txtRiferimento3.Text;
			this.fascicoloCorrente.Descrizione = this.txtFascicolo.Text;

			// The pickers always hold a value, so both dates are always set on the record.
			this.fascicoloCorrente.DataApertura = this.dtDataApertura.Value;
			this.fascicoloCorrente.DataChiusura = this.dtDataChiusura.Value;

			this.fascicoloCorrente.Blocco = this.chBlocco.Checked;
			this.fascicoloCorrente.Completo = this.chCompleto.Checked;

            // Cleared first, then set only when the list value parses as a positive integer: "12"
            // gives 12, while empty, non-numeric, "0" or negative values leave no workflow.
            this.fascicoloCorrente.idWorkFlow = null;
            if (!String.IsNullOrEmpty(this.ddlWF.SelectedValue.ToString()))
            {
                int itmp = 0;
                if (int.TryParse(this.ddlWF.SelectedValue.ToString(), out itmp))
                    if (itmp > 0)
                        this.fascicoloCorrente.idWorkFlow = itmp;
            }
		}

		private void btnNuovaRiga_Click(object sender, System.EventArgs e)
		{
			ResetFascicolo();
		}

		/// <summary>
		/// Routine per la stampa dei documenti del fascicolo corrente
		/// </summary>
		private void btnStampa_Click(object sender, EventArgs e)
		{
			// Printing needs a saved record; otherwise only an information message is shown.
			if (!this.fascicoloCorrente.Codice.HasValue)
				ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.STAMPA_FASCICOLO_MUST_SELECT_FASCICOLO, ClsStrutture.enumTipoErrore.Informazione);
			else
			{
                
                //recupero elenco dei file da stampare
				ClsFascicolo clsFas = new ClsFascicolo(this);
				List<Documento> lstDocumenti = clsFas.GetDocumentiPerFascicolo(this.fascicoloCorrente.Codice.Value, true);
				// A null or empty document list gives a warning and no print dialog.
				if (lstDocumenti == null || lstDocumenti.Count == 0)
					ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NO_DOCUMENTI_DIFASCICOLO_FOUND , ClsStrutture.enumTipoErrore.Warning);
				else
				{
					// Cancelling the first dialog opens it again in its extended form; only OK
					// prints, and the settings chosen apply to every document printed in the loop.
					this.printDialog1.AllowSelection	= false;
					DialogResult dRes					= this.printDialog1.ShowDialog();
					if (dRes == DialogResult.Cancel)
					{
						printDialog1.UseEXDialog	= true;
						dRes						= this.printDialog1.ShowDialog();
					}
					if (dRes == DialogResult.OK)
					{
						foreach (Documento doc in lstDocumenti)
						{
							ClsDocumento documentoCorrente = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
							if (documentoCorrente != null)
							{
								// Before the viewer is cleared, the loop below waits for each
								// image to finish processing, sleeping 5 ms and pumping messages
								// with DoEvents, so no image is disposed while still in use.
								documentoCorrente.LoadStreamFromfile(documentoCorrente.PathCompletoFile, true);
								for (int i = 0; i < this.imageViewer1.Images.Count; i++)
								{
									VintasoftImage imgTmp = this.imageViewer1.Images[i];
									while (imgTmp.IsProcessing)
									{
										Thread.Sleep(5);
										Application.DoEvents();
									}
								}
								if (this.imageViewer1.Images.Count > 0)
									this.imageViewer1.Images.ClearAndDisposeItems();
								try
								{
									// Each document is printed as its own job: Print runs
									// BeginPrint, PrintImage once per image and EndPrint for this
									// stream. Any exception in adding or printing skips the
									// document and moves on.
									this.imageViewer1.Images.Add(documentoCorrente.StreamFile);
									this.imagePrintDocument1.Print();
									documentoCorrente.StreamFile.Close();
									documentoCorrente.StreamFile.Dispose();
								}
								catch (Exception)
								{
									//non eseguo nulla, semplicemenete butto fuori il file perchè la stampante non è tiff o jpg o pdf
								}
							}
						}
					}
				}
			}
		}

		#endregion
		#region Funzioni di supporto

		/// <summary>
		/// reset dei dati relativi ad una nuova metadato da inserire
		/// </summary>
		private void ResetFascicolo()
		{
			// Parameter value "S" in any case ("s" too) opens a new record on today; empty or any
			// other value keeps the fixed early date set first.
			this.fascicoloCorrente = new TestaFascicolo(this);
			string sValore = string.Empty;
			//applico le regole relative all'applicativo
			ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.DATA_APERTURA_FASCICOLO_INIZIALE_UGUALE_GIORNOLAVOROSUPC, ClsFramework.CodiceDitta, ClsFramework.Login, out sValore);
            this.fascicoloCorrente.DataApertura = Convert.ToDateTime("01/01/1900") ;
			if (!string.IsNullOrEmpty(sValore) && sValore.ToUpper() == "S")
				this.fascicoloCorrente.DataApertura = DateTime.Today;
			this.fascicoloCorrente.DataChiusura = Convert.ToDateTime("31/12/2099");
			if (currentFascicoloChanged != null)
				currentFascicoloChanged(this, new ChangedEventArgs(this.fascicoloCorrente));
			WriteFascicolo();
		}
		#endregion

		#region Eventi relativi alla stampa

		/// <summary>
		/// Richiamato dalla printdocument all'inizio dell'operazione di stampa
		/// </summary>
		private void imagePrintDocument1_BeginPrint(object sender, System.Drawing.Printing.PrintEventArgs e)
		{
			// With no images the job is cancelled. Otherwise FromPage, a 1-based page number,
			// becomes a 0-based index: FromPage 3 gives index 2. A FromPage of 0, or a
			// FocusedIndex of -1, yields -1, which is clamped to 0.
			if (this.imageViewer1.Images.Count == 0)
				e.Cancel = true;
			if (_isSinglePagePrinting)
				_printingImageIndex = imageViewer1.FocusedIndex;
			else
				_printingImageIndex = imagePrintDocument1.PrinterSettings.FromPage - 1;
			if (_printingImageIndex == -1) 
				_printingImageIndex = 0;
			// Preview only: one slot per viewer image for the page count at which it starts.
			if (imagePrintDocument1.PrintController.IsPreview)
			{
				if (imageViewer1.Images.Count == 0)
				{
					_indexesOfFirstPagesOfImages = null;
					return;
				}
				else
					_indexesOfFirstPagesOfImages = new int[imageViewer1.Images.Count];
			}
		}

		private void imagePrintDocument1_PrintPage(object sender, System.Drawing.Printing.PrintPageEventArgs e)
		{
			// Adds page text only when one of the page flags is set.
			if (_showPageHeader || _showPageFooter)
				DrawPageHeaderAndFooter(e);
		}

		/// <summary>
		/// Routine per la stampa di tutte le pagine del tiff Caricato
		/// </summary>
		private void imagePrintDocument1_PrintImage(object sender, Vintasoft.Imaging.Print.PrintImageEventArgs e)
		{
			// The copy made for the previous image is released before the next is fetched.
			if (_printingImage != null && _disposePrintingImageAfterPrint)
			{
				_printingImage.Dispose();
				_printingImage = null;
			}

			int fromPageIndex = _printingImageIndex;
			// Exclusive upper bound of image indexes. With SomePages it is capped at ToPage: five
			// images, From 2 To 4, prints indexes 1, 2 and 3; after index 3 the index becomes 4
			// and HasMoreImages turns false.
			int toPageIndex = imageViewer1.Images.Count;
			if (imagePrintDocument1.PrintController.IsPreview)
			{
				_indexesOfFirstPagesOfImages[_printingImageIndex] = imagePrintDocument1.PrintedPageCount;
			}
			else
			{
				if (_isSinglePagePrinting)
				{
					_isSinglePagePrinting = false;
					// With a single image the bound is 1, so HasMoreImages is false after the
					// first call.
					toPageIndex = 1;
				}
				else
				{
					if (imagePrintDocument1.PrinterSettings.PrintRange == System.Drawing.Printing.PrintRange.SomePages)
						toPageIndex = Math.Min(toPageIndex, imagePrintDocument1.PrinterSettings.ToPage);
				}
			}

			// Resets the dispose flag to false; on a load error the image is null, no text is
			// drawn, and the index still advances.
			_printingImage = GetPrintingImage(fromPageIndex, out _disposePrintingImageAfterPrint);

			e.Image = _printingImage;

			if (e.Image != null)
				if (_showImageHeader || _showImageFooter)
				{
					DrawImageHeaderAndFooter();
					// DrawImageHeaderAndFooter may swap _printingImage for a new copy, so e.Image
					// is set again.
					e.Image = _printingImage;
				}

			_printingImageIndex++;
			e.HasMoreImages = _printingImageIndex < toPageIndex;
		}

		private void imagePrintDocument1_EndPrint(object sender, System.Drawing.Printing.PrintEventArgs e)
		{
			// Releases the last copy made for printing, if any, when the job ends.
			if (_printingImage != null && _disposePrintingImageAfterPrint)
			{
				_printingImage.Dispose();
				_printingImage = null;
			}
		}
		/// <summary>
		/// Returns the viewer's own image, never owned here, so the flag is false. Tiff and
		/// image-processing exceptions become warnings and null is returned; other exceptions, such
		/// as an index out of range, reach the caller.
		/// </summary>
		private VintasoftImage GetPrintingImage(int pageIndex, out bool disposePrintingImageAfterPrint)
		{
			disposePrintingImageAfterPrint = false;
			try
			{
				return imageViewer1.Images[pageIndex];
			}
			catch (TiffFileException ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, "", ex.Message , ClsStrutture.enumTipoErrore.Warning );
			}
			catch (ImageProcessingException ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, "", ex.Message, ClsStrutture.enumTipoErrore.Warning);
			}
			return null;
		}

		private void DrawPageHeaderAndFooter(System.Drawing.Printing.PrintPageEventArgs e)
		{
			if (_showPageHeader)
			{
				int x = e.MarginBounds.X;
				// Header text sits 100 units above the top margin, clamped to 0 so it stays on the
				// page; the footer sits just below the bottom margin and shows the current time.
				int y = e.MarginBounds.Y - 100;
				if (y < 0)
					y = 0;

				string text = String.Format("Page: {0}; Scale mode: {1}",
					imagePrintDocument1.PrintedPageCount, imagePrintDocument1.PrintScaleMode);

				e.Graphics.DrawString(
					text,
					new System.Drawing.Font(System.Drawing.FontFamily.GenericSerif, 20),
					System.Drawing.Brushes.Black,
					new System.Drawing.PointF(x, y));
			}
			if (_showPageFooter)
			{
				int x = e.MarginBounds.X;
				int y = e.MarginBounds.Y + e.MarginBounds.Height;

				string text = String.Format("{0}", DateTime.Now);

				e.Graphics.DrawString(
					text,
					new System.Drawing.Font(System.Drawing.FontFamily.GenericSerif, 20),
					System.Drawing.Brushes.Black,
					new System.Drawing.PointF(x, y));
			}
		}

		private void DrawImageHeaderAndFooter()
		{
			int originalImageWidth = _printingImage.Width;
			int originalImageHeight = _printingImage.Height;
			int newCanvasY = 0;

			// Each enabled band adds 100 pixels and the header also pushes the image down.
			// Example: a 1000-pixel image with both bands gets a 1200-pixel canvas, the image at y
			// 100, and footer text at 1102.
			int newImageHeight = originalImageHeight;
			if (_showImageHeader)
			{
				newImageHeight += 100;
				newCanvasY += 100;
			}
			if (_showImageFooter)
			{
				newImageHeight += 100;
			}

			int newCanvasHeight = newCanvasY + originalImageHeight;

			// change canvas size

			// create "Resize canvas" image processing command
			ResizeCanvasCommand command = new ResizeCanvasCommand(originalImageWidth, newImageHeight);

			// set color of canvas
			command.CanvasColor = System.Drawing.Color.White;

			// set the position of an input image
			command.ImagePosition = new System.Drawing.Point(0, newCanvasY);

			// An owned copy is resized in place; the viewer's own image is never altered: Execute
			// builds a new image, which becomes owned.
			if (_disposePrintingImageAfterPrint)
			{
				// execute the command without creating of an output image
				command.ExecuteInPlace(_printingImage);

			}
			else
			{
				// execute the command 
				_printingImage = command.Execute(_printingImage);

				// set, that output image should be disposed 
				_disposePrintingImageAfterPrint = true;
			}

			// Images of 8 bits per pixel or fewer are converted to RGB before a Graphics is opened
			// on them, since GDI+ cannot draw on indexed formats.
			if (_printingImage.BitsPerPixel <= 8)
			{
				// clone image
				if (!_disposePrintingImageAfterPrint)
					_printingImage = (VintasoftImage)_printingImage.Clone();

				_printingImage.ConvertToRGB();
				// set, that output image should be disposed 
				_disposePrintingImageAfterPrint = true;
			}

			// draw text in image

			// open the Graphics using:
			System.Drawing.Graphics gr = _printingImage.OpenGraphics();

			// Text details come from the viewer's original image, not the resized copy;
			// _printingImageIndex still points at it because PrintImage advances it only after
			// this call.
			VintasoftImage originalImage = imageViewer1.Images[_printingImageIndex];

			if (_showImageHeader)
			{
				// create string with the image information
				String imageInfoHeaderString = String.Format("Filename: {0}; Page index: {1}",
					Path.GetFileName(originalImage.SourceInfo.Filename), originalImage.SourceInfo.PageIndex);

				gr.DrawString(
					imageInfoHeaderString,
					new System.Drawing.Font(System.Drawing.FontFamily.GenericSerif, 20),
					System.Drawing.Brushes.Black,
					new System.Drawing.PointF(2, 2));
			}

			if (_showImageFooter)
			{
				// create string with the image information
				string imageInfoFooterString = String.Format("Image info: {0}x{1}, {2}, {3}",
					originalImage.Width, originalImage.Height, originalImage.PixelFormat,
					originalImage.Resolution);

				gr.DrawString(
					imageInfoFooterString,
					new System.Drawing.Font(System.Drawing.FontFamily.GenericSerif, 20),
					System.Drawing.Brushes.Black,
					new System.Drawing.PointF(2, newCanvasHeight + 2));
			}

			// close the Graphics
			_printingImage.CloseGraphics();
		}
		#endregion

		/// <summary>
		/// Only raises closedUc; the form and record are left as they are.
		/// </summary>
		private void radMenuItem1_Click(object sender, EventArgs e)
		{
			if (closedUc != null)
				closedUc(this, new EventArgs());
		}

        /// <summary>
        /// Richiama la form per la creazione dello zip corrispondente al fascicolo passato
        /// </summary>
        private void btnCreaZip_Click(object sender, EventArgs e)
        {
            try
            {
                // A zip needs a saved record; otherwise an information message is shown.
                if (fascicoloCorrente != null && fascicoloCorrente.Codice != null)
                {
                    //prelievo dei documenti
                    ClsFascicolo clsFas = new ClsFascicolo(this);
                    List<Documento> lstDocumenti = clsFas.GetDocumentiPerFascicolo(this.fascicoloCorrente.Codice.Value, true);
                    if (lstDocumenti == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.FASCICOLO_STAMPA_SENZA_DOCUMENTI, ClsStrutture.enumTipoErrore.Warning);
                        return;
                    }

                    string directoryZip = "";
                    string path = "";
                    string errore = "";
                    string appPathZip = "";
                    string pathDocumentiZip = "";
                    string fileNameZip = "";
                    // ControlliPreliminariZip works out the zip folder, paths and file name from
                    // the record's description; when it fails its message is shown and no dialog
                    // opens.
                    if (ClsZip.ControlliPreliminariZip(fascicoloCorrente.Descrizione, out directoryZip, out path, out fileNameZip, out pathDocumentiZip, out appPathZip, out errore))
                    {
                        frm_ParametriZip frmZip = new frm_ParametriZip(directoryZip, path, fileNameZip, pathDocumentiZip, appPathZip, lstDocumenti);
                        frmZip.ShowDialog();
                        frmZip.Dispose();
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", errore, ClsStrutture.enumTipoErrore.Informazione);
                    }

                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ZIP_FASCICOLO_MUST_SELECT_FASCICOLO, ClsStrutture.enumTipoErrore.Informazione);
                }

            }
            catch (Exception exc)
            {
                // Any exception in gathering documents or in the zip dialog is shown as an
                // information message.
                ClsGestioneMessaggi.GeneraErrore(this, "", "Si è verificata la seguente eccezione nella routine di avvio processo per creazione file zip. Err: " + exc.Message, ClsStrutture.enumTipoErrore.Informazione);
            }
        }

        private void btnImportDaFascicoli_Click(object sender, EventArgs e)
        {
            // Import needs a saved record; the dialog receives the shared dictionary and the
            // record's Codice.
            if (this.fascicoloCorrente != null && this.fascicoloCorrente.Codice != null)
            {
                FrmSelezionaFascicoloCategoriaImport frmCateg = new FrmSelezionaFascicoloCategoriaImport(this.dElencoFascicoliAssociabili, this.fascicoloCorrente.Codice.Value);
                frmCateg.StartPosition = FormStartPosition.CenterParent;
                frmCateg.ShowDialog();

                // When the dialog reports an import, listeners get the same record again so they
                // can reload its contents.
                if (frmCateg.bImportEffettuato && this.currentFascicoloChanged != null)
                    currentFascicoloChanged(this, new ChangedEventArgs(this.fascicoloCorrente));

                frmCateg.Dispose();
            }
            else
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.FASCICOLO_IMPORT_NO_FASCICOLO_CORRENTE, ClsStrutture.enumTipoErrore.Warning);
        }
	}
}
