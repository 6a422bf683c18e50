/*
 * Provides navigation, saving, deletion and the base search of the viewer. Navigation has two
 * modes selected by bInModifica. In edit mode it moves through the file paths in
 * ElencoFilesCartella with indexFileCorrente, loading each file into docCorrente. In search mode
 * it moves through listaDocumenti using the ClsFunzioni index helpers and CaricaDocumento.
 * CaricaDocumentiDaPath builds the file list from a folder, keeping only extensions the user may
 * handle. GetFiltroBase builds the standard filters, and CaricaDocumenti turns them into the
 * document list and loads one entry.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using System.Data.Common;
using UtilityInterfaccia;
using GestoreMessaggi;
using Utility;
using Telerik.WinControls.UI;
using System.IO;
using GestoreFiles;



namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : TelerikBase
    {
        /// <summary>
        /// Saves a single document when there is no file list. With a list, the whole-folder
        /// checkbox and a confirmation that is not answered No, Salva runs once per file.
        /// indexFileCorrente is reset to 0 before each call, so each save works on the first entry
        /// as the list stands at that moment.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ElencoFilesCartella == null) //documento singolo
                {
                    this.Salva();
                }
                else //cartella di documenti
                {
                    int countFile = ElencoFilesCartella.Length;

                    if (ElencoFilesCartella.Length >= 0 && chkSalvaCartellaIntera.Checked)
                    {
                        if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.RispostaVuoiSalvareTuttiDocumentiCaricatiQuestoComportaIl1, new string[0]) != ClsGestioneMessaggi.DialogResultBF.No)
                        {
                            this.IsMostraMessaggioAggiorna = false;

                            // The path at the current position must be non-empty before the loop
                            // starts, so indexFileCorrente must be a valid index here.
                            if (this.ElencoFilesCartella[indexFileCorrente].Length > 0)
                            {
                                for (int i = 0; i < countFile; i++)
                                {
                                    indexFileCorrente = 0;

                                    // Only the last save shows the update message. With countFile
                                    // 3 it is suppressed for i 0 and 1 and shown for i 2.
                                    if (countFile > 0 && i == countFile - 1)
                                        this.IsMostraMessaggioAggiorna = true;

                                    this.Salva();
                                }
                            }
                        }
                    }
                    else
                        this.Salva();

                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        /// <summary>
        /// Closes any open filter window and forgets it before the filters are reset.
        /// </summary>
        private void btnAnnullaFiltri_Click(object sender, EventArgs e)
        {
            if (frmFiltroAttivo != null)
                frmFiltroAttivo.Close();

            frmFiltroAttivo = null;

            AnnullaFiltri();
        }

        /// <summary>
        /// Restores the unfiltered view according to the mode, checked in this order. Extended
        /// search reloads the original list. SDK clears the filters and searches again around the
        /// current id. Multiple search restores listaDocumenti and reloads the category. Otherwise,
        /// only outside edit mode, the category is reloaded with fresh base filters.
        /// </summary>
        private void AnnullaFiltri()
        {
            NomeMetodo = "btnAnnullaFiltri_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                if (CallByRicercaEstesa)
                {
                    LoadByRicercaEstesa(lDocumentiOriginali, idDocumentoVisualizzareOriginali, idCategoriaVisualizzareOriginali);
                }
                else if (SDK)
                {
                    lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
                    ImpostaRicerca(docCorrente.IdDocumento.Value, null);
                }
                else if (this.bRicercaMultipla)
                {
                    if (listaDocumentiByRicercaMultipla != null && listaDocumentiByRicercaMultipla.Count > 0)
                    {
                        // The list is rebuilt only when its size differs from the saved copy. It
                        // holds the same Documento objects as that copy.
                        if (listaDocumenti != null && listaDocumenti.Count != listaDocumentiByRicercaMultipla.Count)
                        {
                            listaDocumenti = new List<Documento>();
                            foreach (var item in listaDocumentiByRicercaMultipla)
                            {
                                listaDocumenti.Add(item);
                            }
                        }
                    }
                    Caricacategoria();
                }
                else if (!bInModifica)
                {
                    CaricaDocumenti();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        #region btnEliminaTutti_Click

        /// <summary>
        /// Deletes every document in listaDocumenti. This needs a non-empty list, a Yes on a
        /// confirmation that shows the count, and a successful password prompt. The view is reset
        /// and the category reloaded even when the deletion reports a failure.
        /// </summary>
        private void btnEliminaTutti_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAggiornaAttributi_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            string msg;
            try
            {
                if (listaDocumenti == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.AvvisoNessunDocumentoDaCancellare, ClsStrutture.enumTipoErrore.Utente);
                    return;
                }
                else if (listaDocumenti.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.AvvisoNessunDocumentoDaCancellare, ClsStrutture.enumTipoErrore.Utente);
                    return;
                }
                else if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.rispostaConfermaEliminaDocumentiPerCategoria, listaDocumenti.Count.ToString())
                                    != ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    return;
                }
                else
                {
                    Utility.ClsStrutture.enumProvenienzaFormRichiestaPassword prov_frm = Utility.ClsStrutture.enumProvenienzaFormRichiestaPassword.cancellaTuttiDocumenti;
                    Frm_RichiediPassword frm = new Frm_RichiediPassword();
                    frm.SetProvenienza(prov_frm);
                    frm.ShowDialog();
                    if (!frm.GetProcedi())
                        return;

                    bool cancellaRevisioni = true;

                    // Revisions are kept when deletion is set to IN_ATTESA, or when it is
                    // DEFINITIVAMENTE but batch deletion is IN_ATTESA. Every other combination
                    // deletes them.
                    if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.IN_ATTESA)
                    {
                        cancellaRevisioni = false;
                    }
                    else
                    {
                        if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.DEFINITIVAMENTE
                            && ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.IN_ATTESA)
                        {
                            cancellaRevisioni = false;
                        }
                    }

                    
                    if (!ClsDocumento.CancellaListaDocumenti(listaDocumenti, cancellaRevisioni, out msg))
                    {
                        ClsGestioneMessaggi.GeneraErrore("", chiamante, clsErrori.enumTipoErrore.eliminazioneDocumentiNonCompletataControlloFailbackPerApiLogErrorRetry, ClsStrutture.enumTipoErrore.Utente, new string[]{msg});
                    }

                    AnnullaFiltri();

                    Caricacategoria();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        #endregion

        /// <summary>
        /// Deletes the current document. It requires full permission and a Yes on the confirmation,
        /// then runs the non-blocking checks. If the checks fail with a message, the user must
        /// confirm again. If they ask about substitutive documents, Cancel stops, Option1 deletes
        /// revisions, and any other answer keeps them.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnElimina_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            if (docCorrente != null)
            {
                if (docCorrente.PermessoDoc != ClsStrutture.enumPermessi.Completo)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreEliminazioneIlPermessoCheNonTiConsenteQuestaOperazioneVienegeneratodabkonstaffaruluoliutenteoda,
                        ClsStrutture.enumTipoErrore.Warning);
                    return;
                }



                bool cancellaRevisioni = false;

                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.ShowRispostaConfermaEliminaDocumento, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) != ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    return;
                }
                else
                {
                    string esitoControlli = "";
                    bool chiediStampaDichiarazioneDistruzioneDocumentiSeSostitutivi = false;

                    bool controlliSuccedutti = this.docCorrente.ControlliNonBloccantiCancellazione(out esitoControlli, out chiediStampaDichiarazioneDistruzioneDocumentiSeSostitutivi);
                    if (!controlliSuccedutti)
                    {
                        // caso in cui ci sono errori sui controlli
                        if (esitoControlli != string.Empty)
                        {
                            //richiedo conferma che si vuole continuare 
                            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.richiediConfermaCancellazioneConErroreControllinonbloccanti, esitoControlli) != ClsGestioneMessaggi.DialogResultBF.Yes)
                            {
                                return;
                            }
                        }

                        if (chiediStampaDichiarazioneDistruzioneDocumentiSeSostitutivi)
                        {
                            ClsGestioneMessaggi.DialogResultBF answer = clsMessaggioCustom.showOptionCancel(clsErrori.enumTipoErrore.rispostaStampaDichiarazioneDistruzioneDocSostitutivi);
                            if (answer == ClsGestioneMessaggi.DialogResultBF.Cancel)
                            {
                                return;
                            }
                            else if (answer == ClsGestioneMessaggi.DialogResultBF.Option1)
                            {
                                cancellaRevisioni = true;
                            }
                        }
                    }
                    
                    this.docCorrente.senderPerGestore = this;
                    bool eliminato = false;
                    // The overload with the revisions flag is used whenever the checks set the
                    // substitutive flag. If the checks succeeded, no question was asked and the
                    // flag is still false.
                    if (chiediStampaDichiarazioneDistruzioneDocumentiSeSostitutivi)
                    {
                        eliminato = docCorrente.CancellaDocumento(cancellaRevisioni);
                    }
                    else
                    {
                        eliminato = docCorrente.CancellaDocumento();
                    }
                    if (eliminato)
                    {
                        // After a successful deletion the concurrency record is removed. In
                        // extended search, the entry with the same category and id is dropped from
                        // the original list, and the first remaining entry is shown. An empty list
                        // reloads the category.
                        this.EliminaConcorrenzadb();

                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.ShowMsgEliminazioneCompletata, ClsStrutture.enumTipoErrore.Generico);

                        if (CallByRicercaEstesa)
                        {

                            Documento docToRemove = lDocumentiOriginali.Find(x => {
                                return this.docCorrente.IdCategoria == x.idCategoria && this.docCorrente.IdDocumento == x.idDocumento;
                            });
                            if (docToRemove != null)
                            {
                                lDocumentiOriginali.Remove(docToRemove);
                            }

                            if (lDocumentiOriginali.Count > 0)
                            {
                                LoadByRicercaEstesa(lDocumentiOriginali, lDocumentiOriginali[0].idDocumento, lDocumentiOriginali[0].idCategoria);
                            }
                            else
                            {
                                CaricaDocumenti(false);

                            }
                        }
                        else
                        {
                            // Outside extended search the category reloads with the current
                            // filters, because false skips the filter reset. Any filter window is
                            // then closed.
                            CaricaDocumenti(false);
                            if (frmFiltroAttivo != null)
                                frmFiltroAttivo.Close();
                        }
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.ShowMsgCancellazioneDocumentoFallita, ClsStrutture.enumTipoErrore.Generico);
                    }
                }
            }
        }

        private void btnPrimoDocumento_Click(object sender, EventArgs e)
        {
            CaricaPrimoDocumento();
        }

        /// <summary>
        /// In edit mode this steps back one file and does nothing at position 0. In search mode the
        /// previous index comes from GetIndexPrecedente, limited to the current category when the
        /// lock checkbox is ticked.
        /// </summary>
        private void btnPrevDocumento_Click(object sender, EventArgs e)
        {

            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    if (indexFileCorrente > 0)
                    {
                        CaricaFileFromFileSystem(indexFileCorrente - 1);
                    }
                }
            }
            else
            {
                if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
                {
                    int index = ClsFunzioni.GetIndexPrecedente(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);
                    CaricaDocumento(this.listaDocumenti[index].idCategoria, this.listaDocumenti[index].idDocumento, index);
                }
            }
        }

        /// <summary>
        /// In edit mode this steps forward one file and stops at the last one. In search mode
        /// GetIndexSuccessivo picks the next index, honouring the category lock.
        /// </summary>
        private void btnNextDocumento_Click(object sender, EventArgs e)
        {
            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    if (indexFileCorrente < ElencoFilesCartella.Length-1)
                    {
                        CaricaFileFromFileSystem(indexFileCorrente + 1);
                    }
                }
            }
            else
            {
                if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
                {
                    int index = ClsFunzioni.GetIndexSuccessivo(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);
                    CaricaDocumento(this.listaDocumenti[index].idCategoria, this.listaDocumenti[index].idDocumento, index);
                }
            }
        }

        private void btnUltimoDocumento_Click(object sender, EventArgs e)
        {
            CaricaUltimoDocumento();
        }

        /// <summary>
        /// Shows file 0 in edit mode, or the first list index from GetIndexPrimo in search mode. In
        /// search mode it does nothing unless there is a current document and a non-empty list.
        /// </summary>
        private void CaricaPrimoDocumento()
        {
            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    CaricaFileFromFileSystem(0);
                }
            }
            else
            {
                if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
                {
                    int index = ClsFunzioni.GetIndexPrimo(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);
                    CaricaDocumento(this.listaDocumenti[index].idCategoria, this.listaDocumenti[index].idDocumento, index);
                }
            }
        }

        /// <summary>
        /// Jumps to the first document of the given category, always with the category lock.
        /// Nothing is loaded when GetIndexPrimo returns -1. Without a current document the id
        /// passed is 0.
        /// </summary>
        private void CaricaPrimoDocumentoCategoria(int codCategoria)
        {
            if (listaDocumenti != null)
            {
                int idDoc = 0;
                if (docCorrente != null)
                {
                    if (docCorrente.IdDocumento.HasValue)
                    {
                        idDoc = Convert.ToInt32(docCorrente.IdDocumento.Value);
                    }
                }
                int index = ClsFunzioni.GetIndexPrimo(listaDocumenti, codCategoria, idDoc, true);
                if (index > -1)
                {
                    CaricaDocumento(this.listaDocumenti[index].idCategoria, this.listaDocumenti[index].idDocumento, index);
                }
            }
        }

        /// <summary>
        /// In edit mode this loads the last path. With an empty list that index is -1, which
        /// CaricaFileFromFileSystem refuses for the file change but still refreshes the viewer. In
        /// search mode the index comes from GetIndexUltimo.
        /// </summary>
        private void CaricaUltimoDocumento()
        {
            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    CaricaFileFromFileSystem(ElencoFilesCartella.Length - 1);
                }
            }
            else
            {
                if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
                {
                    int index = ClsFunzioni.GetIndexUltimo(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);
                    CaricaDocumento(this.listaDocumenti[index].idCategoria, this.listaDocumenti[index].idDocumento, index);
                }
            }
        }

        /// <summary>
        /// Jumps to the 1-based position typed in the box, and ignores text that is not a number.
        /// In edit mode a position of Length or more goes to the last file, so with 3 files typing
        /// 3 or 9 loads index 2. In search mode only positions below Count load index-1, so with 5
        /// documents typing 5 goes through CaricaUltimoDocumento. Zero or a negative number goes to
        /// the first document.
        /// </summary>
        private void CaricaIdDocumento()
        {
            int index = 0;
            if (!int.TryParse(txtIdDocumentoCorrente.Text, out index))
            {
                return;
            }

            if (index > 0)
            {
                if (bInModifica)
                {
                    if (ElencoFilesCartella != null)
                    {
                        if (index > ElencoFilesCartella.Length - 1)
                        {
                            CaricaUltimoDocumento();
                        }
                        else
                        {
                            CaricaFileFromFileSystem(index - 1);
                        }
                    }
                }
                else
                {
                    if (listaDocumenti != null && docCorrente != null)
                    {
                        if (index < listaDocumenti.Count)
                        {
                            CaricaDocumento(this.listaDocumenti[index-1].idCategoria, this.listaDocumenti[index - 1].idDocumento, index - 1);
                        }
                        else
                        {
                            CaricaUltimoDocumento();
                        }
                    }
                }
            }
            else
            {
                CaricaPrimoDocumento();
            }
        }

        /// <summary>
        /// Refreshes the source being shown: the fascicolo, the lotto, or the folder typed in the
        /// search box. The folder becomes SelectedFolder only if it yields at least one usable
        /// file.
        /// </summary>
        private void btnRicaricaFiles_Click(object sender, EventArgs e)
        {
            if (CallByFascicoli)
            {
                AggiornaFascicolo(true, fascicoloCorrente);
            }
            else if (CallByLotti)
            {
                AggiornaLotto(true, this.lottoCorrente);
            }
            else
            {
                if (CaricaDocumentiDaPath(txtRicerca.Text))
                {
                    SelectedFolder = txtRicerca.Text;
                }
            }
        }

        private bool SelezionaFile()
        {
            // With an empty path the user picks the file in the open dialog.
            return SelezionaFile("");
        }

        /// <summary>
        /// Replaces the file list with one file, either chosen in the dialog or passed in. This
        /// works only in edit mode with a category selected. A stored document may only receive a
        /// file with its current extension, compared without case when both extensions are known.
        /// The extension must also be among the user's file types. Any exception shows a load error
        /// and returns false.
        /// </summary>
        private bool SelezionaFile(string PathFileCaricare)
        {
            NomeMetodo = "SelezionaFile";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!bInModifica)
                    return false;

                if (cmbCambiaCategoria.SelectedValue == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreSelezionareCategoriaNuovoFile, ClsStrutture.enumTipoErrore.Utente);
                    return false;
                }

                string nomeFileATemp;

                if (string.IsNullOrEmpty(PathFileCaricare))
                {
                    if (openFileDialog1.ShowDialog() != DialogResult.OK)
                        return false;
                    if (openFileDialog1.FileName.Trim() == string.Empty)
                        return false;

                    nomeFileATemp = openFileDialog1.FileName.Trim();
                }
                else
                    nomeFileATemp = PathFileCaricare; ;

                if (docCorrente != null
                    && docCorrente.IdDocumento!=null
                    && docCorrente.IdDocumento>0)
                {
                    string estensioneOriginalFile = "";
                    ClsGestoreFiles.TrovaEstensione(docCorrente.PathCompletoFile, out estensioneOriginalFile, false);
                    string estensioneNewFile = "";

                    ClsGestoreFiles.TrovaEstensione(nomeFileATemp, out estensioneNewFile, false);

                    if (!string.IsNullOrEmpty(estensioneOriginalFile)
                        && !string.IsNullOrEmpty(estensioneNewFile)
                        && estensioneOriginalFile.Trim().ToUpper() != estensioneNewFile.Trim().ToUpper())
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreEstensionefileVerificaCampoFileConstrainteJoinconotIn, ClsStrutture.enumTipoErrore.Utente, estensioneOriginalFile);
                        return false;
                    }
                }

                List<ClsTipiFileGestiti> ltFileGestiti = null;

                ClsTipiFileGestiti.GetTipiFileByUtenteCorrente(out ltFileGestiti);

                string estensioneTemp = Path.GetExtension(nomeFileATemp);

                // An extension not in the user's list stops the selection before the viewer is
                // cleared.
                ClsTipiFileGestiti tipoFileGes = ltFileGestiti.Find(x => x.Estensione.ToUpper() == estensioneTemp.ToUpper());
                if (tipoFileGes == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ControllaCheIlTipoFileAbbiaPermessoDellUtenza, ClsStrutture.enumTipoErrore.Utente);
                    return false;
                }
                ucVisualizzatore.ResetImages();

                List<string> ltTemp = new List<string>();

                ltTemp.Add(nomeFileATemp);
                ElencoFilesCartella = ltTemp.ToArray();
                if (ElencoFilesCartella == null || ElencoFilesCartella.Length == 0)
                {
                    lblTotDocumenti.Text = "0";
                    txtIdDocumentoCorrente.Text = "0";
                    return false;
                }

                lblTotDocumenti.Text = " \\ " + ElencoFilesCartella.Length.ToString();

                txtIdDocumentoCorrente.Text = "1";

                // The search box shows the file's directory. SelectedFolder is set to null at the
                // end, so the list is not tied to a folder.
                txtRicerca.Text = Path.GetDirectoryName(nomeFileATemp);

                CaricaPrimoDocumento();

                if (docCorrente != null)
                {
                    if (docCorrente.IdDocumento != null && docCorrente.IdDocumento > 0)
                    {
                        docCorrente.IsFileFirmato(nomeFileATemp, false);
                    }

                    // When duplicating with a file other than the source's download, system fields
                    // are reset. NomeFileOriginale takes the new file name and is pushed to the
                    // attribute panel.
                    if ((bCallByDuplica) && (nomeFileATemp != docDaDuplicare.PathCompletoFileDowload))
                    {
                        docCorrente.ResetCampiSistema();

                        var campoOrigNameFile = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                        if (campoOrigNameFile != null)
                        {
                            campoOrigNameFile.Valore = Path.GetFileName(nomeFileATemp);
                            this.ucAttributiDocumento.AggiornaDatiStringa(campoOrigNameFile);
                        }
                    }
                }

                SelectedFolder = null;

                return true;
            }
            catch
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreCaricamentoIlFileFallito, ClsStrutture.enumTipoErrore.Generico);
                return false;
            }
        }

        /// <summary>
        /// Loads a whole folder chosen in the browser dialog, only in edit mode and with a category
        /// selected. The position is reset to 0 so the folder opens on its first usable file.
        /// SelectedFolder changes only when the folder yields usable files.
        /// </summary>
        private void btnOpen_Click(object sender, EventArgs e)
        {
            if (!bInModifica)
                return;

            if (cmbCambiaCategoria.SelectedValue == null)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ErroreSelezionareCategoriaNuovoFile, ClsStrutture.enumTipoErrore.Utente);
                return;
            }
                

            if (folderBrowserDialog1.ShowDialog() == DialogResult.OK)
            {
                indexFileCorrente = 0;

                if (CaricaDocumentiDaPath(folderBrowserDialog1.SelectedPath))
                {
                    SelectedFolder = folderBrowserDialog1.SelectedPath;

                    CaricaPrimoDocumento();
                }
            }
        }

        /// <summary>
        /// Loads the path at index into docCorrente. This happens only when the list is non-empty,
        /// the index is in range, and the document is new or the form is in edit mode. The viewer
        /// is refreshed on every call, even when nothing was loaded. ElencoFilesCartella and
        /// docCorrente must not be null.
        /// </summary>
        private void CaricaFileFromFileSystem(int index)
        {
            if (ElencoFilesCartella.Length != 0 && index >= 0)
            {
                if (docCorrente.IdDocumento == 0 || bInModifica)
                {
                    if (index < ElencoFilesCartella.Length)
                    {
                        indexFileCorrente = index;

                        txtIdDocumentoCorrente.Text = (index+1).ToString();

                        docCorrente.LoadStreamFromfile(ElencoFilesCartella[index],false);

                        // A new document takes the path as its own file. A stored document keeps
                        // its file and records the path as its download path.
                        if (docCorrente.IdDocumento == 0)
                            docCorrente.PathCompletoFile = ElencoFilesCartella[index];
                        else
                            docCorrente.PathCompletoFileDowload = ElencoFilesCartella[index];

                        try
                        {
                            string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(ElencoFilesCartella[index]);

                            // The file name is set only when the document has a category. A
                            // failure here shows a user message but the load continues.
                            if (docCorrente.IdCategoria.HasValue)
                            {
                                docCorrente.SetNomeFile(nomeFile);

                                docCorrente.NomeOrigineFile = nomeFile;
                            }
                        }
                        catch (Exception)
                        {
                            ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.caricaFileFromFileSystemNomefileErorre, ClsStrutture.enumTipoErrore.Utente);
                        }

                        VisualizzaInfoFile();
                    }
                }
            }

            ucVisualizzatore.LoadFile(docCorrente, false);
        }

        /// <summary>
        /// Reads the folder's files. No precomputed list is passed.
        /// </summary>
        private bool CaricaDocumentiDaPath(string path)
        {
            return CaricaDocumentiDaPath(path, null); 
        }

        /// <summary>
        /// Builds ElencoFilesCartella from the given list or, when it is null, from the folder.
        /// Only edit mode and a non-empty path are accepted, and only files whose extension is in
        /// the user's types are kept, ignoring case. For example ["a.PDF","b.tmp"] with ".pdf"
        /// allowed keeps ["a.PDF"]. An empty result sets both counters to "0" and returns false.
        /// </summary>
        private bool CaricaDocumentiDaPath(string path, string[] ElencoFilesCartellaTemp)
        {
            if (!bInModifica)
                return false;

            if (path == string.Empty)
                return false;

            NomeMetodo = "CaricaDocumentiDaPath";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            ucVisualizzatore.ResetImages();

            txtRicerca.Text = path;

            List<ClsTipiFileGestiti> ltFileGestiti = null;

            ClsTipiFileGestiti.GetTipiFileByUtenteCorrente(out ltFileGestiti);

            if (ElencoFilesCartellaTemp == null) //solo la prima volta
                ElencoFilesCartellaTemp = ClsGestoreFiles.GetFilesFromPath(path);

            // The old list is dropped before filtering, so a failed load leaves an empty list
            // rather than the previous folder.
            ElencoFilesCartella = null;

            List<string> ltTemp = new List<string>();
            if (ElencoFilesCartellaTemp != null)
            {
                foreach (string estrattoTemp in ElencoFilesCartellaTemp)
                {
                    string estensioneTemp = Path.GetExtension(estrattoTemp);

                    ClsTipiFileGestiti tipoFileGes = ltFileGestiti.Find(x => x.Estensione.ToUpper() == estensioneTemp.ToUpper());
                    if (tipoFileGes != null)
                    {
                        ltTemp.Add(estrattoTemp);
                    }
                }
            }
            ElencoFilesCartella = ltTemp.ToArray();
            if (ElencoFilesCartella == null || ElencoFilesCartella.Length == 0)
            {
                lblTotDocumenti.Text = "0";
                txtIdDocumentoCorrente.Text = "0";
                return false;
            }

            lblTotDocumenti.Text = " \\ " + ElencoFilesCartella.Length.ToString();


            if (ElencoFilesCartella.Length == 0)
                txtIdDocumentoCorrente.Text = "0";
            else
                txtIdDocumentoCorrente.Text = "1";




            txtRicerca.Text = path;

            // The previous position is kept when it is between 1 and Length-1. Otherwise the first
            // file is shown.
            if (indexFileCorrente <= this.ElencoFilesCartella.Length-1 
                && indexFileCorrente > 0 )
            {
                CaricaFileFromFileSystem(indexFileCorrente);
            }
            else
                CaricaPrimoDocumento();

            return true;
        }

        /// <summary>
        /// Leaves edit mode. A stored current document is reloaded by its id. Otherwise the
        /// category's documents are loaded, and if the insert view is active and none are found,
        /// the form returns to edit mode.
        /// </summary>
        private void AccediRicerca()
        {

            bInModifica = false;
            AbilitazionePulsanti();

            if (docCorrente != null && docCorrente.IdDocumento != 0)
            {
                txtRicerca.Text = "";
                CaricaDocumento(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, 0);
            }
            else
            {
                CaricaDocumenti();
                if (AttivaVisualizzazioneInserimento && listaDocumenti.Count == 0)
                {
                    bInModifica = true;
                    AbilitazionePulsanti();
                }
            }
        }

        /// <summary>
        /// Loads clsCat for the category and appends the standard filters: company code, "Ultima
        /// Revisione" = S when that field exists, and the e-invoice id when it is non-zero. In SDK
        /// mode the ids registered for the category are added as IdCampo IN, for example ids 4 and
        /// 9 give "(4 , 9)". A category with no SDK entry returns false so the search stops. If
        /// clsCat cannot be loaded, nothing is added and the method still returns true.
        /// </summary>
        private bool GetFiltroBase(int codiceCategoria, List<ClsFiltroGenerico> lstFiltri)
        {
            if (clsCat.ValorizzaClasseCategoriaByCodice(codiceCategoria))
            {
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = "CodiceDitta";
                filtro.Operatore = "=";
                filtro.Valore = ClsFramework.CodiceDitta;
                filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                lstFiltri.Add(filtro);

                ClsFiltroGenerico filtro1 = new ClsFiltroGenerico();
                var corpo = clsCat.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                if (corpo != null)
                {
                    filtro1.NomeFiltro = corpo.Nome;
                    filtro1.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpo.Tipo);
                    filtro1.Operatore = "=";
                    filtro1.Valore ="S";
                    lstFiltri.Add(filtro1);
                }

                if (SDK && listaDocumentiSDK != null)
                {
                    if (listaDocumentiSDK.ContainsKey(codiceCategoria))
                    {
                        List<string> listFiltroIndici = listaDocumentiSDK[codiceCategoria].ConvertAll((x => x.ToString()));
                        string filtroIndici = "(" + string.Join(" , ", listFiltroIndici.ToArray()) + ")";

                        ClsFiltroGenerico filtroIndici1 = new ClsFiltroGenerico();
                        filtroIndici1.NomeFiltro = "IdCampo";
                        filtroIndici1.Operatore = " IN ";
                        filtroIndici1.Valore = filtroIndici;
                        filtroIndici1.Tipo = Utility.Tipo.GetTipoGenericByLettera("N");
                        lstFiltri.Add(filtroIndici1);
                    }

                    else
                    {
                        //non ci sono documenti, non faccio proseguire la ricerca

                        return false;
                    }


                }

                if (docFatturaElettronicaXml != null)
                {
                    if (docFatturaElettronicaXml.IdDocumento != null)
                    {
                        if (docFatturaElettronicaXml.IdDocumento != 0)
                        {
                            ClsFiltroGenerico filtroIndici1 = new ClsFiltroGenerico();
                            filtroIndici1.NomeFiltro = "IdCampo";
                            filtroIndici1.Tipo = Utility.Tipo.GetTipoGenericByLettera("N");
                            filtroIndici1.Operatore = "="; ;
                            filtroIndici1.Valore = docFatturaElettronicaXml.IdDocumento.Value.ToString();
                            lstFiltri.Add(filtroIndici1);
                        }
                    }
                }
            }
            return true;
        }

       

        /// <summary>
        /// The out list is the lstFiltriDocCorrente field itself, so filters are appended to
        /// whatever it holds. Callers assign a fresh list first.
        /// </summary>
        private bool ImpostaFiltribase(int codiceCategoria, out List<ClsFiltroGenerico> lstFiltri)
        {

            lstFiltri = lstFiltriDocCorrente;


            return GetFiltroBase(codiceCategoria, lstFiltri);
        }



        private void CaricaDocumenti()
        {
            CaricaDocumenti(true);
        }

        /// <summary>
        /// Clears the file position and reloads the selected category. In plain search, brestFiltro
        /// rebuilds the base filters. False keeps the current ones, as after a deletion. A false
        /// result from the base filters empties the list and unloads the document. In multiple
        /// search, fascicoli or lotti, it only jumps to the category's first entry in the existing
        /// list.
        /// </summary>
        private void CaricaDocumenti(bool brestFiltro)
        {
            indexFileCorrente = -1;
            if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
            {
                if (!bRicercaMultipla && !CallByFascicoli && !CallByLotti)
                {
                    bool bCerca = true;
                    if (brestFiltro)
                    {
                        lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
                        bCerca = ImpostaFiltribase((int)cmbCambiaCategoria.SelectedValue, out lstFiltriDocCorrente);
                    }

                    if (bCerca)
                        CaricaDocumenti(lstFiltriDocCorrente, 0);
                    else
                    {
                        //non ci sono documenti: la categoria resta vuota
                        listaDocumenti = new List<Documento>();
                        ScaricaDocumento(true, 0);
                    }

                    AbilitazionePulsanti();
                }
                else
                {
                    CaricaPrimoDocumentoCategoria((int)cmbCambiaCategoria.SelectedValue);
                }
            }
        }


        /// <summary>
        /// Queries the ids of clsCat's category with the given filters and shows the entry at
        /// indexDoc, or 0 when it is null. indexDoc must be below the number of ids. With no ids, a
        /// warning is shown and docCorrente is cleared outside SDK mode. The document is unloaded
        /// in both modes.
        /// </summary>
        private void CaricaDocumenti(List<ClsFiltroGenerico> lstFiltri, int? indexDoc)
        {
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            clsCat.senderPerGestore = this;
            int index = 0;
            if (indexDoc != null)
                index = indexDoc.Value;

            listaDocumenti = new List<Documento>();

            List<int> idDocumenti = ClsDocumento.GetListaDocumenti(Convert.ToInt32(clsCat.TestataCAT.Codice), lstFiltri);

            if (idDocumenti != null && idDocumenti.Count > 0)
            {
                for (int i = 0; i < idDocumenti.Count; i++)
                {
                    Documento doc = new Documento();
                    doc.idDocumento = idDocumenti[i];
                    doc.idCategoria = clsCat.TestataCAT.Codice.Value;

                    listaDocumenti.Add(doc);


                }

                CaricaDocumento(listaDocumenti[index].idCategoria, listaDocumenti[index].idDocumento, index);
                
            }
            else
            {
                if (!SDK)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.AvvisoNessundocumentoTrovatoPerCategoria, ClsStrutture.enumTipoErrore.Warning);
                docCorrente = null;
                }
                
                ScaricaDocumento(true, 0);
            }                        
        }
    }
}
