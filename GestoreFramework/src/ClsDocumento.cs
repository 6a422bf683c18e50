/*
 * Holds the state of one archived document and the operations that check and digitally sign its
 * file. The document's metadata lives in the ValoriCorpo list, and several properties read their
 * value from it by field name. StreamFile and PathCompletoFile both lazily resolve the "PathFile"
 * entry into a stream and an absolute path. For signing, chekEstensioneMagicNumber checks a file's
 * leading bytes against the allowed signatures for its extension. CheckFirma validates the
 * smart-card certificate, FirmaFile signs one file, and FirmaElencoFile runs FirmaFile over a list
 * of documents. While that list runs, errors are collected through ClsGestioneMessaggi with
 * on-screen display turned off, and are read back once the loop ends.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using DB;
using Utility;
using System.IO;
using Microsoft.Win32;
using System.Xml.Schema;
using System.Xml.XPath;
using GestoreMessaggi;
using GestoreFiles;
using System.Security.Principal;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using static Utility.ClsStrutture;
using System.Security.Cryptography;
using ZalvoLia;

namespace GestoreFramework
{
    /// <summary>
    /// Tale classe rappresenta un documento di RALVENIA. Durante la fase di ricerca questa classe viene caricata
    /// con i corpi della categoria (istanziando una classe ValoriCorpoDocumento) di interesse (selezionati tramite
    /// l'interfaccia grafica). Gestisce i pulsanti di ricerca, inserisci, modifica, elimina riconoscimento ed
    /// editare documento.
    /// </summary>
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Set to true by Dispose(bool) after the stream is released, so a second Dispose call, or
        /// the finalizer after Dispose, does nothing.
        /// </summary>
        bool disposed = false;
        private const string NomeClasse = "ClsDocumento";


        /// <summary>
        /// Static, so every instance shares it; when it is non-null, StreamFile and
        /// PathCompletoFile copy it into ClsGestoreFiles.senderStatico before loading the file.
        /// </summary>
        public static object senderStatico;

        private bool isFirmato;

        private bool isFromDuplicazione;
        private bool _IsXmlFirmato;
        private bool isFE;
        private bool isPecFE_Passiva;
        private bool isFEPassiva;
        private bool isFE_Arc_Manuale;
        private bool isFE_Stato_Modificabile;

        private bool isStoricizzato;
        private string _codBAkUP = "";
        private string utenteFileEstratto;
        private string pathCartellaEstratti;
        private string pathCartellaLocaleUtente;
        private DateTime dataFileEstratto;
        /// <summary>
        /// Defaults to true; nothing in this class reads it except the CreaThumb property.
        /// </summary>
        private bool creaThumb = true;
        private bool isLockFileEstratto;
        private bool gestisciRevisioni;

        private string _TipoProtocollo = "";
        private string _SerieProtocollo = "";

        private bool ammettiCambioProtocollo;
        /// <summary>
        /// DateTime.MinValue is the "not set" value; both dates are exposed read-only through
        /// DataCreazioneCompleto and DataUltimaModificaCompleto.
        /// </summary>
        private DateTime _DataCreazioneCompleto = DateTime.MinValue;
        private DateTime _DataUltimaModificaCompleto = DateTime.MinValue;

        /// <summary>
        /// Both ids are nullable: null means the document has no key yet, and BusSalvataggioDt and
        /// AssociazioneMultifile check HasValue or null before querying with them.
        /// </summary>
        private int? idCategoria;
        private int? idDocumento;

        /// <summary>
        /// Filled lazily by the StreamFile getter and also by the PathCompletoFile getter; disposed
        /// in Dispose(bool).
        /// </summary>
        private Stream streamFile;
        private string pathCompletoFile;
        private string pathCompletoFileDowload = string.Empty;
        private string pathCompletoFileDowloadFirmato = string.Empty;
        private string pathRelativoFile;

        /// <summary>
        /// Metadata values of the document; VersioneAttiva, IsDocumentoCriptato, StreamFile and
        /// PathCompletoFile each look up one entry in it by CorpoCat.Nome.
        /// </summary>
        private List<ValoriCorpoDocumento> _valoriCorpo;

        private enumPermessi permessoDoc;
        private ClsInfoBus _BusSalvataggio;
        private bool isFileModificato;

        private bool _mantieniFileOriginale;

        private bool _aggiornaBusSalvataggioDoc = true;

        /// <summary>
        /// Starts as an empty collection rather than null, so the lazy load in the Fascicolo getter
        /// runs only after the property has been set to null.
        /// </summary>
        private CorpoFascicoli_Collection _fascicolo = new CorpoFascicoli_Collection();
        /// <summary>
        /// Stays null until AssociazioneMultifile is first read.
        /// </summary>
        private ClsMultiFile_Associazione_Collection _associazioneMultifile;
        private string nomeOrigineFile;
        private bool _isCategoriaCriptata = false;

        /// <summary>
        /// These three static helpers return EntityDinamica's result unchanged, with no extra
        /// checks here.
        /// </summary>
        public static Dictionary<int, List<int>> GetVersioneAttiva(Dictionary<int, List<int>> listaDocumentiCompleta)
        {
            return (EntityDinamica.GetVersioneAttiva(listaDocumentiCompleta));
        }

        public static bool chkFirmati(List<int> listaDocumenti, int codcategoria)
        {
            return (EntityDinamica.chkFirmati(listaDocumenti, codcategoria));
        }

        public static bool chkIsInlotto(List<int> listaDocumenti, int codcategoria)
        {
            return (EntityDinamica.chkIsInlotto(listaDocumenti, codcategoria));
        }

        /// <summary>
        /// funzione che recupera le mail in base alla mail della fattura e alla categoria
        /// </summary>
        /// <param name="CodiceCategoria"></param>
        /// <param name="valoreIdMail"></param>
        public static List<int> FiltroStessaEmailCategoria(int CodiceCategoria, string valoreIdMail)
        {
            // Returned as is if the search throws before assigning, so callers get an empty list
            // on failure rather than null.
            List<int> l = new List<int>();

            try
            {
                List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>();

                ClsCategoria cCat = new ClsCategoria(null);
                //Trovo la categoria delle email
                cCat.ValorizzaClasseCategoriaByCodice(CodiceCategoria);


                List<ClsFiltroGenerico> listaFilt = new List<ClsFiltroGenerico>();
                ClsFiltroGenerico ftipo = new ClsFiltroGenerico();

                // Three equality filters, combined with " AND " further down: the company code
                // from ClsFramework.CodiceDitta, "Ultima Revisione" equal to "S" so only the
                // latest revision matches, and "ID email" equal to valoreIdMail. All three are
                // typed through the letter "A".
                ftipo.NomeFiltro = "CodiceDitta";
                ftipo.Operatore = "=";
                ftipo.Valore = ClsFramework.CodiceDitta;
                ftipo.Tipo = Tipo.GetTipoGenericByLettera("A");
                listaFiltri.Add(ftipo);

                ClsFiltroGenerico fillValoareultimarevisione = new ClsFiltroGenerico();
                fillValoareultimarevisione.NomeFiltro = "Ultima Revisione";
                fillValoareultimarevisione.Tipo = Tipo.GetTipoGenericByLettera("A");
                fillValoareultimarevisione.Operatore = "=";
                fillValoareultimarevisione.Valore = "S";
                listaFiltri.Add(fillValoareultimarevisione);

                ClsFiltroGenerico fillValoare = new ClsFiltroGenerico();
                fillValoare.NomeFiltro = "ID email";
                fillValoare.Operatore = "=";
                fillValoare.Tipo = Tipo.GetTipoGenericByLettera("A");
                fillValoare.Valore = valoreIdMail;
                listaFiltri.Add(fillValoare);

                // Message display is turned off so GetListaDocumenti shows nothing during the
                // search; it is turned back on after the call and again in the catch, so a failure
                // does not leave display off.
                ClsGestioneMessaggi.VisualizzaMessaggio = false;

                l = GetListaDocumenti(CodiceCategoria, listaFiltri, " AND ");
                ClsGestioneMessaggi.VisualizzaMessaggio = true;

            }
            catch (Exception ex)
            {                
                ClsGestioneMessaggi.VisualizzaMessaggio = true;
                // Any exception is reported as a FATAL generic error and the method still returns
                // the list.
                ClsGestioneMessaggi.GeneraErrore(null, String.Empty, Utility.clsErrori.enumTipoErrore.GENERIC, ClsStrutture.enumTipoErrore.FATAL);
            }


            return l;
        }


        #region Firma digitale

        /// <summary>
        /// Controlla un documento per l'estensione e ne verifica il content
        /// </summary>
        /// <param name="pathFile">Path del documento</param>
        /// <param name="bImpersonat">Stato di impersonificazione</param>
        /// <param name="bModuloBf4Attivo">STato del modulo BF4 attivo</param>
        /// <param name="bDecrip">Stato della criptografia</param>
        /// <param name="errore">Eventuale errore in output</param>
        /// <returns>Ritorna true se la verifica da esito positivo, diversamente ritorna false</returns>
        public bool chekEstensioneMagicNumber(string pathFile, bool bImpersonat, bool bModuloBf4Attivo,bool bDecrip, ref string errore)
        {
            // Keeps the caller's path for the error message in the catch, because pathFile is
            // replaced by the extracted file's path when the input is signed.
            string tempPathFile = pathFile;

            try
            {
                bool bFirmato = false;

                #region Rileva se si tratta di un documento firmato
                bool bDocFIRMATO = false;
                // Extensions are compared case-insensitively through ToUpper, so ".P7M" and ".p7m"
                // are both treated as signed envelopes.
                bDocFIRMATO = System.IO.Path.GetExtension(pathFile).ToUpper() == ".p7m".ToUpper() || System.IO.Path.GetExtension(pathFile).ToUpper() == ".tsd".ToUpper();
                if (bDocFIRMATO)
                {
                    // Without the BF4 module a signed file is accepted with no content check at
                    // all.
                    if (bModuloBf4Attivo==false)
                    {
                        return true;
                    }
                    #region Estrazione file firmato
                    //Lego oggetto responsabile delle operazioni di crittografia e firma digitale
                    ClsDigitalSign objDigitalSign = new ClsDigitalSign(senderPerGestore);
                    objDigitalSign.senderPerGestore = senderPerGestore;
                    
                    //Chiamata per inizializzare gli oggetti nel caso dei nuovi parametri
                    //per noi neutrale in quanto funziona comunque anche in quanto se trova i vecchi parametri viene ignorata
                    objDigitalSign.InizializzaOggettoFirmaDigitale();


                    // If the signing component cannot be created, the method returns false with a
                    // message added to errore.
                    if (!objDigitalSign.IstanziaOggettoFirmaDigitale())
                    {
                        errore += "Errore nell'inizializzazione della Digital Sign" + Environment.NewLine + errore;
                        return false;
                    }
                    // Strips the envelope extensions to get the inner file name, e.g.
                    // "a.pdf.p7m.tsd" becomes "a.pdf.p7m" here and "a.pdf" in the second step.
                    // Only two levels are removed.
                    string nomeFileTemp = Path.GetFileNameWithoutExtension(pathFile);
                    if (Path.GetExtension(nomeFileTemp).ToUpper() == ".p7m".ToUpper() || Path.GetExtension(nomeFileTemp).ToUpper() == ".tsd".ToUpper())
                    {
                        nomeFileTemp = Path.GetFileNameWithoutExtension(nomeFileTemp);
                    }

                    // The extracted original goes into the App folder under the application path.
                    // Any file already there with that name is deleted first.
                    string _tempPathFile = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + Path.GetFileName(nomeFileTemp);

                    if (ClsGestoreFiles.EsistenzaFile(_tempPathFile))
                    {
                        ClsGestoreFiles.DeleteFile(_tempPathFile);
                    }

                    // Looks up allowed signatures for the inner extension (".pdf" in the example).
                    // When none are registered, the global "admit all extensions" parameter
                    // decides: reject with a message that names the outer extension, or accept
                    // without extracting.
                    ClsDecodificaMagicNumber_Collection listaFileAmessi = ClsDecodificaMagicNumber.GetByTipo(Path.GetExtension(_tempPathFile).ToLower());
                    if (listaFileAmessi == null || listaFileAmessi.Count == 0)
                    {
                        if (ClsRALVENIAParametri.getAmmettiTutteLeEsten() == false)
                        {
                            errore = "Estensione non ammessa: '" + Path.GetExtension(pathFile).ToLower() + "'";
                            return false;
                        }
                        else
                        {
                            return true;
                        }
                    }

                    // The out parameter replaces _tempPathFile with the extracted file's location.
                    // From here on the checks run on the extracted file, which is read without
                    // impersonation and deleted at the end.
                    ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathFile, out _tempPathFile, Path.GetExtension(pathFile).ToLower(), true, true);
                    pathFile = _tempPathFile;


                    bFirmato = true;
                    bImpersonat = false;

                    #endregion
                }

                #endregion

                //Rilevo tutti i magic number per questa estensione (prima del file eventualmente estratto)
                ClsDecodificaMagicNumber_Collection listaDecodificationAmessi = ClsDecodificaMagicNumber.GetByTipo(Path.GetExtension(pathFile).ToLower());
                if (listaDecodificationAmessi == null || listaDecodificationAmessi.Count == 0)
                {
                    if (ClsRALVENIAParametri.getAmmettiTutteLeEsten() == false)
                    {
                        errore = "Estensione non ammessa: '" + Path.GetExtension(pathFile).ToLower() + "'";
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }


                // The whole file is loaded into memory even though only the first bytes of each
                // signature are compared.
                byte[] fileToCompare = (new ClsGestoreFiles()).LoadStreamFromfile(pathFile, bImpersonat);

                bool presenza = false;
                // Every registered signature is tried, and one match is enough. The first
                // lunghezza bytes are formatted as hex and compared, ignoring case, dashes and
                // spaces. For example, bytes 0A 1B give "0A-1B", then "0A1B", which matches a
                // stored "0a 1b". A file shorter than lunghezza makes BlockCopy throw, which the
                // catch turns into false.
                foreach (ClsDecodificaMagicNumber decM in listaDecodificationAmessi)
                {
                    byte[] buffer = new byte[decM.lunghezza];
                    System.Buffer.BlockCopy(fileToCompare, 0, buffer, 0, decM.lunghezza);

                    if (BitConverter.ToString(buffer).ToString().ToUpper().Replace("-", "").Replace(" ", "") == decM.MagicNumberHex.ToUpper().Replace("-", "").Replace(" ", ""))
                    {
                        presenza = true;
                    }
                }
                if (presenza == false)
                {
                    errore = "Formato non coerente tra contenuto ed estensione.";
                }

                // The extracted temporary copy is removed only on this normal path; if an
                // exception occurs it remains in the App folder.
                if (bFirmato)
                {
                    ClsGestoreFiles.DeleteFile(pathFile);
                }

                return presenza;
            }
            catch (Exception)
            {
                // Appends the original path, not the extracted one, to whatever message is already
                // in errore.
                errore = errore + " Errore nel file: '" + tempPathFile + "'";
                return false;
            }
        }


        public bool CheckFirma(ref int idCertificatoFirma, ref ClsDigitalSign objDigitalSign)
        {
            string varErr = null;
            int handleZero = 0;

            try
            {
                // Reads the certificate id from the smart card; the second handle returned is not
                // used afterwards.
                if (!objDigitalSign.GetSmartCardCertificate(out idCertificatoFirma, out handleZero))
                {
                    return false;
                }

                ClsRALVENIAParametri parametri = ClsRALVENIAParametri.GetRecordParametri();
                // Start date, end date and CRL checks run only when the
                // ControlloValiditaCertificatoFirmaDigitale parameter is set; otherwise a readable
                // card certificate is enough.
                if (parametri.ControlloValiditaCertificatoFirmaDigitale)
                {
                    int handle;

                    if (!objDigitalSign.x509LoadFromDatabase(idCertificatoFirma, out handle))
                    {
                        return false;
                    }

                    string tmpValue = "";
                    // With true, x509GetInfo returns the validity start, which must not be in the
                    // future. The string is parsed with Convert.ToDateTime, so an unparsable value
                    // throws and ends in the generic certificate error in the catch.
                    if (!objDigitalSign.x509GetInfo(true, handle, out tmpValue))
                    {
                        return false;
                    }
                    if (Convert.ToDateTime(tmpValue) > DateTime.Now)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, varErr, clsErrori.enumTipoErrore.DATA_VALIDITA_INIZIALE_INCONGRUENTE, ClsStrutture.enumTipoErrore.ERRORE, new string[] { tmpValue });
                        return false;
                    }


                    // With false it returns the validity end, which must not be in the past at the
                    // moment of signing.
                    if (!objDigitalSign.x509GetInfo(false, handle, out tmpValue))
                    {
                        return false;
                    }
                    if (Convert.ToDateTime(tmpValue) < DateTime.Now)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, varErr, clsErrori.enumTipoErrore.DATA_VALIDITA_FINALE_INCONGRUENTE, ClsStrutture.enumTipoErrore.ERRORE, new string[] { tmpValue });
                        return false;
                    }


                    //se il parametro è master al valore NO allora effettuo la verifica della CRL
                    if (parametri.VerificaCRL)
                    {
                        if (!objDigitalSign.x509CRLStatus(handle))
                        {
                            return false;
                        }
                    }


                    // The certificate handle is released before the method reports success; a
                    // failed release makes the whole check fail.
                    if (!objDigitalSign.LiberaHandleCertificato(handle))
                    {
                        return false;
                    }
                }

                return true;
            }
            catch (Exception exFirma)
            {
                ClsGestioneMessaggi.GeneraErrore(this, varErr, clsErrori.enumTipoErrore.ERRORE_GENERICO_VERIFICA_CERTIFICATO, ClsStrutture.enumTipoErrore.ERRORE, new string[] { exFirma.Message });
                return false;
            }
        }

        public void FirmaFile(bool bImpersonator, bool bApplicaMarcheTemporali, bool bFileFirmatiRifirma, ref bool bFileFirmatoPrecedentemente, ref bool bFirmaEffettuata, ref string pathFile, ref string pathFileDaFirmare, ref ClsDigitalSign objDigitalSign)
        {
            string varErr = null;
            try
            {
                // Reset first so that every early return, including a failed certificate check,
                // reports that no signature was made.
                bFirmaEffettuata = false;

                int idCertificatoFirma = 0;

                //Se la verifica del certificato non da esito positivo allora esce dalla funzione
                if (!CheckFirma(ref idCertificatoFirma, ref objDigitalSign))
                {
                    return;
                }

                string pathFileSmartCardLocale = "";
                string pathFileSmartCardRemoto = "";

                // With impersonation, the file is copied from the remote location into the local
                // App folder and the remote original is deleted. The two paths are then swapped:
                // pathFileSmartCardRemoto keeps the remote path and pathFileDaFirmare points at
                // the local copy.
                if (bImpersonator)
                {
                    pathFileSmartCardLocale = ClsFramework.PATH_APPLICAZIONE + @"\App\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaFirmare);

                    if (ClsGestoreFiles.EsistenzaFile(pathFileSmartCardLocale))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileSmartCardLocale);
                    }

                    //Coda file in locale
                    ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathFileSmartCardLocale, TipoImpersonator.Remoto_Locale);
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, true))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, true);
                    }
                    
                    //Inverto le variabili
                    pathFileSmartCardRemoto = pathFileDaFirmare;
                    pathFileDaFirmare = pathFileSmartCardLocale;
                }

                // An unsigned file is signed fresh. An already signed file gets an added signature
                // only when re-signing is allowed; otherwise an error is raised and the local copy
                // is moved back to its remote path.
                if (!bFileFirmatoPrecedentemente)
                {
                    bFirmaEffettuata = objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathFileDaFirmare, pathFile, bApplicaMarcheTemporali, false);
                }
                else
                {
                    if (bFileFirmatiRifirma == true)
                    {
                        bFirmaEffettuata = objDigitalSign.FirmaFileFirmato(idCertificatoFirma, pathFileDaFirmare, pathFile, bApplicaMarcheTemporali);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, varErr, "File precedentemente firmato", ClsStrutture.enumTipoErrore.ERRORE);
                        bFirmaEffettuata = false;
                        if (!string.IsNullOrEmpty(pathFileSmartCardLocale) && ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                        {
                            ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathFileSmartCardRemoto, TipoImpersonator.Locale_Remoto);
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                            pathFileDaFirmare = pathFileSmartCardRemoto;
                        }
                        // Clearing the local path makes the cleanup block below skip, because the
                        // file was already moved back.
                        pathFileSmartCardLocale = "";
                    }
                }
                
                //ELIMINO I FILE TEMPORANEI E RIPRISTINO LE VARIABILI
                if (!string.IsNullOrEmpty(pathFileSmartCardLocale))
                {
                    if (ClsGestoreFiles.EsistenzaFile(pathFileSmartCardLocale))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileSmartCardLocale);
                    }

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathFileSmartCardRemoto, TipoImpersonator.Locale_Remoto);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                    }   
                    pathFileDaFirmare = pathFileDaFirmare + ".p7m";
                    pathFileSmartCardRemoto += ".p7m";

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathFileSmartCardRemoto, TipoImpersonator.Locale_Remoto);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                    }
                    // Because pathFileDaFirmare is passed by ref, the caller's variable ends up
                    // holding the local ".p7m.tsd" name after an impersonated run.
                    pathFileDaFirmare = pathFileDaFirmare + ".tsd";
                    pathFileSmartCardRemoto += ".tsd";

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathFileSmartCardRemoto, TipoImpersonator.Locale_Remoto);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                    }
                }
                
            }

            catch (Exception exFirma)
            {
                // Exceptions are reported as a certificate error and are not rethrown;
                // bFirmaEffettuata keeps whatever value it had when the exception occurred.
                ClsGestioneMessaggi.GeneraErrore(this, varErr, clsErrori.enumTipoErrore.ERRORE_GENERICO_VERIFICA_CERTIFICATO, ClsStrutture.enumTipoErrore.ERRORE, new string[] { exFirma.Message });
            }
        }


        public bool FirmaElencoFile(bool bImpersonator, bool bApplicaMarcheTemporali, bool bRiFirmafileFirmati, bool bContinuainpresenzaErrori, ref List<Utility.Documento> lDocsFirmare, ref List<Utility.Documento> lDocsFirmati, ref ClsDigitalSign objDigitalSign, out string Errore, out int iDocFirmati, out int iDocNonFirmati)
        {
            Errore = "";
            iDocFirmati = 0;
            iDocNonFirmati = 0;


            // The list passed in by the caller is replaced, so only documents signed in this run
            // are returned.
            lDocsFirmati = new List<Utility.Documento>();
            // The message system is put into collect mode: the error list is cleared and display
            // is turned off. Each GeneraErrore call during the loop then accumulates into the list
            // that is read after the loop.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ErrorInformation;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.VisualizzaMessaggio = false;
            ClsGestioneMessaggi.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.ErrorInformation;
            foreach (Utility.Documento doc in lDocsFirmare)
            {
                // Each document is reloaded by id. A missing document, a document extracted by
                // another user, or one without Modifica permission is counted as not signed, and
                // the loop moves on.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                if (objDoc != null)
                {
                    //Controllo se il documento non è attualmente bloccato da un utente che sta eseguendo l'apertura
                    if (objDoc.IsLockFileEstratto)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "FirmaElencoFile", "Il documento '" + objDoc.getNomeFile() + "' non può essere firmato perché estratto da utente '" + objDoc.UtenteFileEstratto + "'", ClsStrutture.enumTipoErrore.ERRORE);
                        iDocNonFirmati += 1;
                    }
                    else if (objDoc.PermessoDoc == Utility.ClsStrutture.enumPermessi.Modifica)
                    {
                        bool bOldFirmato = objDoc.IsFirmato;
                        string Path = "";
                        string OldPath = "";
                        // A document that is already signed is re-signed in place, using its
                        // signed archive path as both input and output. An unsigned one is first
                        // downloaded, and its signed output is the download path plus ".p7m".
                        if (bOldFirmato)
                        {
                            //Questo è un documento precedentemente firmato
                            OldPath = objDoc.PathCompletoFileFirmato;
                            Path = objDoc.PathCompletoFileFirmato;
                        }
                        else
                        {
                            objDoc.DowloadFile();
                            OldPath = objDoc.PathCompletoFileDowload;
                            Path = objDoc.PathCompletoFileDowload + ".p7m";
                        }

                        bool FirmaEffettuata = false;
                        FirmaFile(bImpersonator, bApplicaMarcheTemporali, bRiFirmafileFirmati, ref bOldFirmato, ref FirmaEffettuata, ref Path, ref OldPath, ref objDigitalSign);
                        if (FirmaEffettuata)
                        {
                            string NewPath = "";
                            // For a newly signed document the unsigned download is deleted and
                            // IsFirmato is set. The output is then looked for as ".p7m",
                            // ".p7m.tsd" and ".p7m.p7x", in that order. The first one found is
                            // stored with AggiornaFirmato and then deleted locally.
                            if (!bOldFirmato)
                            {
                                string NomeFile = ClsGestoreFiles.GetNomeFilesFromPath(objDoc.PathCompletoFileDowload) + ".p7m";
                                ClsGestoreFiles.CancellaFile(objDoc.PathCompletoFileDowload);
                                objDoc.IsFirmato = true;
                                NewPath = objDoc.PathCompletoFileDowload + ".p7m";
                                if (ClsGestoreFiles.EsistenzaFile(NewPath) == false)
                                {
                                    NewPath = objDoc.PathCompletoFileDowload + ".p7m.tsd";
                                    if (ClsGestoreFiles.EsistenzaFile(NewPath) == false)
                                    {
                                        NewPath = objDoc.PathCompletoFileDowload + ".p7m.p7x";
                                        if (ClsGestoreFiles.EsistenzaFile(NewPath) == false)
                                        {
                                            NewPath = "";
                                        }
                                    }
                                }
                                if (NewPath != string.Empty)
                                {                                                                   
                                    objDoc.AggiornaFirmato(NewPath, false);
                                }

                                if (NewPath != string.Empty)
                                {
                                    ClsGestoreFiles.CancellaFile(NewPath);
                                }
                            }

                            // The document is counted as signed whenever FirmaFile reports
                            // success, even when no output file was found above.
                            iDocFirmati += 1;
                            lDocsFirmati.Add(new Utility.Documento(objDoc.IdCategoria.Value, objDoc.IdDocumento.Value));
                        }
                        else
                        {
                            iDocNonFirmati += 1;
                        }
                    }
                    else
                    {
                        iDocNonFirmati += 1;
                    }

                }
                else
                {
                    iDocNonFirmati += 1;
                }

            }
            // Restores display and Information mode, then reads back everything collected during
            // the loop.
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            List<ClsErrore> Errori = ClsGestioneMessaggi.GetListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Information;
            ClsGestioneMessaggi.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.Information;
            // Any collected error makes the result false, even when some documents were signed;
            // the counters and lDocsFirmati still reflect the partial result. Without
            // bContinuainpresenzaErrori the errors are shown as one combined message. With it,
            // they are returned in Errore, one per line, and nothing is shown.
            if (Errori != null && Errori.Count > 0)
            {
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Information;
                if (!bContinuainpresenzaErrori)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", string.Join(Environment.NewLine, Errori.Select(x => x.Descrizione.ToString()).ToArray()), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                }
                else
                {
                    Errore = "";
                    foreach (ClsErrore Err in Errori)
                    {
                        Errore += Err.Descrizione + Environment.NewLine;
                    }
                }
                return false;
            }

            return true;
        }



        #endregion








        /// <summary>
        /// Hides the base class Dispose. Dispose(bool) does not read its argument, so only the
        /// disposed flag decides whether cleanup runs. SuppressFinalize stops the finalizer from
        /// repeating it.
        /// </summary>
        public new void Dispose()
        {
            this.Dispose(disposed);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Releases only streamFile, and only once.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposed)
                return;
            if (streamFile != null) streamFile.Dispose();
            disposed = true;
        }

      
      
        /// <summary>
        /// The finalizer swallows any exception thrown by the cleanup.
        /// </summary>
        ~ClsDocumento()
        {
            try
            {
                Dispose(false);
            }
            catch (Exception)
            {
                return;
            }

           
        }


        public ClsDocumento()
        {
        }

        /// <summary>
        /// The sender is passed to the base constructor and also assigned here.
        /// </summary>
        public ClsDocumento(object senderPerGestore):base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }


        /// <summary>
        /// In questa Property si indica se il documento è anche firmato
        /// </summary>
        public bool IsFirmato
        {
            get { return isFirmato; }
            set { isFirmato = value; }
        }

        public bool IsFromDuplicazione
        {
            get { return isFromDuplicazione; }
            set { isFromDuplicazione = value; }
        }

        public bool IsXmlFirmato
        {
            get
            {
                return _IsXmlFirmato;
            }
            set
            {
                _IsXmlFirmato = value;
            }
        }


        public bool IsFE
        {
            get
            {
                return isFE;
            }
            set
            {
                isFE = value;
            }
        }
        public bool IsPecFE_Passiva
        {
            get
            {
                return isPecFE_Passiva;
            }
            set
            {
                isPecFE_Passiva = value;
            }
        }
        public bool IsFEPassiva
        {
            get
            {
                return isFEPassiva;
            }
            set
            {
                isFEPassiva = value;
            }
        }

        public bool IsFE_Arc_Manuale
        {
            get
            {
                return isFE_Arc_Manuale;
            }
            set
            {
                isFE_Arc_Manuale = value;
            }
        }

        public bool IsFE_Stato_Modificabile
        {
            get
            {
                return isFE_Stato_Modificabile;
            }
            set
            {
                isFE_Stato_Modificabile = value;
            }
        }

        public Utility.ClsOutlook objOutlook { get; set; }
        public ClsFE_FileFirmati ListaXmlFirmati { get; set; }
        
        #region Abbattimento

        public bool IsStoricizzato
        {
            get { return isStoricizzato; }
            set { isStoricizzato = value; }
        }

        public string codBAkUP
        {
            get { return _codBAkUP; }
            set { _codBAkUP = value; }
        }

        public string UtenteFileEstratto
        {
            get { return utenteFileEstratto; }
            set { utenteFileEstratto = value; }
        }

        public string PathCartellaEstratti
        {
            get { return pathCartellaEstratti; }
            set { pathCartellaEstratti = value; }
        }

        public string PathCartellaLocaleUtente
        {
            get { return pathCartellaLocaleUtente; }
            set { pathCartellaLocaleUtente = value; }
        }

        public DateTime DataFileEstratto
        {
            get { return dataFileEstratto; }
            set { dataFileEstratto = value; }
        }

        /// <summary>
        /// When true, FirmaElencoFile refuses to sign the document and reports the user held in
        /// UtenteFileEstratto.
        /// </summary>
        public bool IsLockFileEstratto
        {
            get { return isLockFileEstratto; }
            set { isLockFileEstratto = value; }
        }

        public bool CreaThumb
        {
            get { return creaThumb; }
            set { creaThumb = value; }
        }

        public bool GestisciRevisioni
        {
            get { return gestisciRevisioni; }
            set { gestisciRevisioni = value; }
        }

        public string TipoProtocollo
        {
            get { return _TipoProtocollo; }
            set { _TipoProtocollo = value; }
        }
        public string SerieProtocollo
        {
            get { return _SerieProtocollo; }
            set { _SerieProtocollo = value; }
        }

        public bool AmmettiCambioProtocollo
        {
            get { return ammettiCambioProtocollo; }
            set { ammettiCambioProtocollo = value; }
        }


        /// <summary>
        /// In questa Property si memorizza l'identificativo della categoria del documento
        /// </summary>
        public Int32? IdCategoria
        {
            get { return idCategoria; }
            set { idCategoria = value; }
        }

        /// <summary>
        /// In questa Property si memorizza l'identificativo del documento
        /// </summary>
        public Int32? IdDocumento
        {
            get { return idDocumento; }
            set { idDocumento = value; }
        }


        /// <summary>
        /// In questa Property si memorizza lo stream che andrà a rappresentare il file da caricare del documento che si vuole inserire.
        /// </summary>        
        public Stream StreamFile
        {
            get
            {
                // On the first read, the relative path comes from the "PathFile" body value. If
                // that entry is missing, Find returns null and the read throws. The stream is
                // opened with the document's encryption flag, and PathCompletoFile is set to the
                // matching absolute path at the same time.
                if (this.streamFile == null)
                {
                    if (this != null)
                    {
                        string pathRelativo = this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore.ToString();
                        if (senderStatico != null)
                        {

                            ClsGestoreFiles.senderStatico = senderStatico;
                        }
                        streamFile = ClsGestoreFiles.GetStreamByPathRelativo(pathRelativo, this.IsDocumentoCriptato, false, true);
                        PathCompletoFile = ClsGestoreFiles.GetPathAssoluto(pathRelativo, false);
                    }
                }
                return streamFile;
            }
            // Assigning a stream does not change PathCompletoFile.
            set { streamFile = value; }
        }

        public DateTime DataCreazioneCompleto
        { get { return _DataCreazioneCompleto; } }
        public DateTime DataUltimaModificaCompleto
        { get { return _DataUltimaModificaCompleto; }
        }
        /// <summary>
        /// In questa Property si memorizza il path completo del file in locale dell'oggetto streamFile
        /// </summary>
        public String PathCompletoFile
        {
            get
            {
                // Resolved lazily while the field is null or empty, from the same "PathFile" value
                // that StreamFile uses. Reading it also assigns streamFile from that path.
                if (string.IsNullOrEmpty(pathCompletoFile))
                {
                    string pathRelativo = this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore.ToString();

                    if (senderStatico != null)
                    {
                        ClsGestoreFiles.senderStatico = senderStatico;
                    }
                    streamFile = ClsGestoreFiles.GetStreamByPathRelativo(pathRelativo, this.IsDocumentoCriptato, false, true);

                    pathCompletoFile = ClsGestoreFiles.GetPathAssoluto(pathRelativo, false);
                }
                return pathCompletoFile;
            }
            set
            {
                pathCompletoFile = value;
            }
        }

        /// <summary>
        /// Path completa del path del file firmato recuperato dagli archiviati di forma dinamica sostituendo Indicizzati in Firmati
        /// Perchè tutti i firmati dovrebbero essere in cartella Firmati
        /// </summary>
        public String PathCompletoFileFirmato
        {
            get
            {
                // Reads PathCompletoFile, so it may trigger the lazy file load described above.
                return GetPathFirmatoDaArchiviato(this.PathCompletoFile);
            }
        }

        public String GetPathFirmatoDaArchiviato(string _PathCompletoFile)
        {                        
            // First candidate: the archive path with the folder "Cartella Indicizzati" renamed to
            // "Cartella Firmati". For example, "X\Cartella Indicizzati\a.pdf" becomes "X\Cartella
            // Firmati\a.pdf", and GetPpathFrimatoEsistente then checks the envelope variants of
            // it.
            string firmato = _PathCompletoFile.Replace("Cartella Indicizzati", "Cartella Firmati");

            string pathFirmatoEsistente = GetPpathFrimatoEsistente(firmato);

            if (!string.IsNullOrEmpty(pathFirmatoEsistente))
            {
                return pathFirmatoEsistente;
            }
            else
            {
               //INIZIO GESTIONE DEI FIRMATI CON PARAMETRO UNICO PER LA CARTELLA DEI FIRMATI

                ClsRALVENIAParametri _parametri = ClsRALVENIAParametri.GetRecordParametri(); 
                // Second attempt, used only when a base folder for signed files is configured. It
                // uses the name from GetPathNomeFile combined with that base, or, when that name
                // is empty, the path with the indexed base replaced by the signed base.
                if (!String.IsNullOrEmpty(_parametri.PathBaseFileFirmati))
                {

                    //recupero il path intero

                    string nomeFile = GetPathNomeFile();
            
                    if (!String.IsNullOrEmpty(nomeFile))
                    {
                        nomeFile = nomeFile.Replace("Cartella Indicizzati", "Cartella Firmati");

                        firmato = Path.Combine(_parametri.PathBaseFileFirmati, nomeFile);

                        pathFirmatoEsistente = GetPpathFrimatoEsistente(firmato);

                        if (!string.IsNullOrEmpty(pathFirmatoEsistente))
                        {
                            return pathFirmatoEsistente;
                        }
                    }                    
                    else
                    {
                        //se il nome del file è nullo recupero il path del file che altrimenti è nullo
                         string pathIndicizzati =  "";

                         firmato = _PathCompletoFile.Replace(ClsParametri.getPathBaseFileIndicizzati(out pathIndicizzati), _parametri.PathBaseFileFirmati);
                         firmato = firmato.Replace("Cartella Indicizzati", "Cartella Firmati");

                         pathFirmatoEsistente = GetPpathFrimatoEsistente(firmato);

                         if (!string.IsNullOrEmpty(pathFirmatoEsistente))
                         {
                             return pathFirmatoEsistente;
                         }
                    }
                }

               //FINE GESTIONE PATH FIRMATI PARAMETRICO

                return firmato;
            }
        }

        private string GetPpathFrimatoEsistente(string PathFirmato)
        {
            // Checks, in order, ".p7m", ".tsd", the bare name and ".p7m.tsd", and returns the
            // first that exists. An empty string means none was found.
            if (ClsGestoreFiles.EsistenzaFile(PathFirmato + ".p7m", true))
            {
                return PathFirmato + ".p7m";
            }
            else if (ClsGestoreFiles.EsistenzaFile(PathFirmato + ".tsd", true))
            {
                return PathFirmato + ".tsd";
            }
            else if (ClsGestoreFiles.EsistenzaFile(PathFirmato, true))
            {
                return PathFirmato;
            }
            else if (ClsGestoreFiles.EsistenzaFile(PathFirmato + ".p7m.tsd", true))
            {
                return PathFirmato + ".p7m.tsd";
            }
            return "";
        }

        /// <summary>
        /// In questa Property si memorizza il path relativo a partire dalla cartella IndicizzatiTemp del file in locale dell'oggetto streamFile
        /// </summary>
        public String PathRelativoFile
        {
            get
            {
                return "";
            }
            set
            {
                pathRelativoFile = value;
            }
        }

        /// <summary>
        /// In questa Property si memorizza il path completo del file che verrà scaricato 
        /// </summary>
        public String PathCompletoFileDowload
        {
            get { return pathCompletoFileDowload; }
            set { pathCompletoFileDowload = value; }
        }

        public String PathCompletoFileDowloadFirmato
        {

            get { return pathCompletoFileDowloadFirmato; }
            set { pathCompletoFileDowloadFirmato = value; }
        }
        /// <summary>
        /// In questa Property si memorizza la collezione dei valori dei corpi per il documento che si vuole creare
        /// </summary>
        public List<ValoriCorpoDocumento> ValoriCorpo
        {
            get { return _valoriCorpo; }
            set { _valoriCorpo = value; }
        }

        /// <summary>
        /// In questa Property si memorizza il permesso utente per il documento.
        /// </summary>
        public enumPermessi PermessoDoc
        {
            get { return permessoDoc; }
            set { permessoDoc = value; }
        }

        public ClsInfoBus BusSalvataggio
        {
            get { return _BusSalvataggio; }
            set { _BusSalvataggio = value; }
        }

        public DataTable BusSalvataggioDt
        {
            get
            {
                // Queried again on every read, with no caching; returns null unless both ids are
                // set.
                if (idDocumento != null)
                {
                    if (this.IdCategoria != null)
                    {
                        return ClsInfoBus.GetDt(idDocumento.Value, this.IdCategoria.Value);
                    }
                }
                return null;
            }
        }

        /// <summary>
        /// Imposta il documento come "da aggiornare", viene utilizzato, per esempio, quando si rinomina il file associato
        /// </summary>
        public bool IsFileModificato
        {
            get { return isFileModificato; }
            set { isFileModificato = value; }
        }

        public bool MantieniFileOriginale
        {
            get { return _mantieniFileOriginale; }
            set { _mantieniFileOriginale = value; }
        }

        public bool aggiornaBusSalvataggioDoc
        {
            get { return _aggiornaBusSalvataggioDoc; }
            set { _aggiornaBusSalvataggioDoc = value; }
        }

        public CorpoFascicoli_Collection Fascicolo
        {
            get
            {
                // Never returns null: if the lookup by category and document finds nothing, an
                // empty collection is cached.
                if (_fascicolo == null)
                {
                    _fascicolo = CorpoFascicolo.GetByDocumento(this.idCategoria, this.idDocumento);
                    if (_fascicolo == null)
                    {
                        _fascicolo = new CorpoFascicoli_Collection();
                    }
                }
                return _fascicolo;
            }
            set { _fascicolo = value; }
        }

        public ClsMultiFile_Associazione_Collection AssociazioneMultifile
        {
            get
            {
                // Loaded only when both ids have values. Otherwise an empty collection is cached,
                // and ids assigned later are not picked up until the property is set to null.
                if (_associazioneMultifile == null)
                {
                    if (this.idCategoria.HasValue && this.idDocumento.HasValue)
                    {
                        _associazioneMultifile = ClsMultiFile_Associazione.GetByKeyDocumento(this.idCategoria.Value, this.idDocumento.Value);
                    }

                    if (_associazioneMultifile == null)
                    {
                        _associazioneMultifile = new ClsMultiFile_Associazione_Collection();

                    }
                }
                return _associazioneMultifile;
            }
            set { _associazioneMultifile = value; }
        }

        public bool VersioneAttiva
        {
            get
            {
                try
                {
                    // "S" in "Ultima Revisione" means active. If the entry or ValoriCorpo is
                    // missing, the exception is caught and the document counts as active.
                    return ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore == "S";
                }
                catch
                {
                    return true;
                }
            }


        }


        public string NomeOrigineFile
        {
            get { return nomeOrigineFile; }
            set { nomeOrigineFile = value; }
        }

        public bool IsCategoriaCriptata
        {
            get { return _isCategoriaCriptata; }
            set { _isCategoriaCriptata = value; }
        }

        public bool IsDocumentoCriptato
        {
            get
            {
                try
                {
                    // Missing entry or list counts as not encrypted. This flag is passed to
                    // GetStreamByPathRelativo when the file stream is opened.
                    return ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Documento Criptato")).Valore == "S";
                }
                catch
                {
                    return false;
                }
            }
            set
            {
                // The setter has no guard: if the "Documento Criptato" entry is absent, Find
                // returns null and the assignment throws.
                if (value == true)
                {
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Documento Criptato")).Valore = "S";
                }
                else
                {
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Documento Criptato")).Valore = "N";
                }

            }
        }

        #endregion
    }
}
