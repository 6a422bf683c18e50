using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using Microsoft.Office.Tools.Outlook;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace IntegrazioneBusinessFile
{
    /// <summary>
    /// Add-in di Outlook per Business File: tiene il messaggio aperto nell'ispettore, che il pulsante "Indicizza" di MenuBF
    /// salva e passa a ElroZo. Impostazioni dell'add-in (appSettings del suo file di configurazione):
    /// PathDllIntegrazione, cartella di Business File (ElroZo.exe; se manca è la cartella dell'add-in), e ArchiviaEmail
    /// ("S": il messaggio si archivia come .msg invece che come pdf con gli allegati a parte).
    /// </summary>
    public sealed class BFAddIn : OutlookAddInBase
    {
        private const string PR_SMTP_ADDRESS = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E";

        internal Outlook.Application Application;
        private Outlook.Inspectors inspectors;

        internal static string PathDllIntegrazione = string.Empty;
        internal static bool ArchiviaEmail = false;
        internal static Outlook.MailItem ObjMailItem = null;
        /// <summary>"R" messaggio ricevuto, "S" messaggio spedito dall'utente di Outlook</summary>
        internal static string ObjMailItemSenderReceived = string.Empty;

        public BFAddIn(Factory factory, IServiceProvider serviceProvider) : base(factory, serviceProvider)
        {
            Globals.Factory = factory;
        }

        public override void Initialize()
        {
            base.Initialize();
            this.Application = this.GetHostItem<Outlook.Application>(typeof(Outlook.Application), "Application");
            Globals.BFAddIn = this;
            this.Startup += new EventHandler(BFAddIn_Startup);
            this.Shutdown += new EventHandler(BFAddIn_Shutdown);
        }

        private void BFAddIn_Startup(object sender, EventArgs e)
        {
            PathDllIntegrazione = ConfigurationManager.AppSettings["PathDllIntegrazione"] ?? Path.GetDirectoryName(typeof(BFAddIn).Assembly.Location);
            ArchiviaEmail = ConfigurationManager.AppSettings["ArchiviaEmail"] == "S";

            inspectors = this.Application.Inspectors;
            inspectors.NewInspector += new Outlook.InspectorsEvents_NewInspectorEventHandler(Inspectors_NewInspector);
        }

        private void BFAddIn_Shutdown(object sender, EventArgs e)
        {
            if (inspectors != null)
            {
                inspectors.NewInspector -= new Outlook.InspectorsEvents_NewInspectorEventHandler(Inspectors_NewInspector);
            }
            ObjMailItem = null;
        }

        //Messaggio aperto: diventa quello da indicizzare finché il suo ispettore resta aperto
        private void Inspectors_NewInspector(Outlook.Inspector Inspector)
        {
            Outlook.MailItem mailItem = Inspector.CurrentItem as Outlook.MailItem;
            if (mailItem == null)
            {
                return;
            }

            ObjMailItem = mailItem;
            ObjMailItemSenderReceived = mailItem.SenderName == this.Application.Session.CurrentUser.Name ? "S" : "R";

            ((Outlook.InspectorEvents_10_Event)Inspector).Close += new Outlook.InspectorEvents_10_CloseEventHandler(() =>
            {
                if (ObjMailItem == mailItem)
                {
                    ObjMailItem = null;
                }
            });
        }

        /// <summary>
        /// Indirizzo SMTP del mittente (per un mittente Exchange, quello del suo utente Exchange)
        /// </summary>
        internal static string GetSenderSMTPAddress(Outlook.MailItem mail)
        {
            if (mail.SenderEmailType != "EX")
            {
                return mail.SenderEmailAddress;
            }

            Outlook.AddressEntry sender = mail.Sender;
            if (sender == null)
            {
                return null;
            }
            if (sender.AddressEntryUserType == Outlook.OlAddressEntryUserType.olExchangeUserAddressEntry
                || sender.AddressEntryUserType == Outlook.OlAddressEntryUserType.olExchangeRemoteUserAddressEntry)
            {
                Outlook.ExchangeUser exchUser = sender.GetExchangeUser();
                return exchUser != null ? exchUser.PrimarySmtpAddress : null;
            }
            return sender.PropertyAccessor.GetProperty(PR_SMTP_ADDRESS) as string;
        }

        /// <summary>
        /// Indirizzi SMTP dei destinatari
        /// </summary>
        internal static List<string> GetSMTPAddressForRecipients(Outlook.MailItem mail)
        {
            List<string> indirizzi = new List<string>();
            foreach (Outlook.Recipient recip in mail.Recipients)
            {
                try
                {
                    indirizzi.Add(recip.PropertyAccessor.GetProperty(PR_SMTP_ADDRESS).ToString());
                }
                catch (Exception)
                {
                    indirizzi.Add(recip.Name);
                }
            }
            return indirizzi;
        }
    }

    internal sealed partial class Globals
    {
        private static BFAddIn _BFAddIn;
    }

    internal sealed class ThisRibbonCollection : Microsoft.Office.Tools.Ribbon.RibbonCollectionBase
    {
        internal ThisRibbonCollection(Microsoft.Office.Tools.Ribbon.RibbonFactory factory) : base(factory)
        {
        }

        internal MenuBF MenuBF
        {
            get { return this.GetRibbon<MenuBF>(); }
        }
    }
}
