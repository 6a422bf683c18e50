/*
 * Drives the viewer's command bar: lot buttons enabled by module licensing, a category combo whose
 * selection loads documents or continues an insertion, thumbnail navigation over folder files, and
 * the insert, search, edit, cancel and save buttons. bRefreshCombo lets code rebind or reselect
 * the combo without Caricacategoria reacting. bInModifica, docCorrente and listaDocumenti carry
 * edit state and results between methods. The filter form is created on demand, and its record
 * changes return through frm_currentRecordChanged into ImpostaRicerca, which narrows ids with the
 * IN filter from GetFiltroAggiuntivo.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using UtilityInterfaccia;
using Utility;
using GestoreMessaggi;
using GestoreFramework;
using GestoreFiles;
using Telerik.WinControls;
using Vintasoft.Imaging;
using Telerik.WinControls.UI.Data;
using Vintasoft.Imaging.UI;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.Styles;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;
using enumModuli = Utility.ClsStrutture.enumModuli;
using enumPermessi = Utility.ClsStrutture.enumPermessi;
using enumProvenienzaZoom = Utility.ClsStrutture.enumProvenienzaZoom;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : TelerikBase, IDisposable
    {
        #region Inizializzazione

        /// <summary>
        /// Imposta la commandBar di ricerca documenti relativamente ai lotti
        /// </summary>
        private void ImpostaCommandBar()
        {
            NomeMetodo = "ImpostaCommandBar";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsSecurity securityT = new ClsSecurity(null);
                // The three lot buttons are enabled when this computer has either module. In
                // duplicate mode they are left as they are, and without either module they are
                // disabled with tooltips giving the reason.
                if (securityT.IsComputerAbilitatoModulo(enumModuli.TOLOTTI) || securityT.IsComputerAbilitatoModulo(enumModuli.MODIFICADOCDAGUIDAUTENTEPOPOPERTIES))
                {
                    if (!bCallByDuplica)
                    {
                        this.btnAssociaFileFiltratiALotto.Enabled = true;
                        this.btnRimuoviFileDaLotto.Enabled = true;
                        this.btnAssociaFileCorrenteaLotto.Enabled = true;
                    }
                }
                else
                {
                    this.btnAssociaFileFiltratiALotto.Enabled = false;
                    this.btnAssociaFileFiltratiALotto.ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.eERRFUNZIONEABILITATA, new string[0]);
                    this.btnRimuoviFileDaLotto.Enabled = false;
                    this.btnRimuoviFileDaLotto.ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.eERRPERMESSOLOTTI, new string[0]);
                    this.btnAssociaFileCorrenteaLotto.Enabled = false;
                    this.btnAssociaFileCorrenteaLotto.ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.eERRINSERIMENTOINLOTTINONABILITATO, new string[0]);
                }

                // The viewer control's add and remove buttons are hidden whether or not lots are
                // allowed.
                if (ucVisualizzatore != null)
                {
                    ucVisualizzatore.SetButtonAddRemoveVisibilita = false;
                }
            }
            catch (Exception Ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Ex.ToString(), enumTipoErrore.TRYCATCH);
            }
        }

        /// <summary>
        /// Carica la combobox delle categorie
        /// </summary>
        /// <returns>Bool</returns>
        private bool LoadComboCategoria(bool bScrittura)
        {
            NomeMetodo = "LoadComboCategoria";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // While bRefreshCombo is false, Caricacategoria returns at once, so rebinding
                // DataSource here does not load documents for whatever item the binding selects.
                bRefreshCombo = false;

                TestaCategoria testaCat = new TestaCategoria(this);

                cmbCambiaCategoria.Width = 200;
                cmbCambiaCategoria.DisplayMember = "Descrizione";
                cmbCambiaCategoria.ValueMember = "Codice";
                List<TestaCategoria> lstCat = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", bScrittura);

                cmbCambiaCategoria.DataSource = CheckCategorie(lstCat);

                // The flag is set back to true before the selection is cleared to -1, after which
                // the combo shows a prompt text instead of a category.
                bRefreshCombo = true;
                cmbCambiaCategoria.SelectedIndex = -1;
                cmbCambiaCategoria.Text = "Selezionare una categoria";
                return true;
            }
            catch (Exception Ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Ex.ToString(), enumTipoErrore.TRYCATCH);
                return false;
            }
        }

        /// <summary>
        /// Evento invocato poco prima di cambiare la selezione nella combobox delle categorie
        /// </summary> 
        private void cmbCambiaCategoria_SelectedIndexChanging(object sender, PositionChangingCancelEventArgs e)
        {
            // Leaving a category while editing asks for confirmation, and Cancel keeps the current
            // category. There is no prompt in SDK mode or while AttivaVisualizzazioneInserimento
            // is true, which btnRicercaModifica_Click sets so it can reselect the category without
            // asking.
            if (bInModifica && !SDK && !AttivaVisualizzazioneInserimento)
            {
                string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.eCONFERMAANNULLAMODIFICA, ClsGestioneMessaggi.MessageBoxButtonsBF.OKCANCEL) == ClsGestioneMessaggi.DialogResultBF.Cancel)
                {
                    e.Cancel = true;
                    return;
                }
            }
        }

        /// <summary>
        /// Change the selected category
        /// </summary>
        private void cmbCambiaCategoria_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            // In multi-search mode, a narrowed listaDocumenti is rebuilt as a new list holding
            // every multi-search result before the category is reloaded; for example, 3 of 10
            // documents left after filtering become 10 again.
            if (bRicercaMultipla && listaDocumentiByRicercaMultipla != null && listaDocumentiByRicercaMultipla.Count > 0 && listaDocumenti != null && listaDocumenti.Count != listaDocumentiByRicercaMultipla.Count)
            {
                listaDocumenti = new List<Documento>();
                foreach (Documento item in listaDocumentiByRicercaMultipla)
                {
                    listaDocumenti.Add(item);
                }
            }
            this.Caricacategoria();
        }

        /// <summary>
        /// Load the selected category
        /// </summary>
        private void Caricacategoria()
        {
            NomeMetodo = "Caricacategoria";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Any rebinding that cleared bRefreshCombo turns this call into a no-op.
            if (!bRefreshCombo)
                return;

            try
            {
                //Chiudo sempre il pannello di filtro per ribaltare gli eventi
                if (frmFiltroAttivo != null)
                {
                    frmFiltroAttivo.Close();
                }

                frmFiltroAttivo = null;
                lstFiltriDocCorrente = null;

                // Nel caso sia in modifica ed in inserimento
                if ((SDK && docSDK != null) || (bInModifica && docCorrente != null && docCorrente.IdDocumento == 0) || (docFatturaElettronicaXml != null && docFatturaElettronicaXml.IdDocumento == 0))
                {
                    Inserimento(false, -1);
                }
                else
                {

                    CaricaDocumenti();
                    // Both personal parameters are read per company and login. They act only when
                    // a category is selected, filtering is enabled and documents were found; a
                    // value of "S", trimmed and in any case, triggers each action.
                    if (btnFiltraCategorie.Enabled && !SDK && cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
                    {
                        if (listaDocumenti != null && listaDocumenti.Count > 0)
                        {
                            string CaricaUltimoDocParam = "";
                            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CARICAPRIMODOCUMENTO,
                                ClsFramework.CodiceDitta, ClsFramework.Login, out CaricaUltimoDocParam))
                            {
                                if (CaricaUltimoDocParam.Trim().ToUpper() == "S")
                                {
                                    this.CaricaUltimoDocumento();
                                }
                            }
                            // The variable is cleared before being reused as the out target for
                            // the second parameter.
                            CaricaUltimoDocParam = "";
                            // Opening the filter automatically is skipped during a multi-search.
                            if (!bRicercaMultipla && ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FILTRACATEGORIAAPRIMAVOLTA,
                                ClsFramework.CodiceDitta, ClsFramework.Login, out CaricaUltimoDocParam))
                            {
                                if (CaricaUltimoDocParam.Trim().ToUpper() == "S")
                                {
                                    this.VisualizzaFiltroDocumenti();
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Ex.ToString(), enumTipoErrore.TRYCATCH);
            }
        }

        /// <summary>
        /// Gets or sets the selected folder.
        /// </summary>
        /// <value>The selected folder.</value>       
        public string SelectedFolder
        {
            get
            {
                try
                {
                    // Errors from the thumbnail viewer are swallowed: reading returns an empty
                    // string, and a failed assignment leaves the folder unchanged.
                    return MiniatureViewer.SelectedFolder;
                }
                catch (Exception)
                {
                    return string.Empty;

                }
            }
            set
            {
                try
                {
                    MiniatureViewer.SelectedFolder = value;
                }
                catch (Exception)
                {
                }
            }
        }

        private void MiniatureViewer_FocusedIndexChanged(object sender, Vintasoft.Imaging.UI.FocusedIndexChangedEventArgs e)
        {
            NomeMetodo = "MiniatureViewer_FocusedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Selecting a thumbnail loads a file only in edit mode and not while the path is
                // being changed.
                if (!this.bInModifica)
                    return;

                if (this.bCambioPath)
                    return;

                // bDisabilitaSelezione skips exactly one focus change and is cleared here. Salva
                // sets it after saving a new document when the file is not kept.
                if (this.bDisabilitaSelezione)
                {
                    this.bDisabilitaSelezione = false;
                    return;
                }


                if (MiniatureViewer.FocusedIndex >= 0)
                {
                    int intPosizione = -1;
                    string selezione = ((FolderThumbnailViewer.FileIconTagData)(MiniatureViewer.Images[MiniatureViewer.FocusedIndex].Tag)).Filename;

                    Vintasoft.Imaging.UI.ThumbnailViewer thumbnailViewer = (Vintasoft.Imaging.UI.ThumbnailViewer)sender;
                    if (e.FocusedIndex > -1)
                    {
                        // The focused thumbnail's file name is matched by exact string comparison
                        // against ElencoFilesCartella. The first match gives the index to load,
                        // and no match loads nothing.
                        selezione = ((FolderThumbnailViewer.FileIconTagData)(thumbnailViewer.Images[e.FocusedIndex].Tag)).Filename;
                        for (int i = 0; i < ElencoFilesCartella.Length; i++)
                        {
                            if (ElencoFilesCartella[i] == selezione)
                            {
                                intPosizione = i;
                                break;
                            }
                        }

                        if (intPosizione > -1)
                        {
                            CaricaFileFromFileSystem(intPosizione);
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Ex.ToString(), enumTipoErrore.TRYCATCH);
            }
        }

        private void thumbnailSizeComboBox_SelectedIndexChanged(object sender, EventArgs e)
        {

            SetParametriThumbnail();
        }

        /// <summary>
        /// Sets the parametri thumbnail.
        /// </summary>
        private void SetParametriThumbnail()
        {
            // get ThumbnailViewer thumbnail size
            try
            {
                // The size text is only checked. "128x128" splits into two parts that both
                // convert, so the folder is reloaded. "abc" or an empty text makes Convert.ToInt32
                // throw, the catch ignores it, and nothing is reloaded. Parts after the second are
                // not checked.
                string[] size = this.thumbnailSizeComboBox.Text.Split('x');
                if (size.Length == 1)
                {
                    Convert.ToInt32(size[0]);
                }
                else
                {
                    Convert.ToInt32(size[0]);
                    Convert.ToInt32(size[1]);
                }

                // The reload uses the path currently typed in txtRicerca.
                this.CaricaDocumentiDaPath(txtRicerca.Text);
            }
            catch (Exception)
            {
            }
        }

        private void thumbnailSizeComboBox_TextChanged(object sender, EventArgs e)
        {
            SetParametriThumbnail();
        }

        #endregion

        #region BottoniCommandBar

        /// <summary>
        /// aperrtura Maschera di modifica
        /// </summary>
        private void btnInserimento_Click(object sender, EventArgs e)
        {
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            // Insertion needs a selected category; the error message is suppressed while
            // AttivaVisualizzazioneInserimento is true.
            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                if (!AttivaVisualizzazioneInserimento)
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.eNOTASOCIATATIPOLOGIADOCUMENTO, enumTipoErrore.ERRORE);
                return;
            }
            string codCat = "";

            codCat = cmbCambiaCategoria.SelectedValue.ToString();

            int codiceParsed = 0;

            // A non-numeric code leaves codiceParsed at 0. An empty result from the query means
            // the category is not valid for insertion, and the user gets an error instead.
            int.TryParse(codCat, out codiceParsed);
            List<TestaCategoria> lstCat = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, codiceParsed);

            if (lstCat.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.eERRCATEGORIAHAUTOVECCHIANONVALIDA, enumTipoErrore.ERRORE);
                return;
            }
            // The combo is rebound to the list built with the true flag, and the same code is
            // reselected while bRefreshCombo is false, so Caricacategoria does not run before
            // Inserimento. int.Parse expects codCat to hold an integer.
            bRefreshCombo = false;
            List<TestaCategoria> listaCategorie = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true);
            cmbCambiaCategoria.DataSource = CheckCategorie(listaCategorie);
            cmbCambiaCategoria.SelectedValue = int.Parse(codCat);
            bRefreshCombo = true;
            this.Inserimento();
            return;
        }

        /// <summary>
        /// Imposta i bottoni cambia per la ricerca modifica notifica
        /// </summary>
        private void btnRicercaModifica_Click(object sender, EventArgs e)
        {
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.eNOTASOCIATATIPOLOGIADOCUMENTO, enumTipoErrore.ERRORE);
                return;
            }

            string codCat = "";
            codCat = cmbCambiaCategoria.SelectedValue.ToString();

            // Same rebinding as for insertion but with the false flag; DisplayMember and
            // ValueMember are set again after the DataSource.
            bRefreshCombo = false;
            List<TestaCategoria> listaCategorie = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false);
            cmbCambiaCategoria.DataSource = CheckCategorie(listaCategorie);
            cmbCambiaCategoria.DisplayMember = "Descrizione";
            cmbCambiaCategoria.ValueMember = "Codice";

            // AttivaVisualizzazioneInserimento is raised only around the reselection, so the
            // confirmation in cmbCambiaCategoria_SelectedIndexChanging is skipped. It is then
            // restored to its previous value before AccediRicerca.
            bool valoreBackUpAttivaVisualizzazioneInserimento = AttivaVisualizzazioneInserimento;
            AttivaVisualizzazioneInserimento = true;
            cmbCambiaCategoria.SelectedValue = int.Parse(codCat);
            bRefreshCombo = true;
            AttivaVisualizzazioneInserimento = valoreBackUpAttivaVisualizzazioneInserimento;
            this.AccediRicerca();
            return;
        }

        private void btnEntraModifica_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                // Editing needs write permission on the document; otherwise an information message
                // is shown and nothing changes.
                if (docCorrente.PermessoDoc != enumPermessi.SCRITTURA)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.eERRPERMESSODOCUMENTO, enumTipoErrore.INFORMAZIONE);
                    return;
                }

                // Controlla il campo Ultima Revisione
                if (docCorrente.ValoriCorpo != null && docCorrente.IdDocumento > 0)
                {
                    // A saved document whose "Ultima Revisione" field is "N" cannot be edited.
                    // Find is expected to locate that field, since its Valore is read directly.
                    if (docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore == "N")
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.eERRREVISIONEMODIFICATITOLO, enumTipoErrore.INFORMAZIONE);
                        return;
                    }
                }

                bInModifica = true;

                // The protocol can change only when the document allows it and has no id yet, that
                // is, before its first save.
                bool flgConsentiCambioPratocollo = docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0;
                ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, flgConsentiCambioPratocollo);

                ClsUtenti clsUtenti = new ClsUtenti();
                // The search box is set to the user's source folder when the user record is found,
                // and cleared for a signed document.
                if (clsUtenti.GetUtente(ClsFramework.Login, out clsUtenti))
                {
                    txtRicerca.Text = clsUtenti.CartellaSorgente;
                }

                if (bInModifica && docCorrente != null && docCorrente.IsFirmato)
                {
                    txtRicerca.Text = "";
                }


                // The concurrency record is written before the buttons are set for edit mode;
                // btnAnnulla_Click removes it again.
                InserisciConcorrenzadb();

                AbilitazionePulsanti();
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                // The concurrency record is removed even when not editing. Returning to search
                // happens only in edit mode, and any exception is swallowed.
                EliminaConcorrenzadb();
                if (bInModifica)
                {
                    this.AccediRicerca();
                }
            }
            catch 
            {
            }
        }

        #region BottoneFiltraDocumenti

        private void btnFiltraDocumenti_Click(object sender, EventArgs e)
        {
            this.VisualizzaFiltroDocumenti();
        }

        private void VisualizzaFiltroDocumenti()
        {
            NomeMetodo = "btnFiltraDocumenti_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Nothing happens without a selected category, and SelectedValue must be a boxed
                // int for the cast below.
                if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
                {
                    List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>();
                    GetFiltroBase((int)cmbCambiaCategoria.SelectedValue, listaFiltri);

                    // The base filters and the extra IN filter reach the filter form only when it
                    // is created; an existing form is just focused.
                    ClsFiltroGenerico filtroAggiuntivo = GetFiltroAggiuntivo();

                    if (frmFiltroAttivo == null)
                    {
                        // The form is tied to clsCat.TestataCAT.Codice and receives
                        // lstFiltriDocCorrente, so a reopened filter starts from the filters last
                        // applied in this category.
                        frmFiltroAttivo = new frmFiltroDinamico(enumProvenienzaZoom.Visualizzatore, Convert.ToInt32(clsCat.TestataCAT.Codice), lstFiltriDocCorrente, listaFiltri, filtroAggiuntivo);

                        // The two events feed the chosen record back into the viewer and clear
                        // frmFiltroAttivo when the filter form closes.
                        frmFiltroAttivo.currentRecordChanged += frm_currentRecordChanged;
                        frmFiltroAttivo.onClosedForm += frmFiltroAttivo_onClosedForm;
                        frmFiltroAttivo.MdiParent = this.MdiParent;
                        frmFiltroAttivo.SetTextChangeFalse();
                        frmFiltroAttivo.StartPosition = FormStartPosition.CenterScreen;
                        frmFiltroAttivo.Show();
                    }

                    frmFiltroAttivo.Focus();
                }
            }
            catch (Exception Ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Ex.ToString(), enumTipoErrore.TRYCATCH);
            }
        }

        /// <summary>
        /// Salvataggio del documento
        /// </summary>
        private void Salva()
        {
            NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                bool IsNewDoc = false;
                
                if (docCorrente != null)
                {
                    // The checkbox decides whether the original file is kept for this save.
                    if (chkMantieniFile.Checked)
                    {
                        docCorrente.MantieniFileOriginale = true;
                    }
                    else
                    {
                        docCorrente.MantieniFileOriginale = false;
                    }

                    string msg = string.Empty;

                    List<ValoriCorpoDocumento> docCorpo = new List<ValoriCorpoDocumento>();
                    docCorrente.senderPerGestore = this;

                    // The edited attribute values are taken only if the attributes control accepts
                    // them; otherwise Salva stops without saving. "Tipo Protocollo" and "Serie
                    // Protocollo" must be among the returned fields, since their values are read
                    // directly.
                    if (ucAttributiDocumento.GetDatiAggiornati(out docCorpo, out msg))
                    {
                        docCorrente.ValoriCorpo = docCorpo;
                        docCorrente.TipoProtocollo = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore;
                        docCorrente.SerieProtocollo = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore;
                    }
                    else
                    {
                        return;
                    }

                    // A file changed in the viewer control is applied to it before saving.
                    if (ucVisualizzatore.DocumentIsChanged)
                        ucVisualizzatore.SetNewFile();

                    ClsDocumento.senderStatico = this;

                    // nel caso la chiave sia 0 allora è un nuovo documento
                    if (docCorrente.IdDocumento == 0)
                    {
                        IsNewDoc = true;

                        docCorrente.IsFirmato = false;
                        
                        if (indexFileCorrente > -1)
                        {
                            if (ElencoFilesCartella.Length <= indexFileCorrente)
                            {
                                ClsGestioneMessaggi.GeneraErrore(null, Chiamante, clsErrori.enumTipoErrore.TRYCATCHSALVATAGGIO, enumTipoErrore.TRYCATCH, new string[] { "selezionare un file" });
                                return;
                            }

                            string nomeofile = ClsGestoreFiles.GetNomeFilesFromPath(ElencoFilesCartella[indexFileCorrente]);
                            docCorrente.LoadStreamFromfile(ElencoFilesCartella[indexFileCorrente], false);
                            docCorrente.NomeOrigineFile = nomeofile;
                            docCorrente.SetNomeFile(nomeofile);
                        }
                    }

                        ///Salvataggio per contesto fatturazione elettronica
                        if (docFatturaElettronicaXml != null)
                        {
                            if (docCorrente.SalvaDocumentoByFE())
                            {
                                docFatturaElettronicaXml = docCorrente;
                                this.Close();
                            }
                            return;
                        }

                        // The search path is remembered so it can be put back after Inserimento
                        // prepares the next new document.
                        string risultatomovefile = this.txtRicerca.Text;
                if (bCallByDuplica)
                {
                    if (!SDK)
                    {
                        bool fSalvaSchedaLavorazione = true;
                        // Outside SDK mode, CONSERVASCHEDALAVORAZIONEINDUPLICA decides whether the
                        // processing data goes with the duplicate. "S" or a missing parameter
                        // keeps it, and "N" drops it. "C" keeps it only if saved data exists and
                        // the user answers Yes. Values are compared trimmed and in any case, and
                        // any other value keeps it.
                        string FlgSalvaSchedaLavorazione = "";
                        //Personalizzazione per nascondere il salvataggio della scheda di lavorazione
                        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CONSERVASCHEDALAVORAZIONEINDUPLICA, ClsFramework.CodiceDitta, ClsFramework.Login, out FlgSalvaSchedaLavorazione))
                        {
                            if (FlgSalvaSchedaLavorazione.Trim().ToLower() == "S".ToLower())
                            {
                                fSalvaSchedaLavorazione = true;
                            }
                            if (FlgSalvaSchedaLavorazione.Trim().ToLower() == "N".ToLower())
                            {
                                fSalvaSchedaLavorazione = false;
                            }
                            if (FlgSalvaSchedaLavorazione.Trim().ToLower() == "C".ToLower())
                            {
                                fSalvaSchedaLavorazione = false;
                                if (docCorrente.BusSalvataggio != null && docCorrente.BusSalvataggio.ListaInfoSalvataggio != null && docCorrente.BusSalvataggio.ListaInfoSalvataggio.Count > 0)
                                {
                                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.eERROPERZIONEPERCONSERVAZIONEDATISCHEDALAVORAZIONE) == ClsGestioneMessaggi.DialogResultBF.Yes)
                                    {
                                        fSalvaSchedaLavorazione = true;
                                    }
                                }
                            }
                        }

                        if (!fSalvaSchedaLavorazione)
                        {
                            // Dropping the data means replacing BusSalvataggio with a new, empty
                            // ClsInfoBus before saving.
                            docCorrente.BusSalvataggio = new ClsInfoBus();
                        }
                    }

                    // A successful duplicate save may show the update message and then closes the
                    // form; a failed one leaves it open.
                    if (docCorrente.SalvaDocumento())
                    {
                        if (this.IsMostraMessaggioAggiorna)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.eERRMESSAGGIOAGGIORNAMENTO, enumTipoErrore.INFORMAZIONE);
                        }
                        this.Close();
                    }
                }
                // In caso di salvataggio documento diverso da duplica
                else
                {
                    // Salvataggio del documento
                    if (docCorrente.SalvaDocumento())
                    {
                        // After saving an existing document, edit mode ends. With revisions the
                        // category is reloaded and the last document shown; otherwise the same
                        // document is reloaded at its position in listaDocumenti.
                        if (!IsNewDoc)
                        {
                            this.bInModifica = false;

                            if(IsModuloCheckInOutAbilitato)
                                ucVisualizzatore.IsModifica = this.bInModifica;

                            if (docCorrente.GestisciRevisioni)
                            {
                                if (!string.IsNullOrEmpty(docCorrente.PathCompletoFileDowload))
                                {
                                    docCorrente.MantieniFileOriginale = false;
                                }
                                this.Caricacategoria();
                                this.CaricaUltimoDocumento();                              
                            }
                            else
                            {
                                // GetIndex locates the document by category and id in
                                // listaDocumenti, and that index is used directly to reload it.
                                int index = Utility.ClsFunzioni.GetIndex(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento));
                                CaricaDocumento(listaDocumenti[index].idCategoria, listaDocumenti[index].idDocumento, index);
                            }
                            this.AbilitazionePulsanti();
                        }
                        else
                        {
                            // After a new document, the form is prepared for the next insertion at
                            // the same file index. When the file is not kept, bDisabilitaSelezione
                            // makes the thumbnail handler skip the next focus change instead of
                            // loading a file.
                            int currentIndex = indexFileCorrente;
                            if (!chkMantieniFile.Checked)
                            {
                                bDisabilitaSelezione = true;
                            }
                            Inserimento(false, currentIndex);                           
                            txtRicerca.Text = risultatomovefile;
                        }

                        // The update message needs both the MessaggioAvvenutaIndicizzazione
                        // parameter and IsMostraMessaggioAggiorna.
                        if (ClsParametri.GetRecordParametri().MessaggioAvvenutaIndicizzazione)
                        {
                            if (this.IsMostraMessaggioAggiorna)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.eERRMESSAGGIOAGGIORNAMENTO, enumTipoErrore.INFORMAZIONE);
                            }   
                        }                     
                    }
                }
            }
            }
            catch (Exception Ex)
            {
                // Save errors are reported only when a category is selected; otherwise the
                // exception is dropped without a message.
                if (cmbCambiaCategoria.SelectedValue != null)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, Chiamante, clsErrori.enumTipoErrore.TRYCATCHSALVATAGGIO, enumTipoErrore.TRYCATCH, new string[] { Ex.ToString() });
                }
            }
        }

        #region FormFiltroAttivo

        /// <summary>
        /// Event that is called when "Filter form" is closed.
        /// </summary>
        private void frmFiltroAttivo_onClosedForm(object sender, EventArgs e)
        {
            // Clearing the reference lets VisualizzaFiltroDocumenti create a fresh filter form
            // next time.
            frmFiltroAttivo = null;
        }

        /// <summary>
        /// Builds an IdCampo IN filter that limits results to the current category's documents from
        /// the source the viewer was opened with. Sources are checked in the order extended search,
        /// SDK, multi-search, lots. Each one that applies replaces the filter before it, so the
        /// last one wins. Ids 12 and 15 give the value "(12 , 15)". Null is returned when the
        /// category code has no value or no source applies.
        /// </summary>
        private ClsFiltroGenerico GetFiltroAggiuntivo()
        {
            ClsFiltroGenerico filtroAggiuntivo = null;

            if (clsCat.TestataCAT.Codice.HasValue)
            {
                if (CallByRicercaEstesa)
                {
                    List<string> idUtentiRicerca = listaDocumenti.FindAll(x => x.idCategoria == clsCat.TestataCAT.Codice.Value).ConvertAll(x => x.idDocumento.ToString());
                    if (idUtentiRicerca != null && idUtentiRicerca.Count > 0)
                    {
                        string filtro = "(" + string.Join(" , ", idUtentiRicerca.ToArray()) + ")";
                        filtroAggiuntivo = new ClsFiltroGenerico();
                        filtroAggiuntivo.NomeFiltro = "IdCampo";
                        filtroAggiuntivo.Operatore = " IN ";
                        filtroAggiuntivo.Valore = filtro;
                        filtroAggiuntivo.Tipo = Tipo.GetTipoGenericByLettera("N");
                    }
                }

                if (SDK)
                {
                    if (listaDocumentiSDK != null)
                    {
                        // listaDocumentiSDK is looked up by category code; an empty id list here
                        // gives the value "()".
                        List<string> listaDocs = listaDocumentiSDK[clsCat.TestataCAT.Codice.Value].ConvertAll(x => x.ToString());
                        string filtro = "(" + string.Join(" , ", listaDocs.ToArray()) + ")";
                        filtroAggiuntivo = new ClsFiltroGenerico();
                        filtroAggiuntivo.NomeFiltro = "IdCampo";
                        filtroAggiuntivo.Operatore = " IN ";
                        filtroAggiuntivo.Valore = filtro;
                        filtroAggiuntivo.Tipo = Tipo.GetTipoGenericByLettera("N");
                    }
                }

                if (listaDocumentiByRicercaMultipla != null)
                {
                    List<Documento> listaDocs = listaDocumentiByRicercaMultipla.FindAll(x => x.idCategoria == clsCat.TestataCAT.Codice.Value);
                    if (listaDocs != null)
                    {
                        List<string> listaIdDocumenti = listaDocs.ConvertAll(x => x.idDocumento.ToString());
                        if (listaIdDocumenti != null && listaIdDocumenti.Count > 0)
                        {
                            string filtro = "(" + string.Join(" , ", listaIdDocumenti.ToArray()) + ")";
                            filtroAggiuntivo = new ClsFiltroGenerico();
                            filtroAggiuntivo.NomeFiltro = "IdCampo";
                            filtroAggiuntivo.Operatore = " IN ";
                            filtroAggiuntivo.Valore = filtro;
                            filtroAggiuntivo.Tipo = Tipo.GetTipoGenericByLettera("N");
                        }
                    }
                }

                if (CallByLotti)
                {
                    // In lot mode the lot's documents are read again through ClsASLottiTestata and
                    // narrowed to the current category.
                    List<Documento> listaDocs = ClsASLottiTestata.GetDocumentiPerLotto(lottoCorrente.Codice.Value).FindAll(x => x.idCategoria == clsCat.TestataCAT.Codice.Value);
                    if (listaDocs != null)
                    {
                        List<string> listaIdDocumenti = listaDocs.ConvertAll(x => x.idDocumento.ToString());
                        if (listaIdDocumenti != null && listaIdDocumenti.Count > 0)
                        {
                            string filtro = "(" + string.Join(" , ", listaIdDocumenti.ToArray()) + ")";
                            filtroAggiuntivo = new ClsFiltroGenerico();
                            filtroAggiuntivo.NomeFiltro = "IdCampo";
                            filtroAggiuntivo.Operatore = " IN ";
                            filtroAggiuntivo.Valore = filtro;
                            filtroAggiuntivo.Tipo = Tipo.GetTipoGenericByLettera("N");
                        }
                    }
                }
            }

            return filtroAggiuntivo;
        }

        /// <summary>
        /// Event called when changes the record displayed from the filter zoom.
        /// </summary>
        private void frm_currentRecordChanged(object sender, EventArgs e)
        {
            try
            {
                // The event args must be FiltroEventArgs. The chosen document id and the applied
                // filters are stored, and the search runs without the revision filter.
                int? codiceDocCorrente = ((FiltroEventArgs)e).codiceDocCorrente;
                lstFiltriDocCorrente = ((FiltroEventArgs)e).filtro;

                ImpostaRicerca(codiceDocCorrente, lstFiltriDocCorrente, false);
                
                // Per risolvere il problema del focus
                this.Focus();

                // With ChiudiFormRicerca set, the filter form is hidden, not closed, so it stays
                // available in frmFiltroAttivo. Any exception here is swallowed.
                if (ClsParametri.GetRecordParametri().ChiudiFormRicerca)
                {
                    frmFiltroAttivo.Hide();
                }
            }
            catch (Exception)
            {
            }
        }

        private void ImpostaRicerca(int? codiceDocCorrente, List<ClsFiltroGenerico> filtro)
        {
            // This overload always includes the revision filter.
            ImpostaRicerca(codiceDocCorrente, filtro, true);
        }

        private void ImpostaRicerca(int? codiceDocCorrente, List<ClsFiltroGenerico> filtro, bool bAggiungiFiltroRevisione)
        {
            int Position = 0;

            // lFiltri is the same list object as lstFiltriDocCorrente, so the extra filter is
            // appended to the stored filter list itself.
            List<ClsFiltroGenerico> lFiltri = lstFiltriDocCorrente;

            ClsFiltroGenerico filtroAggiuntivo = GetFiltroAggiuntivo();
            
            if (filtroAggiuntivo != null)
            {
                lFiltri.Add(filtroAggiuntivo);
            }

            // A null id list leaves listaDocumenti and the displayed document unchanged.
            List<int> listaidDocumenti = ClsDocumento.GetListaDocumenti(Convert.ToInt32(clsCat.TestataCAT.Codice), lFiltri, " AND ", bAggiungiFiltroRevisione);
                          
            if (listaidDocumenti == null)
                return;
                        
            // listaDocumenti is rebuilt from the ids, with every entry tagged with the current
            // category.
            this.listaDocumenti = new List<Documento>();
            for (int i = 0; i < listaidDocumenti.Count; i++)
            {
                Documento d = new Documento();
                d.idCategoria = Convert.ToInt32(clsCat.TestataCAT.Codice);
                d.idDocumento = listaidDocumenti[i];
                listaDocumenti.Add(d);
            }

            // A document is loaded only when an id was given. An id not found in the results, for
            // which GetIndex returns a negative index, falls back to the first document. With no
            // results, the info message is shown outside SDK mode and the document is unloaded.
            if (codiceDocCorrente != null)
            {
                Position = ClsFunzioni.GetIndex(listaDocumenti, Convert.ToInt32(clsCat.TestataCAT.Codice), (int)codiceDocCorrente);
                if (Position < 0)
                    Position = 0;

                if (listaDocumenti != null && listaDocumenti.Count > 0)
                {
                    CaricaDocumento(listaDocumenti[Position].idCategoria, listaDocumenti[Position].idDocumento, Position);
                }
                else
                {
                    if (!SDK)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.eINFONESSUNDOCUMENTO, enumTipoErrore.INFORMAZIONE);
                    }
                    
                    ScaricaDocumento(true,0);
                }
            }
        }
        #endregion
        #endregion BottoneFiltraDocumenti     
        #endregion
    }
}
