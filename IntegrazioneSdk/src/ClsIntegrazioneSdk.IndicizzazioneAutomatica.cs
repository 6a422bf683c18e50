using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using TelerikWinFormGriglie;
using Utility;

namespace IntegrazioneSdk
{
    /// <summary>
    /// Classe centralizzata per la gestione delle funzioni utilizzate per l'invio massivo
    /// all'interno del sdk
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Metodi/Funzioni
        /// <summary>
        /// Metodo di archiviazione su Bf per integrazione Sdk
        /// </summary>
        /// <param name="busSalvataggioSDK">Struttura dati gestore al salvataggio</param>
        /// <param name="PathFile">Path File archiviato</param>
        /// <param name="codiceCategoria">Codice dell'Id Categoria se vuoto va nella principale </param>
        /// <param name="ListaValoriAttributi"> lista di attributi come chiave di codice categoria e attributo</param>
        /// <param name="MsgError">Messaggio di errore riscontrato</param>
        /// <returns>Ritorna true con eventuali errori (riscontrati dopo il salvataggio)</returns>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, Dictionary<int, string> ListaValoriAttributi, string barcode, bool bArchiviazioneBarcodeMultiCategoria, bool MantieniFile, out int idDocumentoRet, out string MsgError)
        {
            // Set first so the out value is -1 on every failing return, including the catch path;
            // only a completed save replaces it with the new document id.
            idDocumentoRet = -1;
            // Captured before the try so the catch block can put the message mode back even when
            // the exception happens before the mode is captured again ahead of the save.
            ClsStrutture.enumMessaggeType originalTipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            try
            {
                // This instance only fills the out argument slot; IndicizzazioneBase hands back
                // the document it prepared, whose business context is reused below.
                GestoreFramework.ClsDocumento clsDocumento = new ClsDocumento(this);
                // IndicizzazioneBase assigns MsgError as an out value; when it returns false,
                // control reaches the final return false with the text it produced.
                if (IndicizzazioneBase(busSalvataggioSDK, true, bArchiviazioneMassiva, out clsDocumento, out MsgError))
                {
                    string strDittaSalvataggio = string.Empty;
                    string serieSalvataggio = string.Empty;
                    bool bTipoProvenienzaPrimaNota = false;
                    bool bTipoProvenienzaAnaFornitori = false;

                    // Only these two provenance kinds change the category lookup; any other
                    // provenance leaves both flags false.
                    if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.PrimaNota)
                    {
                        bTipoProvenienzaPrimaNota = true;
                    }
                    else if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.AnagraficaClienteFornitori)
                    {
                        bTipoProvenienzaAnaFornitori = true;
                    }

                    // The ditta and series outputs are not used further here. An empty list skips
                    // archiving entirely, and the method returns false with MsgError as left by
                    // IndicizzazioneBase.
                    List<int> listaCategorieArchiviazione = clsDocumento.BusSalvataggio.GetCategorieArchiviazione(out strDittaSalvataggio, out serieSalvataggio
                        , bTipoProvenienzaPrimaNota, bTipoProvenienzaAnaFornitori, false, null, bArchiviazioneMassiva,
                        bArchiviazioneBarcodeMultiCategoria);
                    if (listaCategorieArchiviazione.Count > 0)
                    {
                        string strMsgError = string.Empty;
                        ClsDocumento clsRetDocumento = null;
                        // A code of 0 means the first listed category, so a list [12, 7] with code
                        // 0 archives into 12; a nonzero code must be in the list, so code 7
                        // archives into 7 and code 9 returns false without loading or saving the
                        // file.
                        if (codiceCategoria == 0)
                        {
                            clsRetDocumento = ClsDocumento.GetDocumentoById(listaCategorieArchiviazione[0]);
                        }
                        else
                        {
                            if (listaCategorieArchiviazione.Contains(codiceCategoria))
                            {
                                clsRetDocumento = ClsDocumento.GetDocumentoById(codiceCategoria);
                            }
                            else
                            {
                                // The category name is looked up only to build the message.
                                MsgError =
                                    $"Categoria '{ClsCategoria.TrovaNomeCategoria(codiceCategoria)}' non associata al documento di business.";
                                return false;
                            }
                        }
                        // The chosen document takes over the business context prepared by
                        // IndicizzazioneBase, which the attribute mapping on the next step reads.
                        clsRetDocumento.BusSalvataggio = clsDocumento.BusSalvataggio;
                        // On a mapping failure the method returns false; strMsgError is discarded,
                        // so MsgError keeps the text from IndicizzazioneBase.
                        if (!clsRetDocumento.AggiornaAtributiDaMappatura(out strMsgError))
                        {
                            return false;
                        }
                        //Assegna valori secondari dall'esterno
                        if (ListaValoriAttributi != null)
                        {
                            // Keys are field numbers (NumCampo) of the category body; a key with
                            // no matching field is ignored, and a matching field has the mapped
                            // value overwritten by the caller's value.
                            foreach (KeyValuePair<int, string> item in ListaValoriAttributi)
                            {
                                ValoriCorpoDocumento clsValore = clsRetDocumento.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == item.Key);
                                if (clsValore != null) clsValore.Valore = item.Value;
                            }
                        }

                        // The barcode is written only into an empty barcode field, so a value
                        // already set by the mapping or by ListaValoriAttributi is kept.
                        if (barcode != string.Empty)
                        {
                            var CampoBarcode =clsRetDocumento.ValoriCorpo.Find(c=>c.CorpoCat.Nome.Equals("BarcodeNTSP"));
                            if (CampoBarcode != null && CampoBarcode.Valore.Trim() == string.Empty)
                                CampoBarcode.Valore = barcode;
                        }
                        // The content is loaded from PathFile first; the full path and the
                        // download path both point at that same source file, and the stored name
                        // is its file name part.
                        clsRetDocumento.LoadStreamFromfile(PathFile);
                        clsRetDocumento.PathCompletoFile = PathFile;
                        clsRetDocumento.PathCompletoFileDowload = PathFile;
                        string nomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(PathFile);

                        clsRetDocumento.SetNomeFile(nomeFile);
                        clsRetDocumento.MantieniFileOriginale = MantieniFile;

                        // Message boxes are disabled for the save so failures are gathered in the
                        // error list read below instead of shown; the list is cleared first so
                        // only errors from this save are collected.
                        originalTipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
                        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MsgBoxDisabilitato;

                        ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                        // On failure each collected description is appended to MsgError on its own
                        // line, after any text already there; the list is then cleared and the
                        // message mode restored before returning false.
                        if (!clsRetDocumento.SalvaDocumento())
                        {
                            List<ClsErrore> listaMsg = ClsGestioneMessaggi.GetListaMessaggiErrore();
                            if (listaMsg != null)
                            {
                                foreach (ClsErrore msgErrore in listaMsg)
                                {
                                    MsgError = MsgError + msgErrore.Descrizione + Environment.NewLine;
                                }
                            }
                            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                            ClsGestioneMessaggi.TipoMessaggio = originalTipoMessaggio;
                            return false;
                        }

                        // IdDocumento is read with .Value, so this relies on a successful save
                        // having assigned the id.
                        idDocumentoRet = clsRetDocumento.IdDocumento.Value;

                        // Automatic dossier filing is tried only when the category was chosen
                        // implicitly with code 0; an explicit category skips it and the method
                        // still returns true.
                        if (codiceCategoria == 0)
                        {
                            ClsInfoBus clsInfoBusClone = SetBusSalvataggioClone(busSalvataggioSDK);

                            bool bFascicoloAutomatico = false;
                            int idFascicoloAutomatico = -1;
                            string descrizioneFascicoloAutomatico = "";
                            string fascicolazioneParziale = "";

                            // A false result here, or any later check that fails, only skips
                            // filing: the document is already saved and the method still returns
                            // true. The partial filing text is not read afterwards.
                            if (clsInfoBusClone.CheckFascicoloAutomaticoAssociato(out idFascicoloAutomatico, out descrizioneFascicoloAutomatico, out bFascicoloAutomatico, out fascicolazioneParziale))
                            {
                                //Campi associati all'esterno nel BusSalvataggio
                                Dictionary<string, string> campiEsterni = null;
                                // Only the field values of the first entry flagged bPrincipale are
                                // passed on; with no list or no principal entry campiEsterni stays
                                // null.
                                if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                                {
                                    foreach (ClsInfoSalvataggio infoSalvOrigine in busSalvataggioSDK.ListaInfoSalvataggio)
                                    {
                                        if (infoSalvOrigine.bPrincipale)
                                        {
                                            campiEsterni = infoSalvOrigine.ListCampiValore;
                                            break;
                                        }
                                    }
                                }


                                int wmt_CodiceRound = 0;
                                string outAnno = "";
                                string outNumero = "";
                                bool bNoFascicolazioneAutomatica = false;

                                // Decides from the business object keys and the external fields
                                // whether filing can happen and yields the round code; year,
                                // number and the no-filing flag are not read afterwards.
                                if (ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto,
                                    busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro, campiEsterni,
                                    out wmt_CodiceRound, out outAnno, out outNumero, out bNoFascicolazioneAutomatica))
                                {
                                    if (!bFascicoloAutomatico)
                                    {
                                        // Stays empty unless a round code above 0 is given, the
                                        // round exists and its category lock flag is off; then it
                                        // holds the CodiceTp of each category linked to the round,
                                        // passed to the insert as folders for reuse.
                                        List<int> listaCategoriePerRiuso = new List<int>(); 
                                        //Cartelle per riuso
                                        if (wmt_CodiceRound > 0)
                                        {
                                            clsWF_MTesta round = clsWF_MTesta.GetByPk(wmt_CodiceRound);
                                            if (round != null)
                                            {
                                                if (!round.flgBloccoFascCat)
                                                {
                                                    var listMitCat = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(wmt_CodiceRound);

                                                    if (listMitCat != null)
                                                    {
                                                        listaCategoriePerRiuso = listMitCat
                                                            .Select(x => x.CodiceTp)
                                                            .ToList();
                                                    }
                                                }
                                            }
                                        }
                                        // The insert takes a map from category id to document ids;
                                        // here it has exactly one entry, for example category 5
                                        // mapped to [1234] when document 1234 was saved in
                                        // category 5.
                                        Dictionary<int, List<int>> documents=new Dictionary<int, List<int>>();
                                        List<int> documentIds = new List<int>();
                                        documentIds.Add(clsRetDocumento.IdDocumento.Value);
                                        documents.Add(clsRetDocumento.IdCategoria.Value,documentIds);
                                        InsertIntoCorpoFascicolo(idFascicoloAutomatico,
                                            documents,
                                            listaCategoriePerRiuso);
                                    }
                                }
                            }
                        }
                        // The success path also clears collected messages and restores the mode
                        // saved just before the save.
                        ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                        ClsGestioneMessaggi.TipoMessaggio = originalTipoMessaggio;
                        return true;
                    }
                }
                // Reached when IndicizzazioneBase fails or no archiving category is linked.
                return false;
            }
            catch (Exception ex)
            {
                // Restores the captured mode and reports the full text of the inner exception when
                // there is one, otherwise of the exception itself; idDocumentoRet is still -1 only
                // if the failure came before the id was read.
                ClsGestioneMessaggi.TipoMessaggio = originalTipoMessaggio;
                MsgError = ex.InnerException != null ? ex.InnerException.ToString() : ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Ricerca file all'interno del BF
        /// </summary>
        /// <param name="busSalvataggioSDK"> Struttura dati gestore al salvataggio</param>
        /// <param name="CodCategoria">Id Categoria su cui ricercare se vuoto cerca nella principale</param>
        /// <param name="lstFiltri">Coppie chiave valore dove chiave è il codice del campo valore è il valore</param>
        /// <param name="PathFile">Percorso dove verranno restituiti i file</param>
        /// <param name="bTutti">Se true restituisce tutti i file trovati</param>
        /// <param name="bPrimo">Se true restituisce solo il primo file trovato</param>
        /// <param name="bFileZip"> Se true circa nello ZIP se no nella cartella PATH</param>
        /// <param name="ElencoFile">Lista di path di tutti i file trovati(nel caso avessi a disposizione più path).</param>
        /// <param name="MsgError">Descrizione degli eventuali Errori Riscontrati</param>
        /// <returns>Vero con almeno un file trovato altrimenti falso</returns>
        public bool SDKRicerca(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, Dictionary<int, string> lstFiltri, string PathFile, bool bTutti, bool bPrimo, bool bFileZip, out List<string> ElencoFile, out string MsgError)
        {
            // bRet is reassigned on every branch below before it is returned, so its initial true
            // is never the result.
            bool bRet = true;
            MsgError = string.Empty;

            string NomeUtente = busSalvataggioSDK.UtenteBUS;
            string NomeDitta = busSalvataggioSDK.DittaBUS;
            ClsDocumento clsDocumento = new ClsDocumento(this);
            ElencoFile = new List<string>();
            // On a failed login the method returns false with the LOGIN_NOT_VALID description and
            // an empty ElencoFile.
            if (Login(NomeUtente, busSalvataggioSDK.AziendaBus, NomeDitta))
            {
                GestoreFramework.ClsInfoBus clsInfoBus = SetBusSalvataggio(busSalvataggioSDK);
                clsDocumento.BusSalvataggio = clsInfoBus;
                // When the mapping check fails, the else branch replaces any text it set in
                // MsgError with the MAPPATURA_NON_TROVATA description.
                bRet = clsDocumento.ControllaMappatura(clsDocumento.BusSalvataggio, false, out MsgError);
                if (bRet)
                {
                    clsInfoBus.Serie = clsDocumento.BusSalvataggio.Serie;
                    clsInfoBus.Registro = clsDocumento.BusSalvataggio.Registro;
                    clsDocumento.BusSalvataggio = clsInfoBus;

                    //Ricerca codiceCategoria passato
                    Dictionary<int, List<int>> categorieRisult = clsDocumento.BusSalvataggio.GetRicercaDocumenti(false);
                    // Only the entry for CodCategoria is kept, so documents found in other
                    // categories are dropped; if the search has no such key the dictionary stays
                    // empty.
                    Dictionary<int, List<int>> categorieRisultEspanso = new Dictionary<int, List<int>>();
                    foreach (KeyValuePair<int, List<int>> _categoria in categorieRisult)
                    {
                        if (_categoria.Key == CodCategoria)
                        {
                            categorieRisultEspanso.Add(_categoria.Key, _categoria.Value);
                        }
                    }

                    List<ClsFiltroGenerico> clsFiltriGenerici = new List<ClsFiltroGenerico>();
                    // Each filter key is a field number in CodCategoria whose name and type letter
                    // build an equality filter; one unknown key aborts the whole search with an
                    // error naming category and field number. A null lstFiltri throws here, as
                    // this method has no catch.
                    foreach (KeyValuePair<int, string> item in lstFiltri)
                    {
                        ClsStrutturaProspettive clsStrutturaProspettive = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, item.Key);
                        if (clsStrutturaProspettive == null)
                        {
                            MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MANCA_CORPOCAT_ASS_CODCAT_NUMCAMPO, new string[] { CodCategoria.ToString(), item.Key.ToString() });
                            return false;
                        }
                        ClsFiltroGenerico clsFiltroGenerico = new ClsFiltroGenerico();
                        clsFiltroGenerico.NomeFiltro = clsStrutturaProspettive.Nome;
                        clsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera(clsStrutturaProspettive.Tipo);
                        clsFiltroGenerico.Operatore = "=";
                        clsFiltroGenerico.Valore = item.Value;
                        clsFiltriGenerici.Add(clsFiltroGenerico);
                    }


                    // Builds a comma separated list of the document ids found, for example ids 10,
                    // 11 and 14 give "10,11,14"; with no documents it stays empty.
                    string ValoriCategorie = "";

                    foreach (KeyValuePair<int, List<int>> _categoria in categorieRisultEspanso)
                    {
                        // The separator flag resets per category, but at most one category
                        // survives the filter above, so ids are never joined across categories.
                        bool bPrimoRole = true;
                        foreach (int idDoc in _categoria.Value)
                        {
                            if (!bPrimoRole)
                            {
                                ValoriCategorie = ValoriCategorie + ",";
                            }
                            else
                            {
                                bPrimoRole = false;
                            }
                            ValoriCategorie = ValoriCategorie + idDoc;
                        }
                    }

                    // Adds a numeric IdCampo in filter over the ids found, restricting the field
                    // filters to those documents.
                    ClsFiltroGenerico clsFiltroGenericoCodCat = new ClsFiltroGenerico();
                    clsFiltroGenericoCodCat.NomeFiltro = "IdCampo";
                    clsFiltroGenericoCodCat.Tipo = Tipo.GetTipoGenericByLettera("N");
                    clsFiltroGenericoCodCat.Operatore = "in";
                    clsFiltroGenericoCodCat.Valore = ValoriCategorie;
                    clsFiltriGenerici.Add(clsFiltroGenericoCodCat);
                    // bFileZip picks extraction from the zip archive or from the path storage;
                    // both take the same filters and the bTutti and bPrimo options and fill
                    // ElencoFile and MsgError.
                    if (bFileZip)
                    {
                        bRet = ClsDocumento.GetFileByCategoria(ClsFramework.Login, NomeDitta, busSalvataggioSDK.AziendaBus, CodCategoria, clsFiltriGenerici, PathFile, bTutti, bPrimo, out ElencoFile, ref MsgError);
                    }
                    else
                    {
                        //PATH
                        bRet = ClsDocumento.GetFileByCategoriaInPath(ClsFramework.Login, NomeDitta, busSalvataggioSDK.AziendaBus, CodCategoria, clsFiltriGenerici, PathFile, bTutti, bPrimo, out ElencoFile, ref MsgError);
                    }
                }
                else
                {
                    bRet = false;
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MAPPATURA_NON_TROVATA);
                }
            }
            else
            {
                bRet = false;
                MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LOGIN_NOT_VALID);
            }
            return bRet;
        }

        /// <summary>
        /// Effettua il login nel sistema
        /// in caso di nomi utente errati facendolo di nuovo obbliga a reinserire le informazioni
        /// </summary>
        /// <param name="nomeUtenteBusiness"></param>
        /// <param name="aziendaBusiness"></param>
        /// <param name="nomeDittaBusiness"></param>
        /// <returns></returns>
        public bool SDKLogin(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness)
        {
            // Passes false as a fourth argument, unlike the three-argument Login calls made by the
            // other methods here.
            return Login(nomeUtenteBusiness, aziendaBusiness, nomeDittaBusiness,false);
        }
        
        #endregion

        public List<DataRow> DifferenceBetweenDatatable(DataTable dt1, DataTable dt2, string campoConfronto)
        {
            // Returns the rows of dt1 whose campoConfronto value does not occur in that column of
            // dt2, compared with object equality; keys 1, 2, 3 against 2, 3, 4 give only the row
            // with 1. The dt2 key list is rebuilt for each dt1 row, so work grows with the product
            // of both row counts.
            var rows = dt1.AsEnumerable().Where(r => !dt2.AsEnumerable().Select(x => x[campoConfronto]).ToList().Contains(r[campoConfronto])).ToList();

            return rows;
        }

        /// <summary>
        /// VisualizzaFormBF
        /// </summary>
        public void VisualizzaFormBF()
        {

            // Does nothing when no viewer form is open; otherwise restores it to normal size,
            // focuses it and processes pending messages so it repaints at once.
            if (frmVisualizzatoreIntBusiness != null)
            {
                frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                frmVisualizzatoreIntBusiness.Focus();
                frmVisualizzatoreIntBusiness.Refresh();
                Application.DoEvents();
            }
        }
        /// <summary>
        /// Restituisce una lista di tutti i documenti associati ad una commessa
        /// </summary>
        /// <param name="Bus_Utente"></param>
        /// <param name="BUS_Azienda"></param>
        /// <param name="BUS_Ditta"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public DataTable
            SDK_GetListaDocumentiByCommessa(string Bus_Utente, string BUS_Azienda, string BUS_Ditta, int codCommessa,int idcategoria,
                out string Errore)
        {
            Errore = "";
            string errore = "";
            try
            {

                // Stores the current mode in TipoMessaggioCorrente, clears old errors and disables
                // message boxes before logging in; the mode is not put back in this method.
                this.TipoMessaggioCorrente = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MsgBoxDisabilitato;

                if (Login(Bus_Utente, BUS_Azienda, BUS_Ditta))
                {
                    // Errore is filled by the query helper; codCommessa and idcategoria are passed
                    // to it unchanged.
                    return ClsFiltro.GetListaDocumentiByCommessa(BUS_Ditta,BUS_Azienda,codCommessa,idcategoria,out Errore);
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LOGIN_NOT_VALID);
                    return null;
                }
            }
            catch (Exception ex)
            {
                // errore is never changed from empty, so the text starts with the spacing, then
                // the fixed message and the exception message.
                Errore = errore + "     " + "Attenzione non è stato possibile restituire i documenti associati. Err:" +
                         ex.Message;
                return null;
            }
        }
        /// <summary>
        /// Restituisce il contenuto del documento richiesto
        /// </summary>
        /// <param name="Bus_Utente"></param>
        /// <param name="BUS_Azienda"></param>
        /// <param name="BUS_Ditta"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public Stream
            SDK_GetaDocumento(string Bus_Utente, string BUS_Azienda, string BUS_Ditta,int idcategoria, int idDocumento, out string Errore)
        {
            Errore = "";
            string errore = "";
            try
            {

                // Same message-mode handling as the job order lookup: the previous mode goes to
                // TipoMessaggioCorrente and is not restored here.
                this.TipoMessaggioCorrente = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MsgBoxDisabilitato;

                if (Login(Bus_Utente, BUS_Azienda, BUS_Ditta))
                {
                    // The caller gets the document's StreamFile property as is; a missing document
                    // or a failed login gives null together with the error text.
                    GestoreFramework.ClsDocumento clsDocumento = ClsDocumento.GetDocumentoById(idcategoria, idDocumento);
                    if (clsDocumento != null)
                    {
                        return clsDocumento.StreamFile;
                    }
                    else
                    {
                        Errore = "Documento nontrovato.";
                        return null;
                    }
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LOGIN_NOT_VALID);
                    return null;
                }
            }
            catch (Exception ex)
            {
                // Uses the same fixed message as the job order lookup.
                Errore = errore + "     " + "Attenzione non è stato possibile restituire i documenti associati. Err:" +
                         ex.Message;
                return null;
            }
        }
        /// <summary>
        /// Chiusura visualizzatore scaricamento
        /// </summary>
        public void ChiudiFormVisualizzatoreIntBusiness()
        {
            // Setting the field to null after closing lets VisualizzaFormBF and later calls see
            // that no viewer is open.
            if (frmVisualizzatoreIntBusiness != null)
            {
                frmVisualizzatoreIntBusiness.Close();
                frmVisualizzatoreIntBusiness = null;
            }
        }
        /// <summary>
        /// Salvataggio visualizzatore scaricamento
        /// </summary>
        public void SalvaVisualizzatoreIntBusiness()
        {
            // Closes the viewer and clears the field in the same way as
            // ChiudiFormVisualizzatoreIntBusiness.
            if (frmVisualizzatoreIntBusiness != null)
            {
                frmVisualizzatoreIntBusiness.Close();
                frmVisualizzatoreIntBusiness = null;
            }
        }

        public int CountByEm_idmsgest(string em_idmsgest, ref string Error)
        {
            // Error is passed by ref for the callee to fill.
            return clsKeyBusSalvataggio.CountByEm_idmsgest(em_idmsgest, ref Error);
        }

        /// <summary>
        /// restituisce la cartella dove trovare le librerie di chilkat
        /// </summary>
        /// <returns></returns>
        public string PathChilkatBF()
        {
            return UtilityBF.PathChilkat();
        }

        /// <summary>
        /// restituisce True se sono abilitate le personalizzazioni dedicate
        /// </summary>
        /// <returns></returns>
        public bool IsPersonalizzazioneGardenia()
        {
            return Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia();
        }

        /// <summary>
        /// Only marks the instance as disposed the first time it is called; no other work is done,
        /// so the disposing flag does not change behaviour.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposedValue)
            {

                disposedValue = true;
            }
        }

        /// <summary>
        /// Runs Dispose(false) when Dispose() was not called before collection.
        /// </summary>
        ~ClsIntegrazioneSdk()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            Dispose(true);
            // Suppressing finalization after Dispose(true) keeps the finalizer from running for
            // this instance.
            GC.SuppressFinalize(this);
        }


        /// <summary>
        /// Determina se è presente nel DB una tabella il cui nome sia uguale a quello passato
        /// </summary>
        /// <param name="NomeTabella"></param>
        /// <returns>TRUE se la tabella esiste</returns>
        public bool TabellaEsistente(string NomeTabella)
        {
            return ClsSecurity.TabellaEsistente(NomeTabella);
        }

        public static bool ChilkatTest(string path)
        {
            return ClsZip.ChilkatTest(path);
        }

        public bool TrovaCodInternaOggetto(string codOggettoGestionale, string tipoOggettoGestionale, ref GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection coll_CodInterna)
        {
            // Returns true after the lookup, so callers must inspect the collection to learn
            // whether anything was found.
            coll_CodInterna = GestoreFramework.ClsBus_CodificaInternaOggetti.GetByPk(codOggettoGestionale, tipoOggettoGestionale);
            return true;
        }
        public bool TrovaCodInternaOggettoByTipologiaOggetto(string tipoOggettoGestionale, ref GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection coll_CodInterna)
        {
            // Returns true after the lookup in the same way; the collection holds the result.
            coll_CodInterna = GestoreFramework.ClsBus_CodificaInternaOggetti.GetByTipologiaOggetto(tipoOggettoGestionale);
            return true;
        }
        public bool CosruisciStringaPerBarcode_Cs_Contratti(int numero,ref string stringaPerBarcode, ref string strErrori)
        {
            // Each barcode string builder in this group forwards its keys to the matching
            // ClsBarcodeUtility method, which fills stringaPerBarcode or strErrori; the bool
            // result is that method's.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Cs_Contratti(numero,ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_Ordini(string tipork, int anno,string serie, int numero, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Ordini(tipork, anno, serie, numero, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_DocMag(string tipork, int anno, string serie, int numero, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_DocMag(tipork, anno, serie, numero, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_PrimaNota(DateTime data, int numero, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_PrimaNota(data, numero, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_Commesse(int commessa, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Commesse(commessa, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_Agenti(int agente, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Agenti(agente, ref stringaPerBarcode, ref strErrori);
        }
        public bool CosruisciStringaPerBarcode_Centri(int codCentro, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Centri(codCentro, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_CRM_Offerte(string tipork, int anno,string serie, int numero, int versione, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Offerte(tipork,anno,serie,numero,versione, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_CRM_Leads(int lead, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Leads(lead, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_CRM_Opportunita(int codOpportunita, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Opportunita(codOpportunita, ref stringaPerBarcode, ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_CRM_Attivita(int codAttivita, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Attivita(codAttivita, ref stringaPerBarcode, ref strErrori);
        }
        public bool CosruisciStringaPerBarcode_Generica( ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Generica(ref stringaPerBarcode,ref strErrori);
        }

        public bool ScriviUnicoFile(string utente, string ditta)
        {
            string EM_PARVAL = "";

            // Returns true only when the SUDDIVIDI_QUERY_PER_BARCODE_BF parameter exists for ditta
            // and user and, trimmed and upper-cased, is S or SI; " si " gives true, while "N" or a
            // missing parameter gives false.
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.SUDDIVIDI_QUERY_PER_BARCODE_BF, ditta, utente,
                out EM_PARVAL))
            {
                if (EM_PARVAL.Trim().ToUpper() == "S" || EM_PARVAL.Trim().ToUpper() == "SI")
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
            {
                return false;
            }
        }

        public bool GetCartellePerBarcodeUtente(string utente, string ditta, ref string cartellaBase, ref bool bCartellaBaseDaRegistroBF,
                                                    ref string cartellaSpezzamento, ref bool bCartellaSpezzamentoDaRegistroBF)
        {
            // Both flags start false, so a flag is true only when its folder came from a
            // parameter.
            bCartellaBaseDaRegistroBF = false;
            bCartellaSpezzamentoDaRegistroBF = false;
            bool bRetU = false;
            string EM_PARVAL = "";
            EM_PARVAL = "";

            // Each folder parameter found overwrites the ref value and marks bRetU, so a parameter
            // always takes precedence over the user record read below.
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PATH_BARCODE_CARTELLA_INPUT_SPEZZAMENTO_BF, ditta, utente,
                out EM_PARVAL))
            {
                cartellaSpezzamento = EM_PARVAL;
                bCartellaSpezzamentoDaRegistroBF = true;
                bRetU = true;
            }


            EM_PARVAL = "";
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PATH_BARCODE_CARTELLA_INPUT_BF, ditta, utente,
                out EM_PARVAL))
            {
                cartellaBase = EM_PARVAL;
                bCartellaBaseDaRegistroBF = true;
                bRetU = true;
            }

            ClsUtenti clsUtenti = new ClsUtenti();
            // When the user cannot be read, the result is true only if at least one parameter was
            // found.
            if (!clsUtenti.GetUtente(utente, out clsUtenti))
            {
                return bRetU;
            }
            // Only folders still empty take the user record's value; a folder set by a parameter
            // or passed in non-empty by the caller is kept. With a base parameter and no split
            // parameter, the split folder comes from the user record and the method returns true.
            if (clsUtenti != null)
            {
                if (string.IsNullOrEmpty(cartellaBase))
                {
                    cartellaBase = clsUtenti.Barcode_CartellaBase;
                }
                if (string.IsNullOrEmpty(cartellaSpezzamento))
                {
                    cartellaSpezzamento = clsUtenti.Barcode_CartellaInputSpezzamento;
                }
            }
            return true;
        }

        public bool GetDestinatariEmailProblemiArchBarcode(string utente, string ditta, out string destinatari)
        {
            destinatari = "";
            string EM_PARVAL = "";

                // Returns true whether or not the parameter exists, leaving destinatari empty when
                // it is missing, so callers must test the string rather than the result.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PARAMETRO_BARCODE_DESTINATARI_EMAIL_PROBLEMI, ditta, utente,
                out EM_PARVAL))
            {
                destinatari = EM_PARVAL;
                return true;
            }
                return true;
        }

        public bool AssociaCartellePerBarcodeAUtente(string utenteInteressato, bool bPerUtente, bool bPerUtenteDitta, string ditta, string cartellaBase, string cartellaSpezzamento)
        {
            ClsUtenti clsUtenti = new ClsUtenti();
            return clsUtenti.AssociaCartellePerBarcodeAUtente(utenteInteressato, bPerUtente, bPerUtenteDitta, ditta, cartellaBase, cartellaSpezzamento);
        }
        
        public static bool GetDataEstesa(ref string dataEstesa,ref string msgErrore)
        {
            try
            {
                // Builds day/month/year, two spaces, then hour:minute:second, with each part
                // unpadded so single-digit values appear as one digit.
                dataEstesa = DateTime.Now.Day + "/" + DateTime.Now.Month + "/" + DateTime.Now.Year +
                                 "  " + DateTime.Now.Hour + ":" + DateTime.Now.Minute + ":" + DateTime.Now.Second;
                // Returns false once the string is built, and true with the exception text in
                // msgErrore if building it throws.
                return false;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return true;
            }
        }

        public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, bool creaFile, ref string msgErrore)
        {
            return GestoreFiles.ClsGestoreFiles.ScriviFile(cartella, nomeFile, text, bApriFile, creaFile, ref msgErrore);
        }
        public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, ref string msgErrore)
        {
            return GestoreFiles.ClsGestoreFiles.ScriviFile(cartella, nomeFile, text, bApriFile, ref msgErrore);
        }

        public static string GetDataSistemaFormattata()
        {
            return GestoreFramework.ClsFramework.GetDataSistemaFormattata();
        }

        public static string PathApplicazione
        {
            get
            {
                return GestoreFramework.ClsFramework.PathApplicazione;
            }
        }

        public static string GetCartellaLog
        {
            get
            {
                return GestoreFramework.ClsFramework.GetCartellaLog;
            }
        }

        public bool GetPercentualeTolleranzaBarcode(ref double percTolleranza, ref string strErrori)
        {
            return ClsBarcodeUtility.GetPercentualeTolleranza(ref percTolleranza, ref strErrori);
        }

        public bool GetNumeroMassimoPagine(ref short numeroMaxPagine, ref string strErrori)
        {
            return ClsBarcodeUtility.GetNumeroMassimoPagine(ref numeroMaxPagine, ref strErrori);
        }

        public bool IsFileInUso(string fileName)
        {
            return GestoreFiles.ClsGestoreFiles.IsFileInUso(fileName);
        }

        public bool CopiaFileNoMsgVideo(string file, string pathDestinazione, ref string msgErrore)
        {
            return GestoreFiles.ClsGestoreFiles.CopiaFileNoMsgVideo(file, pathDestinazione, ref msgErrore);
        }

        public bool SpostaFile(string file, string cartellaDestinazione, ref string msgErrore)
        {
            return GestoreFiles.ClsGestoreFiles.SpostaFile(file, cartellaDestinazione, ref msgErrore);
        }

        public bool SpostaFile(string file, string cartellaDest, bool eliminaDest, ref string msgErrore)
        {
            if (eliminaDest)
            {
                // With eliminaDest, a file of the same name in the destination is deleted before
                // the move; the delete's bool result is not checked and both calls share
                // msgErrore.
                CancellaFile(System.IO.Path.Combine(cartellaDest, System.IO.Path.GetFileName(file)), ref msgErrore);
            }
            return GestoreFiles.ClsGestoreFiles.SpostaFile(file, cartellaDest, ref msgErrore);
        }
        public static string GetIntestazioneBarcodeVELTADEX
        {
            get { return "NTSP"; }
        }

        public bool CancellaFile(string file, ref string msgErrore)
        {
            return GestoreFiles.ClsGestoreFiles.CancellaFile(file, ref msgErrore);
        }

        public bool GetCodiceOggettoGestionaleDatoCodiceBarcode(string codiceBarcode, ref string codiceOggettoBus, ref bool bTrovato)
        {
            ClsBarcodeUtility clsBarcodeUtility = new ClsBarcodeUtility();
            return clsBarcodeUtility.GetCodiceOggettoGestionaleDatoCodiceBarcode(codiceBarcode, ref codiceOggettoBus, ref bTrovato);
        }

        public bool SDK_BAR_TipologiaOggettoAnagrafeClientiFornitori(string codditt, int conto, ref string tipoOggetto, ref string msgErrore)
        {
            ClsAnagra clsAnagra = new ClsAnagra();
            return clsAnagra.TipologiaOggettoAnagrafeClientiFornitori(codditt, conto, ref tipoOggetto, ref msgErrore);
        }


        public bool SDK_BAR_TipologiaOggettoPrimaNota(string codditt, DateTime dataReg, int numReg, ref string tipoOggetto, ref string msgErrore)
        {
            ClsPrinot clsPrinot = new ClsPrinot();
            return clsPrinot.TipologiaOggettoPrimaNota(codditt, dataReg, numReg, ref tipoOggetto, ref msgErrore);
        }

        public bool SDK_BAR_DocMag_RiferimentiPN(string codditt, string tipork, int anno, string serie, int numero, ref int numeroReg, ref DateTime dataReg, ref string msgErrore)
        {
            ClsTestmag clsTestmag = new ClsTestmag();
            // The callee takes out parameters while this wrapper exposes ref ones, so the caller's
            // incoming values are always overwritten.
            return clsTestmag.DocMag_RiferimentiPN(codditt, tipork, anno, serie, numero, out numeroReg, out dataReg, out msgErrore);
        }

        public bool SDK_BAR_DocMag_DistinctArticoli(bool IsFatturaDifferita, string codditt, string tipork, int anno, string serie, int numero, out DataTable dtArticoli, ref string msgErrore)
        {
            // Initial values only satisfy definite assignment; both branches overwrite dtArticoli
            // and msgErrore through their out parameters.
            dtArticoli = new DataTable();
            msgErrore = string.Empty;
            // IsFatturaDifferita picks the source of the distinct articles: ClsMovmag for deferred
            // invoices, ClsTestmag otherwise, with the same document keys.
            if(IsFatturaDifferita)
            {
                ClsMovmag clsMovMag = new ClsMovmag();
                return clsMovMag.DocMag_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out msgErrore);
            }
            else
            {
                ClsTestmag clsTestmag = new ClsTestmag();
                return clsTestmag.DocMag_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out msgErrore);
            }
        }

        public bool SDK_BAR_DocMag_ClienteFornitore(string codditt, string tipork, int anno, string serie, int numero, bool bNotePrelievo, out int conto, out string msgErrore)
        {
            ClsTestmag clsTestmag = new ClsTestmag();
            // bNotePrelievo is forwarded to the lookup, which fills conto and msgErrore.
            return clsTestmag.DocMag_ClienteFornitore(codditt, tipork, anno, serie, numero,bNotePrelievo, out conto, out msgErrore);
        }

        public bool SDK_BAR_DocMag_Destinazione(string codditt, string tipork, int anno, string serie, int numero, bool bNotePrelievo, out int codDest, out string msgErrore)
        {
            ClsTestmag clsTestmag = new ClsTestmag();
            // bNotePrelievo is forwarded in the same way; codDest and msgErrore are filled by the
            // lookup.
            return clsTestmag.DocMag_Destinazione(codditt, tipork, anno, serie, numero,bNotePrelievo, out codDest, out msgErrore);
        }

    }
}
