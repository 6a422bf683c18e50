using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using IntegrazioneBusinessFile;
using Microsoft.Office.Interop.Outlook;
using Microsoft.Office.Tools.Outlook;
using Microsoft.Office.Tools.Ribbon;
using MimeKit;
using UglyToad.PdfPig;
using Utility;
using UtilityOutlook;
using Xunit;

namespace Tests.Outlook
{
    /// <summary>
    /// Il percorso dell'esempio (stubs/Outlook/Example) che fa la parte di Outlook: l'add-in di Business File riceve un messaggio con
    /// un allegato, il suo pulsante "Indicizza" salva il messaggio in PDF e l'allegato, scrive l'XML per ElroZo e avvia ElroZo, che
    /// qui è uno script che annota il file ricevuto. L'XML si rilegge come lo legge ElroZo (ClsUtilityXml, OutlookIntegrazione).
    /// </summary>
    public class OutlookAddInTests : IDisposable
    {
        private readonly string cartellaBF = Path.Combine(Path.GetTempPath(), "OutlookBF_" + Guid.NewGuid().ToString("N"));
        private readonly string cartellaCorrente = Environment.CurrentDirectory;

        public OutlookAddInTests()
        {
            Directory.CreateDirectory(cartellaBF);
            // ElroZo: annota il file che riceve (l'add-in avvia "ElroZo.exe" della cartella corrente)
            string elrozo = Path.Combine(cartellaBF, "ElroZo.exe");
            File.WriteAllText(elrozo, "#!/bin/sh\nprintf '%s' \"$1\" > argomento.txt\n");
            Process.Start("chmod", "+x \"" + elrozo + "\"").WaitForExit();
            Environment.CurrentDirectory = cartellaBF;
        }

        public void Dispose()
        {
            Environment.CurrentDirectory = cartellaCorrente;
            Directory.Delete(cartellaBF, true);
        }

        private string Messaggio()
        {
            MimeMessage messaggio = new MimeMessage();
            messaggio.From.Add(new MailboxAddress("Mario Rossi", "mario.rossi@fornitore.example"));
            messaggio.To.Add(new MailboxAddress("Ufficio acquisti", "acquisti@ditta.example"));
            messaggio.Subject = "Fattura n. 12/2024";
            messaggio.MessageId = "fattura-12-2024@fornitore.example";
            messaggio.Date = new DateTimeOffset(2024, 3, 5, 9, 30, 0, TimeSpan.Zero);
            BodyBuilder corpo = new BodyBuilder { TextBody = "In allegato la fattura n. 12/2024." };
            corpo.Attachments.Add("fattura.txt", System.Text.Encoding.UTF8.GetBytes("totale 1.220,00 EUR"));
            messaggio.Body = corpo.ToMessageBody();
            string eml = Path.Combine(cartellaBF, "messaggio.eml");
            messaggio.WriteTo(eml);
            return eml;
        }

        [Fact]
        public void IlPulsanteDellAddInScriveLXmlCheElroZoLegge()
        {
            Application outlook = new Application();
            BFAddIn addIn = new BFAddIn(new Factory(), outlook);
            addIn.Initialize();
            addIn.FinishInitialization();
            typeof(BFAddIn).GetField("PathDllIntegrazione", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, cartellaBF);

            Inspector inspector = outlook.Inspectors.Add(outlook.Session.OpenSharedItem(Messaggio()));
            addIn.Ribbons.SelectMany(r => r.Tabs).SelectMany(t => t.Groups).SelectMany(g => g.Items)
                .OfType<RibbonButton>().First(b => b.Name == "btnBusFile").PerformClick();
            inspector.Close(OlInspectorClose.olDiscard);
            addIn.OnShutdown();

            // ElroZo è stato avviato con l'XML (l'add-in non ne attende la fine)
            string argomento = Path.Combine(cartellaBF, "argomento.txt");
            for (int i = 0; i < 100 && !File.Exists(argomento); i++) System.Threading.Thread.Sleep(100);
            string xml = File.ReadAllText(argomento).Replace('\\', '/');
            Assert.True(File.Exists(xml));

            OutlookIntegrazione letto = (OutlookIntegrazione)ClsUtilityXml.DeSerializeFromFile(xml, typeof(OutlookIntegrazione));
            Assert.Equal(Path.GetFileNameWithoutExtension(xml), letto.MsgID);
            Assert.Equal("mario.rossi@fornitore.example", letto.Sender);
            Assert.Equal(new[] { "acquisti@ditta.example" }, letto.Receives);
            Assert.Equal("Fattura n. 12/2024", letto.Oggetto);
            Assert.Equal("In allegato la fattura n. 12/2024.", letto.MailBody);
            Assert.Equal("R", letto.MailSenderReceived);
            Assert.Equal("fattura-12-2024@fornitore.example", letto.MailEntryID);

            // il messaggio in PDF e l'allegato, nella cartella del messaggio sotto LOG_EMAIL
            string pdf = letto.PathFile.Replace('\\', '/');
            Assert.Equal(Path.Combine(cartellaBF, "LOG_EMAIL", letto.MsgID, letto.MsgID + ".pdf"), pdf);
            using (PdfDocument documento = PdfDocument.Open(pdf))
            {
                string testo = string.Join(" ", documento.GetPages().Select(p => p.Text));
                Assert.Contains("Fattura n. 12/2024", testo);
                Assert.Contains("In allegato la fattura", testo);
            }
            Assert.Equal("totale 1.220,00 EUR", File.ReadAllText(Path.Combine(Path.GetDirectoryName(pdf), "fattura.txt")));
        }
    }
}
