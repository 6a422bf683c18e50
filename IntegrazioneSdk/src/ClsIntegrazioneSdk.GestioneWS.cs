/*
 * Exposes the integration entry points that outside callers use to search, update, fetch, save and
 * delete archived documents and to build preview images. There are two groups of methods. The SDK_
 * methods that take a ClsBusSalvataggio log in through Login and rebuild the business-object info
 * with SetBusSalvataggio. They then let ClsDocumento.ControllaMappatura supply Serie and Registro
 * before searching with GetRicercaDocumenti. The Gestione methods log in through
 * InitFunzioniGestione and build ClsFiltroGenerico lists from field numbers, plus fixed filters on
 * company code and latest revision. Most methods report failure through a boolean result and an
 * error string, and several of them switch, clear and read the shared ClsGestioneMessaggi message
 * type and list around a save.
 */
using GestoreFiles;
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using TelerikWinFormGriglie;
using Utility;

namespace IntegrazioneSdk
{
    /// <summary>
    /// Classe che espone metodi per l'integrazione da esterno
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region METODI PUBBLICI

        /// <summary>
        /// Metodo per andare in ricerca dei documenti o del primo documento che soddifa i requisiti della Ricerca
        /// </summary>
        /// <param name="busSalvataggioSDK">informazioni per andare in ricerca</param>
        /// <param name="lstListaDocumentiSDK">out della lista dei documenti trovati</param>
        /// <param name="MsgError">Eventuale messaggio di errore</param>
        /// <returns></returns>
        public bool SDK_Ricerca(ClsBusSalvataggio busSalvataggioSDK, out Dictionary<int, List<int>> lstListaDocumentiSDK, out string MsgError)
        {
            // Returned at the end. The mapping-failure and found paths return directly and bypass
            // it.
            bool bEsito = true;
            // The out dictionary stays null unless at least one key is found.
            lstListaDocumentiSDK = null;
            MsgError = string.Empty;
            try
            {
                string Utente = busSalvataggioSDK.UtenteBUS;
                string Ditta = busSalvataggioSDK.DittaBUS;
                ClsDocumento objDoc = new ClsDocumento(this);

                //Completo le informazioni del Business Oggetti impostando Serie e Registro tramite la mappatura
                if (Login(Utente, busSalvataggioSDK.AziendaBus, Ditta))
                {
                    // info is the object searched on below. After this assignment,
                    // objDoc.BusSalvataggio refers to it while ControllaMappatura runs.
                    ClsInfoBus info = SetBusSalvataggio(busSalvataggioSDK);
                    objDoc.BusSalvataggio = info;
                    // A mapping failure returns false at once, with the message produced by
                    // ControllaMappatura.
                    bEsito = objDoc.ControllaMappatura(objDoc.BusSalvataggio, false, out MsgError);

                    //Riprendo le info sule quali andare in ricerca
                    if (bEsito)
                    {
                        ((ClsBusSalvataggio)info).Serie = ((ClsBusSalvataggio)objDoc.BusSalvataggio).Serie;
                        ((ClsBusSalvataggio)info).Registro = ((ClsBusSalvataggio)objDoc.BusSalvataggio).Registro;

                        // Serie and Registro have just been copied from whatever
                        // objDoc.BusSalvataggio holds after the mapping check. Reassigning info
                        // makes the search run on it with the mapped series and register.
                        objDoc.BusSalvataggio = info;
                        // The first search passes false. A null result is replaced by an empty
                        // dictionary so the merge below always has a target. Each key maps to a
                        // list of ids.
                        Dictionary<int, List<int>> dctListaDocumentiSDK = objDoc.BusSalvataggio.GetRicercaDocumenti(false);
                        if (dctListaDocumentiSDK == null)
                        {
                            dctListaDocumentiSDK = new Dictionary<int, List<int>>();
                        }

                        // Each entry marked ForzaRicerca triggers an extra search in which it
                        // alone is principal. The bPrincipale flags on info stay as the last
                        // forced entry left them.
                        foreach (ClsInfoSalvataggio item in ((ClsBusSalvataggio)info).ListaInfoSalvataggio)
                        {
                            if (item.ForzaRicerca)
                            {
                                // Clearing every flag first leaves exactly one principal entry
                                // during the forced search.
                                foreach (ClsInfoSalvataggio k in ((ClsBusSalvataggio)info).ListaInfoSalvataggio)
                                {
                                    k.bPrincipale = false;
                                }

                                item.bPrincipale = true;
                                objDoc.BusSalvataggio = info;
                                // The forced search passes true, the same flag
                                // SDK_RicercaDocByBusOggetti uses for its principal lookup.
                                Dictionary<int, List<int>> lstListaDocumentiSDK1 = objDoc.BusSalvataggio.GetRicercaDocumenti(true);

                                if (lstListaDocumentiSDK1 != null)
                                {
                                    // Merge rule: for a key already present, ids not yet in its
                                    // list are appended, and an unseen key is added with the
                                    // forced search's list. Example: base {5:[1,2]} and forced
                                    // {5:[2,3], 7:[9]} give {5:[1,2,3], 7:[9]}.
                                    foreach (KeyValuePair<int, List<int>> kvp in lstListaDocumentiSDK1)
                                    {
                                        bool bTrovato = false;
                                        foreach (KeyValuePair<int, List<int>> jj in dctListaDocumentiSDK)
                                        {
                                            if (jj.Key == kvp.Key)
                                            {
                                                bTrovato = true;
                                                for (int i = 0; i < kvp.Value.Count; i++)
                                                {
                                                    if (!jj.Value.Contains(kvp.Value[i]))
                                                    {
                                                        jj.Value.Add(kvp.Value[i]);
                                                    }
                                                }
                                            }
                                        }

                                        // The Add happens after the scan of dctListaDocumentiSDK
                                        // has finished, so the dictionary is never changed while
                                        // it is being enumerated.
                                        if (!bTrovato)
                                        {
                                            dctListaDocumentiSDK.Add(kvp.Key, kvp.Value);
                                        }
                                    }
                                }
                            }
                        }

                        // Success needs at least one key. A dictionary whose lists are all empty
                        // still counts as found.
                        if (dctListaDocumentiSDK.Count > 0)
                        {
                            lstListaDocumentiSDK = dctListaDocumentiSDK;
                            
                            return true;
                        }
                        else
                        {
                            bEsito = false;
                            // When no key is found, the method reports false with the
                            // DocumentoNonTrovato description and leaves the out dictionary null.
                            MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DocumentoNonTrovato, new string[0]);
                        }
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    // A failed login gives false with MsgError still empty.
                    bEsito = false;
                }
            }
            catch (Exception ex)
            {
                // Any exception from login, mapping or search becomes false, carrying only the
                // exception message.
                MsgError = ex.Message;
                return false;
            }

            return bEsito;
        }

        /// <summary>
        /// Genera uno Stram di un Thumbnail
        /// </summary>
        /// <param name="streamIn">Stream con l'immagine da trasformare in Thumbnail</param>
        /// <param name="streamOut">Stream restituito con il Thumbnail</param>
        /// <param name="estensioneFile">Estensione del File</param>
        /// <param name="numPagePdf">Nel caso di PDF, il Thumbanil dellla pagina che si vuole ricavare</param>
        /// <param name="maxWidth">Grandezza in pixel della larghezza massima del Thumbnail</param>
        /// <param name="maxHeight">Grandezza in pixel della altezza massima del Thumbnail </param>
        /// <param name="pages">Numero di pagine del documento</param>
        /// <param name="errore">Eventuale messaggio di errore restituito</param>
        /// <returns></returns>
        public bool SDK_GeneraThumbnail(Stream streamIn, out Stream streamOut, string estensioneFile, short numPagePdf, int maxWidth, int maxHeight, out int pages, out string errore)
        {
            // Nothing below changes bEsito, so the method returns true in every case. A caller
            // detects failure only through errore or through streamOut staying null.
            bool bEsito = true;
            errore = string.Empty;
            streamOut = null;
            pages = 0;
            try
            {
                // The viewer registration must succeed before any thumbnail is built. When it
                // returns false, streamOut and pages keep null and 0.
                if (Utility.utilityVisualizzatore.RegistrazioneVintaSoft(ref errore))
                {
                    // numPagePdf selects the page for PDF input, and pages receives the page count
                    // reported by the generator.
                    ClsGestoreFiles.GeneraThumbnail(streamIn, out streamOut, estensioneFile, numPagePdf, maxWidth, maxHeight, out pages);
                }
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }

            return bEsito;
        }

        /// <summary>
        /// Metodo che torna TRUE se viene trovato il documento passato. Le informazioni per cercare il documento sono quelle passate nei campi ID di corpo.
        /// </summary>
        /// <param name="informazioniSalvataggio">Classe settata con le informazioni dei Business Oggetti da trovare</param>
        /// <param name="error">Out della descrizione di eventuali errori</param>
        /// <returns></returns>
        public bool SDK_RicercaDocByBusOggetti(ClsBusSalvataggio informazioniSalvataggio, bool IsVerificaTipoSecondario, out bool IsPrincipale, out string error)
        {
            // Becomes true only when the principal search finds a key, or, with
            // IsVerificaTipoSecondario set, when the secondary search does. IsPrincipale tells
            // which search matched.
            bool bEsito = false;
            error = string.Empty;
            ClsDocumento objDoc = null;
            ClsInfoBus infoBusSalvataggio = null;
            string Utente = informazioniSalvataggio.UtenteBUS;
            string Ditta = informazioniSalvataggio.DittaBUS;
            IsPrincipale = false;

            try
            {
                // A failed login leaves bEsito false and error empty.
                objDoc = new ClsDocumento(this);
                if (Login(Utente, informazioniSalvataggio.AziendaBus, Ditta))
                {
                    //Besogna aggiornare i valori dei Business Oggetti
                    infoBusSalvataggio = SetBusSalvataggio(informazioniSalvataggio);
                    
                    //Setto BusOggetti e controllo La mappatura che mi aggiunger entrambi i BUsOggetti.
                    objDoc.BusSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    // SetBusSalvataggio was called twice above. The mapping check runs on one
                    // result, and infoBusSalvataggio, the other, receives its Serie and Registro
                    // before the searches.
                    if (objDoc.ControllaMappatura(objDoc.BusSalvataggio, false, out error))
                    {
                        ((ClsBusSalvataggio)infoBusSalvataggio).Serie = ((ClsBusSalvataggio)objDoc.BusSalvataggio).Serie;
                        ((ClsBusSalvataggio)infoBusSalvataggio).Registro = ((ClsBusSalvataggio)objDoc.BusSalvataggio).Registro;
                        objDoc.BusSalvataggio = infoBusSalvataggio;

                        // The principal search (flag true) runs first. Any key in its result ends
                        // the lookup with IsPrincipale true.
                        if (objDoc.BusSalvataggio.GetRicercaDocumenti(true).Count > 0)
                        {
                            IsPrincipale = true;
                            bEsito = true;
                        }
                        else
                        {                                                    
                            // The secondary search (flag false) runs only when requested and when
                            // the principal one found no key. A hit there gives true with
                            // IsPrincipale false.
                            if (IsVerificaTipoSecondario && objDoc.BusSalvataggio.GetRicercaDocumenti(false).Count > 0)
                            {
                                IsPrincipale = false;
                                bEsito = true;
                            }                            
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // An exception leaves bEsito false and puts its message in error. A mapping
                // failure also gives false, with the mapping's own message.
                error = ex.Message;
            }
            finally
            {
                infoBusSalvataggio = null;
                objDoc = null;
            }

            return bEsito;
        }

        /// <summary>
        /// Crea il documento passato abbinandolo a tutti convalore INtanto faccio andare in ricerca e poi automaticamente cicla tutti i documenti trovati
        /// </summary>
        /// <param name="informazioniSalvataggio">Classe settata con le informazioni dei Business Oggetti da trovare</param>
        /// <param name="codiceCategoria">Codice della categoria in cui salvare il documento</param>
        /// <param name="pathFileDaArchiviare">Path completo del file da archiviare</param>
        /// <param name="error">Out della descrizione di eventuali errori</param>
        /// <returns></returns>
        public bool SDK_AggiornaDocByBusOggetti(ClsBusSalvataggio informazioniSalvataggio, int codiceCategoria, string pathFileDaArchiviare, bool IsPrincipale, bool IsMantieniFileOriginale, out string error)
        {
            // bEsito starts true and is cleared only by a failed attribute copy, a failed save or
            // an exception. A run that finds no document therefore reports success.
            bool bEsito = true;
            error = string.Empty;
            ClsDocumento objDoc = null;
            ClsInfoBus infoBusSalvataggio = null;
            string Utente = informazioniSalvataggio.UtenteBUS;
            string Ditta = informazioniSalvataggio.DittaBUS;

            try
            {
                objDoc = new ClsDocumento(this);
                if (Login(Utente, informazioniSalvataggio.AziendaBus, Ditta))
                {
                    //Besogna aggiornare i valori dei Business Oggetti con le informazioni passate
                    infoBusSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    //Setto BusOggetti e controllo La mappatura che mi aggiunger entrambi i BUsOggetti.
                    objDoc.BusSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    // As in SDK_RicercaDocByBusOggetti, the mapping check runs on a second
                    // SetBusSalvataggio result, and its Serie and Registro are copied into
                    // infoBusSalvataggio.
                    if (objDoc.ControllaMappatura(objDoc.BusSalvataggio, false, out error))
                    {
                        ((ClsBusSalvataggio)infoBusSalvataggio).Serie = ((ClsBusSalvataggio)objDoc.BusSalvataggio).Serie;
                        ((ClsBusSalvataggio)infoBusSalvataggio).Registro = ((ClsBusSalvataggio)objDoc.BusSalvataggio).Registro;
                        objDoc.BusSalvataggio = infoBusSalvataggio;

                        // IsPrincipale chooses which search finds the documents to update. Every
                        // id of every key is loaded from codiceCategoria; the key itself is not
                        // read.
                        foreach (KeyValuePair<int, List<int>> item in objDoc.BusSalvataggio.GetRicercaDocumenti(IsPrincipale))
                        {
                            for (int i = 0; i < item.Value.Count; i++)
                            {
                                ClsDocumento objDocAggiornare = ClsDocumento.GetDocumentoById(codiceCategoria, item.Value[i]);

                                // Only documents whose VersioneAttiva flag is set are rewritten;
                                // others are passed over without any message.
                                if(objDocAggiornare.VersioneAttiva) 
                                {
                                    // A principal match takes the whole business-object info.
                                    // Otherwise only CodiceOggetto, TipoOggetto, Serie and
                                    // Registro are copied into the document's existing info, which
                                    // keeps its other values.
                                    if(IsPrincipale) 
                                    {
                                        objDocAggiornare.BusSalvataggio = infoBusSalvataggio;
                                    }
                                    else 
                                    {
                                        ((ClsBusSalvataggio)objDocAggiornare.BusSalvataggio).CodiceOggetto = ((ClsBusSalvataggio)infoBusSalvataggio).CodiceOggetto;
                                        ((ClsBusSalvataggio)objDocAggiornare.BusSalvataggio).TipoOggetto = ((ClsBusSalvataggio)infoBusSalvataggio).TipoOggetto;
                                        ((ClsBusSalvataggio)objDocAggiornare.BusSalvataggio).Serie = ((ClsBusSalvataggio)infoBusSalvataggio).Serie;
                                        ((ClsBusSalvataggio)objDocAggiornare.BusSalvataggio).Registro = ((ClsBusSalvataggio)infoBusSalvataggio).Registro;
                                    }

                                    // Every updated document receives the same file from
                                    // pathFileDaArchiviare. Thumbnail creation follows the global
                                    // parameter, and MantieniFileOriginale follows the caller.
                                    objDocAggiornare.CreaThumb = ClsParametri.getControlloAbilitaCreazioneAnteprime();
                                    objDocAggiornare.MantieniFileOriginale = IsMantieniFileOriginale;
                                    objDocAggiornare.LoadStreamFromfile(pathFileDaArchiviare, false);
                                    objDocAggiornare.SetNomeFile(ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare));
                                    objDocAggiornare.PathCompletoFileDowload = pathFileDaArchiviare;

                                    // The attribute copy is driven by the object code. A failure
                                    // wraps its message in CopiaAttributiDocumento, but the save
                                    // below is still attempted.
                                    if (!objDocAggiornare.AggiornaAtributiDaMappatura(((ClsBusSalvataggio)infoBusSalvataggio).CodiceOggetto, out error))
                                    {
                                        error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CopiaAttributiDocumento, new string[] { error });
                                        bEsito = false;
                                    }

                                    // A failed save wraps whatever error holds at that point, so
                                    // it can repeat the attribute message. Each later failure
                                    // overwrites error, and the loop continues with the next id.
                                    if (!objDocAggiornare.SalvaDocumento())
                                    {
                                        error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GenericoSalvataggio, new string[] { error });
                                        bEsito = false;
                                    }
                                }

                                objDocAggiornare = null;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // An exception ends the remaining updates and replaces error with its message.
                error = ex.Message;
                bEsito = false;
            }
            finally
            {
                infoBusSalvataggio = null;
                objDoc = null;
            }

            return bEsito;
        }

        /// <summary>
        /// Genera uno Stram di un Thumbnail di default per documento non visualizzabile
        /// </summary>
        /// <param name="streamOut">Stream restituito con il Thumbnail</param>
        /// <param name="estensioneFile">Estensione del File</param>
        /// <param name="maxWidth">Grandezza in pixel della larghezza massima del Thumbnail</param>
        /// <param name="maxHeight">Grandezza in pixel della altezza massima del Thumbnail </param>
        /// <param name="errore">Eventuale messaggio di errore restituito</param>
        /// <returns></returns>
        public bool SDK_GeneraThumbDocNonVisualizzabile(out Stream streamOut, string estensioneFile, int maxWidth, int maxHeight, out string errore)
        {
            // As in SDK_GeneraThumbnail, the result stays true, and only errore reports a failure.
            bool bEsito = true;
            errore = string.Empty;
            streamOut = null;
            try
            {
                // No login and no registration check come before this call, unlike
                // SDK_GeneraThumbnail.
                ClsUtilityInterfaccia.GeneraThumbDocNonVisualizzabile(out streamOut, estensioneFile, maxWidth, maxHeight);
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }

            return bEsito;
        }

        /// <summary>
        /// Prepares a Gestione call. It stores the current message type in TipoMessaggioCorrente,
        /// empties the collected error list and switches to collecting every message type, then
        /// logs in to the archive company. The type is left on Tutti when the method returns.
        /// </summary>
        public bool InitFunzioniGestione(string utente, string password, string codDitta, bool controllaPwd, out string Errore)
        {
            TipoMessaggioCorrente = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Tutti;

            bool bTrovato = false;
            string msgErrore = "";
            Errore = "";
            // bTrovato and msgErrore from LoginBusinessFile are not passed back. On failure,
            // Errore receives the descriptions collected during the login, one per line, or stays
            // empty if none were collected.
            if (!LoginBusinessFile(codDitta, utente, password, controllaPwd, ref bTrovato, ref msgErrore, true))
            {
                // CARICO I MESSAGGI DI ERRORE ALL'INTERNO DELLE STRUTTURE
                List<ClsErrore> ListaMessaggiErrore = ClsGestioneMessaggi.GetListaMessaggiErrore();
                string DescrizioneErrore = "";
                if (ListaMessaggiErrore != null && ListaMessaggiErrore.Count > 0)
                {
                    DescrizioneErrore = string.Join(Environment.NewLine, ListaMessaggiErrore.Select(x => x.Descrizione.ToString()).ToArray());
                }
                Errore += DescrizioneErrore;
                //FINE CARICAMENTO DEGLI ERRORI
                return false;
            }

            return true;
        }

        /// <summary>
        /// Logs in with an empty password and controllaPwd false. This is the form that every
        /// SDK_Gestione and SDK_WS method here uses.
        /// </summary>
        public bool InitFunzioniGestione(string utente, string codDitta, out string Errore)
        {

            return InitFunzioniGestione(utente, "", codDitta, false, out Errore);
        }

        /// <summary>
        /// Returns the bytes of the first document matching the filters. Each row of dtFiltri holds
        /// a field number in column 0 and a value in column 1. When the table has a third column
        /// with a non-empty value, that column gives the operator; otherwise it defaults to '='.
        /// </summary>
        public bool SDK_Gestione_RicercaGenerica(string codDittaBusFile, string UtenteBusFile, int CodCategoria, DataTable dtFiltri, out byte[] bytesFileStream, out string MsgError)
        {
            MsgError = string.Empty;
            ClsDocumento objDoc = new ClsDocumento(null);
            bytesFileStream = null;

            if (!InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
                return false;

            List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
            foreach (DataRow rw in dtFiltri.Rows)
            {
                // This method has no try block, so a cell that Convert.ToInt32 cannot convert
                // throws straight to the caller.
                int NumCampo = Convert.ToInt32(rw[0]);
                string Valore = rw[1].ToString();
                string Operatore = "=";
                if (dtFiltri.Columns.Count > 2 && !string.IsNullOrEmpty(rw[2].ToString()))
                    Operatore = rw[2].ToString();

                // The field number is resolved against the category structure to get the filter
                // name and type letter. An unknown number stops the search with
                // MessaggioNumCampoNonTrovato.
                ClsStrutturaProspettive objStrut = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, NumCampo);

                if (objStrut == null)
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessaggioNumCampoNonTrovato, new string[] { CodCategoria.ToString(), NumCampo.ToString() });
                    return false;
                }

                ClsFiltroGenerico objF = new ClsFiltroGenerico();
                objF.NomeFiltro = objStrut.Nome;
                objF.Tipo = Utility.Tipo.GetTipoGenericByLettera(objStrut.Tipo);
                objF.Operatore = Operatore;
                objF.Valore = Valore;

                lstFiltri.Add(objF);
            }

            //Aggiungo i filtri fissi: Codice Ditta e ultima Revisione
            ClsFiltroGenerico f1 = new ClsFiltroGenerico();
            // Two fixed filters are always appended: the company code, and 'Ultima Revisione'
            // equal to 'S', both of type 'A'. Only the latest revision of that company's documents
            // can match.
            f1.NomeFiltro = "CodiceDitta";
            f1.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
            f1.Operatore = "=";
            f1.Valore = codDittaBusFile;
            lstFiltri.Add(f1);

            ClsFiltroGenerico f3 = new ClsFiltroGenerico();
            f3.NomeFiltro = "Ultima Revisione";
            f3.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
            f3.Operatore = "=";
            f3.Valore = "S";
            lstFiltri.Add(f3);

            // Only the first id is used even when several documents match;
            // SDK_Gestione_RicercaGenericaAllFile returns them all.
            List<int> lstIdDocRicerca = ClsDocumento.GetListaDocumenti(CodCategoria, lstFiltri);
            if (lstIdDocRicerca != null && lstIdDocRicerca.Count > 0)
            {
                //Recupero eventuale documento
                MemoryStream stmp = (MemoryStream)ClsDocumento.GetDocumentoById(CodCategoria, lstIdDocRicerca[0], false).StreamFile;
                // The document stream is cast to MemoryStream and copied whole with ToArray, which
                // ignores the stream's current position.
                bytesFileStream = stmp.ToArray();

                return true;
            }
            else
            {
                // No match gives false with MsgError empty, the same result for a null list as for
                // an empty one.
                return false;
            }
        }

        /// <summary>
        /// Builds filters the same way as the DataTable overload above, but returns the bytes of
        /// every matching document, in the order of the id list.
        /// </summary>
        public bool SDK_Gestione_RicercaGenericaAllFile(string codDittaBusFile, string UtenteBusFile, int CodCategoria, DataTable dtFiltri, out List<byte[]> bytesFileStream, out string MsgError)
        {
            bool bEsito = true;
            MsgError = string.Empty;
            ClsDocumento objDoc = new ClsDocumento(null);
            bytesFileStream = null;

            if (!InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
                return false;

            List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
            foreach (DataRow rw in dtFiltri.Rows)
            {
                int NumCampo = Convert.ToInt32(rw[0]);
                string Valore = rw[1].ToString();
                string Operatore = "=";
                if (dtFiltri.Columns.Count > 2 && !string.IsNullOrEmpty(rw[2].ToString()))
                    Operatore = rw[2].ToString();

                ClsStrutturaProspettive objStrut = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, NumCampo);

                if (objStrut == null)
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessaggioNumCampoNonTrovato, new string[] { CodCategoria.ToString(), NumCampo.ToString() });
                    return false;
                }

                ClsFiltroGenerico objF = new ClsFiltroGenerico();
                objF.NomeFiltro = objStrut.Nome;
                objF.Tipo = Utility.Tipo.GetTipoGenericByLettera(objStrut.Tipo);
                objF.Operatore = Operatore;
                objF.Valore = Valore;

                lstFiltri.Add(objF);
            }

            //Aggiungo i filtri fissi: Codice Ditta e ultima Revisione
            ClsFiltroGenerico f1 = new ClsFiltroGenerico();
            f1.NomeFiltro = "CodiceDitta";
            f1.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
            f1.Operatore = "=";
            f1.Valore = codDittaBusFile;
            lstFiltri.Add(f1);

            ClsFiltroGenerico f3 = new ClsFiltroGenerico();
            f3.NomeFiltro = "Ultima Revisione";
            f3.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
            f3.Operatore = "=";
            f3.Valore = "S";
            lstFiltri.Add(f3);
            // Set false here so that a null or empty id list yields false, with the out list left
            // null.
            bEsito = false;

            List<int> lstIdDocRicerca = ClsDocumento.GetListaDocumenti(CodCategoria, lstFiltri);
            if (lstIdDocRicerca != null && lstIdDocRicerca.Count > 0)
            {
                bytesFileStream = new List<byte[]>();
                foreach (int idDoc in lstIdDocRicerca)
                {
                    //Recupero eventuale documento
                    MemoryStream stmp = (MemoryStream)ClsDocumento.GetDocumentoById(CodCategoria, idDoc, false).StreamFile;
                    byte[] bfs = stmp.ToArray();
                    // Each document is fetched and copied separately, and all results are held in
                    // memory together.
                    bytesFileStream.Add(bfs);
                    bEsito = true;
                }
            }
            return bEsito;
        }
        /// <summary>
        /// Metodo che ritorna la lista dei documenti NON file di una categoria
        /// </summary>
        /// <param name="aziendaBus">Azienda applicativo</param>
        /// <param name="codDittaBus">Codice Ditta applicativo</param>
        /// <param name="utenteBus">Utente con cui loggarsi</param>
        /// <param name="codCategoria">Codice Categoria da cui recuperare i documenti</param>
        /// <param name="lstFiltri">Elenco eventuali filtri da assegnare alla ricerca</param>
        /// <param name="bytesFileStream">File restituito</param>
        /// <param name="nomeOriginaleFile">Nome del file allegato se presente</param>
        /// <param name="msgError">Eventuale messaggio di errore restituito</param>
        /// <returns>True se è andato a buon fine</returns>
        public bool SDK_Gestione_RicercaGenerica(string aziendaBus, string codDittaBus, string utenteBus, int codCategoria, Dictionary<int, string> lstFiltri, out byte[] bytesFileStream, out string nomeOriginaleFile, out string msgError)
        {
            bytesFileStream = null;
            msgError = string.Empty;
            nomeOriginaleFile = string.Empty;
            // Logs in with the business company and user through Login, not InitFunzioniGestione,
            // then maps codDittaBus to the archive company before delegating.
            if (!Login(utenteBus, aziendaBus, codDittaBus))
                return false;

            // The DittaBed of the record found for codDittaBus and aziendaBus becomes the archive
            // company code passed to the filter overload.
            string codDittaBusFile = ClsBusDitte.GetByDittaBusiness(codDittaBus, aziendaBus).DittaBed;
            return SDK_Gestione_RicercaGenerica(codDittaBusFile, codCategoria, lstFiltri, out bytesFileStream, out nomeOriginaleFile, out msgError);
        }

        /// <summary>
        /// Metodo che ritorna la lista dei documenti NON file di una categoria
        /// </summary>
        /// <param name="codDittaBusFile">Codice Ditta database archivio</param>
        /// <param name="UtenteBusFile">Utente con cui loggarsi</param>
        /// <param name="CodCategoria">Codice Categoria da cui recuperare i documenti</param>
        /// <param name="lstFiltri">Elenco eventuali filtri da assegnare alla ricerca</param>
        /// <param name="bytesFileStream">File restituito</param>
        /// <param name="MsgError">Eventuale messaggio di errore restituito</param>
        /// <returns>True se è andato a buon fine</returns>
        public bool SDK_Gestione_RicercaGenerica(string codDittaBusFile, string UtenteBusFile, int CodCategoria, Dictionary<int, string> lstFiltri, out byte[] bytesFileStream, out string MsgError)
        {
            // Logs in through InitFunzioniGestione with the archive company and user, then
            // delegates. The original file name reported by the delegate is discarded.
            bytesFileStream = null;
            string nomeOriginaleFile = string.Empty;

            if (!InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
                return false;

            return SDK_Gestione_RicercaGenerica(codDittaBusFile, CodCategoria, lstFiltri, out bytesFileStream, out nomeOriginaleFile, out MsgError);
        }

        /// <summary>
        /// Fills dtElencoDocumenti with the documents matching the key fields. The table is
        /// replaced by a new empty one before login, so on any false result the caller receives an
        /// empty table, not its own.
        /// </summary>
        public bool SDK_WS_Gestione_Ricerca(string codDittaBF, string UtenteBF, int CodCategoria, Dictionary<int, string> lstKeyRicerca, ref DataTable dtElencoDocumenti, ref string MsgError)
        {
            try
            {
                MsgError = string.Empty;
                dtElencoDocumenti = new DataTable();

                // A failed login returns false with the messages collected by
                // InitFunzioniGestione.
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out MsgError))
                    return false;

                ClsCategoria objCat = new ClsCategoria(null);
                // The category's field list validates every key; a null list means the category
                // was not found.
                List<CorpoCategoria> lstCampiCategoria = objCat.GetByCodice(CodCategoria);
                if (lstCampiCategoria == null)
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CategoriaNonTrovata, new string[] { CodCategoria.ToString() });
                    return false;
                }

                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                // Keys are field numbers, and values are always compared with '='. Unlike the
                // DataTable overloads, there is no operator choice.
                foreach (KeyValuePair<int, string> u in lstKeyRicerca)
                {
                    int numCampo = Convert.ToInt32(u.Key);
                    // An unknown field number stops the search with MessaggioNumCampoNonTrovato,
                    // before any filter is used.
                    CorpoCategoria objCorpoCat = lstCampiCategoria.Find(x => x.NumCampo == numCampo);
                    if (objCorpoCat == null)
                    {
                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessaggioNumCampoNonTrovato, new string[] { CodCategoria.ToString(), numCampo.ToString() });
                        return false;
                    }

                    string valore = u.Value;
                    string op = "=";

                    //creao il filtro da aggiungere
                    ClsFiltroGenerico fg = new ClsFiltroGenerico();
                    fg.NomeFiltro = objCorpoCat.Nome;
                    fg.Tipo = Utility.Tipo.GetTipoGenericByLettera(objCorpoCat.Tipo);
                    fg.Operatore = op;
                    fg.Valore = valore;

                    lstFiltri.Add(fg);
                }

                //Aggiungo i filtri fissi: Codice Ditta e ultima Revisione
                ClsFiltroGenerico f1 = new ClsFiltroGenerico();
                // Adds the same fixed company and latest-revision filters as the other searches.
                f1.NomeFiltro = "CodiceDitta";
                f1.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                f1.Operatore = "=";
                f1.Valore = codDittaBF;
                lstFiltri.Add(f1);

                ClsFiltroGenerico f3 = new ClsFiltroGenerico();
                f3.NomeFiltro = "Ultima Revisione";
                f3.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                f3.Operatore = "=";
                f3.Valore = "S";
                lstFiltri.Add(f3);

                // GetDatatableDocumenti fills the table and sets MsgError itself.
                return ClsDocumento.GetDatatableDocumenti(CodCategoria, lstFiltri, ref dtElencoDocumenti, ref MsgError);
            }
            catch (Exception)
            {

                // Exceptions are rethrown unchanged, so unlike the other SDK_WS methods this one
                // can throw to its caller.
                throw;
            }

        }

        /// <summary>
        /// Attaches business-object fields to an existing document, after checking that the id
        /// exists in idCategoria.
        /// </summary>
        public bool SDK_WS_Gestione_AggiungiAssociazioneBus(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, Dictionary<string, string> ElencoCampiBus, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                    return false;

                if (ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false) == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IdDocumentoNonTrovato, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }

                // The company code passed on is ClsFramework.CodiceDitta, not codDittaBF.
                // ElencoCampiBus goes through as given.
                return ClsInfoBus.AggiungiBusSalvataggioDoc(ClsFramework.CodiceDitta, idCategoria, idDocumento, ElencoCampiBus, ref msgErrore);
            }
            catch (Exception ex)
            {
                // The full exception text, stack trace included, is returned in msgErrore.
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Updates the fixed attributes of an existing document from field-number-to-value pairs,
        /// then saves it.
        /// </summary>
        public bool SDK_WS_Gestione_AggiornaAttributoDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, Dictionary<int, string> ElencoCampiCategoria, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                    return false;

                ClsDocumento objDocumento = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDocumento == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IdDocumentoNonTrovato, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }

                // A failed attribute update returns before the message settings are touched,
                // carrying the message from AggironaAttributiFissi.
                if (!objDocumento.AggironaAttributiFissi(ElencoCampiCategoria, out msgErrore))
                    return false;

                // The current message type is saved, then collection is switched to Tutti with an
                // empty list. The list read after a failed save therefore holds only messages
                // raised by this save.
                ClsStrutture.enumMessaggeType TipoMessaggioAttuale = ClsGestioneMessaggi.TipoMessaggio;

                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Tutti;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                //SE CI SONO MESSAGGI DEVO INVALIDARE LA CHIAMATA, QUINDI DEVO USARE UTTI I TIPI DI MESSAGGI
                bool Esito = objDocumento.SalvaDocumento();
                if (!Esito)
                {
                    // The failure text is appended to msgErrore, followed by each collected
                    // description on its own line.
                    msgErrore += "Salvataggio non effettuato." + Environment.NewLine;
                    List<ClsErrore> ListaMessaggiErrore = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (ListaMessaggiErrore != null)
                    {
                        foreach (ClsErrore Errore in ListaMessaggiErrore)
                        {
                            msgErrore += Errore.Descrizione + Environment.NewLine;
                        }
                    }

                }
                //PULISCO LA LISTA DEGLI ERRORI X LA LIBRERIA DI VISUALIZZAZIONE
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                // The list is emptied again and the saved message type restored, so later work
                // starts from the previous settings.
                ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioAttuale;
                return Esito;

            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Saves a document in idCategoria from the attribute values in ElencoCampiCategoria and
        /// the file stream sFile. On success, idDocumento receives the saved document's id.
        /// </summary>
        public bool SDK_WS_Gestione_SalvaDocumento(string codDittaBF, string UtenteBF, int idCategoria, string PathTmp, Dictionary<int, string> ElencoCampiCategoria, System.IO.Stream sFile, ref int idDocumento, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                    return false;

                // The message settings are switched before the document is built, so messages
                // raised from here on are collected.
                ClsStrutture.enumMessaggeType TipoMessaggioAttuale = ClsGestioneMessaggi.TipoMessaggio;

                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Tutti;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();


                // Id 0 is passed to obtain the document object that this call fills and saves.
                ClsDocumento objDocumento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                if (!objDocumento.AggironaAttributiFissi(ElencoCampiCategoria, out msgErrore))
                    return false;

                // The 'NomeFileOriginale' attribute must be among the values just set. Its trimmed
                // value becomes the file name under PathTmp, and an empty value stops the save.
                string NomeFileOriginale = objDocumento.ValoriCorpo.Find(x => x.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore.Trim();
                if (string.IsNullOrEmpty(NomeFileOriginale))
                {
                    msgErrore = "Attenzione valorizzare il nome file originario tra l'elenco dei campi passati";
                    return false;
                }
                //Path completo del file a cui fissare l'aggiornamento
                string filePath = Path.Combine(PathTmp, NomeFileOriginale);
                // Path.Combine returns the second part alone when it is rooted, and '..' segments
                // can climb out of PathTmp, so the check runs on the combined path. Example:
                // PathTmp 'C:\tmp' with name '..\a.pdf' resolves to 'C:\a.pdf' and is refused.
                if (!IsPercorsoInCartellaTmp(PathTmp, filePath))
                {
                    msgErrore = "Attenzione nome file originario non valido";
                    return false;
                }
                // The stream is written to disk and then loaded back. The document's stream,
                // PathCompletoFile and PathCompletoFileDowload all refer to that file.
                ClsGestoreFiles.SalvaFileByPathAssoluto(sFile, filePath, false, false);

                objDocumento.LoadStreamFromfile(filePath, false);
                objDocumento.PathCompletoFile = filePath;
                objDocumento.PathCompletoFileDowload = filePath;


                //SE CI SONO MESSAGGI DEVO INVALIDARE LA CHIAMATA, QUINDI DEVO USARE UTTI I TIPI DI MESSAGGI
                bool Esito = objDocumento.SalvaDocumento();
                if (Esito)
                {
                    // IdDocumento is read through .Value only after a successful save.
                    idDocumento = objDocumento.IdDocumento.Value;
                }
                else
                {
                    // The failure text and each collected description are appended to whatever
                    // msgErrore already holds.
                    msgErrore += "Salvataggio non effettuato." + Environment.NewLine;
                    List<ClsErrore> ListaMessaggiErrore = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (ListaMessaggiErrore != null)
                    {
                        foreach (ClsErrore Errore in ListaMessaggiErrore)
                        {
                            msgErrore += Errore.Descrizione + Environment.NewLine;
                        }
                    }
                }
                //PULISCO LA LISTA DEGLI ERRORI X LA LIBRERIA DI VISUALIZZAZIONE
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                ClsGestioneMessaggi.TipoMessaggio = TipoMessaggioAttuale;
                return Esito;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Replaces the file of an existing document with sfile, written under PathTmp. An empty
        /// nomeFile falls back to the document's stored original name.
        /// </summary>
        public bool SDK_WS_Gestione_ModificaFileDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, string PathTmp, string nomeFile, System.IO.Stream sfile, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                    return false;

                ClsDocumento objDocumento = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDocumento == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IdDocumentoNonTrovato, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }

                //Path completo del file passato
                string filePath = PathTmp;
                if (string.IsNullOrEmpty(nomeFile))
                    nomeFile = objDocumento.GetNomeFileOriginale();

                filePath = Path.Combine(filePath, nomeFile);
                // Applies the same containment check as SDK_WS_Gestione_SalvaDocumento, to either
                // the caller's name or the stored name.
                if (!IsPercorsoInCartellaTmp(PathTmp, filePath))
                {
                    msgErrore = "Attenzione nome file non valido";
                    return false;
                }
                ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, filePath, false, false);
                // AggiornaFileDocumento attaches the written file and reports its own message
                // through msgErrore.
                return objDocumento.AggiornaFileDocumento(filePath, false, false, ref msgErrore);
            }
            catch (Exception ex)
            {
                // Only the exception message is returned, after a fixed prefix.
                msgErrore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns the bytes of one document after an existence check and a permission check.
        /// </summary>
        public bool SDK_WS_Gestione_GetDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, ref byte[] bytesFile, ref string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out Errore))
                    return false;

                ClsDocumento objDocumento = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDocumento == null)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IdDocumentoNonTrovato, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }
                bool bDaSalvare = false;
                // Only eNoPermessi is refused; any other permission lets the file be read.
                if (ClsDocumento.GetPermessoDocumento(idCategoria, objDocumento, ref bDaSalvare) == ClsStrutture.enumPermessi.eNoPermessi)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessaggioPermessiInsufficienti, new string[0]);
                    return false;
                }

                Stream stream = objDocumento.StreamFile;
                using (var br = new BinaryReader(stream))
                {
                    // BinaryReader reads Length bytes from the stream's current position, and
                    // disposing the reader also closes the document's stream.
                    bytesFile = br.ReadBytes((Int32)stream.Length);
                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Deletes a document only when its PermessoDoc is ProprietarioAutore. Any other permission
        /// gets MessaggioPermessiInsufficienti, and a missing document gets IdDocumentoNonTrovato.
        /// </summary>
        public bool SDK_WS_Gestione_CancellaDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                    return false;

                ClsDocumento objDocumento = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDocumento != null)
                {
                    if (objDocumento.PermessoDoc != ClsStrutture.enumPermessi.ProprietarioAutore)
                    {
                        msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessaggioPermessiInsufficienti, new string[0]);
                        return false;
                    }
                    // The three flags are passed as written to CancellaDocumento, whose message
                    // comes back through msgErrore.
                    return objDocumento.CancellaDocumento(true, false, false, out msgErrore);
                }
                else
                {
                    msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IdDocumentoNonTrovato, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Checks that percorso resolves inside cartella. Both are turned into full paths, with an
        /// empty folder meaning the current directory, and a separator is appended to the folder so
        /// a sibling with a longer name does not match. Example: 'C:\tmp' becomes 'C:\tmp\', so
        /// 'C:\tmp2\a.pdf' fails and 'C:\tmp\a.pdf' passes.
        /// </summary>
        private static bool IsPercorsoInCartellaTmp(string cartella, string percorso)
        {
            string cartellaCompleta = Path.GetFullPath(string.IsNullOrEmpty(cartella) ? "." : cartella);
            if (!cartellaCompleta.EndsWith(Path.DirectorySeparatorChar.ToString()))
                cartellaCompleta += Path.DirectorySeparatorChar;
            string percorsoCompleto = Path.GetFullPath(percorso);
            // The prefix test ignores case. A path that resolves to the folder itself without a
            // trailing separator fails.
            return percorsoCompleto.StartsWith(cartellaCompleta, StringComparison.OrdinalIgnoreCase);
        }
        #endregion

    }
}
