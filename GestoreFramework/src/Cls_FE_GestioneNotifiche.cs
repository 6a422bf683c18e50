/*
 * Sends electronic invoice files by certified mail and turns the notifications that come back into
 * status changes on the invoice console records. InvioSdi downloads each stored document to a
 * temporary file, mails it through ZalvoLia.GestorePEC and, through SetStatoInviatoSDI, marks the
 * console row as INV with the outgoing message id. LetturaNotifiche reads the mailbox for each
 * ditta code and hands the parsed notifications to AggiornaNotifica, which matches SDI
 * notifications to invoices by file name and PEC notifications by that stored message id. Both the
 * mailbox path and the manual ValorizzaNotificaManuale store the notification file with
 * InsertFileNotifica before writing a notification row. StampaHtml renders an invoice XML to HTML
 * with a stylesheet chosen by GetPathXslt.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Utility;
using GestoreMessaggi;
using System.IO;
using GestoreFiles;

namespace GestoreFramework
{
    public class Cls_FE_GestioneNotifiche
    {
        /// <summary>
        /// Builds a map from each numeric value of the SDI notification type enum to its member
        /// name. The dictionary passed in is replaced, not filled. ToDictionary throws if two
        /// members share one number. In that case the assignment never happens, dictSDI keeps its
        /// old value and the catch returns false.
        /// </summary>
        public static bool GetValuesTipoNotificaSDI(ref Dictionary<int, string> dictSDI, ref string strError)
        {
            try
            {
                dictSDI = Enum.GetValues(typeof(ZalvoLia.DatiNotificheSdi.TipoNotifica)).Cast<ZalvoLia.DatiNotificheSdi.TipoNotifica>().ToDictionary(t => (int)t, t => t.ToString());
                return true;
            }
            catch (Exception ex)
            {
                // ex.ToString() carries the exception type, message and stack trace, not just the
                // message.
                strError = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Works the same way as GetValuesTipoNotificaSDI, over the PEC notice-type enum, with the
        /// same replace-on-success and false-on-exception rules.
        /// </summary>
        public static bool GetValuesTipoNotificaPec(ref Dictionary<int, string> dictPec, ref string strError)
        {
            try
            {
                dictPec = Enum.GetValues(typeof(ZalvoLia.DatiNotificaPec.TipoAvviso)).Cast<ZalvoLia.DatiNotificaPec.TipoAvviso>().ToDictionary(t => (int)t, t => t.ToString());
                return true;
            }
            catch (Exception ex)
            {
                strError = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Sends every document in ltRet and counts the successes in numeroFattureInviate, which is
        /// reset to zero first. A failure for a single document appends a message to strError and
        /// the loop moves on. The result is true only when strError is empty at the end, so any
        /// text already in strError on entry also yields false. A failed console update after a
        /// successful send stops the batch at once.
        /// </summary>
        public static bool InvioSdi(List<DocumentoFE> ltRet, ref int numeroFattureInviate, ref string strError)
        {
            numeroFattureInviate = 0;
            int WaitInvioMail = 0;
            try
            {

                ClsFE_Parametri objFE_Parametri = null;

                string Valore;
                int wait;
                // The optional wait parameter is read for the current ditta and login. It is
                // applied only when present, non-blank and an integer; otherwise WaitInvioMail
                // stays 0 and no pause occurs.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.WaitTimeInvioSdi, ClsFramework.CodiceDitta,
                     ClsFramework.Login, out Valore) && Valore != null && Valore.Trim().Length > 0 && Int32.TryParse(Valore, out wait))
                {
                    // The stored value is taken as seconds: "5" gives 5000 milliseconds for
                    // Thread.Sleep before each send.
                    wait = Convert.ToInt32(wait) * 1000;
                    WaitInvioMail = wait;
                }

                // objFE_Parametri carries over between iterations as a one-entry cache keyed by
                // codiceDittaInformatica.
                foreach (DocumentoFE docFE in ltRet)
                {
                    // The parameter row is fetched again only when this document's ditta code
                    // differs from the cached one. A list ordered by that code therefore needs one
                    // lookup per code, while an unordered list may fetch the same code several
                    // times.
                    if (objFE_Parametri == null || objFE_Parametri.DittaImprontaInf != docFE.codiceDittaInformatica)
                    {
                        objFE_Parametri = ClsFE_Parametri.GetByPk(docFE.codiceDittaInformatica);
                    }

                    // A missing parameter row skips only this document with a message. Because the
                    // cache is then null, the next document triggers a fresh GetByPk even if it
                    // has the same code.
                    if (objFE_Parametri != null)
                    {

                        ClsDocumento doc = ClsDocumento.GetDocumentoById(docFE.idCategoria, docFE.idDocumento, false);

                        string tmpPath = "";
                        string U_MsgIdPec = "";

                        string innerError = "";
                        string nomeFile = docFE.NomeFileOriginario;

                        string estFile = "";
                        bool blnOK = false;
                        ClsGestoreFiles.TrovaEstensione(nomeFile, out estFile);
                        if (doc.IsFirmato)
                        {
                            // Signed documents must be downloaded under a signature extension.
                            // "fattura.xml" becomes "fattura.xml.p7m", while a name already ending
                            // in ".p7m" or ".tsd" is kept. String.Equals here is ordinal, so
                            // letter case must match.
                            if (!estFile.Equals(".p7m") && !estFile.Equals(".tsd"))
                            {
                                nomeFile += ".p7m";
                            }

                            // Both download calls fill tmpPath with the local copy. A false blnOK
                            // means there is no file to send and the document is reported below.
                            blnOK = doc.DowloadFileFirmatoAs(nomeFile, ref tmpPath);
                        }
                        else
                        {
                            blnOK = doc.DowloadFileAs(nomeFile, ref tmpPath);
                        }

                        if (blnOK)
                        {
                            int porta = 0;
                            // A non-numeric port string leaves porta at 0 and is passed on as 0. A
                            // missing size limit likewise passes dim as 0.
                            Int32.TryParse(objFE_Parametri.portaPec, out porta);
                            int dim = 0;
                            if (objFE_Parametri.maxDimInBytes.HasValue)
                            {
                                dim = objFE_Parametri.maxDimInBytes.Value;
                            }
                            // The pause comes before every send, including the first, so a batch
                            // of N invoices waits N times the configured delay.
                            if (WaitInvioMail > 0)
                            {
                                System.Threading.Thread.Sleep(WaitInvioMail);
                            }

                            // ProtSMTP must have a value: .Value on a null nullable throws, which
                            // lands in the outer catch and ends the batch. On success, U_MsgIdPec
                            // receives the sent message id. SetStatoInviatoSDI stores it on the
                            // console row, where AggiornaNotificaPec later searches for it.
                            if (new ZalvoLia.GestorePEC() { PathChilkatAssembly = UtilityBF.PathChilkat() }.InvioASdi(tmpPath, objFE_Parametri.indirizzoPecSdi, objFE_Parametri.userNamePec, objFE_Parametri.passwordPec, porta, objFE_Parametri.smtpServer, objFE_Parametri.indirizzoMittente, "Fattura elettronica", "", dim, (ZalvoLia.GestorePEC.enumProtServerSmtp)objFE_Parametri.ProtSMTP.Value, ref U_MsgIdPec, ref innerError))
                            {
                                // The counter is incremented before the console update. When
                                // SetStatoInviatoSDI then fails, the returned count includes this
                                // invoice even though the method returns false.
                                numeroFattureInviate++;
                                if (!SetStatoInviatoSDI(docFE.IdRecord, U_MsgIdPec, ref strError))
                                {
                                    return false;
                                }
                            }
                            else
                            {
                                strError += " FATTURA NON INVIATA errore nell'invio della fattura " +
                                           " documento cod categoria: " + docFE.idCategoria +
                                           " documento idCampo:" + docFE.idDocumento +
                                           " record consolle idrecord:" + docFE.IdRecord +
                                           " Errore: " + innerError + Environment.NewLine;
                            }
                            // The temporary copy is deleted after the send, whether the send
                            // succeeded or failed.
                            ClsGestoreFiles.DeleteFile(tmpPath, false);

                        }
                        else
                        {
                            // Reached when the download returned false; the document is not sent
                            // and nothing is counted.
                            strError += " FATTURA NON INVIATA errore nella copia del file firmato " +
                                " documento cod categoria: " + docFE.idCategoria +
                                " documento idCampo:" + docFE.idDocumento +
                                " record consolle idrecord:" + docFE.IdRecord + Environment.NewLine;

                        }

                    }
                    else
                    {
                        strError += " FATTURA NON INVIATA Attenzione non è stata trovata la ditta informatica: " + docFE.codiceDittaInformatica + "associata al documento" +
                                 " cod categoria: " + docFE.idCategoria +
                                 " documento idCampo:" + docFE.idDocumento +
                                 " record consolle idrecord:" + docFE.IdRecord + Environment.NewLine;
                    }
                }
                return string.IsNullOrEmpty(strError);
            }
            catch (Exception ex)
            {
                // An exception replaces, rather than appends to, the messages gathered so far. The
                // count still reflects the invoices already sent.
                strError = "Errore nella procedura di invio. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Marks a console row as sent. It stores the PEC message id, sets StatoCodice, StatoPA and
        /// StatoSDI all to "INV", and stamps DataInvioSdi with local time. INV is the starting
        /// state that bAggiornaConsolle accepts for most notification types. Errors are appended to
        /// strError so that the messages InvioSdi gathered earlier are kept.
        /// </summary>
        public static bool SetStatoInviatoSDI(int idrecord, string U_MsgIdPec, ref string strError)
        {
            try
            {
                ClsFE_Consolle fe_consolle = new ClsFE_Consolle();
                // The instance created just above only serves to call GetByPk; the loaded record
                // replaces it.
                fe_consolle = fe_consolle.GetByPk(idrecord);
                fe_consolle.U_MsgIdPec = U_MsgIdPec;
                fe_consolle.StatoCodice = "INV";
                fe_consolle.DataInvioSdi = DateTime.Now;
                fe_consolle.StatoPA = "INV";
                fe_consolle.StatoSDI = "INV";
                string Errore = "";
                if (!fe_consolle.Update(ref Errore))
                {
                    strError = strError + " FATTURA INVIATA errore nel salvataggio dei dati in consolle. Id categoria:" + fe_consolle.CodiceCategoria.ToString() +
                       " documento idCampo:" + fe_consolle.ChiaveRecordCategoria.ToString() +
                       " record consolle idrecord:" + idrecord.ToString() +
                       " Errore: " + Errore + Environment.NewLine;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Applies a notification file chosen by hand to the given console row. It checks that the
        /// file exists, parses it, verifies that it names this invoice, stores the file as a
        /// document, applies the state change and inserts the notification row. Any failing step
        /// returns false with a message in Errore. Exceptions are not caught here, so malformed XML
        /// in XmlDocument.Load reaches the caller.
        /// </summary>
        public static bool ValorizzaNotificaManuale(ClsFE_Consolle fe_consolle, string PathFileXmlNotifiche, bool bMantienifileOriginale, ref string Errore)
        {
            if (!ClsGestoreFiles.EsistenzaFile(PathFileXmlNotifiche))
            {
                Errore = "File notifica: '" + PathFileXmlNotifiche + "' non trovato o non raggiungibile.";
                return false;
            }

            //Prima devo archiviare la notifica
            string strNotificaXml = string.Empty;
            // The whole XML is kept as a string so it can be written to the notification row's
            // FileXml.
            System.Xml.XmlDocument objXml = new System.Xml.XmlDocument();
            objXml.Load(PathFileXmlNotifiche);
            strNotificaXml = objXml.OuterXml;

            // The App folder and its work subfolder are created when missing, and the work
            // subfolder is then emptied. The extraction call below is given the App folder itself,
            // not the work subfolder.
            string pathGenerico = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
            if (!ClsGestoreFiles.EsistenzaCartella(pathGenerico))
                ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App");
            string pathFolderLocale = System.IO.Path.Combine(pathGenerico, "cartella Lavoro FE");
            if (!ClsGestoreFiles.EsistenzaCartella(pathFolderLocale))
                ClsGestoreFiles.CreaCartellaSeInesistente(pathGenerico, "cartella Lavoro FE");
            ClsGestoreFiles.clearFolder(pathFolderLocale);

            string errori = "";
            ZalvoLia.DatiNotificheSdi notificaSdi = new ZalvoLia.DatiNotificheSdi();
            // On success, notificaSdi receives fields such as tipo, nomeFileFattura and idSdi read
            // from the file. On failure, errori holds the details.
            if (!new ZalvoLia.GestorePEC() { PathChilkatAssembly = UtilityBF.PathChilkat() }.EstraiDatiDaNotificaSdiManuale(PathFileXmlNotifiche, pathGenerico, ref notificaSdi, ref errori))
            {
                Errore = "File notifica: '" + PathFileXmlNotifiche + "' errore nell'estrazione dei dati della notifica. " + Environment.NewLine + errori;
                return false;
            }

            // The extension-stripping helper is applied twice to the notification's invoice name
            // but only once to the stored original name, before the two are compared.
            string nomeFileNotifica = notificaSdi.nomeFileFattura;
            nomeFileNotifica = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileNotifica);
            nomeFileNotifica = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileNotifica);
            string strNomeFileOriginale = fe_consolle.NomeFileOriginale;
            strNomeFileOriginale = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(strNomeFileOriginale);

            // Names are compared trimmed and case-insensitively. A match is also accepted when the
            // stored name, after its single reduction, equals the notification's base name plus
            // ".xml": "abc_001" matches "ABC_001.xml".
            if (nomeFileNotifica.Trim().ToLower() != strNomeFileOriginale.Trim().ToLower()
                && (nomeFileNotifica.Trim().ToLower() + ".xml" != strNomeFileOriginale.Trim().ToLower()))
            {
                Errore = "File notifica: '" + PathFileXmlNotifiche + "' non associata a fattura corrente: '" + fe_consolle.NomeFileOriginale + "'.";
                return false;
            }

            int idCategoriaNotifica = 0;
            int idDocumentoNotifica = 0;
            // This integer form of the notification type is what ArchivioNotifica writes to
            // TipoSDI.
            int iSDI = Convert.ToInt32(notificaSdi.tipo);
            // The notification file itself is saved first into the notifications category. The
            // returned ids link the notification row to that document.
            if (!InsertFileNotifica(PathFileXmlNotifiche, ref idCategoriaNotifica, ref idDocumentoNotifica, bMantienifileOriginale, ref errori))
            {
                Errore = "Errore in salvataggio notifica nella categoria delle notifiche: " + errori;
                return false;
            }

            string msg = string.Empty, error = String.Empty;
            bool bAggConsolle = false;
            // The state change is applied to fe_consolle in memory, and bAggConsolle tells
            // ArchivioNotifica whether it happened. The boolean result is not checked here, so a
            // type that bAggiornaConsolle does not handle is still archived, with bAggConsolle
            // false.
            bAggiornaConsolle(notificaSdi, ref msg, fe_consolle, ref bAggConsolle);
            // A hand-loaded file has no mail arrival, so the current time is recorded as the
            // arrival time.
            notificaSdi.dataArrivoMail = DateTime.Now;
            // A new GUID fills the unique notification id written to U_IdNotifica, since a
            // hand-loaded file brings no email message id.
            string uID = System.Guid.NewGuid().ToString();
            if (uID.Length >= 100)
                uID = uID.Substring(0, 99);
            notificaSdi.uniqueMessageId_EmailNotifica = uID;
            // fe_consolle.ID_Record must have a value. The notification's own error list is stored
            // empty on this path, because error is still an empty string.
            if (!ArchivioNotifica(notificaSdi, ref msg, fe_consolle, fe_consolle.ID_Record.Value, iSDI, strNotificaXml, error, bAggConsolle, idCategoriaNotifica, idDocumentoNotifica, ref errori))
            {
                Errore = "Errore in salvataggio notifica: " + errori;
                return false;
            }

            return true;
        }

        //Effettua la lettura delle email PEC, analizza ogni messaggio e considera quelli il cui tipo rientra tra le notifiche
        //SDI e PEC di soddisfacimento obbligo fatturaPA; per ogni notifica effettua l'estrazione dei dati ,
        //cerca la fattura associata sul database in base al nome, aggiorna lo stato SDI di quest'ultima in relazione a quello indicato sulla notifica.
        public static bool LetturaNotifiche(List<string> collDitteImprInf, DateTime dtInizio, ref string strError, bool bMantieniFile)
        {
            // Declared outside the try so that the finally block can clear the same work folder.
            string pathFolderLocale = string.Empty;
            try
            {
                // Creo le cartelle necessarie.
                string pathGenerico = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                if (!ClsGestoreFiles.EsistenzaCartella(pathGenerico))
                    ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App");
                pathFolderLocale = System.IO.Path.Combine(pathGenerico, "cartella Lavoro FE");
                if (!ClsGestoreFiles.EsistenzaCartella(pathFolderLocale))
                    ClsGestoreFiles.CreaCartellaSeInesistente(pathGenerico, "cartella Lavoro FE");
                // The work folder is emptied at the start of each run, before the notifications
                // subfolder is created inside it.
                ClsGestoreFiles.clearFolder(pathFolderLocale);
                string pathFileNotifiche = System.IO.Path.Combine(pathFolderLocale, "File Notifiche FE");
                if (!ClsGestoreFiles.EsistenzaCartella(pathFileNotifiche))
                    ClsGestoreFiles.CreaCartellaSeInesistente(pathFolderLocale, "File Notifiche FE");

                // The search window ends one day after now, so messages that arrive today fall
                // inside it. Both dates are logged as dd/MM/yyyy.
                DateTime dtFine = DateTime.Now.AddDays(1);
                string pathLog = Path.Combine(pathFolderLocale, "LogNotificheFattElettr.txt");
                string strLog = string.Format(@"
========================================================================================================================================
                                        LOG LETTURA NOTIFICHE FATT. ELETTR. TRAMITE PEC   
Da data: {0} - a data: {1}
========================================================================================================================================
                            ", dtInizio.ToString("dd/MM/yyyy"), dtFine.ToString("dd/MM/yyyy"));
                // WriteAllText starts a new log on each run. Every later entry, including the
                // blocks from AggiornaNotificaSdi and AggiornaNotificaPec, is appended to this
                // file.
                File.WriteAllText(pathLog, strLog, Encoding.UTF8);

                ClsFE_Parametri objFE_Parametri = null;
                // Each ditta code is handled in turn. Missing settings and read errors for one
                // code are only logged and do not stop the others, while an exception ends the
                // whole run through the catch.
                foreach (string ditta in collDitteImprInf)
                {
                    // GetByPk must return a row for every listed code, since its fields are read
                    // straight away.
                    objFE_Parametri = ClsFE_Parametri.GetByPk(ditta);
                    // The sender prefix joins two transmitter fields. With "_" appended, it is
                    // passed as the required start of attachment names, as the log text below
                    // states.
                    string senderShortStandard = objFE_Parametri.Tramisttente_IdPaese + objFE_Parametri.Tramisttente_IdCodice;
                    int port = 0;
                    // An unparsable IMAP port leaves port at 0.
                    Int32.TryParse(objFE_Parametri.imapPort, out port);
                    strLog = string.Format(@"

#########################################################################################################################################
#########################################################################################################################################
DITTA IMPRONTA INFORMATICA Codice: {0} - Descrizione: {1}", ditta, objFE_Parametri.DittaImprontaInf);
                    // Each ditta gets its own header section in the log before any checks run.
                    ClsGestoreFiles.FileAppendAllText(pathLog, strLog);

                    // Prima di iniziare devono esserci valorizzati indirizzo IMAP, username pec (poi passsword), mailbox, indirizzoPecSdi
                    if (string.IsNullOrEmpty(objFE_Parametri.imapAddress)
                        || string.IsNullOrEmpty(objFE_Parametri.userNamePec)
                        || string.IsNullOrEmpty(objFE_Parametri.mailbox)
                        || string.IsNullOrEmpty(objFE_Parametri.indirizzoPecSdi))
                    {
                        // A missing setting only produces a log note. This ditta is skipped and
                        // the loop continues with the next one.
                        ClsGestoreFiles.FileAppendAllText(pathLog, Environment.NewLine + "Attenzione valorizzare correttamente i parametri della ditta impronta informatica per il controllo delle notifiche" + Environment.NewLine + "Un parametro tra idirizzo IMAP, Username PEC, Mailbox, Indirizzo PEC SDI non è stato valorizzato");
                    }
                    else
                    {
                        strLog = string.Format(@"
Indirizzo Imap: {0}  
Malibox: {1}  
Indirizzo SDI (saranno analizzate le sole mail che provengono dallo stesso dominio): {2}
Codice trasmittente (saranno ritenute valide le sole mail che hanno un allegato xml o p7m il cui nome inizia con questo docice): {3}  
                                   ", new object[] { objFE_Parametri.imapAddress, objFE_Parametri.mailbox, objFE_Parametri.indirizzoPecSdi, senderShortStandard });
                        ClsGestoreFiles.FileAppendAllText(pathLog, strLog);
                        ZalvoLia.DatiNotifiche objNotifiche = null;


                        string elencoNotificheNonTrattate = "", errore = "";
                        ZalvoLia.GestorePEC objPec = new ZalvoLia.GestorePEC();
                        objPec.PathChilkatAssembly = UtilityBF.PathChilkat();
                        // The destination code counts as a public office code only when it has
                        // exactly six characters; see IsCodUffPa.
                        bool isCodUffPa = IsCodUffPa(objFE_Parametri.Passive_CodDest);
                        // On success, objNotifiche holds the parsed PEC and SDI notifications and
                        // elencoNotificheNonTrattate lists those left aside. On failure, only the
                        // log records the error.
                        if (!objPec.LetturaNotifiche(true, objFE_Parametri.imapAddress, port, objFE_Parametri.userNamePec,
                            objFE_Parametri.passwordPec, objFE_Parametri.mailbox, dtInizio, dtFine, senderShortStandard + "_", objFE_Parametri.nomeXMLAllegatoCertificazione,
                            objFE_Parametri.indirizzoPecSdi, pathFolderLocale, pathFileNotifiche, "", objFE_Parametri.testoPreavvisoIsNonConsegna, isCodUffPa, 
                            ref objNotifiche, ref elencoNotificheNonTrattate, ref errore))
                        {
                            ClsGestoreFiles.FileAppendAllText(pathLog, Environment.NewLine + "Errore in fase di lettura notifiche:" + Environment.NewLine + errore + Environment.NewLine);
                        }
                        else
                        {
                            // The list of notifications left aside is logged only when
                            // AggiornaNotifica succeeded.
                            if (!AggiornaNotifica(objNotifiche, bMantieniFile, pathLog, ref errore))
                                ClsGestoreFiles.FileAppendAllText(pathLog, Environment.NewLine + errore);
                            else if (!string.IsNullOrEmpty(elencoNotificheNonTrattate))
                            {
                                string strNotifiche = Environment.NewLine + Environment.NewLine + "ELENCO NOTIFICHE SDI NON TRATTATE (perché, ad esempio, riferite ad un codice trasmissione di un'altra ditta impronta informatica)" + Environment.NewLine + elencoNotificheNonTrattate;
                                ClsGestoreFiles.FileAppendAllText(pathLog, strNotifiche);
                            }
                        }
                    }
                }
                // True means the loop finished. Failures for a single ditta or notification appear
                // only in the log, not in strError.
                return true;
            }
            catch (Exception ex)
            {
                strError = "Errore nella procedura di Lettura Notifiche" + Environment.NewLine + ex.ToString();
                return false;
            }
            finally
            {
                // Unless bMantieniFile is set, the work folder is cleared on every exit, including
                // after an exception.
                if (!bMantieniFile)
                    ClsGestoreFiles.clearFolder(pathFolderLocale);
            }
        }

        /// <summary>
        /// Picks the stylesheet file name from the invoice's format version: v1_0 and v1_1 map to
        /// .xslt files, v1_2 to an .xsl file. When the version can't be read, or is none of these
        /// three, the result is an empty string. GetPathXslt then combines that empty name into the
        /// XSL folder path itself.
        /// </summary>
        public static string GetNomeFileXSL(string pathFileXml)
        {
            ClsVersione.VersioneFatturaElettronica versioneFattura = default(ClsVersione.VersioneFatturaElettronica);
            string strFileXML = string.Empty;
            if (!ClsVersione.GetVersioneXmlFatturaElettr(pathFileXml, out versioneFattura))
                return "";

            switch (versioneFattura)
            {
                case ClsVersione.VersioneFatturaElettronica.v1_0:
                    strFileXML = "fatturapa_v1.0.xslt";
                    break;
                case ClsVersione.VersioneFatturaElettronica.v1_1:
                    strFileXML = "fatturapa_v1.1.xslt";
                    break;
                case ClsVersione.VersioneFatturaElettronica.v1_2:
                    strFileXML = "fatturapa_v1.2.xsl";
                    break;
            }
            return strFileXML;

        }

        /// <summary>
        /// Returns the same file name for every input; the path argument is not read.
        /// </summary>
        public static string GetNomeFileXSLLayoutDoc(string pathFileXml)
        {
             return "fatturapa_layoutdoc.xsl";

        }


        /// <summary>
        /// Overload that renders with the version-based stylesheet, that is with newLayout false.
        /// </summary>
        public static bool StampaHtml(string PathXmlfile, string nomeFileXmlOriginale, ref string PathOutHtml, ref string Error, bool bImpersonator,int idCategoria, int idCampo)
        {
            return StampaHtml(PathXmlfile, nomeFileXmlOriginale, ref PathOutHtml, ref Error, bImpersonator, idCategoria, idCampo, false);
        }


        /// <summary>
        /// Transforms the invoice XML into an HTML file and returns its full path in PathOutHtml.
        /// On entry, PathOutHtml names the target folder, or is blank to use the scratch folder
        /// from GetPath_Appoggio. The file name is the original XML name without extension plus
        /// ".html": "ABC_001.xml" with a blank PathOutHtml gives &lt;scratch&gt;\ABC_001.html.
        /// newLayout selects the fixed layout stylesheet instead of the version-based one.
        /// </summary>
        public static bool StampaHtml(string PathXmlfile, string nomeFileXmlOriginale, ref string PathOutHtml, ref string Error, bool bImpersonator, int idCategoria, int idCampo, bool newLayout)
        {
            try
            {
                // Determino la versione del file XML della fattura per recuerare il relativo xsl
                if (!ClsGestoreFiles.EsistenzaFile(PathXmlfile, bImpersonator))
                {
                    Error = "Attenzione file xsl non trovato in: " + PathXmlfile;
                    return false;
                }

                // GetPath_Appoggio reports its problems through Error, and an empty path stops
                // here with that message.
                string pathFolderLocale = ClsGestoreFiles.GetPath_Appoggio(ref Error);
                if (string.IsNullOrEmpty(pathFolderLocale))
                    return false;

                // Error is reset after the scratch-folder call so that, from here on, it holds
                // only messages from the steps below.
                Error = "";

                string path = GetPathXslt(PathXmlfile,newLayout);
                string strNomeFileHtml = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileXmlOriginale) + ".html";

                // PathOutHtml must not be null. A blank value selects the scratch folder; anything
                // else is used as the target folder and is overwritten with the full file path.
                if (PathOutHtml.Trim() == string.Empty)
                {
                    PathOutHtml = System.IO.Path.Combine(pathFolderLocale, strNomeFileHtml);
                }
                else
                {
                    PathOutHtml = System.IO.Path.Combine(PathOutHtml, strNomeFileHtml);
                }


                // Controllo esistenza files xsl e xls
                if (!ClsGestoreFiles.EsistenzaFile(path))
                {
                    Error = "Attenzione file xsl non trovato in: " + path;
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(PathXmlfile, bImpersonator))
                {
                    Error = "Attenzione file xsl non trovato in: " + PathXmlfile;
                    return false;
                }

                // Attivo XmlDocument
                System.Xml.XPath.XPathDocument myXPathDoc = new System.Xml.XPath.XPathDocument(PathXmlfile);

                // Attivo XSLT
                System.Xml.Xsl.XslCompiledTransform myXslTrans = new System.Xml.Xsl.XslCompiledTransform();
                // XslCompiledTransform.Load compiles the stylesheet, and a malformed one throws
                // into the catch.
                myXslTrans.Load(path);

                // Creo il file html
                using (System.Xml.XmlTextWriter myWriter = new System.Xml.XmlTextWriter(PathOutHtml, System.Text.Encoding.UTF8))
                {
                    // The writer creates or overwrites the output file in UTF-8, and the using
                    // block closes it before the log entry is written.
                    myXslTrans.Transform(myXPathDoc, null, myWriter);
                }
                // The print event is logged only for a positive record id; with idCampo 0 or less
                // no event is written.
                if (idCampo > 0)
                {
                    ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.STA,idCategoria,idCampo, ClsStrutture.enumEventoLogNote.FAT);
                }

                return true;
            }
            catch (Exception e) {  Error += " Errore nella stampa del file. Err:" + e.Message; }
            // Reached only after an exception, whose message the catch has appended to Error.
            return false;
        }

        /// <summary>
        /// Overload that selects the version-based stylesheet.
        /// </summary>
        public static string GetPathXslt(string pathFileXml)
        {
            return GetPathXslt(pathFileXml, false);
        }

        /// <summary>
        /// Builds &lt;PathApplicazione&gt;\XSL\&lt;stylesheet&gt;. With newLayout true, the name is
        /// always the layout stylesheet, whatever the version.
        /// </summary>
        public static string GetPathXslt(string pathFileXml,bool newLayout)
        {
            string strFileXML = GetNomeFileXSL(pathFileXml);

            if (newLayout)
            {
                strFileXML = GetNomeFileXSLLayoutDoc(pathFileXml);
            }

            return Path.Combine(ClsFramework.PathApplicazione, Path.Combine("XSL", strFileXML));
        }

        /// <summary>
        /// Processes all PEC notifications first, then all SDI ones. Each helper catches and logs
        /// its own exceptions, so this catch handles problems with the collections themselves, such
        /// as a null list. One failing notification does not stop the rest.
        /// </summary>
        private static bool AggiornaNotifica(ZalvoLia.DatiNotifiche objNotifiche, bool bMantieniFile, string pathLog, ref string msgErrore)
        {
            try
            {
                foreach (ZalvoLia.DatiNotificaPec nPec in objNotifiche.notifichePec)
                    AggiornaNotificaPec(nPec, bMantieniFile, pathLog);
                foreach (ZalvoLia.DatiNotificheSdi nSDI in objNotifiche.notificheSdi)
                    AggiornaNotificaSdi(nSDI, bMantieniFile, pathLog);
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = "Errore nella procedura di aggiornamento notifiche" + Environment.NewLine + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Matches one SDI notification to a console invoice by file name. When every check passes,
        /// it stores the notification file, applies the state change and inserts the notification
        /// row. The log header is built before the try, and the finally appends it together with
        /// strLog, so every exit, whether an early return or an exception, writes one log block.
        /// </summary>
        private static void AggiornaNotificaSdi(ZalvoLia.DatiNotificheSdi nSDI, bool bMantieniFile, string pathLog)
        {
            string strLog = string.Empty;
            string behavior = string.Format(@"
-----------------------------------------------
Notifica SDI
Tipo notifica: {0}
Fattura di riferimento: {1}
Id SDI: {2}
Path file EML: {3}
Path file XML: {4}", new object[] { nSDI.tipo.ToString(), Path.GetFileNameWithoutExtension(nSDI.nomeFileFattura), nSDI.idSdi, nSDI.pathFileEml, nSDI.pathFileXml });
            try
            {
                // The default key is the name without extension. If the raw name has exactly one
                // dot, as in "ABC_001.xml", the full name is used instead. "ABC_001.xml.p7m" has
                // two dots and keeps the stripped form.
                string nomeFileFattura = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nSDI.nomeFileFattura);
                if (!string.IsNullOrEmpty(nSDI.nomeFileFattura))
                {
                    if (nSDI.nomeFileFattura.Count(x => x == '.') == 1)//nSDI.nomeFileFattura ha la form NomeFile.xml
                        nomeFileFattura = nSDI.nomeFileFattura;
                }
                //La notifica per legame tra la fattura e la notifica utilizza non il campo U_MessageID del record sulla consolle fatture elettroniche, ma il nome della fattura;
                //in pratica il campo NomeFileOriginario
                ClsFE_Consolle_Collection fe_consolle_collection = ClsFE_Consolle.GetByNomeFile(nomeFileFattura, ClsFramework.CodiceDitta);
                // Zero matches and several matches both stop here; only a unique name goes on.
                if (fe_consolle_collection == null || fe_consolle_collection.Count == 0)
                {
                    strLog = Environment.NewLine + "Nel sistema non è stata trovata nessuna fattura con nome = " + nomeFileFattura;
                    return;
                }
                else if (fe_consolle_collection.Count > 1)
                {
                    strLog = Environment.NewLine + "Nel sistema è stata trovata più di una fattura con nome = " + nomeFileFattura;
                    return;
                }
                else
                {
                    //In realtà viene scelta la fattura in base al nome del file ma bisogna anche verificare che la fattura con tale nome sia relativa alla ditta corrente
                    //in consolle. Questo elemento è in contraddizione con la regola in base alla quale, generalmente, per poter trattare una fattura bisogna che
                    //la ditta associata al documento in documentale sia uguale a quella in console fatture elettroniche. Tale controllo è stato introdotto in ragione
                    //del fatto che diverse ditte che gestiscono Impronta Informatica ma con codici differenti potrebbero registrare fatture passive ma vedendo tutto il
                    //contenuto della definitiva (document) gli stessi documenti; pertanto non sarebbe possibile operare le notifiche in base alla regola consuetudinaria
                    //anzidetta. Quindi il controllo che si effettua è aggiuntivo e consiste nell'individuare la fattura con tale nome ma considerando che possa appartenere
                    //ad una qualsiasi ditta e poi solamente dopo ricondurlo alla fattura relativa alla ditta associata al documento in documentale.
                    ClsFE_Consolle objFE_Consolle = null;
                    //Tuttavia alla fine si esplicita il controllo in base al quale tale ditta associata al documento in documentale sia uguale a quella corrente
                    objFE_Consolle = fe_consolle_collection[0];
                    // The ditta comparison ignores case and surrounding spaces.
                    if (ClsFramework.CodiceDitta.Trim().ToUpper() != objFE_Consolle.CodiceDitta.Trim().ToUpper())
                    {
                        strLog = Environment.NewLine + "La notifica è legata ad una fattura di un'altra ditta BusinessFile";
                        return;
                    }

                    int idFattura = objFE_Consolle.ID_Record.Value;
                    //Controlliamo lo stato della fattura
                    if (objFE_Consolle.StatoCodice == "ACC" || objFE_Consolle.StatoCodice == "ADT" || objFE_Consolle.StatoCodice == "RIF" || objFE_Consolle.StatoCodice == "SCA")
                    {
                        // ACC, ADT, RIF and SCA are treated as final states, so no later SDI or
                        // PEC notification is applied to that invoice. AMC, CON, INV and MAN are
                        // not in this list.
                        strLog = Environment.NewLine + "La notifica è legata alla fattura con id record console: " + idFattura.ToString() + " che si trova già in uno stato finale";
                        return;
                    }
                    int iSDI = Convert.ToInt32(nSDI.tipo);
                    // Duplicate guard: an existing row with the same invoice, type and email
                    // message id means this mail was already processed, for example by an earlier
                    // run over an overlapping date range.
                    ClsFE_Consolle_Notifiche_Collection notifiche = ClsFE_Consolle_Notifiche.GetNotificheSDI_ByIdRecordTipoU_IdNotifica(idFattura, iSDI, nSDI.uniqueMessageId_EmailNotifica);
                    if (notifiche != null && notifiche.Count > 0)
                    {
                        strLog = Environment.NewLine + "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato SDI della fattura con id record console: " + idFattura.ToString();
                        return;
                    }
                    string XmlFile = "";
                    // If the XML file is missing, an empty string is stored instead of its
                    // content.
                    if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nSDI.pathFileXml, false))
                    {
                        System.Xml.XmlDocument objXml = new System.Xml.XmlDocument();
                        objXml.Load(nSDI.pathFileXml);
                        XmlFile = objXml.OuterXml;
                    }
                    string errori = "";
                    // Non-empty messages from the notification are joined one per line; null and
                    // empty entries are skipped.
                    if (nSDI.errori != null)
                    {
                        foreach (string err in nSDI.errori)
                            if (!string.IsNullOrEmpty(err))
                                errori = errori + err + Environment.NewLine;
                    }
                    string msg = ""; bool bAggConsolle = false;
                    // False comes back only for a type that bAggiornaConsolle does not handle. A
                    // handled type whose transition does not apply still continues, with
                    // bAggConsolle false.
                    if (!bAggiornaConsolle(nSDI, ref msg, objFE_Consolle, ref bAggConsolle))
                    {
                        strLog = msg;
                        return;
                    }
                    int idCategoriaNotifica = 0;
                    int idDocumentoNotifica = 0;
                    string error = "";
                    // The EML file, not the extracted XML, is saved as the archived document.
                    if (!InsertFileNotifica(nSDI.pathFileEml, ref idCategoriaNotifica, ref idDocumentoNotifica, bMantieniFile, ref error))
                    {
                        strLog = Environment.NewLine + "Errore in salvataggio notifica nella categoria delle notifiche: " + error;
                        return;
                    }
                    // The modified console record and the flag are passed on to Insert together
                    // with the new notification row.
                    if (!ArchivioNotifica(nSDI, ref msg, objFE_Consolle, idFattura, iSDI, XmlFile, errori, bAggConsolle, idCategoriaNotifica, idDocumentoNotifica, ref error))
                    {
                        strLog = msg;
                        return;
                    }
                    strLog = Environment.NewLine + "La procedura di aggiornamento da notifica SDI è andata a buon fine.";
                    // A false bAggConsolle here means the invoice's StatoSDI was not among the
                    // states this notification type accepts.
                    if (bAggConsolle)
                        strLog += Environment.NewLine + "AGGIORNATO CORRETTAMENTE lo stato SDI della fattura con id record console: " + idFattura.ToString();
                    else
                        strLog += Environment.NewLine + "Tuttavia la procedura non ha aggiornato lo stato SDI della fattura con id record console: " + idFattura.ToString() +
                            " perché già si trova in uno stato successivo rispetto a quello della notifica; stato SDI fattura=" + objFE_Consolle.StatoSDI;
                    return;
                }
            }
            catch (Exception ex)
            {
                strLog = ex.ToString();
                return;
            }
            finally
            {
                string toLog = behavior + strLog + Environment.NewLine;
                GestoreFiles.ClsGestoreFiles.FileAppendAllText(pathLog, toLog);
            }
        }

        /// <summary>
        /// Maps a notification type to a state change on fe_consolle, applied in memory only;
        /// nothing is saved here. Each handled type accepts a set of current StatoSDI values. When
        /// StatoSDI is one of them, IdSdi is copied, the states move and bAggConsolle becomes true.
        /// Otherwise the record and the flag stay unchanged and true is still returned. Only a type
        /// outside the seven cases returns false, with msg set.
        /// </summary>
        private static bool bAggiornaConsolle(ZalvoLia.DatiNotificheSdi nSDI, ref string msg, ClsFE_Consolle fe_consolle, ref bool bAggConsolle)
        {
            switch (nSDI.tipo)
            {
                // For example, StatoSDI "INV" sets both StatoSDI and StatoCodice to "SCA"; any
                // other StatoSDI leaves the record as it is. SCA is one of the codes that the
                // notification handlers treat as final.
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.METADATI_FATTURA: //La fattura è stata correttamente inviata allo SDI
                    if (fe_consolle.StatoSDI == "INV")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "SCA";
                        fe_consolle.StatoCodice = "SCA";
                        bAggConsolle = true;
                    }
                    break;
                // Accepted from INV or MAN. This case also copies the notification's delivery date
                // into DataPresaInCaricoPA.
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.CONSEGNA_PA: //La notifica di ricevuta di consegna la fattura è stata recapitata all’Ufficio Destinatario (notifica resa disponibile al CSP)
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "CON";
                        fe_consolle.StatoCodice = "CON";
                        fe_consolle.DataPresaInCaricoPA = nSDI.dataConsegna;
                        bAggConsolle = true;
                    }
                    break;
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.SCARTO_SDI:
                    //Rif. specifica SDI "In questo caso si applicano le stesse regole per la FatturaPA previste dal regime transitorio per le Amministrazioni predette, 
                    //vale a dire che quest’ultima è considerata presa in carico entro 5 giorni dalla sua trasmissione allo SDI, se non è disponibile alcuna ricevuta di consegna o notifica di impossibilità di consegna."
                    //La notifica di mancata consegna ha lo stesso significato della notifica di ricevuta di avvenuta presa in carico, e la gestiamo in questo modo.
                    if (fe_consolle.StatoSDI == "INV")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "MAN";
                        fe_consolle.StatoCodice = "MAN";
                        bAggConsolle = true;
                    }
                    break;
                // This case and the rejection case write StatoPA instead of StatoSDI. StatoSDI
                // therefore keeps its value, for example "CON", while StatoCodice becomes "ACC".
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.ACCETTAZIONE_P7M_PA: //La fattura è stata processata dal CSP e accettata dal Sistema di Interscambio
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "ACC";
                        fe_consolle.StatoCodice = "ACC";
                        bAggConsolle = true;
                    }
                    break;
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.RIFIUTO_P7M_PA: //La fattura è stata processata dal CSP, ma rifiutata dal Sistema di Interscambio
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoPA = "RIF";
                        fe_consolle.StatoCodice = "RIF";
                        bAggConsolle = true;
                    }
                    break;
                // Accepted from CON, INV or MAN. It sets ADT, which is one of the final codes.
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA: //La fattura è stata consegnata alla PA, ma l’Ufficio destinatario non l’ha resa disponibile al CSP
                    if (fe_consolle.StatoSDI == "CON" || fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "ADT";
                        fe_consolle.StatoCodice = "ADT";
                        bAggConsolle = true;
                    }
                    break;
                // Accepted only from INV or MAN, so this notification leaves an invoice already in
                // CON unchanged.
                case ZalvoLia.DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA: //Attestazione di avvenuta trasmissione della fattura con impossibilità di recapito
                    if (fe_consolle.StatoSDI == "INV" || fe_consolle.StatoSDI == "MAN")
                    {
                        fe_consolle.IdSdi = nSDI.idSdi;
                        fe_consolle.StatoSDI = "AMC";
                        fe_consolle.StatoCodice = "AMC";
                        bAggConsolle = true;
                    }
                    break;
                // An unhandled type leaves fe_consolle and bAggConsolle untouched.
                default:
                    msg = Environment.NewLine + "La notifica contiene un codice tipo notifica: " + nSDI.tipo + " che non è gestito dalla procedura";
                    return false;
            }
            return true;
        }

        /// <summary>
        /// Builds an SDI notification row (Tipo "S") for invoice idFattura, linked through idCat
        /// and idDoc to the document saved by InsertFileNotifica. It inserts the row together with
        /// the console record and the bAggConsolle flag. msg is overwritten only on failure, with a
        /// log-ready message, and error holds the detail from Insert.
        /// </summary>
        private static bool ArchivioNotifica(ZalvoLia.DatiNotificheSdi nSDI, ref string msg, ClsFE_Consolle fe_consolle, int idFattura, int iSDI, string strXml, string erroriDaNotifica, bool bAggConsolle, int idCat, int idDoc, ref string error)
        {
            ClsFE_Consolle_Notifiche objNotifica = new ClsFE_Consolle_Notifiche();
            objNotifica.ID_Record = idFattura;
            objNotifica.Tipo = "S"; //SDI
            objNotifica.DataArrivoMail = nSDI.dataArrivoMail;
            objNotifica.FileXml = strXml;
            // TipoSDI holds the numeric value of the notification type as a short.
            objNotifica.TipoSDI = (short)iSDI;
            objNotifica.Errori = erroriDaNotifica;
            objNotifica.Descrizione = nSDI.descrizione;
            objNotifica.U_IdNotifica = nSDI.uniqueMessageId_EmailNotifica;
            objNotifica.CodiceCategoria = idCat;
            objNotifica.ChiaveRecordCategoria = idDoc;

            if (!objNotifica.Insert(fe_consolle, bAggConsolle, ref error))
            {
                msg = Environment.NewLine + "Errore in salvataggio notifica nella tabella BF delle notifiche: " + error;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Matches one PEC notice to an invoice by the message id of the sent invoice mail, which
        /// SetStatoInviatoSDI saved in U_MsgIdPec. It applies the same ditta, final-state and
        /// duplicate checks as the SDI path, stores the EML file and inserts a PEC row. No state
        /// field is set here, since Insert receives a null console record and false. As in
        /// AggiornaNotificaSdi, the finally writes the header plus the outcome to the log on every
        /// exit.
        /// </summary>
        private static void AggiornaNotificaPec(ZalvoLia.DatiNotificaPec nPec, bool bMantieniFile, string pathLog)
        {
            string strLog = string.Empty;
            string behavior = string.Format(@"
-----------------------------------------------
Notifica PEC
UID fattura di riferimento: {0}
Path file EML: {1}
Path file XML: {2}", nPec.uniqueMessageId_EmailFattura, nPec.pathFileEml, nPec.pathFileXml);
            try
            {
                // La validazione sulla fattura alla quale fa riferimento la notifica pec, avviene in base al message id diverso da quello della notifica,
                // Lo metto a disposizione nella torre di controllo in modo da inserirlo quando viene inviata la fattura
                ClsFE_Consolle_Collection fe_consolle_collection = ClsFE_Consolle.GetByU_MsgIdPec(nPec.uniqueMessageId_EmailFattura,ClsFramework.CodiceDitta);
                if (fe_consolle_collection == null || fe_consolle_collection.Count == 0)
                {
                    strLog = Environment.NewLine + "Nel sistema non è stata trovata nessuna fattura con id messaggio  = " + nPec.uniqueMessageId_EmailFattura;
                    return;
                }
                else if (fe_consolle_collection.Count > 1)
                {
                    strLog = Environment.NewLine + "Nel sistema è stata trovata più di una fattura con id messaggio = " + nPec.uniqueMessageId_EmailFattura;
                    return;
                }
                else
                {
                    ClsFE_Consolle objFE_Consolle = fe_consolle_collection[0];
                    if (ClsFramework.CodiceDitta.Trim().ToUpper() != objFE_Consolle.CodiceDitta.Trim().ToUpper())
                    {
                        strLog = Environment.NewLine + "La notifica è legata ad una fattura di un'altra ditta BusinessFile";
                        return;
                    }
                    // ID_Record must have a value, because it keys both the duplicate lookup and
                    // the new row.
                    int idFattura = objFE_Consolle.ID_Record.Value;
                    //Controlliamo lo stato della fattura
                    if (objFE_Consolle.StatoCodice == "ACC" || objFE_Consolle.StatoCodice == "ADT" || objFE_Consolle.StatoCodice == "RIF" || objFE_Consolle.StatoCodice == "SCA")
                    {
                        strLog = Environment.NewLine + "La notifica è legata alla fattura con id record console: " + idFattura.ToString() + " che si trova già in uno stato finale";
                        return;
                    }
                    int iPec = Convert.ToInt16(nPec.tipo);
                    // Same duplicate guard as on the SDI path, keyed by invoice, PEC type and the
                    // notification's own message id.
                    ClsFE_Consolle_Notifiche_Collection notifiche = ClsFE_Consolle_Notifiche.GetnotifichePAByIdRecordTipoU_IdNotifica(idFattura, iPec, nPec.uniqueMessageId_EmailNotifica);
                    if (notifiche != null && notifiche.Count > 0)
                    {
                        strLog = Environment.NewLine + "La notifica è stata già trattata in precedenza e ha già aggiornato lo stato PEC della fattura con id record console: " + idFattura.ToString();
                        return;
                    }
                    string XmlFile = "";
                    if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nPec.pathFileXml, false))
                    {
                        System.Xml.XmlDocument objXml = new System.Xml.XmlDocument();
                        objXml.Load(nPec.pathFileXml);
                        XmlFile = objXml.OuterXml;
                    }
                    int idCategoriaNotifica = 0;
                    int idDocumentoNotifica = 0;
                    string error = "";
                    // As on the SDI path, the EML file is stored. If that fails, no notification
                    // row is inserted.
                    if (!InsertFileNotifica(nPec.pathFileEml, ref idCategoriaNotifica, ref idDocumentoNotifica, bMantieniFile, ref error))
                    {
                        strLog = Environment.NewLine + "Errore in salvataggio notifica nella categoria delle notifiche: " + error;
                        return;
                    }
                    ClsFE_Consolle_Notifiche objNotifica = new ClsFE_Consolle_Notifiche();
                    objNotifica.ID_Record = idFattura;
                    objNotifica.Tipo = "P"; //PEC
                    objNotifica.DataArrivoMail = nPec.dataArrivoMail;
                    objNotifica.FileXml = XmlFile;
                    objNotifica.TipoPec = (short)iPec;
                    // PEC rows carry no error text, and Oggetto records the mail subject where SDI
                    // rows record a description.
                    objNotifica.Errori = "";
                    objNotifica.Oggetto = nPec.oggetto;
                    objNotifica.U_IdNotifica = nPec.uniqueMessageId_EmailNotifica;
                    objNotifica.CodiceCategoria = idCategoriaNotifica;
                    objNotifica.ChiaveRecordCategoria = idDocumentoNotifica;
        
                    if (!objNotifica.Insert(null, false, ref error))
                    {
                        strLog = Environment.NewLine + "Errore in salvataggio notifica nella tabella BF delle notifiche: " + error;
                        return;
                    }
                    strLog = Environment.NewLine + "La notifica ha AGGIORNATO CORRETTAMENTE lo stato PEC della fattura con id record console: " + idFattura.ToString();
                    return;
                }
            }
            catch (Exception ex)
            {
                strLog = ex.ToString();
                return;
            }
            finally
            {
                string toLog = behavior + strLog + Environment.NewLine;
                GestoreFiles.ClsGestoreFiles.FileAppendAllText(pathLog, toLog);
            }
        }

        /// <summary>
        /// Saves a file as a new document in the category configured for notifications and returns
        /// its category and document ids. A category of 0 means none is configured; the method then
        /// stops with idDocumento set to 0. During the save, the global message type is switched to
        /// HIDE and the shared error list is cleared, so that errors from SalvaDocumento can be
        /// read back from that list. Both are restored after either save outcome.
        /// </summary>
        private static bool InsertFileNotifica(string pathFile, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
            try
            {
                // cerco idcat dai parametri di configurazione FE
                idCategoria = ClsParametri.getIdCategoriaNotifiche();
                if (idCategoria == 0)
                {
                    idDocumento = 0;
                    strErrori = "Categorie notifiche non associata.";
                    return false;
                }
                // The document is requested with id 0 in the notifications category as the base
                // for the new record.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                // The file is read into the document's stream, and its full path and bare file
                // name are recorded on the document. bMantieniFile is passed through to
                // MantieniFileOriginale.
                objDoc.LoadStreamFromfile(pathFile, false);
                objDoc.PathCompletoFile = pathFile;
                string fileName = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                objDoc.SetNomeFile(fileName);
                objDoc.MantieniFileOriginale = bMantieniFile;
                // The current message type is saved so that it can be restored after the save.
                ClsStrutture.enumMessaggeType tipo = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.HIDE;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if (!objDoc.SalvaDocumento())
                {
                    // Every collected error description is appended to strErrori, one per line.
                    // The list is then cleared and the message type restored.
                    List<ClsErrore> msg = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (msg != null)
                    {
                        foreach (ClsErrore err in msg)
                            strErrori += err.Descrizione + Environment.NewLine;
                    }
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = tipo;
                    return false;
                }
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipo;
                // After a successful save, IdDocumento must have a value; it becomes the
                // ChiaveRecordCategoria of the notification row.
                idDocumento = objDoc.IdDocumento.Value;
                return true;
            }
            catch (Exception ex)
            {
                strErrori += "errore nella funzione di inserimento file. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns true only for a non-null string of exactly six characters. The content is not
        /// checked, so "ABC123" gives true while "ABC1234" and "" give false.
        /// </summary>
        public static bool IsCodUffPa(string coddest)
        {
            if (string.IsNullOrEmpty(coddest) || coddest.Length != 6)
                return false;
            else
                return true;
        }
    }
}
