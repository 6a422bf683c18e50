// Plays Outlook for the Business File add-in (OutlookBusinessFile.dll, Microsoft), as the stand-in in stubs/Outlook lets it:
// starts the add-in, opens a received mail with an attachment in an inspector and presses the add-in's "Indicizza" button.
// The add-in saves the mail as PDF and its attachment in LOG_EMAIL\<id>\ of the Business File folder, writes LOG_EMAIL\<id>.xml
// for ElroZo and starts ElroZo.exe with it. Usage: OutlookExample.exe [mail.eml]  (without a file, a sample mail is written).
using System;
using System.IO;
using System.Linq;
using IntegrazioneBusinessFile;
using Microsoft.Office.Interop.Outlook;
using Microsoft.Office.Tools.Outlook;
using Microsoft.Office.Tools.Ribbon;
using MimeKit;

namespace OutlookExample
{
    static class Program
    {
        [STAThread]
        static int Main(string[] args)
        {
            string eml = args.Length > 0 ? args[0] : MessaggioDiEsempio();

            // Outlook starts the add-in named in its manifest
            Application outlook = new Application();
            BFAddIn addIn = new BFAddIn(new Factory(), outlook);
            addIn.Initialize();
            addIn.FinishInitialization();

            // the user opens the mail and presses "Indicizza" on the Business File tab
            MailItem mail = (MailItem)outlook.Session.OpenSharedItem(eml);
            Inspector inspector = outlook.Inspectors.Add(mail);
            RibbonButton indicizza = addIn.Ribbons.SelectMany(r => r.Tabs).SelectMany(t => t.Groups).SelectMany(g => g.Items)
                .OfType<RibbonButton>().First(b => b.Name == "btnBusFile");
            indicizza.PerformClick();

            inspector.Close(OlInspectorClose.olDiscard);
            addIn.OnShutdown();

            string logEmail = Path.Combine(Path.GetDirectoryName(typeof(BFAddIn).Assembly.Location), "LOG_EMAIL");
            FileInfo xml = Directory.Exists(logEmail) ? new DirectoryInfo(logEmail).GetFiles("*.xml").OrderBy(f => f.LastWriteTime).LastOrDefault() : null;
            Console.WriteLine(xml != null ? "XML for ElroZo: " + xml.FullName : "No XML written in " + logEmail);
            return xml != null ? 0 : 1;
        }

        /// <summary>A mail received from a supplier with an invoice attached, written as an .eml in the temporary folder.</summary>
        private static string MessaggioDiEsempio()
        {
            MimeMessage messaggio = new MimeMessage();
            messaggio.From.Add(new MailboxAddress("Mario Rossi", "mario.rossi@fornitore.example"));
            messaggio.To.Add(new MailboxAddress("Ufficio acquisti", "acquisti@ditta.example"));
            messaggio.Subject = "Fattura n. 12/2024";
            messaggio.MessageId = Guid.NewGuid().ToString("N") + "@fornitore.example";
            BodyBuilder corpo = new BodyBuilder { TextBody = "Buongiorno,\nin allegato la fattura n. 12/2024.\nCordiali saluti\nMario Rossi" };
            corpo.Attachments.Add("fattura_12_2024.txt", System.Text.Encoding.UTF8.GetBytes("Fattura n. 12/2024 - totale 1.220,00 EUR"));
            messaggio.Body = corpo.ToMessageBody();

            string eml = Path.Combine(Path.GetTempPath(), "OutlookExample_" + messaggio.MessageId.Split('@')[0] + ".eml");
            messaggio.WriteTo(eml);
            return eml;
        }
    }
}
