/*
 * Static helpers shared by the Business File programs. One locates an assembly next to the running
 * one. One turns an object's key-field list plus a data row into SQL-style filter or field-list
 * text. One sends mail through the SMTP settings read from ClsParametri, and one appends a
 * tab-separated line to a daily log file. InvioEmail and LogOutlook catch their exceptions and
 * report them through ClsGestioneMessaggi.GeneraErrore, naming senderStatico and a
 * "UtilityBF.Method" caller; InvioEmail also reports missing SMTP settings and returns false.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Funzioni di servizio comuni ai programmi di Business File
    /// </summary>
    public static class UtilityBF
    {
        /// <summary>
        /// Sender passed to every error report raised here; it stays null unless a caller assigns
        /// it.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Combined by Cls_Base.GetChiamante into caller names such as "UtilityBF.InvioEmail".
        /// </summary>
        private const string NomeClasse = "UtilityBF";

        /// <summary>
        /// Separatore degli elementi restituiti da get_ListFildsOggettiBus
        /// </summary>
        public enum TypeSep { ComaQuote, OnlyComa }

        /// <summary>
        /// Forma degli elementi restituiti da get_ListFildsOggettiBus:
        /// Where = "campo = 'valore' AND ...", NoSign = "campo IS NOT NULL AND ...", BlackList = elenco dei campi
        /// </summary>
        public enum TypeOperat { Where, NoSign, BlackList }

        /// <summary>
        /// Percorso dell'assembly Chilkat (accanto agli assembly dell'applicazione)
        /// </summary>
        public static string PathChilkat()
        {
            // Resolves to the folder of the executing assembly, not the working directory, so it
            // follows wherever the application is deployed.
            return Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "ChilkatDotNet2.dll");
        }

        /// <summary>
        /// Costruisce dai campi chiave dell'oggetto (CampiSalvataggioDoc) e dai valori della riga un filtro o un elenco di campi
        /// </summary>
        public static string get_ListFildsOggettiBus(ClsBusOggetti oggetto, TypeSep separatore, TypeOperat operatore, DataRow riga, string aziendaBusiness, params string[] campiEsclusi)
        {
            // The field list is split on commas, trimmed and emptied of blanks, then fields named
            // in campiEsclusi are dropped ignoring case. Example: "Codice, Anno,,AziendaBusiness"
            // with campiEsclusi {"anno"} leaves Codice and AziendaBusiness. A null or empty list
            // yields an empty result string.
            List<string> campi = (oggetto.CampiSalvataggioDoc ?? "").Split(',').Select(x => x.Trim()).Where(x => x.Length > 0)
                                 .Where(x => !campiEsclusi.Any(e => string.Equals(e, x, StringComparison.OrdinalIgnoreCase))).ToList();
            List<string> elementi = new List<string>();
            foreach (string campo in campi)
            {
                switch (operatore)
                {
                    case TypeOperat.Where:
                        // The value comes from the row when it has a matching column. Otherwise
                        // only a field named AziendaBusiness (any case) gets a value, from the
                        // aziendaBusiness parameter, and every other field is null.
                        object valore = riga != null && riga.Table.Columns.Contains(campo) ? riga[campo] :
                                        (string.Equals(campo, "AziendaBusiness", StringComparison.OrdinalIgnoreCase) ? aziendaBusiness : null);
                        // Null or DBNull becomes "IS NULL". ComaQuote quotes the value and doubles
                        // single quotes, so A'1 gives "Codice = 'A''1'". OnlyComa writes the value
                        // unquoted and unescaped. The separator affects only the Where form.
                        if (valore == null || valore == DBNull.Value)
                            elementi.Add(campo + " IS NULL");
                        else if (separatore == TypeSep.ComaQuote)
                            elementi.Add(campo + " = '" + Convert.ToString(valore).Replace("'", "''") + "'");
                        else
                            elementi.Add(campo + " = " + Convert.ToString(valore));
                        break;
                    case TypeOperat.NoSign:
                        elementi.Add(campo + " IS NOT NULL");
                        break;
                    default:
                        elementi.Add(campo);
                        break;
                }
            }
            // Where and NoSign are joined with AND, BlackList with a comma. Example: "Codice =
            // 'A''1' AND AziendaBusiness = 'X'", or "Codice, AziendaBusiness" for BlackList.
            return string.Join(operatore == TypeOperat.BlackList ? ", " : " AND ", elementi);
        }

        /// <summary>
        /// Invia una e-mail con gli allegati tramite il server SMTP dei parametri
        /// </summary>
        public static bool InvioEmail(string indirizziEmail, List<string> fileDaAllegare, string oggetto, string testo)
        {
            // Built before the try so the catch block can report under the same caller name.
            string chiamante = Cls_Base.GetChiamante(NomeClasse, "InvioEmail");
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();
                // A missing parameters record or SMTP host and a missing sender address each raise
                // their own error code and return false before any connection is made.
                if (parametri == null || string.IsNullOrEmpty(parametri.SmtpHost))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.ErrSmtpHostNonValorizzato, ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }
                if (string.IsNullOrEmpty(parametri.SmtpEmailFrom))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.ErrSmtpEmailFromNonValorizzato, ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }

                using (System.Net.Mail.SmtpClient smtpClient = new System.Net.Mail.SmtpClient(parametri.SmtpHost))
                using (System.Net.Mail.MailMessage oggettoEMail = new System.Net.Mail.MailMessage())
                {
                    // With a username the client logs in with that username and password over SSL;
                    // without one it uses default credentials and no SSL.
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
                    // The port is set only when the text parses as an integer; otherwise the
                    // client keeps its default port.
                    int intPort = 0;
                    if (!String.IsNullOrEmpty(parametri.SmtpPorta) && int.TryParse(parametri.SmtpPorta, out intPort))
                        smtpClient.Port = intPort;

                    // MailAddressCollection.Add accepts a comma-separated list, so indirizziEmail
                    // may hold several recipients. A malformed address throws and ends up in the
                    // catch.
                    oggettoEMail.To.Add(indirizziEmail);
                    oggettoEMail.Subject = oggetto;
                    oggettoEMail.Body = testo;
                    oggettoEMail.From = new System.Net.Mail.MailAddress(parametri.SmtpEmailFrom);
                    if (fileDaAllegare != null)
                    {
                        foreach (string file in fileDaAllegare)
                        {
                            // Paths that do not exist are skipped without any report, so the mail
                            // is sent with the remaining attachments.
                            if (File.Exists(file)) oggettoEMail.Attachments.Add(new System.Net.Mail.Attachment(file));
                        }
                    }
                    // Any send failure lands in the catch. The using blocks dispose the message
                    // and client in every case.
                    smtpClient.Send(oggettoEMail);
                }
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text is attached to the ErrSendEmail report, and the caller
                // sees only false.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.ErrSendEmail, ClsStrutture.enumTipoErrore.Errore, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Registra nel log di Outlook (cartella Log dell'applicazione) un messaggio elaborato
        /// </summary>
        public static void LogOutlook(string idMessaggio, string login, string codiceDitta, DateTime dataMessaggio, string pathCartella,
                                      string contenuto, string tipoTemplate, string pathFile, string mittente, bool elaborazione = false)
        {
            try
            {
                // CreateDirectory does nothing when the Log folder already exists, so every call
                // may run it.
                string cartellaLog = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "Log");
                Directory.CreateDirectory(cartellaLog);
                // One line per message with eleven tab-separated columns. It starts with the write
                // time and ends with "S" or "N" for elaborazione, and both dates use the same
                // yyyy-MM-dd HH:mm:ss format.
                string riga = string.Join("\t", new string[] { DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), idMessaggio, login, codiceDitta,
                                          dataMessaggio.ToString("yyyy-MM-dd HH:mm:ss"), pathCartella, contenuto, tipoTemplate, pathFile, mittente,
                                          elaborazione ? "S" : "N" });
                // One file per day, named from the current date as yyyyMMdd; each call appends and
                // creates the file if needed.
                File.AppendAllText(Path.Combine(cartellaLog, "LogOutlook_" + DateTime.Now.ToString("yyyyMMdd") + ".txt"), riga + Environment.NewLine);
            }
            catch (Exception ex)
            {
                // Logging failures are reported as errors but never thrown, so the caller's
                // message processing continues.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Cls_Base.GetChiamante(NomeClasse, "LogOutlook"), ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }
    }
}
