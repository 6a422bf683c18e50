/*
 * Handles how a document joins and leaves a batch (lotto), exports a category's archived files,
 * copies and resets system fields, and fills category fields from an electronic invoice XML.
 * InsertIntoLotto runs a chain of checks, then GetInfoCampo maps up to two break fields of the
 * document type to the category's field name and description. It finds the document's values for
 * them and either writes them onto an empty batch or compares them with the batch's values through
 * CheckCampiRotturaEsistenti before inserting the batch row. DeleteFromLotto undoes the link only
 * while the batch is open. ValorizzaAttributiFEdaFile loads the XML once, extracts each mapped
 * field by its XPath and trimming rules, and passes the values to AggiornaAttributi.
 */
namespace GestoreFramework
{
    using GestoreFiles;
    using GestoreMessaggi;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.IO;
    using System.Security.Cryptography.X509Certificates;
    using System.Xml;
    using System.Xml.Serialization;
    using Utility;

    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        #region gestione lotti
        /// <summary>
        /// Adds the current document to the open batch of its category's document type and grouping
        /// class. It returns true only when every check passes, the batch row is inserted and the
        /// batch header update succeeds. On any false result err holds the reason, except when an
        /// insert or update reports -1. Any exception is caught and its message returned in err.
        /// </summary>
        public bool InsertIntoLotto(out string err)
        {
            err = "";
            string methodName = "InsertIntoLotto";
            Cls_Base.GetChiamante(NomeClasse, methodName);

            //controlli 
            //1) il documento ha un file associato?
            //2) la tipologia documento/cat ha il campo lotto?
            //cercare i lotti attivi della categoria specificata, 
            //in base ai campi di rottura,devo aggiungere il file selezionato al lotto corretto
            try
            {
                // The checks run from the cheapest to the most expensive, so a document without a
                // file fails before any lookup of categories or batches.
                if (string.IsNullOrEmpty(PathCompletoFile))
                {
                    err = "Il documento non ha file associato.";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaFile(PathCompletoFile, true))
                {
                    err = "Il file associato al documento corrente non esiste.";
                    return false;
                }

                int IdAssociato;
                // A document already linked to any batch is rejected here, so one document never
                // ends up in two batches through this method.
                if (this.IsInLotto(out IdAssociato))
                {
                    err = "Il  documento corrente risulta essere già associato a lotti.";
                    return false;
                }

                // idCategoria.Value throws if the document has no category id; the catch below
                // turns that into err.
                ClsCategorieAs categoriaAssociata = ClsCategorieAs.GetByCodCategoria(idCategoria.Value);
                if (categoriaAssociata == null)
                {
                    err = "La categoria non è associata a nessuna tipologia documento e, quindi, il documento non è associabile a nessun lotto";
                    return false;
                }

                // Only one header is fetched, the batch that matches both the document type and
                // the grouping class of the category; null means no such open batch.
                ClsASLottiTestata lottoAssociati = ClsASLottiTestata.GetByTipoDocumentoClasseRagg(categoriaAssociata.CodTipoDocumento.Value, categoriaAssociata.CodClasseRaggruppamento);
                if (lottoAssociati == null)
                {
                    err = "Non esistono lotti aperti che abbiano la stessa tipologia documento e classe di raggruppamento della categoria " +
                          " pertanto il documento non è associabile al lotto ";
                    return false;
                }

                ClsAsCategorieDocumentiCorpo_Collection listaMappature = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categoriaAssociata.CodCategoria.Value, true);
                string msgErrore;
                // Every field of the document type must be mapped to a category field, otherwise
                // the break values looked up later could not be found in the document.
                if (!ClsAsCategorieDocumentiCorpo.ValidaEsistenzaMappatura(categoriaAssociata, listaMappature, out msgErrore))
                {
                    err = "Esistono  campi della tipologia documento non associati alla categoria. " + msgErrore;
                    return false;
                }

                int? CodCampoRottura = null;
                int? CodCampoRottura2 = null;

                CorpoTipoDocumento_Collection camposRottura = CorpoTipoDocumento.GetByCodTipoDocumento(categoriaAssociata.CodTipoDocumento.Value);
                if (camposRottura != null)
                {
                    // Only the first two fields flagged CampoRottura are used, in the order the
                    // collection returns them; a third flagged field is ignored.
                    List<CorpoTipoDocumento> lstCampoRottura = camposRottura.FindAll(x => x.CampoRottura);
                    if (lstCampoRottura != null)
                    {
                        if (lstCampoRottura.Count > 0)
                            CodCampoRottura = lstCampoRottura[0].CodCampo;

                        if (lstCampoRottura.Count > 1)
                            CodCampoRottura2 = lstCampoRottura[1].CodCampo;
                    }
                }

                string nomeCampoRotturaInCategoria = "";
                string descrizioneCampoRotturaInCategoria = "";

                int? CodCampoCategoriaRottura = null;
                // GetInfoCampo leaves err set and returns false when the type field has no
                // matching category field or that field lacks a name or description.
                if (CodCampoRottura != null)
                    if (!GetInfoCampo(categoriaAssociata, CodCampoRottura, out CodCampoCategoriaRottura, out nomeCampoRotturaInCategoria, out descrizioneCampoRotturaInCategoria, out err))
                        return false;

                string nomeCampoRotturaInCategoria2 = "";
                string descrizioneCampoRotturaInCategoria2 = "";

                int? CodCampoCategoriaRottura2 = null;
                if (CodCampoRottura2 != null)
                    if (!GetInfoCampo(categoriaAssociata, CodCampoRottura2, out CodCampoCategoriaRottura2, out nomeCampoRotturaInCategoria2, out descrizioneCampoRotturaInCategoria2, out err))
                        return false;

                // The rows already in the batch decide the branch below: with no rows the document
                // fixes the batch's break values, with rows it must match them.
                ClsASLottiCorpo_Collection testeLottoAssociate = ClsASLottiCorpo.GetByLotto(lottoAssociati.Codice.Value);
                bool isNuovoLotto = false;

                // The flag is true when the batch already holds at least one document.
                if (testeLottoAssociate != null && testeLottoAssociate.Count > 0)
                    isNuovoLotto = true;

                ValoriCorpoDocumento campoRotturaDoc = null, campoRotturaDoc2 = null;

                if (CodCampoRottura != null)
                {
                    // When CodCampoRottura is set, GetInfoCampo has succeeded, so
                    // CodCampoCategoriaRottura has a value here. The document value is matched on
                    // description, name and field number all together; if none matches,
                    // campoRotturaDoc stays null.
                    campoRotturaDoc = ValoriCorpo.Find(x => x.CorpoCat.Descrizione == descrizioneCampoRotturaInCategoria && x.CorpoCat.Nome == nomeCampoRotturaInCategoria && x.CorpoCat.NumCampo == CodCampoCategoriaRottura.Value);

                    campoRotturaDoc2 = null;
                    if (CodCampoCategoriaRottura2 != null)
                        campoRotturaDoc2 = ValoriCorpo.Find(x => x.CorpoCat.Descrizione == descrizioneCampoRotturaInCategoria2 && x.CorpoCat.Nome == nomeCampoRotturaInCategoria2 && x.CorpoCat.NumCampo == CodCampoCategoriaRottura2.Value);
                }

                // First document of the batch: its break values become the batch's reference
                // values. ValoreCampoRottura is left as it was when the document has no matching
                // value, while ValoreCampoRottura2 is cleared to "" unless a second value exists.
                if (!isNuovoLotto)
                {
                    //lotto nuovo
                    if (campoRotturaDoc != null)
                        lottoAssociati.ValoreCampoRottura = campoRotturaDoc.Valore;

                    if (CodCampoCategoriaRottura2 != null && campoRotturaDoc2 != null)
                        lottoAssociati.ValoreCampoRottura2 = campoRotturaDoc2.Valore;
                    else
                        lottoAssociati.ValoreCampoRottura2 = "";

                    lottoAssociati.Update();
                }
                else if (CodCampoRottura != null)
                {
                    // Batch with documents: each break value of this document must equal the
                    // batch's stored value. For example, with the batch set to 2024 and the
                    // document holding 2023 the insert stops with the mismatch message.
                    if (!CheckCampiRotturaEsistenti(categoriaAssociata, lottoAssociati.ValoreCampoRottura, CodCampoRottura, descrizioneCampoRotturaInCategoria, campoRotturaDoc, out err))
                        return false;

                    if (CodCampoRottura2 != null && !CheckCampiRotturaEsistenti(categoriaAssociata, lottoAssociati.ValoreCampoRottura2, CodCampoRottura2, descrizioneCampoRotturaInCategoria2, campoRotturaDoc2, out err))
                        return false;
                }

                //controlla se l'utente ha le abilitazioni necessarie per effettuare l'inserimento in lotti
                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out err))
                    return false;

                // CodCampo holds the document id in the batch row, so the lookup by batch,
                // category and document id finds an existing link for this document.
                ClsASLottiCorpo documentoCorpoLotto = ClsASLottiCorpo.GetByPk(lottoAssociati.Codice, categoriaAssociata.CodCategoria, IdDocumento);
                if (documentoCorpoLotto != null)
                {
                    err = "Documento già associato al lotto";
                    //l'utente è abilitato però  il documento è già stato salvato
                    return false;
                }

                //salvataggio file in lotti
                ClsASLottiCorpo docCorpoLotto = new ClsASLottiCorpo
                {
                    CodLotto = lottoAssociati.Codice,
                    CodCategoria = categoriaAssociata.CodCategoria,
                    CodCampo = IdDocumento,
                    RespintoDaSolrilin = ""
                };

                // Insert returns -1 on failure; any other value is taken as success.
                int IdInCorpoLotto = docCorpoLotto.Insert();
                if (IdInCorpoLotto != -1)
                {
                    //salvataggio in testata lotto dell'utente: utente e data di ultima modifica
                    lottoAssociati.DataUltimaModifica = DateTime.Now;
                    // The header's last change date is stamped only after the row is in, and the
                    // result of this update decides the return value.
                    if (lottoAssociati.Update() == -1)
                        return false;
                    else
                        return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Compares a document's break value with the value stored on the batch, using the type of
        /// the document-type field to choose the comparison. Integer fields compare as numbers and
        /// all other types compare as text ignoring case; a missing field or a field without a type
        /// fails.
        /// </summary>
        private static bool CheckCampiRotturaEsistenti(ClsCategorieAs categoriaAssociata, string lottoValoreCampoRottura, int? codCampoRottura, string descrizioneCampoRotturaInCategoria, ValoriCorpoDocumento CampoRottura, out string err)
        {
            err = "";
            // The type field is looked up by document type and field code; codCampoRottura must
            // have a value, as the callers ensure.
            CorpoTipoDocumento campoRotturaAssociatoAiLotti = CorpoTipoDocumento.GetByPk(categoriaAssociata.CodTipoDocumento.Value, codCampoRottura.Value);
            if (campoRotturaAssociatoAiLotti == null)
            {
                err = "Attenzione non esistono campi rottura per il documento associato. ";
                return false;
            }
            else if (string.IsNullOrEmpty(campoRotturaAssociatoAiLotti.Tipo))
            {
                err = "Non si è riusciti a determinare il tipo di un campo di rottura della tipologia documento, pertanto il documento non è associabile. ";
                return false;
            }
            else if (campoRotturaAssociatoAiLotti.Tipo == Utility.Tipo.GetIntero())
            {
                if (Convert.ToDouble(CampoRottura.Valore) != Convert.ToDouble(lottoValoreCampoRottura))
                {
                    err = " Non è possibile associare il documento a lotti in quanto c'è un'incongruenza in un campo di rottura.  Il campo " + descrizioneCampoRotturaInCategoria + " dovrebbe avere valore " + lottoValoreCampoRottura + " affinché il file possa essere associato al lotto.";
                    return false;
                }
            }
            else
            {
                // Text comparison lowercases both sides, so "ABC" on the batch and "abc" on the
                // document match.
                if (CampoRottura.Valore.ToLower() != lottoValoreCampoRottura.ToLower())
                {
                    err = " Non è possibile associare il documento a lotti in quanto c'è un'incongruenza in un campo di rottura.  Il campo " + descrizioneCampoRotturaInCategoria + " dovrebbe avere valore " + lottoValoreCampoRottura + " affinché il file possa essere associato al lotto.";
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Resolves a break field of the document type to the category field linked to it and
        /// returns that field's number, name and description. A null codCampoRottura returns true
        /// with null number and empty strings, so callers can pass it without checking. The out
        /// values are reset first, so on any failure they hold no partial data.
        /// </summary>
        private static bool GetInfoCampo(ClsCategorieAs categoriaAssociata, int? codCampoRottura, out int? CodCampoCategoriaRottura, out string nomeCampoRotturaInCategoria, out string descrizioneCampoRotturaInCategoria, out string err)
        {
            err = string.Empty;
            CodCampoCategoriaRottura = null;
            nomeCampoRotturaInCategoria = string.Empty;
            descrizioneCampoRotturaInCategoria = string.Empty;
            if (codCampoRottura != null)
            {
                // When several category fields link to the same type field, the first one returned
                // is used.
                ClsASCampiCategorie_Collection campiCategoria = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categoriaAssociata.CodCategoria.Value, codCampoRottura.Value);
                if (campiCategoria != null && campiCategoria.Count > 0)
                {
                    CodCampoCategoriaRottura = campiCategoria[0].CodCampoCategoria;
                }

                if (CodCampoCategoriaRottura == null)
                {
                    err = "Non è presente il collegamento tra un campo rottura della tipologia documento e i campi della categoria . ";
                    return false;
                }

                // The field number alone is not enough for InsertIntoLotto, which also needs the
                // name and description to find the document's value, so both must be present.
                ClsStrutturaProspettive campoCategoria = ClsStrutturaProspettive.GetByCodiceNumCampo(categoriaAssociata.CodCategoria.Value, CodCampoCategoriaRottura.Value);
                if (campoCategoria != null)
                {
                    if (string.IsNullOrEmpty(campoCategoria.Nome))
                    {
                        err = "Non  si è riusciti a ottenere il nome del campo della categoria  associato ad un campo di rottura della tipologia documento, pertanto il record non è associabile al lotto.";
                        return false;
                    }
                    else if (string.IsNullOrEmpty(campoCategoria.Descrizione))
                    {
                        err = "Non  si è riusciti a ottenere  la descrizione del campo della categoria  associato ad un campo di rottura della tipologia documento, pertanto il record non è associabile al lotto.";
                        return false;
                    }
                    else
                    {
                        nomeCampoRotturaInCategoria = campoCategoria.Nome;
                        descrizioneCampoRotturaInCategoria = campoCategoria.Descrizione;
                    }
                }
                else
                {
                    err = "Non  si è riusciti a ottenere il campo della categoria  associato ad un campo di rottura della tipologia documento, pertanto il record non è associabile al lotto.";
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Il documento verrà tolto da eventuali lotti aperti.
        /// Se il documento è in un lotto già spedito a sostitutiva, non verrà tolto.
        /// </summary>
        public bool DeleteFromLotto(out string err)
        {
            err = "";
            string methodName = "InsertIntoLotto";
            Cls_Base.GetChiamante(NomeClasse, methodName);

            try
            {
                int codLotto;
                // The batch code returned here is not used; only the yes or no answer matters.
                if (!IsInLotto(out codLotto))
                {
                    err = "Il documento non è associato a lotti";
                    return false;
                }

                // The whole removal is refused when the batch is no longer open, so rows in closed
                // batches are never deleted.
                if (!IsInLottoAperto())
                {
                    err = "Il documento è associato a un lotto chiuso. Impossibile rimuoverlo";
                    return false;
                }

                //controlla se l'utente ha le abilitazioni necessarie per effettuare l'eliminazione in lotti
                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out err))
                    return false;

                // Every batch row for this category and document is deleted, not only the row in
                // the batch found above.
                ClsASLottiCorpo_Collection lottiCorpo = ClsASLottiCorpo.GetByCategoriaDocumento(this.idCategoria.Value, this.idDocumento.Value);
                foreach (ClsASLottiCorpo lottoCorpo in lottiCorpo)
                {
                    lottoCorpo.Delete();
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        #endregion

        /// <summary>
        /// Delegates to the data layer, passing the user, company, business and filters unchanged.
        /// </summary>
        public static DateTime GetDataUltMod(string login, string codDitta, string strAziendaBus, int idCategoria, List<ClsFiltroGenerico> lstFiltri)
        {
            return DB.EntityDinamica.GetDataULtMod(login, codDitta, strAziendaBus, idCategoria, lstFiltri);
        }

        /// <summary>
        /// Builds a zip of the archived file of the first document that the filters return for the
        /// category. The file is downloaded into the App folder under the application path,
        /// compressed to pathZip as the file name plus ".zip", and the downloaded copy is then
        /// deleted. It returns the zip path on success and "" otherwise, with the error text in
        /// msgErrore.
        /// </summary>
        public static string setZipByCategoria(string login, string codDitta, string strAziendaBus, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string pathZip, ref string msgErrore)
        {
            string ArrayFileDownload = "";
            string FileAllegato = "";
            string nomeFile_senzaLink = "";

            try
            {
                List<int> lstIdDocumenti = GetListaDocumenti(idCategoria, lstFiltri);
                if (lstIdDocumenti != null && lstIdDocumenti.Count > 0)
                {
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, lstIdDocumenti[0], false);
                    nomeFile_senzaLink = doc.getNomeFile(false);
                    string PathDowload = ClsFramework.PATH_APPLICAZIONE + "\\App";

                    doc.DowloadFileInPath(PathDowload, out ArrayFileDownload, false);

                    if (ArrayFileDownload.Trim().Length > 0)
                    {
                        // For example, pathZip C:\Out and file name Fattura01 give
                        // C:\Out\Fattura01.zip.
                        pathZip = System.IO.Path.Combine(pathZip, nomeFile_senzaLink + ".zip");
                        try
                        {
                            // An older zip with the same name is deleted first so compression
                            // always writes a fresh archive.
                            if (ClsGestoreFiles.EsistenzaFile(pathZip, false))
                                ClsGestoreFiles.DeleteFile(pathZip, false);

                            if (ClsZip.ComprimiFile(ArrayFileDownload, "", pathZip, idCategoria, lstIdDocumenti[0], ref msgErrore))
                            {
                                FileAllegato = pathZip;
                                try
                                {
                                    // The temporary download is removed only after a successful
                                    // compression; an IOException while deleting it is ignored so
                                    // the zip is still returned.
                                    ClsGestoreFiles.DeleteFile(ArrayFileDownload, false);
                                }
                                catch (System.IO.IOException)
                                {
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            msgErrore = ex.Message + "/n" + ex.StackTrace;
                        }
                    }

                    else
                        throw new Exception("Nessun file archiaviato");
                }
                else
                    throw new Exception("Nessun file archiaviato");

            }
            catch (Exception ex)
            {
                msgErrore = ex.Message + "/n" + ex.StackTrace;
            }

            return FileAllegato;
        }

        /// <summary>
        /// Downloads the archived file of every document that the filters return for the category
        /// into pathDowload. A failed download adds a line with the file name to msgErrore and the
        /// loop goes on with the next document. An empty list, or an exception, replaces msgErrore
        /// with the exception text, dropping any lines collected so far. The returned string is the
        /// empty string, so callers read the outcome from msgErrore.
        /// </summary>
        public static string setDowloadByCategoria(string login, string codDitta, string strAziendaBus, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string pathDowload, ref string msgErrore)
        {
            string ArrayFileDownload = "";
            string FileAllegato = "";
            string nomeFile_senzaLink = "";

            try
            {

                List<int> lstIdDocumenti = GetListaDocumenti(idCategoria, lstFiltri);
                if (lstIdDocumenti != null && lstIdDocumenti.Count > 0)
                {
                    foreach (int idDocumento in lstIdDocumenti)
                    {
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                        nomeFile_senzaLink = doc.getNomeFile(false);
                        if (!doc.DowloadFileInPath(pathDowload, out ArrayFileDownload, false))
                        {
                            msgErrore = msgErrore + "File: '" + nomeFile_senzaLink + "' non scaricato" + System.Environment.NewLine;
                        }
                    }
                }
                else
                    throw new Exception("Nessun file archiaviato");
            }
            catch (Exception ex)
            {
                msgErrore = ex.Message + "/n" + ex.StackTrace;
            }

            return FileAllegato;
        }

        /// <summary>
        /// The answer comes from the data layer for this document's category and id; both must have
        /// values.
        /// </summary>
        public bool IsDocCancellabile()
        {
            return DB.BUS_SalvataggioDoc.IsdocCancellabile(this.idCategoria.Value, this.idDocumento.Value);
        }

        /// <summary>
        /// Clone di un oggetto documeto (shallow copy)
        /// </summary>
        public object Clone()
        {
            // Reference fields are shared with the copy, so ValoriCorpo and its items are the same
            // objects in both documents; changing a value on the clone changes it on the original
            // too.
            return this.MemberwiseClone();
        }


        /// <summary>
        /// Copia i campi di sistema dal documento originale
        /// </summary>
        public void CopiaCampiSistema(ClsDocumento docOriginale)
        {
            // Fields are matched by name only; a system field that this document does not have is
            // skipped, and only the first field with a given name receives the value.
            foreach (ValoriCorpoDocumento item in docOriginale.ValoriCorpo)
            {
                if (item.CorpoCat.CampoDiSistema)
                {
                    ValoriCorpoDocumento vc = this.ValoriCorpo.Find(x => x.CorpoCat.Nome == item.CorpoCat.Nome);
                    if (vc != null)
                        vc.Valore = item.Valore;
                }
            }

            //Business
            this.BusSalvataggio = docOriginale.BusSalvataggio;
        }

        /// <summary>
        /// Resetta i campi di sistema al loro valore di default (es: per session di revisione)
        /// </summary>
        public void ResetCampiSistema()
        {
            // The download path is cleared along with the field values, so a reset document
            // carries no link to a previously downloaded file.
            pathCompletoFileDowload = "";

            foreach (ValoriCorpoDocumento item in ValoriCorpo)
            {
                if (item.CorpoCat.CampoDiSistema)
                    item.Valore = item.CorpoCat.ValDefault;
            }
        }

        /// <summary>
        /// Clears identity, protocol, extraction lock and revision data so the document can be
        /// saved as a new one. Each name used below must be present among ValoriCorpo, because the
        /// result of Find is used directly and a missing field throws. When a name is set twice the
        /// later value stays, so Numero Revisione and Padre Revisione both end as "0".
        /// </summary>
        public void ResetValoriDaCopia()
        {
            this.idDocumento = 0;
            this.TipoProtocollo = "";
            this.SerieProtocollo = "";
            this.isLockFileEstratto = false;
            // The extraction date goes back to 1 January 1900, written in the current culture's
            // text form, rather than an empty value.
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataFileEstratto")).Valore = new DateTime(1900, 1, 1).ToString();
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFileEstratto")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("UtenteFileEstratto")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataUltimaModifica")).Valore = "";

            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore = "S";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID stato doceasy")).Valore = "";

            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore = "0";

            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore = "";
        }

        /// <summary>
        /// Reads a FatturaPA invoice XML and fills this document's category fields from the
        /// electronic invoice mapping of its category. Each mapped value is cut by the field's
        /// separator and length rules, then AggiornaAttributi stores them keyed by category field
        /// number. When retValueFissi is true it also returns fixed header and body values through
        /// the ref parameters. Mapping errors are appended to strErrori, while other exceptions are
        /// logged as technical errors and return false.
        /// </summary>
        public bool ValorizzaAttributiFEdaFile(string versione, string PathXmlChiaro, bool retValueFissi, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero, ref string strRagioneSociale, ref string CodiceFiscalePrestatore, ref string strErrori)
        {

            try
            {

                //Recupero la mappatura 
                Cls_FE_Mappature_Dettaglio_Collection listFE_MappaturaDettaglio = Cls_FE_Mappature_Dettaglio.GetCampiCategoriaFEDettagli(this.idCategoria.Value);

                // A null list and an empty list give the same message, built from the category
                // description.
                if (listFE_MappaturaDettaglio == null)
                {
                    var categoria = TestaCategoria.GetByPk(this.idCategoria.Value);
                    strErrori += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.nonCiSonoMappatureFeSuqestaCategoria, new string[] { categoria.Descrizione });
                    return false;
                }
                if (listFE_MappaturaDettaglio.Count == 0)
                {
                    var categoria = TestaCategoria.GetByPk(this.idCategoria.Value);
                    strErrori += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.nonCiSonoMappatureFeSuqestaCategoria, new string[] { categoria.Descrizione });
                    return false;
                }


                //Controllo che sia settato almeno un campo mappato
                bool trovato = false;
                foreach (Cls_FE_Mappature_Dettaglio mapping in listFE_MappaturaDettaglio)
                {
                    // The mapping counts as configured when at least one row points to a mapping
                    // header with an id above zero.
                    if (mapping.FE_Mappatura_Testata_ID > 0)
                    {
                        trovato = true;
                    }
                }
                if (!trovato)
                {
                    var categoria = TestaCategoria.GetByPk(this.idCategoria.Value);
                    strErrori += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.nonCiSonoMappatureFeSuqestaCategoria, new string[] { categoria.Descrizione });
                    return false;
                }


                XmlTextReader xtr = new XmlTextReader(PathXmlChiaro);
                // With no resolver, the reader does not fetch external DTDs or entities named in
                // the file while loading.
                xtr.XmlResolver = null;
                XmlDocument fattura = new XmlDocument();
                fattura.Load(xtr);
                xtr.Close();
                XmlElement root = fattura.DocumentElement;

                Dictionary<int, string> valoriMappati = new Dictionary<int, string>();
                //Ricerco i campi valorati nel file
                foreach (Cls_FE_Mappature_Dettaglio mapping in listFE_MappaturaDettaglio)
                {
                    // Rows with a field code of zero or less are not linked to an import field and
                    // are skipped.
                    if (mapping.FE_Codice_Campo > 0)
                    {


                        Cls_FE_Campi_Import campo = GestoreFramework.Cls_FE_Campi_Import.GetByPk(mapping.FE_Codice_Campo);


                        if (campo != null)
                        {
                            try
                            {
                                XmlNode nodoXml = root.SelectSingleNode(campo.XPathNavigator);
                                if (nodoXml != null)
                                {
                                    // Paths are compared after trimming, lowercasing and removing
                                    // spaces and slashes, so
                                    // "/FatturaElettronicaHeader/CedentePrestatore/..." matches
                                    // too. For the seller or buyer company name the import field
                                    // is overridden to keep the first 50 characters.
                                    if ((campo.XPathNavigator.Trim().ToLower().Replace(" ", "").Replace("/", "") == "FatturaElettronicaHeader/CedentePrestatore/DatiAnagrafici/Anagrafica/Denominazione".ToLower().Replace(" ", "").Replace("/", "")) || (campo.XPathNavigator.Trim().ToLower().Replace(" ", "").Replace("/", "") == "FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/Anagrafica/Denominazione".ToLower().Replace(" ", "").Replace("/", "")))
                                    {
                                        //Alert
                                        campo.Separatore = "I";
                                        campo.LunghezzaCampo = 50;
                                        campo.IndiceSeparatore = 0;
                                    }

                                    string valore = nodoXml.InnerText;
                                    // Any separator other than "I" or "F" splits the value and
                                    // keeps the part at IndiceSeparatore. For example, "-" with
                                    // index 1 turns "A-B-C" into "B"; when the separator is absent
                                    // the value becomes a single space. An index past the last
                                    // part throws and the field is skipped.
                                    if (campo.Separatore != null && campo.Separatore != "" && campo.Separatore != "I" && campo.Separatore != "F")
                                    {
                                        char carattereSeparatore = campo.Separatore.ToCharArray()[0];
                                        if (valore.IndexOf(carattereSeparatore) != -1)
                                        {
                                            valore = valore.Split(carattereSeparatore)[campo.IndiceSeparatore];
                                        }
                                        else
                                        {
                                            valore = " ";     // nuova logica di mappatura fe                                       
                                        }
                                    }

                                    // "I" works from the start: a positive length keeps the first
                                    // N characters and a negative length drops the first N. With
                                    // "ABCDEFG", 3 gives "ABC" and -3 gives "DEFG".
                                    if (campo.Separatore != null && campo.Separatore == "I")
                                    {
                                        if (campo.LunghezzaCampo > 0 && valore.Length > campo.LunghezzaCampo)
                                        {
                                            valore = valore.Substring(0, campo.LunghezzaCampo);
                                        }
                                        if (campo.LunghezzaCampo < 0 && valore.Length > Math.Abs(campo.LunghezzaCampo))
                                        {
                                            valore = valore.Substring(Math.Abs(campo.LunghezzaCampo));
                                        }
                                    }

                                    // "F" works from the end: a positive length keeps the last N
                                    // characters and a negative length drops the last N. With
                                    // "ABCDEFG", 3 gives "EFG" and -3 gives "ABCD".
                                    if (campo.Separatore != null && campo.Separatore == "F")
                                    {
                                        if ((campo.LunghezzaCampo > 0 && (valore.Length - campo.LunghezzaCampo) > 0))
                                        {
                                            valore = valore.Substring(valore.Length - campo.LunghezzaCampo);
                                        }

                                        if (campo.LunghezzaCampo < 0 && (valore.Length - Math.Abs(campo.LunghezzaCampo)) > 0)
                                        {
                                            valore = valore.Substring(0, valore.Length - Math.Abs(campo.LunghezzaCampo));
                                        }
                                    }
                                    // Pipe characters are removed from every value. Adding a
                                    // second value for the same category field number throws, and
                                    // the catch below skips that field.
                                    valore = valore.Replace("|", "");
                                    valoriMappati.Add(mapping.numCampoCategoria, valore);
                                }

                            }
                            catch (Exception)
                            { }

                        }

                    }
                }

                // The fixed values are read from set invoice paths; a ref parameter is left
                // unchanged when its node is absent.
                if (retValueFissi)
                {
                    XmlNode nodoData = root.SelectSingleNode("FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Data");
                    if (nodoData != null)
                    {
                        // If the date text does not parse, TryParse sets dtData to
                        // DateTime.MinValue.
                        DateTime.TryParse(nodoData.InnerText.ToString(), out dtData);
                    }
                    // Tax code, VAT code and company name come from the buyer
                    // (CessionarioCommittente), while the last value below comes from the seller
                    // (CedentePrestatore).
                    XmlNode nodoCodiceFiscale = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/CodiceFiscale");
                    if (nodoCodiceFiscale != null)
                    {
                        string temp = nodoCodiceFiscale.InnerText;
                        strCodiceFiscale = temp.ToString();
                    }
                    XmlNode nodoPartitaIva = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/IdFiscaleIVA/IdCodice");
                    if (nodoPartitaIva != null)
                    {
                        string temp = nodoPartitaIva.InnerText;
                        strPartitaIva = temp.ToString();
                    }
                    XmlNode nodoSerieNumero = root.SelectSingleNode("FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Numero");
                    if (nodoSerieNumero != null)
                    {
                        string temp = nodoSerieNumero.InnerText;
                        strSerieNumero = temp.ToString();
                    }
                    XmlNode nodoRagioneSociale = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/Anagrafica/Denominazione");
                    if (nodoRagioneSociale != null)
                    {
                        string temp = nodoRagioneSociale.InnerText;
                        strRagioneSociale = temp.ToString();
                    }
                    XmlNode nodoCodiceFiscalePrestatore = root.SelectSingleNode("FatturaElettronicaHeader/CedentePrestatore/DatiAnagrafici/CodiceFiscale");
                    if (nodoCodiceFiscalePrestatore != null)
                    {
                        string temp = nodoCodiceFiscalePrestatore.InnerText;
                        CodiceFiscalePrestatore = temp.ToString();
                    }
                }

                // Only the fields that were found and cut without error are in the dictionary, so
                // other category fields are not passed on here.
                AggiornaAttributi(valoriMappati);


                return true;
            }
            catch (Exception ex)
            {
                // Exceptions such as a missing or malformed XML file are logged as technical
                // errors and are not added to strErrori.
                ClsGestioneMessaggi.GeneraErrore("", "", ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Tecnico);
                return false;
            }
        }

    }
}
