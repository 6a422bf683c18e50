using System;
using System.Collections.Generic;
using System.Text;
using System.Net.Mail;
using System.Threading;
using System.IO;
using System.Xml;
using ChilkatWrapper;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Reflection;
using System.Security.Cryptography;
using System.Globalization;
using ZalvoLia.Notifiche;

namespace ZalvoLia
{
    public class GestorePEC
    {
        /// <summary>
        /// Path dell'assembly di Chilkat
        /// </summary>
        public string PathChilkatAssembly
        {
            get
            {
                return _pathChilkatAssembly;
            }
            set
            {
                _pathChilkatAssembly = value;
            }
        }
        string _pathChilkatAssembly = string.Empty;

        #region costanti private

        //Chiave di sblocco delle librerie Chilkat per la gestione dei file zip
        private const string KeyChilkatDotNet4_Zip = "<CHILKAT_ZIP_UNLOCK_KEY>";

        //Chiave di sblocco delle librerie Chilkat per la lettura della mail PEC
        private const string KeyChilkatDotNet4_Imap = "<CHILKAT_IMAP_UNLOCK_KEY>";

        //Chiave di sblocco delle librerie Chilkat per l'invio delle mail PEC
        private const string KeyChilkatDotNet4_Email = "<CHILKAT_EMAIL_UNLOCK_KEY>";

        //Valore in stringa che viene utilizzato per individuare se una mail inviata a SDI sia una mail effettivamente spedita da Fattel
        private const string INTESTAZIONE_UID_FATTEL = "VELTADEX_FEL_";

        private const int UPPER_VALUE_RANDOM = 999999;

        private const int UPPER_VALUE_RANDOM_MSGID_COMMIT = 99999999;

        #endregion

        public enum TipoEsitoFatturaPassiva
        {
            ACCETTATA,
            RIFIUTATA
        }

        public enum TipoNotifica
        {
            NESSUNO,
            PEC,
            SDI
        }

        public enum enumProtServerSmtp
        {
            SSL,
            START_TLS,
            /// <summary>Plain SMTP, neither SSL nor STARTTLS (named so by the plug-ins' passive e-invoice console).</summary>
            smtpNoSecure
        }

        /// <summary>
        /// Invia una mail PEC verso il SDI per la trasmissione di una fattura
        /// </summary>
        /// <param name="pathFileDaInviare">Path completo del file fattura</param>
        /// <param name="indirizzoPecSdi">Indirizzo pec del SDI</param>
        /// <param name="userNamePec">Nome utente dell'indirizzo PEC da utilizzare per l'invio della mail</param>
        /// <param name="passwordPec">Password dell'indirizzo PEC da utilizzare per l'invio della mail</param>
        /// <param name="portaPec">Porta tcp/ip per la connessione al Server di posta SMTP PEC</param>
        /// <param name="smtpServer">Server di posta SMTP PEC</param>
        /// <param name="indirizzoMittente">Indirizzo mittente per la mail</param>        
        /// <param name="oggetto">Oggetto per la mail</param>
        /// <param name="body">Testo mail</param>
        /// <param name="maxDimInBytes">Dimensione massima in bytes consentita per l'allegato</param>
        /// <param name="protSmtp">Protocollo Smtp da utilizzare per l'invio mail tramite libreria Chilkat</param>        
        /// <param name="uniqueMessageId">Identificativo univoco della mail a cui successivamente SDI risponderà</param>
        /// <param name="strErrori">Stringa con eventuali errori riscontrati</param>
        public bool InvioASdi(string pathFileDaInviare, string indirizzoPecSdi, string userNamePec, string passwordPec, int portaPec, string smtpServer, string indirizzoMittente, string oggetto, string body, int maxDimInBytes, enumProtServerSmtp protSmtp, ref string uniqueMessageId, ref string strErrori)
        {
            MailManWrapper objMailMan = null;
            try
            {
                if (!System.IO.File.Exists(pathFileDaInviare))
                {
                    strErrori = "Il file da inviare: " + pathFileDaInviare + " non esiste";
                    return false;
                }

                FileInfo f = new FileInfo(pathFileDaInviare);
                if (f.Length > maxDimInBytes)
                {
                    strErrori = "Il file da allegare: " + pathFileDaInviare + " supera la lunghezza massima consentita di " + maxDimInBytes + " bytes";
                    return false;
                }

                if (!IsValidMailAddress(indirizzoPecSdi))
                {
                    strErrori = "L'indirizzo PEC del destinatario: " + indirizzoPecSdi + " non è un indirizzo email valido";
                    return false;
                }

                if (!IsValidMailAddress(indirizzoMittente))
                {
                    strErrori = "L'indirizzo PEC del mittente: " + indirizzoMittente + " non è un indirizzo email valido";
                    return false;
                }

                //Invio della fattura a SDI
                objMailMan = new MailManWrapper(FindChilkatAssemblyPath());

                //Chiave ChilkatDotNet4 per Email
                if (!objMailMan.UnlockComponent(KeyChilkatDotNet4_Email))
                {
                    strErrori = objMailMan.LastErrorText;
                    return false;
                }

                objMailMan.SmtpHost = smtpServer;
                objMailMan.SmtpUsername = userNamePec;
                objMailMan.SmtpPassword = passwordPec;
                objMailMan.SmtpPort = portaPec;

                if (protSmtp == enumProtServerSmtp.START_TLS)
                {
                    objMailMan.StartTLS = true;
                }
                else if (protSmtp == enumProtServerSmtp.SSL)
                {
                    objMailMan.SmtpSsl = true;
                }

                objMailMan.AutoGenMessageId = false;

                EmailWrapper email = new EmailWrapper(FindChilkatAssemblyPath());
                email.From = indirizzoMittente;
                if (!email.AddTo("SDI", indirizzoPecSdi))
                {
                    strErrori = objMailMan.LastErrorText;
                    return false;
                }
                email.Subject = oggetto;
                email.Body = body;

                email.AddHeaderField("X-Priority", "1");
                email.AddFileAttachment(pathFileDaInviare);


                //Il campo header field Message-ID deve essere univoco per la spedizione della PEC e viene utilizzato per verificare se le notifiche PEC dell'SDI siano veramente a noi indirizzate o riguardanti le fatture che noi abbiamo spedito
                uniqueMessageId = INTESTAZIONE_UID_FATTEL + Guid.NewGuid().ToString();
                email.AddHeaderField("Message-ID", uniqueMessageId);
                if (!objMailMan.SendEmail(email))
                {
                    strErrori = objMailMan.LastErrorText;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
            finally
            {
                try
                {
                    objMailMan.CloseSmtpConnection();
                }
                catch { ;/*se avviene un errore nel completare la transazione, chiudo la connessione*/}
            }
        }


        /// <summary>
        /// Effettua la ricerca sulla casella PEC delle notifiche PEC/SDI che hanno per destinatario l'indirizzo PEC del Cliente e sono arrivate in un certo range conosciuto sulla casella PEC del mittente
        /// </summary>
        /// <param name="bAttive">True se il sistema di interscambio SDI è stato impostato in modalità attiva, false se in modalità passiva</param>
        /// <param name="imapAddress">Server IMAP da contattare per la ricerca delle mail sulla casella PEC</param>
        /// <param name="imapPort">Porta per il server IMAP da contattare per la ricerca delle mail sulla casella PEC</param>
        /// <param name="userNamePec">Username della casella PEC</param>
        /// <param name="passwordPec">Password della casella PEC</param>
        /// <param name="mailbox">Cartella mail dove effettuare la ricerca</param>
        /// <param name="daData">Data di ricezione minima delle mail da ricercare</param>
        /// <param name="aData">Data di ricezione massima delle mail da ricercare</param>
        /// <param name="filtroRicercaNotificheSdi_AttachmentName">Stringa di ricerca da utilizzare sul file di notifica  SDI presente in allegato alle mail</param>
        /// <param name="nomeXMLAllegatoCertificazione">Nome xml allegato alla mail che contiene le informazioni per individuare il tipo di notifica trasmessa da SDI</param>
        /// <param name="ownCodDestinatario">Codice univoco associato all'anagrafica aziendale del cliente da cui immettere le fatture verso SDI</param>
        /// <param name="indirizzoPecDestinatario">Indirizzo PEC associato all'anagrafica aziendale del cliente da cui immettere le fatture verso SDI</param>
        /// <param name="cartellaLavoro">Percorso massimo della cartella su cui lavora il processo di importazione</param>    
        /// <param name="cartellaCopiaFileNotifiche">Percorso massimo della cartella su cui verrà effettuata la copia dei file di notifica</param>  
        /// <param name="notifiche">Notifiche di sistema trovate lato mail PEC mittente</param>
        /// <param name="mailNonCorrettamenteTrattate">Elenco stringhe relative a mail non correttamente trattate</param>
        public bool LetturaNotifiche(bool bAttive, string imapAddress, int imapPort, string userNamePec, string passwordPec, string mailbox, DateTime daData, DateTime aData, string filtroRicercaNotificheSdi_AttachmentName, string nomeXMLAllegatoCertificazione, string indirizzoPecDestinatario, string cartellaLavoro, string cartellaCopiaFileNotifiche, string ownCodDestinatario, string testoPreavvisoIsNonConsegna, bool bLoggaNotificaSdiNonCorretta, ref DatiNotifiche notifiche, ref string mailNonCorrettamenteTrattate, ref string msgErrore)
        {
            List<string> mittenti = null;
            return LetturaNotifiche(bAttive, imapAddress, imapPort, userNamePec, passwordPec, mailbox, daData, aData, filtroRicercaNotificheSdi_AttachmentName, nomeXMLAllegatoCertificazione, indirizzoPecDestinatario, cartellaLavoro, cartellaCopiaFileNotifiche, ownCodDestinatario, testoPreavvisoIsNonConsegna, bLoggaNotificaSdiNonCorretta, ref notifiche, ref mailNonCorrettamenteTrattate, ref msgErrore, ref mittenti);
        }

        /// <summary>
        /// Effettua la ricerca sulla casella PEC delle notifiche PEC/SDI che hanno per destinatario l'indirizzo PEC del Cliente e sono arrivate in un certo range conosciuto sulla casella PEC del mittente
        /// </summary>
        /// <param name="bAttive">True se il sistema di interscambio SDI è stato impostato in modalità attiva, false se in modalità passiva</param>
        /// <param name="imapAddress">Server IMAP da contattare per la ricerca delle mail sulla casella PEC</param>
        /// <param name="imapPort">Porta per il server IMAP da contattare per la ricerca delle mail sulla casella PEC</param>
        /// <param name="userNamePec">Username della casella PEC</param>
        /// <param name="passwordPec">Password della casella PEC</param>
        /// <param name="mailbox">Cartella mail dove effettuare la ricerca</param>
        /// <param name="daData">Data di ricezione minima delle mail da ricercare</param>
        /// <param name="aData">Data di ricezione massima delle mail da ricercare</param>
        /// <param name="filtroRicercaNotificheSdi_AttachmentName">Stringa di ricerca da utilizzare sul file di notifica  SDI presente in allegato alle mail</param>
        /// <param name="nomeXMLAllegatoCertificazione">Nome xml allegato alla mail che contiene le informazioni per individuare il tipo di notifica trasmessa da SDI</param>
        /// <param name="ownCodDestinatario">Codice univoco associato all'anagrafica aziendale del cliente da cui immettere le fatture verso SDI</param>
        /// <param name="indirizzoPecDestinatario">Indirizzo PEC associato all'anagrafica aziendale del cliente da cui immettere le fatture verso SDI</param>
        /// <param name="cartellaLavoro">Percorso massimo della cartella su cui lavora il processo di importazione</param>    
        /// <param name="cartellaCopiaFileNotifiche">Percorso massimo della cartella su cui verrà effettuata la copia dei file di notifica</param>  
        /// <param name="notifiche">Notifiche di sistema trovate lato mail PEC mittente</param>
        /// <param name="mailNonCorrettamenteTrattate">Elenco stringhe relative a mail non correttamente trattate</param>
        public bool LetturaNotifiche(bool bAttive, string imapAddress, int imapPort, string userNamePec, string passwordPec, string mailbox, DateTime daData, DateTime aData, string filtroRicercaNotificheSdi_AttachmentName, string nomeXMLAllegatoCertificazione, string indirizzoPecDestinatario, string cartellaLavoro, string cartellaCopiaFileNotifiche, string ownCodDestinatario, string testoPreavvisoIsNonConsegna, bool bLoggaNotificaSdiNonCorretta, ref DatiNotifiche notifiche, ref string mailNonCorrettamenteTrattate, ref string msgErrore, ref List<string> mittenti)
        {
            notifiche = new DatiNotifiche();
            mailNonCorrettamenteTrattate = "";
            string fileXML = null;
            ImapWrapper imap = null;
            try
            {
                ZipWrapper objZip = new ZipWrapper(FindChilkatAssemblyPath());
                if (!objZip.UnlockComponent(KeyChilkatDotNet4_Zip))
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }

                if (!Directory.Exists(cartellaLavoro))
                {
                    msgErrore = "La cartella di lavoro " + cartellaLavoro + " non è esistente/raggiungibile";
                    return false;
                }

                if (!String.IsNullOrEmpty(cartellaCopiaFileNotifiche))
                {
                    if (!Directory.Exists(cartellaCopiaFileNotifiche))
                    {
                        msgErrore = "La cartella per la copia file notifiche " + cartellaCopiaFileNotifiche + " non è esistente/raggiungibile";
                        return false;
                    }
                }

                if (!IsValidMailAddress(indirizzoPecDestinatario))
                {
                    msgErrore = "L'indirizzo PEC del mittente notifiche: " + indirizzoPecDestinatario + " non è un indirizzo email valido";
                    return false;
                }

                int idx = indirizzoPecDestinatario.IndexOf('@');
                string dominioMittenteNotificheSdi = indirizzoPecDestinatario.Substring(idx, indirizzoPecDestinatario.Length - idx);

                if (mittenti == null)
                {
                    mittenti = new List<string>();
                }

                EmailBundleWrapper bundle = null;
                bool bRet = RetrieveMailByImap(imapPort, imapAddress, userNamePec, passwordPec, mailbox, daData, aData, out imap, out bundle, ref msgErrore);
                if (!bRet)
                    return false;

                if (bundle != null)
                {
                    for (int bb = 0; bb < bundle.MessageCount; bb++)
                    {
                        EmailWrapper em = bundle.GetEmail(bb);
                        string subject = em.Subject;
                        DateTime dataMail = em.LocalDate;
                        if (!String.IsNullOrEmpty(em.From) && !mittenti.Contains(em.From.Trim()))
                        {
                            mittenti.Add(em.From.Trim());
                        }
                        for (int a = 0; a < em.NumAttachments; a++)
                        {
                            if (em.GetAttachmentFilename(a).ToLower() == nomeXMLAllegatoCertificazione.ToLower())
                            {
                                em.SaveAttachedFile(a, cartellaLavoro);
                                TipoNotifica tipoNotifica = TipoNotifica.NESSUNO;
                                object datiNotifica = null;
                                string strErrori = "";
                                fileXML = Path.Combine(cartellaLavoro, nomeXMLAllegatoCertificazione);

                                if (!AnalizzaMail(bAttive, fileXML, dominioMittenteNotificheSdi, filtroRicercaNotificheSdi_AttachmentName, ownCodDestinatario, em, objZip, cartellaLavoro, cartellaCopiaFileNotifiche, testoPreavvisoIsNonConsegna, bLoggaNotificaSdiNonCorretta, ref tipoNotifica, ref datiNotifica, ref strErrori))
                                {
                                    mailNonCorrettamenteTrattate += "\n--- Mail con oggetto: " + subject + " e data: " + dataMail.ToString("dd/MM/yyyy") + "\n\t" + strErrori;
                                }
                                else
                                {

                                    if (tipoNotifica == TipoNotifica.PEC)
                                    {
                                        notifiche.notifichePec.Add((DatiNotificaPec)datiNotifica);
                                    }

                                    if (tipoNotifica == TipoNotifica.SDI)
                                    {
                                        notifiche.notificheSdi.Add((DatiNotificheSdi)datiNotifica);
                                    }
                                }
                                CancellazioneFile(fileXML);
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception exc)
            {
                msgErrore = exc.ToString();
                CancellazioneFile(fileXML);
                return false;
            }
            finally
            {
                try
                {
                    imap.Disconnect();
                }
                catch { ;/*se avviene un errore nel completare la transazione, chiudo la connessione*/}
            }

        }

        //Generazione di pathXmlNotifica con l'esito della fattura passiva ricevuta per la trasmissione a SDI
        public bool GeneraEsitoFatturaPassiva(string idSdi, bool bAddRiferimentoFattura, string numRiferimFattura, string annoRiferimFattura, string posizRiferimFattura,
                                            TipoEsitoFatturaPassiva tipoEsito, string motiviRifiuto, string nomePerXmlNotifica, string cartellaLavoro, ref string pathXmlNotifica, ref string msgIdCommittente, ref string strErrori)
        {
            try
            {
                NotificaEsitoCommittente_Type esitoCommittente = new NotificaEsitoCommittente_Type();
                esitoCommittente.IdentificativoSdI = idSdi;
                switch (tipoEsito)
                {
                    case TipoEsitoFatturaPassiva.ACCETTATA:
                        esitoCommittente.Esito = EsitoCommittente_Type.EC01;
                        break;
                    case TipoEsitoFatturaPassiva.RIFIUTATA:
                        esitoCommittente.Esito = EsitoCommittente_Type.EC02;
                        break;
                }

                if (!String.IsNullOrEmpty(motiviRifiuto))
                {
                    esitoCommittente.Descrizione = motiviRifiuto;
                }

                if (bAddRiferimentoFattura)
                {
                    esitoCommittente.RiferimentoFattura = new RiferimentoFattura_Type();
                    esitoCommittente.RiferimentoFattura.NumeroFattura = numRiferimFattura;
                    esitoCommittente.RiferimentoFattura.AnnoFattura = annoRiferimFattura;
                    esitoCommittente.RiferimentoFattura.PosizioneFattura = posizRiferimFattura;
                }

                Random rnd = new Random();
                msgIdCommittente = "VELTADEX_" + rnd.Next(UPPER_VALUE_RANDOM_MSGID_COMMIT).ToString();
                esitoCommittente.MessageIdCommittente = msgIdCommittente;
                string strXml = SerializeXmlToString(esitoCommittente, typeof(NotificaEsitoCommittente_Type));
                pathXmlNotifica = Path.Combine(cartellaLavoro, nomePerXmlNotifica);
                File.WriteAllText(pathXmlNotifica, strXml, Encoding.UTF8);
                return true;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Effettua il retrieve sulla casella PEC di destinatario di tutte le notifiche inviate sulla casella per un intervallo di tempo compreso tra un minimo ed un massimo 
        /// </summary>
        /// <param name="imapAddress">Server IMAP da contattare per la ricerca delle mail sulla casella PEC del mittente</param>
        /// <param name="imapPort">Porta per il server IMAP da contattare per la ricerca delle mail sulla casella PEC del mittente</param>
        /// <param name="userName">Username della casella PEC del mittente</param>
        /// <param name="password">Password della casella PEC del mittente</param>
        /// <param name="mailbox">Cartella mail dove effettuare la ricerca</param>
        /// <param name="daData">Data di ricezione minima delle mail da ricercare</param>
        /// <param name="aData">Data di ricezione massima delle mail da ricercare</param>
        /// <param name="imap">Oggetto di comunicazione verso il server IMAP PEC del mittente</param>
        /// <param name="bundle">Oggetto che contiene le email scaricate dal server IMAP PEC del mittente</param>
        /// <param name="msgErrore">Eventuale messaggio di errore riscontratosi</param>
        public bool RetrieveMailByImap(int imapPort, string imapAddress, string userName, string password, string mailbox, System.DateTime daData, System.DateTime aData, out ImapWrapper imap, out EmailBundleWrapper bundle, ref string msgErrore)
        {
            bundle = null;
            imap = new ImapWrapper(FindChilkatAssemblyPath());

            try
            {
                if (!imap.UnlockComponent(KeyChilkatDotNet4_Imap))
                {
                    msgErrore = imap.LastErrorText;
                    return false;
                }

                imap.Ssl = true;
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

                imap.PeekMode = true;

                CultureInfo culture = new CultureInfo("en-US");
                string str = "SENTSINCE " + daData.ToString("dd-MMM-yyyy", culture) + " SENTBEFORE " + aData.ToString("dd-MMM-yyyy", culture);
                imap.SearchFetchBundle(str, true, ref bundle);

                return true;
            }
            catch (Exception exc)
            {
                msgErrore = exc.ToString();
                return false;
            }
            finally
            {
                try
                {
                    imap.Disconnect();
                }
                catch { ;/*se avviene un errore nel completare la transazione, chiudo la connessione*/}
            }

        }

        /// <summary>
        /// Effettua l'analisi di una mail PEC di una notifica SDI
        /// </summary>
        /// <param name="bAttive">True se il sistema di interscambio SDI è stato impostato in modalità attiva, false se in modalità passiva</param>
        /// <param name="fileXml">Nome file associato alla mail PEC</param>
        /// <param name="dominioMittenteNotificheSdi">Valore da confrontare con il tag mittente dell'xml posto come parametro in input</param>
        /// <param name="filtroRicercaNotificheSdi_AttachmentName_Attive">Stringa di ricerca da utilizzare sul file di notifica  SDI presente in allegato alle mail nel caso il tipo di sistema di interscambio SDI sia stato impostato in modalità attiva</param>
        /// <param name="ownCodDestinatario">Codice univoco associato all'anagrafica aziendale del cliente da cui immettere le fatture verso SDI</param>
        /// <param name="em">Email PEC su cui effettuare l'analisi</param>
        /// <param name="objZip">Oggetto Zip di chilkat</param>
        /// <param name="cartellaLavoro">Percorso massimo della cartella su cui lavora il processo di importazione dati</param>
        /// <param name="cartellaCopiaFileNotifiche">Percorso massimo della cartella su cui verrà effettuata la copia dei file di notifica</param>  
        /// <param name="bLoggaNotificaSdiNonCorretta">Considerare come errore l'individuazione di una mail contenente un header SDI, ma che di fatto non contenga nessuna notifica di tipo SDI</param>
        /// <param name="tipoNotifica">Notifica individuata, se mail PEC o mail di SDI</param>
        /// <param name="datiNotifica">Oggetto che rappresenta la notifica individuata, se mail PEC o mail di SDI</param>        
        /// <param name="strErrori">Stringa con eventuali errori riscontrati</param>
        public bool AnalizzaMail(bool bAttive, string fileXml, string dominioMittenteNotificheSdi, string filtroRicercaNotificheSdi_AttachmentName_Attive, string ownCodDestinatario, EmailWrapper em, ZipWrapper objZip, string cartellaLavoro, string cartellaCopiaFileNotifiche, string testoPreavvisoIsNonConsegna, bool bLoggaNotificaSdiNonCorretta, ref TipoNotifica tipoNotifica, ref object datiNotifica, ref string strErrori)
        {
            datiNotifica = null;
            tipoNotifica = TipoNotifica.NESSUNO;
            string fileXmlNotifica = null, pathExtractZip = string.Empty;
            try
            {
                Random rnd = new Random(Guid.NewGuid().GetHashCode());
                if (!File.Exists(fileXml))
                {
                    strErrori = "File " + fileXml + " non esistente/raggiungibile";
                    return false;
                }

                XmlDocument doc = new XmlDocument();
                doc.XmlResolver = null;
                doc.Load(fileXml);

                //Viene prima verificato che il mittente sia quello che gestisce le notifiche dell'SDI stesso
                XmlNode xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/mittente");
                if ((xmlNode != null) && (xmlNode.InnerText.ToLower().Contains(dominioMittenteNotificheSdi.ToLower())))
                {
                    tipoNotifica = TipoNotifica.SDI;
                }

                //se il tipo notifica non è stato popolato correttamente si effettua il controllo se la mail è a noi riconducibile
                if (tipoNotifica == TipoNotifica.NESSUNO)
                {
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/dati/msgid");
                    if (xmlNode != null && xmlNode.InnerText.Contains(INTESTAZIONE_UID_FATTEL))
                    {
                        tipoNotifica = TipoNotifica.PEC;
                    }
                }

                if (tipoNotifica == TipoNotifica.PEC)
                {
                    /*Notifica di PEC*/
                    DatiNotificaPec recPec = new DatiNotificaPec();
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert");
                    if (xmlNode != null)
                    {
                        string tipoAvviso = xmlNode.Attributes["tipo"].InnerText.ToLower();
                        switch (tipoAvviso)
                        {
                            case "accettazione":
                                recPec.tipo = DatiNotificaPec.TipoAvviso.ACCETTAZIONE;
                                break;
                            case "non-accettazione":
                                recPec.tipo = DatiNotificaPec.TipoAvviso.NON_ACCETTAZIONE;
                                break;
                            case "avvenuta-consegna":
                                recPec.tipo = DatiNotificaPec.TipoAvviso.CONSEGNA;
                                break;
                            case "errore-consegna":
                                recPec.tipo = DatiNotificaPec.TipoAvviso.NON_CONSEGNA;
                                break;
                            case "preavviso-errore-consegna":
                                tipoNotifica = TipoNotifica.NESSUNO; //Mail da non trattare
                                                                     //Nel caso di notifiche di preavviso mancata consegna PEC, la mail stessa non contiene l'indicazione se la spedizione sia riconducibile ad una notifica di tipo SDI oppure normale PEC, per tale ragione si effettua un controllo su uno specifico tag della mail per verificare il testo
                                XmlNode xmlNode2 = GetXmlNode(xmlNode, "errore-esteso");
                                if (xmlNode2 != null && xmlNode2.InnerText.ToLower().Contains(testoPreavvisoIsNonConsegna.ToLower()))
                                {
                                    tipoNotifica = TipoNotifica.PEC;
                                    recPec.tipo = DatiNotificaPec.TipoAvviso.NON_CONSEGNA;
                                }
                                break;
                            default:
                                strErrori = "Tipo notifica PEC non gestita: " + tipoAvviso;
                                return false;
                        }

                        if (tipoNotifica == TipoNotifica.NESSUNO)
                        {
                            return true;
                        }
                    }

                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/mittente");
                    if (xmlNode != null)
                    {
                        recPec.mittente = xmlNode.InnerText;
                    }
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/destinatari");
                    if (xmlNode != null)
                    {
                        recPec.destinatario = xmlNode.InnerText;
                    }
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/intestazione/oggetto");
                    if (xmlNode != null)
                    {
                        recPec.oggetto = xmlNode.InnerText;
                    }
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/dati/msgid");
                    if (xmlNode != null)
                    {
                        recPec.uniqueMessageId_EmailFattura = xmlNode.InnerText.Replace("<", "").Replace(">", "");
                    }
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/dati/identificativo");
                    if (xmlNode != null)
                    {
                        recPec.uniqueMessageId_EmailNotifica = xmlNode.InnerText;
                    }

                    recPec.dataArrivoMail = em.LocalDate;

                    if (!String.IsNullOrEmpty(cartellaCopiaFileNotifiche))
                    {
                        string newPathEml = Path.Combine(cartellaCopiaFileNotifiche, "PEC_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        if (File.Exists(newPathEml))
                        {
                            Thread.Sleep(50);
                            newPathEml = Path.Combine(cartellaCopiaFileNotifiche, "PEC_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        }
                        em.SaveEml(newPathEml);
                        recPec.pathFileEml = newPathEml;

                        string newPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + Path.GetFileName(fileXml));
                        if (File.Exists(newPathXml))
                        {
                            Thread.Sleep(50);
                            newPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + Path.GetFileName(fileXml));
                        }
                        File.Copy(fileXml, newPathXml);
                        recPec.pathFileXml = newPathXml;
                    }

                    datiNotifica = recPec;

                }

                if (tipoNotifica == TipoNotifica.SDI)
                {
                    /*Notifica SDI*/
                    DatiNotificheSdi recSdi = new DatiNotificheSdi();

                    if (!CercaAllegatoNotificaSDI(bAttive, filtroRicercaNotificheSdi_AttachmentName_Attive, em, cartellaLavoro, ref fileXmlNotifica, ref strErrori))
                    {
                        return false;
                    }

                    if (String.IsNullOrEmpty(fileXmlNotifica))
                    {
                        if (bLoggaNotificaSdiNonCorretta)
                        {
                            strErrori = "La mail risulta essere una notifica SDI ma non è stato trovato l'allegato della notifica (potrebbe essere una notifica per un'altra ditta che utilizza la medesima casella di PEC)";
                        }
                        return false;//La mail non conteneva dentro notifiche
                    }

                    if (!AnalizzaNotificaSdi(false, bAttive, ownCodDestinatario, objZip, cartellaLavoro, cartellaCopiaFileNotifiche, ref strErrori, ref fileXmlNotifica, ref pathExtractZip, ref recSdi))
                    {
                        return false;
                    }

                    //Per l'analisi della notifica SDI sono necessari i file xml, se il parametro 'cartellaCopiaFileNotifiche' viene definito correttamente, viene effettuata la copia dei file
                    if (!String.IsNullOrEmpty(cartellaCopiaFileNotifiche))
                    {
                        string newPathEml = Path.Combine(cartellaCopiaFileNotifiche, "SDI_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        if (File.Exists(newPathEml))
                        {
                            Thread.Sleep(50);
                            newPathEml = Path.Combine(cartellaCopiaFileNotifiche, "SDI_" + rnd.Next(UPPER_VALUE_RANDOM).ToString() + ".eml");
                        }
                        em.SaveEml(newPathEml);
                        recSdi.pathFileEml = newPathEml;

                        string newPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + Path.GetFileName(fileXmlNotifica));
                        if (File.Exists(newPathXml))
                        {
                            Thread.Sleep(50);
                            newPathXml = Path.Combine(cartellaCopiaFileNotifiche, rnd.Next(UPPER_VALUE_RANDOM).ToString() + "_" + Path.GetFileName(fileXmlNotifica));
                        }
                        File.Copy(fileXmlNotifica, newPathXml);
                        recSdi.pathFileXml = newPathXml;
                    }

                    /*Altri dati comuni alle notifiche SDI*/
                    xmlNode = doc.DocumentElement.SelectSingleNode("/postacert/dati/identificativo");
                    if (xmlNode != null)
                    {
                        recSdi.uniqueMessageId_EmailNotifica = xmlNode.InnerText;
                    }
                    recSdi.dataArrivoMail = em.LocalDate;
                    datiNotifica = recSdi;
                }

                return true;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
            finally
            {
                CancellazioneFile(fileXmlNotifica);
                if (!String.IsNullOrEmpty(pathExtractZip))
                {
                    CancellazioneDrectory(pathExtractZip);
                }
            }
        }

        /// <summary>
        /// Estrae i dati da una notifica SDI manuale
        /// </summary>
        /// <param name="pathFileNotifica">Percorso del file xml della notifica</param>
        /// <param name="cartellaLavoro">Cartella di lavoro per estrarre la notifica manuale</param>
        /// <param name="dati">Dati della notifica SDI manuale caricata</param>
        /// <param name="strErrori">Stringa contenente eventuali errori riscontrati</param>
        public bool EstraiDatiDaNotificaSdiManuale(string pathFileNotifica, string cartellaLavoro, ref DatiNotificheSdi dati, ref string strErrori)
        {
            dati = new DatiNotificheSdi();
            string pathExtractZip = string.Empty;
            try
            {
                if (!System.IO.File.Exists(pathFileNotifica))
                {
                    strErrori = "Il file notifica da trattare: '" + pathFileNotifica + "' non è esistente/raggiungibile";
                    return false;
                }

                if (!System.IO.Directory.Exists(cartellaLavoro))
                {
                    strErrori = "La cartella di lavoro per estrarre i dati della notifica SDI manuale '" + cartellaLavoro + "' non è esistente/raggiungibile";
                    return false;
                }

                ZipWrapper objZip = new ZipWrapper(FindChilkatAssemblyPath());
                if (!objZip.UnlockComponent(KeyChilkatDotNet4_Zip))
                {
                    strErrori = objZip.LastErrorText;
                    return false;
                }

                if (!AnalizzaNotificaSdi(true, true, string.Empty, objZip, cartellaLavoro, cartellaLavoro, ref strErrori, ref pathFileNotifica, ref pathExtractZip, ref dati))
                {
                    return false;
                }

                return true;

            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
            finally
            {
                if (!String.IsNullOrEmpty(pathExtractZip))
                {
                    CancellazioneDrectory(pathExtractZip);
                }
            }
        }

        #region Private Methods

        /// <summary>
        /// Effettua l'analisi di una notifica SDI
        /// </summary>
        /// <param name="bNotificaManuale">True se la notifica è stata verificata da un upload manuale, false se da un retrieve PEC</param>
        /// <param name="bAttive">True se il sistema di interscambio SDI è stato impostato in modalità attiva, false se in modalità passiva</param>
        /// <param name="ownCodDestinatario">Codice univoco associato all'anagrafica aziendale del cliente da cui immettere le fatture verso SDI</param>
        /// <param name="objZip">Oggetto Zip di chilkat</param>
        /// <param name="cartellaLavoro">Percorso massimo della cartella su cui lavora il processo di importazione dati</param>
        /// <param name="cartellaNotifiche">Percorso massimo della cartella su cui verrà effettuata la copia dei file di notifica</param>
        /// <param name="fileXmlNotifica">Path del file xml contenente la notifica</param>
        /// <param name="pathExtractZip">In caso la notifica SDI risulti compressa in formato zip, path dove successivamente verrà effettuata l'estrazione delle notifiche contenute nello zip e ricercata la stessa</param> 
        /// <param name="strErrori">Errori riscontrati durante l'import delle fatture</param>
        /// <param name="dati">Notifiche SDI trovate</param>

        private bool AnalizzaNotificaSdi(bool bNotificaManuale, bool bAttive, string ownCodDestinatario, ZipWrapper objZip, string cartellaLavoro, string cartellaNotifiche, ref string strErrori, ref string fileXmlNotifica, ref string pathExtractZip, ref DatiNotificheSdi dati)
        {
            if (fileXmlNotifica.ToUpper().Contains("_NS_") && (bAttive || bNotificaManuale))
            {
                /*Notifica di scarto*/
                if (!AnalizzaNotificaScarto(fileXmlNotifica, ref dati, ref strErrori))
                {
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_RC_") && (bAttive || bNotificaManuale))
            {
                /*Notifica consegna*/
                if (!AnalizzaNotificaConsegna(fileXmlNotifica, ref dati, ref strErrori))
                {
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_MC_") && (bAttive || bNotificaManuale))
            {
                /*Notifica mancata consegna*/
                if (!AnalizzaNotificaMancataConsegna(fileXmlNotifica, ref dati, ref strErrori))
                {
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_AT_") && (bAttive || bNotificaManuale))
            {
                /*Notifica impossibilità di recapito*/
                if (Path.GetExtension(fileXmlNotifica).ToLower() == ".zip")
                {
                    pathExtractZip = Path.Combine(cartellaLavoro, Path.GetFileNameWithoutExtension(fileXmlNotifica));
                    if (!ExtractZip(objZip, fileXmlNotifica, pathExtractZip, ref strErrori))
                    {
                        return false;
                    }

                    string[] files = Directory.GetFiles(pathExtractZip, "*_AT_*", SearchOption.AllDirectories);
                    if (files.Length == 0)
                    {
                        strErrori = "La mail risulta essere una notifica SDI di attestazione impossibilità consegna alla PA ma la procedura non è riuscita a trovare la notifica nello zip in cui essa è contenuta";
                        return false;
                    }
                    else if (files.Length > 1)
                    {
                        strErrori = "La mail risulta essere una notifica SDI di attestazione impossibilità consegna alla PA ma la procedura non è riuscita ad identificare univocamente la notifica nello zip in cui essa è contenuta";
                        return false;
                    }

                    fileXmlNotifica = files[0];
                }

                if (!AnalizzaNotificaAttestazioneMancataConsegna(fileXmlNotifica, ref dati, ref strErrori))
                {
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_NE_") && (bAttive || bNotificaManuale))
            {
                /*Notifica di esito*/
                NotificaEsito_Type notificaEsito = (NotificaEsito_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaEsito_Type));
                if (notificaEsito != null)
                {
                    dati.tipo = notificaEsito.EsitoCommittente.Esito == EsitoCommittente_Type.EC01 ? DatiNotificheSdi.TipoNotifica.ACCETTAZIONE_P7M_PA : DatiNotificheSdi.TipoNotifica.RIFIUTO_P7M_PA;
                    dati.idSdi = notificaEsito.EsitoCommittente.IdentificativoSdI;
                    dati.descrizione = notificaEsito.EsitoCommittente.Descrizione;
                    dati.nomeFileFattura = notificaEsito.NomeFile;
                }
                else
                {
                    strErrori = "La mail risulta essere una notifica PA di esito ma la procedura non è riuscita a deserializzarla";
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_EC_") && bNotificaManuale)
            {
                /*Notifica di esito committente*/
                NotificaEsitoCommittente_Type notificaEsito = (NotificaEsitoCommittente_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaEsitoCommittente_Type));
                if (notificaEsito != null)
                {
                    dati.tipo = notificaEsito.Esito == EsitoCommittente_Type.EC01 ? DatiNotificheSdi.TipoNotifica.ACCETTAZIONE_FATTURA_ATTIVA : DatiNotificheSdi.TipoNotifica.RIFIUTO_FATTURA_ATTIVA;
                    dati.idSdi = notificaEsito.IdentificativoSdI;
                    dati.descrizione = notificaEsito.Descrizione;
                    dati.nomeFileFattura = Path.GetFileName(fileXmlNotifica).Substring(0, Path.GetFileName(fileXmlNotifica).ToUpper().IndexOf("_EC_"));
                }
                else
                {
                    strErrori = "La mail risulta essere una notifica SDI di notifica esito committente ma la procedura non è riuscita a deserializzarla";
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_DT_"))
            {
                /*Notifica di decorrenza termini*/
                NotificaDecorrenzaTermini_Type notificaDecorrenza = (NotificaDecorrenzaTermini_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaDecorrenzaTermini_Type));
                if (notificaDecorrenza != null)
                {
                    dati.tipo = DatiNotificheSdi.TipoNotifica.DECORRENZA_TERMINI;
                    dati.idSdi = notificaDecorrenza.IdentificativoSdI;
                    dati.nomeFileFattura = notificaDecorrenza.NomeFile;
                    dati.descrizione = notificaDecorrenza.Descrizione;
                    dati.bRiferimentiFattura = notificaDecorrenza.RiferimentoFattura != null;
                    if (dati.bRiferimentiFattura)
                    {
                        dati.numeroRiferimFattura = notificaDecorrenza.RiferimentoFattura.NumeroFattura;
                        dati.annoRiferimFattura = notificaDecorrenza.RiferimentoFattura.AnnoFattura;
                        dati.posizRiferimFattura = notificaDecorrenza.RiferimentoFattura.PosizioneFattura;
                    }
                }
                else
                {
                    strErrori = "La mail risulta essere una notifica SDI di decorrenza termini massimi per risposta della PA ma la procedura non è riuscita a deserializzarla";
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_SE_") && (!bAttive || bNotificaManuale))
            {
                /*Notifica di scarto esito committente*/
                ScartoEsitoCommittente_Type scartoEsitoCommittente = (ScartoEsitoCommittente_Type)CastingNotificaSdi(fileXmlNotifica, typeof(ScartoEsitoCommittente_Type));
                if (scartoEsitoCommittente != null)
                {
                    dati.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_ESITO_COMMITTENTE;
                    dati.idSdi = scartoEsitoCommittente.IdentificativoSdI;
                    dati.messageIdCommittente = scartoEsitoCommittente.MessageIdCommittente;
                    dati.tipoScartoEsitoCommittente = scartoEsitoCommittente.Scarto;
                }
                else
                {
                    strErrori = "La mail risulta essere una notifica SDI di scarto esito committente ma la procedura non è riuscita a deserializzarla";
                    return false;
                }
            }
            else if (fileXmlNotifica.ToUpper().Contains("_MT_") && (!bAttive || bNotificaManuale))
            {
                /*Notifiche relative ai metadati SDI*/
                if (!AnalizzaNotificaMetadatiFattura(fileXmlNotifica, bNotificaManuale, ownCodDestinatario, cartellaLavoro, cartellaNotifiche, ref dati, ref strErrori))
                {
                    return false;
                }
            }
            else
            {
                strErrori = "La mail risulta essere una notifica SDI ma la procedura non è riuscita a determinarne il tipo";
                return false;
            }

            return true;
        }

        private bool AnalizzaNotificaMancataConsegna(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool isPA = false;
            NotificaMancataConsegna_Type notificaMancataConsegna = null;
            Notifiche_Privati.RicevutaImpossibilitaRecapito_Type notificaMancataConsegnaPriv = null;

            try
            {
                notificaMancataConsegna = (NotificaMancataConsegna_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaMancataConsegna_Type));
                isPA = true;
            }
            catch (Exception exc)
            {
                notificaMancataConsegnaPriv = (Notifiche_Privati.RicevutaImpossibilitaRecapito_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche_Privati.RicevutaImpossibilitaRecapito_Type));
                isPA = false;
            }

            if (notificaMancataConsegna == null && notificaMancataConsegnaPriv == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di mancata consegna alla PA/privato ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            if (isPA)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA;
                dati.idSdi = notificaMancataConsegna.IdentificativoSdI;
                dati.nomeFileFattura = notificaMancataConsegna.NomeFile;
                dati.descrizione = notificaMancataConsegna.Descrizione;
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.MANCATA_CONSEGNA_PA;
                dati.idSdi = notificaMancataConsegnaPriv.IdentificativoSdI;
                dati.nomeFileFattura = notificaMancataConsegnaPriv.NomeFile;
                dati.descrizione = notificaMancataConsegnaPriv.Descrizione;
                dati.hash = notificaMancataConsegnaPriv.Hash;
            }

            return true;
        }

        private bool AnalizzaNotificaScarto(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool isPA = false;
            NotificaScarto_Type notificaScarto = null;
            Notifiche_Privati.RicevutaScarto_Type notificaScartoPriv = null;

            try
            {
                notificaScarto = (NotificaScarto_Type)CastingNotificaSdi(fileXmlNotifica, typeof(NotificaScarto_Type));
                isPA = true;
            }
            catch (Exception exc)
            {
                notificaScartoPriv = (Notifiche_Privati.RicevutaScarto_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche_Privati.RicevutaScarto_Type));
                isPA = false;
            }

            if (notificaScarto == null && notificaScartoPriv == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di scarto ma la procedura non è riuscita a deserializzarla";
                return false;
            }


            if (isPA)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_SDI;
                dati.idSdi = notificaScarto.IdentificativoSdI;
                dati.nomeFileFattura = notificaScarto.NomeFile;

                if (notificaScarto.ListaErrori != null)
                {
                    dati.errori = new List<string>();
                    foreach (Notifiche.Errore_Type err in notificaScarto.ListaErrori)
                    {
                        dati.errori.Add(err.Codice + " - " + err.Descrizione);
                    }
                }
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_SDI;
                dati.idSdi = notificaScartoPriv.IdentificativoSdI;
                dati.nomeFileFattura = notificaScartoPriv.NomeFile;
                dati.hash = notificaScartoPriv.Hash;

                if (notificaScartoPriv.ListaErrori != null)
                {
                    dati.errori = new List<string>();
                    foreach (Notifiche_Privati.Errore_Type err in notificaScartoPriv.ListaErrori)
                    {
                        dati.errori.Add(err.Codice + " - " + err.Descrizione);
                    }
                }
            }

            return true;
        }

        private bool AnalizzaNotificaConsegna(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool isPa = false;
            RicevutaConsegna_Type consegnaPA = null;
            Notifiche_Privati.RicevutaConsegna_Type consegnaPriv = null;

            try
            {
                consegnaPA = (RicevutaConsegna_Type)CastingNotificaSdi(fileXmlNotifica, typeof(RicevutaConsegna_Type));
                isPa = true;
            }
            catch (Exception exc)
            {
                consegnaPriv = (Notifiche_Privati.RicevutaConsegna_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche_Privati.RicevutaConsegna_Type));
                isPa = false;
            }


            if (consegnaPA == null && consegnaPriv == null)
            {

                strErrori = "La mail risulta essere una notifica SDI di consegna alla PA/privato ma la procedura non è riuscita a deserializzarla";
                return false;
            }


            if (isPa)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.CONSEGNA_PA;
                dati.idSdi = consegnaPA.IdentificativoSdI;
                dati.nomeFileFattura = consegnaPA.NomeFile;
                dati.dataConsegna = consegnaPA.DataOraConsegna;
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.CONSEGNA_PA;
                dati.idSdi = consegnaPriv.IdentificativoSdI;
                dati.nomeFileFattura = consegnaPriv.NomeFile;
                dati.dataConsegna = consegnaPriv.DataOraConsegna;
                dati.hash = consegnaPriv.Hash;
            }

            return true;
        }

        private bool AnalizzaNotificaMetadatiFattura(string fileXmlNotifica, bool bNotificaManuale, string ownCodDestinatario, string cartellaLavoro, string cartellaNotifiche, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool isPa = false;
            MetadatiInvioFile_Type metadati = null;
            Notifiche_Privati.FileMetadati_Type metadatiPriv = null;

            try
            {
                metadati = (MetadatiInvioFile_Type)CastingNotificaSdi(fileXmlNotifica, typeof(MetadatiInvioFile_Type));
                isPa = true;
            }
            catch (Exception exc)
            {
                metadatiPriv = (Notifiche_Privati.FileMetadati_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche_Privati.FileMetadati_Type));
                isPa = false;
            }

            if (metadati == null && metadatiPriv == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di metadati fattura passiva ma la procedura non è riuscita a deserializzarla";
                return false;
            }

            string codDest = string.Empty, nomeFile = string.Empty;

            if (isPa)
            {
                codDest = metadati.CodiceDestinatario;
                nomeFile = metadati.NomeFile;
            }
            else
            {
                codDest = metadatiPriv.CodiceDestinatario;
                nomeFile = metadatiPriv.NomeFile;
            }

            if (isPa && !bNotificaManuale)
            {
                if (ownCodDestinatario.ToUpper() != codDest.ToUpper())
                {
                    strErrori = "La mail risulta destinata ad un codice ufficio " + codDest + " diverso da quello aziendale (" + ownCodDestinatario + ")";
                    return false;
                }
            }

            string pathFileFattura = string.Empty;
            string dirXml = Path.GetDirectoryName(fileXmlNotifica);
            string nomeFileXml = Path.GetFileNameWithoutExtension(fileXmlNotifica);

            if (!CercaFileFattura(dirXml, nomeFile, cartellaNotifiche, ref pathFileFattura, ref strErrori))
            {
                return false;
            }

            if (String.IsNullOrEmpty(pathFileFattura))
            {
                strErrori = "Non è stata trovata la fattura corrispondente alla notifica dei metadati: " + nomeFileXml;
                return false;
            }

            if (isPa)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.METADATI_FATTURA;
                dati.idSdi = metadati.IdentificativoSdI;
                dati.nomeFileFattura = metadati.NomeFile;

                dati.AddFatturaPassiva(pathFileFattura, metadati.Formato, metadati.Note, cartellaLavoro);
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.METADATI_FATTURA;
                dati.idSdi = metadatiPriv.IdentificativoSdI;
                dati.nomeFileFattura = metadatiPriv.NomeFile;
                dati.hash = metadatiPriv.Hash;

                dati.AddFatturaPassiva(pathFileFattura, metadatiPriv.Formato, metadatiPriv.Note, cartellaLavoro);
            }

            return true;
        }

        private bool AnalizzaNotificaAttestazioneMancataConsegna(string fileXmlNotifica, ref DatiNotificheSdi dati, ref string strErrori)
        {
            bool isPA = false;
            AttestazioneTrasmissioneFattura_Type notificaAttestazione = null;
            Notifiche_Privati.RicevutaImpossibilitaRecapito_Type notificaAttestazionePriv = null;

            try
            {
                notificaAttestazione = (AttestazioneTrasmissioneFattura_Type)CastingNotificaSdi(fileXmlNotifica, typeof(AttestazioneTrasmissioneFattura_Type));
                isPA = true;
            }
            catch (Exception exc)
            {
                notificaAttestazionePriv = (Notifiche_Privati.RicevutaImpossibilitaRecapito_Type)CastingNotificaSdi(fileXmlNotifica, typeof(Notifiche_Privati.RicevutaImpossibilitaRecapito_Type));
                isPA = false;
            }

            if (notificaAttestazione == null && notificaAttestazionePriv == null)
            {
                strErrori = "La mail risulta essere una notifica SDI di attestazione impossibilità consegna alla PA/privato ma la procedura non è riuscita a deserializzarla";
                return false;
            }


            if (isPA)
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA;
                dati.idSdi = notificaAttestazione.IdentificativoSdI;
                dati.nomeFileFattura = notificaAttestazione.NomeFile;
                dati.descrizione = notificaAttestazione.Note;
            }
            else
            {
                dati.tipo = DatiNotificheSdi.TipoNotifica.IMPOSSIBILITA_RECAPITO_PA;
                dati.idSdi = notificaAttestazionePriv.IdentificativoSdI;
                dati.nomeFileFattura = notificaAttestazionePriv.NomeFile;
                dati.descrizione = notificaAttestazionePriv.Note;
                dati.hash = notificaAttestazionePriv.Hash;
            }

            return true;
        }

        private bool CercaAllegatoNotificaSDI(bool bAttive, string filtroRicercaNotificheSdi_AttachmentName_Attive, EmailWrapper em, string cartellaLavoro, ref string fileXmlNotifica, ref string strErrori)
        {
            fileXmlNotifica = null;
            try
            {
                for (int a = 0; a < em.NumAttachedMessages; a++)
                {
                    EmailWrapper subMail = em.GetAttachedMessage(a);

                    for (int s = 0; s < subMail.NumAttachments; s++)
                    {
                        string subMailAttachmentNameString = subMail.GetAttachmentFilename(s).ToLower();

                        if (bAttive)
                        {
                            if (subMailAttachmentNameString.Contains(filtroRicercaNotificheSdi_AttachmentName_Attive.ToLower())
                                && ((Path.GetExtension(subMailAttachmentNameString) == ".xml")
                                    || ((Path.GetExtension(subMailAttachmentNameString) == ".zip") && subMailAttachmentNameString.ToUpper().Contains("_AT_"))))
                            {
                                subMail.SaveAttachedFile(s, cartellaLavoro);
                                fileXmlNotifica = Path.Combine(cartellaLavoro, subMailAttachmentNameString);
                                return true;//Notifica SDI lato PEC trovata reale
                            }
                            continue;
                        }
                        else
                        {
                            if (subMailAttachmentNameString.ToUpper().Contains("_MT_") || subMailAttachmentNameString.ToUpper().Contains("_DT_") || subMailAttachmentNameString.ToUpper().Contains("_SE_"))
                            {
                                if (Path.GetExtension(subMailAttachmentNameString) == ".xml")
                                {
                                    fileXmlNotifica = Path.Combine(cartellaLavoro, subMailAttachmentNameString);
                                }
                            }
                        }
                        subMail.SaveAttachedFile(s, cartellaLavoro);
                    }
                }

                return true;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
        }

        private bool CercaFileFattura(string cartellaDiRicerca, string nomeFileFatturaDaCercare, string cartellaBaseDestinazione, ref string pathFileFattura, ref string strErrori)
        {
            pathFileFattura = string.Empty;
            string[] files = System.IO.Directory.GetFiles(cartellaDiRicerca, nomeFileFatturaDaCercare);
            if (files.Length > 1)
            {
                strErrori = "Nella cartella " + cartellaDiRicerca + " è stato trovato più di un file che soddisfa la stringa " + nomeFileFatturaDaCercare;
                return false;
            }
            else if (files.Length == 1)
            {
                string fileCorrente = files[0];
                Random rnd = new Random();
                string cartellaDestinazioneSpecifica = Path.Combine(cartellaBaseDestinazione, rnd.Next(UPPER_VALUE_RANDOM).ToString());
                if (!System.IO.Directory.Exists(cartellaDestinazioneSpecifica))
                {
                    System.IO.Directory.CreateDirectory(cartellaDestinazioneSpecifica);
                }
                pathFileFattura = Path.Combine(cartellaDestinazioneSpecifica, Path.GetFileName(fileCorrente));
                File.Move(fileCorrente, pathFileFattura);
                CancellazioneFile(fileCorrente);
                if (!File.Exists(pathFileFattura))
                {
                    strErrori = "Il sistema non è riuscito a copiare il file fattura nel percorso " + pathFileFattura + " possibili problemi di diritti scrittura in cartella";
                    return false;
                }
            }
            return true;
        }

        private XmlNode GetXmlNode(XmlNode node, string tagDaCercare)
        {
            if (string.Compare(node.Name, tagDaCercare, true) == 0)
                return node;

            foreach (XmlNode childNode in node.ChildNodes)
            {
                XmlNode result = GetXmlNode(childNode, tagDaCercare);
                if (result != null)
                    return result;
            }

            return null;
        }

        private object CastingNotificaSdi(string fileXml, Type tipoNotifica)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(fileXml);
            XmlNodeReader xmlReader = new XmlNodeReader(doc.DocumentElement);
            XmlSerializer serializer = new XmlSerializer(tipoNotifica);
            return (serializer.Deserialize(xmlReader));
        }

        private string SerializeXmlToString(object obj, Type tipo)
        {
            MemoryStream stream = new MemoryStream();
            StreamWriter writer = new StreamWriter(stream, Encoding.UTF8);
            XmlSerializer serializerResult = new XmlSerializer(tipo);
            serializerResult.Serialize(writer, obj);
            stream.Seek(0, SeekOrigin.Begin);
            return (new StreamReader(stream).ReadToEnd());
        }

        private string FindChilkatAssemblyPath()
        {
            if (!string.IsNullOrEmpty(PathChilkatAssembly))
                return PathChilkatAssembly;

            return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "ChilkatDotNet2.dll");
        }

        private void CancellazioneFile(string file)
        {
            try
            {
                File.Delete(file);
            }
            catch { }
        }

        private void CancellazioneDrectory(string directory)
        {
            try
            {
                Directory.Delete(directory, true);
            }
            catch { }
        }

        private bool IsValidMailAddress(string eMailAddress)
        {
            try
            {
                MailAddress em = new MailAddress(eMailAddress);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
        }

        private bool ExtractZip(ZipWrapper objZip, string pathZip, string folderDest, ref string strErrori)
        {
            try
            {
                if (Directory.Exists(folderDest))
                {
                    CancellazioneDrectory(folderDest);
                }
                Directory.CreateDirectory(folderDest);

                if (!objZip.OpenZip(pathZip))
                {
                    strErrori = objZip.LastErrorText;
                    return false;
                }
                objZip.UnzipInto(folderDest);
                objZip.CloseZip();

                return true;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
        }

        #endregion
    }
}
