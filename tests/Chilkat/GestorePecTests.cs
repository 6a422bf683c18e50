// Tests of ZalvoLia.GestorePEC reading an SDI notice out of a PEC mail, through the Chilkat wrappers on the stand-in.
using System;
using System.IO;
using ChilkatWrapper;
using Xunit;
using ZalvoLia;

namespace Tests
{
    public class GestorePecTests : IDisposable
    {
        /// <summary>
        /// The same assembly path goes both to the wrappers built in the test and to GestorePEC
        /// through PathChilkatAssembly, so both sides load the library from the test output folder.
        /// </summary>
        private static readonly string PathChilkat = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChilkatDotNet2.dll");
        /// <summary>
        /// Each test instance gets its own folder under the temp path, named with a new GUID. xUnit
        /// builds a new class instance for every InlineData row, so the two rows never see each
        /// other's saved files.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "pec_" + Guid.NewGuid().ToString("N"));

        public GestorePecTests()
        {
            Directory.CreateDirectory(_dir);
        }

        public void Dispose()
        {
            // The recursive delete also removes the .eml, the saved daticert.xml and anything
            // AnalizzaMail writes into the folder.
            Directory.Delete(_dir, true);
        }

        /// <summary>
        /// The two rows use the two namespaces the receipt root element may carry. The first row
        /// builds the receipt without a Hash element and expects dati.hash to be null. The second
        /// includes Hash and expects its text to come through unchanged.
        /// </summary>
        [Theory]
        [InlineData("http://www.fatturapa.gov.it/sdi/messaggi/v1.0", null)]
        [InlineData("http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0", "ABCDEF0123")]
        public void AnalizzaMail_ReadsTheDeliveryReceiptOfAnInvoiceSentToTheSdi(string xmlNamespace, string hash)
        {
            string eml = Path.Combine(_dir, "ricevuta.eml");
            // Replace turns the newline separators of the built message into CRLF, the line ending
            // the MIME message format uses between headers and parts.
            File.WriteAllText(eml, PecMail(xmlNamespace, hash).Replace("\n", "\r\n"));

            // what LetturaNotifiche does with each mail of the mailbox
            EmailWrapper email = new EmailWrapper(PathChilkat);
            Assert.True(email.LoadEml(eml));
            // Only daticert.xml counts as an attachment. The message/rfc822 part postacert.eml is
            // not in NumAttachments, even though it is also inline with a filename.
            Assert.Equal(1, email.NumAttachments);
            Assert.Equal("daticert.xml", email.GetAttachmentFilename(0));
            // Writes daticert.xml into the working folder. Its full path is the second argument to
            // AnalizzaMail below.
            Assert.True(email.SaveAttachedFile(0, _dir));

            GestorePEC gestorePec = new GestorePEC() { PathChilkatAssembly = PathChilkat };
            GestorePEC.TipoNotifica tipoNotifica = GestorePEC.TipoNotifica.NESSUNO;
            object datiNotifica = null;
            string errori = "";
            // The already loaded EmailWrapper is passed in, so the analysis works on the same
            // parsed message and its embedded postacert.eml. The ref arguments start as NESSUNO,
            // null and empty and are filled as outputs. errori doubles as the assertion message,
            // so a failure shows the errors AnalizzaMail reported.
            Assert.True(gestorePec.AnalizzaMail(true, Path.Combine(_dir, "daticert.xml"), "@pec.fatturapa.it", "IT01234567890_", "", email, new ZipWrapper(PathChilkat),
                _dir, "", "preavviso", true, ref tipoNotifica, ref datiNotifica, ref errori), errori);

            Assert.Equal(GestorePEC.TipoNotifica.SDI, tipoNotifica);
            DatiNotificheSdi dati = Assert.IsType<DatiNotificheSdi>(datiNotifica);
            // The RicevutaConsegna root element of the receipt nested inside postacert.eml is what
            // this case maps to CONSEGNA_PA.
            Assert.Equal(DatiNotificheSdi.TipoNotifica.CONSEGNA_PA, dati.tipo);
            Assert.Equal("111", dati.idSdi);
            Assert.Equal("IT01234567890_00001.xml", dati.nomeFileFattura);
            // The expected value is the DataOraConsegna element read as a local time. It is
            // neither DataOraRicezione nor the Date header of the outer mail.
            Assert.Equal(new DateTime(2024, 7, 1, 9, 30, 0), dati.dataConsegna);
            Assert.Equal(hash, dati.hash);
            // The expected id is the outer Message-ID without its angle brackets, which is also
            // the identificativo element in daticert.xml.
            Assert.Equal("opec1@pec.fatturapa.it", dati.uniqueMessageId_EmailNotifica);
        }

        // A PEC mail as the SDI sends it: the certificate data (daticert.xml) and the original mail (postacert.eml) holding the receipt.
        private static string PecMail(string xmlNamespace, string hash)
        {
            // The outer part list (boundary b1) holds a text body, daticert.xml and postacert.eml.
            // The inner one (b2) holds a text body and the receipt XML. The namespace is spliced
            // into the xmlns:types attribute, and the Hash line is emitted only for a non-null
            // hash.
            return @"From: ""Per conto di: sdi01@pec.fatturapa.it"" <posta-certificata@pec.fatturapa.it>
To: mittente@pec.example.it
Subject: POSTA CERTIFICATA: Ricevuta di consegna 00001
Date: Mon, 01 Jul 2024 10:00:00 +0200
Message-ID: <opec1@pec.fatturapa.it>
MIME-Version: 1.0
Content-Type: multipart/mixed; boundary=""b1""

--b1
Content-Type: text/plain; charset=utf-8

Messaggio di posta certificata
--b1
Content-Type: application/xml; name=""daticert.xml""
Content-Disposition: inline; filename=""daticert.xml""

<?xml version=""1.0"" encoding=""UTF-8""?>
<postacert tipo=""posta-certificata"" errore=""nessuno"">
<intestazione><mittente>sdi01@pec.fatturapa.it</mittente><destinatari tipo=""certificato"">mittente@pec.example.it</destinatari><oggetto>Ricevuta di consegna 00001</oggetto></intestazione>
<dati><identificativo>opec1@pec.fatturapa.it</identificativo><msgid>&lt;sdi1@pec.fatturapa.it&gt;</msgid></dati>
</postacert>
--b1
Content-Type: message/rfc822; name=""postacert.eml""
Content-Disposition: inline; filename=""postacert.eml""

From: sdi01@pec.fatturapa.it
To: mittente@pec.example.it
Subject: Ricevuta di consegna 00001
MIME-Version: 1.0
Content-Type: multipart/mixed; boundary=""b2""

--b2
Content-Type: text/plain

Ricevuta di consegna
--b2
Content-Type: application/xml; name=""IT01234567890_00001_RC_001.xml""
Content-Disposition: attachment; filename=""IT01234567890_00001_RC_001.xml""

<?xml version=""1.0"" encoding=""UTF-8""?>
<types:RicevutaConsegna xmlns:types=""" + xmlNamespace + @""" versione=""1.0"">
<IdentificativoSdI>111</IdentificativoSdI>
<NomeFile>IT01234567890_00001.xml</NomeFile>" + (hash != null ? "\n<Hash>" + hash + "</Hash>" : "") + @"
<DataOraRicezione>2024-07-01T09:00:00</DataOraRicezione>
<DataOraConsegna>2024-07-01T09:30:00</DataOraConsegna>
<Destinatario><Codice>AAAAAA</Codice><Descrizione>Ufficio</Descrizione></Destinatario>
<MessageId>123</MessageId>
</types:RicevutaConsegna>
--b2--
--b1--
";
        }
    }
}
