/*
 * Sends electronic invoices and other documents to the DocEasy web service and reads back invoice
 * states, then stores the results on the local document records. Each public operation opens one
 * service session through ApriSessione, walks its list, downloads each document's file locally,
 * calls the service, and writes the returned object id or state back with AggiornaDocEasy. The
 * session is closed in a finally block. A failure on one document is appended to the error string
 * and the loop moves on, so one bad document does not stop the rest. RispostaValida is the common
 * check for every service reply, including the session itself.
 */
using GestoreFramework;
using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using Utility;
using WelreNia.DoceasyWS;

namespace SelmeNix
{
    /// <summary>
    /// Invio di fatture e documenti a DocEasy (WSGateway) e controllo dello stato delle fatture inviate
    /// </summary>
    public class doceasy
    {
        /// <summary>
        /// Name of the document body field that holds the DocEasy object id; the state check
        /// compares it with CorpoCat.Nome using an exact, case-sensitive comparison.
        /// </summary>
        private const string CAMPO_ID_OGGETTO_DOCEASY = "ID oggetto doceasy";

        /// <summary>
        /// Invia a DocEasy le fatture elettroniche (salva e invia allo SDI); memorizza sul documento l'id oggetto e lo stato DocEasy
        /// </summary>
        public void DocEasy_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err)
        {
            // Reset first so the caller sees 0 even when the session cannot be opened.
            numeroFattureInviate = 0;
            WSGatewayClient client;
            WSGSessione sessione;
            // On failure the reason is already in err and there is no session to close, which is
            // why the return comes before the try.
            if (!ApriSessione(codiceDittaImprInf, out client, out sessione, ref err))
                return;
            try
            {
                foreach (DocumentoFE documento in ltRet)
                {
                    ClsDocumento docFe = ClsDocumento.GetDocumentoById(documento.idCategoria, documento.idDocumento, false);
                    string pathFile = "";
                    byte[] fileIn = null;
                    ClsFE_TipoDocumento feTipoDocumento = new ClsFE_TipoDocumento();
                    // Any of three steps can fail: the record is missing, its file cannot be
                    // downloaded under the original name, or the file cannot be read into bytes
                    // and a document type. Each case logs the file name and skips to the next
                    // invoice.
                    if (docFe == null || !docFe.DowloadFileAs(documento.NomeFileOriginario, ref pathFile) || !WelreNia.clsHelperProvider.GetInfoFile(pathFile, ref fileIn, ref feTipoDocumento, ref err, true))
                    {
                        err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_CODICE, documento.NomeFileOriginario) + Environment.NewLine;
                        continue;
                    }
                    int cartellaID;
                    // The target folder comes from the document type; TryParse leaves 0 when the
                    // value is empty or not numeric, and 0 is then sent as the folder id.
                    int.TryParse(feTipoDocumento.idCartellaDocEasy, out cartellaID);
                    WSGRispostaGenerica risposta = client.fatturaPASalvaDocumento(sessione.SessioneID, fileIn, cartellaID, null, true, true, Path.GetFileName(pathFile));
                    if (!RispostaValida(risposta, documento.NomeFileOriginario, ref err))
                        continue;
                    // An invoice is counted only when the local update succeeds; with three
                    // invoices where one fails to download and one is refused by the service,
                    // numeroFattureInviate ends at 1.
                    if (docFe.AggiornaDocEasy(WSGFatturaPAStatoFatturaEnum.InCarico.ToString(), risposta.OggettoID, true, true, ref err))
                        numeroFattureInviate++;
                }
            }
            finally
            {
                // Runs whether the loop completes or throws, so a session that was opened is
                // released.
                ChiudiSessione(client, sessione);
            }
        }

        /// <summary>
        /// Legge da DocEasy lo stato delle fatture inviate e lo memorizza sul documento (e sulla consolle)
        /// </summary>
        public void DocEasy_CheckStatoFattureDocEasy(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref string err)
        {
            WSGatewayClient client;
            WSGSessione sessione;
            if (!ApriSessione(codiceDittaImprInf, out client, out sessione, ref err))
                return;
            try
            {
                foreach (DocumentoFE documento in ltRet)
                {
                    ClsDocumento docFe = ClsDocumento.GetDocumentoById(documento.idCategoria, documento.idDocumento, false);
                    // The DocEasy id is stored as a body value of the document; a missing record
                    // yields null here and is treated like a missing field.
                    ValoriCorpoDocumento idDocEasy = docFe == null ? null : docFe.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(CAMPO_ID_OGGETTO_DOCEASY));
                    int fatturaID;
                    // The stored value must parse as an integer, otherwise the document is
                    // reported as lacking the id field and skipped.
                    if (idDocEasy == null || idDocEasy.Valore == null || !int.TryParse(idDocEasy.Valore.ToString(), out fatturaID))
                    {
                        err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NotDefined, CAMPO_ID_OGGETTO_DOCEASY, documento.NomeFileOriginario) + Environment.NewLine;
                        continue;
                    }
                    WSGFatturaPAStatoInvio stato = client.fatturaPAControllaInvio(sessione.SessioneID, fatturaID);
                    // The name of the state enum value is stored as text; the update's result is
                    // not checked, and any error it reports stays in err.
                    if (RispostaValida(stato, documento.NomeFileOriginario, ref err))
                        docFe.AggiornaDocEasy(stato.StatoFattura.ToString(), null, true, false, ref err);
                }
            }
            finally
            {
                ChiudiSessione(client, sessione);
            }
        }

        /// <summary>
        /// Invia a DocEasy i documenti di un lotto nella cartella e con la classe documentale del tipo documento
        /// </summary>
        public void DocEasy_InvioDocumenti(List<Documento> listaDocumenti, TestaTipoDocumento testaTipoDocumento, bool bAggiornaDocumento, ref int totElaborati, string codiceDittaImprInf, ref string errSessione, ref string err)
        {
            totElaborati = 0;
            WSGatewayClient client;
            WSGSessione sessione;
            // Session errors go to errSessione and per-document errors go to err, so the caller
            // can tell a connection problem from a single failed document.
            if (!ApriSessione(codiceDittaImprInf, out client, out sessione, ref errSessione))
                return;
            try
            {
                int cartellaID;
                // One folder and one document class apply to the whole batch, taken from the
                // document type header; an unparsable folder becomes 0.
                int.TryParse(testaTipoDocumento.CartellaDocEasy, out cartellaID);
                foreach (Documento documento in listaDocumenti)
                {
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(documento.idCategoria, documento.idDocumento, false);
                    string nomeFile = doc == null ? null : doc.getNomeFile();
                    string pathFile = "";
                    if (doc == null || !doc.DowloadFileAs(nomeFile, ref pathFile))
                    {
                        // The document is named by category and id because the file name is null
                        // when the record is missing.
                        err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_CODICE, documento.idCategoria + "/" + documento.idDocumento) + Environment.NewLine;
                        continue;
                    }
                    // The whole file is read into memory and sent with no metadata, using the
                    // stored file name as the remote name.
                    WSGRispostaGenerica risposta = client.salvaDocumento(sessione.SessioneID, cartellaID, testaTipoDocumento.ClasseDocumentaleDocEasy, null, new WSGMetadato[0], null, File.ReadAllBytes(pathFile), nomeFile);
                    if (!RispostaValida(risposta, nomeFile, ref err))
                        continue;
                    // When bAggiornaDocumento is false a successful send is enough to count;
                    // otherwise the object id must also be written back to the document.
                    if (!bAggiornaDocumento || doc.AggiornaDocEasy(null, risposta.OggettoID, false, true, ref err))
                        totElaborati++;
                }
            }
            finally
            {
                ChiudiSessione(client, sessione);
            }
        }

        /// <summary>
        /// Indica se la fattura del record di consolle si può cancellare per lo stato DocEasy in cui si trova
        /// </summary>
        public bool DocEasy_IsDelete(int idRecord, ref bool bHaStessoId)
        {
            // A record that does not exist gives false; otherwise the answer depends only on the
            // record's DocEasy state.
            ClsFE_Consolle consolle = new ClsFE_Consolle().GetByPk(idRecord);
            return consolle != null && ClsFE_Stati.IsFECancellabileDocEasy(consolle.StatoDocEasy);
        }

        private static bool ApriSessione(string codiceDittaImprInf, out WSGatewayClient client, out WSGSessione sessione, ref string err)
        {
            client = null;
            sessione = null;
            ClsFE_Parametri parametri = ClsFE_Parametri.GetByPk(codiceDittaImprInf);
            string url = ClsParametri.getUrlWsDocEasy();
            if (parametri == null || string.IsNullOrEmpty(url))
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NON_IMPOSTATE_LE_CREDENZIALI_DOCEASY, codiceDittaImprInf);
                return false;
            }
            try
            {
                BasicHttpBinding binding = new BasicHttpBinding(url.ToLower().StartsWith("https://") ? BasicHttpSecurityMode.Transport : BasicHttpSecurityMode.None);
                // WCF rejects replies larger than its default limit of 65536 bytes; raising the
                // limit to the maximum lets large replies through.
                binding.MaxReceivedMessageSize = int.MaxValue;
                client = new WSGatewayClient(binding, new EndpointAddress(url));
                // User, password and domain come from the per-company parameters loaded above.
                sessione = client.inizializzaSessione(parametri.userDocEasy, parametri.passwordDocEasy, parametri.dominioDocEasy);
                // The session reply goes through the same check as every other call, with the user
                // name as the reference in any error.
                return RispostaValida(sessione, parametri.userDocEasy, ref err);
            }
            catch (Exception ex)
            {
                // Any exception while building the client or logging in is reported by its message
                // only and turned into false.
                err += ex.Message;
                return false;
            }
        }

        private static void ChiudiSessione(WSGatewayClient client, WSGSessione sessione)
        {
            try
            {
                // The remote session is ended before the channel is closed.
                client.terminaSessione(sessione.SessioneID);
                client.Close();
            }
            catch (Exception)
            {
                // Close throws when the channel is faulted; Abort tears the channel down locally,
                // so cleanup does not raise a second error from the callers' finally blocks.
                client.Abort();
            }
        }

        /// <summary>
        /// A reply is valid when it exists and either has no status object or its status is true.
        /// For example, a reply whose status is false appends "reference: message" and returns
        /// false.
        /// </summary>
        private static bool RispostaValida(WSGEntity risposta, string riferimento, ref string err)
        {
            if (risposta != null && (risposta.Risposta == null || risposta.Risposta.Stato))
                return true;
            // A null reply produces the reference followed by an empty message.
            err += riferimento + ": " + (risposta == null ? "" : risposta.Risposta.Messaggio) + Environment.NewLine;
            return false;
        }
    }
}
