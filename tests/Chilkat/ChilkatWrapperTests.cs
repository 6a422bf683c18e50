// Tests of the Chilkat wrappers (ChilkatWrapper) on the stand-in ChilkatDotNet2.dll (stubs/Chilkat).
// The stand-in refuses UnlockComponent (no licence is made), so the tests call the work methods behind that check.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using ChilkatWrapper;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Cms;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.Utilities.Collections;
using Org.BouncyCastle.X509;
using Xunit;

namespace Tests
{
    /// <summary>
    /// Each test instance works in its own temporary directory, which Dispose deletes with all its
    /// contents.
    /// </summary>
    public class ChilkatWrapperTests : IDisposable
    {
        /// <summary>
        /// Every wrapper in these tests loads the DLL from this path beside the test assembly.
        /// </summary>
        private static readonly string PathChilkat = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChilkatDotNet2.dll");
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "chilkat_" + Guid.NewGuid().ToString("N"));

        public ChilkatWrapperTests()
        {
            Directory.CreateDirectory(_dir);
        }

        public void Dispose()
        {
            Directory.Delete(_dir, true);
        }

        /// <summary>
        /// Zips a folder that has a subfolder, extracts the archive elsewhere, and checks that both
        /// files come back with their relative paths.
        /// </summary>
        [Fact]
        public void ZipWrapper_ZipsAFolderWithItsSubfoldersAndExtractsIt()
        {
            string source = Path.Combine(_dir, "source");
            Directory.CreateDirectory(Path.Combine(source, "sub"));
            File.WriteAllText(Path.Combine(source, "a.txt"), "primo");
            File.WriteAllText(Path.Combine(source, "sub", "b.txt"), "secondo");
            string zipPath = Path.Combine(_dir, "out.zip");

            // as ClsZip.ComprimiPath does, with the Windows-style pattern it builds
            ZipWrapper zip = new ZipWrapper(PathChilkat);
            Assert.True(zip.NewZip(zipPath), zip.LastErrorText);
            // The check on "sub/b.txt" below depends on this call also taking the subfolder, which
            // the second argument asks for.
            Assert.True(zip.AppendFiles(source + @"\*", true), zip.LastErrorText);
            Assert.True(zip.WriteZipAndClose(), zip.LastErrorText);

            // as ClsZip.EstraiFileToPath does
            string dest = Path.Combine(_dir, "dest");
            ZipWrapper unzip = new ZipWrapper(PathChilkat);
            Assert.True(unzip.OpenZip(zipPath), unzip.LastErrorText);
            // The target folder does not exist beforehand; the asserts show that extraction
            // creates it and keeps the "sub" folder.
            Assert.True(unzip.Extract(dest), unzip.LastErrorText);
            Assert.Equal("primo", File.ReadAllText(Path.Combine(dest, "a.txt")));
            Assert.Equal("secondo", File.ReadAllText(Path.Combine(dest, "sub", "b.txt")));
        }

        [Fact]
        public void Crypt2Wrapper_VerifyP7M_ExtractsTheSignedContentAndRejectsATamperedFile()
        {
            byte[] content = Encoding.UTF8.GetBytes("<FatturaElettronica>contenuto firmato</FatturaElettronica>");
            byte[] p7m = Sign(content);
            string signedPath = Path.Combine(_dir, "fattura.xml.p7m");
            string extractedPath = Path.Combine(_dir, "fattura.xml");
            File.WriteAllBytes(signedPath, p7m);

            // One wrapper is used for both checks, so the second result also shows that an earlier
            // success leaves nothing behind that affects it.
            Crypt2Wrapper crypt2 = new Crypt2Wrapper(PathChilkat);
            Assert.True(crypt2.VerifyP7M(signedPath, extractedPath), crypt2.LastErrorText);
            Assert.Equal(content, File.ReadAllBytes(extractedPath));

            // one byte of the signed content changed: the signature no longer holds and nothing is extracted
            int at = IndexOf(p7m, content);
            // Sign keeps the content inside the p7m, so its plain bytes are found there; flipping
            // the lowest bit turns the first byte '<' (0x3C) into '=' (0x3D), which breaks the
            // digest without changing the file's structure.
            p7m[at] ^= 0x01;
            string tamperedPath = Path.Combine(_dir, "alterata.xml.p7m");
            string notExtractedPath = Path.Combine(_dir, "alterata.xml");
            File.WriteAllBytes(tamperedPath, p7m);
            Assert.False(crypt2.VerifyP7M(tamperedPath, notExtractedPath));
            // A verification that fails must not write the output file.
            Assert.False(File.Exists(notExtractedPath));
        }

        [Fact]
        public void MailManWrapper_SendsTheMailThatGestorePecBuildsToAnSmtpServer()
        {
            string attachment = Path.Combine(_dir, "IT01234567890_00001.xml");
            File.WriteAllText(attachment, "<fattura/>");
            // Port 0 lets the OS choose a free port, which is read back when the SMTP port is set.
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            // The one-session server starts before sending, so the connection is accepted.
            Task<string> received = Task.Run(() => ServeOneSmtpSession(listener));

            // the steps of GestorePEC.InvioASdi after its UnlockComponent
            MailManWrapper mailMan = new MailManWrapper(PathChilkat);
            mailMan.SmtpHost = "127.0.0.1";
            mailMan.SmtpPort = ((IPEndPoint)listener.LocalEndpoint).Port;
            // With automatic generation off, the Message-ID header added below is the one the
            // server receives.
            mailMan.AutoGenMessageId = false;
            EmailWrapper email = new EmailWrapper(PathChilkat);
            email.From = "mittente@pec.example.it";
            Assert.True(email.AddTo("SDI", "sdi01@pec.fatturapa.it"));
            email.Subject = "Fattura elettronica";
            email.Body = "testo";
            email.AddHeaderField("X-Priority", "1");
            email.AddFileAttachment(attachment);
            // The Message-ID goes in after the attachment, in the same order as GestorePEC.
            email.AddHeaderField("Message-ID", "VELTADEX_FEL_1234");
            Assert.True(mailMan.SendEmail(email), mailMan.LastErrorText);
            // Closing the connection ends the session, so the server task can finish within the
            // wait below.
            mailMan.CloseSmtpConnection();

            // The wait is capped at ten seconds, so a session that never ends fails the test
            // instead of hanging it.
            Assert.True(received.Wait(10000));
            string data = received.Result;
            listener.Stop();
            Assert.Contains("MAIL FROM:<mittente@pec.example.it>", data);
            Assert.Contains("RCPT TO:<sdi01@pec.fatturapa.it>", data);
            Assert.Contains("Subject: Fattura elettronica", data);
            // The shorter text matches both the "Message-ID" and "Message-Id" spellings of the
            // header.
            Assert.Contains("Message-I", data);
            Assert.Contains("VELTADEX_FEL_1234", data);
            // The attachment's file name travels in the MIME part of the message body, which the
            // server records between DATA and the final dot.
            Assert.Contains("IT01234567890_00001.xml", data);
        }

        // A minimal SMTP server for one session: answers each command and returns all it was sent.
        private static string ServeOneSmtpSession(TcpListener listener)
        {
            // Sends the greeting, then records each line: EHLO or HELO gets 250, DATA gets 354 and
            // then the body is recorded up to a line holding only ".", QUIT gets 221 and ends the
            // loop, and any other command gets "250 ok".
            using (TcpClient client = listener.AcceptTcpClient())
            using (NetworkStream stream = client.GetStream())
            using (StreamReader reader = new StreamReader(stream, Encoding.ASCII))
            using (StreamWriter writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
            {
                StringBuilder all = new StringBuilder();
                writer.WriteLine("220 localhost ESMTP");
                string line;
                // ReadLine returns null when the client closes the connection, which also ends the
                // session when QUIT is never sent.
                while ((line = reader.ReadLine()) != null)
                {
                    all.AppendLine(line);
                    // Commands are compared in upper case, so "quit" and "QUIT" are treated alike;
                    // DATA and QUIT must match exactly.
                    string command = line.ToUpperInvariant();
                    if (command.StartsWith("EHLO") || command.StartsWith("HELO"))
                        writer.WriteLine("250 localhost");
                    else if (command == "DATA")
                    {
                        writer.WriteLine("354 go on");
                        // The terminating "." is not recorded, and lines that start with a dot are
                        // stored as they arrive, without removing the extra dot.
                        while ((line = reader.ReadLine()) != null && line != ".")
                            all.AppendLine(line);
                        writer.WriteLine("250 queued");
                    }
                    else if (command == "QUIT")
                    {
                        writer.WriteLine("221 bye");
                        break;
                    }
                    else
                        writer.WriteLine("250 ok");
                }
                return all.ToString();
            }
        }

        // A CMS signed file (.p7m) with the content inside, signed with a certificate made here.
        private static byte[] Sign(byte[] content)
        {
            // Generates a 2048-bit RSA key and a self-signed certificate (same name as issuer and
            // subject, serial 1), then signs the content with SHA-256 in a CMS SignedData
            // structure.
            RsaKeyPairGenerator keys = new RsaKeyPairGenerator();
            keys.Init(new KeyGenerationParameters(new SecureRandom(), 2048));
            AsymmetricCipherKeyPair pair = keys.GenerateKeyPair();
            X509V3CertificateGenerator certificates = new X509V3CertificateGenerator();
            X509Name name = new X509Name("CN=Firmatario di prova");
            certificates.SetSerialNumber(BigInteger.One);
            certificates.SetIssuerDN(name);
            certificates.SetSubjectDN(name);
            // The certificate is valid from one day before now to one day after, so date checks
            // pass while the test runs.
            certificates.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            certificates.SetNotAfter(DateTime.UtcNow.AddDays(1));
            certificates.SetPublicKey(pair.Public);
            X509Certificate certificate = certificates.Generate(new Asn1SignatureFactory("SHA256WITHRSA", pair.Private));
            CmsSignedDataGenerator generator = new CmsSignedDataGenerator();
            generator.AddSigner(pair.Private, certificate, CmsSignedGenerator.DigestSha256);
            // The certificate travels inside the p7m, so the verifier can find the signer's key
            // without any other file.
            generator.AddCertificates(CollectionUtilities.CreateStore(new[] { certificate }));
            // True keeps the content inside the signed data, which is what lets the content be
            // extracted and found with IndexOf.
            return generator.Generate(new CmsProcessableByteArray(content), true).GetEncoded();
        }

        private static int IndexOf(byte[] data, byte[] part)
        {
            // Tries each start position from 0 to data.Length - part.Length; with 10 bytes of data
            // and a 3-byte part these are starts 0 to 7. First throws if the part is never found.
            return Enumerable.Range(0, data.Length - part.Length + 1).First(i => data.Skip(i).Take(part.Length).SequenceEqual(part));
        }
    }
}
