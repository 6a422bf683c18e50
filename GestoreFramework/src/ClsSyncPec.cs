/*
 * Reconciles certified-mail notifications held on an IMAP server with the copies recorded in the
 * database, one company at a time. For each company it reads the IMAP settings, connects over SSL,
 * and searches the messages whose body contains a notification id. It then compares each hit with
 * the archived .eml copy by subject, date, attachment counts, sender, message id and MD5 of the
 * relevant attachments. On a match it can move the message to an archive subfolder or to Trash,
 * and it flags the record as synchronized. A separate pass downloads notifications that have no
 * database record yet, parses them through GestorePEC and updates the records. Progress is
 * reported through a static event, and the log is written to a daily text file.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using Utility;
using GestoreMessaggi;
using ChilkatWrapper;
using DB;
using ZalvoLia;
using Newtonsoft.Json.Linq;
using GestoreFiles;

namespace GestoreFramework
{

    /// <summary>
    /// Instance state shared across the run: the mode flags read by ElaboraPec, the quota counters
    /// filled by GetQuotaMailbox, and the working folders used for temporary .eml and XML files.
    /// </summary>
    public class ClsSyncPec : Cls_Base
    {

        /// <summary>
        /// Handlers receive the plain status text built by the processing loops, for example
        /// "Stato: Elaborazione 3 di 10 in corso...".
        /// </summary>
        public delegate void ProgressUpdate(String messaggio);

        /// <summary>
        /// Daily log files produced by ScriviLog are written under this folder.
        /// </summary>
        private readonly string CARTELLA_LOG = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "Log");
        /// <summary>
        /// Scratch folder where downloaded .eml files and saved attachments are written briefly and
        /// then deleted with CancellazioneFile.
        /// </summary>
        private readonly string CARTELLA_LAVORO = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
        
        /// <summary>
        /// User name passed to ClsSecurity.ImpostaDatiLogin when a run is not restricted to one
        /// company, so each company is processed under a service login.
        /// </summary>
        private const string SYSTEM_USER = "admin";
        private const string SYSTEM_PASSWORD = "";

        /// <summary>
        /// Quota values parsed by GetQuotaMailbox, integer-divided by 1024 from the server figures;
        /// they are logged only when both are non-zero.
        /// </summary>
        private long MailBoxMax { get; set; }
        private long MailBoxUsed { get; set; }
        /// <summary>
        /// Running total, kept for the life of the instance, that ScaricaPec grows by the scaled
        /// size of every .eml it saves; it is never reset after construction.
        /// </summary>
        private decimal MailBoxSaved { get; set; }

        /// <summary>
        /// Per-instance folder for parsed notifications. Its name carries the construction
        /// timestamp, so every run of this instance shares the same folder, which
        /// ElaboraArchiviazioneFePassive empties in its finally block.
        /// </summary>
        private string CARTELLA_LAVORO_NOTIFICHE;

        public ClsSyncPec(object senderPerGestore) : base(senderPerGestore)
        {
            // Defaults: messages are neither moved nor deleted, and the active-notification mode
            // is selected until a public Elabora method sets its own mode.
            IsEliminaEmail = false;
            IsSpostaEmail = false;
            IsElaborazioneNotificheAttive = true;
            MailBoxSaved = 0;
            CARTELLA_LAVORO_NOTIFICHE = Path.Combine(CARTELLA_LAVORO, string.Format("Notifiche_{0}", DateTime.Now.ToString("dd_MM_yyyy_HH_mm_ss")));
        }

        /// <summary>
        /// When true, a matched message is moved to Trash and the record is flagged SyncroPec.
        /// </summary>
        public bool IsEliminaEmail { get; set; }
        /// <summary>
        /// When true, a matched message is moved into the archive subfolder under the main mailbox.
        /// The public passes also refuse to start for a company whose mailbox setting is blank.
        /// </summary>
        public bool IsSpostaEmail { get; set; }
        /// <summary>
        /// Chooses which table ElaboraPec updates: true selects ClsFE_Consolle_Notifiche, false
        /// selects ClsFE_Consolle_Notifiche_Passive. Each public pass sets it before doing any
        /// work.
        /// </summary>
        public bool IsElaborazioneNotificheAttive { get; set; }

        /// <summary>
        /// Static, so one subscriber receives progress from every instance.
        /// </summary>
        public static event ProgressUpdate OnProgressUpdate;
        public static void UpdateLabel(string messaggio)
        {
            // With no subscriber attached, the update is silently dropped.
            if (OnProgressUpdate != null)
                OnProgressUpdate(messaggio);
        }


        #region Funzioni Pubbliche

        /// <summary>
        /// Runs the active pass over every configured company, with no background worker, so
        /// cancellation is never checked.
        /// </summary>
        public bool ElaboraNotificheAttive(out string err)
        {
            string codiceDitta = null;
            return ElaboraNotificheAttive(codiceDitta, null, null, out err);
        }
        /// <summary>
        /// Active pass: for each company with IMAP settings, reads its pending notifications,
        /// builds the connection data and hands the collection to ElaboraRecord. A failure in
        /// ElaboraRecord is kept in errElab and the loop moves on to the next company. A blank
        /// mailbox while moving is enabled returns false at once and skips the remaining companies.
        /// The result is true only when neither the last err nor the kept processing error is set.
        /// </summary>
        public bool ElaboraNotificheAttive(string codiceDitta, BackgroundWorker worker, DoWorkEventArgs e, out string err)
        {
            err = null;
            IsElaborazioneNotificheAttive = true;

            List<ClsFE_Parametri> ListParametriDitteImp;
            string errElab = null;

            bool res = true;
            bool isConnesso = false;

            if (LeggiParametriDitteImpInf(codiceDitta, out ListParametriDitteImp, out err))
            {
                foreach (ClsFE_Parametri par in ListParametriDitteImp)
                {
                    // Only a run without a company filter switches the login to each company. With
                    // a filter, the current session is kept and res stays true.
                    if (String.IsNullOrEmpty(codiceDitta))
                    {
                        res = ClsSecurity.ImpostaDatiLogin(SYSTEM_USER, "", par.DittaBfCod, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Servizio, ref isConnesso, true);
                    }

                    if (res)
                    {
                        ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Elaborazione ditta: " + par.DittaBfCod);

                        // Moving needs a source mailbox, so a blank setting aborts the whole pass
                        // here.
                        if (IsSpostaEmail && par.mailbox.Trim() == "")
                        {
                            err = "Attenzione! Impossibile recuperare i dati Impronta Informatica per la ditta: " + par.DittaBfCod + Environment.NewLine + "Impostare i dati (Cartella Mailbox copia Notifiche) o selezionare un'altra ditta di Business File";
                            return false;
                        }

                        FE_Consolle_Notifiche_Collection CollNotificheAttive;
                        if (LeggiNotificheAttive(par.DittaBfCod, out CollNotificheAttive, out err))
                        {
                            // Values are trimmed because they come straight from the parameter
                            // record. A missing archive subfolder becomes an empty string, and
                            // InizializzaImap then skips creating it.
                            ClsImpInf oImpInf = new ClsImpInf
                            {
                                Indirizzo = par.imapAddress.Trim(),
                                Porta = Convert.ToInt32(par.imapPort),
                                Mailbox = par.mailbox.Trim(),
                                MailboxArchivio = string.IsNullOrEmpty(par.mailboxArchivio) ? string.Empty : par.mailboxArchivio.Trim(),
                                UserName = par.userNamePec.Trim(),
                                Password = par.passwordPec.Trim(),
                                NomeXMLAllegatoCertificazione = par.nomeXMLAllegatoCertificazione,
                            };

                            if (CollNotificheAttive.Count > 0)
                            {
                                // err is overwritten by the next company's read, so the failure is
                                // copied into errElab to survive until the end.
                                if (!ElaboraRecord(oImpInf, CollNotificheAttive, null, worker, e, out err))
                                    errElab = err;
                            }
                            else
                                GestException("Non ci sono record da elaborare", ClsStrutture.enumTipoErrore.Informazione);
                        }
                    }
                }
            }
            // A read or parameter error, if present, takes priority over a processing error.
            if (string.IsNullOrEmpty(err))
                err = errElab;
            return string.IsNullOrEmpty(err);
        }

        public bool ElaboraNotifichePassive(out string err)
        {
            string codiceDitta = null;
            return ElaboraNotifichePassive(codiceDitta, null, null, out err);
        }
        /// <summary>
        /// Passive pass: same flow as the active pass, but it reads the passive collection, uses
        /// the Passive_* settings and selects the passive table for the SyncroPec update.
        /// </summary>
        public bool ElaboraNotifichePassive(string codiceDitta, BackgroundWorker worker, DoWorkEventArgs e, out string err)
        {
            err = null;
            IsElaborazioneNotificheAttive = false;

            List<ClsFE_Parametri> ListParametriDitteImp;
            string errElab = null;

            bool res = true;
            bool isConnesso = false;

            if (LeggiParametriDitteImpInf(codiceDitta, out ListParametriDitteImp, out err))
            {
                foreach (ClsFE_Parametri par in ListParametriDitteImp)
                {
                    if (String.IsNullOrEmpty(codiceDitta))
                    {
                        res = ClsSecurity.ImpostaDatiLogin(SYSTEM_USER, "", par.DittaBfCod, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Servizio, ref isConnesso, true);
                    }

                    if (res)
                    {
                        ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Elaborazione ditta: " + par.DittaBfCod);

                        if (IsSpostaEmail && par.Passive_Mailbox.Trim() == "")
                        {
                            err = "Attenzione! Impossibile recuperare i dati Impronta Informatica per la ditta: " + par.DittaBfCod + System.Environment.NewLine + "Impostare i dati (Cartella Mailbox copia Notifiche) o selezionare un'altra ditta di Business File";
                            return false;
                        }

                        FE_Consolle_Notifiche_Passive_Collection CollNotifichePassive;
                        if (LeggiNotifichePassive(par.DittaBfCod, out CollNotifichePassive, out err))
                        {
                            // Besides the connection data, this pass fills in the SdI address, the
                            // transmitter code (country id followed by code), the non-delivery
                            // notice text and the recipient code. ElaboraRecord does not use
                            // these, but ScaricaNotifica does.
                            ClsImpInf oImpInf = new ClsImpInf
                            {
                                Indirizzo = par.Passive_ImapAddress.Trim(),
                                Porta = Convert.ToInt32(par.Passive_ImapPort),
                                Mailbox = par.Passive_Mailbox.Trim(),
                                MailboxArchivio = string.IsNullOrEmpty(par.Passive_MailboxArchivio) ? string.Empty : par.Passive_MailboxArchivio.Trim(),
                                UserName = par.Passive_UsernamePec.Trim(),
                                Password = par.Passive_PasswordPec.Trim(),
                                NomeXMLAllegatoCertificazione = par.Passive_NomeAllegatoCert.Trim(),
                                IndirizzoPecSdi = par.Passive_IndirizzoPecSdi.Trim(),
                                CodiceTrasmittente = par.Tramisttente_IdPaese.Trim() + par.Tramisttente_IdCodice.Trim(),
                                TestoPreavvisoNonConsegna = string.IsNullOrEmpty(par.Passive_PreavvisoIsNonConsegna) ? "" : par.Passive_PreavvisoIsNonConsegna.Trim(),
                                PassiveCodDest = par.Passive_CodDest.Trim(),
                            };

                            if (CollNotifichePassive.Count > 0)
                            {
                                if (!ElaboraRecord(oImpInf, null, CollNotifichePassive, worker, e, out err))
                                    errElab = err;
                            }
                            else
                                GestException("Non ci sono record da elaborare", ClsStrutture.enumTipoErrore.Informazione);

                        }
                    }
                }
            }
            if (string.IsNullOrEmpty(err))
                err = errElab;
            return string.IsNullOrEmpty(err);
        }

        /// <summary>
        /// Builds one parameter record per company that has an associated record and a parameter
        /// row. A null filter takes every company. A non-null filter keeps only the company whose
        /// code equals it, so an unknown code yields an empty list and true. A company whose
        /// parameters are missing is skipped, and its error text stays in err while the method
        /// still returns true.
        /// </summary>
        public bool LeggiParametriDitteImpInf(string filtroCodiceDitta, out List<ClsFE_Parametri> ListParametri, out string err)
        {
            err = string.Empty;
            ListParametri = new List<ClsFE_Parametri>();
            ClsDitte _clsDitte = new ClsDitte();
            ClsFE_Parametri par = new ClsFE_Parametri();
            // GetParametri replaces par with a fresh record on each lookup, so only the empty
            // placeholder created here is owned by this method. The finally block disposes it,
            // while the records in the list stay alive for the caller.
            ClsFE_Parametri parIniziale = par;
            try
            {
                ClsDitte.Ditte_Collection DitteCollection = _clsDitte.GetAllCollection();
                if (filtroCodiceDitta == null)
                {
                    foreach (ClsDitte d in DitteCollection)
                    {
                        using (ClsASImprontaInfAnagrafiDitte Ditta = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato(d.Codice))
                        {
                            // The && short-circuit skips the parameter lookup when the company has
                            // no associated record.
                            if (Ditta != null && GetParametri(Ditta.Codice, ref par, ref err))
                            {
                                par.DittaBfCod = d.Codice;
                                par.DittaBfDescr = d.Descrizione;
                                ListParametri.Add(par);
                            }
                        }
                    }
                }
                else
                {
                    foreach (ClsDitte d in DitteCollection)
                    {
                        if (d.Codice == filtroCodiceDitta)
                        {
                            using (ClsASImprontaInfAnagrafiDitte Ditta = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato(d.Codice))
                            {
                                if (Ditta != null && GetParametri(Ditta.Codice, ref par, ref err))
                                {
                                    par.DittaBfCod = d.Codice;
                                    par.DittaBfDescr = d.Descrizione;
                                    ListParametri.Add(par);
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception E)
            {
                err = "LeggiParametriDitteImpInf(). Errore: " + E.Message;
            }
            finally
            {
                parIniziale.Dispose(true);
                _clsDitte.Dispose(true);
            }
            return false;
        }

        /// <summary>
        /// Connection test: success means unlock, connect, login, mailbox select and archive-folder
        /// creation all worked. Only then does it disconnect.
        /// </summary>
        public bool VerificaCollegamentoImap(ClsImpInf oImpInf, out string err)
        {
            ImapWrapper imapWrapper = null;
            if (!InizializzaImap(oImpInf, ref imapWrapper, out err))
                return false;
            imapWrapper.Disconnect();
            return true;
        }

        /// <summary>
        /// Runs the archiving pass over every company without cancellation support.
        /// nessunRecordTrovato reports whether any row lacked a local record.
        /// </summary>
        public bool ElaboraArchiviazioneFePassive(out bool nessunRecordTrovato, out string err)
        {
            string codiceDitta = null;
            return ElaboraArchiviazioneFePassive(codiceDitta, null, null, out nessunRecordTrovato, out err);
        }
        /// <summary>
        /// For each company, reads the rows of LeggiNotificheBusiness and checks each one by
        /// invoice name and SdI id against the passive table. Every row without a match is
        /// downloaded through ScaricaNotifica. A lookup error returns false at once, while a
        /// download error is only logged. The finally block disconnects the last IMAP session and
        /// empties the notification working folder.
        /// </summary>
        public bool ElaboraArchiviazioneFePassive(string codiceDitta, BackgroundWorker worker, DoWorkEventArgs e, out bool nessunRecordTrovato, out string err)
        {
            err = null;
            nessunRecordTrovato = true;
            IsElaborazioneNotificheAttive = false;

            List<ClsFE_Parametri> ListParametriDitteImp;

            DataTable dtNotifiche = new DataTable();
            ClsImpInf oImpInf = new ClsImpInf();
            string errElab = null;
            ImapWrapper imapWrapper = null;

            bool res = true;
            bool isConnesso = false;

            try
            {
                if (LeggiParametriDitteImpInf(codiceDitta, out ListParametriDitteImp, out err))
                {
                    foreach (ClsFE_Parametri par in ListParametriDitteImp)
                    {
                        if (String.IsNullOrEmpty(codiceDitta))
                        {
                            res = ClsSecurity.ImpostaDatiLogin(SYSTEM_USER, "", par.DittaBfCod, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Servizio, ref isConnesso, true);
                        }

                        if (res)
                        {
                            ScriviLog("(" + DateTime.Now.ToString("HH:mm:ss") + ") Elaborazione ditta: " + par.DittaBfCod);

                            oImpInf = new ClsImpInf
                            {
                                Indirizzo = par.Passive_ImapAddress.Trim(),
                                Porta = Convert.ToInt32(par.Passive_ImapPort),
                                Mailbox = par.Passive_Mailbox.Trim(),
                                MailboxArchivio = string.IsNullOrEmpty(par.Passive_MailboxArchivio) ? string.Empty : par.Passive_MailboxArchivio.Trim(),
                                UserName = par.Passive_UsernamePec.Trim(),
                                Password = par.Passive_PasswordPec.Trim(),
                                NomeXMLAllegatoCertificazione = par.Passive_NomeAllegatoCert.Trim(),
                                IndirizzoPecSdi = par.Passive_IndirizzoPecSdi.Trim(),
                                CodiceTrasmittente = par.Tramisttente_IdPaese.Trim() + par.Tramisttente_IdCodice.Trim(),
                                TestoPreavvisoNonConsegna = string.IsNullOrEmpty(par.Passive_PreavvisoIsNonConsegna) ? "" : par.Passive_PreavvisoIsNonConsegna.Trim(),
                                PassiveCodDest = par.Passive_CodDest.Trim(),
                            };

                            // The short-circuit means no IMAP session is opened when the row read
                            // fails. Either error lands in errElab and the next company is tried.
                            if (LeggiNotificheBusiness(par.DittaBfCod, out dtNotifiche, out err) && InizializzaImap(oImpInf, ref imapWrapper, out err))
                            {
                                int i = 1;
                                foreach (DataRow drNotifica in dtNotifiche.Rows)
                                {
                                    if (worker != null)
                                    {
                                        if (worker.CancellationPending)
                                        {
                                            // Setting Cancel tells the BackgroundWorker that the
                                            // run was cancelled. The break ends only this
                                            // company's rows; later companies are still processed.
                                            e.Cancel = true;
                                            break;
                                        }
                                    }

                                    // Column values pass through ToString, so a DBNull becomes an
                                    // empty string rather than null.
                                    string NomeFattura = drNotifica["fnp_nome_fattura"].ToString();
                                    string IdSdi = drNotifica["fnp_idSdi"].ToString();
                                    string uIdNotifica = drNotifica["fnp_uIdNotifica"].ToString();

                                    UpdateLabel(string.Format("Stato: Elaborazione {0} di {1} in corso...", i++, dtNotifiche.Rows.Count));

                                    if (!CercaNotificaFePassiva(NomeFattura, IdSdi, out bool esiste, out err))
                                        return false;

                                    if (!esiste)
                                    {
                                        // Cleared by the first row that has no local record. It
                                        // stays true when every row already exists or the table is
                                        // empty.
                                        nessunRecordTrovato = false;
                                        if (!ScaricaNotifica(uIdNotifica, imapWrapper, oImpInf, out err))
                                        {
                                            ScriviLog("--> KO. La notifica con uIdNotifica:" + uIdNotifica + " ha generato un errore nello scarico. Err: " + err);
                                        }
                                    }
                                }
                            }
                            else
                                errElab = err;
                        }
                    }
                }
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            finally
            {
                if (imapWrapper != null)
                    imapWrapper.Disconnect();

                // Runs even after an early return or an exception, so parsed files never outlive
                // the call.
                GestoreFiles.ClsGestoreFiles.clearFolder(CARTELLA_LAVORO_NOTIFICHE);
                dtNotifiche.Dispose();
                oImpInf = null;
            }
            if (string.IsNullOrEmpty(err))
                err = errElab;
            return string.IsNullOrEmpty(err);
        }

        #endregion

        #region Funzioni Private

        /// <summary>
        /// Opens one IMAP session and runs ElaboraPec for each notification in whichever collection
        /// is non-null. The first ElaboraPec failure stops the remaining items and returns false.
        /// Cancellation breaks the loop, but the quota refresh and disconnect still follow. The
        /// wrapper is disposed in finally on every path.
        /// </summary>
        private bool ElaboraRecord(ClsImpInf oImpInf, FE_Consolle_Notifiche_Collection CollNotificheAttive, FE_Consolle_Notifiche_Passive_Collection CollNotifichePassive, BackgroundWorker worker, DoWorkEventArgs e, out string err)
        {
            err = null;
            ImapWrapper imapWrapper = null;
            try
            {
                if (!InizializzaImap(oImpInf, ref imapWrapper, out err))
                    return false;

                // Quota was read during login inside InizializzaImap, so this line shows the state
                // before any message is moved.
                if (MailBoxMax != 0 && MailBoxUsed != 0)
                {
                    ScriviLog("--> Quota Max: " + MailBoxMax + "Mb, Quota Usata: " + MailBoxUsed + "Mb, Quota Recuperata: " + MailBoxSaved + "Mb");
                }

                if (CollNotificheAttive != null && CollNotificheAttive.Count > 0)
                {
                    int i = 1;
                    foreach (FE_Consolle_Notifiche notifica in CollNotificheAttive)
                    {
                        if (worker != null)
                        {
                            if (worker.CancellationPending)
                            {
                                e.Cancel = true;
                                break;
                            }
                        }

                        UpdateLabel(string.Format("Stato: Elaborazione {0} di {1} in corso...", i++, CollNotificheAttive.Count));

                        if (!ElaboraPec(oImpInf, imapWrapper, notifica.NN_Id_Notifica, notifica.U_IdNotifica, notifica.NN_CodiceCategoria, notifica.NN_ChiaveRecordCategoria, out err))
                            return false;
                    }
                }

                if (CollNotifichePassive != null && CollNotifichePassive.Count > 0)
                {
                    int i = 1;
                    foreach (FE_Consolle_Notifiche_Passive notifica in CollNotifichePassive)
                    {
                        if (worker != null)
                        {
                            if (worker.CancellationPending)
                            {
                                e.Cancel = true;
                                break;
                            }
                        }

                        UpdateLabel(string.Format("Stato: Elaborazione {0} di {1} in corso...", i++, CollNotifichePassive.Count));

                        if (!ElaboraPec(oImpInf, imapWrapper, notifica.NN_Id_Notifica, notifica.U_IdNotifica, notifica.NN_CodiceCategoria, notifica.NN_ChiaveRecordCategoria, out err))
                            return false;
                    }
                }

                // Re-reads the quota after the moves so the second log line reflects the freed
                // space.
                GetQuotaMailbox(imapWrapper);
                if (MailBoxMax != 0 && MailBoxUsed != 0)
                {
                    ScriviLog("--> Quota Max: " + MailBoxMax + "Mb, Quota Usata: " + MailBoxUsed + "Mb, Quota Recuperata: " + MailBoxSaved + "Mb");
                }
                imapWrapper.Disconnect();
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            finally
            {
                if (imapWrapper != null)
                    imapWrapper.Dispose();
            }
            return false;
        }

        /// <summary>
        /// Fetches the IMAP copies and the archived copy of one notification and looks for a copy
        /// whose fields all match. The first full match goes into the message set, which is then
        /// moved when the flags ask for it, and the record is flagged. Mismatches and not-found
        /// cases are only logged and still return true. False is reserved for download, move,
        /// update or unexpected errors.
        /// </summary>
        private bool ElaboraPec(ClsImpInf oImpInf, ImapWrapper imapWrapper, int IdNotifica, string IdNotificaPec, int codiceCategoria, int chiaveRecordCategoria, out string err)
        {
            err = null;
            bool result = true;
            MessageSetWrapper MessageSet = new MessageSetWrapper(UtilityBF.PathChilkat());
            List<ClsEmail> ListaEmailFound = new List<ClsEmail>();

            try
            {
                // Every message whose body contains the notification id becomes a candidate, so
                // several copies of the same notification can be compared.
                if (!ScaricaPec(IdNotificaPec, imapWrapper, out List<ClsEmail> ListEmailOut, oImpInf.NomeXMLAllegatoCertificazione, out err))
                    return false;

                // Loads the archived .eml through the document store. A missing document still
                // returns true, with EmailObject left null, which the next checks catch.
                if (!ScaricaDocumento(codiceCategoria, chiaveRecordCategoria, out ClsEmail oEmailOut, oImpInf.NomeXMLAllegatoCertificazione, out err))
                    return false;

                // No candidates means nothing to compare. result becomes false, so nothing is
                // moved or flagged.
                if (ListEmailOut.Count == 0)
                {
                    ScriviLog("--> KO. L'email non è stata trovata nel server Imap. Verificare se è già stata elaborata o spostata in altre cartelle." + System.Environment.NewLine + "PEC scaricata:  U_IdNotifica: " + IdNotificaPec + System.Environment.NewLine + "PEC archiviata: CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria);
                    result = false;
                }
                else if (result && oEmailOut.EmailObject == null)
                {
                    ScriviLog("--> KO. L'email non è stata trovata in Business File. Controllare il percorso di Archiviazione nei parametri generali" + System.Environment.NewLine + "PEC scaricata:  U_IdNotifica: " + IdNotificaPec + System.Environment.NewLine + "PEC archiviata: CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria);
                    result = false;
                }
                else if (ListEmailOut.Count > 0)
                {                    
                    // Checks each candidate in turn. Each check runs only while result is still
                    // true, so the first differing field is the only one logged for that
                    // candidate.
                    foreach (var item in ListEmailOut)
                    {
                        // Reset for each candidate, so a mismatch on one copy does not count
                        // against the next.
                        result = true;
                        ScriviLog("----------------------------------------------------------------------------"
                            + System.Environment.NewLine
                            + "PEC scaricata: U_IdNotifica: " + IdNotificaPec + " Data: " + item.EmailObject.LocalDate.ToString("dd/MM/yyyy HH:mm:ss") + " Oggetto: " + item.EmailObject.Subject
                            + System.Environment.NewLine
                            + "PEC archiviata: CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria + " Data: " + oEmailOut.EmailObject.LocalDate.ToString("dd/MM/yyyy HH:mm:ss") + " Oggetto: " + oEmailOut.EmailObject.Subject
                            );
                        if (item != null && item.EmailObject != null)
                        {
                            if (item.EmailObject.Subject != oEmailOut.EmailObject.Subject)
                            {
                                ScriviLog("--> KO. Il valore Subject dei file non corrisponde");
                                result = false;
                            }

                            if (result && item.EmailObject.LocalDate != oEmailOut.EmailObject.LocalDate)
                            {
                                ScriviLog("--> KO. Il valore LocalDate dei file non corrisponde");
                                result = false;
                            }

                            if (result && item.EmailObject.NumAttachedMessages != oEmailOut.EmailObject.NumAttachedMessages)
                            {
                                ScriviLog("--> KO. Il valore NumAttachedMessages dei file non corrisponde");
                                result = false;
                            }

                            if (result && item.EmailObject.NumAttachments != oEmailOut.EmailObject.NumAttachments)
                            {
                                ScriviLog("--> KO. Il valore NumAttachments dei file non corrisponde");
                                result = false;
                            }

                            if (result && item.EmailObject.FromAddress != oEmailOut.EmailObject.FromAddress)
                            {
                                ScriviLog("-- > KO. Il valore FromAddress dei file non corrisponde");
                                result = false;
                            }

                            if (result && item.EmailObject.GetHeaderFieldMessageID != oEmailOut.EmailObject.GetHeaderFieldMessageID)
                            {
                                ScriviLog("--> KO. Il valore GetHeaderFieldMessageID dei file non corrisponde");
                                result = false;
                            }

                            if (result && oEmailOut.AllegatiObject.Count > 0)
                            {
                                // The set starts with the candidate's hashes. Add returns true
                                // only for archived hashes not already present, so duDiff counts
                                // archived hashes missing from the candidate. Example: candidate
                                // {a,b} with archived {a,b} gives 0 and a match; archived {a,c}
                                // gives 1 and a mismatch. Hashes present only on the candidate are
                                // ignored.
                                var tempKeys = new HashSet<string>(item.AllegatiObject.Select(x => x.Md5));
                                int duDiff = oEmailOut.AllegatiObject.Where(x => tempKeys.Add(x.Md5)).Count();

                                if (duDiff == 0)
                                {
                                    MessageSet.FromCompactString(item.UID);
                                    ListaEmailFound.Add(item);
                                    ScriviLog("--> OK. Il file scaricato coincide con quello archiviato");
                                    // Stops at the first matching copy, so at most one UID is
                                    // loaded into the set.
                                    break;
                                }
                                else
                                {
                                    ScriviLog("-- > KO. Il valore MD5 degli allegati non corrisponde");
                                    result = false;
                                }
                            }
                        }
                        else
                        {
                            ScriviLog("--> KO. Impossibile elaborare oggetto clsEmail della ListaEmailFound");
                            result = false;
                        }
                        if (!result)
                            ScriviLog("----------------------------------------------------------------------------" + System.Environment.NewLine);
                    }
                }

                // After the loop, result holds the outcome of the last candidate examined. It is
                // true only after a match, or when the archived copy has no hashed attachments and
                // every field check passed.
                if (result)
                {
                    if (IsSpostaEmail && MessageSet != null)
                    {
                        // The archive folder is a child of the working mailbox, joined with the
                        // server's hierarchy separator. InizializzaImap creates the same path if
                        // it is missing.
                        string mailboxArchivio = oImpInf.Mailbox.Trim() + imapWrapper.SeparatorChar + oImpInf.MailboxArchivio.Trim();

                        result = imapWrapper.MoveMessages(MessageSet, mailboxArchivio);
                        if (!result)
                        {
                            err = imapWrapper.LastErrorText;
                            return false;
                        }

                        ScriviLog("--> Spostata in " + mailboxArchivio);
                    }

                    if (IsEliminaEmail && MessageSet != null)
                    {
                        // The Trash path is built from fixed names under Inbox, not from the
                        // configured mailbox.
                        string mailboxCestino = "Inbox" + imapWrapper.SeparatorChar + "Trash";
                        result = imapWrapper.MoveMessages(MessageSet, mailboxCestino);
                        if (!result)
                        {
                            err = imapWrapper.LastErrorText;
                            return false;
                        }

                        ScriviLog("--> Spostata in " + mailboxCestino);
                    }

                    if (result)
                    {
                        // The record is flagged only when a move actually took place. With both
                        // flags off, a match is just logged.
                        if (IsSpostaEmail || IsEliminaEmail)
                        {
                            if (IsElaborazioneNotificheAttive)
                            {
                                using (ClsFE_Consolle_Notifiche notifica = ClsFE_Consolle_Notifiche.GetByPk(IdNotifica))
                                {
                                    notifica.SyncroPec = true;
                                    if (!notifica.Update(ref err))
                                        return false;
                                }
                            }
                            else
                            {
                                using (ClsFE_Consolle_Notifiche_Passive notifica = ClsFE_Consolle_Notifiche_Passive.GetByPk(IdNotifica))
                                {
                                    notifica.SyncroPec = true;
                                    if (!notifica.Update(ref err))
                                        return false;
                                }
                            }
                        }
                    }
                }

                ScriviLog("----------------------------------------------------------------------------" + System.Environment.NewLine);
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        /// <summary>
        /// Wraps the lookup of pending active notifications so an exception becomes an error string
        /// and false. On success, the out collection is the one returned by the lookup.
        /// </summary>
        private bool LeggiNotificheAttive(string codiceDitta, out FE_Consolle_Notifiche_Collection CollNotificheAttive, out string err)
        {
            err = null;
            CollNotificheAttive = new FE_Consolle_Notifiche_Collection();
            try
            {
                CollNotificheAttive = FE_Consolle_Notifiche.GetNotificheByCodiceDitta(codiceDitta);
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        /// <summary>
        /// Passive counterpart of LeggiNotificheAttive, with the same error handling.
        /// </summary>
        private bool LeggiNotifichePassive(string codiceDitta, out FE_Consolle_Notifiche_Passive_Collection CollNotifichePassive, out string err)
        {
            err = null;
            CollNotifichePassive = new FE_Consolle_Notifiche_Passive_Collection();
            try
            {
                CollNotifichePassive = FE_Consolle_Notifiche_Passive.GetBy___CodiceDitta(codiceDitta);
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        /// <summary>
        /// Converts the company code into the code used by the framework-wide AziendaBusiness
        /// through ClsBusDitte, then reads the notification rows for that pair. The table must
        /// expose the columns fnp_nome_fattura, fnp_idSdi and fnp_uIdNotifica.
        /// </summary>
        private bool LeggiNotificheBusiness(string codiceDitta, out DataTable DtNotifiche, out string err)
        {
            err = null;
            DtNotifiche = new DataTable();
            try
            {
                string azienda = ClsFramework.AziendaBusiness;
                string dittaBusiness = ClsBusDitte.GetByDittaBed(codiceDitta).DittaBusiness;

                DtNotifiche = FE_Consolle_Notifiche_Passive.LeggiNotifichePassiveBusiness(azienda, dittaBusiness);
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        /// <summary>
        /// isEsiste is true only for a non-null, non-empty result. A false return means the lookup
        /// threw, not that nothing was found.
        /// </summary>
        private bool CercaNotificaFePassiva(string nomeFattura, string idSdi, out bool isEsiste, out string err)
        {
            err = null;
            isEsiste = false;
            try
            {
                FE_Consolle_Notifiche_Passive_Collection oCol = FE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi(nomeFattura, idSdi);

                if (oCol != null && oCol.Count > 0)
                    isEsiste = true;
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }


        /// <summary>
        /// Fetches every message whose body contains the id and saves each one as an .eml. It adds
        /// the file size to MailBoxSaved and records the attachment hashes, IMAP UID, email object
        /// and MIME. The temporary file is then deleted. A message that fails to save is skipped
        /// without error.
        /// </summary>
        private bool ScaricaPec(string u_IdNotifica, ImapWrapper imap, out List<ClsEmail> ListEmailOut, string nomeXMLAllegatoCertificazione, out string err)
        {
            err = null;
            ListEmailOut = new List<ClsEmail>();
            EmailBundleWrapper BUNDLE = null;
            try
            {
                bool oBody = true;

                string TextToSearch = u_IdNotifica;
                // The id is placed between double quotes in an IMAP BODY search, so an id
                // containing a quote would change the search text.
                imap.SearchFetchBundle(string.Format("BODY \"{0}\"", TextToSearch), oBody, ref BUNDLE);

                if (BUNDLE != null)
                {
                    for (int i = 0; i < BUNDLE.MessageCount; i++)
                    {
                        EmailWrapper email = BUNDLE.GetEmail(i);

                        // The message id is passed through NomeFileLocale so characters invalid in
                        // file names cannot break the path. The timestamp separates files saved
                        // for different message ids.
                        string nomeFile = NomeFileLocale(string.Format("PEC_{0}_{1}.eml", email.GetHeaderFieldMessageID, DateTime.Now.ToString("yyyyMMdd-HHmmss")));
                        string fullFile = Path.Combine(CARTELLA_LAVORO, nomeFile);

                        if (email.SaveEml(fullFile))
                        {
                            using (System.IO.FileStream s = System.IO.File.OpenRead(fullFile))
                            {
                                // The byte length is divided by 1000024 and rounded to three
                                // decimals through the "n3" format before being added. For
                                // example, 500012 bytes adds 0.500.
                                MailBoxSaved += Convert.ToDecimal((Convert.ToDecimal(s.Length) / 1000024).ToString("n3"));

                                ClsEmail oEmailOut = new ClsEmail();
                                SetMd5Allegati(email, out oEmailOut, nomeXMLAllegatoCertificazione);

                                // The UID comes from the header the IMAP library adds on fetch.
                                // ElaboraPec later loads it into the message set for moving.
                                oEmailOut.UID = email.GetHeaderField("ckx-imap-uid");
                                oEmailOut.EmailObject = email;
                                oEmailOut.EmailMime = email.GetMime();

                                ListEmailOut.Add(oEmailOut);
                            }
                            CancellazioneFile(fullFile);
                        }
                    }
                }
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        /// <summary>
        /// Temporarily switches the global message mode to Box and clears the error list, so
        /// failures raised while loading the document are collected rather than shown. Collected
        /// errors are logged and re-raised as one fatal message. The finally block restores the
        /// previous mode and clears the list again, even if GestException changed the mode in
        /// between.
        /// </summary>
        private bool ScaricaDocumento(int codiceCategoria, int chiaveRecordCategoria, out ClsEmail emailOut, string nomeXMLAllegatoCertificazione, out string err)
        {
            err = string.Empty;
            emailOut = new ClsEmail();
            string msgKo = null;
            string msgKoHtml = null;
            Utility.ClsStrutture.enumMessaggeType printType = ClsGestioneMessaggi.TipoMessaggio;

            ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Box;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            try
            {
                using (ClsDocumento doc = ClsDocumento.GetDocumentoById(codiceCategoria, chiaveRecordCategoria, false))
                {
                    if (doc != null)
                    {
                        // The archived file name comes from the body field NomeFileOriginale with
                        // .eml appended. If that field is absent, Find returns null, and the
                        // resulting exception is caught and returned as err.
                        ValoriCorpoDocumento corpoOggetto = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));

                        string nomeFile = string.Format("{0}.eml", corpoOggetto.Valore);

                        string fullFile = Path.Combine(CARTELLA_LAVORO, nomeFile);

                        // If the download or the parse fails, emailOut keeps a null EmailObject
                        // and the method still returns true.
                        if (doc.DowloadFile(fullFile, false))
                        {
                            EmailWrapper _email = new EmailWrapper(UtilityBF.PathChilkat());

                            if (_email.LoadEml(fullFile))
                            {
                                SetMd5Allegati(_email, out emailOut, nomeXMLAllegatoCertificazione);
                                emailOut.UID = _email.GetHeaderField("ckx-imap-uid");
                                emailOut.EmailObject = _email;
                                emailOut.EmailMime = _email.GetMime();
                            }
                            CancellazioneFile(fullFile);
                        }
                    }

                    var listaMessaggiErrore = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (listaMessaggiErrore.Count > 0)
                    {
                        foreach (ClsErrore _err in listaMessaggiErrore)
                        {
                            msgKo += "--> KO. Errore nel recupero del documento da Business File. CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria + " Err:" + _err.Descrizione;
                            msgKoHtml += "Errore nel recupero del documento da Business File. CodiceCategoria: " + codiceCategoria + " ChiaveRecordCategoria: " + chiaveRecordCategoria + " Err:" + _err.Descrizione;
                        }
                        ScriviLog(msgKo);
                        GestException(msgKoHtml, ClsStrutture.enumTipoErrore.Fatale);
                    }
                }
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            finally
            {
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = printType;
            }
            return false;
        }

        /// <summary>
        /// Takes only the first message matching the id. It saves the attachment whose name matches
        /// the configured XML name, case-insensitively, and passes it to GestorePEC.AnalizzaMail.
        /// Only a notification parsed as SDI updates the passive table. A parse or update error is
        /// logged, and the method still returns true.
        /// </summary>
        private bool ScaricaNotifica(string u_IdNotifica, ImapWrapper imap, ClsImpInf improntaInformatica, out string err)
        {
            err = null;

            EmailBundleWrapper BUNDLE = null;
            ZipWrapper zip = new ZipWrapper(UtilityBF.PathChilkat());

            try
            {
                // Ensures the folder exists before AnalizzaMail writes into it; the call does
                // nothing when the folder is already there.
                Directory.CreateDirectory(CARTELLA_LAVORO_NOTIFICHE);
                bool oBody = true;
                string TextToSearch = u_IdNotifica;
                imap.SearchFetchBundle(string.Format("BODY \"{0}\"", TextToSearch), oBody, ref BUNDLE);

                if (BUNDLE != null && BUNDLE.MessageCount > 0)
                {
                    EmailWrapper email = BUNDLE.GetEmail(0);
                    for (int i = 0; i < email.NumAttachments; i++)
                    {
                        if (email.GetAttachmentFilename(i).ToLower() == improntaInformatica.NomeXMLAllegatoCertificazione.ToLower())
                        {
                            email.SaveAttachedFile(i, CARTELLA_LAVORO);

                            GestorePEC gesPec = new GestorePEC();
                            GestorePEC.TipoNotifica tipoNotifica = GestorePEC.TipoNotifica.NESSUNO;
                            DatiNotifiche notifiche = new DatiNotifiche();
                            string fullPathXml = Path.Combine(CARTELLA_LAVORO, improntaInformatica.NomeXMLAllegatoCertificazione);

                            // The domain is the substring from the '@' to the end, with the '@'
                            // included. An address without '@' gives -1 and Substring throws,
                            // which the catch turns into err.
                            int pos = improntaInformatica.IndirizzoPecSdi.IndexOf('@');
                            string nomeDominio = improntaInformatica.IndirizzoPecSdi.Substring(pos, improntaInformatica.IndirizzoPecSdi.Length - pos);

                            object oNotifica = null;
                            if (!gesPec.AnalizzaMail(false, fullPathXml, nomeDominio, improntaInformatica.CodiceTrasmittente + "_" + improntaInformatica.NomeXMLAllegatoCertificazione, "", email, zip, CARTELLA_LAVORO, CARTELLA_LAVORO_NOTIFICHE, improntaInformatica.TestoPreavvisoNonConsegna, IsCodUffPa(improntaInformatica.PassiveCodDest), ref tipoNotifica, ref oNotifica, ref err))
                            {
                                ScriviLog("--> KO. Errore nel recupero dei dati dalla e-mail scaricata con notifica uIdNotifica: " + u_IdNotifica + " da server Imap. Err: " + err);
                            }
                            else
                            {
                                // A notification parsed as PEC is kept only in the local list; the
                                // check below sends it to the log branch, so nothing is written
                                // for it.
                                if (tipoNotifica == GestorePEC.TipoNotifica.PEC)
                                    notifiche.notifichePec.Add((DatiNotificaPec)oNotifica);
                                if (tipoNotifica == GestorePEC.TipoNotifica.SDI)
                                    notifiche.notificheSdi.Add((DatiNotificheSdi)oNotifica);

                                if (notifiche.notificheSdi.Count == 0)
                                {
                                    ScriviLog("--> La notifica uIdNotifica: " + u_IdNotifica + " non è di tipo SDI, nessun aggiornamento in Business File");
                                }
                                else if (!ClsFE_Consolle_Notifiche_Passive.AggiornaNotifica(notifiche.notificheSdi[0], ref err))
                                {
                                    ScriviLog("--> KO. Aggiornamento della notifica uIdNotifica: " + u_IdNotifica + " in Business File ha generato un errore in fase di archiviazione. Err: " + err);
                                }
                                else
                                {
                                    ScriviLog("--> OK. Aggiornamento della notifica uIdNotifica: " + u_IdNotifica + " completata con successo");
                                }
                                // The XML is deleted only after a successful parse. On a failed
                                // parse the file stays until a later save overwrites it.
                                CancellazioneFile(fullPathXml);
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        /// <summary>
        /// True only for a non-empty code of exactly six characters. For example "ABC123" gives
        /// true, while a seven-character code or null gives false.
        /// </summary>
        public static bool IsCodUffPa(string coddest)
        {
            if (!string.IsNullOrEmpty(coddest) && coddest.Length == 6)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Replaces par with the looked-up record. When no row exists, it sets err to the
        /// unconfigured-company message for that code and returns false, leaving par null.
        /// </summary>
        private bool GetParametri(string dittaImprontaInf, ref ClsFE_Parametri par, ref string err)
        {
            par = ClsFE_Parametri.GetByPk(dittaImprontaInf);
            if (par == null)
            {
                err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DittaNonConfigurata, new string[] { dittaImprontaInf });
                return false;
            }
            return true;
        }

        /// <summary>
        /// Reads the quota only when the capability call succeeds. Both counters are reset before
        /// the parse, so a failed or malformed reply leaves them at 0 and suppresses the quota log
        /// lines. The server values are integer-divided by 1024; for example, a max of 2097152 is
        /// stored as 2048.
        /// </summary>
        private void GetQuotaMailbox(ImapWrapper imapWrapper)
        {
            string code = imapWrapper.Capability();
            if (imapWrapper.LastMethodSuccess && imapWrapper.HasCapability(code))
            {
                MailBoxMax = 0;
                MailBoxUsed = 0;
                string _MailBoxMax = imapWrapper.GetQuota("");
                if (imapWrapper.LastMethodSuccess)
                {
                    try
                    {
                        JObject _jsonQuotaObject = JObject.Parse(_MailBoxMax);
                        if (_jsonQuotaObject != null)
                        {
                            MailBoxMax = string.IsNullOrEmpty(_jsonQuotaObject["QUOTA"]["max"].ToString()) == false ? Convert.ToInt64(_jsonQuotaObject["QUOTA"]["max"].ToString()) / 1024 : 0;
                            MailBoxUsed = string.IsNullOrEmpty(_jsonQuotaObject["QUOTA"]["used"].ToString()) == false ? Convert.ToInt64(_jsonQuotaObject["QUOTA"]["used"].ToString()) / 1024 : 0;
                        }
                    }
                    catch
                    { }
                }
            }

        }

        /// <summary>
        /// Builds the hash list used by ElaboraPec. It hashes the top-level attachment whose name
        /// matches the configured XML name, case-insensitively, then every attachment of every
        /// attached message. Each entry holds the subject and a lowercase 32-character hexadecimal
        /// MD5 digest. Files are saved to the work folder and deleted after hashing. The method
        /// always returns true.
        /// </summary>
        private bool SetMd5Allegati(EmailWrapper email, out ClsEmail emailOut, string nomeXMLAllegatoCertificazione)
        {
            emailOut = new ClsEmail();
            emailOut.AllegatiObject = new List<ClsAllegati>();
            for (int i = 0; i < email.NumAttachments; i++)
            {
                string attFileName = email.GetAttachmentFilename(i).ToLower();
                if (attFileName == nomeXMLAllegatoCertificazione.ToLower())
                {
                    email.SaveAttachedFile(i, CARTELLA_LAVORO);
                    // The path uses the lowercased name. It resolves to the saved file only on a
                    // file system that ignores case, or when the name is already lowercase.
                    string fullFile = Path.Combine(CARTELLA_LAVORO, attFileName);
                    using (var md5 = MD5.Create())
                    {
                        using (var fs = File.OpenRead(fullFile))
                        {
                            var hash = md5.ComputeHash(fs);
                            string stampDaBf = BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant();
                            emailOut.AllegatiObject.Add(new ClsAllegati()
                            {
                                Oggetto = email.Subject,
                                Md5 = stampDaBf
                            });
                        }
                    }
                    CancellazioneFile(fullFile);
                }
            }


            if (email.NumAttachedMessages > 0)
            {
                int num = email.NumAttachedMessages;
                for (int i = 0; i < num; i++)
                {
                    EmailWrapper att = email.GetAttachedMessage(i);
                    for (int j = 0; j < att.NumAttachments; j++)
                    {
                        // Every attachment of an attached message is renamed to that message's
                        // sanitized id before saving. This gives a predictable path to reopen, and
                        // each file is deleted before the next one is saved under the same name.
                        string nomeFile = NomeFileLocale(att.GetHeaderFieldMessageID);
                        if (att.SetAttachmentFilename(j, nomeFile))
                        {
                            att.SaveAttachedFile(j, CARTELLA_LAVORO);
                        }

                        string fullFile = Path.Combine(CARTELLA_LAVORO, nomeFile);
                        using (var md5 = MD5.Create())
                        {
                            using (var fs = File.OpenRead(fullFile))
                            {
                                var hash = md5.ComputeHash(fs);
                                string stampDaBf = BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant();
                                emailOut.AllegatiObject.Add(new ClsAllegati()
                                {
                                    Oggetto = att.Subject,
                                    Md5 = stampDaBf
                                });
                            }
                        }
                        CancellazioneFile(fullFile);
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Connection sequence, in order: unlock, set SSL and port, connect, log in, read the
        /// quota, and select the main mailbox. It then creates the archive subfolder if selecting
        /// it fails, reselects the main mailbox so searches run there, and finally enables peek
        /// mode. The first failing step returns false with the library's last error text.
        /// </summary>
        private bool InizializzaImap(ClsImpInf oImpInf, ref ImapWrapper imapWrapper, out string err)
        {
            err = null;
            try
            {
                imapWrapper = new ImapWrapper(UtilityBF.PathChilkat());
                if (!imapWrapper.UnlockComponent())
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }

                imapWrapper.Ssl = true;
                imapWrapper.Port = Convert.ToInt32(oImpInf.Porta);
                if (!imapWrapper.Connect(oImpInf.Indirizzo))
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }

                if (!imapWrapper.Login(oImpInf.UserName, oImpInf.Password))
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }

                GetQuotaMailbox(imapWrapper);

                if (!imapWrapper.SelectMailbox(oImpInf.Mailbox.Trim()))
                {
                    err = imapWrapper.LastErrorText;
                    return false;
                }

                if (!string.IsNullOrEmpty(oImpInf.MailboxArchivio))
                {
                    string mailboxArchivio = oImpInf.Mailbox.Trim() + imapWrapper.SeparatorChar + oImpInf.MailboxArchivio.Trim();
                    if (!imapWrapper.SelectMailbox(mailboxArchivio))
                    {
                        if (!imapWrapper.CreateMailbox(mailboxArchivio))
                        {
                            err = imapWrapper.LastErrorText;
                            return false;
                        }
                    }
                    // Without this reselect, later searches would run in the archive subfolder
                    // instead of the main mailbox.
                    imapWrapper.SelectMailbox(oImpInf.Mailbox.Trim());
                }

                imapWrapper.PeekMode = true;
                return true;
            }
            catch (Exception E)
            {
                err = E.ToString();
            }
            return false;
        }

        public bool ScriviLog(string testo)
        {
            return ScriviLog(testo, out string err);
        }
        /// <summary>
        /// Appends one line per call to a per-day file: date and time, a tab, the text, then a
        /// newline. The text is also echoed to the console.
        /// </summary>
        public bool ScriviLog(string testo, out string err)
        {
            err = null;
            // Day, month and year are not zero-padded, so the 5th of the 3rd month yields a name
            // ending in 5_3_ followed by the year.
            string nomeFile = "VELTADEX_SyncPec_" + DateTime.Now.Day.ToString() + "_" + DateTime.Now.Month.ToString() + "_" + DateTime.Now.Year.ToString();
            // The format string "00.##" pads minutes and seconds to two digits; for example, 7
            // becomes "07".
            string data = DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString()
                + " " + DateTime.Now.Hour.ToString() + ":" + DateTime.Now.Minute.ToString("00.##") + ":" + DateTime.Now.Second.ToString("00.##");

            string path = this.CARTELLA_LOG;
            data = data + "\t" + testo + Environment.NewLine;
            Console.WriteLine(testo);
            if (ClsGestoreFiles.ScriviFile(path, nomeFile + ".txt", data, false, false, ref err) == true)
                return false;

            return true;
        }

        /// <summary>
        /// Replaces each character that the platform disallows in file names with '_'. A name made
        /// only of dots and spaces becomes "_", so it cannot resolve to the current or parent
        /// folder. For example, "a/b" becomes "a_b" and ".." becomes "_". Null or empty input is
        /// returned unchanged.
        /// </summary>
        private static string NomeFileLocale(string nome)
        {
            if (string.IsNullOrEmpty(nome))
                return nome;
            foreach (char c in Path.GetInvalidFileNameChars())
                nome = nome.Replace(c, '_');
            if (nome.Trim('.', ' ').Length == 0)
                nome = "_";
            return nome;
        }

        /// <summary>
        /// Best-effort cleanup: any error while deleting is ignored so it cannot abort the
        /// processing loop.
        /// </summary>
        private void CancellazioneFile(string file)
        {
            try
            {
                File.Delete(file);
            }
            catch { }
        }

        /// <summary>
        /// Leaves the global message mode set to WinForm with display enabled after the error is
        /// raised. ScaricaDocumento restores its own saved mode afterwards.
        /// </summary>
        private void GestException(string messaggio, ClsStrutture.enumTipoErrore enumTipoErrore)
        {
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.WinForm;
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            ClsGestioneMessaggi.GeneraErrore(this, "", messaggio, enumTipoErrore);
        }

        #endregion

    }
}
