/*
 * Sends the signed invoices of the active cycle to the Archiva provider over HTTP, and turns down
 * the passive-cycle download. Provider_InvioFatture resolves the provider id and reads its URL and
 * token values for the given company. It then handles each document in turn: it downloads the
 * signed file to a local path, reads it through GetInfoFile and posts it with a bearer token. It
 * records the outcome on the console record and in the provider access log, then deletes the local
 * copy. Errors collect in the shared _err string, and the boolean result depends only on whether
 * that string ends up empty.
 */
using GestoreFiles;
using GestoreFramework;
using RestSharp;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using Utility;

namespace WelreNia
{
    /// <summary>
    /// Provider di BusinessFile classe di comunicazione con il client Archiva
    /// </summary>
    public class clsArchiva : WelreNia.I_ProviderFe, IDisposable
    {
        #region Private Const

        /// <summary>
        /// Codice del Provider Archiva.
        /// </summary>
        const string C_ARCHIVIA = "ARCHIVA";
        /// <summary>
        /// Parametri di configurazione di Archivia Url di Archivia/Url Endpoint applicativo 
        /// </summary>
        const string C_ARCHIVIA_URL = "URL";
        /// <summary>
        /// Parametri di configurazione di Archivia Token_Autenticazione di Archivia/Token di autenticazione alle APIs di Archivia
        /// </summary>
        const string C_TOKEN_AUTENTICAZIONE = "TOKEN_AUTENTICAZIONE";
        /// <summary>
        /// Attività di log su invio fattura ad Archivia
        /// </summary>
        const string C_ATTIVITA_INVIO_FE = "INVIA FE AD ARCHIVA";
        /// <summary>
        /// Attività di log su invio fattura ad Archivia per fattura inviata correttamente
        /// </summary>
        const string C_ATTIVITA_INVIO_FE_SUCCESSO = "FE INVIATA CORRETTAMENTE";

        /// <summary>
        /// Attività di log su invio fattura ad Archivia errore per fattura non inviata
        /// </summary>
        const string C_ATTIVITA_INVIO_FE_ERRORE = "FE NON INVIATA";

        #endregion

        #region Il Provider del Passivo Non è utilizzato per Archiva ma viene mantenuta l'INterfaccia.

        /// <summary>
        /// Holds no resources, so there is nothing to release; it exists to satisfy IDisposable.
        /// </summary>
        public void Dispose()
        {

        }

        #region Ciclo Attivo
        
        /// <summary>
        /// Invio ad Archiva delle fatture firmate del ciclo attivo
        /// </summary>
        /// <param name="ltRet">Elenco dei documenti da inviare</param>
        /// <returns>true se tutte le fatture sono state inviate senza errori</returns>
        public bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string _err)
        {
            string codiceEndPointArchivia = "";
            string codiceTokenAutenticazioneArchivia = "";
            int idProviderArchivia = -1;

            // Resolves the numeric provider id from the provider code; every later parameter
            // lookup, console update and log entry uses that id.
            if (!clsHelperProvider.ChkProviderInvio(clsArchiva.C_ARCHIVIA, ref idProviderArchivia, ref _err))
            {
                return false;
            }


            ClsFE_ProviderParametri.ClsFE_ProviderParametri_Collection listParametriProvider = new ClsFE_ProviderParametri.ClsFE_ProviderParametri_Collection();
            // Loads the parameter definitions for the provider; the true flag is passed through
            // unchanged to the helper.
            if (!clsHelperProvider.GetParametriProvider(idProviderArchivia, true, ref listParametriProvider, ref _err))
            {
                return false;
            }

            // ------------------------------------------------------------------
            // TROVO IL PARAMETRO URL ED IL VALORE ASSOCIATO
            // ------------------------------------------------------------------
            ClsFE_ProviderParametri parometroEProvider = listParametriProvider.Find(x =>
                x.Parametro.Trim().ToLower() == clsArchiva.C_ARCHIVIA_URL.ToLower());
            // The parameter name is matched after trimming and lowercasing both sides, so a stored
            // " Url " still matches "URL".
            if (parometroEProvider == null)
            {
                _err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_32, clsArchiva.C_ARCHIVIA, clsArchiva.C_ARCHIVIA_URL);
                return false;
            }
            // The definition gives only the parameter name; the actual value is stored per
            // company, keyed by company code, provider id and parameter name.
            ClsFE_ProviderParametriValori valoreParModel_EndpointArchivia = ClsFE_ProviderParametriValori.GetByPk(codiceDittaImprInf, idProviderArchivia, parometroEProvider.Parametro);
            if (valoreParModel_EndpointArchivia == null)
            {
                _err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_32, clsArchiva.C_ARCHIVIA, clsArchiva.C_ARCHIVIA_URL);
                return false;
            }
            codiceEndPointArchivia = valoreParModel_EndpointArchivia.Valore;

            // ------------------------------------------------------------------
            // TROVO IL PARAMETRO TOKEN_AUTENTICAZIONE ED IL VALORE ASSOCIATO
            // ------------------------------------------------------------------
            parometroEProvider = listParametriProvider.Find(x =>
                x.Parametro.Trim().ToLower() == C_TOKEN_AUTENTICAZIONE.ToLower());
            if (parometroEProvider == null)
            {
                _err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_32, clsArchiva.C_ARCHIVIA, C_TOKEN_AUTENTICAZIONE);
                return false;
            }
            // The same lookup as for the URL, now for the token; the variable is reused even
            // though it now holds the token value.
            valoreParModel_EndpointArchivia = ClsFE_ProviderParametriValori.GetByPk(codiceDittaImprInf, idProviderArchivia, parometroEProvider.Parametro);
            if (valoreParModel_EndpointArchivia == null)
            {
                _err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_32, clsArchiva.C_ARCHIVIA, C_TOKEN_AUTENTICAZIONE);
                return false;
            }
            codiceTokenAutenticazioneArchivia = valoreParModel_EndpointArchivia.Valore;

            try
            {
                // Reset before the loop, so the caller's counter reflects only this call, counting
                // documents whose POST returned 200.
                numeroFattureInviate = 0;
                foreach (var itemFileFirmato in ltRet)
                {
                    // The stored document is found by category and document id, both taken from
                    // the list item.
                    ClsDocumento docFeOriginale = ClsDocumento.GetDocumentoById(
                        itemFileFirmato.idCategoria,
                        itemFileFirmato.idDocumento, false);
                    string FilePathFirmato = "";
                    string nomeFileOriginario = itemFileFirmato.NomeFileOriginario;
                    string fileEstensione = "";
                    ClsGestoreFiles.TrovaEstensione(nomeFileOriginario, out fileEstensione);

                    // Copies the signed file to a local path under its original name;
                    // FilePathFirmato receives that path and is used both for the upload and for
                    // the later deletion.
                    if (docFeOriginale.DowloadFileAs(nomeFileOriginario, ref FilePathFirmato))
                    {
                        byte[] fileIn = null;
                        bool chkIsFEAlreadyClean = true;
                        ClsFE_TipoDocumento feTipoDocumento = new ClsFE_TipoDocumento();

                        // Legge il file dal path fornito e prende l'estensione 
                        if (clsHelperProvider.GetInfoFile(FilePathFirmato, ref fileIn, ref feTipoDocumento, ref _err, chkIsFEAlreadyClean))
                        {
                            try
                            {

                                var client = new RestClient(codiceEndPointArchivia + "/api/b2b/SogeiInvoices");
                                var request = new RestRequest(Method.POST);
                                request.AddHeader("Postman-Token", "c1336408-4844-498a-8b11-a5262a0f9352");
                                request.AddHeader("cache-control", "no-cache");
                                // The token parameter is sent as an OAuth-style bearer credential
                                // on every request.
                                request.AddHeader("Authorization", "Bearer " + codiceTokenAutenticazioneArchivia );
                                request.AddHeader("Content-Type", "application/x-www-form-urlencoded");
                                request.AddHeader("Accept", "application/json");
                                request.AddHeader("content-type", "multipart/form-data");
                                
                                // The file is attached from disk under the form field "file", so
                                // it must still exist when Execute runs; deletion happens only
                                // afterwards.
                                request.AddFile("file", FilePathFirmato, "application/xml");

                                // The response is inspected by status code only; the body is read
                                // only in the failure branch for logging.
                                IRestResponse response = client.Execute(request);
                  

                                ClsFE_Consolle itemConsolle = new ClsFE_Consolle();
                                // The console row is looked up by the item's IdRecord and can be
                                // null; in that case no status update or log entry is written, but
                                // a 200 response still raises the counter.
                                itemConsolle = itemConsolle.GetByPk(itemFileFirmato.IdRecord);

                                // Only exactly 200 counts as success; any other code, including
                                // other 2xx codes such as 201, goes to the error branch.
                                if (response.StatusCode == HttpStatusCode.OK)
                                {
                                    if (itemConsolle != null)
                                    {
                                        // The status fields are set to PRO, and the provider id
                                        // records which provider handled the invoice.
                                        itemConsolle.Note = "Inviato da BF a provider";
                                        itemConsolle.StatoSDI = "PRO";
                                        itemConsolle.StatoCodice = "PRO";
                                        itemConsolle.IdProvider = idProviderArchivia;
                                        string errori = "";
                                        // Errors from Update stay in the local errori and are not
                                        // added to _err, so they do not change the method's
                                        // result.
                                        itemConsolle.Update(ref errori);
                                        ClsFE_ProviderLogAccessi.InsertLog(
                                            idProviderArchivia,
                                            C_ATTIVITA_INVIO_FE,
                                            "FE INVIATA CORRETTAMENTE : " + FilePathFirmato, "", "");
                                    }
                                    numeroFattureInviate = numeroFattureInviate + 1;

                                }
                                else
                                {
                                    // Appended rather than assigned, so failures from several
                                    // documents accumulate in one message.
                                    _err += response.StatusDescription + response.ErrorMessage;

                                    if (itemConsolle != null)
                                    {
                                        // The status code enum is concatenated by name, e.g. a 400
                                        // appends "BadRequest".
                                        itemConsolle.Note = "Inviato da Noninviato a provider" + response.StatusCode;
                                        string errori = "";
                                        itemConsolle.Update(ref errori);
                                        ClsFE_ProviderLogAccessi.InsertLog(
                                            idProviderArchivia,
                                            C_ATTIVITA_INVIO_FE,
                                            "FE NON INVIATA : " + FilePathFirmato + response.Content.ToString(), "", "");
                                    }

                                }


                            }
                            catch (WebException ex)
                            {

                                // Reads the error response stream and maps the HTTP status to a
                                // message: 422 gets a specific text, and any other code is
                                // embedded in the generic text, e.g. 500 gives "Errore generico
                                // Code (500)…".
                                using (StreamReader r = new StreamReader(ex.Response.GetResponseStream()))
                                {
                                    var statusCode = ((HttpWebResponse)ex.Response)?.StatusCode;
                                    if (statusCode != null)
                                    {
                                        var codice = Convert.ToInt32(statusCode.Value);
                                        if (codice == 422)
                                        {
                                            _err = "Si sono verificati degli errori durante la fase di cambio.";
                                        }
                                        else
                                        {
                                            _err =string.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(id)", Convert.ToInt32(statusCode.Value));
                                        }
                                    }

                                }

                            }
                            catch (Exception ex)
                            {
                                // The full exception text, including the stack trace, replaces
                                // whatever _err held, so messages from earlier documents are lost,
                                // although the result still reports failure.
                                _err =
                                    ex.ToString();
                            }


                            try
                            {
                                // Removes the local copy after the attempt whatever its outcome;
                                // delete failures are swallowed so that cleanup cannot stop the
                                // remaining documents. This runs only when GetInfoFile succeeded.
                                ClsGestoreFiles.DeleteFile(FilePathFirmato, false);
                            }
                            catch
                            {
                            }


                       
                        }
                    }
                    else
                    {
                        // A failed download is not fatal; the message names the category, document
                        // and console record ids, and two newlines separate it from the next one.
                        _err +=
                            " Attenzione! Fattura non inviata. Errore nella copia del file firmato da Business File. " +
                            "Cod. Categoria: " + itemFileFirmato.idCategoria +
                            " Documento idCampo:" + itemFileFirmato.idDocumento +
                            " Consolle idRecord:" + itemFileFirmato.IdRecord +
                            Environment.NewLine + Environment.NewLine;

                    }
                }
                // _err is never cleared here, so any text already present on entry, or set by a
                // helper such as GetInfoFile, makes the result false even if every POST succeeded.
                return (String.IsNullOrEmpty(_err));

            }
            catch (Exception)
            {

                // Rethrows unchanged, keeping the original stack trace, for failures outside the
                // per-document try, such as document lookup or download.
                throw;
            }

        }

        #endregion

        #region Ciclo Passivo
        
        /// <summary>
        /// Scarico delle fatture passive: non gestito dal provider Archiva
        /// </summary>
        /// <returns>Sempre false</returns>
        public Boolean Provider_ScaricoFatturePassive(
            string codiceDittaImprInf,
            string PathFEScaricate,
            string folderBackUp,
            string sDateRaggruppamentoLog,
            ref List<string> ElencoPathCreate,
            ref string err)
        {
            // Always fails with this message, so callers must treat the passive cycle as
            // unsupported for this provider.
            err = "Provider_ScaricoFatturePassive provider Archiva NotImplementedException";
            return false;

        }


        #endregion
        
        #endregion

    }
}
