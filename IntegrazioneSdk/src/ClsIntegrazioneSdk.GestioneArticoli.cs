/*
 * Lets outside callers work with the document archive: list users and categories, list or download
 * documents tied to articles, orders, warehouse documents or a lot code, and attach a new file to
 * an order or warehouse document. Most public methods first set up the session for the user and
 * company with InitFunzioniGestione. They then query through ClsFiltro, ClsDocumento or
 * ClsCategoria and report the outcome as a bool plus an Italian message in Errore, turning caught
 * exceptions into that message. The zip methods share one sequence: build the zip under PathTmp,
 * delete the working folder GetZipFile reports, then, if asked, read PathTmp\NomeZip into a byte
 * array and delete it. The two upload methods write the incoming stream inside PathTmp, checked by
 * IsPathInCartella, and pass it to automatic indexing with storage keys built for the target
 * document.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Utility;
using GestoreFiles;
using GestoreFramework;
using System.Windows.Forms;
using UtilityInterfaccia;


namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Legge un documento in base alla categoria ed uno o più filtri specificati
        /// </summary>
        /// <param name="codDitta"></param>
        /// <param name="CodCategoria"></param>
        /// <param name="lstFiltri">lista dei filtri da applicare x trovare il documento:
        /// dove la chiave rappresenta l'id del campo e la stringa il valore da ricercare.
        /// Se vi sono più campi nella lista questi vengono messi in and</param>
        /// <param name="bytesFileStream">Byte del documento se trovato</param>
        /// <param name="nomeFile">Nome del file se trovato</param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        private bool SDK_Gestione_RicercaGenerica(string codDitta, int CodCategoria, Dictionary<int, string> lstFiltri, out byte[] bytesFileStream, out string nomeFile, out string MsgError)
        {
            // The method turns lstFiltri into generic filters, adds a company filter and a
            // latest-revision filter, asks ClsDocumento for matching ids in CodCategoria, and
            // returns the file of the first match. When nothing matches it returns false and
            // MsgError stays empty. So false with an empty MsgError means "not found", while false
            // with a message means an undefined field.
            MsgError = string.Empty;
            ClsDocumento doc = new ClsDocumento(null);
            bytesFileStream = null;
            nomeFile = string.Empty;
            List<ClsFiltroGenerico> lstDocf = new List<ClsFiltroGenerico>();

            // Each key must be a field number defined for CodCategoria. The first unknown key
            // stops the loop and returns error S0805 with the category and field numbers, so a
            // search never runs on a partial filter list. Values must not be null, because
            // Contains is called on them.
            foreach (KeyValuePair<int, string> kvp in lstFiltri)
            {
                ClsStrutturaProspettive strut = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, kvp.Key);
                if (strut == null)
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erCodiceS0805, new string[] { CodCategoria.ToString(), kvp.Key.ToString() });
                    return false;
                }
                string valore = kvp.Value;
                string condizione = "=";
                // A value may carry its operator after a pipe. "100|>=" gives valore "100" and
                // condizione ">=", while a plain "ABC" keeps the default "=". Only the first two
                // pipe-separated parts are used, so "1|<|x" still searches for "1" with "<".
                if (kvp.Value.Contains("|"))
                {
                    string[] split = kvp.Value.Split('|');
                    valore = split[0];
                    condizione = split[1];
                }

                ClsFiltroGenerico f = new ClsFiltroGenerico();
                f.NomeFiltro = strut.Nome;
                // The type letter stored in the category structure selects the filter type, so the
                // comparison follows how the field is defined rather than the text of the value.
                f.Tipo = Tipo.GetTipoGenericByLettera(strut.Tipo);
                f.Operatore = condizione;
                f.Valore = valore;
                lstDocf.Add(f);
            }

            // The company filter is appended on every call, so a search stays within codDitta.
            // With an empty lstFiltri, only the company and latest-revision filters restrict the
            // result.
            ClsFiltroGenerico dit = new ClsFiltroGenerico();
            dit.NomeFiltro = "CodiceDitta";
            dit.Tipo = Tipo.GetTipoGenericByLettera("A");
            dit.Operatore = "=";
            dit.Valore = codDitta;
            lstDocf.Add(dit);

            //filtro x le ultime revisioni dei documenti
            ClsFiltroGenerico rev = new ClsFiltroGenerico();
            // Matching "S" on this field keeps only the latest revision of each document, so older
            // revisions never reach the caller.
            rev.NomeFiltro = "Ultima Revisione";
            rev.Tipo = Tipo.GetTipoGenericByLettera("A");
            rev.Operatore = "=";
            rev.Valore = "S";
            lstDocf.Add(rev);

            List<int> lstDocRet = ClsDocumento.GetListaDocumenti(CodCategoria, lstDocf);
            if (lstDocRet != null && lstDocRet.Count > 0)
            {
                // Only lstDocRet[0] is loaded and further matches are ignored, so a caller that
                // needs a unique hit must pass filters that identify exactly one document.
                ClsDocumento docTrovato = ClsDocumento.GetDocumentoById(CodCategoria, lstDocRet[0]);
                // The explicit cast requires StreamFile to be a MemoryStream; any other stream
                // type throws InvalidCastException, which this method does not catch. ToArray
                // copies the whole buffer whatever the stream position is.
                MemoryStream m = (MemoryStream)docTrovato.StreamFile;
                bytesFileStream = m.ToArray();

                // nomeFile receives the full stored path of the document, not just its file name.
                nomeFile = docTrovato.PathCompletoFile;
                return true;
            }

            return false;
        }

        /// <summary>
        /// funzione che restituisce l'elenco degli utenti
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="lstUtentiRet"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetElencoUtenti(string utente, string codDitta, out List<string> lstUtentiRet, out string Errore)
        {
            // The method returns only login names. lstUtentiRet is created before initialization,
            // so on every failure path the caller gets an empty list, never null.
            Errore = "";
            lstUtentiRet = new List<string>();
            try
            {
                // As in the other entry points of this file, the session for the user and company
                // is set up first. If that fails, its message is returned unchanged in Errore and
                // nothing is queried.
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                List<GestoreFramework.ClsUtenti> lstUtenti = new List<ClsUtenti>();
                if (!ClsUtenti.GetUtenti(out lstUtenti))
                {
                    Errore = "Attenzione non è stato possibile restituire l'elenco degli utenti.";
                    return false;
                }

                // A null list after a successful GetUtenti is treated as "no users", so the method
                // still returns true with an empty list.
                if (lstUtenti != null)
                {
                    foreach (GestoreFramework.ClsUtenti u in lstUtenti)
                    {
                        lstUtentiRet.Add(u.Login);
                    }
                }
                return true;

            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco degli utenti. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Funzione che restituisce le Categorie che hanno associate dei Documenti a un articolo visibili all'utente
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="ar_codart"></param>
        /// <param name="lCategorieAssociate"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetCategorieWithCountDoc(string utente, string codDitta, string ar_codart, ref List<Categorie> lCategorieAssociate, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // The ref list is replaced only after initialization succeeds, so on an init
                // failure the caller keeps the list it passed in. From here on the caller gets a
                // new list, which may stay partial if the query throws.
                lCategorieAssociate = new List<Categorie>();
                // Categories are looked up by article code alone. Each category's id, description
                // and document count are copied into the public Categorie shape.
                List<Categoria> categorie = ClsFiltro.GetCategorieWithCountDoc(ar_codart);
                foreach (Categoria c in categorie)
                {
                    Categorie cat = new Categorie();
                    cat.CodiceCategoria = c.idCategoria;
                    cat.DescCategoria = c.DescrizioneCategoria;
                    cat.numRecord = c.numDocInCat;
                    lCategorieAssociate.Add(cat);
                }
                return true;

            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }


        public bool SDK_Gestione_GetElencoCategorieByCodArtInFascicolo(string utente, string codDitta, string ar_codart, string CodiceAziendaBusiness, string codiceDittaBusiness, bool bEsteso
        , ref List<Categorie> lCategorieAssociate, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // The mapping matches SDK_Gestione_GetCategorieWithCountDoc, but the query is
                // scoped by the business company and firm passed in, and bEsteso is forwarded
                // unchanged.
                lCategorieAssociate = new List<Categorie>();
                List<Categoria> categorie = ClsFiltro.GetListaCategorieWithCountDoc(CodiceAziendaBusiness, codiceDittaBusiness, ar_codart, bEsteso);
                foreach (Categoria c in categorie)
                {
                    Categorie cat = new Categorie();
                    cat.CodiceCategoria = c.idCategoria;
                    cat.DescCategoria = c.DescrizioneCategoria;
                    cat.numRecord = c.numDocInCat;
                    lCategorieAssociate.Add(cat);
                }

                return true;
            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Looks up the dossier automatically linked to an article by building one principal
        /// save-info record from the business company, firm and article code and passing it to the
        /// ClsInfoBus check. fas is created first, so the out parameter is assigned on every path;
        /// it is filled from the dossier code only when the method returns true.
        /// </summary>
        private bool GetFascicoloByArticolo(string ar_codart, string CodiceAziendaBusiness, string codiceDittaBusiness, ref string Errore, out int CodFascicolo, out ClsFascicolo fas)
        {
            fas = new ClsFascicolo(this);
            ClsInfoSalvataggio Info = new ClsInfoSalvataggio();
            Info.bPrincipale = true;

            Info.ListCampiValore = new Dictionary<string, string>();
            Info.ListCampiValore.Add("AziendaBusiness", CodiceAziendaBusiness);
            Info.ListCampiValore.Add("codditt", codiceDittaBusiness);
            Info.ListCampiValore.Add("ar_codart", ar_codart);
            // The single record is wrapped in a one-element list because ClsInfoBus holds its save
            // information as a list.
            ClsInfoBus infoBus = new ClsInfoBus();
            infoBus.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
            infoBus.ListaInfoSalvataggio.Add(Info);
            bool bTrovato = false;
            CodFascicolo = -1;
            string strError = string.Empty;
            // When the check itself fails, its own message in Errore is kept and " Nessun
            // fascicolo trovato." is appended on a new line.
            if (!infoBus.CheckFascicoloAutomaticoAssociato(out CodFascicolo, out strError, out bTrovato, out Errore))
            {
                Errore += Environment.NewLine + " Nessun fascicolo trovato.";
                return false;
            }

            if (bTrovato)
            {
                Errore = " Nessun fascicolo trovato.";
                return false;
            }
            fas.ValorizzaClsFascicoloByCodice(CodFascicolo);
            return true;
        }

        public bool SDK_Gestione_GetCategoriaByCodice(string utente, string codDitta, int idCategoria, out Categorie catTrovata, out string Errore)
        {
            Errore = "";
            // catTrovata is created before the try, so callers never get null, even when
            // initialization fails or the lookup throws.
            catTrovata = new Categorie();
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // The code is set to the requested id after the name lookup, with no check that a
                // name was found. The description is whatever TrovaNomeCategoria returns for that
                // id.
                catTrovata.DescCategoria = ClsCategoria.TrovaNomeCategoria(idCategoria);
                catTrovata.CodiceCategoria = idCategoria;
                return true;

            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Funzione che ritorna i documenti per categoria e articolo
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="ar_codart"></param>
        /// <param name="CodiceAziendaBusiness"></param>
        /// <param name="codiceDittaBusiness"></param>
        /// <param name="idCategoria"></param>
        /// <param name="bEstesa"></param>
        /// <param name="dtRet"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetDocsByArticoloCat(string utente, string codDitta, string ar_codart, string CodiceAziendaBusiness, string codiceDittaBusiness, int idCategoria, bool bEstesa, out DataTable dtRet, out string Errore)
        {
            // Collects the documents of one category linked to an article in the given business
            // company and firm. It keeps only those that load and that the current user may
            // access, and returns them as a DataTable.
            List<ClsDocumento> lstDocRet = new List<ClsDocumento>();

            Errore = "";
            // dtRet starts as an empty table, so the caller never gets null, even on an early
            // return or a caught exception.
            dtRet = new DataTable();
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                List<Documento> lDocTotali = ClsFiltro.GetListaDocumentiByCategoriaByCodArticolo(CodiceAziendaBusiness, codiceDittaBusiness, ar_codart, idCategoria, bEstesa);
                foreach (Documento doc in lDocTotali)
                {
                    // Each document is loaded again by category and id from the entries ClsFiltro
                    // returns. Documents that do not load are skipped silently rather than
                    // reported in Errore.
                    ClsDocumento cDoc = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                    if (cDoc == null)
                    {
                        continue;
                    }
                    bool bDaSalvare = false;
                    // Documents whose permission resolves to eNoPermessi are left out, so the
                    // table lists only documents the user can reach at some level.
                    if (ClsDocumento.GetPermessoDocumento(doc.idCategoria, cDoc, ref bDaSalvare) == ClsStrutture.enumPermessi.eNoPermessi)
                    {
                        continue;
                    }
                    lstDocRet.Add(cDoc);

                }
                // The method returns ConvertToDataTable's result, and Errore is whatever that
                // conversion writes.
                return ClsDocumento.ConvertToDataTable(lstDocRet, ref dtRet, ref Errore);
            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// richiama la funzione SDK_Gestione_GetDocsByArticoloCat con il bPrincipale a true
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="ar_codart"></param>
        /// <param name="idCategoria"></param>
        /// <param name="dtRet"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetDocsByArticoloCat(string utente, string codDitta, string ar_codart, int idCategoria, out DataTable dtRet, out string Errore)
        {
            // Overload resolution picks the overload taking (int idCategoria, bool bPrincipale),
            // not the one taking business company and firm strings. This call therefore uses the
            // business codes from ClsFramework with bPrincipale set to true.
            return SDK_Gestione_GetDocsByArticoloCat(utente, codDitta, ar_codart, idCategoria, true, out dtRet, out Errore);
        }
        /// <summary>
        /// Funzione che ritorna i documenti per categoria e articolo
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="ar_codart"></param>
        /// <param name="idCategoria"></param>
        /// <param name="bPrincipale"></param>
        /// <param name="dtRet"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetDocsByArticoloCat(string utente, string codDitta, string ar_codart, int idCategoria, bool bPrincipale, out DataTable dtRet, out string Errore)
        {
            List<ClsDocumento> lstDocRet = new List<ClsDocumento>();

            Errore = "";
            dtRet = new DataTable();
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // Here the business company and firm are read from ClsFramework after
                // InitFunzioniGestione has succeeded, instead of coming in as parameters as in the
                // overload above.
                string aziendaBusinessWeb = ClsFramework.AziendaBusiness;
                string DittaBusiness = ClsFramework.DittaBusiness;
                // bPrincipale is forwarded to the query as given. Loading and permission filtering
                // below work exactly as in the overload that takes business codes.
                List<Documento> lDocTotali = ClsFiltro.GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(aziendaBusinessWeb, DittaBusiness, ar_codart, idCategoria, bPrincipale);
                foreach (Documento doc in lDocTotali)
                {
                    ClsDocumento cDoc = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                    if (cDoc == null)
                    {
                        continue;
                    }
                    bool bDaSalvare = false;
                    // Documents resolving to eNoPermessi are dropped, and null loads were skipped
                    // just above. The DataTable therefore holds only loadable, accessible
                    // documents.
                    if (ClsDocumento.GetPermessoDocumento(doc.idCategoria, cDoc, ref bDaSalvare) == ClsStrutture.enumPermessi.eNoPermessi)
                    {
                        continue;
                    }
                    lstDocRet.Add(cDoc);

                }
                return ClsDocumento.ConvertToDataTable(lstDocRet, ref dtRet, ref Errore);
            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }


        /// <summary>
        /// Funzione che ritorna lo zip dei documenti totali (documenti in fascicoli) dati gli articoli.
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="BUS_Azienda"></param>
        /// <param name="BUS_Ditta"></param>
        /// <param name="ListCodArticolo"></param>
        /// <param name="PathTmp"></param>
        /// <param name="NomeZip"></param>
        /// <param name="bDocEstesi"></param>
        /// <param name="bytesFileZip"></param>
        /// <param name="bReturnStream">se true resituisce i byte dello zip ed elimina il file zip, altrimenti non setta la variabile byteFileZip</param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetZipDocumentiArticoliTotali(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, List<string> ListCodArticolo, string PathTmp, string NomeZip, bool bDocEstesi, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // Gathers the documents of every article in ListCodArticolo into one list and zips
                // them together.
                List<Documento> lstDoc = new List<Documento>();
                // Per-article results are merged in order. List.Contains uses Documento's
                // equality, so whether a document shared by two articles appears once depends on
                // how Documento compares. The same instance returned for articles A and B is added
                // only once.
                foreach (string ar_codart in ListCodArticolo)
                {
                    List<Documento> lDoc = ClsFiltro.GetListaDocumentiByCodArticolo(BUS_Azienda, BUS_Ditta, ar_codart, bDocEstesi);
                    // A null or empty result for one article is skipped, so an unknown code does
                    // not stop the remaining articles.
                    if (lDoc != null && lDoc.Count > 0)
                    {
                        for (int i = 0; i < lDoc.Count; i++)
                        {
                            if (!lstDoc.Contains(lDoc[i]))
                            {
                                lstDoc.Add(lDoc[i]);
                            }
                        }
                    }
                }
                string tmpDeletePath = "";
                // The zip is then expected at PathTmp\NomeZip. The working folder GetZipFile
                // reports in tmpDeletePath is deleted right away, whether zipping succeeded or
                // not.
                bool bRes = ClsDocumento.GetZipFile(PathTmp, GestoreFramework.ClsFramework.Login, NomeZip, lstDoc, out tmpDeletePath, out Errore);
                ClsGestoreFiles.DeletePath(tmpDeletePath, false);
                // When bReturnStream is false, bytesFileZip is left as passed in, and the zip
                // stays on disk for the caller to use and remove.
                if (bReturnStream)
                {
                    string tmpZipPath = Path.Combine(PathTmp, NomeZip);
                    // A missing zip is reported in Errore while the method returns true. Callers
                    // must check Errore as well as the result to tell "no documents" from a full
                    // success.
                    if (!ClsGestoreFiles.EsistenzaFile(tmpZipPath, false))
                    {
                        Errore = " Documenti non trovati.";
                        return true;
                    }

                    MemoryStream memorystreamRet = new MemoryStream();
                    FileStream SourceStream = new FileStream(tmpZipPath, FileMode.Open, FileAccess.Read);
                    // The buffer is sized from the file length, and the int casts need that length
                    // to fit in Int32. The zip is deleted after reading, so only the bytes remain.
                    bytesFileZip = new byte[SourceStream.Length];
                    SourceStream.Read(bytesFileZip, 0, (int)SourceStream.Length);
                    memorystreamRet.Write(bytesFileZip, 0, (int)SourceStream.Length);
                    SourceStream.Close();
                    memorystreamRet.Close();
                    ClsGestoreFiles.DeletePath(tmpZipPath, false);
                }
                // The result is GetZipFile's own, so a false from zipping is still returned after
                // cleanup and after any read.
                return bRes;

            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Funzione che ritorna un singolo documento come stream (array di byte)
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="BUS_Azienda"></param>
        /// <param name="BUS_Ditta"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <param name="bytesFile"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetDocumento(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, int idCategoria, int idDocumento, ref byte[] bytesFile, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // The document is loaded by category and id, and its permission is checked before
                // any byte is read. eNoPermessi returns the insufficient-permissions message and
                // leaves bytesFile as passed in.
                ClsDocumento cDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                bool bDaSalvare = false;
                if (ClsDocumento.GetPermessoDocumento(idCategoria, cDoc, ref bDaSalvare) == ClsStrutture.enumPermessi.eNoPermessi)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessaggioPermessiInsufficienti, new string[0]);
                    return false;
                }
                Stream fileStreamed = cDoc.StreamFile;

                // Disposing the BinaryReader also closes StreamFile. ReadBytes starts at the
                // current position, so the stream is expected to be at its start; otherwise fewer
                // bytes than Length come back.
                using (BinaryReader br = new BinaryReader(fileStreamed))
                {
                    bytesFile = br.ReadBytes((int)fileStreamed.Length);
                }
                return true;

            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Funzione che ritorna lo zip dei documenti totali dato un articolo, oppure dei documenti selezionati
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="BUS_Azienda"></param>
        /// <param name="BUS_Ditta"></param>
        /// <param name="CodArticolo"></param>
        /// <param name="PathTmp"></param>
        /// <param name="NomeZip"></param>
        /// <param name="bDocSelezionati"></param>
        /// <param name="ListaDocumentiEvreto"></param>
        /// <param name="bDocEstesi"></param>
        /// <param name="bytesFileZip"></param>
        /// <param name="bReturnStream">se true resituisce i byte dello zip ed elimina il file zip, altrimenti non setta la variabile byteFileZip</param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetZipDocumenti(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string CodArticolo, string PathTmp, string NomeZip, bool bDocSelezionati, List<DocumentoEvreto> ListaDocumentiEvreto, bool bDocEstesi, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // Chooses the document set to zip, then follows the same zip, cleanup and read
                // sequence as SDK_Gestione_GetZipDocumentiArticoliTotali.
                List<Documento> lstDoc = new List<Documento>();
                // With bDocSelezionati set, the zip is built from the caller's list, and each
                // entry keeps only its category and document id. Otherwise all documents of
                // CodArticolo are taken, with bDocEstesi forwarded to the query.
                if (bDocSelezionati)
                {
                    lstDoc = ListaDocumentiEvreto.AsEnumerable().Select(x => new Documento
                    {
                        idCategoria = x.CodCategoria,
                        idDocumento = x.IdDocumento
                    }).ToList();
                }
                else
                {
                    lstDoc = ClsFiltro.GetListaDocumentiByCodArticolo(BUS_Azienda, BUS_Ditta, CodArticolo, bDocEstesi);
                }
                string tmpDeletePath = "";
                // The working folder is deleted immediately, whatever GetZipFile returned.
                bool bRes = ClsDocumento.GetZipFile(PathTmp, GestoreFramework.ClsFramework.Login, NomeZip, lstDoc, out tmpDeletePath, out Errore);
                ClsGestoreFiles.DeletePath(tmpDeletePath, false);
                if (bReturnStream)
                {
                        string tmpZipPath = Path.Combine(PathTmp, NomeZip);
                        // Here a missing zip returns false with " Il file zip non esiste.",
                        // whereas the other zip methods in this file return true in that case.
                        if (!ClsGestoreFiles.EsistenzaFile(tmpZipPath, false))
                        {
                            Errore = " Il file zip non esiste.";
                            return false;
                        }
                        MemoryStream memorystreamRet = new MemoryStream();
                        FileStream SourceStream = new FileStream(tmpZipPath, FileMode.Open, FileAccess.Read);
                        bytesFileZip = new byte[SourceStream.Length];
                        SourceStream.Read(bytesFileZip, 0, (int)SourceStream.Length);
                        memorystreamRet.Write(bytesFileZip, 0, (int)SourceStream.Length);
                        SourceStream.Close();
                        memorystreamRet.Close();
                        // The zip file is removed once its bytes are in bytesFileZip.
                        ClsGestoreFiles.DeletePath(tmpZipPath, false);
                }
                return bRes;

            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }

    
        public bool SDK_Gestione_GetDocMagazzino(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string PathTmp, string NomeZip, string Tipork,string Anno, string Serie , string Numero, out string Errore)
        {
            byte[] bytesFileZip = null;
            // Passes bReturnStream as false, so the zip is left at PathTmp\NomeZip and no bytes
            // reach the caller; only the result and Errore come back.
            return SDK_Gestione_GetDocMagazzino(utente, codDitta, BUS_Azienda, BUS_Ditta, PathTmp, NomeZip, Tipork, Anno, Serie,Numero, ref bytesFileZip, false, out Errore);
        }
  
        /// <summary>
        /// GEstione.dll test scrittura
        /// </summary>
        /// <param name="path"></param>
        /// <returns></returns>
        public string SDK_Gestione_TestScrittura(string path)
        {
            // esito starts as "Test ok" and is passed by ref to ScriviFile, which writes "ciao"
            // into test.txt under path. The method returns whatever esito holds afterwards.
            string esito = "Test ok";
            ClsGestoreFiles.ScriviFile(path, "test.txt", "ciao", false, ref esito);
            return esito;
        }
        public string SDK_Gestione_testCK()
        {
            try
            {
                string Errore = "",tmpDeletePath = "";
                // Casting null selects the ComprimiCartella overload that takes List<Documento>.
                // The call runs with a null list and empty strings, and the method returns either
                // the resulting Errore or the full exception text.
                ClsZip.ComprimiCartella((List<Documento>)null, "", false, false, "", false, "", false, out tmpDeletePath, out Errore);
                return Errore;
            }
            catch (Exception e)
            {
                return e.ToString();
            }
        }

        /// <summary>
        /// Ritorna lo zip dei documenti associati ad un codice alfanumerico e l'elenco degli articoli collegati
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="CodiceAlfanumerico"></param>
        /// <param name="PathTmp"></param>
        /// <param name="NomeZip"></param>
        /// <param name="codCategoria"></param>
        /// <param name="ListaArticoliEvreto"></param>
        /// <param name="bytesFileZip"></param>
        /// <param name="bReturnStream"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_DocumentiByCodiceAlfanumericoLotto(string utente, string codDitta, string CodiceAlfanumerico, string PathTmp,string NomeZip, int codCategoria, ref List<ArticoliEvreto> ListaArticoliEvreto, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {

            Errore = "";
            string messaggioLoggato = "";
            Dictionary<string, string> lstArticoli = new Dictionary<string, string>();
            // ListaArticoliEvreto is replaced at entry, so the caller's previous content is
            // discarded on every path, including failures.
            ListaArticoliEvreto = new List<ArticoliEvreto>();
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }


                string DittaBusiness = ClsFramework.DittaBusiness;
                string AziendaBusiness = ClsFramework.AziendaBusiness;
                // The business firm and company come from ClsFramework after initialization. If
                // either is empty, the call fails with a message naming codDitta.
                if (string.IsNullOrEmpty(DittaBusiness) || string.IsNullOrEmpty(AziendaBusiness))
                {
                    Errore = "Nessuna ditta business associata alla ditta :'" + codDitta + "'";
                    return false;
                }

                // The query returns the documents linked to the alphanumeric code within
                // codCategoria. Through lstArticoli it also fills the linked articles, keyed by
                // article code with the description as value.
                List<Documento> lstDoc = ClsFiltro.GetListaDocumentiByCodAlafnumericoLotto(AziendaBusiness, DittaBusiness, CodiceAlfanumerico, codCategoria, ref lstArticoli);
                // Null and empty results both return true with "Nessun documento trovato".
                // Articles are copied only at the end, so ListaArticoliEvreto stays empty in these
                // cases.
                if (lstDoc == null)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }
                if (lstDoc.Count == 0)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }

                // messaggioLoggato gathers progress text that appears only when an exception is
                // caught, where it is placed before the message to show how far the method got.
                messaggioLoggato += "PathTmp " + PathTmp + " NomeZip:" + NomeZip + " Doc "+ lstDoc.Count;
                
                string tmpDeletePath = "";
              
                bool bRes = ClsDocumento.GetZipFile(PathTmp, GestoreFramework.ClsFramework.Login, NomeZip, lstDoc, out tmpDeletePath, out Errore);


                messaggioLoggato += "PathTmpDelete " + tmpDeletePath + " Errore:" + Errore;

                ClsGestoreFiles.DeletePath(tmpDeletePath, false);
                messaggioLoggato += "file zip ok ";

                if (bReturnStream)
                {
                    string tmpZipPath = Path.Combine(PathTmp, NomeZip);
                    // A missing zip returns true before the articles are copied, so the caller
                    // gets the message and an empty article list.
                    if (!ClsGestoreFiles.EsistenzaFile(tmpZipPath, false))
                    {
                        Errore = "Nessun documento trovato";
                        return true;
                    }

                    MemoryStream memorystreamRet = new MemoryStream();
                    FileStream SourceStream = new FileStream(tmpZipPath, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[SourceStream.Length];
                    SourceStream.Read(bytesFileZip, 0, (int)SourceStream.Length);
                    memorystreamRet.Write(bytesFileZip, 0, (int)SourceStream.Length);
                    SourceStream.Close();
                    memorystreamRet.Close();
                    ClsGestoreFiles.DeletePath(tmpZipPath, false);
                }

                // Each dictionary entry becomes one ArticoliEvreto with code and description, in
                // the dictionary's enumeration order.
                foreach (KeyValuePair<string, string> kvp in lstArticoli)
                {
                    ArticoliEvreto art = new ArticoliEvreto();
                    art.CodArticolo = kvp.Key;
                    art.DescArticolo = kvp.Value;
                    ListaArticoliEvreto.Add(art);
                }




                // The result is GetZipFile's, independent of how many articles were found.
                return bRes;
            }
            catch (Exception e)
            {
                Errore = messaggioLoggato + "     Attenzione non è stato possibile restituire i documenti associati. Err:" + e.Message;
                return false;
            }
        }

        public bool SDK_Gestione_GetListaDocumentiByOrdini(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string PathTmp, string NomeZip, string Tipork, string Anno, string Serie, string Numero, int? versione, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            string messaggioLoggato = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // Documents are searched by order type, year, series, number and an optional
                // version within BUS_Ditta; a null versione is passed on as null. The rest follows
                // the same zip sequence as the lot-code method.
                List<Documento> lstDoc = ClsFiltro.GetListaDocumentiByOrdini(BUS_Ditta, Tipork, Anno, Serie, Numero, versione);
                // Null and empty results are both reported as "Nessun documento trovato" with a
                // true result, and no zip is attempted.
                if (lstDoc == null)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }
                if (lstDoc.Count == 0)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }

                messaggioLoggato += "PathTmp " + PathTmp + " NomeZip:" + NomeZip + " Doc " + lstDoc.Count;

                string tmpDeletePath = "";

                // As in the other zip methods, the zip is expected at PathTmp\NomeZip afterwards,
                // and tmpDeletePath names the working folder that is removed next.
                bool bRes = ClsDocumento.GetZipFile(PathTmp, GestoreFramework.ClsFramework.Login, NomeZip, lstDoc, out tmpDeletePath, out Errore);


                messaggioLoggato += "PathTmpDelete " + tmpDeletePath + " Errore:" + Errore;

                ClsGestoreFiles.DeletePath(tmpDeletePath, false);
                messaggioLoggato += "file zip ok ";

                if (bReturnStream)
                {
                    string tmpZipPath = Path.Combine(PathTmp, NomeZip);
                    // A missing zip returns true with a message, so Errore must be checked
                    // alongside the result.
                    if (!ClsGestoreFiles.EsistenzaFile(tmpZipPath, false))
                    {
                        Errore = "Nessun documento trovato.";
                        return true;
                    }

                    MemoryStream memorystreamRet = new MemoryStream();
                    FileStream SourceStream = new FileStream(tmpZipPath, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[SourceStream.Length];
                    SourceStream.Read(bytesFileZip, 0, (int)SourceStream.Length);
                    memorystreamRet.Write(bytesFileZip, 0, (int)SourceStream.Length);
                    SourceStream.Close();
                    memorystreamRet.Close();
                    ClsGestoreFiles.DeletePath(tmpZipPath, false);

                }
                
                // The result is GetZipFile's, returned after cleanup and any read of the bytes.
                return bRes;
            }
            catch (Exception e)
            {
                Errore = messaggioLoggato + "     Attenzione non è stato possibile restituire i documenti associati. Err:" + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Ritorna lo zip dei documenti associati ad un documento di magazzino
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="BUS_Azienda"></param>
        /// <param name="BUS_Ditta"></param>
        /// <param name="PathTmp"></param>
        /// <param name="NomeZip"></param>
        /// <param name="Tipork">Tipo o chiave di riga</param>
        /// <param name="Anno">Anno Doc</param>
        /// <param name="Serie">Serie</param>
        /// <param name="Numero">Numero Doc</param>
        /// <param name="bytesFileZip"></param>
        /// <param name="bReturnStream"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetDocMagazzino(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string PathTmp, string NomeZip, string Tipork, string Anno, string Serie, string Numero, ref byte[] bytesFileZip, bool bReturnStream,  out string Errore)
        {
            Errore = "";
            string messaggioLoggato = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // Documents are those linked to the warehouse document identified by Tipork, Anno,
                // Serie and Numero within BUS_Ditta.
                List<Documento> lstDoc = ClsFiltro.GetListaDocumentiByDocMagazzino(BUS_Ditta, Tipork, Anno, Serie, Numero);
                // Null and empty results return true with "Nessun documento trovato", before any
                // zip work or file access.
                if (lstDoc == null)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }
                if(lstDoc.Count == 0)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }


                messaggioLoggato += "PathTmp " + PathTmp + " NomeZip:" + NomeZip + " Doc " + lstDoc.Count;
                string tmpDeletePath = "";
                
                // GetZipFile's message overwrites Errore here and is also added to the trace text.
                bool bRes = ClsDocumento.GetZipFile(PathTmp, GestoreFramework.ClsFramework.Login, NomeZip, lstDoc, out tmpDeletePath, out Errore);
                
                
                messaggioLoggato += "PathTmpDelete " + tmpDeletePath + " Errore:" + Errore;
                
                ClsGestoreFiles.DeletePath(tmpDeletePath, false);
                messaggioLoggato += "file zip ok ";
                
                if (bReturnStream)
                {
                    string tmpZipPath = Path.Combine(PathTmp, NomeZip);
                    // If the zip was not produced, the method returns true with the not-found
                    // message, after the working folder has already been deleted.
                    if (!ClsGestoreFiles.EsistenzaFile(tmpZipPath, false))
                    {
                        Errore = "Nessun documento trovato";
                        return true;
                    }

                    MemoryStream memorystreamRet = new MemoryStream();
                    FileStream SourceStream = new FileStream(tmpZipPath, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[SourceStream.Length];
                    SourceStream.Read(bytesFileZip, 0, (int)SourceStream.Length);
                    memorystreamRet.Write(bytesFileZip, 0, (int)SourceStream.Length);
                    SourceStream.Close();
                    memorystreamRet.Close();
                    ClsGestoreFiles.DeletePath(tmpZipPath, false);
                }
                // The result is GetZipFile's; when bReturnStream is false the zip stays on disk.
                return bRes;
            }
            catch (Exception e)
            {
                Errore = messaggioLoggato + "     Attenzione non è stato possibile restituire i documenti associati. Err:" + e.Message;
                return false;
            }

    }

        /// <summary>
        /// Ritorna un'elenco delle categorie esistenti nel Gestione.dll
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codDitta">Ditta web </param>
        /// <param name="lstCategorie">Lista delle categorie</param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetElencocategorie(string utente, string codDitta, out List<Categorie> lstCategorie, out string Errore)
        {
            lstCategorie = new List<Categorie>();
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // Categories come back ordered by description, ascending, with the optional filter
                // left null. Only code and description are copied, so numRecord is not set by this
                // method.
                string campoOrderBy = "Descrizione";
                bool desc = false;
                int? bfiltra = null;
                foreach (GestoreFramework.TestaCategoria t in ClsCategoria.GetTestateVisibiliOrderBy(campoOrderBy, desc, bfiltra))
                {
                    Categorie cat = new Categorie();
                    // Codice is nullable, and .Value throws InvalidOperationException for a header
                    // without a code; the catch turns that into the generic message.
                    cat.CodiceCategoria = t.Codice.Value;
                    cat.DescCategoria = t.Descrizione;
                    lstCategorie.Add(cat);
                }

                return true;
            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + e.Message;
                return false;
            }
        }
        private static bool IsPathInCartella(string cartella, string percorso)
        {
            // Returns whether percorso, once resolved to an absolute path, lies inside cartella;
            // an empty cartella means the current directory. The separator is appended so a
            // sibling with the same prefix does not match. With cartella "C:\tmp", "C:\tmp\a.pdf"
            // passes, "C:\tmp2\a.pdf" fails, and "C:\tmp\..\a.pdf" resolves to "C:\a.pdf" and
            // fails. Case is ignored.
            string baseFull = Path.GetFullPath(string.IsNullOrEmpty(cartella) ? "." : cartella);
            if (!baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()))
            {
                baseFull += Path.DirectorySeparatorChar;
            }
            string full = Path.GetFullPath(percorso);
            return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Funzione che permette di associare un file a un ordine.
        /// </summary>
        /// <param name="codDitta">Codice ditta relativa al gestionale Business in uso</param>
        /// <param name="tipoOggetto">Tipo Ordine</param>
        /// <param name="anno">Anno Ordine</param>
        /// <param name="serie">serie Ordine</param>
        /// <param name="numeroOrdine">numero ordine</param>
        /// <param name="codCategoria">Codice categoria dove verrà inserito il file associato all'ordine</param>
        /// <param name="nomeFile">Nome del file in memoria</param>
        /// <param name="sfile">Stream con il file in memoria (Es.memoryStream)</param>
        /// <param name="PathTmp">path dove il file verrà salvato temporaneamente</param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_AddFileOrdine(string UtenteBUS, string AziendaBus, string DittaBUS, string utente, string codDitta, string tipoOggetto, int anno, string serie, int numeroOrdine, int codCategoria, Stream sfile, string nomeFile, String PathTmp, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // The storage record for an order-linked file holds object code "ORDINI", register
                // "*", source geDravirio, and the business user, company and firm given.
                // Ordini_CreazioneChiaviSalvataggio then adds the keys for the order identified by
                // type, year, series and number.
                ClsBusSalvataggio InfoSalv = new ClsBusSalvataggio();
                InfoSalv.UtenteBUS = UtenteBUS;
                InfoSalv.AziendaBus = AziendaBus;
                InfoSalv.DittaBUS = DittaBUS;
                InfoSalv.CodiceOggetto = "ORDINI";
                InfoSalv.TipoOggetto = tipoOggetto;
                InfoSalv.Serie = serie;
                InfoSalv.Registro = "*";
                InfoSalv.Provenienza = enumTipoProvenienza.geDravirio;
                if (Ordini_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, ref InfoSalv))
                {
                    // Path.Combine returns nomeFile itself when it is rooted and keeps ".."
                    // segments. The containment check that follows is what rejects names such as
                    // "..\x.pdf", or absolute paths outside PathTmp, before anything is written.
                    string savePath = PathTmp;
                    savePath = Path.Combine(savePath, nomeFile);
                    if (!IsPathInCartella(PathTmp, savePath))
                    {
                        Errore = "Nome file non valido: '" + nomeFile + "'";
                        return false;
                    }

                    // The stream is written to disk before indexing, because indexing takes the
                    // file from savePath.
                    ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, savePath, false, false);

                    // A new ClsIntegrazioneSdk indexes the file into codCategoria with the
                    // prepared storage record. Its result and Errore become this method's result.
                    ClsIntegrazioneSdk sdkGest = new ClsIntegrazioneSdk();
                    return sdkGest.SDKIndicizzazioneAutomatica(InfoSalv, savePath, false, codCategoria, out Errore);
                }
                else
                {
                    // This branch runs when the storage keys for the order could not be built;
                    // nothing has been written to PathTmp at this point.
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + e.Message;
                return false;
            }
        }
        /// <summary>
        /// Funzione che permette di associare un file a un documento di magazzino.
        /// </summary>
        /// <param name="codDitta">Codice ditta relativa al gestionale Business in uso</param>
        /// <param name="tipoOggetto">Tipo documento</param>
        /// <param name="anno">Anno documento</param>
        /// <param name="serie">serie documento</param>
        /// <param name="numeroDoc">numero documento</param>
        /// <param name="codCategoria">Codice categoria dove verrà inserito il file associato al documento</param>
        /// <param name="nomeFile">Nome del file in memoria</param>
        /// <param name="sfile">Stream con il file in memoria (Es.memoryStream)</param>
        /// <param name="PathTmp">path dove il file verrà salvato temporaneamente</param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_AddFileDocMag(string utente, string codDitta, string UtenteBUS, string tipoOggetto, int anno, string serie, int numeroDoc, int numReg, string datareg, int codCategoria, Stream sfile, string nomeFile, String PathTmp, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // The flow matches SDK_Gestione_AddFileOrdine, but company and firm come from
                // ClsFramework after initialization, the object code is "DOC_MAG", and the keys
                // also use numReg and datareg.
                string bbDitta = ClsFramework.DittaBusiness;
                string bbAzienda = ClsFramework.AziendaBusiness;
                ClsBusSalvataggio InfoSalv = new ClsBusSalvataggio();
                InfoSalv.UtenteBUS = UtenteBUS;
                InfoSalv.AziendaBus = bbAzienda;
                InfoSalv.DittaBUS = bbDitta;
                InfoSalv.CodiceOggetto = "DOC_MAG";
                InfoSalv.TipoOggetto = tipoOggetto;
                InfoSalv.Serie = serie;
                InfoSalv.Registro = "*";
                InfoSalv.Provenienza = enumTipoProvenienza.geDravirio;
                if (DocMag_CreazioneChiaviSalvataggio(bbAzienda, bbDitta, tipoOggetto, anno, serie, numeroDoc, numReg,datareg, ref InfoSalv))
                {
                    string savePath = PathTmp;
                    savePath = Path.Combine(savePath, nomeFile);
                    // Same containment check as for orders: a nomeFile that resolves outside
                    // PathTmp is rejected before the stream is saved.
                    if (!IsPathInCartella(PathTmp, savePath))
                    {
                        Errore = "Nome file non valido: '" + nomeFile + "'";
                        return false;
                    }

                    ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, savePath, false, false);

                    // The file saved at savePath is indexed into codCategoria by a new
                    // ClsIntegrazioneSdk, whose result is returned directly.
                    ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
                    return sdk.SDKIndicizzazioneAutomatica(InfoSalv, savePath, false, codCategoria, out Errore);
                }
                else
                {
                    // Reached when DocMag_CreazioneChiaviSalvataggio returns false; no file has
                    // been written yet.
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception e)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + e.Message;
                return false;
            }
        }

    }
}
