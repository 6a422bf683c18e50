/*
 * Downloads e-mails from IMAP mailboxes configured per sender and archives each message as a
 * document. ReadMailPec walks the sender configurations and computes a date window for each one.
 * It calls RetrieveMailByImap to fetch the messages in that window through the Chilkat wrapper,
 * saves each message as an .eml file in a staging folder, and stores it through ClsDocumento.
 * Messages already archived under the same Message-ID are skipped or updated. Progress and errors
 * are appended to strings passed by reference, a failing sender does not stop the others, and the
 * result is false if any step failed.
 */
using System;
using System.Collections.Generic;
using DB;
using Utility;
using GestoreMessaggi;
using ChilkatWrapper;
using System.IO;
using System.DirectoryServices;

namespace GestoreFramework
{
    public static class clsArchiviaEmailPec
    {
        /// <summary>
        /// Accepts any string that System.Net.Mail.MailAddress can parse. Null or empty input makes
        /// the constructor throw an ArgumentException or a subclass of it, so it yields false.
        /// </summary>
        private static bool IsValidMailAddress(string eMailAddress)
        {
            try
            {
                var addr = new System.Net.Mail.MailAddress(eMailAddress);

                return true;
            }
            catch (FormatException ex)
            {
                return false;
            }
            catch (ArgumentException ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Connects, logs in, selects the mailbox and fetches the messages sent within the window
        /// into bundle. At the first failing step it returns false, with the wrapper's
        /// LastErrorText in msgErrore. Finally disconnects on every path, so the imap handed back
        /// is already disconnected.
        /// </summary>
        public static bool RetrieveMailByImap(int imapPort, string imapAddress, string userName, string password, string mailbox, int ProtocolloSmtp,
            DateTime daData, DateTime aData, out ImapWrapper imap, out EmailBundleWrapper bundle, ref string msgErrore)
        {
            bundle = null;
            // The wrapper is created before the try so that finally can always disconnect it. A
            // failed UnlockComponent stops the method before any connection is made.
            imap = new ImapWrapper(UtilityBF.PathChilkat());

            try
            {
                if (!imap.UnlockComponent())
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                // 1 turns on StartTls and 0 turns on Ssl. Any other value leaves both unset.
                if (ProtocolloSmtp == 1) imap.StartTls = true;
                else if (ProtocolloSmtp == 0) imap.Ssl = true;


                imap.Port = imapPort;
                if (!imap.Connect(imapAddress))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                if (!imap.Login(userName, password))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                if (!imap.SelectMailbox(mailbox))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                imap.PeekMode = true;          // make sure we don't alter the seen/unseen flags.

                System.Globalization.CultureInfo ciEng = new System.Globalization.CultureInfo("en-US");

                // IMAP search dates use dd-MMM-yyyy with English month names, hence the fixed
                // en-US culture. SENTSINCE includes its day and SENTBEFORE excludes its day, so
                // only date parts count. For example, a window from day 1 to day 5 covers days 1
                // through 4.
                var rangeData = "SENTSINCE " + daData.ToString("dd-MMM-yyyy", ciEng)
                          + " SENTBEFORE " + aData.ToString("dd-MMM-yyyy", ciEng);

                // Returns true once the fetch has run. ReadMailPec decides whether there is
                // anything to process by testing bundle for null.
                imap.SearchFetchBundle(rangeData, true, ref bundle);
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
            finally
            {
                // Disconnect errors are swallowed so they cannot replace the method's result or
                // its error text.
                try
                {
                    imap.Disconnect();
                }
                catch { }

            }

        }

        /// <summary>
        /// pathappoggio must exist. A null mittenti loads every configuration for the current
        /// company. A mail_esistente of "S", in any case, allows updating the single document
        /// already holding the same Message-ID.
        /// </summary>
        public static bool ReadMailPec(string pathappoggio, string mail_esistente, DateTime? data_inizio_recupero, DateTime? data_fine_recupero, byte giornirecupero, ClsMail_Parametri_Collection mittenti, ref string strLog, ref string Errore)
        {
            try
            {
                var esito = true;
                #region controlli iniziali
                if (!Directory.Exists(pathappoggio))
                {
                    strLog = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrPathNonEsistente, new string[] { pathappoggio });
                    Errore = strLog;
                    return false;
                }

                if (mittenti == null)
                    mittenti = ClsMail_Parametri.GetAllCollectionByDitta();

                if (mittenti == null || mittenti.Count == 0)
                {
                    strLog = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrMittentePecContainerNonValorizzato, new string[] { });
                    Errore = strLog;
                    return false;
                }
                #endregion
                #region Recupero messaggi da tutti i mittenti

                foreach (var mittente in mittenti)
                {
                    // By default the window ends one day after the sender's DataFineAggiornamento.
                    // It starts at DateTime.MinValue unless a rule below sets the start.
                    DateTime daData = DateTime.MinValue;
                    var aData = mittente.DataFineAggiornamento.AddDays(1);
                    bool usaparametro = false;
                    // MinValue and MaxValue are treated like null, so callers can pass either to
                    // mean no date.
                    if (data_inizio_recupero != null && data_inizio_recupero != DateTime.MinValue && data_inizio_recupero != DateTime.MaxValue)
                    {
                        daData = data_inizio_recupero.Value;
                        usaparametro = true;
                    }
                    bool usaparametro2 = false;
                    if (data_fine_recupero != null && data_fine_recupero != DateTime.MinValue && data_fine_recupero != DateTime.MaxValue)
                    {
                        // One day is added because SENTBEFORE excludes its own date, which keeps
                        // the requested end day inside the window.
                        aData = data_fine_recupero.Value.AddDays(1);
                        usaparametro2 = true;
                    }

                    // Relative windows apply only when neither explicit date is given. For
                    // example, giornirecupero 3 starts at now + 1 − 3, which is two days ago.
                    // Without giornirecupero, the sender's NumeroGiorniRecuperoEmail counts back
                    // from DataFineAggiornamento, or from tomorrow when that date is unset.
                    if (!usaparametro && !usaparametro2)
                    {
                        if (giornirecupero > 0)
                        {
                            daData = DateTime.Now.AddDays(1).AddDays(-giornirecupero);
                        }
                        else if (mittente.NumeroGiorniRecuperoEmail > 0)
                        {
                            daData = DateTime.Now.AddDays(1);
                            var lastUpdate = daData;
                            if (mittente.DataFineAggiornamento != DateTime.MinValue && mittente.DataFineAggiornamento != DateTime.MaxValue)
                            {
                                lastUpdate = mittente.DataFineAggiornamento;
                            }
                            daData = lastUpdate.AddDays(-mittente.NumeroGiorniRecuperoEmail);
                        }
                    }

                    strLog += String.Format("Email mittente: '{0}'", mittente.indirizzoMittente) + Environment.NewLine;
                    // An address that doesn't parse marks the run as failed and skips this sender
                    // without connecting.
                    if (!IsValidMailAddress(mittente.indirizzoMittente))
                    {
                        strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrIndirizzoMittentePecNonValido, new string[] { mittente.indirizzoMittente }) + Environment.NewLine;
                        Errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrIndirizzoMittentePecNonValido, new string[] { mittente.indirizzoMittente }) + Environment.NewLine;
                        esito = false;
                        continue;
                    }

                    EmailBundleWrapper bundle = null; ImapWrapper imap = null; string msgErrore = "";
                    // Port text that doesn't parse leaves the port at 0.
                    var imapPort = 0; int.TryParse(mittente.imapPort, out imapPort);
                    // A failed retrieval is logged without a continue. Bundle stays null unless
                    // the fetch ran, so in that case the archiving block below is skipped.
                    if (!clsArchiviaEmailPec.RetrieveMailByImap(imapPort, mittente.imapAddress, mittente.userName,
                            mittente.password, mittente.mailbox, mittente.ProtocolloSmtp, daData, aData, out imap, out bundle, ref msgErrore))
                    {
                        strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrRecuperoEmailDaPecParametro, new string[] { mittente.indirizzoMittente, msgErrore }) + Environment.NewLine;
                        Errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrRecuperoEmailDaPecParametro, new string[] { mittente.indirizzoMittente, msgErrore }) + Environment.NewLine;
                        esito = false;
                    }

                    if (bundle != null)
                    {
                        #region recupero messaggi
                        string msgErrore2 = "";

                        // The sender's DataUltimoAggiornamento is stamped and saved as soon as a
                        // bundle arrives, before any message is archived.
                        mittente.DataUltimoAggiornamento = DateTime.Now;
                        mittente.Update(out msgErrore2);


                        int n = bundle.MessageCount;
                        strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.InfoRecuperoEmailDaPec, new string[] { mittente.indirizzoMittente, mittente.mailbox, n.ToString() }) + Environment.NewLine;

                        for (int i = 0; i < n; i++)
                        {
                            EmailWrapper email = bundle.GetEmail(i);

                            #region Preparazione file
                            // The name combines the configuration id, sender address, message
                            // index and a UTC timestamp to the millisecond. The index keeps names
                            // within one bundle distinct.
                            string nomeFile = mittente.IdMailParametri + "_" + mittente.indirizzoMittente + "_" + i.ToString() + "_" + DateTime.UtcNow.ToString("yyyyMMdd HHmmssfff", System.Globalization.CultureInfo.InvariantCulture) + ".eml";

                            #endregion

                            #region preparo clsMailUpload
                            var nuovodocumento = true;
                            bool esistedocumento = false;
                            ClsOutlook objOutlook = new ClsOutlook();
                            objOutlook.Data = email.LocalDate;
                            objOutlook.Testo = email.Body;
                            objOutlook.Oggetto = email.Subject;
                            objOutlook.Mittente = email.FromAddress;
                            objOutlook.IdMsgOutlook = email.GetHeaderFieldMessageID;
                            // Each recipient is followed by a semicolon, including the last one.
                            for (var incTo = 0; incTo < email.NumTo; incTo++)
                            {
                                objOutlook.Destinatario += email.GetTo(incTo) + ";";
                            }

                            // A message whose From matches the configured sender, ignoring case
                            // and surrounding spaces, is marked USCITA. Every other message is
                            // marked INGRESSO.
                            objOutlook.Tipo = objOutlook.Mittente.Trim().ToLower() == mittente.indirizzoMittente.Trim().ToLower() ? "USCITA" : "INGRESSO";

                            //Se è abilitato il controllo che non voglia email già esistenti controllo
                            int iddocument_trovato = 0;
                            // Documents in the sender's category with the same Message-ID decide
                            // the path. None means a new document. Exactly one, with
                            // mail_esistente "S", means that document is updated. Any other case
                            // logs ErrEmailGiaPresente and skips the message without marking the
                            // run failed.
                            List<int> idDoc = ClsDocumento.FiltroStessaEmailCategoria(mittente.CodCategoria, objOutlook.IdMsgOutlook);
                            if (idDoc != null && idDoc.Count > 0)
                            {
                                nuovodocumento = false;
                                if (mail_esistente.ToLower() == "S".ToLower() && idDoc.Count == 1)
                                {
                                    esistedocumento = true;
                                    iddocument_trovato = idDoc[0];
                                }
                                else
                                {
                                    strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrEmailGiaPresente, new string[] { mittente.indirizzoMittente, mittente.mailbox, email.LocalDate.ToString(), email.FromAddress, objOutlook.IdMsgOutlook }) + Environment.NewLine;
                                }
                            }

                            #endregion
                            #region Salvataggio documento
                            if (esistedocumento || nuovodocumento)
                            {
                                // A file already at that path is deleted first, so SaveEml writes
                                // a fresh copy.
                                nomeFile = Path.Combine(pathappoggio, nomeFile);
                                if (File.Exists(nomeFile))
                                    File.Delete(nomeFile);
                                if (email.SaveEml(nomeFile))
                                {
                                    ClsDocumento my_documento;

                                    // iddocument_trovato is 0 for a new message and the found id
                                    // for an update. For updates, the message data is applied
                                    // again explicitly through ValorizzaByOutlook.
                                    my_documento = ClsDocumento.GetDocumentoById(mittente.CodCategoria, iddocument_trovato, ClsFramework.CodiceDitta, false, objOutlook, false);
                                    if (esistedocumento)
                                    {
                                        my_documento.objOutlook = objOutlook;
                                        ClsDocumento.ValorizzaByOutlook(mittente.CodCategoria, objOutlook, my_documento);
                                    }

                                    my_documento.LoadStreamFromfile(nomeFile);
                                    my_documento.PathCompletoFile = nomeFile;
                                    my_documento.PathCompletoFileDowload = nomeFile;

                                    string nomeDaSalvare = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(nomeFile);
                                    my_documento.SetNomeFile(nomeDaSalvare);
                                    my_documento.MantieniFileOriginale = false;


                                    // The messages gathered between SetMessaggiArray and
                                    // GettMessaggiArray are read back afterwards, and a blank
                                    // result counts as a successful save.
                                    ClsGestioneMessaggi.SetMessaggiArray(true);
                                    my_documento.SalvaDocumento();

                                    string ris = ClsGestioneMessaggi.GettMessaggiArray(true);
                                    if (string.IsNullOrWhiteSpace(ris))
                                    {
                                        strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.InfoSalvatoEmaiDaPec, new string[] { mittente.indirizzoMittente, mittente.mailbox, email.LocalDate.ToString(), email.FromAddress }) + Environment.NewLine;
                                        // On success the staging .eml file is removed. On failure
                                        // it is left in pathappoggio.
                                        if (File.Exists(nomeFile)) File.Delete(nomeFile);

                                    }
                                    else
                                    {
                                        strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrSalvataggioDocumentoDaPec, new string[] { mittente.indirizzoMittente, mittente.mailbox, email.LocalDate.ToString(), email.FromAddress }) + " " + ris + Environment.NewLine;
                                        Errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrRecuperoEmailDaPecParametro, new string[] { mittente.indirizzoMittente, msgErrore }) + " " + ris + Environment.NewLine;
                                        esito = false;
                                        continue;
                                    }
                                }
                                else
                                {
                                    string msgerr = "Non è stato possibile salvare l'email in :" + nomeFile;
                                    strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrSalvataggioDocumentoDaPec, new string[] { mittente.indirizzoMittente, mittente.mailbox, email.LocalDate.ToString(), email.FromAddress }) + " " + msgerr + Environment.NewLine;
                                    Errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErrRecuperoEmailDaPecParametro, new string[] { mittente.indirizzoMittente, msgErrore }) + " " + msgerr + Environment.NewLine;
                                    esito = false;
                                    continue;
                                }

                            }
                            #endregion

                        }
                        #endregion
                    }
                }
                #endregion
                return esito;
            }
            catch (Exception ex)
            {
                // Any unexpected exception ends the whole run, so the remaining senders and
                // messages are not processed. Its text is appended only to Errore.
                Errore += ex.ToString();
                return false;
            }

        }

    }
}
