/*
 * Wraps a CCypher.Digest component to hash files with SHA-256, sign them as PKCS#7, add
 * timestamps, extract signed content, and read signer data from .p7m, .tsd and XML-signed files.
 * After nearly every component call, VerificaPresenzaErroriDigitalSign asks for the component's
 * last error, and the method returns false at the first one. The component instance is shared
 * through ClsFramework.ObjDigitalSignPersistente. InizializzaOggettoFirmaDigitale and
 * IstanziaOggettoFirmaDigitale must set it up before methods that use objDigitalSign without a
 * null check. When impersonation applies, files are copied under PATH_APPLICAZIONE\App, processed
 * there, and the copy is deleted.
 */
using System;
using Utility;
using CCypher;
using System.Xml;
using Microsoft.Win32;
using System.IO;
using System.Security.Cryptography;
using System.Globalization;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;

namespace GestoreFramework
{
    /// <summary>
    /// Questa classe implementa la gestione dei file digitali firmati.
    /// Per capire come funziona bisogna studiarsi il documento di firma digitale in lotti DIGIT-V03. 
    /// </summary>
    public class ClsDigitalSign : Cls_Base, IDisposable
    {
        /// <summary>
        /// Nome della classe.
        /// </summary>
        private const string NomeClasse = "ClsDigitalSign";
        /// <summary>
        /// Name of the certificate database file. IstanziaOggettoFirmaDigitale appends it to the
        /// qualified ClsFramework.PathApplicazione and opens it only if the file exists there; a
        /// missing file does not make initialisation fail.
        /// </summary>
        private const string NOME_FILE_DB_CERTIFICATI = "DbCertificati.DSCStore";

        /// <summary>
        /// Oggetto digitalSign.
        /// </summary>
        public CCypher.Digest objDigitalSign;

        /// <summary>
        /// Static sender passed to GeneraErrore in several error paths. Being static, it is shared
        /// by every instance of the class, unlike senderPerGestore, which each instance gets from
        /// its constructor.
        /// </summary>
        public static Object senderStatico;

        #region Costruttore
        /// <summary>
        /// Costruttore classe
        /// </summary>
        /// <param name="senderPerGestore"></param>
        public ClsDigitalSign(Object senderPerGestore)
            : base(senderPerGestore)
        {
            // The sender goes to the base constructor and is also assigned to senderPerGestore
            // here. Most error reports in this class use it as their sender, while some use the
            // static senderStatico instead.
            this.senderPerGestore = senderPerGestore;
        }

        #endregion
        #region Funzioni demo

        /// <summary>
        /// Visualizza le informazioni per il punto di controllo
        /// </summary>
        public void ShowTsaAccounts()
        {
            // Binds objDigitalSign lazily, the same way InizializzaOggettoFirmaDigitale does but
            // without the forced garbage collection. The first caller in the process creates the
            // component and publishes it in ClsFramework.ObjDigitalSignPersistente, and later
            // instances reuse that one object. The empty catch below swallows every exception, so
            // the caller gets no signal when the call fails.
            try
            {
                if (objDigitalSign == null)
                {
                    if (ClsFramework.ObjDigitalSignPersistente == null)
                    {
                        objDigitalSign = new CCypher.DigestClass();
                        // Publishing the new object lets every later ClsDigitalSign instance share
                        // it instead of creating another one.
                        ClsFramework.ObjDigitalSignPersistente = objDigitalSign;
                    }
                    else
                    {
                        // The persisted object is stored as object, so it is cast back to the
                        // Digest interface before use.
                        objDigitalSign = (CCypher.Digest)(ClsFramework.ObjDigitalSignPersistente);
                    }
                }

                // The check that follows shows any pending component error to the user. Its
                // boolean result is ignored, and the method returns nothing either way.
                objDigitalSign.ShowTsaAccounts();
                VerificaPresenzaErroriDigitalSign(true, "", false, 0L);
            }
            catch (Exception)
            {
            }
        }

        #endregion

        /// <summary>
        /// Calcola l'impronta di un file con l'algoritmo sha256
        /// </summary>
        /// <param name="pathfile">path del file di cui calcolare l'impronta</param>
        /// <param name="impronta">impronta da inserire nel db</param>
        public void ImprontaFile(string pathfile, out object impronta, bool bImpersonator)
        {
            // impronta starts as null, so if CalculateSHA256 leaves it untouched the caller
            // receives null. The method uses objDigitalSign without a null check, so the component
            // must already be bound.
            impronta = null;
            bool bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathfile);

            // The file is hashed in place when impersonation was not requested, when
            // ClsFramework.SicurezzaAbilitata is false, or when ChekFileCriptato returns true for
            // the file. Only the combination of bImpersonator true, security enabled and
            // ChekFileCriptato false takes the copy branch. The same three-way test recurs in
            // every method here that reads a caller's file.
            if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
            {
                objDigitalSign.CalculateSHA256(pathfile, ref impronta);
            }
            else
            {
                // Only the file name is kept, so a source such as X\sub\doc.pdf becomes
                // PATH_APPLICAZIONE\App\doc.pdf. Any leftover file with that name is removed first
                // so that CopiaFile, run with TipoImpersonator.VEDI, writes to an empty target.
                string nuovoPathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathfile);
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nuovoPathAppoggio, false))
                    GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                GestoreFiles.ClsGestoreFiles.CopiaFile(pathfile, nuovoPathAppoggio, TipoImpersonator.VEDI);
                // The digest is computed on the working copy, whose content matches the source
                // just copied.
                objDigitalSign.CalculateSHA256(nuovoPathAppoggio, ref impronta);
                // Removes the working copy once the digest has been read, so the App folder does
                // not keep copies of hashed files.
                GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
            }
        }
        #region LavorazioneFilePkcs7 Richiede:
        //--------------------------------------------------
        public bool EstraiFileOriginarioDaFileFirmato_old(string pathFileFirmato_Assoluto, out string pathFileDaArchiviare_Assoluto, string estensioneFileOriginario, bool bBypassControlliModulo, bool bImpersonator)
        {
            // Dispatches on the extension. A .tsd file goes to EstraiFileOriginarioDaFileMarcato,
            // a .p7m file is opened here, and anything else is reported as not signed. On success
            // pathFileDaArchiviare_Assoluto names a new file in the App folder that holds the
            // extracted content. It stays empty for failures before the output name is built.
            pathFileDaArchiviare_Assoluto = string.Empty;
            string sMethodName = "EstraiFileOriginarioDaFileFirmato";
            string sProcName = GetChiamante(NomeClasse, sMethodName);


            string sMessaggioDiBase;
            try
            {
                string sEstensione = string.Empty;
                int p7k = 0;
                int p7x = 0;
                sMessaggioDiBase = "Si è verificata la seguente eccezione nella routine di estrazione file originario da file firmato:";


                // tutti i file da archiviare vengono pu precedentemente visualizzati in una lista,
                // l'utente seleziona il file ed il ramo con cui andarlo ad archiviare originandolo
                // da esso.
                // Solo dopo queste manipolazioni il file viene impostato come file da archiviare.
                bool existeFile; 
                // Checks module licensing unless bBypassControlliModulo is set, then binds and
                // configures the shared component. That method reports its own errors, so a false
                // here returns without a further message.
                if (!IsProcedureConOggettoFirmaPossibili(bBypassControlliModulo))
                {
                    return false;
                }

                existeFile = GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator);

                if (!existeFile)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                                "Il file da archiviare non è più presente! Fare il refresh della cartella d'origine", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }

                bool bRet;
                // TrovaEstensione fills sEstensione. The comparisons below use plain Equals
                // against lower-case literals, so they are case-sensitive.
                bRet = GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileFirmato_Assoluto, out sEstensione);
                if (!bRet)
                {
                    return false;
                }

                // ************ FILE DIGITALE FIRMATO O MARCATO ********************
                if (sEstensione.Equals(".tsd"))
                {
                    // For a timestamped file the whole extraction is delegated, and the branch
                    // returns the helper's result together with the path it produced.
                    string strPathOutTemp;
                    // estrae il file originario da quello firmato con marca temporale

                    if (EstraiFileOriginarioDaFileMarcato(pathFileFirmato_Assoluto, bImpersonator, ref p7x, sMessaggioDiBase, out strPathOutTemp))
                    { pathFileDaArchiviare_Assoluto = strPathOutTemp; return true; }
                    else
                    { return false; }
                }
                else
                {
                    if (sEstensione.Equals(".p7m"))
                    {
                        // estrae il file originario da quello firmato con il pin
                        string strPathOutTemp;
                        // Strips the trailing .p7m to recover the original name: C:\in\doc.pdf.p7m
                        // becomes C:\in\doc.pdf. Only the extension of this name is used later, to
                        // name the extracted file.
                        strPathOutTemp = pathFileFirmato_Assoluto.Substring(0, pathFileFirmato_Assoluto.Length -
                        ".p7m".Length);

                        // Unlike ImprontaFile, this branch always works on a copy in the App
                        // folder, whatever bImpersonator says. A leftover copy with the same name
                        // is deleted first.
                        string nuovoPathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nuovoPathAppoggio, false))                        
                            GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);                        
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, nuovoPathAppoggio, TipoImpersonator.VEDI);

                            bool bVis = true;
                            // The working copy is loaded with Convert.ToInt32(true), that is 1, as
                            // the second argument. The handle lands in p7k, and everything after
                            // this line works on that in-memory handle.
                            objDigitalSign.P7kLoadFromFile(nuovoPathAppoggio, Convert.ToInt32(bVis), ref p7k);                                                                                                        
                            
                            // The working copy is deleted before the load result is checked, so it
                            // is removed whether the load succeeded or not.
                            GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);

                        if (VerificaPresenzaErroriDigitalSign(true, sMessaggioDiBase, false, 0L))
                        {
                            return false;
                        }

                        // leggo il tipo del file
                        enumP7kType enumP7kType = default(enumP7kType);
                        // The PKCS#7 type decides whether P7kVerify runs. Only enveloped or
                        // encrypted objects are verified here, and a verification error aborts the
                        // extraction with the base message shown to the user.
                        objDigitalSign.P7kGetType(p7k, ref enumP7kType);
                        if (VerificaPresenzaErroriDigitalSign(true, sMessaggioDiBase, false, 0L))
                        {
                            return false;
                        }

                        if (enumP7kType == enumP7kType.P7K_TYPE_ENVELOPED || enumP7kType == enumP7kType.P7K_TYPE_ENCRYPTED)
                        {
                            // verifica firma, per avere i certificati ed i ricevuti
                            objDigitalSign.P7kVerify(p7k);
                            if (VerificaPresenzaErroriDigitalSign(true, sMessaggioDiBase, false, 0L))
                            {
                                return false;
                            }
                        }


                        // The estensioneFileOriginario argument is ignored because it is
                        // overwritten here from the stripped name. The parameter is passed by
                        // value, so the caller does not see the new value.
                        if (!GestoreFiles.ClsGestoreFiles.TrovaEstensione(strPathOutTemp, out estensioneFileOriginario))
                        {
                            return false;
                        }

                        // The extracted file goes under PathApplicazione\App and is named from the
                        // formatted system date plus the original extension, so its name no longer
                        // carries the source file name.
                        pathFileDaArchiviare_Assoluto = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) +
                            GestoreFiles.ClsGestoreFiles.QualifyPath("App") + ClsFramework.GetDataSistemaFormattata() +
                            estensioneFileOriginario;

                        // Writes the PKCS#7 content, the original document, straight to the dated
                        // path computed above.
                        objDigitalSign.P7kContentReadToFile(p7k, pathFileDaArchiviare_Assoluto);
                        if (VerificaPresenzaErroriDigitalSign(true, sMessaggioDiBase, false, 0L))
                        {
                            return false;
                        }
                        // Releases the PKCS#7 handle and the p7x handle before checking that
                        // P7kContentReadToFile actually produced the output file.
                        LiberaHandleP7k(p7k, false, false, 0L, "");
                        LiberaHandleP7x(p7x, false, false, 0, "");
                        // A missing output file is treated as a failure even when the component
                        // reported no error.
                        if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare_Assoluto, false))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                "Estrazione del file originario dal file firmato non riuscita", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                            return false;
                        }
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                "Il file passato non risulta essere un file firmato digitalmente", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }



        /// <summary>
        /// Estrae il file originario da un file firmato con Timestamp
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="pathFileDaArchiviare_Assoluto_Temp"></param>
        /// <returns></returns>
        public bool EstraiFileOriginarioDaFileMarcato(string pathFileFirmato_Assoluto, bool bImpersonator, ref int handleP7x, string msgErroreDellaFunzione, out string pathFileDaArchiviare_Assoluto_Temp)
        {
            // Loads the outer timestamp envelope, reads its content into a buffer, and loads that
            // buffer as the inner PKCS#7 object. The inner object is verified if enveloped or
            // encrypted, and its content is written to a dated file under the App folder, returned
            // through pathFileDaArchiviare_Assoluto_Temp. It uses objDigitalSign without a null
            // check.
            bool bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
            bool bRimpersona = true;
            int p7x = 0;

            // This is the same direct-or-copy rule as ImprontaFile. bRimpersona ends up true only
            // when the working copy in the App folder must be used.
            if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
            {
                bRimpersona = false;
            }
                               
            if (!bRimpersona)
            {
                // Direct load of the envelope from the caller's path into p7x.
                objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, ref p7x);
            }
            else
            {
                // The working copy is named after the source file in PATH_APPLICAZIONE\App, and
                // any stale file with that name is deleted before CopiaFile runs with
                // TipoImpersonator.VEDI.
                string nuovoPathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nuovoPathAppoggio, false))
                    GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, nuovoPathAppoggio, TipoImpersonator.VEDI);

                // The envelope is loaded from the copy, and the copy is deleted right after, so
                // only the handle is used from here on.
                objDigitalSign.P7xLoadFromFile(nuovoPathAppoggio, ref p7x);
                GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
            }

            // Estraiamo p7x e cerchiamo il file in esso contenuto
            pathFileDaArchiviare_Assoluto_Temp = pathFileFirmato_Assoluto.Substring(0,
                pathFileFirmato_Assoluto.Length - ".p7m".Length - ".tsd".Length);

            // This check uses the ref overload, which overwrites msgErroreDellaFunzione: it
            // becomes empty when there is no error and the prefixed component description when
            // there is one.
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L, ref msgErroreDellaFunzione))
            {
                return false;
            }

            object bufferTemp = null;
            // Reads the envelope's content into bufferTemp, with 0 as the last argument. The next
            // lines load this buffer as PKCS#7 data.
            objDigitalSign.P7xContentReadToBuf(p7x, ref bufferTemp, 0);

            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L, ref msgErroreDellaFunzione))
            {
                return false;
            }

            // The inner object is loaded into the same variable p7x, so from here on it holds a
            // PKCS#7 handle and the envelope handle is no longer referenced.
            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(true), ref p7x);

            enumP7kType enumP7kType = default(enumP7kType);
            // The type of the inner object is read only to decide whether verification is needed.
            objDigitalSign.P7kGetType(p7x, ref enumP7kType);
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L))
            {
                return false;
            }

            if (enumP7kType == enumP7kType.P7K_TYPE_ENVELOPED || enumP7kType == enumP7kType.P7K_TYPE_ENCRYPTED)
            {                                
                // Verification runs only for enveloped or encrypted content. Its error stops the
                // extraction before any output file is written.
                objDigitalSign.P7kVerify(p7x);

                if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L))
                {
                    return false;
                }
            }

            // The temporary name computed above drops the last eight characters, .p7m plus .tsd,
            // so C:\in\doc.pdf.p7m.tsd gives C:\in\doc.pdf. The path must be at least eight
            // characters long or Substring throws. Only the extension is taken from it.
            string estensione = "";
            if (!GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileDaArchiviare_Assoluto_Temp, out estensione))
                return false;

            // The final path has the same dated form as in EstraiFileOriginarioDaFileFirmato_old:
            // application path, App folder, formatted system date, original extension.
            pathFileDaArchiviare_Assoluto_Temp = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) +
                GestoreFiles.ClsGestoreFiles.QualifyPath("App") + ClsFramework.GetDataSistemaFormattata() + estensione;

            // The inner content is written to disk, and the result is confirmed below by checking
            // that the file exists.
            objDigitalSign.P7kContentReadToFile(p7x, pathFileDaArchiviare_Assoluto_Temp);
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L))
            {
                return false;
            }

            // Only the inner PKCS#7 handle is released. LiberaHandleP7k calls both P7kFree and
            // DigestFree on that value.
            LiberaHandleP7k(p7x, false, false, 0L, "");

            // il file da archiviare ora è quello estratto dalla firma
            if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare_Assoluto_Temp, false))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Estrazione del file originario dal file firmato non riuscita", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Restituisce la data di scadenza di un certificato (quello più recente)
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="bImpersonator"></param>
        /// <param name="dataOracertificato"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool GetDataScadenzaCerificatoXml(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOracertificato, ref string Errore)
        {

            string sMethodName = "GetDataScadenzaCerificatoXml";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            // dataOracertificato starts null and stays null on every false return. The method
            // checks that the file is XML-signed, collects every X509Certificate element, and
            // keeps the latest NotAfter among them. It reports problems by appending to Errore
            // instead of raising messages, except where ChekFileFirmatoXML replaces its content in
            // its catch.
            dataOracertificato = null;
            try
            {
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // The ChekFileCriptato result feeds the same direct-or-copy decision used for
                    // the signed binary formats.
                    bool bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    XmlDocument Documento = new XmlDocument();
                    Documento.PreserveWhitespace = true;
                    // With a null XmlResolver, loading the document does not resolve external
                    // entities or DTD references. PreserveWhitespace keeps the text nodes exactly
                    // as they are in the file.
                    Documento.XmlResolver = null;

                    XmlNodeList nodeList = null;
                    string NodoChiave = "";

                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        // The file must contain a Signature element before certificates are
                        // searched. A file without one returns false with File non firmato
                        // appended to Errore.
                        if (!ChekFileFirmatoXML(pathFileFirmato_Assoluto, bImpersonator, ref Errore))
                        {
                            return false;
                        }
                        Documento.Load(pathFileFirmato_Assoluto);
                        // Looks first for X509Certificate in the XML-DSig namespace. If none is
                        // found, ReadXmlSigned scans the raw file for an element with that local
                        // name, ignoring case, and returns its qualified name, such as a prefixed
                        // ds:X509Certificate. That name is then looked up without a namespace.
                        nodeList = Documento.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            //Se non è il Signature di Aruba lo trovo con il readerxml che lo cerca sfruttando il fatto che non ci sono name space
                            NodoChiave = ReadXmlSigned(pathFileFirmato_Assoluto, NodoChiave, "X509Certificate");
                            // An empty name from ReadXmlSigned means no such element exists, and
                            // nodeList keeps its empty namespaced result.
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }
                    }
                    else
                    {
                        // The copy branch uses the fixed name docAppoggio.xml in the App folder,
                        // the same name used by GetDataOraXML, ChekFileFirmatoXML and
                        // GetCodFiscale_Nome_CognomeByFirmaXML.
                        string appPath = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(appPath, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, appPath, TipoImpersonator.VEDI);

                        // ChekFileFirmatoXML is called with false so that it reads this copy
                        // directly instead of copying the source again onto the same
                        // docAppoggio.xml.
                        if (!ChekFileFirmatoXML(appPath, false, ref Errore))
                        {
                            return false;
                        }
                        Documento.Load(appPath);
                        nodeList = Documento.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            //Se non è il Signature di Aruba lo trovo con il readerxml che lo cerca sfruttando il fatto che non ci sono name space
                            NodoChiave = ReadXmlSigned(appPath, NodoChiave, "X509Certificate");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }
                        // The copy can be deleted here because Documento and the node list already
                        // hold the parsed content in memory.
                        GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false
                            );

                    }



                    if (nodeList.Count == 0)
                    {
                        Errore += "Certificato  non trovato";
                        return false;
                    }

                    // Each certificate's base64 text is decoded into an X509Certificate2, and the
                    // latest NotAfter wins. The null test covers the first pass, because a null
                    // DateTime? compared with < yields false. With two certificates the
                    // later-expiring one is returned, whatever their order in the file.
                    for (int index = 0; index < nodeList.Count; index++)
                    {

                        // Malformed base64 or certificate data throws here, and the catch appends
                        // the exception text to Errore and returns false.
                        X509Certificate2 cert = new X509Certificate2(Convert.FromBase64String(nodeList[index].InnerText));
                        if ((dataOracertificato < cert.NotAfter) || (dataOracertificato == (null)))
                        {
                            dataOracertificato = cert.NotAfter;
                        }
                    }

                    return true;
                }
                else
                {
                    return false;
                }


            }
            catch (Exception exc)
            {
                Errore += exc.ToString();
                return false;                
            }
        }

        /// <summary>
        /// Restituisce la data di scadenza di un certificato (quello più recente)
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="bImpersonator"></param>
        /// <param name="dataOracertificato"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool GetDataScadenzaCerificato(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOracertificato, ref string Errore)
        {
            string sMethodName = "GetDataScadenzaCerificato";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            int p7k = 0;
            bool bimpersonator;
            // Dispatches by extension, compared case-insensitively. A .xml file goes to
            // GetDataScadenzaCerificatoXml, .p7m and .tsd files are loaded into a PKCS#7 handle,
            // and any other type fails with a message in Errore. The method then reads the
            // end-of-validity date of every signer certificate and returns the latest one.
            dataOracertificato = null;
            try
            {
                // A file that does not exist returns false with nothing added to Errore.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // Verifico estensione          
                    if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".p7m".ToUpper() && Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".tsd".ToUpper())
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".xml".ToUpper())
                        {
                            return (GetDataScadenzaCerificatoXml(pathFileFirmato_Assoluto, bImpersonator, out dataOracertificato, ref Errore));
                        }
                        else
                        {
                            Errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni data scadenza certificato.";
                            return false;
                        }
                    }
                    
                    // From here the file is .p7m or .tsd. The ChekFileCriptato result joins the
                    // usual direct-or-copy test.
                    bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);

                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, ref p7k);
                        }
                        else
                        {
                            // A .tsd file is loaded as an envelope into p7k, and its content is
                            // read into a buffer. The inner PKCS#7 object is then loaded from that
                            // buffer into the same p7k variable, replacing the envelope handle.
                            objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, ref p7k);                            
                            object bufferTemp = null;
                            objDigitalSign.P7xContentReadToBuf(p7k, ref bufferTemp, 0);

                            // This check is silent: a failure in P7xLoadFromFile or
                            // P7xContentReadToBuf returns false with no message and no text in
                            // Errore.
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L) == true)
                            {
                                return false;
                            }
                            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(true), ref p7k);
                        }
                    }
                    else
                    {
                        string nuovoPathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nuovoPathAppoggio, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, nuovoPathAppoggio, TipoImpersonator.VEDI);

                        // The copy branch repeats the same loading steps on the working copy,
                        // which is deleted once the PKCS#7 handle is ready.
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(nuovoPathAppoggio, System.Convert.ToInt32(true), ref p7k);
                        }
                        else
                        {
                            bool bVis = true;
                            // P7xLoadFromFile un file criptato o p7m lo carica
                            objDigitalSign.P7xLoadFromFile(nuovoPathAppoggio, ref p7k);
                            object bufferTemp = null;
                            objDigitalSign.P7xContentReadToBuf(p7k, ref bufferTemp, 0);

                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L) == true)
                            {
                                return false;
                            }
                            // bVis is true, so the inner object is loaded with 1 as the second
                            // argument, matching the direct .tsd branch.
                            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(bVis), ref p7k);
                        }
                        GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);                        
                    }

                    VerificaPresenzaErroriDigitalSign(false, "", false, 1L);

                    int nSignCount = 0;
                    // The signature count bounds the loop below. With zero signatures the loop
                    // does not run.
                    objDigitalSign.P7kGetSignatureCount(p7k, ref nSignCount);
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L))
                    {
                        return false;
                    }

                    // DataFinale starts at DateTime.MinValue, the value of new DateTime(). With no
                    // signatures, or no parsable end date, the method still returns true with that
                    // minimum value.
                    DateTime DataTemp = new DateTime();
                    DateTime DataFinale = new DateTime();


                    for (int iIndex = 0; iIndex < nSignCount; iIndex++)
                    {
                        // loads signer info......
                        enumHashType nHashType = default(enumHashType);
                        object signerBuf = null;
                        // Gets the hash type and the signer certificate buffer of signature
                        // iIndex. The buffer is then loaded as an X.509 handle.
                        objDigitalSign.P7kGetSignerInfo(p7k, iIndex, ref nHashType, ref signerBuf);
                        // These checks use the ref overload, which first clears Errore and, on
                        // failure, sets it to Digital sign: plus the component description,
                        // discarding any earlier text.
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }

                        // loads certificate............
                        int certHandle = 0;
                        objDigitalSign.x509LoadFromBuf(signerBuf, ref certHandle);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }

                        // lists certificate attributes..........................................................
                        string certInfo = "";
                        // Asks the component for the certificate's end-of-validity date as text in
                        // the component's own format.
                        objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_VALIDITY,
                             enumCertInfoItem.CERT_INFO_ITEM_ENDDATE, ref certInfo);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }


                        // DateTime.TryParse uses the current culture, and a string it cannot parse
                        // is skipped silently. The running maximum means end dates seen in the
                        // order later, then earlier, leave the later one in DataFinale.
                        if (DateTime.TryParse(certInfo, out DataTemp))
                        {
                            if (DataFinale < DataTemp)
                            {
                                DataFinale = DataTemp;
                            }
                        }

                    }

                    // Shows any pending component error to the user but does not change the
                    // outcome.
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    // Frees the PKCS#7 handle before the date is returned. LiberaHandleP7k passes
                    // the same value to P7kFree and DigestFree.
                    this.LiberaHandleP7k(p7k, false, false, 0L, "");
                    // Always a non-null value on this path, at worst DateTime.MinValue.
                    dataOracertificato = DataFinale;
                    return true;
                }
                else
                {
                    return false;
                }


            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);                
                return false;
            }
        }

        /// <summary>
        /// Restituisce la data ora della firma di un file
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="bImpersonator"></param>
        /// <param name="dataOraFirma"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool GetDataOraFirma(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOraFirma, ref string Errore)
        {
            string sMethodName = "LiberaHandleP7x";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            string attributeOid = "signingTime";
            enumASN1Type attributeType = default(enumASN1Type);
            object attributeValue = null;
            int p7k = 0;
            // Reads the signingTime signed attribute from a .p7m or .tsd signature and sends .xml
            // files to GetDataOraXML. Other extensions fail with a message in Errore. Loading
            // follows the same direct-or-copy and .tsd unwrapping steps as
            // GetDataScadenzaCerificato.
            dataOraFirma = null;
            
            try
            {
                // A missing file returns false with nothing added to Errore.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // Verifico estensione          
                    if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() 
                        != ".p7m".ToUpper() 
                        && Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() 
                        != ".tsd".ToUpper())
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".xml".ToUpper())
                        {
                            return (GetDataOraXML(pathFileFirmato_Assoluto, bImpersonator, out dataOraFirma, ref Errore));
                        }
                        else
                        {
                            Errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni sulla data.";
                            return false;
                        }
                    }
                        

                    bool bimpersonator;
                    bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);

                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, ref p7k);
                        }
                        else
                        {
                            // leggo la filename
                            objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, ref p7k);
                            object bufferTemp = null;
                            objDigitalSign.P7xContentReadToBuf(p7k, ref bufferTemp, 0);

                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L) == true)
                            {
                                return false;
                            }
                            // As in the other readers, the inner PKCS#7 handle replaces the
                            // envelope handle in p7k.
                            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(true), ref p7k);
                        }
                    }
                    else
                    {
                        string nuovoPathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nuovoPathAppoggio, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, nuovoPathAppoggio, TipoImpersonator.VEDI);

                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(nuovoPathAppoggio, System.Convert.ToInt32(true), ref p7k);
                        }
                        else
                        {
                            // leggo la filename
                            objDigitalSign.P7xLoadFromFile(nuovoPathAppoggio, ref p7k);
                            object bufferTemp = null;
                            objDigitalSign.P7xContentReadToBuf(p7k, ref bufferTemp, 0);

                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L) == true)
                            {
                                return false;
                            }
                            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(true), ref p7k);
                        }

                        // The working copy is deleted only after both load paths have finished
                        // with it.
                        GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                    }
          
                    // Shows any pending load error to the user but does not stop the method, which
                    // goes on to read the attribute.
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);

                    // Fetches the signingTime attribute with the numeric arguments 1 and 0 as
                    // given. The value comes back as an object in attributeValue and its ASN.1
                    // type in attributeType.
                    objDigitalSign.P7kGetSignAttribute(p7k, 1, 0, attributeOid, ref attributeType, ref attributeValue);

                    // An error from the attribute read is only shown. The method still frees the
                    // handle and returns true.
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    LiberaHandleP7k(p7k, false, false, 0L, "");
                    // A null attribute value leaves dataOraFirma null while the method returns
                    // true, so a null date on success is a possible result. Convert.ToDateTime
                    // throws on a value it cannot convert, and the catch appends that to Errore.
                    if (attributeValue != null)
                        dataOraFirma = Convert.ToDateTime(attributeValue);
                    return true;
                }
                else
                    return false;
                
            }
            catch (Exception exc)
            {
                Errore += exc.ToString();
                return false;                
            }
        }


        /// <summary>
        /// Restituisce la data ora della firma di un file
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="bImpersonator"></param>
        /// <param name="dataOraFirma"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool GetDataOraXML(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOraFirma, ref string Errore)
        {
            // Static reader for XML-signed files. It confirms a signature exists with
            // ChekFileFirmatoXML, finds a SigningTime element, and parses the first match. Errors
            // go into Errore, and the catch replaces its content instead of appending.
            dataOraFirma = null;
            string sMethodName = "GetDataOraXML";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            
            try
            {
                string appPath = "";
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    XmlDocument Documento = new XmlDocument();
                    Documento.PreserveWhitespace = true;
                    Documento.XmlResolver = null;
                    XmlNodeList nodeList = null;                    
                    string NodoChiave = "";
                    bool bimpersonator;
                    // The ChekFileCriptato result joins the usual three-way test that chooses
                    // between reading the file in place and reading a copy.
                    bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);

                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        if (!ChekFileFirmatoXML(pathFileFirmato_Assoluto, bImpersonator, ref Errore))
                        {
                            return false;
                        }
                        Documento.Load(pathFileFirmato_Assoluto);
                        // SigningTime is sought in the XML-DSig namespace first, then through
                        // ReadXmlSigned under whatever qualified name the file uses, for example a
                        // prefixed xades:SigningTime.
                        nodeList = Documento.GetElementsByTagName("SigningTime", SignedXml.XmlDsigNamespaceUrl);

                        if (nodeList.Count == 0)
                        {
                            //Se non è il Signature di Aruba lo trovo con il readerxml che lo cerca sfruttando il fatto che non ci sono name space
                            NodoChiave = ReadXmlSigned(pathFileFirmato_Assoluto, NodoChiave, "SigningTime");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }
                    }
                    else
                    {
                        // The working name docAppoggio.xml is shared with the other XML readers. A
                        // stale copy is deleted before the new copy is made.
                        appPath = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(appPath, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, appPath, TipoImpersonator.VEDI);

                        // The check runs on the copy with impersonation off, so ChekFileFirmatoXML
                        // reads it directly and does not recopy onto the same name.
                        if (!ChekFileFirmatoXML(appPath, false, ref Errore))
                        {
                            return false;
                        }
                        Documento.Load(appPath);
                        nodeList = Documento.GetElementsByTagName("nomeFileTmp", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            NodoChiave = ReadXmlSigned(appPath, NodoChiave, "SigningTime");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }

                        // The document is already parsed in memory, so deleting the working copy
                        // does not affect the lookup below.
                        GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                    }

                    // No matching element means the file has no recognisable signing time. Errore
                    // gets a message and false is returned.
                    if (nodeList.Count == 0)
                    {
                        Errore += "data firma  non trovata";
                        return false;
                    }
                    DateTime result;
                    // Only the first match is used. Its text must parse with DateTime.TryParse in
                    // the current culture, otherwise false is returned with nothing added to
                    // Errore.
                    if (!DateTime.TryParse(nodeList[0].InnerText, out result))
                    {
                        return false;
                    }
                    dataOraFirma = result;
                    return true;
                }
                else
                {
                    return false;
                }

            }
            catch (Exception exc)
            {
                Errore = exc.ToString();
                
                return false;
            }
        }

        /// <summary>
        /// Scans the whole file with a forward-only XmlReader. It returns the qualified name,
        /// prefix included, of the last element whose local name equals StringFind, ignoring case.
        /// If nothing matches, the TagName argument comes back unchanged. Callers pass an empty
        /// TagName, so an empty result means not found. A file with a ds:Signature element yields
        /// ds:Signature for StringFind Signature.
        /// </summary>
        private static string ReadXmlSigned(string pathFileFirmato_Assoluto, string TagName, string StringFind)
        {
            using (XmlReader Xreader = XmlReader.Create(pathFileFirmato_Assoluto))
            {
                // Read is called at the end of the body, so the first pass looks at the reader's
                // initial state and the loop stops once Read moves past the last node and EOF
                // turns true.
                while (!Xreader.EOF)
                {
                    if (Xreader.NodeType == XmlNodeType.Element)
                    {
                        // There is no break on a match, so a later element with the same local
                        // name replaces an earlier one.
                        if (Xreader.LocalName.ToLower() == StringFind.ToLower())
                            TagName = Xreader.Name;
                    }
                    Xreader.Read();
                }
            }
            // The returned name is meant for XmlDocument.GetElementsByTagName without a namespace,
            // which matches on the qualified name.
            return TagName;
        }

        /// <summary>
        /// Restituisce il codice fiscale del firmatario di un file
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool GetCodFiscale_Nome_CognomeByFirma(string pathFileFirmato_Assoluto, bool bImpersonator, out string CodFiscale, out string Nome, out string Cognome, out string Paese, ref string Errore)
        {
            string sMethodName = "GetCodFiscale_Nome_CognomeByFirma";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            // Returns the tax code, first name, surname and country of the signer of a .p7m or
            // .tsd file, and sends .xml files to GetCodFiscale_Nome_CognomeByFirmaXML. Loading
            // mirrors GetDataScadenzaCerificato. For each signature it then reads subject fields
            // from the signer certificate. With more than one signature, each pass overwrites the
            // outputs, so the last signer's values are returned.
            int p7k = 0;
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";

            try
            {

                // All four outputs are already empty strings, so a missing file returns false with
                // empty outputs and nothing in Errore.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // Verifico estensione          
                    if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() 
                        != ".p7m".ToUpper() 
                        && Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() 
                        != ".tsd".ToUpper())
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".xml".ToUpper())
                        {
                            return (GetCodFiscale_Nome_CognomeByFirmaXML(pathFileFirmato_Assoluto, bImpersonator, out CodFiscale, out Nome, out Cognome, out Paese, ref Errore));
                        }
                        else
                        {
                            Errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni Codice fiscale, cognome e nome";
                            return false;
                        }
                    }                       
                        
                    bool bimpersonator;
                    bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);

                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, ref p7k);
                        }
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, ref p7k);
                            object bufferTemp = null;
                            objDigitalSign.P7xContentReadToBuf(p7k, ref bufferTemp, 0);

                            // A silent check: a failed envelope load returns false with no message
                            // and Errore unchanged.
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L) == true)
                            {
                                return false;
                            }
                            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(true), ref p7k);
                        }
                    }
                    else
                    {
                        string nuovoPathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nuovoPathAppoggio, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, nuovoPathAppoggio, TipoImpersonator.VEDI);

                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(nuovoPathAppoggio, System.Convert.ToInt32(true), ref p7k);                            
                        }
                            
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(nuovoPathAppoggio, ref p7k);
                            object bufferTemp = null;
                            objDigitalSign.P7xContentReadToBuf(p7k, ref bufferTemp, 0);

                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L) == true)
                            {
                                return false;
                            }
                            objDigitalSign.P7kLoadFromBuf(bufferTemp, System.Convert.ToInt32(true), ref p7k);
                        }
                        GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPathAppoggio, false);
                    }

                    // The result is ignored, and with display and logging off this call shows
                    // nothing. Load errors are caught by the count check that follows.
                    VerificaPresenzaErroriDigitalSign(false, "", false, 1L);

                    int nSignCount = 0;
                    // The signature count bounds the loop. With zero signatures all outputs stay
                    // empty and the method still returns true.
                    objDigitalSign.P7kGetSignatureCount(p7k, ref nSignCount);
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L))
                    {
                        return false;
                    }

                    for (int iIndex = 0; iIndex < nSignCount; iIndex++)
                    {
                        // loads signer info......
                        enumHashType nHashType = default(enumHashType);
                        object signerBuf = null;
                        // Gets signature iIndex's certificate buffer. The hash type is read but
                        // not used afterwards.
                        objDigitalSign.P7kGetSignerInfo(p7k, iIndex, ref nHashType, ref signerBuf);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }

                        // loads certificate............
                        int certHandle = 0;
                        // The certificate buffer is loaded into an X.509 handle so that subject
                        // fields can be queried by category and item.
                        objDigitalSign.x509LoadFromBuf(signerBuf, ref certHandle);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }

                        // lists certificate attributes..........................................................
                        string certInfo = "";
                        // The subject UID item is taken as the tax code. Its prefix is removed
                        // once, after the loop.
                        objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_SUBJECT,
                               enumCertInfoItem.CERT_INFO_ITEM_UID, ref certInfo);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }

                        // certInfo is cleared after storing the tax code so that the given-name
                        // read starts from an empty string.
                        CodFiscale = certInfo;
                        certInfo = "";
                        objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_SUBJECT,
                             enumCertInfoItem.CERT_INFO_ITEM_GIVENNAME, ref certInfo);

                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }
                        // The given name goes to Nome, and the surname read that follows reuses
                        // certInfo without clearing it first.
                        Nome = certInfo;
                        objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_SUBJECT,
                           enumCertInfoItem.CERT_INFO_ITEM_SURNAME, ref certInfo);

                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }
                        Cognome = certInfo;

                        certInfo = "";

                        // Reads the subject's email item, and GetInfoByCertificato parses that
                        // string. Only Paese is kept from it, set when the string has a C= part.
                        // The tax code, name and email variables it fills are locals, discarded at
                        // the end of each pass.
                        objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_SUBJECT,
                        enumCertInfoItem.CERT_INFO_ITEM_EMAIL, ref certInfo);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore))
                        {
                            return false;
                        }
                        string CfFromCN = "";
                        string EMAILFromCN = "";
                        string Email = "";
                        GetInfoByCertificato(ref CfFromCN, ref EMAILFromCN, ref Email, ref Paese, certInfo);

                    }

                    // Shows any pending component error to the user but does not change the true
                    // result.
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    LiberaHandleP7k(p7k, false, false, 0L, "");

                    // Prefix removal runs once after the loop, on the last signer's tax code.
                    Utility.ClsHelper.EliminaPrefissoCodFiscale(ref CodFiscale);

                    return true;
                }
                else
                {
                    return false;
                }                
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }



        public static bool ChekFileFirmatoXML(string pathFileFirmato_Assoluto, bool bImpersonator, ref string Errore)
        {
            // Reports whether an XML file contains a Signature element, either in the XML-DSig
            // namespace or, through ReadXmlSigned, under any prefix. It does not validate the
            // signature. A missing file, no signature and an exception all return false with text
            // in Errore. The first two append to it, and the exception replaces it.
            string sMethodName = "GetCodFiscale_Nome_CognomeByFirma";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            try
            {
                // The other XML readers call this first. They pass false when they already hold a
                // working copy, so this method reads that copy directly.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    XmlDocument Documento = new XmlDocument();
                    Documento.PreserveWhitespace = true;
                    Documento.XmlResolver = null;

                    XmlNodeList nodeList;
                    string NodoChiave = "";


                    bool bimpersonator;
                    bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);

                    // The ChekFileCriptato result joins the usual three-way test that chooses
                    // between reading in place and copying first.
                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        // Load failures such as malformed XML throw and end up in the catch, which
                        // puts the exception text in Errore.
                        Documento.Load(pathFileFirmato_Assoluto);
                        SignedXml signedXml = new SignedXml(Documento);                        
                        nodeList = Documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            NodoChiave = ReadXmlSigned(pathFileFirmato_Assoluto, NodoChiave, "Signature");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }
                    }
                    else
                    {
                        // Uses the shared working name docAppoggio.xml. Because the XML readers
                        // call this with false on their own copy, this branch does not run while
                        // their copy is in use.
                        string appPath = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(appPath, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, appPath, TipoImpersonator.VEDI);

                        Documento.Load(appPath);
                        SignedXml signedXml = new SignedXml(Documento);                        
                        nodeList = Documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            NodoChiave = ReadXmlSigned(appPath, NodoChiave, "Signature");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }

                        // The copy is removed once the node list has been computed from the
                        // in-memory document.
                        GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                    }

                    // A count of zero means no Signature element was found under any name, which
                    // is reported as an unsigned file.
                    if (nodeList.Count == 0)
                    {
                        Errore += "File non firmato";
                        return false;
                    }
                    return true;
                }
                else
                {
                    Errore += "File non esistente";
                    return false;
                }
            }
            catch (Exception exc)
            {
                Errore = exc.ToString();
                return false;
            }
        }


        /// <summary>
        /// Restituisce il codice fiscale del firmatario di un file XML Firmato XML con Firma XML
        /// </summary>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <param name="CodFiscale"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool GetCodFiscale_Nome_CognomeByFirmaXML(string pathFileFirmato_Assoluto, bool bImpersonator, out string CodFiscale, out string Nome, out string Cognome, out string Paese, ref string Errore)
        {
            string sMethodName = "LiberaHandleP7x";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            // Static reader for XML-signed files. After ChekFileFirmatoXML confirms a signature,
            // it decodes the first X509Certificate element and parses the subject distinguished
            // name with GetInfoByCertificato. All four outputs start empty and stay empty for any
            // field the subject lacks.
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";

            try
            {
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    bool bimpersonator;
                    bimpersonator = GestoreFiles.ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);

                    string NodoChiave = "";

                    XmlDocument Documento = new XmlDocument();
                    Documento.PreserveWhitespace = true;
                    Documento.XmlResolver = null;
                    XmlNodeList nodeList;

                    // The same direct-or-copy test as the other XML readers, with docAppoggio.xml
                    // as the working copy.
                    if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)) || bimpersonator)
                    {
                        if (!ChekFileFirmatoXML(pathFileFirmato_Assoluto, bImpersonator, ref Errore))
                        {
                            return false;
                        }
                        Documento.Load(pathFileFirmato_Assoluto);
                        nodeList = Documento.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            NodoChiave = ReadXmlSigned(pathFileFirmato_Assoluto, NodoChiave, "X509Certificate");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }
                    }
                    else
                    {
                        string appPath = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(appPath, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, appPath, TipoImpersonator.VEDI);

                        // Called with false so the check reads this copy directly rather than
                        // copying the source onto the same name.
                        if (!ChekFileFirmatoXML(appPath, false, ref Errore))
                        {
                            return false;
                        }
                        Documento.Load(appPath);
                        nodeList = Documento.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (nodeList.Count == 0)
                        {
                            NodoChiave = ReadXmlSigned(appPath, NodoChiave, "X509Certificate");
                            if (!string.IsNullOrEmpty(NodoChiave))
                                nodeList = Documento.GetElementsByTagName(NodoChiave);
                        }
                        GestoreFiles.ClsGestoreFiles.DeleteFile(appPath, false);
                    }

                    if (nodeList.Count == 0)
                    {
                        Errore += "Certificato  non trovato";
                        return false;
                    }

                    // Only the first certificate element is decoded, and any later ones are
                    // ignored. Malformed base64 throws and is appended to Errore by the catch.
                    X509Certificate2 cert = new X509Certificate2(Convert.FromBase64String(nodeList[0].InnerText));
                    // SubjectName.Name is the comma-separated distinguished name. For example,
                    // SERIALNUMBER=ABC123, G=AAA, CN=AAA BBB, C=IT gives CodFiscale ABC123, Nome
                    // AAA BBB, Cognome AAA and Paese IT.
                    string nameComp = cert.SubjectName.Name;


                    GetInfoByCertificato(ref CodFiscale, ref Nome, ref Cognome, ref Paese, nameComp);

                    // The prefix removal in ClsHelper runs on the parsed tax code, as it does for
                    // .p7m and .tsd signers.
                    Utility.ClsHelper.EliminaPrefissoCodFiscale(ref CodFiscale);
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception exc)
            {
                Errore += exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Splits on commas, trims and upper-cases each part, and copies the value after CN= into
        /// Nome, after SERIALNUMBER= into CodFiscale, after G= into Cognome, and after C= into
        /// Paese. A key missing from the string leaves that argument as it was, a repeated key
        /// keeps the last value, and every value comes back upper-case.
        /// </summary>
        private static void GetInfoByCertificato(ref string CodFiscale, ref string Nome, ref string Cognome, ref string Paese, string sNameCompleto)
        {
            string[] sParts = sNameCompleto.Split(',');

            foreach (string sPart in sParts)
            {
                string sPartUpper = sPart.Trim().ToUpper();
                // CN= and C= cannot both match one part, since C= needs = as its second character
                // while CN= has N there.
                if ((sPart.Length > 3) && sPartUpper.Substring(0, 3) == "CN=")
                    Nome = sPartUpper.Substring(3);

                // SERIALNUMBER= is 13 characters long, so the value starts at index 13. For
                // example, SERIALNUMBER=ABC123 gives ABC123.
                if ((sPart.Length > 13) && sPartUpper.Substring(0, 13) == "SERIALNUMBER=")
                    CodFiscale = sPartUpper.Substring(13);

                if ((sPart.Length > 2) && sPartUpper.Substring(0, 2) == "G=")
                    Cognome = sPartUpper.Substring(2);

                if ((sPart.Length > 2) && sPartUpper.Substring(0, 2) == "C=")
                    Paese = sPartUpper.Substring(2);
            }
        }
        #endregion LavorazioneFilePkcs7 Richiede:
        #region LAVORAZIONI IN-OUT SU DATABASE CERTIFICATI PINSTORE E LAVORAZIONI SIMILARI

        /// <summary>
        /// Effettua la sconnessione ai certificati ed all'oggetto firmadigitale, azzerando il riferimento
        /// </summary>
        /// <param name="handle"></param>
        /// <param name="bVisMsgErroriAVideo"></param>
        /// <param name="bScriviErroriSuLog"></param>
        /// <param name="ideLog"></param>
        /// <param name="msgUtentePerErrore"></param>
        private bool LiberaHandleP7x(int handle, bool bVisMsgErroriAVideo,
            bool bScriviErroriSuLog, int ideLog, string msgUtentePerErrore)
        {
            // Frees an envelope handle and reports any component error according to two flags.
            // With neither flag set it checks silently, bVisMsgErroriAVideo shows a message, and
            // bScriviErroriSuLog alone writes to log ideLog through
            // VerificaPresenzaErroriDigitalSign. It returns false on a component error or an
            // exception.
            string sMethodName = "LiberaHandleP7x";
            string sProcName = GetChiamante(NomeClasse, sMethodName);


            try
            {
                objDigitalSign.P7xFree(handle);



                // Gestione Errori e visualizzazioni
                if (!bVisMsgErroriAVideo && !bScriviErroriSuLog)
                {
                    // do not show neither write
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 0L))
                    {
                        return false;
                    }
                }
                else
                {
                    if (bVisMsgErroriAVideo)
                    {
                        if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, false, 0L))
                        {
                            // in errore
                            return false;
                        }
                    }
                    else
                    {
                        // Log-only case: passing bMostraErrore true with bScriviSuLog true makes
                        // VerificaPresenzaErroriDigitalSign write a log line instead of showing a
                        // message.
                        if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, true, ideLog))
                        {
                            // in errore    
                            return false;
                        }
                    }
                }

                return true;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Effettua la sconnessione ai certificati ed all'oggetto firmadigitale, azzerando il riferimento
        /// </summary>
        /// <param name="handle"></param>
        /// <param name="bVisMsgErroriAVideo"></param>
        /// <param name="bScriviErroriSuLog"></param>
        /// <param name="ideLog"></param>
        /// <param name="msgUtentePerErrore"></param>
        private bool LiberaHandleP7k(int handle, bool bVisMsgErroriAVideo,
            bool bScriviErroriSuLog, long ideLog, string msgUtentePerErrore)
        {
            string sMethodName = "LiberaHandleP7k";
            string sProcName = GetChiamante(NomeClasse, sMethodName);


            try
            {
                // The same handle value is passed to both P7kFree and DigestFree. Only the
                // component's last error after both calls is checked.
                objDigitalSign.P7kFree(handle);
                objDigitalSign.DigestFree(handle);


                // Gestione Errori e visualizzazioni
                if (!bVisMsgErroriAVideo && !bScriviErroriSuLog)
                {
                    // do not show neither write
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 0L))
                    {
                        return false;
                    }
                }
                else
                {
                    if (bVisMsgErroriAVideo)
                    {
                        if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, false, 0L))
                        {
                            // in errore
                            return false;
                        }
                    }
                    else
                    {
                        if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, true, ideLog))
                        {
                            // in errore    
                            return false;
                        }
                    }
                }

                return true;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }
        #endregion

        #region Procedura di firma digitale
        #region lavorazioni fiunzioni base per procedura firma digitale

        /// <summary>
        ///  effettua tutti i controili ininziali sulla presenza di tutti i componenti per la firma digitale
        ///  in caso di esito non positivo genera un errore
        /// </summary>
        /// <returns></returns>
        public bool IsProcedureConOggettoFirmaPossibili(bool bBypassControlliModulo)
        {
            // Gatekeeper run before component work. Unless bBypassControlliModulo is set, the
            // computer must be enabled for the FIRMA_DIGIT_ARCH_SOSTITUTIVA module. The component
            // is then bound and configured, in that order, because IstanziaOggettoFirmaDigitale
            // fails while objDigitalSign is still null. Each failing step is reported with
            // GeneraErrore and returns false.
            string sMethodName = "IsProcedureConOggettoFirmaPossibili";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            try
            {
                // The security object is created even when the module check is bypassed. It is
                // needed only for IsComputerAbilitatoModulo.
                ClsSecurity objSec = new ClsSecurity(senderPerGestore);
                if (!bBypassControlliModulo)
                {
                    if (!objSec.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.FIRMA_DIGIT_ARCH_SOSTITUTIVA))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                            "Non si dispone del modulo firma digitale/archiviazione sostitutiva" + Environment.NewLine +
                            "Causa: il computer non è abilitato per la firma digitale", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                        return false;
                    }
                }
                // istanzia l'oggetto firma digitale
                if (!InizializzaOggettoFirmaDigitale())
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                            "L'oggetto di firma digitale non è stato correttamente inizializzato", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }

                if (!IstanziaOggettoFirmaDigitale())
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                            "L'oggetto di firma digitale non è stato correttamente istanziato", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo procedura firma digitale eseguibile:" +
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Consente di effettuare operazionidi login all'oggetto per la firma digitale.
        /// </summary>
        /// <param name="digitalSign"></param>
        public void EffettuaLogin(ClsDigitalSign digitalSign)
        {

        }

        /// <summary>
        /// Effettua login all'oggetto firma digitale
        /// </summary>
        /// <param name="Pin">la password di accesso al dispositivo di firma</param>
        /// <param name="timeout"> minuti dell'accesso al login</param>
        /// <returns></returns>
        public bool Login(string Pin, int timeout)
        {
            string strErrori = "";
            // Convenience overload: it shows component errors and discards the error text.
            return Login(Pin, timeout, true, ref strErrori);
        }

        /// <summary>
        /// Effettua login all'oggetto firma digitale
        /// </summary>
        /// <param name="Pin">la password di accesso al dispositivo di firma</param>
        /// <param name="timeout"> minuti dell'accesso al login</param>
        /// <returns></returns>
        public bool Login(string Pin, int timeout, bool bstampaMsg, ref string error)
        {
            string sMethodName = "Login";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            try
            {
                if (objDigitalSign != null)
                {
                    // Logs on with the PIN and the timeout as given. Success depends only on
                    // whether the component reports an error afterwards. With bstampaMsg false the
                    // failure is silent, and the description goes only into error.
                    objDigitalSign.UnattendedLogon(Pin, timeout);
                    return (!VerificaPresenzaErroriDigitalSign(bstampaMsg, "", false, 1L, ref error));
                }
                else
                {
                    return false;
                }
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di login per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        //Verifica sei sei connesso
        public bool IsLogon()
        {
            string sMethodName = "InizializzaOggettoFirmaDigitale";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            try
            {
                if (objDigitalSign != null)
                {
                    // IsLogon is read straight from the component. Before initialisation
                    // objDigitalSign is null and false is returned with no message.
                    return objDigitalSign.IsLogon;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine controllo per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Effettua il logoff all'oggetto firma digitale
        /// </summary>
        /// <returns></returns>
        public bool Logoff()
        {
            string sMethodName = "Logoff";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            try
            {
                if (objDigitalSign != null)
                {
                    // cancella le password
                    objDigitalSign.Logon(0);

                    // Success means the component reports no error after Logon(0). Errors are
                    // shown to the user, and a null component returns false silently.
                    return (!VerificaPresenzaErroriDigitalSign(true, "", false, 0L));
                }
                else
                {
                    return false;
                }

            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di logoff per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }


        /// <summary>
        /// Restituisce il proprietario del key store
        /// </summary>
        /// <returns></returns>
        public string GetProprietario(out bool bErroriLettura)
        {
            string basestring = "";
            // Convenience overload: it shows errors and discards their text, but still reports
            // through bErroriLettura whether the read failed.
            return GetProprietario(true, ref basestring, out bErroriLettura);
        }

        /// <summary>
        /// Restituisce il proprietario del key store
        /// </summary>
        /// <returns></returns>
        public string GetProprietario(bool bViewMessaggio, ref string strErrori, out bool bErroriLettura)
        {
            string sMethodName = "GetProprietario";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            // bErroriLettura stays false unless the component read fails. With a null component
            // the method returns an empty string and still reports no read error.
            bErroriLettura = false;

            try
            {
                object valore = "";
                if (objDigitalSign != null)
                {
                    objDigitalSign.GetParam(CCypher.enumPARAM.PARAM_CURRENT_OWNER, ref valore);
                    bErroriLettura = VerificaPresenzaErroriDigitalSign(bViewMessaggio, "", false, 1L, ref strErrori);
                }

                if (bErroriLettura)
                {
                    return "";
                }
                else
                {
                    // valore starts as an empty string, so with no component bound the result is
                    // an empty string rather than an exception.
                    return valore.ToString();
                }
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di lettura proprietario oggetto per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return "";
            }
        }

        /// <summary>
        /// Restituisce il cf del certificato
        /// </summary>
        /// <returns></returns>
        public string GetCodiceFiscale()
        {
            string sMethodName = "GetCodiceFiscale";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            try
            {
                object valore = "";
                if (objDigitalSign != null)
                {
                    // Reads the tax-code property from the smart card. No
                    // VerificaPresenzaErroriDigitalSign check follows, so only an exception makes
                    // the method return an empty string.
                    valore = objDigitalSign.GetSmartCardProperty(CCypher.enumPropertyName.SMARTCARD_PROPERTY_CODICE_FISCALE);
                }

                string strCodiceFiscale = valore.ToString();
                // The same ClsHelper prefix removal used on signer tax codes is applied to the
                // card value.
                ClsHelper.EliminaPrefissoCodFiscale(ref strCodiceFiscale);

                return strCodiceFiscale.ToString();
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di lettura del codice fiscale per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return "";
            }
        }

        /// <summary>
        /// Restituisce l'organizzaione che ha emesso il certificato
        /// </summary>
        /// <returns></returns>
        public string GetOrganizzazione()
        {
            string sMethodName = "GetOrganizzazione";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            try
            {
                object valore = "";
                if (objDigitalSign != null)
                {
                    // Returns the card's certificate authority key identifier property as text.
                    // With no component bound the result is an empty string.
                    valore = objDigitalSign.GetSmartCardProperty(CCypher.enumPropertyName.SMARTCARD_PROPERTY_CERT_AUTHORITY_KEY_ID);
                }

                return valore.ToString();
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di lettura dell' organizzazione per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return "";
            }
        }

        /// <summary>
        /// Restituisce la nazione
        /// </summary>
        /// <returns></returns>
        public string GetNazionalita()
        {
            string sMethodName = "GetNazionalita";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            try
            {
                object valore = "";
                if (objDigitalSign != null)
                {
                    // Returns the card's country property as text, or an empty string when
                    // objDigitalSign is null.
                    valore = objDigitalSign.GetSmartCardProperty(CCypher.enumPropertyName.SMARTCARD_PROPERTY_COUNTRY);
                }

                return valore.ToString();
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di lettura della nazionalità per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return "";
            }
        }

        #endregion lavorazioni fiunzioni base per procedura firma digitale
        #region lavorazione firma fimile oggetto firmato

        /// <summary>
        /// Esegue l'effettiva procedura di firma del file.
        /// </summary>
        /// <returns></returns>
        public bool FirmaFileFirmato(int idCertificatoFirma, string pathFileDaFirmare_Assoluto, string pathFileFirmato_Assoluto, bool bApplicaMarcaTemporale)
        {
            // Adds one more signature to an existing .p7m file. It loads the file, refuses
            // encrypted or enveloped ones, buffers the content, and refuses a certificate that has
            // already signed. It then adds a detached SHA-256 signature by idCertificatoFirma with
            // a signingTime attribute. The result is either saved over the same file or passed to
            // ApplicaMarcaTemporaleDaBuffer, which writes pathFileDaFirmare_Assoluto plus
            // .p7m.tsd.
            String sProcName = GetChiamante(NomeClasse, NomeMetodo);            
            int nP7k = 0;
             
            try
            {
                if (objDigitalSign == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di  firma digitale: Oggetto Digital sign non creato.", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }

                // The existence check runs with impersonation on, while the component then reads
                // the path directly.
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, true))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Il file firmato a cui doveva essere aggiunta una firma non è stato trovato.", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }

                // The signed file is loaded with 0 as the second argument into nP7k, and every
                // later call works on this one handle.
                objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, ref nP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // leggo il tipo del file
                enumP7kType p7kType = default(enumP7kType);
                objDigitalSign.P7kGetType(nP7k, ref p7kType);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // An enveloped or encrypted file is refused with a user message, since no
                // signature can be added to it here.
                if (p7kType == enumP7kType.P7K_TYPE_ENVELOPED || p7kType == enumP7kType.P7K_TYPE_ENCRYPTED)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Il file firmato a cui doveva essere aggiunta una firma risulta essere criptato; pertanto non è stato possibile aggiungere ad esso una nuova firma.", Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }

                // copio il contenuto del file da marcare in un buffer
                object contenutoFile = null;
                // The content is buffered here so it can be written back after P7kContentInit
                // further down.
                objDigitalSign.P7kContentReadToBuf(nP7k, ref contenutoFile, 0);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // verifico che il certificato usato per firmare non sia già presente nel file
                int signCount = 0;
                objDigitalSign.P7kGetSignatureCount(nP7k, ref signCount);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // Duplicate check: each existing signer certificate is loaded and asked for its
                // CERT_INFO_ITEM_CERTHANDLER value, expected as hex with a 0x prefix. For example,
                // 0x1A parses to 26, and if idCertificatoFirma is 26 the method stops with an
                // error instead of adding an identical signature. Values without the prefix, or
                // that are not valid hex, are skipped.
                for (int iIndex = 0; iIndex < signCount; iIndex++)
                {
                    object signerBuf = null;
                    enumHashType nHashType = default(enumHashType);
                    objDigitalSign.P7kGetSignerInfo(nP7k, iIndex, ref nHashType, ref signerBuf);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }


                    int certHandle = 0;
                    objDigitalSign.x509LoadFromBuf(signerBuf, ref certHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }


                    string certInfo = null;
                    objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_VALIDITY,
                         enumCertInfoItem.CERT_INFO_ITEM_CERTHANDLER, ref certInfo);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // Each certificate handle is freed before the comparison, since only the
                    // parsed string is needed after this point.
                    objDigitalSign.x509Free(certHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // convert to int certificate
                    string stringValue = certInfo;
                    int localInt32 = 0;

                    if ((stringValue != null) && stringValue.StartsWith("0x") && int.TryParse(stringValue.Substring(2), NumberStyles.AllowHexSpecifier, null, out localInt32))
                    {
                        // confronta i certificati: se è uguale a quello utilizzato per firmare ritorna errore
                        if (idCertificatoFirma == localInt32)
                        {
                            // già è contenuto il certificato
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                   "Al file da firmare doveva essere aggiunta una firma già esistente, firma non aggiunta.",
                                   Utility.ClsStrutture.enumTipoErrore.ERRORE);
                            return false;
                        }
                    }
                }

                // il file non era già firmato con tal certificato, quindi procede aggiungendo una firma
                // detached= 1, separato.
                objDigitalSign.P7kSetType(nP7k, enumP7kType.P7K_TYPE_DETACHED);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // Signs with the certificate whose id was passed in, hashing with SHA-256. This
                // happens only after no existing signer matched it.
                objDigitalSign.P7kAddSignature(nP7k, enumHashType.HASH_SHA256, idCertificatoFirma);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // The signingTime attribute takes the local clock value and is typed as
                // ASN1_TYPE_UTCTIME.
                DateTime dataOra = DateTime.Now;

                // aggiunge un attributoa di firma
                objDigitalSign.P7kSetSignAttribute(nP7k, 1, "signingTime", enumASN1Type.ASN1_TYPE_UTCTIME, dataOra);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                // The content calls run in a fixed order: init, then a write from the buffered
                // content, then finish. Each is checked before the next one runs.
                objDigitalSign.P7kContentInit(nP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                objDigitalSign.P7kContentWriteFromBuf(nP7k, contenutoFile);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                objDigitalSign.P7kContentFinish(nP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }


                // verifica se deve procedere ad apporre la marca temporale in questa fase
                if (bApplicaMarcaTemporale == true)
                {
                    object contenutoFileTS = null;
                    // With a timestamp, the signed object is not saved to
                    // pathFileFirmato_Assoluto. It is serialised to a buffer and wrapped into
                    // pathFileDaFirmare_Assoluto plus .p7m.tsd by ApplicaMarcaTemporaleDaBuffer.
                    objDigitalSign.P7kSaveToBuf(nP7k, ref contenutoFileTS);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    if (ApplicaMarcaTemporaleDaBuffer(pathFileDaFirmare_Assoluto, contenutoFileTS) == false)
                    {
                        return false;
                    }

                    //-----------------------------------------------------------------
                    // Spostando lo scollegamento qui otteniamo due cose:
                    // 1 - non scolleghiamo prima di timbrare
                    // 2 - se la timbrazione non è andata a buon fine non facciamo scollegamenti
                    string pathComputer = "";
                    // The old signed file is passed to ScollegaFile only when
                    // TrovaCartellaFileDeassociati returns a folder for CANCELLA_FILE. Otherwise
                    // it stays where it is.
                    if (GestoreFiles.ClsGestoreFiles.TrovaCartellaFileDeassociati(out pathComputer, Utility.ClsStrutture.enumTipoScollegamento.CANCELLA_FILE))
                    {
                        // al termine procede cancellando il file temporaneo
                        GestoreFiles.ClsGestoreFiles.ScollegaFile(pathFileFirmato_Assoluto, pathComputer, true, false);
                    }
                    //-----------------------------------------------------------------



                }
                else
                {
                    // salva il file firmato
                    objDigitalSign.P7kSaveToFile(nP7k, pathFileFirmato_Assoluto);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }
                }


                // Frees the PKCS#7 object. A component error here still makes the method return
                // false, even though the file has already been written.
                objDigitalSign.P7kFree(nP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                    "Si è verificata la seguente eccezione nella routine di  firma digitale:"
                    + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        public void FileP7xSaveToFile1(string pathFileFirmato_Assoluto, int handleP7k, bool bimpersonate)
        {

            // Saves a PKCS#7 handle to a file, inside an Impersonator scope when impersonation is
            // requested and security is enabled. If the Impersonator reports bUtenteValido false,
            // nothing is saved and no error is raised. The using block disposes the Impersonator
            // either way.
            if ((!bimpersonate || !(ClsFramework.SicurezzaAbilitata)))
            {
                objDigitalSign.P7kSaveToFile(handleP7k, pathFileFirmato_Assoluto);
            }
            else
            {
                using (Impersonator objImpersonator = new Impersonator())
                {
                    if (objImpersonator.bUtenteValido)
                    {
                        objDigitalSign.P7kSaveToFile(handleP7k, pathFileFirmato_Assoluto);
                    }
                }
            }
        }

        public void FileP7kContentWriteFromFile1(string pathFileDaFirmare_Assoluto, int handleP7k, bool bImpersonator)
        {

            // Feeds a file's content into a PKCS#7 handle under the same impersonation rule as
            // FileP7xSaveToFile1. An invalid impersonated user means the content is silently not
            // written.
            if ((!bImpersonator || !(ClsFramework.SicurezzaAbilitata)))
            {
                objDigitalSign.P7kContentWriteFromFile(handleP7k, pathFileDaFirmare_Assoluto);
            }
            else
            {
                using (Impersonator objImpersonator = new Impersonator())
                {
                    if (objImpersonator.bUtenteValido)
                    {
                        objDigitalSign.P7kContentWriteFromFile(handleP7k, pathFileDaFirmare_Assoluto);
                    }
                }
            }
        }

        /// <summary>
        /// Esegue l'effettiva procedura di firma del file.
        /// </summary>
        /// <param name="bimpersonate">Indica la necessità di attivare l'impersonificazione di WelnoRex</param>
        public bool FirmaFileNonFirmato(int idCertificatoFirma, string pathFileDaFirmare_Assoluto_par, string pathFileFirmato_Assoluto_par, bool bApplicaMarcaTemporale, bool bimpersonate = false)
        {
            String sProcName = GetChiamante(NomeClasse, NomeMetodo);
            bool bimpersonate_Locale;
            string pathFileDaFirmare_Assoluto;
            string pathFileFirmato_Assoluto;
            int handleP7k = 0;
            try
            {
                // Creates a detached PKCS#7 signature for a plain file. The steps are: new handle,
                // detached type, SHA-256 signature with idCertificatoFirma, signingTime, content
                // from the file, then either a plain save to the target or a .p7m.tsd via
                // ApplicaMarcaTemporaleDaBuffer. With impersonation and security on, both paths
                // are redirected to the App folder and the source is copied there. Each failure
                // return deletes that local source copy, and on success the results are copied
                // back to the caller's target.
                bimpersonate_Locale = false;
                pathFileDaFirmare_Assoluto = pathFileDaFirmare_Assoluto_par;
                pathFileFirmato_Assoluto = pathFileFirmato_Assoluto_par;


                if (bimpersonate && ClsFramework.SicurezzaAbilitata)
                {
                    // Only the file names are kept, so a target D:\arch\doc.pdf.p7m becomes
                    // PATH_APPLICAZIONE\App\doc.pdf.p7m. Only the source is copied in. The target
                    // path is where the component will write.
                    pathFileDaFirmare_Assoluto = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaFirmare_Assoluto_par);
                    pathFileFirmato_Assoluto = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto_par);

                    if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                        GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                    GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileDaFirmare_Assoluto_par, pathFileDaFirmare_Assoluto, TipoImpersonator.VEDI);
                    // bimpersonate_Locale records that local paths are in use. It drives every
                    // cleanup and copy-back below.
                    bimpersonate_Locale = true;
                }
                // A null component returns false with no message.
                if (objDigitalSign != null)
                {
                    //oggetto P7k
                    objDigitalSign.P7kNew(ref handleP7k);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }

                    // detached= 1
                    objDigitalSign.P7kSetType(handleP7k, enumP7kType.P7K_TYPE_DETACHED);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }

                    // The signature uses the certificate idCertificatoFirma with SHA-256. No
                    // duplicate check is needed because the handle is new and has no signers yet.
                    objDigitalSign.P7kAddSignature(handleP7k, enumHashType.HASH_SHA256, idCertificatoFirma);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }

                    // signingTime comes from the local clock, typed as a UTC-time ASN.1 value, as
                    // in FirmaFileFirmato.
                    objDigitalSign.P7kSetSignAttribute(handleP7k, 1, "signingTime", enumASN1Type.ASN1_TYPE_UTCTIME, DateTime.Now);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }

                    objDigitalSign.P7kContentInit(handleP7k);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }

                    // The content is read from pathFileDaFirmare_Assoluto, which is the local copy
                    // when impersonating.
                    objDigitalSign.P7kContentWriteFromFile(handleP7k, pathFileDaFirmare_Assoluto);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }

                    objDigitalSign.P7kContentFinish(handleP7k);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    // verifica se deve procedere ad apporre la marca temporale in questa fase
                    if (bApplicaMarcaTemporale == true)
                    {
                        object bufferTemp = null;
                        objDigitalSign.P7kSaveToBuf(handleP7k, ref bufferTemp);
                        if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                        {
                            if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                            return false;
                        }

                        // The timestamped output is written next to the source as
                        // pathFileDaFirmare_Assoluto plus .p7m.tsd, so this branch saves no
                        // separate .p7m file.
                        if (ApplicaMarcaTemporaleDaBuffer(pathFileDaFirmare_Assoluto, bufferTemp) == false)
                        {
                            if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                            return false;
                        }
                    }
                    else
                    {
                        // salva il file firmato
                        objDigitalSign.P7kSaveToFile(handleP7k, pathFileFirmato_Assoluto);
                        if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                        {
                            if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                            return false;
                        }
                    }

                    // libera l'oggetto
                    objDigitalSign.P7kFree(handleP7k);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    // The local source copy is no longer needed once the handle has been freed.
                    if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                        GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);

                    // Copy-back of the plain signed file. It runs only when that file exists
                    // locally, which is the non-timestamp branch. The file is copied to the
                    // caller's target with TipoImpersonator.AGGIUNGI_ELIMINA and the local one is
                    // deleted.
                    if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, false))
                    {
                        GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileFirmato_Assoluto_par, TipoImpersonator.AGGIUNGI_ELIMINA);
                        GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileFirmato_Assoluto, false);
                    }

                    //Traferimento Timbratura
                    if (bApplicaMarcaTemporale)
                    {
                        // Timestamp copy-back: the local output name is rebuilt as the local
                        // source plus .p7m.tsd, and .tsd is appended to the caller's target. For
                        // example, D:\arch\doc.pdf.p7m becomes D:\arch\doc.pdf.p7m.tsd. The
                        // parameter is passed by value, so the caller does not see the change.
                        pathFileFirmato_Assoluto = pathFileDaFirmare_Assoluto + ".p7m" + ".tsd";
                        pathFileFirmato_Assoluto_par += ".tsd";
                        if (bimpersonate_Locale && GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, false))
                        {
                            GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileFirmato_Assoluto_par, TipoImpersonator.AGGIUNGI_ELIMINA);
                            GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileFirmato_Assoluto, false);
                        }
                    }
                    // Without impersonation the files are already at their final paths, so true is
                    // returned directly.
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                    "Si è verificata la seguente eccezione nella routine di  firma digitale:"
                    + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Applica marca temporale detached a partire dall'impronta di un file.
        /// </summary>
        public bool ApplicaMarcaTemporaleDetachedDaFile(bool bFileApparteneteACategoria, Object _improntaFile, string nomeFileMarcaTemporale_Assoluto,
            int idRecord, int codCategoria, string nomecategoria, out string err)
        {
            // Builds a detached timestamp from a ready SHA-256 digest. DigestInit loads
            // _improntaFile, such as the digest object ImprontaFile returns, and tsGetNew requests
            // a timestamp for it. tsSaveToFile writes it into the App folder under the target's
            // file name, and it is then handed on to nomeFileMarcaTemporale_Assoluto. Failures
            // return false with a short description in err.
            err = "";

            string sMessaggioDiBase;
            string percorsoFileAppoggio;
            string nomeFileAppoggioCopia;
            int intOut1 = 0, tsHandle = 0;

            try
            {
                if (bFileApparteneteACategoria)
                {
                    sMessaggioDiBase = string.Concat(new object[] { "Si è verificata la seguente eccezione nella routine di applicazione marca temporale detached da file per il record con idRecord ", idRecord, " della categoria ", nomecategoria, ":" });
                    
                }

                // The App folder under ClsFramework.PathApplicazione is created if missing,
                // because the timestamp file is always written there first.
                percorsoFileAppoggio = Path.Combine(ClsFramework.PathApplicazione, "App");

                // Creazione cartella di appoggio
                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PathApplicazione, "App", false))
                {
                    err = "Errore nella creazione della cartella appoggio per applicazione marca temporale detached";
                    return false;
                }

                nomeFileAppoggioCopia = "";

                #region routine di crezione file marca temporale
                // The digest handle returned in intOut1 is what tsGetNew uses to request the
                // timestamp.
                objDigitalSign.DigestInit(enumHashType.HASH_SHA256, _improntaFile, ref intOut1);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    err = "Errore nell'applicazione marca temporale detached (fase init del digest)";
                    return false;
                }

                objDigitalSign.tsGetNew(0, intOut1, ref tsHandle);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    err = "Errore nell'applicazione marca temporale detached (fase creazione ts)";
                    return false;
                }

                // The working file keeps the target's name, so a target X\ts\name.ext gives
                // App\name.ext under the application path.
                nomeFileAppoggioCopia = Path.Combine(percorsoFileAppoggio, Path.GetFileName(nomeFileMarcaTemporale_Assoluto));

                objDigitalSign.tsSaveToFile(tsHandle, nomeFileAppoggioCopia);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    err = "Errore nell'applicazione marca temporale detached (fase salvataggio ts)";
                    return false;
                }

                // When the target already is the working file, nothing more is needed. Otherwise
                // DeleteCopiaFile, with TipoImpersonator.NESSUNO, is given the working file and
                // the target.
                if (nomeFileAppoggioCopia != nomeFileMarcaTemporale_Assoluto)
                    // effettua la copia dei file
                    if (!GestoreFiles.ClsGestoreFiles.DeleteCopiaFile(nomeFileAppoggioCopia, nomeFileMarcaTemporale_Assoluto, TipoImpersonator.NESSUNO))
                    {
                        err = "Errore nella copia del file marca temporale detached";
                        return false;
                    }

                #endregion routine di crezione file marca temporale
                
                return true;
            }
            catch (Exception exc)
            {
                // Only the exception message, not the full text, is returned in err.
                err = exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Applica marca temporale a un buffer di byte passati in input.l
        /// </summary>
        /// <param name="nomeFilePkcs7_Assoluto"></param>
        /// <param name="bufferDocumentoDaMarcare"></param>
        public bool ApplicaMarcaTemporaleDaBuffer(string nomeFilePkcs7_Assoluto, Object bufferDocumentoDaMarcare)
        {
            // non firmo il file
            String sMethodName = "LiberaHandleCertificato";
            // Wraps an already serialised PKCS#7 buffer in a new envelope, adds a timestamp, and
            // saves it in P7M/P7S format to nomeFilePkcs7_Assoluto plus .p7m.tsd. For example,
            // C:\w\doc.pdf produces C:\w\doc.pdf.p7m.tsd, with doc.pdf recorded as the inner name.
            // Each step is checked, and the first error returns false.
            String sProcName = GetChiamante(NomeClasse, sMethodName);
            int handleP7x = 0;
            try
            {
                if (objDigitalSign != null)
                {
                    objDigitalSign.P7xNew(ref handleP7x);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // legge il contenuto del file
                    string nomeFilePkcs7 = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(nomeFilePkcs7_Assoluto);
                    // The buffer is stored under the bare file name, without its folder, taken
                    // from nomeFilePkcs7_Assoluto.
                    objDigitalSign.P7xContentWriteFromBuf(handleP7x, bufferDocumentoDaMarcare, nomeFilePkcs7);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // aggiunge il timestamp
                    objDigitalSign.P7xAddTS(handleP7x, 0);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // setta il formato da salvare
                    objDigitalSign.P7xSetFormat(handleP7x, enumP7xFormatType.P7X_FORMAT_P7M_P7S, false, false);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // salva il file
                    objDigitalSign.P7xSaveToFile(handleP7x, nomeFilePkcs7_Assoluto + ".p7m.tsd");
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }

                    // ha apposto la firma e salvato, quindi scarica l'oggetto
                    objDigitalSign.P7xFree(handleP7x);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        return false;
                    }


                    return true;
                }
                else
                {
                    return false;
                }


            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        #endregion lavorazione firma fimile oggetto firmato

        #region lavorazioni funzionali sui certificati
        /// <summary>
        /// Rilascia le risorse proprie di un certificato istanziato per modifiche o getInfo
        /// </summary>
        /// <param name="certHandle"></param>
        /// <returns></returns>
        public bool LiberaHandleCertificato(int certHandle)
        {
            string sMethodName = "LiberaHandleCertificato";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            try
            {
                // Frees a certificate handle such as one from x509LoadFromDatabase. It returns
                // false with no message when the component is missing.
                if (objDigitalSign != null)
                {
                    objDigitalSign.x509Free(certHandle);
                    return (!VerificaPresenzaErroriDigitalSign(true, "", false, 1L));
                }
                else
                {
                    return false;
                }

            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }



        /// <summary>
        /// Determina se un certificato è stato revocato
        /// </summary>
        /// <param name="certHandle"></param>	
        /// <returns></returns>
        public bool x509CRLStatus(int certHandle)
        {
            string sMethodName = "x509CRLStatus";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            string reason = null;
            Object dataRevoca = null;
            enumCRLStatus crlaStatus = default(enumCRLStatus);
            try
            {
                if (objDigitalSign != null)
                {
                    objDigitalSign.x509CRLStatus(certHandle, ref crlaStatus, ref reason, ref dataRevoca);
                    // The return value reflects only whether the revocation query itself raised a
                    // component error. A suspended or revoked certificate shows a message but can
                    // still return true, so the status is signalled by that message rather than by
                    // the result.
                    bool Res = !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);

                    // in caso di sospeso o revocato , genera errore.
                    if (crlaStatus != enumCRLStatus.CRL_STATUS_GOOD)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                            "Il certificato è stato sospeso/revocato; motivazione: " + reason + "Data sospensione/revoca:" + dataRevoca.ToString(),
                            Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    }

                    return Res;
                }
                else
                {
                    return false;
                }


            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Permette di ottenere le informazioni relative al certificato
        /// </summary>
        /// <param name="binizio">Specifica se leggere la data di inizio o di fine validità. VERO = inizio. FALSO = fine.</param>
        /// <param name="certHandle">Handle certificato</param>
        /// <returns>Restituisce l'informazioni relative al certificato, o alla fine o all'inizio.</returns>
        public bool x509GetInfo(bool binizio, int certHandle, out string infoCertificato)
        {
            string sMethodName = "x509GetInfo";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            infoCertificato = "";
            try
            {
                if (objDigitalSign != null)
                {
                    enumCertInfoItem Valore;
                    // binizio true selects the start of validity and false the end. The text comes
                    // back in the component's own date format.
                    if (binizio == true)
                    {
                        Valore = enumCertInfoItem.CERT_INFO_ITEM_STARTDATE;
                    }
                    else
                    {
                        Valore = enumCertInfoItem.CERT_INFO_ITEM_ENDDATE;
                    }


                    objDigitalSign.x509GetInfo(certHandle, enumCertInfoCategory.CERT_INFO_CATEGORY_VALIDITY,
                               Valore, ref infoCertificato);
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);


                }
                else
                {
                    return false;
                }

            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        public bool x509LoadFromDatabase(int idCertificatoFirma, out int certHandle)
        {
            string sMethodName = "x509LoadFromDatabase";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            certHandle = 0;

            try
            {
                if (objDigitalSign != null)
                {
                    // estrae dal database
                    objDigitalSign.x509LoadFromDatabase(idCertificatoFirma, ref certHandle);
                    // Loads a certificate from the component's database into certHandle, which
                    // stays 0 when the component is missing. Pair it with LiberaHandleCertificato.
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);


                }
                else
                {
                    return false;
                }


            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        public bool GetSmartCardCertificate(out int idCertificatoFirma, out int idKey)
        {
            string sMethodName = "GetSmartCardCertificate";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
          
            idCertificatoFirma = 0;
            idKey = 0;

            try
            {
                if (objDigitalSign != null)
                {
                    // estrae dalla smart card
                    objDigitalSign.GetSmartCardCertificate("", enumKeyType.KEY_TYPE_ENCRYPTION, ref idCertificatoFirma, ref idKey);
                    // Asks the card for its encryption-key certificate, passing an empty first
                    // argument. Both ids stay 0 when the component is missing.
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);


                }
                else
                {
                    return false;
                }


            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        #endregion lavorazioni funzionali sui certificati

        #region gestione riferimenti ad oggetti per la firma digitale

        /// <summary>
        /// istanzia l'oggetto CCypher
        /// </summary>
        /// <returns></returns>
        public bool InizializzaOggettoFirmaDigitale()
        {
            string Err = "";
            // Convenience overload: it shows errors and discards their text.
            return InizializzaOggettoFirmaDigitale(true, ref Err);


        }

        /// <summary>
        /// Istanzia l'oggetto digital sign per la firma digitale.
        /// </summary>
        /// <returns></returns>
        public bool InizializzaOggettoFirmaDigitale(bool bVisualizzaErrore, ref string Err)
        {
            string sMethodName = "InizializzaOggettoFirmaDigitale";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            try
            {
                // Binding happens once per instance, and a non-null objDigitalSign returns true
                // without checking anything. The first instance in the process creates the
                // component object and stores it in ClsFramework.ObjDigitalSignPersistente. Later
                // instances reuse that same object, so state such as logon and the open database
                // is shared.
                if (objDigitalSign == null)
                {

                    if (ClsFramework.ObjDigitalSignPersistente == null)
                    {
                        objDigitalSign = new CCypher.DigestClass();
                        ClsFramework.ObjDigitalSignPersistente = objDigitalSign;
                    }
                    else
                    {
                        GC.Collect();
                        GC.WaitForPendingFinalizers();
                        // Before the shared object is reused, a full garbage collection runs and
                        // pending finalizers are allowed to complete.
                        objDigitalSign = (CCypher.Digest)(ClsFramework.ObjDigitalSignPersistente);
                    }
                    // Any component error pending at this point counts as a failed initialisation.
                    return (!VerificaPresenzaErroriDigitalSign(bVisualizzaErrore, "", false, 1L, ref Err));

                }
                else
                {
                    return true;
                }

            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        "Si è verificata la seguente eccezione nella routine di istanziamento oggetto per firma digitale:"
                        + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Inizializza l'oggetto firma digitale
        /// </summary>
        /// <returns></returns>
        public bool IstanziaOggettoFirmaDigitale()
        {
            string strErrori = "";
            // Convenience overload: it shows messages and discards the error text.
            return IstanziaOggettoFirmaDigitale(true, ref strErrori);
        }

        /// <summary>
        /// Inizializza i parametri per l'accesso al keystore e la sicurezza delle procedure di firma
        /// </summary>
        /// <returns></returns>
        public bool IstanziaOggettoFirmaDigitale(bool bViewMessaggio, ref string error)
        {
            string sMethodName = "IstanziaOggettoFirmaDigitale";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            // Variabili del metodo
            string openDbPathTest = String.Empty;
            // Configures the bound component in a fixed order: a pending-error check, an
            // activation check, five SetParam calls, then opening the certificate database. Each
            // failing step returns false and fills error. With bViewMessaggio true a message is
            // shown as well.
            string sMsgErr1 = "Si è verificata la seguente eccezione nella routine di inizializzazione oggetto per firma digitale: ";

            try
            {
                // verifica se il componente di firma digitale è istanziato
                if (objDigitalSign == null)
                {
                    if (bViewMessaggio)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                            sMsgErr1 + " Il software per la firma digitale è mancante o non correttamente installato",
                            Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    }
                    error = sMsgErr1 + " Il software per la firma digitale è mancante o non correttamente installato";
                    return false;
                }

                // verifica solo ora in quanto, in caso di errori, gli oggetti di visualizzazione errori non sarebbero stati caricati
                if (VerificaPresenzaErroriDigitalSign(false, sMsgErr1, false, -1))
                {
                    return false;
                }

                // verifica se il componente di firma digitale è registrato
                if (!objDigitalSign.IsActivated())
                {
                    // An inactive component is reported and error is set, without any further
                    // parameters being applied.
                    if (bViewMessaggio)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                            sMsgErr1 + " Il componente di firma digitale non è stato registrato",
                            Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    }
                    error = sMsgErr1 + " Il componente di firma digitale non è stato registrato";
                    return false;
                }

                // disabilita l'engine log
                objDigitalSign.SetParam(CCypher.enumPARAM.PARAM_CSP_ENGINE_LOG, false);
                // Each SetParam is followed by its own check, so the first rejected setting stops
                // the sequence. error then receives only the generic prefix, not the component
                // description.
                if (VerificaPresenzaErroriDigitalSign(bViewMessaggio, sMsgErr1, false, 0L))
                {
                    error = sMsgErr1;
                    return false;
                }

                // disabilita la cache delle variabili internet
                objDigitalSign.SetParam(CCypher.enumPARAM.PARAM_USE_INTERNET_CACHE, false);
                if (VerificaPresenzaErroriDigitalSign(bViewMessaggio, sMsgErr1, false, 0L))
                {
                    error = sMsgErr1;
                    return false;
                }

                // disabilita la stacked exchange key
                objDigitalSign.SetParam(CCypher.enumPARAM.PARAM_PKI_USE_STACKED_KEY_EXCHANGE, false);
                if (VerificaPresenzaErroriDigitalSign(bViewMessaggio, sMsgErr1, false, 0L))
                {
                    error = sMsgErr1;
                    return false;
                }

                // abilita la verifica della sicurezza
                objDigitalSign.SetParam(CCypher.enumPARAM.PARAM_SECURITY_MODE, CCypher.enumSecurityMode.SECURITY_MODE_ENABLE);
                if (VerificaPresenzaErroriDigitalSign(bViewMessaggio, sMsgErr1, false, 0L))
                {
                    error = sMsgErr1;
                    return false;
                }

                // abilita la verifica del certificato corrente
                objDigitalSign.SetParam(CCypher.enumPARAM.PARAM_CURRENT_CERT_CHECK_DISABLE, false);
                if (VerificaPresenzaErroriDigitalSign(bViewMessaggio, sMsgErr1, false, 0L))
                {
                    error = sMsgErr1;
                    return false;
                }

                // The database is looked for beside the application, as
                // PathApplicazione\DbCertificati.DSCStore after QualifyPath.
                openDbPathTest = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) + NOME_FILE_DB_CERTIFICATI;

                // se non trova il file non lo carica
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(openDbPathTest, false))
                {
                    // A missing database is not a failure, and the method still returns true. With
                    // bViewMessaggio true the message is shown and error stays unchanged.
                    // Otherwise only error receives the message.
                    if (bViewMessaggio)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                            "Non è stato trovato il file " + openDbPathTest +
                            " inizializzazione componente di firma digitale non possibile",
                            Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    }
                    else
                        error = "Non è stato trovato il file " + openDbPathTest + " inizializzazione componente di firma digitale non possibile";
                }
                else
                {
                    // carica il database pinstore
                    objDigitalSign.OpenDb(openDbPathTest);
                    if (VerificaPresenzaErroriDigitalSign(bViewMessaggio, sMsgErr1, false, 0L))
                    {
                        error = sMsgErr1;
                        return false;
                    }
                }

                return true;
            }
            catch (Exception exc)
            {
                // Exceptions are passed to GestioneErroriDigitalSign with both object flags true,
                // so it checks the component's last error before falling back to the texts given.
                GestioneErroriDigitalSign(sMsgErr1, exc.ToString(), false, 0, true, true);
                return false;
            }
        }
        #endregion

        #region gestioni errori per la firma digitale

        /// <summary>
        /// Esegue tutti i controlli sugli errori e stampa gli errori se necessario. Senza informazioni su stampa esito su file di log 
        /// </summary>
        /// <param name="bMostraErrore"></param>
        /// <param name="msgUtenteSuFunzioneGeneratriceErrore"></param>
        /// <returns></returns>
        public bool VerificaPresenzaErroriDigitalSign(bool bMostraErrore, string msgUtenteSuFunzioneGeneratriceErrore, bool bScriviSuLog, long ideLog)
        {
            string basestring = "";
            // Convenience overload: same check, with the error text discarded.
            return VerificaPresenzaErroriDigitalSign(bMostraErrore, msgUtenteSuFunzioneGeneratriceErrore, bScriviSuLog, ideLog, ref basestring);
        }

        /// <summary>
        /// Esegue tutti i controlli sugli errori e stampa gli errori se necessario. Informazioni su stampa esito su file di log se il log è true
        /// </summary>
        /// <param name="bMostraErrore">Se true visualizza l'errore, false non visualizza messaggio</param>
        /// <param name="msgUtenteSuFunzioneGeneratriceErrore">Messaggio da visualizzare in caso di errore</param>
        /// <param name="bScriviSuLog">Se true, scrive su log l'errore, false non effettua scrittura</param>
        /// <param name="ideLog">Identificativo del log su cui scrivere</param>
        /// <returns></returns>
        public bool VerificaPresenzaErroriDigitalSign(bool bMostraErrore, string msgUtenteSuFunzioneGeneratriceErrore, bool bScriviSuLog, long ideLog, ref string Error)
        {
            string sMethodName = "VerificaPresenzaErroriDigitalSign";
            string sProcName = GetChiamante(NomeClasse, sMethodName);
            // Returns true when the component reports an error, the opposite of most methods here,
            // so callers write if (VerificaPresenzaErroriDigitalSign(...)) return false. Error is
            // cleared on entry and set to Digital sign: plus the description only when an error is
            // found.
            Error = string.Empty;
            // inizializza lo stato di ritorno a vero
            enumErrorClass nDSEClass = default(enumErrorClass);
            Int32 nDSEError = 0;
            
            try
            {
                string ErrorDescription = string.Empty;

                // With no component bound there is nothing to ask, so the answer is no error.
                if (objDigitalSign != null)
                {
                    // An error is either a non-empty description or an error class other than
                    // ERROR_NO_ERROR, and either one alone is enough.
                    objDigitalSign.GetLastError(ref nDSEClass, ref nDSEError, ref ErrorDescription);
                    
                    // verifico se non ci siao errori.
                    if (!ErrorDescription.Equals(string.Empty) || nDSEClass != enumErrorClass.ERROR_NO_ERROR)
                    {
                        // bMostraErrore false keeps the check silent. When it is true,
                        // bScriviSuLog chooses between a user message and a line in log ideLog.
                        if (bMostraErrore)
                        {
                            if (!bScriviSuLog)
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                    msgUtenteSuFunzioneGeneratriceErrore
                                    + Environment.NewLine + "Errore causato da verifica in oggetto per firma digitale, descrizione errore:"
                                    + Environment.NewLine + ErrorDescription, Utility.ClsStrutture.enumTipoErrore.ERRORE);
                            }
                            else
                            {
                                ClsFramework.Log_ScriviFileDiLog(ideLog, "- " + msgUtenteSuFunzioneGeneratriceErrore +
                                    " Errore causato da verifica in oggetto per "
                                    + "firma digitale, descrizione errore: " + ErrorDescription, false);

                            }
                        }

                        Error = "Digital sign: " + ErrorDescription;

                        return true;
                    }
                }
                // Reached when no error is pending or no component is bound. Error is left empty
                // in both cases.
                return false;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                // An exception while querying is reported to the user but counts as no error, so
                // the caller carries on.
                return false;
            }
        }

        /// <summary>
        /// Gestisce gli errori nelle fasi di lavorazioni per la firma digitale 
        /// </summary>
        /// <param name="descrizioneErrore"></param>
        /// <param name="msgUtenteSuFunzioneGeneratriceErrore"></param>
        /// <param name="bScriviSuLog"></param>
        /// <param name="ideLog"></param>
        /// <param name="bOggettoFirmaDigitaleIstanziato"></param>
        /// <param name="bOggettoFirmaDigitaleInizializzato"></param>
        /// <returns></returns>
        public bool GestioneErroriDigitalSign(string descrizioneErrore, string msgUtenteSuFunzioneGeneratriceErrore,
                                        bool bScriviSuLog, long ideLog,
                                        bool bOggettoFirmaDigitaleIstanziato, bool bOggettoFirmaDigitaleInizializzato)
        {

            string sMethodName = "GestioneErroriDigitalSign";
            string sProcName = GetChiamante(NomeClasse, sMethodName);

            // Reports a failure with either the component's own description or the caller's texts.
            // The component is consulted only when both object flags are true. Its error counts
            // only when the description is non-empty and the class is not ERROR_NO_ERROR, which is
            // stricter than VerificaPresenzaErroriDigitalSign. If logging is requested and
            // Log_ScriviFileDiLog returns false, the text is shown as a message instead.
            enumErrorClass nDSEClass = default(enumErrorClass);
            Int32 nDSEError = 0;
            string ErrorDescription = string.Empty;

            bool bErroreOggetto = false;

            try
            {


                if (bOggettoFirmaDigitaleIstanziato & bOggettoFirmaDigitaleInizializzato)
                {
                    objDigitalSign.GetLastError(ref nDSEClass, ref nDSEError, ref ErrorDescription);

                    // Verifica se non ci siano errori.
                    if (!ErrorDescription.Equals(string.Empty) && nDSEClass != enumErrorClass.ERROR_NO_ERROR)
                    {
                        bErroreOggetto = true;
                    }
                }

                if (bErroreOggetto)
                {
                    if (!bScriviSuLog)
                    {
                        if (!bScriviSuLog)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                msgUtenteSuFunzioneGeneratriceErrore
                                + Environment.NewLine + "Errore causato da oggetto per firma digitale, descrizione errore:"
                                + Environment.NewLine + ErrorDescription, Utility.ClsStrutture.enumTipoErrore.ERRORE);
                        }
                    }
                    else
                    {

                        // A failed log write falls back to a user message, so the component error
                        // is not lost.
                        if (!ClsFramework.Log_ScriviFileDiLog(ideLog, "- " + msgUtenteSuFunzioneGeneratriceErrore +
                            ": Errore causato da oggetto per firma digitale, descrizione errore: " + ErrorDescription, false))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                msgUtenteSuFunzioneGeneratriceErrore +
                                ": Errore causato da oggetto per firma digitale, descrizione errore: " + ErrorDescription, Utility.ClsStrutture.enumTipoErrore.ERRORE);
                        }
                    }
                }
                else
                {
                    // When no component error applies, the caller's descrizioneErrore is reported,
                    // shown or logged by the same rules.
                    if (!bScriviSuLog)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                            msgUtenteSuFunzioneGeneratriceErrore +
                            Environment.NewLine + descrizioneErrore, Utility.ClsStrutture.enumTipoErrore.ERRORE);
                    }
                    else
                    {

                        if (!ClsFramework.Log_ScriviFileDiLog(ideLog, "- " + msgUtenteSuFunzioneGeneratriceErrore +
                            " " + descrizioneErrore, false))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                                msgUtenteSuFunzioneGeneratriceErrore +
                                Environment.NewLine + descrizioneErrore, Utility.ClsStrutture.enumTipoErrore.ERRORE);
                        }
                    }

                }
                // true means the error was reported. false is returned only when reporting itself
                // threw.
                return true;
            }
            catch (Exception exc)
            {
                // gestione errori di tipo generale
                if (!bScriviSuLog)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sProcName,
                        exc.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE);
                }
                return false;
            }


        }

        #endregion

        #endregion Procedura di firma digitale

        void IDisposable.Dispose()
        {
            // Only this instance's reference is dropped. The shared object in
            // ClsFramework.ObjDigitalSignPersistente stays alive for the next instance, and no
            // component resources are released here.
            objDigitalSign = null;
        }
    }
}
