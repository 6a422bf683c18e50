// Stand-in for Microsoft.Office.Interop.Outlook (Outlook automation): an Application with its session, inspectors and mail items.
// A mail item is read from a mail file (NameSpace.OpenSharedItem), or made new (CreateItem); it is saved as HTML, text or a MIME
// message (MimeKit), and Display shows it in the system's mail program. Attachment, Recipient, AddressEntry, OlSaveAsType and the
// inspector event delegates are the declarations taken from Microsoft (see Outlook.csproj).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text;
using MimeKit;

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>
    /// In the interop assembly these types are the originals, not a program's embedded copies: this attribute takes the place of
    /// System.Runtime.InteropServices.TypeIdentifier for the declarations taken from 008, so that the compiler does not hide them
    /// from the programs that reference the stand-in.
    /// </summary>
    [AttributeUsage(AttributeTargets.Interface | AttributeTargets.Enum | AttributeTargets.Delegate | AttributeTargets.Struct)]
    internal sealed class TypeIdentifierAttribute : Attribute
    {
        public TypeIdentifierAttribute() { }
        public TypeIdentifierAttribute(string scope, string identifier) { }
    }

    public enum OlItemType { olMailItem = 0 }
    public enum OlAttachmentType { olByValue = 1 }
    public enum OlInspectorClose { olSave = 0, olDiscard = 1, olPromptForSave = 2 }
    public enum OlAddressEntryUserType { olExchangeUserAddressEntry = 0, olExchangeRemoteUserAddressEntry = 5, olSmtpAddressEntry = 30 }

    /// <summary>Outlook itself; it is also the service provider that hands itself to the add-ins it starts.</summary>
    [ProgId("Outlook.Application")]
    public class Application : IServiceProvider
    {
        public Application()
        {
            Session = new NameSpace(this);
            Inspectors = new Inspectors();
        }

        public NameSpace Session { get; private set; }
        public Inspectors Inspectors { get; private set; }

        public object CreateItem(OlItemType ItemType)
        {
            return new MailItem(this, null);
        }

        object IServiceProvider.GetService(Type serviceType)
        {
            return serviceType.IsInstanceOfType(this) ? this : null;
        }
    }

    public class NameSpace
    {
        private readonly Application application;

        internal NameSpace(Application application)
        {
            this.application = application;
            CurrentUser = new Destinatario(Environment.UserName, Environment.UserName + "@" + Environment.MachineName);
        }

        /// <summary>The user of the profile: the user of this computer.</summary>
        public Recipient CurrentUser { get; private set; }

        /// <summary>Opens a mail file (a MIME message: .eml, or a .msg saved by this stand-in) as a mail item.</summary>
        public object OpenSharedItem(string Path)
        {
            return new MailItem(application, MimeMessage.Load(Path));
        }
    }

    public class Inspectors : IEnumerable
    {
        private readonly List<Inspector> aperti = new List<Inspector>();

        public event InspectorsEvents_NewInspectorEventHandler NewInspector;

        public int Count { get { return aperti.Count; } }

        /// <summary>Opens an inspector on the item; the add-ins hear of it through NewInspector.</summary>
        public Inspector Add(object Item)
        {
            Inspector inspector = new Inspector(Item);
            aperti.Add(inspector);
            inspector.Chiuso += () => aperti.Remove(inspector);
            if (NewInspector != null) NewInspector(inspector);
            return inspector;
        }

        public IEnumerator GetEnumerator()
        {
            return aperti.ToList().GetEnumerator();
        }
    }

    public interface InspectorEvents_10_Event
    {
        event InspectorEvents_10_CloseEventHandler Close;
    }

    /// <summary>The window of an item.</summary>
    public class Inspector : InspectorEvents_10_Event
    {
        internal event InspectorEvents_10_CloseEventHandler Chiuso;

        internal Inspector(object item)
        {
            CurrentItem = item;
        }

        public object CurrentItem { get; private set; }

        event InspectorEvents_10_CloseEventHandler InspectorEvents_10_Event.Close
        {
            add { Chiuso += value; }
            remove { Chiuso -= value; }
        }

        public void Close(OlInspectorClose SaveMode)
        {
            if (Chiuso != null) Chiuso();
        }
    }

    /// <summary>The main window of Outlook (no explorer is opened by the stand-in).</summary>
    public class Explorer
    {
    }

    public class PropertyAccessor
    {
        private readonly Dictionary<string, object> proprieta;

        internal PropertyAccessor(string smtpAddress)
        {
            // PR_SMTP_ADDRESS, as string8 and as unicode
            proprieta = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
            {
                { "http://schemas.microsoft.com/mapi/proptag/0x39FE001E", smtpAddress },
                { "http://schemas.microsoft.com/mapi/proptag/0x39FE001F", smtpAddress }
            };
        }

        public object GetProperty(string SchemaName)
        {
            object valore;
            if (!proprieta.TryGetValue(SchemaName, out valore))
                throw new COMException("The property \"" + SchemaName + "\" is unknown or cannot be found.");
            return valore;
        }
    }

    public class ExchangeUser
    {
        public string PrimarySmtpAddress { get; internal set; }
    }

    internal class Destinatario : Recipient
    {
        internal Destinatario(string name, string address)
        {
            Name = string.IsNullOrEmpty(name) ? address : name;
            Address = address;
            PropertyAccessor = new PropertyAccessor(address);
        }

        public string Name { get; private set; }
        internal string Address { get; private set; }
        public PropertyAccessor PropertyAccessor { get; private set; }
    }

    /// <summary>An Internet (SMTP) address: no Exchange user behind it.</summary>
    internal class Indirizzo : AddressEntry
    {
        internal Indirizzo(string address)
        {
            PropertyAccessor = new PropertyAccessor(address);
        }

        public ExchangeUser GetExchangeUser()
        {
            return null;
        }

        public OlAddressEntryUserType AddressEntryUserType { get { return OlAddressEntryUserType.olSmtpAddressEntry; } }
        public PropertyAccessor PropertyAccessor { get; private set; }
    }

    internal class Allegato : Attachment
    {
        internal Allegato(string fileName, byte[] contenuto)
        {
            FileName = fileName;
            Contenuto = contenuto;
        }

        public string FileName { get; private set; }
        internal byte[] Contenuto { get; private set; }

        public void SaveAsFile(string Path)
        {
            File.WriteAllBytes(Path, Contenuto);
        }
    }

    public class Recipients : IEnumerable
    {
        internal readonly List<Destinatario> Elenco = new List<Destinatario>();

        public int Count { get { return Elenco.Count; } }

        public IEnumerator GetEnumerator()
        {
            return Elenco.GetEnumerator();
        }
    }

    public class Attachments : IEnumerable
    {
        internal readonly List<Allegato> Elenco = new List<Allegato>();

        public int Count { get { return Elenco.Count; } }

        /// <summary>Attaches a copy of the file Source (by value), named DisplayName or as the file.</summary>
        public Attachment Add(object Source, object Type, object Position, object DisplayName)
        {
            string percorso = (string)Source;
            string nome = DisplayName as string;
            Allegato allegato = new Allegato(string.IsNullOrEmpty(nome) ? System.IO.Path.GetFileName(percorso) : nome, File.ReadAllBytes(percorso));
            Elenco.Add(allegato);
            return allegato;
        }

        public IEnumerator GetEnumerator()
        {
            return Elenco.GetEnumerator();
        }
    }

    public interface _MailItem
    {
        Attachments Attachments { get; }
        void Display(object Modal);
    }

    public class MailItem : _MailItem
    {
        private readonly Application application;
        private readonly string mittente = "";

        internal MailItem(Application application, MimeMessage messaggio)
        {
            this.application = application;
            Attachments = new Attachments();
            Recipients = new Recipients();
            Subject = "";
            Body = "";
            SenderName = "";
            ReceivedByName = "";
            CreationTime = DateTime.Now;
            EntryID = Guid.NewGuid().ToString("N").ToUpperInvariant();
            if (messaggio == null) return;

            Subject = messaggio.Subject ?? "";
            Body = messaggio.TextBody ?? "";
            HTMLBody = messaggio.HtmlBody;
            if (messaggio.Date != DateTimeOffset.MinValue) CreationTime = messaggio.Date.LocalDateTime;
            if (!string.IsNullOrEmpty(messaggio.MessageId)) EntryID = messaggio.MessageId;
            MailboxAddress da = messaggio.From.Mailboxes.FirstOrDefault();
            if (da != null)
            {
                mittente = da.Address;
                SenderName = string.IsNullOrEmpty(da.Name) ? da.Address : da.Name;
            }
            foreach (MailboxAddress a in messaggio.To.Mailboxes.Concat(messaggio.Cc.Mailboxes))
                Recipients.Elenco.Add(new Destinatario(a.Name, a.Address));
            if (Recipients.Count > 0) ReceivedByName = Recipients.Elenco[0].Name;
            foreach (MimePart parte in messaggio.Attachments.OfType<MimePart>())
            {
                using (MemoryStream contenuto = new MemoryStream())
                {
                    parte.Content.DecodeTo(contenuto);
                    Attachments.Elenco.Add(new Allegato(parte.FileName, contenuto.ToArray()));
                }
            }
        }

        public Attachments Attachments { get; private set; }
        public Recipients Recipients { get; private set; }
        public string Subject { get; set; }
        public string Body { get; set; }
        public string HTMLBody { get; set; }
        public string SenderName { get; private set; }
        public string SenderEmailAddress { get { return mittente; } }
        /// <summary>"SMTP": the stand-in knows Internet addresses only.</summary>
        public string SenderEmailType { get { return "SMTP"; } }
        public AddressEntry Sender { get { return mittente == "" ? null : new Indirizzo(mittente); } }
        public string To { get { return string.Join("; ", Recipients.Elenco.Select(r => r.Name)); } }
        public string ReceivedByName { get; private set; }
        public DateTime CreationTime { get; private set; }
        public string EntryID { get; private set; }

        /// <summary>Saves the item as HTML (olHTML), text (olTXT) or, for the other types and by default, a MIME message.</summary>
        public void SaveAs(string Path, object Type)
        {
            OlSaveAsType tipo = Type is OlSaveAsType ? (OlSaveAsType)Type : OlSaveAsType.olMSG;
            if (tipo == OlSaveAsType.olHTML)
                File.WriteAllText(Path, Html(), Encoding.UTF8);
            else if (tipo == OlSaveAsType.olTXT)
                File.WriteAllText(Path, Testo(), Encoding.UTF8);
            else
                Mime().WriteTo(Path);
        }

        /// <summary>Opens an inspector on the item and shows the message in the system's mail program.</summary>
        public void Display(object Modal)
        {
            application.Inspectors.Add(this);
            string eml = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".eml");
            MimeMessage messaggio = Mime();
            messaggio.Headers.Add("X-Unsent", "1");
            messaggio.WriteTo(eml);
            Process.Start(eml);
        }

        /// <summary>The header lines that Outlook writes before the body of a saved item.</summary>
        private List<KeyValuePair<string, string>> Intestazione()
        {
            List<KeyValuePair<string, string>> righe = new List<KeyValuePair<string, string>>
            {
                new KeyValuePair<string, string>("Da", mittente == "" ? SenderName : SenderName + " <" + mittente + ">"),
                new KeyValuePair<string, string>("Inviato", CreationTime.ToString("dddd d MMMM yyyy HH:mm")),
                new KeyValuePair<string, string>("A", To),
                new KeyValuePair<string, string>("Oggetto", Subject)
            };
            if (Attachments.Count > 0)
                righe.Add(new KeyValuePair<string, string>("Allegati", string.Join("; ", Attachments.Elenco.Select(a => a.FileName))));
            return righe;
        }

        private string Testo()
        {
            return string.Concat(Intestazione().Select(r => r.Key + ": " + r.Value + "\r\n")) + "\r\n" + Body;
        }

        private string Html()
        {
            string corpo = !string.IsNullOrEmpty(HTMLBody) ? HTMLBody : "<pre>" + WebUtility.HtmlEncode(Body) + "</pre>";
            return "<html><head><meta charset=\"utf-8\"><title>" + WebUtility.HtmlEncode(Subject) + "</title></head><body><p>"
                + string.Concat(Intestazione().Select(r => "<b>" + r.Key + ":</b> " + WebUtility.HtmlEncode(r.Value) + "<br>"))
                + "</p><hr>" + corpo + "</body></html>";
        }

        private MimeMessage Mime()
        {
            MimeMessage messaggio = new MimeMessage();
            if (mittente != "") messaggio.From.Add(new MailboxAddress(SenderName, mittente));
            foreach (Destinatario d in Recipients.Elenco) messaggio.To.Add(new MailboxAddress(d.Name, d.Address));
            messaggio.Subject = Subject;
            messaggio.Date = CreationTime;
            BodyBuilder corpo = new BodyBuilder { TextBody = Body, HtmlBody = HTMLBody };
            foreach (Allegato a in Attachments.Elenco) corpo.Attachments.Add(a.FileName, a.Contenuto);
            messaggio.Body = corpo.ToMessageBody();
            return messaggio;
        }
    }
}
