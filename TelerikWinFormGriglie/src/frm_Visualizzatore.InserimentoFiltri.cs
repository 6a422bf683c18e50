/*
 * Handles the viewer's insertion mode, its category filters and its lotto commands.
 * VisualizzaInfoFile redraws the indicator buttons from the state of docCorrente. Inserimento
 * makes sure a category is selected and unloads the current document. It then builds the base
 * filters, which also fill clsCat, and creates an empty document for that category. After that it
 * chooses the files to show: an SDK or e-invoice document, the user's source folder, or the file
 * list already loaded. FiltroDocumenti and the scanner handler refill listaDocumenti or
 * ElencoFilesCartella and show the first entry. The lotto handlers insert or remove documents and
 * then report the outcome.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using BF_Twain;
using Utility;

using Application = System.Windows.Forms.Application;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Finestra che realizza il visualizzatore
    /// </summary>
    public partial class frm_Visualizzatore : TelerikBase, IDisposable
    {

        /// <summary>
        /// Rebuilds the indicator buttons for docCorrente. Every indicator is hidden first, so
        /// nothing from the previous document survives. Each one is then shown again only if the
        /// current document qualifies.
        /// </summary>
        private void VisualizzaInfoFile()
        {
            btnInfoMultifile.Visible = false;
            lblFascicoli.Visible = false;
            btnInLotto.Visible = false;
            btnIfoFileFirmato.Visible = false;
            btnIfoFileFE.Visible = false;
            btnInfoMultifile.Visible = false;

            // Tooltips are assigned again on each call. The lotto tooltip has the lotto code
            // appended further down, so without this reset repeated calls would keep adding the
            // code.
            this.lblFascicoli.ButtonElement.ToolTipText = "Documento associato a fascicolo. ";
            this.btnInLotto.ButtonElement.ToolTipText = "Documento associato a lotto. ";
            this.btnIfoFileFE.ButtonElement.ToolTipText = "Documento proveniente da Fatturazione Elettronica";
            this.btnIfoFileFirmato.ButtonElement.ToolTipText = "File Firmato";
            this.btnInfoMultifile.ButtonElement.ToolTipText = "File con associazione multipla";
            this.btnProtocollo1.ButtonElement.ToolTipText = "Modifica protocollo";
            this.btnfiltraStessaEmail.ButtonElement.ToolTipText = "Filtra documenti provenienti dalla stessa e-mail";
            this.btnValorizzaAttributi_FE.ButtonElement.ToolTipText = "Valorizza attributi da fattura elettronica";
          
            AbilitazionePulsanti(false);

            if (docCorrente != null)
            {
                // Fascicolo, multifile, lotto and e-mail indicators are checked only for stored
                // documents, meaning an id greater than zero. A null id or an id of 0 skips all
                // four.
                if (docCorrente.IdDocumento.HasValue && docCorrente.IdDocumento > 0)
                {
                    if (docCorrente.Fascicolo != null && docCorrente.Fascicolo.Count > 0)
                    {
                        lblFascicoli.Visible = true;
                    }
                    if (docCorrente.AssociazioneMultifile != null && docCorrente.AssociazioneMultifile.Count > 0)
                    {
                        btnInfoMultifile.Visible = true;
                    }

                    int idLotto = 0;
                    // IsInLotto returns the lotto id through its out parameter. The tooltip shows
                    // the CodDescrittivo of the lotto header when the header exists and the code
                    // is not empty. Otherwise it falls back to the numeric id, for example idLotto
                    // 12 with no header gives "Documento associato a lotto.  codice lotto 12".
                    if (docCorrente.IsInLotto(out idLotto))
                    {
                        string descLotto = idLotto.ToString();
                        btnInLotto.Visible = true;
                        ClsASLottiTestata testataLotto = ClsASLottiTestata.GetByPk(idLotto);
                        if (testataLotto != null)
                        {
                            if (!string.IsNullOrEmpty(testataLotto.CodDescrittivo))
                            {
                                descLotto = testataLotto.CodDescrittivo;
                            }
                        }
                        this.btnInLotto.ButtonElement.ToolTipText += " codice lotto " + descLotto;
                        // The lotto id is also kept as a string in the button's Tag.
                        this.btnInLotto.Tag = idLotto.ToString();
                    }

                    // Searches the body values for the field named "ID email". The same-email
                    // filter button is made visible only when that value is present and not blank
                    // after trimming.
                    ValoriCorpoDocumento vCorpoEmailID = docCorrente.ValoriCorpo.Find(d => d.CorpoCat.Nome.Equals("ID email"));
                    if (vCorpoEmailID != null)
                    {
                        if (vCorpoEmailID.Valore != null && !string.IsNullOrEmpty(vCorpoEmailID.Valore.ToString().Trim()))
                        {
                            btnfiltraStessaEmail.Visible = true;
                        }

                    }



                }

                // A signed stored document shows the signed indicator and disables duplication.
                if (docCorrente.IsFirmato)
                {
                    btnIfoFileFirmato.Visible = true;
                    btnDuplica.Enabled = false;
                }
                // A document with id 0 has not been saved yet, so the signed indicator comes from
                // IsFileFirmato on its file instead of IsFirmato. A null id fails this comparison
                // and is skipped.
                if (docCorrente.IdDocumento == 0)    //documento senza idDocumento: verifico se ha estensione di file firmato
                {
                    btnIfoFileFirmato.Visible = docCorrente.IsFileFirmato(null, false);
                }



            }


          


        }

        /// <summary>
        /// Builds the caption for the current mode. Later checks overwrite earlier ones, so
        /// extended search wins over lotti, lotti over fascicoli, fascicoli over indexing, and
        /// indexing over the base text. For example, SDK with an unsaved document gives "SDK -
        /// INSERIMENTO", but the same state with CallByLotti set gives " RICERCA LOTTI".
        /// </summary>
        private string GetLabelRicerca()
        {
            string resultString = "";

            resultString = "RICERCA";
            if (docCorrente != null)
            {
                // Id 0 marks a document that is not stored yet, so the base caption becomes
                // INSERIMENTO.
                if (docCorrente.IdDocumento == 0)
                {
                    resultString = "INSERIMENTO";
                }    
            }

            if (SDK)
            {
                resultString = "SDK - " + resultString;
            }
            
            // Indexing replaces the whole text, including any SDK prefix, when the insert view is
            // active and the form is in edit mode.
            if (AttivaVisualizzazioneInserimento && bInModifica)
            {
                resultString =  "INDICIZZAZIONE";
            }

            if (CallByFascicoli)
            {
                resultString = " GESTIONE FASCICOLI";
            }

            if (CallByLotti)
            {
                resultString = " RICERCA LOTTI";
            }

            if (CallByRicercaEstesa)
            {
                resultString = " RICERCA ESTESA";
            }


            return resultString;
        }

        private void Inserimento()
        {
            // Default entry: reloads the file list from the folder and removes nothing.
            Inserimento(true, -1);
        }

        /// <summary>
        /// Switches the form into insertion for the selected category. When reloadPath is false and
        /// deleteIndex is zero or more, the path at that index is dropped from ElencoFilesCartella
        /// and the remaining list is reused.
        /// </summary>
        private void Inserimento(bool reloadPath,int deleteIndex)
        {
           
            string nomeMetodoChiamato = GetChiamante(NomeClasse, NomeMetodo);

            // With no category selected during a duplication, the source document's category is
            // selected. This happens only if that category is in the combo's data source, which is
            // cast to List<TestaCategoria>.
            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                if (bCallByDuplica)
                {
                    if (docDaDuplicare != null)
                    {
                        if (docDaDuplicare.IdCategoria.HasValue)
                        {
                            if (((List<TestaCategoria>)cmbCambiaCategoria.DataSource).Find(x => x.Codice == docDaDuplicare.IdCategoria.Value)!=null)
                            {
                                cmbCambiaCategoria.SelectedValue = docDaDuplicare.IdCategoria.Value;

                            }
                        }

                    }

                }

            }
            
                // If there is still no category, insertion stops. The error message appears only
                // when the insert view is not active.
                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    if (!AttivaVisualizzazioneInserimento)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.EMTY_CODICE_CATEGORIA_SELECTED, ClsStrutture.enumTipoErrore.BLOCCO);
                    }
                    return;
                }
         

            // If the current document already belongs to the selected category, ScaricaDocumento
            // gets false plus that category code. In every other case, including no current
            // document, it gets true and 0.
            bool scarica = true;

            int codcat = 0;
            if (docCorrente != null)
            {
                if(docCorrente.IdCategoria.HasValue)
                    if (docCorrente.IdCategoria.Value == Convert.ToInt32(cmbCambiaCategoria.SelectedValue))
                    {
                        scarica = false;
                        codcat = docCorrente.IdCategoria.Value;
                    }
            }

            ScaricaDocumento(scarica, codcat);

            // The base filters are rebuilt for the selected category. Through GetFiltroBase this
            // also loads clsCat, which CaricaDocumentoVuotoPerCategoria reads next, so this call
            // must come first.
            lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
            ImpostaFiltribase((int)cmbCambiaCategoria.SelectedValue, out lstFiltriDocCorrente);

         
            // Focused-index handling stays disabled while the document and files load. It is
            // turned back on at each return point below.
            this.bDisabilitaFocusedIndexChanged = true;
            // Edit mode must be on before the folder is loaded, because CaricaDocumentiDaPath
            // returns false outside it.
            bInModifica = true;
            CaricaDocumentoVuotoPerCategoria();

            // An SDK document that comes from XML is shown from its own folder and selected by
            // file name. The folder and file-list logic below is skipped.
            if (docSDK != null && docSDK.BusSalvataggio.FromXml)
            {
                if (docSDK.PathCompletoFile != string.Empty)
                {
                    string path = ClsGestoreFiles.GetPathFromFile(docSDK.PathCompletoFile);
                    VisualizzafilePrecaricato(path, docSDK);
                }

                AbilitazionePulsanti();
                this.bDisabilitaFocusedIndexChanged = false;
                return;
            }

            // An XML e-invoice document replaces the empty document just created. It is shown as a
            // single-file list.
            if (docFatturaElettronicaXml != null)
            {
                docCorrente = docFatturaElettronicaXml;
                if (docFatturaElettronicaXml.PathCompletoFile != string.Empty)
                {
                    string path = ClsGestoreFiles.GetPathFromFile(docFatturaElettronicaXml.PathCompletoFile);
                    VisualizzafilePrecaricato(path, docFatturaElettronicaXml , true);
                }

                AbilitazionePulsanti();
                this.bDisabilitaFocusedIndexChanged = false;
                return;
            }


            // Without a file list there is nothing to reuse, so the folder is read again.
            if (ElencoFilesCartella == null || ElencoFilesCartella.Length == 0)
            {
                reloadPath = true;
            }

           
            
            if (reloadPath)
            {
                string chiave = ClsFramework.Login.ToString();
                ClsUtenti Utente = new ClsUtenti();

                if (Utente.GetUtente(chiave, out Utente))
                {
                    // With no folder chosen, the logged user's source folder is used. bCambioPath
                    // is raised only while SelectedFolder is assigned.
                    if (SelectedFolder == "" || SelectedFolder == null)
                    {
                        try
                        {
                            bCambioPath = true;
                            SelectedFolder = Utente.CartellaSorgente;
                            bCambioPath = false;
                        }
                        catch { }
                    }

                    CaricaDocumentiDaPath(SelectedFolder);
                }

            }
            else //aggiorno solo il numero totale
            {
                if (!string.IsNullOrEmpty(SelectedFolder))
                {
                    txtRicerca.Text = SelectedFolder;
                }
            

                // Removes the entry at deleteIndex. List.Remove drops the first equal string, so
                // with ["a","b","c"] and deleteIndex 1 the list becomes ["a","c"].
                if (deleteIndex > -1)
                {
                    List<string> lstTemp = new List<string>(ElencoFilesCartella);
                    lstTemp.Remove(ElencoFilesCartella[deleteIndex]);
                    ElencoFilesCartella = lstTemp.ToArray();
                }


                // The total is shown as " \ N", next to the 1-based position box.
                lblTotDocumenti.Text = " \\ " + ElencoFilesCartella.Length.ToString();
             

                if (ElencoFilesCartella.Length > 0)
                {
                    txtIdDocumentoCorrente.Text = (1).ToString();
                }
                else
                {
                    txtIdDocumentoCorrente.Text = (0).ToString();

                }

                if (ElencoFilesCartella.Length > 0)
                {
                    // The current position is kept only if it is between 1 and Length-1. Position
                    // 0, or a position past the end (for example 3 after shrinking to 3 files),
                    // loads the first file instead.
                    if (indexFileCorrente <= ElencoFilesCartella.Length - 1 && indexFileCorrente > 0)
                    {
                        CaricaFileFromFileSystem(indexFileCorrente);
                        MiniatureViewer.Refresh();
                    }
                    else
                    {
                        CaricaPrimoDocumento();
                    }
                }


            }


            AbilitazionePulsanti();

            this.bDisabilitaFocusedIndexChanged = false;

            // When a workflow fascicolo is set, the new document gets a link to it. The link uses
            // the document's id and category and is marked "N", meaning not automatic. This reads
            // docCorrente without a null check.
            if (idFascicoloWorkFlow.HasValue)
            {
                CorpoFascicolo objCorpoFascicolo = new CorpoFascicolo();
                objCorpoFascicolo.CodFascicolo = idFascicoloWorkFlow.Value;
                objCorpoFascicolo.ChiaveProspettiva = docCorrente.IdDocumento;
                objCorpoFascicolo.CodCategoria = docCorrente.IdCategoria;
                objCorpoFascicolo.CodiceDitta = ClsFramework.CodiceDitta;
                objCorpoFascicolo.DaFascicolazioneAutomatica = "N";
                docCorrente.Fascicolo.Add(objCorpoFascicolo);
            }

            // During duplication the source document's downloaded file is loaded. The document's
            // file name is then set to snomeFileduplicato.
            if (bCallByDuplica)
            {
               
                if (docDaDuplicare != null && docDaDuplicare.PathCompletoFileDowload != "")
                {
                    SelezionaFile(docDaDuplicare.PathCompletoFileDowload);
                    docDaDuplicare.SetNomeFile(this.snomeFileduplicato);
                }
            }
           
        }

        private void VisualizzafilePrecaricato(string path, ClsDocumento _doc)
        {
            // Default overload: loads the whole folder rather than a single file.
            VisualizzafilePrecaricato(path, _doc, false);
        }

        /// <summary>
        /// Points SelectedFolder at the path and loads either the whole folder or, if bSingoloFile
        /// is set, only the document's own file. It then looks for the entry whose file name
        /// matches, ignoring case and surrounding spaces, and loads it. If no entry matches, the
        /// file loaded by CaricaDocumentiDaPath stays on screen.
        /// </summary>
        private void VisualizzafilePrecaricato(string path, ClsDocumento _doc , bool bSingoloFile)
        {
            if (!string.IsNullOrEmpty(path))
            {
                string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(_doc.PathCompletoFile);

                bCambioPath = true;
                SelectedFolder = path;
                bCambioPath = false;

                string[] filesin = null;
                if (bSingoloFile)
                {
                    filesin = new List<string>() { _doc.PathCompletoFile }.ToArray();
                }

                if (CaricaDocumentiDaPath(SelectedFolder,filesin))
                {
                    if (ElencoFilesCartella != null && ElencoFilesCartella.Length >= 0)
                    {
                        for (int i = 0; i < ElencoFilesCartella.Length; i++)
                        {
                            if (ClsGestoreFiles.GetNomeFilesFromPath(ElencoFilesCartella[i]).Trim().ToUpper() == nomefile.Trim().ToUpper())
                            {
                                CaricaFileFromFileSystem(i);
                                return;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds docCorrente for the category held in clsCat. A duplication into the same category
        /// clones the source, marks the clone as duplicated, gives it the source's BusSalvataggio
        /// and resets copied values. Every other case asks GetDocumentoById for id 0, which gives
        /// an empty document of the category.
        /// </summary>
        private void CaricaDocumentoVuotoPerCategoria()
        {
            #region creaDocumentoVuoto

            if (bCallByDuplica && docDaDuplicare != null)
            {
                if (Convert.ToInt32(clsCat.TestataCAT.Codice) == docDaDuplicare.IdCategoria.Value)
                {
                    docCorrente = (ClsDocumento)docDaDuplicare.Clone() ;
                    docCorrente.IsFromDuplicazione = true;
                    docCorrente.BusSalvataggio = docDaDuplicare.BusSalvataggio;
                    docCorrente.ResetValoriDaCopia();
                    if (SDK)
                    {
                        // In SDK mode the duplication source also becomes docSDK, so the SDK block
                        // below reads its save data.
                        docSDK = docDaDuplicare;
                    }
                  

                   
                }
                else
                {
                    docCorrente = ClsDocumento.GetDocumentoById(Convert.ToInt32(clsCat.TestataCAT.Codice),0, ClsFramework.CodiceDitta,true,objOutlook, true);
                    
                }

            }
            else
            {
                docCorrente = ClsDocumento.GetDocumentoById(Convert.ToInt32(clsCat.TestataCAT.Codice), 0, ClsFramework.CodiceDitta, true, objOutlook, true);
              
            }




            // In SDK mode the save data comes from docSDK. For a duplication, the origin fields
            // are overwritten with the OGGETTO_BUSINESS_PROVENIENZA_* values before the attributes
            // are mapped. Otherwise the attributes are mapped directly.
            if (SDK)
            {
                if (docSDK != null)
                {
                    string err = string.Empty;
                    docCorrente.BusSalvataggio = docSDK.BusSalvataggio;
                    
                    if (bCallByDuplica)
                    {
                        docCorrente.BusSalvataggio.CodiceOggetto = OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO;
                        docCorrente.BusSalvataggio.TipoOggetto = OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO;
                        docCorrente.BusSalvataggio.Serie = OGGETTO_BUSINESS_PROVENIENZA_SERIE;
                        docCorrente.BusSalvataggio.Registro = OGGETTO_BUSINESS_PROVENIENZA_REGISTRO;
                        docCorrente.BusSalvataggio.DittaBUS = OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA;
                        docCorrente.BusSalvataggio.UtenteBUS = OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE;
                        docCorrente.AggiornaAtributiDaMappatura(out err);
                    }
                    else
                    {
                        docCorrente.AggiornaAtributiDaMappatura(out err);
                    }

                

                    
                }
            }




            // Fixed Outlook attributes are applied only when the document carries an Outlook
            // object, its category is the configured Outlook category, and that code is positive.
            if (docCorrente.objOutlook != null && docCorrente.IdCategoria == codiceCategoriaOutlookAttributiXML && codiceCategoriaOutlookAttributiXML > 0)
            {
                #region setto attributi di outlook in maniera fissa

                if (ElencoValoriCampiOutlook != null && ElencoValoriCampiOutlook.Count > 0)
                {
                    string msgErrOut = "";
                    docCorrente.AggironaAttributiFissi(ElencoValoriCampiOutlook, out msgErrOut);
                }


                #endregion

            }


            // A duplication into a different category starts from the empty document. Only the
            // system fields are copied from the source before copied values are reset.
            if (this.bCallByDuplica && this.docDaDuplicare != null)
            {
                if (Convert.ToInt32(clsCat.TestataCAT.Codice) != docDaDuplicare.IdCategoria.Value)
                {
                    docCorrente.CopiaCampiSistema(docDaDuplicare);
                    docCorrente.IsFromDuplicazione = true;
                    docCorrente.ResetValoriDaCopia();
                }
            }

    

        

            #endregion

            // The protocol can be changed only on a document that is not stored yet, and only if
            // the document allows it.
            bool ammettiCambioProtocollo = docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0;

            // IdCategoria.Value is read directly, so docCorrente must have a category by this
            // point.
            ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, ammettiCambioProtocollo);
        
        }


        #region acquisizioneDocumenti



        //Evento per l'acquisizione dei documenti
        private void btnAcquisisciDocumenti_Click(object sender, EventArgs e)
        {
            // Starts a scan whose result arrives in _scanner_ScanCompleted. The target folder is
            // the user's source folder, but a non-blank search box takes priority.
            Scanner _sc = new Scanner();
            _sc.ScanCompleted += new EventHandler(_scanner_ScanCompleted);
            
            string chiave = ClsFramework.Login.ToString();
            ClsUtenti Utente = new ClsUtenti();

          
            string path = string.Empty;
            if (Utente.GetUtente(chiave, out Utente))
            {
                path = Utente.CartellaSorgente;
            }

            if (txtRicerca.Text.Trim() != string.Empty)
            {
                path = txtRicerca.Text.Trim();
            }
    
            
            _sc.Acquisisci(this.MdiParent, path);
        }

        /// <summary>
        /// Evento per la scansione dei documenti
        /// </summary>
        /// <param name="sender">Scanner</param>
        /// <param name="e">Argomenti con le immagini lette</param>
        private void _scanner_ScanCompleted(object sender, EventArgs e)
        {
            if (e != null)
            {
                ScannerEventArgs ev = (ScannerEventArgs)e;

                // A scan with at least one file replaces the current file list completely, then
                // the first file is shown.
                if (ev.ScannerFiles.Count > 0)
                {
                    ElencoFilesCartella = null;
                    ElencoFilesCartella = ev.ScannerFiles.ToArray();

                    //Forzo il riempimento del totale
                    lblTotDocumenti.Text =" \\ "+ ElencoFilesCartella.Length.ToString();

                    // Se ho letto almeno un file, mostro il primo file
                    txtIdDocumentoCorrente.Text = (1).ToString();
                    CaricaPrimoDocumento();
                }
            }
        }

        #endregion

        #region EVENTI_BUTTONS

        /// <summary>
        /// Enter jumps to the typed position. Any other key is let through only if it parses as a
        /// single digit, because setting Handled to true discards the character.
        /// </summary>
        private void txtIdDocumentoCorrente_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)Keys.Enter)
            {
                this.CaricaIdDocumento();
            }
            else //controllo NumericValueOnly
            {
                int tmp = 0;
                e.Handled = (int.TryParse(e.KeyChar.ToString(), out tmp) == false);
            }
        }

        private void btnFiltraCategorie_Click(object sender, EventArgs e)
        {
            FiltroDocumenti();           
        }

        #endregion

        #region  FILTRI

        /// <summary>
        /// Runs the like-filter either on the selected category or on every visible category,
        /// depending on the checkbox. Hits go into listaDocumenti and also into
        /// listaDocumentiByRicercaMultipla, which AnnullaFiltri uses to restore the list. The wait
        /// cursor is cleared on every exit.
        /// </summary>
        private void FiltroDocumenti()
        {
            bool bPrendiSoloIds = false;
            //Eseguo SP con filtri
            Application.UseWaitCursor = true;
           

            listaDocumenti = new List<Documento>();
           
            // Single-category path: no selected category, or no hits, ends with a blocking message
            // before anything is loaded.
            if (!((RadCheckBoxElement)chkFiltroAllCategorie.HostedItem).Checked)
            {
                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    Application.UseWaitCursor = false;
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NESSUNA_CATEGORIA_SELEZIONATA, ClsStrutture.enumTipoErrore.BLOCCO);
                    return;
                }

                int IdCategoriaSelezionata = -1;

                if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex > -1)
                {
                    IdCategoriaSelezionata = (int)cmbCambiaCategoria.SelectedValue;
                }
   

                if (IdCategoriaSelezionata > -1)
                {
                    List<int> arrIDDocumenti = FiltroLikeSuCategoria(IdCategoriaSelezionata);

                    if (arrIDDocumenti != null && arrIDDocumenti.Count > 0)
                    {
                        listaDocumentiByRicercaMultipla = new List<Documento>();
                        btnAnnullaFiltri.Enabled = true;

                        for (int i = 0; i < arrIDDocumenti.Count; i++)
                        {
                            Documento doc = new Documento();
                            // The category id stored with each hit comes from clsCat.TestataCAT,
                            // not from the selected combo value.
                            doc.idCategoria = Convert.ToInt32(clsCat.TestataCAT.Codice);
                            doc.idDocumento = arrIDDocumenti[i];

                            listaDocumenti.Add(doc);

                            listaDocumentiByRicercaMultipla.Add(doc);

                        }
                    }
                    else
                    {

                        Application.UseWaitCursor = false;
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NESSUN_DOCUMENTO_TROVATO, ClsStrutture.enumTipoErrore.BLOCCO);
                   
                        return;
                    }
                }
            }
            else
            {
                // All-categories path: multiple-search mode is set. The visible category headers
                // are scanned ordered by Descrizione, and each category with hits appends its
                // documents in that order.
                bRicercaMultipla = true;
                listaDocumentiByRicercaMultipla = null;
                List<TestaCategoria> listaCategoryTesta = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false, null);

               
                for (int i = 0; i < listaCategoryTesta.Count; i++)
                {
                    List<int> arrIDDocumenti = FiltroLikeSuCategoria(listaCategoryTesta[i].Codice.Value);

                    if (arrIDDocumenti != null && arrIDDocumenti.Count > 0)
                    {
                        if (listaDocumentiByRicercaMultipla == null)
                        {
                            listaDocumentiByRicercaMultipla = new List<Documento>();
                        }

                        btnAnnullaFiltri.Enabled = true;
                        for (int c = 0; c < arrIDDocumenti.Count; c++)
                        {
                            Documento doc = new Documento();
                            doc.idCategoria = listaCategoryTesta[i].Codice.Value;
                            doc.idDocumento = arrIDDocumenti[c];

                            listaDocumentiByRicercaMultipla.Add(doc);
                            listaDocumenti.Add(doc);
                        }
                    }
                }
     
            }


            // Collects distinct category ids in first-seen order to restrict the combo.
            // bRefreshCombo is lowered only while the combo reloads. The first hit is then shown
            // as position 1.
            if (listaDocumenti != null && listaDocumenti.Count > 0)
            {
                List<int> lstCats = new List<int>();
                foreach (Documento doc in listaDocumenti)
                {
                    if (!lstCats.Contains(doc.idCategoria))
                    {
                        lstCats.Add(doc.idCategoria);
                    }
                  
                }


                this.bRefreshCombo = false;
                LoadComboCategoriaSDK(lstCats, bPrendiSoloIds);
                this.bRefreshCombo = true;

                CaricaDocumento(listaDocumenti[0].idCategoria, listaDocumenti[0].idDocumento, 0 );
                lblTotDocumenti.Text = " \\ " + listaDocumenti.Count.ToString();
                txtIdDocumentoCorrente.Text = (1).ToString();
                btnRimuoviFiltriCategorie.Enabled = true;
            }
            else
            {
                // No hits from either path: an informational message is shown and the
                // multiple-search state and filter text are cleared.
                Application.UseWaitCursor = false;
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NESSUNA_RICERCA_DA_PROPOSTO, ClsStrutture.enumTipoErrore.AVVISO_INFORMATIVO);

                bRicercaMultipla = false;
                txtFiltroCategorie.Text = "";
                btnRimuoviFiltriCategorie.Enabled = false;
            }


            Application.UseWaitCursor = false;

         
        }

        #endregion


        #region EVENTI_BUTTONS_DEVXVIEWER



        /// <summary>
        /// Adds every filtered document to a lotto. The documents must all belong to exactly one
        /// category, so for example hits from categories 3 and 5 are refused. Documents the user
        /// cannot see are listed and skipped. The outcome for each document is written to the
        /// custom log, and that log file is shown in a dialog.
        /// </summary>
        private void btnAssociaFileFiltratiALotto_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAssociaFileFiltratiALotto_Click";
            string nomeMetodoChiamato = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (listaDocumenti == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.STRING_VUOTA, ClsStrutture.enumTipoErrore.BLOCCO);
                    return;
                }


                List<int> arrIds = new List<int>();
                foreach(Documento d in listaDocumenti) 
		{
                    if(!arrIds.Contains(d.idCategoria))
                    {
                        arrIds.Add(d.idCategoria);
                    }
                }

                if (arrIds.Count > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.ERRORE_NEL_SET_DEL_LOTTO, ClsStrutture.enumTipoErrore.BLOCCO);
		            return;
                }
                
                if (arrIds.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.ERRORE_NEL_SET_DEL_LOTTO, ClsStrutture.enumTipoErrore.BLOCCO);
		            return;
                }

                string msg = "Elaborazione:" + Environment.NewLine;
                msg += "Categoria:" + cmbCambiaCategoria.Text + Environment.NewLine;

                foreach (Documento d in listaDocumenti)
                {

                    
                    // A document that cannot be loaded is skipped without a line in the report.
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(d.idCategoria, d.idDocumento, false);

                    if (doc != null)
                    {
                        if (doc.PermessoDoc == ClsStrutture.enumPermessi.NESSUN_PERMESSO)
                        {
                            msg += Environment.NewLine;
                            msg += "Documento - id:" + doc.IdDocumento + " non visibile all'utente " + Environment.NewLine; 
                            
                            continue;
                        }

                        string err = "";
                        msg += Environment.NewLine;
                       msg+= "Documento -  id:" + doc.IdDocumento + Environment.NewLine;

                        // On failure the error text goes into the report and processing continues
                        // with the next document.
                        if (!doc.InsertIntoLotto(out err))
                        {
                            msg += err + Environment.NewLine;
                        }
                        else
                        {
                            msg += "Inserimento in lotto effettuato.";
                        }
                    }
                }



                ClsGestoreFiles.CustomLog(msg);
                
                frm_VisualizzaFile frm_VisualizzaFile = new frm_VisualizzaFile(ClsGestoreFiles.GetLogFilePath());
                frm_VisualizzaFile.ShowDialog();
                frm_VisualizzaFile.Dispose();
            }
            catch (Exception ex)
            {

                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        /// <summary>
        /// Removes the current document from its lotto after checking that it exists and that the
        /// user has some permission. After success the indicators are rebuilt so the lotto button
        /// reflects the change.
        /// </summary>
        private void btnRimuoviFileDaLotto_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRimuoviFileDaLotto_Click";
            string nomeMetodoChiamato = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string err = "";

                if (docCorrente == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.EMTY_DOCUMENTO, ClsStrutture.enumTipoErrore.BLOCCO);
		            return;
                }

                if (docCorrente.PermessoDoc == ClsStrutture.enumPermessi.NESSUN_PERMESSO)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.UTENTE_NON_ABILITATO, ClsStrutture.enumTipoErrore.BLOCCO);
		            return;
                }

                if (!docCorrente.DeleteFromLotto(out err))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato,err, ClsStrutture.enumTipoErrore.ERRORE);
		            return;
                }


                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.FILE_RIMOSSO_DAL_LOTTO, ClsStrutture.enumTipoErrore.AVVISO_INFORMATIVO);
 VisualizzaInfoFile();
            }
            catch (Exception ex)
            {

                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        /// <summary>
        /// Adds the current document to a lotto with the same checks as removal. The indicators are
        /// then refreshed so the lotto button and its code appear.
        /// </summary>
        private void btnAssociaFileCorrenteaLotto_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAssociaFileCorrenteaLotto_Click";
            string nomeMetodoChiamato = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string err = "";

                if (docCorrente == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.EMTY_DOCUMENTO, ClsStrutture.enumTipoErrore.BLOCCO);
		            return;
                }

                if (docCorrente.PermessoDoc == ClsStrutture.enumPermessi.NESSUN_PERMESSO)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.UTENTE_NON_ABILITATO, ClsStrutture.enumTipoErrore.BLOCCO);
		            return;
                }


                if (!docCorrente.InsertIntoLotto(out err))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, err, ClsStrutture.enumTipoErrore.ERRORE);
		            return;
                }

                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, clsErrori.enumTipoErrore.FILE_INSERITO_IN_LOTTO, ClsStrutture.enumTipoErrore.AVVISO_INFORMATIVO);
                VisualizzaInfoFile();
            }
            catch (Exception ex)
            {

                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamato, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
            }
        }
        #endregion
    }
}
