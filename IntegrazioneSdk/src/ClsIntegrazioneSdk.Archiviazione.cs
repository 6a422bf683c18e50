/*
 * Exposes SDK entry points that archive, index, remap and protocol-query documents described by a
 * ClsBusSalvataggio payload, and that open or close two WinForms windows. Most entry points first
 * build a ClsDocumento whose BusSalvataggio carries the mapping, either through Login,
 * SetBusSalvataggio and ControllaMappatura or through IndicizzazioneBase. They then load target
 * documents with ClsDocumento.GetDocumentoById, put the bus on them, refresh attributes with
 * AggiornaAtributiDaMappatura and call SalvaDocumento. Several methods switch the shared static
 * ClsGestioneMessaggi.TipoMessaggio to SDK and clear its error list around work that may log
 * errors, then restore the previous type and clear the list again. The viewer and workflow console
 * forms live in fields that their close handlers dispose and reset to null.
 */
using System;
using System.Collections.Generic;
using Utility;
using TelerikWinFormGriglie;
using GestoreMessaggi;
using GestoreFramework;
using System.Windows.Forms;
using System.Linq;
using GestoreFiles;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk
        : IDisposable
    {
        #region SDKAggiornaDati
        /// <summary>
        /// Reapplies an incoming bus to every stored document found by its search, keeping only
        /// each document's active version. The message type is switched to SDK for the whole call,
        /// and every exit path restores the saved type and empties the error list. Processing stops
        /// at the first document that fails, and documents already saved earlier in the loop are
        /// left as they are.
        /// </summary>
        public bool SDKAggiornaDati(ClsBusSalvataggio busSalvataggioSDK, bool bAggiornaMappatura, out string MsgError)
        {
            // The previous message type is kept so each return path can put it back, because the
            // setting is shared through a static member.
            ClsStrutture.enumMessaggeType TipoMessaggioOld = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            bool ret = true;
            MsgError = string.Empty;
            string nomeUtenteApplicativo = busSalvataggioSDK.UtenteBUS;
            string nomeDittaApplicativa = busSalvataggioSDK.DittaBUS;
            ClsDocumento doc = new ClsDocumento(this);

            // The user and company come from the bus itself. A failed login leaves MsgError empty
            // and ends in the final return false.
            if (this.Login(nomeUtenteApplicativo, busSalvataggioSDK.AziendaBus, nomeDittaApplicativa))
            {
                ClsInfoBus busSalvataggioAgg = SetBusSalvataggio(busSalvataggioSDK);

                ClsInfoBus copiaBusSalvataggio = busSalvataggioAgg;

                doc.BusSalvataggio = busSalvataggioAgg;
                // The two false flags select the four-argument ControllaMappatura overload. On
                // failure, MsgError carries its text out through the else branch below.
                ret = doc.ControllaMappatura(doc.BusSalvataggio, false, false, out MsgError);

                if (ret)
                {
                    // The Serie and Registro resolved during the mapping check are carried onto
                    // the bus that is then given to every found document.
                    busSalvataggioAgg.Serie = doc.BusSalvataggio.Serie;
                    busSalvataggioAgg.Registro = doc.BusSalvataggio.Registro;
                    doc.BusSalvataggio = busSalvataggioAgg;

                    // The list of save entries is rebuilt by InserisciCampiDaPrincipale before the
                    // search, so the search and the later saves both see the rebuilt list.
                    doc.BusSalvataggio.ListaInfoSalvataggio = this.InserisciCampiDaPrincipale(busSalvataggioAgg.ListaInfoSalvataggio);
                    
                    // GetVersioneAttiva narrows the search result, keyed by category code, each
                    // with a list of document ids, to active versions before the loop touches any
                    // document.
                    Dictionary<int, List<int>> elencoCategoriaDocumenti = ClsDocumento.GetVersioneAttiva(doc.BusSalvataggio.GetRicercaDocumenti(true));
                    foreach (KeyValuePair<int, List<int>> item in elencoCategoriaDocumenti)
                    {
                        foreach (int iddoc in item.Value)
                        {
                            ClsInfoBus copiaBusSalvataggio2 = copiaBusSalvataggio;
                            ClsDocumento docToModify = ClsDocumento.GetDocumentoById(item.Key, iddoc, false);

                            // Each document's stored Provenienza is written onto the bus before
                            // the bus replaces the document's own, so the document keeps the
                            // origin it already had.
                            copiaBusSalvataggio2.Provenienza = docToModify.BusSalvataggio.Provenienza;
                            docToModify.BusSalvataggio = copiaBusSalvataggio2;
                            doc.MantieniFileOriginale = true; //Non permetto l'update del file.
                            // With bAggiornaMappatura set, TipoOggetto, Serie and Registro are
                            // taken from the incoming payload, attributes are recomputed and the
                            // whole document is saved. Otherwise only the bus is persisted through
                            // salva, using the document's id and category, and attributes are not
                            // recomputed.
                            if (bAggiornaMappatura)
                            {
                                docToModify.BusSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
                                docToModify.BusSalvataggio.Serie = busSalvataggioSDK.Serie;
                                docToModify.BusSalvataggio.Registro = busSalvataggioSDK.Registro;

                                // This MsgError replaces the one left by ControllaMappatura, so
                                // the caller sees the reason for this document's failure.
                                if (!docToModify.AggiornaAtributiDaMappatura(out MsgError))
                                {
                                    ResetMessaggio(TipoMessaggioOld);
                                    return false;
                                }

                                // A failed save returns false with no text added to MsgError, and
                                // ResetMessaggio empties the error list that SalvaDocumento may
                                // have filled.
                                if (!docToModify.SalvaDocumento())
                                {
                                    ResetMessaggio(TipoMessaggioOld);
                                    return false;
                                }
                            }
                            else
                            {
                                if (!docToModify.BusSalvataggio.salva(docToModify.IdDocumento.Value, docToModify.IdCategoria.Value, out MsgError))
                                {
                                    ResetMessaggio(TipoMessaggioOld);
                                    return false;
                                }
                            }
                        }
                    }
                    // Success path. The error list is emptied so messages logged while saving do
                    // not outlive the call.
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
                    return true;
                }
                else
                {
                    // Mapping check failed. MsgError keeps the text produced by
                    // ControllaMappatura.
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
                    return false;
                }
            }
            else
            {
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
                ret = false;
            }
            // Reached only after a failed login, because both branches inside the login block
            // return earlier.
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
            return ret;
        }
        /// <summary>
        /// Restores the given message type and empties the shared error list. Early-return paths in
        /// SDKAggiornaDati use it so that they leave the static state as it was on entry.
        /// </summary>
        private static void ResetMessaggio(ClsStrutture.enumMessaggeType TipoMessaggioOld)
        {
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
        }
        #endregion

        #region SDKArchiviaDocumentoInCategoria
        /// <summary>
        /// Fills the category's document 0 from a name-to-value map, attaches the file and saves
        /// it. idDoc is read back from IdDocumento afterwards, so it is set only when
        /// SalvaDocumento succeeds and stays -1 otherwise.
        /// </summary>
        public bool SDKArchiviaDocumentoInCategoria(int codCagoria, Dictionary<string, object> elencoAtributi, string PathFile, bool MantieniFile, out int idDoc, out string MsgError)
        {
            idDoc = -1;
            MsgError = string.Empty;
            try
            {
                ClsDocumento doc = ClsDocumento.GetDocumentoById(codCagoria, 0, false);
                doc.MantieniFileOriginale = MantieniFile;
                // Every key is compared with every body field's CorpoCat.Nome using case-sensitive
                // string equality. Keys with no match are ignored. For example, {"Numero": 15}
                // sets Valore "15" on the field named Numero. A null value throws on ToString, and
                // the catch turns that into false with the exception message.
                foreach (KeyValuePair<string, object> item in elencoAtributi)
                {
                    for (int i = 0; i < doc.ValoriCorpo.Count; i++)
                    {
                        if (item.Key == doc.ValoriCorpo[i].CorpoCat.Nome)
                            doc.ValoriCorpo[i].Valore = item.Value.ToString();
                    }
                }

                //Assegno il file al documento
                doc.LoadStreamFromfile(PathFile, false);
                // Both the full path and the download path point to the source file.
                doc.PathCompletoFile = PathFile;
                doc.PathCompletoFileDowload = PathFile;
                //recupero il nome del file
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                //assegno nome e tipo
                doc.SetNomeFile(nomeFile);

                // A failed save returns false with MsgError still empty and idDoc still -1.
                if (!doc.SalvaDocumento())
                {
                    return false;
                }
                idDoc = doc.IdDocumento.Value;
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions from loading the file or saving are reported as their message only.
                MsgError = ex.Message;
                return false;
            }
        }
        #endregion

        #region SDKArchiviazioneDifferita
        /// <summary>
        /// Without bAppend the stored document's bus is replaced entirely.
        /// </summary>
        public bool SDKArchiviazioneDifferita(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, int codDocumento, out string MsgError)
        {
            return this.SDKArchiviazioneDifferita(busSalvataggioSDK, CodCategoria, codDocumento, false, out MsgError);
        }

        /// <summary>
        /// Updates an already archived document, identified by category and id, from a later
        /// payload. IndicizzazioneBase runs with both of its flags false. On any later failure,
        /// MsgError holds only what IndicizzazioneBase set, because the error text from the
        /// attribute update goes into a local variable that is not passed back.
        /// </summary>
        public bool SDKArchiviazioneDifferita(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, int codDocumento, bool bAppend, out string MsgError)
        {
            ClsDocumento doc;
            if (IndicizzazioneBase(busSalvataggioSDK, out doc, out MsgError))
            {
                //Carico la testata visibile relativa alla categoria di provenienza
                string strErrori = string.Empty;
                ClsDocumento docToModify = ClsDocumento.GetDocumentoById(CodCategoria, codDocumento, false);
                // Append mode applies only when the stored document already has save entries. It
                // adds only the last entry of the incoming list and copies five header fields from
                // the raw payload. An empty incoming list makes the index -1 and throws, and this
                // method has no catch, so the exception reaches the caller.
                if (bAppend && docToModify.BusSalvataggio.ListaInfoSalvataggio.Count > 0)
                {
                    docToModify.BusSalvataggio.ListaInfoSalvataggio.Add(busSalvataggioSDK.ListaInfoSalvataggio[busSalvataggioSDK.ListaInfoSalvataggio.Count - 1]);
                    docToModify.BusSalvataggio.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
                    docToModify.BusSalvataggio.DittaBUS = busSalvataggioSDK.DittaBUS;
                    docToModify.BusSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
                    docToModify.BusSalvataggio.UtenteBUS = busSalvataggioSDK.UtenteBUS;
                    docToModify.BusSalvataggio.Registro = busSalvataggioSDK.Registro;
                }
                else
                {
                    // Otherwise the document takes the whole bus that IndicizzazioneBase built,
                    // including all of its save entries.
                    docToModify.BusSalvataggio = doc.BusSalvataggio;
                }

                // Attributes are recomputed from the new bus before saving, so the stored values
                // follow the latest mapping.
                if (!docToModify.AggiornaAtributiDaMappatura(out strErrori))
                {
                    return false;
                }
                if (!docToModify.SalvaDocumento())
                {
                    return false;
                }
                return true;
            }
            return false;
        }
        #endregion

        #region SDKIndicizzazioneAutomatica

        /// <summary>
        /// Category 0 tells the full overload to use the first category the mapping returns.
        /// </summary>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, out string MsgError)
        {
            return this.SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, 0, out MsgError);
        }

        /// <summary>
        /// The id of the created document is discarded by this overload.
        /// </summary>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, out string MsgError)
        {
            int idDocumentoRet = -1;

            return this.SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, out idDocumentoRet, out MsgError);
        }

        /// <summary>
        /// Passes false for the FE attribute refresh.
        /// </summary>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, out int idDocumentoRet, out string MsgError)
        {
            return this.SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, false, out idDocumentoRet, out MsgError);
        }

        //Modifica su indicizzazione automatica, nel caso in cui il documento sia fe nella categoria viene eseguito nuovamente
        //l'aggiornamento degli attributi FE per valorizzare correttamente i nuovi attributi FEx calcolati
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, bool bEseguiAggiornaAttributiFeXml, out int idDocumentoRet, out string MsgError)
        {
            // Archives a file into a category resolved from the payload's mapping and returns the
            // new document's id. When no category was requested, it also tries automatic filing
            // into a folder. Exceptions are returned as text instead of being thrown.
            idDocumentoRet = -1;
            try
            {
                ClsDocumento doc;
                // The first true asks IndicizzazioneBase to show the missing-mapping message, and
                // bArchiviazioneMassiva is passed through.
                if (this.IndicizzazioneBase(busSalvataggioSDK, true, bArchiviazioneMassiva, out doc, out MsgError))
                {
                    
                    //Ottengo la categorie associate
                    string nessunaCategoriaTrovata = string.Empty;
                    string nessunaCategoriaDaMappare = string.Empty;
                    bool bFatturazioneElettronicaAttiva = false;
                    bool bConservazioneExtDocs = false;
                    // These two flags, chosen from the payload's Provenienza, are passed to
                    // GetCategorieArchiviazione along with bArchiviazioneMassiva.
                    if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.Web_Services_FE)
                    {
                        //non mi importa se ci sono categorie mappate automaticamente
                        bFatturazioneElettronicaAttiva = true;
                    }
                    else if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.Conservazione_StorageExt)
                    {
                        //non mi importa se ci sono categorie mappate automaticamente
                        bConservazioneExtDocs = true;
                    }

                    List<int> codiciCategoriegestite = doc.BusSalvataggio.GetCategorieArchiviazione(out nessunaCategoriaTrovata, out nessunaCategoriaDaMappare, bFatturazioneElettronicaAttiva, bConservazioneExtDocs, false, bArchiviazioneMassiva);

                    // With no category returned, control reaches the final return false, and
                    // MsgError holds only what IndicizzazioneBase set.
                    if (codiciCategoriegestite.Count > 0)
                    {
                        string MsgErr = string.Empty;
                        ClsDocumento doc2add = null;
                        // Category choice: 0 takes the first returned category, and an explicit
                        // code must be in the returned list. For example, with returned [12, 30],
                        // asking for 30 loads category 30, while asking for 45 fails with error
                        // 798 naming category 45.
                        if (codiceCategoria == 0)
                        {
                            doc2add = ClsDocumento.GetDocumentoById(codiciCategoriegestite[0], 0, false);
                        }
                        else if (codiciCategoriegestite.Contains(codiceCategoria))
                        {
                            doc2add = ClsDocumento.GetDocumentoById(codiceCategoria, 0, false);
                        }
                        else
                        {
                            MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore._798_, ClsCategoria.TrovaNomeCategoria(codiceCategoria));
                            return false;
                        }

                        // FE attributes are read from the file into the new document before the
                        // bus is assigned and the mapping is applied. The values handed back
                        // through the ref parameters are not used here.
                        if (bEseguiAggiornaAttributiFeXml)
                        {
                            DateTime dtFattura = new DateTime();
                            string sTipoDocEle = null, sNumeroDocEle = null, sP_Iva = null, sCF_Forn = null, sTipoCliFor = null, sCodiceClienteFornitore = null;
                            doc2add.ValorizzaAttributiFEdaFile("", PathFile, false, ref dtFattura, ref sTipoDocEle, ref sNumeroDocEle, 
                                ref sP_Iva, ref sCF_Forn, ref sTipoCliFor, ref sCodiceClienteFornitore);
                        }

                        doc2add.BusSalvataggio = doc.BusSalvataggio;

                        // On failure MsgErr is not copied to MsgError, so the caller gets only
                        // earlier text.
                        if (!doc2add.AggiornaAtributiDaMappatura(out MsgErr))
                        {
                            return false;
                        }
                        
                        // Carico il file e il nome
                        doc2add.LoadStreamFromfile(PathFile, false);
                        doc2add.PathCompletoFile = PathFile;
                        doc2add.PathCompletoFileDowload = PathFile;
                        string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                        doc2add.SetNomeFile(nomeFile);
                        // Unlike the category-based archive, this path always passes false to
                        // MantieniFileOriginale.
                        doc2add.MantieniFileOriginale = false;
 
                        // The SDK message type is set only around the save, so that errors
                        // SalvaDocumento logs can be read back from the shared list.
                        ClsStrutture.enumMessaggeType TipoMessaggioOld = ClsGestioneMessaggi.TipoMessaggio;
                        
                        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
                        ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                        if (!doc2add.SalvaDocumento())
                        {
                            // Each logged error description is appended to MsgError followed by a
                            // newline, after any text already there.
                            List<ClsErrore> ListaErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
                            if (ListaErrori != null)
                            {
                                foreach (ClsErrore errore in ListaErrori)
                                {
                                    MsgError = MsgError + errore.Descrizione + Environment.NewLine;
                                }
                            }

                            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                            ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;

                            return false;
                        }

                        // The id is assigned by SalvaDocumento and is available only after a
                        // successful save.
                        idDocumentoRet = doc2add.IdDocumento.Value;

                        // Automatic filing into a folder runs only when the caller let the mapping
                        // choose the category.
                        if (codiceCategoria == 0)
                        {
                            ClsInfoBus copiaBusSalvataggio = SetBusSalvataggioClone(busSalvataggioSDK);
                                bool bFascicoloAssociatoManutperm = false;
                                int idFascTesta = -1;
                                string sTipoProtocollo = "";
                                string sCodiceArchivista = "";

                                // The folder head id found here, idFascTesta, is where the
                                // document is later inserted. The other outputs decide whether
                                // automatic filing goes ahead.
                                if (copiaBusSalvataggio.CheckFascicoloAutomaticoAssociato(out idFascTesta, out sTipoProtocollo, out bFascicoloAssociatoManutperm, out sCodiceArchivista))
                                {
                                    // Takes the field values of the first save entry marked
                                    // bPrincipale. If there is none, or the list is null, null is
                                    // passed on.
                                    Dictionary<string, string> listaCampiValore = null;
                                    if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                                    {
                                        foreach (ClsInfoSalvataggio item in busSalvataggioSDK.ListaInfoSalvataggio)
                                        {
                                            if (item.bPrincipale)
                                            {
                                                listaCampiValore = item.ListCampiValore;
                                                break;
                                            }
                                        }
                                    }
                                    
                                    int codFascMapp = 0;
                                    string Note = "", codArchivistaMapp = "";
                                    bool bBloccoFasc = false;
                                    // Filing needs FascicolazioneAutomaticaPossibile to succeed
                                    // and the flag returned by the check above to be false.
                                    if (ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus,
                                        busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie,
                                        busSalvataggioSDK.Registro, listaCampiValore, out codFascMapp, out Note, out codArchivistaMapp, out bBloccoFasc) && !bFascicoloAssociatoManutperm)
                                    {
                                        List<int> listaArchiviaFasc = new List<int>();
                                        // When the mapping names a folder template that is not
                                        // blocked, that template's category codes become the list
                                        // handed to InsertIntoCorpoFascicolo. Otherwise an empty
                                        // list is passed.
                                        if (codFascMapp > 0) {
                                            clsWF_MTesta wfTesta = clsWF_MTesta.GetByPk(codFascMapp);
                                            if (wfTesta != null && !wfTesta.flgBloccoFascCat) 
                                            { 
                                                clsWF_MTesta_Categorie_Collection colErrori = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(codFascMapp);
                                                if (colErrori != null)
                                                    listaArchiviaFasc = colErrori.Select(x => x.CodiceTp).ToList();
                                            }
                                        }

                                        // A single-entry map, from the new document's category to
                                        // a list holding its id, is the shape
                                        // InsertIntoCorpoFascicolo takes.
                                        Dictionary<int, List<int>> dictCatDoc = new Dictionary<int, List<int>>();
                                        List<int> lstIddoc = new List<int>();
                                        lstIddoc.Add(doc2add.IdDocumento.Value);
                                        dictCatDoc.Add(doc2add.IdCategoria.Value, lstIddoc);

                                        InsertIntoCorpoFascicolo(idFascTesta, dictCatDoc, listaArchiviaFasc);
                                    }
                                }

                        }
                        
                        // Restores the message type saved before the save and clears the errors
                        // gathered during it.
                        ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                        ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;

                        return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                // The inner exception's full text is preferred, because it usually names the
                // underlying cause.
                MsgError = ex.InnerException != null ? ex.InnerException.ToString() : ex.ToString();
                return false;
            }
        }

        #endregion

        #region SDKMappatura
        /// <summary>
        /// Reapplies the incoming bus to every document its search finds. Unlike SDKAggiornaDati,
        /// it does not filter to active versions, always recomputes attributes, and leaves the
        /// message type alone. A failed login returns false with MsgError empty.
        /// </summary>
        public bool SDKMappatura(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            MsgError = string.Empty;
            string nomeUtenteApplicativo = busSalvataggioSDK.UtenteBUS;
            string nomeDittaApplicativa = busSalvataggioSDK.DittaBUS;
            ClsDocumento doc = new ClsDocumento(this);
            if (this.Login(nomeUtenteApplicativo, busSalvataggioSDK.AziendaBus, nomeDittaApplicativa))
            {
                ClsInfoBus busSalvataggioAgg = SetBusSalvataggio(busSalvataggioSDK);
                ClsInfoBus copiaBusSalvataggio = busSalvataggioAgg;
                doc.BusSalvataggio = busSalvataggioAgg;
                // This uses the three-argument ControllaMappatura overload with true. Its error
                // text is replaced by error 800 in the else branch.
                if (doc.ControllaMappatura(doc.BusSalvataggio, true, out MsgError))
                {
                    busSalvataggioAgg.Serie = doc.BusSalvataggio.Serie;
                    busSalvataggioAgg.Registro = doc.BusSalvataggio.Registro;
                    doc.BusSalvataggio = busSalvataggioAgg;

                    doc.BusSalvataggio.ListaInfoSalvataggio = this.InserisciCampiDaPrincipale(busSalvataggioAgg.ListaInfoSalvataggio);
                    
                    // Every document found is updated, including those that are not the active
                    // version.
                    Dictionary<int, List<int>> elencoCategoriaDocumenti = doc.BusSalvataggio.GetRicercaDocumenti(true);
                    foreach (KeyValuePair<int, List<int>> item in elencoCategoriaDocumenti)
                    {
                        foreach (int iddoc in item.Value)
                        {
                            ClsInfoBus copiaBusSalvataggio2 = copiaBusSalvataggio;
                            ClsDocumento docToModify = ClsDocumento.GetDocumentoById(item.Key, iddoc, false);
                            docToModify.BusSalvataggio = copiaBusSalvataggio2;

                            // MsgError carries the attribute-update text. Documents already saved
                            // in earlier iterations stay saved.
                            if (!docToModify.AggiornaAtributiDaMappatura(out MsgError))
                            {
                                return false;
                            }

                            if (!docToModify.SalvaDocumento())
                            {
                                MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore._799_);
                                return false;
                            }
                        }
                    }
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore._800_);
                    return false;
                }
            }
            else
            {
                return false;
            }

            // Also returned when the search finds no documents.
            return true;
        }
        #endregion

        #region SDKChiudiForm
        /// <summary>
        /// funzione pubblica utilizzata per chiudere la form dall'esterno.
        /// </summary>
        public bool SDK_ChiudiForm()
        {
            try
            {
                if (frmVisualizzatoreIntBusiness != null)
                {
                    frmVisualizzatoreIntBusiness.Close();
                }
                // Unloading the current application domain ends code running in it. If the unload
                // throws, the catch returns false, after the form has already been closed.
                AppDomain.Unload(AppDomain.CurrentDomain);

                return true;
            }
            catch
            {
                return false;
            }

        }
        #endregion

        #region SDKArchiviazioneManualeSimulata
        /// <summary>
        /// Archives a file into a given category as if a user had done it, replacing or reusing the
        /// document the search finds there. strErrori is passed by reference. Some steps append to
        /// it, while the IndicizzazioneBase, ControllaMappatura and catch steps overwrite it.
        /// </summary>
        public bool SDKArchiviazioneManualeSimulata(ClsBusSalvataggio busSalvataggioSDK, string pathFileDaArchiviare, int codCategoria, bool bDeleteOriginale, ref string strErrori)
        {
            try
            {
                // The file and category checks run before any indexing, so an invalid request
                // fails early with a readable message.
                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare, false))
                {
                    strErrori += "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }

                if (!ClsCategoria.checkEsistenzaCategoria(codCategoria))
                {
                    strErrori += "La categoria  " + codCategoria + " non esiste in Business File";
                    return false;
                }

                ClsDocumento doc;
                if (!this.IndicizzazioneBase(busSalvataggioSDK, out doc, out strErrori))
                {
                    return false;
                }

                string errorInMappatura;
                string errorNotInMapptura;
                doc.BusSalvataggio.GetCategorieArchiviazione(out errorInMappatura, out errorNotInMapptura, false, false, false);

                // An empty list of visible category headers for this code is read as the user
                // lacking write permission on it.
                List<TestaCategoria> lstCat = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, codCategoria);
                if (lstCat == null || lstCat.Count == 0)
                {
                    strErrori += "L'utente non ha i permessi per scrivere nella categoria  " + codCategoria + ".";
                    return false;
                }

                // A fresh bus replaces the one from IndicizzazioneBase before the mapping check.
                // The Serie and Registro resolved during that check are then copied back.
                ClsInfoBus busSalvataggioAgg = SetBusSalvataggio(busSalvataggioSDK);
                doc.BusSalvataggio = busSalvataggioAgg;

                if (!doc.ControllaMappatura(doc.BusSalvataggio, true, out strErrori))
                {
                    strErrori += "Errore nel controllo della mappatura" + strErrori;
                    return false;
                }
                busSalvataggioAgg.Serie = doc.BusSalvataggio.Serie;
                busSalvataggioAgg.Registro = doc.BusSalvataggio.Registro;
                doc.BusSalvataggio = busSalvataggioAgg;

                // Se esiste un documento con questa categoria assegno l'idDocumento
                ClsDocumento docShadow = ClsDocumento.GetDocumentoById(codCategoria, 0, false);
                // Search results are keyed by category. Only documents in the target category
                // decide between creating, reusing and replacing.
                Dictionary<int, List<int>> elencoCatDoc = doc.BusSalvataggio.GetRicercaDocumenti(false);
                // With two or more matches, for example ids [5, 9], all of them are deleted and
                // docShadow stays document 0, so one new document replaces them. Exactly one match
                // is reloaded so the save updates it. With none, document 0 is saved.
                if (elencoCatDoc != null && elencoCatDoc.Keys.Contains(codCategoria))
                {
                    List<int> elencoDocSoloCategoria = elencoCatDoc[codCategoria];
                    //Se sono 2 o più documenti devo cancellarne qualcuno...
                    if (elencoDocSoloCategoria != null && elencoDocSoloCategoria.Count > 1)
                    {
                        foreach (int idDoc in elencoDocSoloCategoria)
                        {
                            ClsDocumento docDel = ClsDocumento.GetDocumentoById(codCategoria, idDoc, false);
                            docDel.CancellaDocumento();
                        }
                    }
                    if (elencoDocSoloCategoria != null && elencoDocSoloCategoria.Count == 1)
                    {
                        docShadow = ClsDocumento.GetDocumentoById(codCategoria, elencoDocSoloCategoria[0], false);
                    }
                }
                // The document is marked as manual and not from XML, whatever the payload said.
                docShadow.BusSalvataggio = doc.BusSalvataggio;
                docShadow.BusSalvataggio.FromXml = false;
                docShadow.BusSalvataggio.Provenienza = enumTipoProvenienza.Manuale;

                // Carico il file e il nome
                docShadow.LoadStreamFromfile(pathFileDaArchiviare, false);
                docShadow.PathCompletoFile = pathFileDaArchiviare;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                docShadow.SetNomeFile(nomeFile);
                // The source file is kept unless the caller asked to delete it.
                docShadow.MantieniFileOriginale = !bDeleteOriginale;
                string MsgErr = string.Empty;
                // A mapping failure returns false without adding MsgErr to strErrori.
                if (!docShadow.AggiornaAtributiDaMappatura(out MsgErr))
                {
                    return false;
                }
                // The SDK message type is set only around the save, so the errors it logs can be
                // copied into strErrori.
                ClsStrutture.enumMessaggeType TipoMessaggioOld = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                if (!docShadow.SalvaDocumento())
                {
                    List<ClsErrore> ListaErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (ListaErrori != null)
                    {
                        foreach (ClsErrore errore in ListaErrori)
                        {
                            strErrori = strErrori + errore.Descrizione + Environment.NewLine;
                        }
                    }
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
                    return false;
                }
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioOld;
                return true;
            }
            catch (Exception ex)
            {
                // The catch replaces any accumulated text instead of appending to it.
                strErrori = "Errore in archiviazione del file xml: " + pathFileDaArchiviare + " Err: " + ex.ToString();
                return false;
            }
        }
        #endregion
        #region SDK_GetProtcolloPrimaNota

        /// <summary>
        /// Looks for a protocol number among the mapped categories that have a protocol type. It
        /// returns the first one that GetProtocolloDescrittivoByFunction can describe for a
        /// uniquely matched document.
        /// </summary>
        public bool SDK_GetProtocolloPrimaNota(ClsBusSalvataggio busSalvataggioSDK, out string Protocollo, out string MsgError)
        {
            MsgError = "";
            Protocollo = "";

            try
            {
                ClsDocumento doc;
                if (!this.IndicizzazioneBase(busSalvataggioSDK, true, false, out doc, out MsgError))
                {
                    return false;
                }
                string e, r;
                // The search fails early when the mapping yields no category at all.
                var cat = doc.BusSalvataggio.GetCategorieArchiviazione(out e, out r, false, false, false);
                if (cat.Count == 0)
                {
                    MsgError = "Nessuna categoria mappata per oggetto prima nota e tipodocumento";
                    return false;
                }
                // trova la categoria con prot. a true
                int catProt = 0;
                var lstCatProt = new List<int>();
                // A category counts as protocolled when its header TipoProtocollo is not empty.
                // Every such category is collected, in mapping order.
                foreach (var c in cat)
                {
                    ClsCategoria clsCat = new ClsCategoria(null);
                    clsCat.ValorizzaClasseCategoriaByCodice(c);
                    if (clsCat != null && clsCat.TestataCAT.TipoProtocollo != string.Empty)
                    {
                        catProt = c;
                        lstCatProt.Add(catProt);
                    }
                }

                // catProt stays 0 only when no category had a protocol type.
                if (catProt == 0)
                {
                    MsgError = "Nessuna categoria mappata con protocollo attivo.";
                    return false;
                }

                // First pass: the search is restricted to one protocolled category at a time. A
                // hit counts only when exactly one category with exactly one document comes back.
                foreach (var catProtocollo in lstCatProt)
                {
                    Dictionary<int, List<int>> lstDoc = doc.BusSalvataggio.GetRicercaDocumenti(false, true, false, catProtocollo);
                    if (lstDoc != null && lstDoc.Count == 1)
                    {
                        foreach (var catdoc in lstDoc)
                        {
                            if (catdoc.Value.Count == 1)
                            {
                                var iddoc = catdoc.Value[0];
                                if (doc.GetProtocolloDescrittivoByFunction(catdoc.Key, iddoc, ref Protocollo, ref MsgError))
                                {
                                    return true;
                                }
                            }
                        }
                    }
                }
                // Second pass: the same search with its second flag cleared. It runs only when no
                // first-pass search yielded a protocol.
                foreach (var catProtocollo in lstCatProt)
                {
                    Dictionary<int, List<int>> lstDoc = doc.BusSalvataggio.GetRicercaDocumenti(false, false, false, catProtocollo);
                    if (lstDoc != null && lstDoc.Count == 1)
                    {
                        foreach (var catdoc in lstDoc)
                        {
                            if (catdoc.Value.Count == 1)
                            {
                                var iddoc = catdoc.Value[0];
                                if (doc.GetProtocolloDescrittivoByFunction(catdoc.Key, iddoc, ref Protocollo, ref MsgError))
                                {
                                    return true;
                                }
                            }
                        }
                    }
                }



                // No unique document gave a protocol. MsgError may still hold the text from the
                // last failed lookup.
                return false;
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }
        }

        #endregion
        #region SDKIndicizzazione
        /// <summary>
        /// Opens or reuses the indexing viewer for a document built from the payload. It returns
        /// true once the form is shown, without waiting for it to close.
        /// </summary>
        public bool SDKIndicizzazione(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {

            try
            {
                ClsDocumento doc;
                if (this.IndicizzazioneBase(busSalvataggioSDK, true, false, out doc, out MsgError))
                {
                    //Ottengo la categorie associate
                    string nessunaCategoriaTrovata, nessunaCategoriaDaMappare;
                    // The categories allowed by the mapping are then narrowed to those whose
                    // headers are visible to the user.
                    List<int> categorieammesse = doc.BusSalvataggio.GetCategorieArchiviazione(out nessunaCategoriaTrovata, out nessunaCategoriaDaMappare, false, false, false);

                    List<TestaCategoria> lstCat = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, null);
                    int maxindice = categorieammesse.Count - 1;
                    // The loop walks backwards so each removal cannot shift entries not yet
                    // checked. For example, [4, 7, 9] with 7 not visible becomes [4, 9].
                    for (int i = maxindice; i >= 0; i--)
                    {
                        if (lstCat.Find(x => x.Codice.Value == categorieammesse[i]) == null)
                        {
                            categorieammesse.Remove(categorieammesse[i]);
                        }
                    }

                    if (categorieammesse.Count > 0)
                    {
                        //Visualizzo la maschera per consentire l'integrazione:

                        if (sTipoVisualizzatoreIntBusiness != "I" && this.frmVisualizzatoreIntBusiness != null)
                        {
                            this.frmVisualizzatoreIntBusiness.Close();
                            this.frmVisualizzatoreIntBusiness = null;
                        }

                        if (this.frmVisualizzatoreIntBusiness == null)
                        {
                            this.sTipoVisualizzatoreIntBusiness = "I";
                            this.frmVisualizzatoreIntBusiness = new frm_Visualizzatore(doc, true);
                            this.frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                            this.frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                            // The close handler releases the field, so the next call builds a new
                            // form instead of reusing a closed one.
                            this.frmVisualizzatoreIntBusiness.currentFormClose += new EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                            this.frmVisualizzatoreIntBusiness.Show();
                        }
                        else
                        {
                            // An existing indexing viewer is reused with the new document instead
                            // of opening a second window.
                            this.frmVisualizzatoreIntBusiness.SettaParametriVisualizzatore(doc, true, true);
                        }
                        this.frmVisualizzatoreIntBusiness.Focus();
                        this.frmVisualizzatoreIntBusiness.Refresh();
                        // DoEvents lets the modeless form paint before control returns to the SDK
                        // caller.
                        System.Windows.Forms.Application.DoEvents();
                        return true;
                    }
                    else
                    {
                        // Error 801 is returned when no allowed category is visible to the user.
                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore._801_);
                        return false;
                    }

                }


                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }
        }
        #endregion
        #region SDK_ConsolleWorkFlow

        /// <summary>
        /// Logs in and shows a new workflow console each time it is called. The close handler later
        /// disposes the form and clears the field.
        /// </summary>
        public bool SDK_ConsolleWorkFlow(string AziendaBus, string nomeDitta, string nomeUtente, out string MsgError)
        {
            MsgError = "";
            try
            {
                if (Login(nomeUtente, AziendaBus, nomeDitta))
                {
                    frmWF_Consolle = new FrmWF_Consolle();
                    frmWF_Consolle.currentFormClose += new EventHandler(FrmWF_Consolle_currentFormClose);
                    frmWF_Consolle.Show();
                    System.Windows.Forms.Application.DoEvents();
                    return true;
                }
                else
                {
                    // Error 802 reports the failed login with the user and company names.
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore._802_, nomeUtente, nomeDitta);
                    return false;
                }
            }
            catch (Exception ex)
            {
                MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore._803_, ex.ToString());
                return false;
            }
        }
        #endregion
        #region static Method form Visualizzatore_Registro
        /// <summary>
        /// Ricevo l'evento se la form di visualizzazione registro viene chiusa
        /// </summary>
        void frmVisualizzatoreIntBusiness_currentFormClose(object sender, EventArgs e)
        {
            try
            {
                // Unsubscribing is wrapped in a try so that a failure there cannot stop the
                // dispose and reset below.
                frmVisualizzatoreIntBusiness.currentFormClose -= new EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
            }
            catch
            {
            }
            frmVisualizzatoreIntBusiness.Dispose();
            // Resetting the field lets SDKIndicizzazione create a new viewer next time.
            frmVisualizzatoreIntBusiness = null;
        }

        /// <summary>
        /// Ricevo l'evento se la form della consolle workflow viene chiusa
        /// </summary>
        void FrmWF_Consolle_currentFormClose(object sender, EventArgs e)
        {
            try
            {
                // Unsubscribing is wrapped in a try so that a failure there cannot stop the form
                // from being disposed.
                frmWF_Consolle.currentFormClose -= new EventHandler(FrmWF_Consolle_currentFormClose);
            }
            catch
            {
            }
            frmWF_Consolle.Dispose();
            frmWF_Consolle = null;
        }
        #endregion
       
        #region IndicizzazioneBase
        /// <summary>
        /// Both flags are false: no missing-mapping message and no bulk mode.
        /// </summary>
        private bool IndicizzazioneBase(ClsBusSalvataggio busSalvataggioSDK, out ClsDocumento doc, out string MsgError)
        {
            return this.IndicizzazioneBase(busSalvataggioSDK, false, false, out doc, out MsgError);
        }

        /// <summary>
        /// Adds a fourth argument, always false here, and forwards to the fuller IndicizzazioneBase
        /// overload, which produces the indexed document and any error text.
        /// </summary>
        public bool IndicizzazioneBase(ClsBusSalvataggio busSalvataggioSDK, bool bVisualizzaMsgMappaturaNonPresente, bool bArchiviazioneMassiva, out ClsDocumento doc, out string MsgError)
        {
            return this.IndicizzazioneBase(busSalvataggioSDK, bVisualizzaMsgMappaturaNonPresente, bArchiviazioneMassiva, false,
                out doc, out MsgError);
        }
        #endregion
    }
}
