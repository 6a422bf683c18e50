/*
 * Checks page acquisition and PDF saving in ImpostaScanner, using the "File scanner" device, which
 * takes its pages from the image folder named by TWAIN_SCANNER_PAGES. Each test instance writes
 * three PNG sheets of different widths into a new temp folder, points the variable at it and
 * creates the destination subfolder. Dispose restores the variable and deletes the whole tree. The
 * tests reach the form's private controls by reflection through Campo. They recognise each saved
 * page by the width of the single image on it, read back from the PDF with PdfPig.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BF_Twain;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using UglyToad.PdfPig;
using Xunit;

namespace Tests.Scanner
{
    /// <summary>
    /// Acquisizione con ImpostaScanner dallo scanner del sostituto TWAIN (le pagine sono le immagini della cartella indicata in
    /// TWAIN_SCANNER_PAGES) e salvataggio in PDF nella cartella di destinazione, come la apre Scanner.Acquisisci.
    /// </summary>
    [Collection("GestoreMessaggi")]
    public class ScannerTests : IDisposable
    {
        /// <summary>
        /// A Guid in the name gives every instance a folder of its own.
        /// </summary>
        private readonly string pagine = Path.Combine(Path.GetTempPath(), "Scanner_" + Guid.NewGuid().ToString("N"));
        private readonly string destinazione;
        /// <summary>
        /// Null when the variable was not set; setting null again in Dispose then removes it.
        /// </summary>
        private readonly string variabilePrecedente = Environment.GetEnvironmentVariable("TWAIN_SCANNER_PAGES");

        public ScannerTests()
        {
            // Placed inside the pages folder, so the recursive delete in Dispose also removes the
            // saved PDFs.
            destinazione = Path.Combine(pagine, "documenti");
            Directory.CreateDirectory(destinazione);
            ClsGestioneMessaggi.SetMessaggiArray(true);
            // tre fogli nel caricatore: 300x400, 320x400 e 340x400 pixel
            for (int n = 0; n < 3; n++)
            {
                // Widths 300, 320 and 340 make every page identifiable after saving.
                using (Bitmap foglio = new Bitmap(300 + 20 * n, 400))
                {
                    using (Graphics g = Graphics.FromImage(foglio))
                    {
                        g.Clear(Color.White);
                        g.FillRectangle(Brushes.Black, 20, 20, 100 + 50 * n, 30);
                    }
                    foglio.Save(Path.Combine(pagine, "foglio" + n + ".png"), ImageFormat.Png);
                }
            }
            Environment.SetEnvironmentVariable("TWAIN_SCANNER_PAGES", pagine);
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("TWAIN_SCANNER_PAGES", variabilePrecedente);
            ClsGestioneMessaggi.GettMessaggiArray(true);
            Directory.Delete(pagine, true);
        }

        /// <summary>
        /// Reads a private instance field by name. If no such field exists, GetField returns null
        /// and the call throws.
        /// </summary>
        private static T Campo<T>(object oggetto, string nome)
        {
            return (T)oggetto.GetType().GetField(nome, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(oggetto);
        }

        /// <summary>Apre la maschera, imposta il tipo di acquisizione, acquisisce, esegue agisci e salva; restituisce i file scritti.</summary>
        private List<string> AcquisisciESalva(int tipoAcquisizione, Action<ImpostaScanner> agisci)
        {
            // Stays null unless ImmagineSalvata fires; the assertion after the using block catches
            // a save that raised no event.
            List<string> salvati = null;
            using (ImpostaScanner frm = new ImpostaScanner(destinazione))
            {
                frm.ImmagineSalvata += (s, e) => salvati = ((ScannerEventArgs)e).ScannerFiles;
                frm.Show();
                Application.DoEvents();

                // The device already chosen when the form opens.
                Assert.Equal("File scanner", Campo<RadDropDownList>(frm, "devicesComboBox").Text);
                UcParametriScanner parametri = Campo<UcParametriScanner>(frm, "ucParametriScanner1");
                // The tests use index 1 for one multipage PDF and index 0 for one PDF per page.
                Campo<RadDropDownList>(parametri, "cmbTipoAcquisizione").SelectedIndex = tipoAcquisizione;

                Campo<RadMenuItem>(frm, "btnNuovaScanzione").PerformClick();
                Application.DoEvents();
                agisci(frm);
                Campo<RadMenuItem>(frm, "btnSalva").PerformClick();
                frm.Close();
            }
            Assert.NotNull(salvati);
            return salvati;
        }

        /// <summary>
        /// Returns one width per PDF page, in page order. Single throws when a page holds no image
        /// or more than one.
        /// </summary>
        private static List<double> LarghezzeImmagini(string pdf)
        {
            using (PdfDocument documento = PdfDocument.Open(pdf))
            {
                return documento.GetPages().Select(p => p.GetImages().Single().WidthInSamples * 1.0).ToList();
            }
        }

        [Fact]
        public void IFogliDelCaricatoreSiSalvanoInUnPdfMultipagina()
        {
            List<string> salvati = AcquisisciESalva(1, frm => { });

            // Assert.Single also returns the only path.
            string pdf = Assert.Single(salvati);
            Assert.True(File.Exists(pdf));
            Assert.Equal(new double[] { 300, 320, 340 }, LarghezzeImmagini(pdf));
        }

        [Fact]
        public void LaPaginaEliminataNonSiSalvaELeAltreVannoInUnFileCiascuna()
        {
            List<string> salvati = AcquisisciESalva(0, frm =>
            {
                // torna alla prima pagina e la elimina
                Campo<RadButton>(frm, "primoImageButton").PerformClick();
                Campo<RadMenuItem>(frm, "btnEliminaFileCorrente").PerformClick();
            });

            // With index 0, each remaining page is a file of its own: 320 in the first and 340 in
            // the second.
            Assert.Equal(2, salvati.Count);
            Assert.Equal(new double[] { 320 }, LarghezzeImmagini(salvati[0]));
            Assert.Equal(new double[] { 340 }, LarghezzeImmagini(salvati[1]));
        }

        [Fact]
        public void SeIlSalvataggioNonRiesceLePagineAcquisiteRestano()
        {
            using (ImpostaScanner frm = new ImpostaScanner(destinazione))
            {
                frm.Show();
                Application.DoEvents();
                Campo<RadMenuItem>(frm, "btnNuovaScanzione").PerformClick();
                Application.DoEvents();

                // la cartella di destinazione non c'è più: il PDF non si scrive
                Directory.Delete(destinazione);
                Campo<RadMenuItem>(frm, "btnSalva").PerformClick();
                // The failed save keeps all three acquired pages in the form's _images collection.
                Assert.Equal(3, Campo<Vintasoft.Twain.AcquiredImageCollection>(frm, "_images").Count);

                // tornata la cartella, le stesse pagine si salvano
                Directory.CreateDirectory(destinazione);
                Campo<RadMenuItem>(frm, "btnSalva").PerformClick();
                // After a save that succeeds, the collection is emptied.
                Assert.Empty(Campo<Vintasoft.Twain.AcquiredImageCollection>(frm, "_images"));
                // Counts pages across every PDF written, so the check holds however the pages are
                // split into files.
                Assert.Equal(3, Directory.GetFiles(destinazione, "*.pdf").Sum(f => LarghezzeImmagini(f).Count));
                frm.Close();
            }
        }
    }
}
