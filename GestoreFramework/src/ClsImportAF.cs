/*
 * Plain data holders with no behaviour of their own. ClsImpInf carries an address, a port,
 * credentials, mailbox names and several text and code values. ClsEmail pairs a message UID with
 * the wrapped Chilkat email, its MIME text and a list of ClsAllegati. Each ClsAllegati records one
 * attachment's Oggetto and an Md5 value.
 */
using GestoreFramework;

using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsImpInf
    {
        public string Indirizzo { get; set; }
        public int Porta { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public string Mailbox { get; set; }
        public string MailboxArchivio { get; set; }
        public string NomeXMLAllegatoCertificazione { get; set; }
        public string IndirizzoPecSdi { get; set; }
        public string CodiceTrasmittente { get; set; }
        public string TestoPreavvisoNonConsegna { get; set; }
        public string PassiveCodDest { get; set; }
    }

    class ClsEmail
    {
        public string UID { get; set; }
        public ChilkatWrapper.EmailWrapper EmailObject { get; set; }
        public List<ClsAllegati> AllegatiObject { get; set; }
        public string EmailMime { get; set; }
    }

    class ClsAllegati
    {
        public string Oggetto { get; set; }
        public string Md5 { get; set; }
    }
}
