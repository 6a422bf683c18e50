/*
 * Decides which configured notification e-mails a document should trigger and sends them over
 * SMTP. chekInvioEmail checks the document's field values against the category's rules from
 * ClsCampiNotifiche. For documents with a non-zero id it also compares against the stored version,
 * and it collects each firing rule as a Notifiche object. InvioEmail takes such a list and sends
 * one message per entry, using the server settings from ClsParametri. Errors are reported through
 * ClsGestioneMessaggi against senderStatico and turned into boolean results.
 */
using System;
using System.Collections.Generic;
using System.Net;
using Utility;

// ReSharper disable once CheckNamespace
namespace GestoreFramework
{
    /// <summary>
    /// Carrier for one outgoing message: subject, body and recipients copied from a rule.
    /// </summary>
    public class Notifiche
    {

        public string TestoOggetto { get; set; }
        public string TestoEmail { get; set; }

        public string indirizziEmail { get; set; }


    }

    public class ClsNotifiche:Cls_Base
    {
        /// <summary>
        /// Sender used for every error report in this class, since both methods are static.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsNotifiche";

        public ClsNotifiche() { }

        public ClsNotifiche(object sender) : base(sender) { }

        #region  Controlli e invio e.mail 

        /// <summary>
        /// Controlla e prepara per l'invio le notifiche di invio e.mail
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="Notifiche"></param>
        /// <returns></returns>
        public static bool chekInvioEmail(ClsDocumento doc, out List<Notifiche> Notifiche)
        {
            const string metodo = "chekInvioEmail";
            string chiamante = GetChiamante(NomeClasse, metodo);
            // The out list is created before the try, so callers always get a non-null list. That
            // list may be partly filled if an exception is caught midway.
            Notifiche = new List<Notifiche>();
            // Becomes true once at least one notification is queued. The catch returns it
            // unchanged.
            bool mandaEmail = false;
            try
            {
                ClsCampiNotifiche_Collection Notifichedoc;

                // doc.IdCategoria must have a value. Otherwise .Value throws, and the error is
                // caught and reported.
                Notifichedoc = ClsCampiNotifiche.GetByCodiceCategoria(doc.IdCategoria.Value);
                // A document whose IdDocumento is 0 gets the category's field -1 rule, when one
                // exists, whatever its field values are. A null IdDocumento does not match here.
                if (doc.IdDocumento == 0)
                {
                    var unaNotifica = ClsCampiNotifiche.GetByCodiceCategoriaNumCampo(doc.IdCategoria.Value, -1);
                    if (unaNotifica != null)
                    {
                        Notifiche objNotifica = new Notifiche();
                        objNotifica.TestoOggetto = unaNotifica.TestoOggetto;
                        objNotifica.TestoEmail = unaNotifica.TestoEmail;
                        objNotifica.indirizziEmail = unaNotifica.indirizziEmail;
                        Notifiche.Add(objNotifica);
                        mandaEmail = true;
                    }
                }
                // With no field rules, the method stops here and keeps any field -1 notification
                // already queued.
                if (Notifichedoc == null)
                    return mandaEmail;
                if (Notifichedoc.Count == 0)
                    return mandaEmail;
                ClsDocumento pastdoc;
                // The stored version is loaded once, before the loop. It is consulted only for
                // documents with a non-zero id.
                pastdoc = ClsDocumento.GetDocumentoById(doc.IdCategoria.Value, doc.IdDocumento.Value, false);

                foreach (var itemnot in Notifichedoc)
                {
                    
                    // Takes the first document field whose NumCampo equals the rule's. Rules with
                    // no matching field are skipped.
                    ValoriCorpoDocumento corpoTrovato = doc.ValoriCorpo.Find(delegate (ValoriCorpoDocumento x)
                         {
                             return x.CorpoCat.NumCampo == itemnot.NumCampo;
                         });
                    if (corpoTrovato != null)
                    {
                        bool daMandare = false;

                        // For types A, N and V, the current value must equal ValoreCampo exactly,
                        // compared as an ordinal, case-sensitive string.
                        if (corpoTrovato.CorpoCat.Tipo.Equals("A")
                            || corpoTrovato.CorpoCat.Tipo.Equals("N")
                             || corpoTrovato.CorpoCat.Tipo.Equals("V")
                            )
                        {
                            if (corpoTrovato.Valore == itemnot.ValoreCampo)
                            {
                                daMandare = true;
                            }
                        }

                        // For type D, the value is parsed with the current culture and its short
                        // date string is compared with ValoreCampo. The rule therefore needs the
                        // date written in that culture's short format. Values that don't parse
                        // never fire.
                        if (corpoTrovato.CorpoCat.Tipo.Equals("D"))
                        {
                            DateTime dataAdesso;
                            dataAdesso = new DateTime();
                            if (DateTime.TryParse(corpoTrovato.Valore, out dataAdesso))
                            {
                                if (dataAdesso.ToShortDateString() == itemnot.ValoreCampo)
                                {
                                    daMandare = true;
                                }
                            }

                        }



                        if (daMandare)
                        {
                            // For a non-zero id, a rule fires only on change. If the stored field
                            // holds the same value, nothing is queued, so saving again unchanged
                            // sends nothing. A field missing from the stored version does not
                            // block the notification.
                            if (doc.IdDocumento != 0)
                            {

                                var corpoTrovatoLokk = pastdoc.ValoriCorpo.Find(delegate (ValoriCorpoDocumento x)
                                {
                                    return x.CorpoCat.NumCampo == itemnot.NumCampo;
                                });
                                if (corpoTrovatoLokk != null && corpoTrovatoLokk.Valore == corpoTrovato.Valore)
                                {
                                    daMandare = false;
                                }
                            }
                            if (daMandare)
                            {
                                Notifiche objNotifica = new Notifiche();
                                objNotifica.TestoOggetto = itemnot.TestoOggetto;
                                objNotifica.TestoEmail = itemnot.TestoEmail;
                                objNotifica.indirizziEmail = itemnot.indirizziEmail;
                                Notifiche.Add(objNotifica);
                                mandaEmail = true;
                            }
                        }
                    }
                }
                return mandaEmail;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString());
                return mandaEmail;
            }
        }

        /// <summary>
        /// Returns true for a null or empty list without contacting any server. Returns false if
        /// the host or sender address is missing. Otherwise returns true only when every message
        /// was sent without an exception.
        /// </summary>
        public static bool InvioEmail(List<Notifiche> ElencoNotifiche)
        {
            const string metodo = "InvioEmail";
            string chiamante = GetChiamante(NomeClasse, metodo);
            bool successo = false;
            try
            {
                if (ElencoNotifiche == null)
                    return true;
                if (ElencoNotifiche.Count == 0)
                    return true;

                //preparo SMTP Client
                ClsParametri parametri = ClsParametri.GetRecordParametri();

                // Host and sender address are both required. Each missing one is reported with its
                // own error code, before any client is built.
                if (string.IsNullOrEmpty(parametri.SmtpHost))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.ErrSmtpHostNonValorizzato, ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }

                if (string.IsNullOrEmpty(parametri.SmtpEmailFrom))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.ErrSmtpEmailFromNonValorizzato, ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }

                System.Net.Mail.SmtpClient smtpClient = new System.Net.Mail.SmtpClient(parametri.SmtpHost);

                // A configured username switches to explicit credentials with EnableSsl on.
                // Without one, the client uses the default credentials with EnableSsl off.
                if (!String.IsNullOrEmpty(parametri.SmtpUsername))
                {
                    smtpClient.Credentials = new NetworkCredential(parametri.SmtpUsername, parametri.SmtpPassword);
                    smtpClient.EnableSsl = true;
                }
                else
                {
                    smtpClient.UseDefaultCredentials = true;
                    smtpClient.EnableSsl = false;
                }

                // The port is applied only when the stored text parses as an integer. Otherwise
                // SmtpClient keeps its default port.
                if (!String.IsNullOrEmpty(parametri.SmtpPorta))
                {
                    int intPort = 0;

                    if (int.TryParse(parametri.SmtpPorta, out intPort))
                        smtpClient.Port = intPort;
                }




                // Failures for individual messages are collected here instead of aborting, so one
                // bad recipient does not stop the rest of the list.
                string erroriInvio = String.Empty;
                foreach (var notifica in ElencoNotifiche)
                {
                    System.Net.Mail.MailMessage oggettoEMail = new System.Net.Mail.MailMessage();
                    try
                    {
                        oggettoEMail = new System.Net.Mail.MailMessage();

                        // MailAddressCollection.Add splits comma-separated addresses and throws on
                        // malformed or empty input. That exception is caught for this message
                        // only.
                        oggettoEMail.To.Add(notifica.indirizziEmail);
                        oggettoEMail.Subject = notifica.TestoOggetto;
                        oggettoEMail.Body = notifica.TestoEmail;

                        oggettoEMail.From = new System.Net.Mail.MailAddress(parametri.SmtpEmailFrom);
                        smtpClient.Send(oggettoEMail);

                    }
                    catch (Exception ex)
                    {
                        erroriInvio += ex.ToString() + System.Environment.NewLine;
                    }

                }
                // Any collected failure text leads to one ErrSendEmail report containing all of
                // the texts and a false result, even if other messages did go out.
                if (!String.IsNullOrEmpty(erroriInvio))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.ErrSendEmail, ClsStrutture.enumTipoErrore.Errore, erroriInvio);
                    successo = false;
                }
                else
                {
                    successo = true;
                }
                return successo;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString());
                return false;
            }

        }
        #endregion

    }
}
