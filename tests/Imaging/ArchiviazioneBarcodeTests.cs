/*
 * The barcode batch archive is run end to end on scanned PDFs made by the tests. The constructor
 * routes messages to ToGestore, sets the Italian culture, enters through the shared DatabaseBatch
 * fixture and creates fresh Input and Lavoro folders, which Dispose deletes again after restoring
 * the culture. Each test builds a PDF from PNG pages, either ZXing Code 128 barcodes or plain
 * text, with PdfPig, runs ArchConBarcode over the input folder, and then checks the subfolders
 * found under the work folder (Spezzati, Lavorati, NonArchiviati, Esclusi) or the documents stored
 * in the archive. The generic-barcode test also creates, once per database, the category and the
 * barcode parameters it depends on.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using GestoreFramework;
using GestoreMessaggi;
using IntegrazioneSdk;
using Tests.Batch;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Writer;
using Utility;
using VelneNex;
using Xunit;
using ZXing;

namespace Tests.Imaging
{
    /// <summary>
    /// L'archiviazione tramite barcode (VelneNex) come la lancia TorleLio dopo i controlli di licenza e il login: i barcode letti
    /// pagina per pagina dividono il PDF scansionato in un file per documento, che inizia con la pagina del suo barcode; con i
    /// barcode generici ogni documento è archiviato nella categoria dei parametri del barcode, con il suo barcode tra gli attributi.
    /// </summary>
    [Collection("Batch")]
    public class ArchiviazioneBarcodeTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so each test gets its own folder under the
        /// temp path.
        /// </summary>
        private readonly string cartella = Path.Combine(Path.GetTempPath(), "Barcode_" + Guid.NewGuid().ToString("N"));
        private readonly string cartellaInput, cartellaLavoro;
        /// <summary>
        /// Read before the constructor changes it, so Dispose can put back the thread's culture.
        /// </summary>
        private readonly CultureInfo cultura = Thread.CurrentThread.CurrentCulture;

        public ArchiviazioneBarcodeTests(DatabaseBatch database)
        {
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
            database.EntraDopoIlLogin();
            // FullName gives the absolute path handed to the archiving call.
            cartellaInput = Directory.CreateDirectory(Path.Combine(cartella, "Input")).FullName;
            cartellaLavoro = Directory.CreateDirectory(Path.Combine(cartella, "Lavoro")).FullName;
        }

        public void Dispose()
        {
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            Thread.CurrentThread.CurrentCulture = cultura;
            // Recursive, so every output subfolder created by the run goes too.
            Directory.Delete(cartella, true);
        }

        [Fact]
        public void IlPdfScansionatoSiDivideAlleSuePagineConIlBarcode()
        {
            // 5 pagine: il barcode del primo documento a pagina 1, quello del secondo a pagina 3, le altre pagine senza barcode
            string scansione = Path.Combine(cartellaInput, "scansione.pdf");
            // The barcode pages 1 and 3 mark where each document starts.
            ScriviPdf(scansione, PaginaConBarcode("NTSP#0000001"), PaginaSenzaBarcode("pagina 2"),
                      PaginaConBarcode("NTSP#0000002"), PaginaSenzaBarcode("pagina 4"), PaginaSenzaBarcode("pagina 5"));

            using (ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk())
            {
                // Log() is evaluated only after the archiving call returns, so a failed assertion
                // shows the .txt logs that run wrote.
                Assert.True(new ArchConBarcode(true, sdk).ArchiviazioneTramiteBarcode(true, false, opzioniArchSeFilePresente.NON_ARCHIVIARE, true, false, false,
                    cartellaLavoro, cartellaInput, false, 0, false), Log());
            }

            // Single() also checks that exactly one Spezzati folder exists, at whatever depth the
            // run created it.
            string spezzati = Directory.GetDirectories(cartellaLavoro, "Spezzati", SearchOption.AllDirectories).Single();
            // Sorted by name so index 0 is the document of the first barcode.
            string[] documenti = Directory.GetFiles(spezzati).OrderBy(f => f).ToArray();
            Assert.Equal(new[] { "scansione_1.pdf", "scansione_2.pdf" }, documenti.Select(Path.GetFileName));
            // Pages 1-2 form the first document and pages 3-5 the second: 2 and 3 pages.
            Assert.Equal(new[] { 2, 3 }, documenti.Select(NumeroPagine));

            // ogni documento inizia con la pagina del suo barcode
            Assert.Equal("NTSP#0000001", BarcodePrimaPagina(documenti[0]));
            // The barcode is read back from the image, proving the split kept the page order.
            Assert.Equal("NTSP#0000002", BarcodePrimaPagina(documenti[1]));

            // il file di partenza passa tra i lavorati
            Assert.Empty(Directory.GetFiles(cartellaInput));
            // The source PDF must end up in Lavorati under its own name.
            Assert.True(File.Exists(Path.Combine(Directory.GetDirectories(cartellaLavoro, "Lavorati", SearchOption.AllDirectories).Single(), "scansione.pdf")));
        }

        [Fact]
        public void IDocumentiConBarcodeGenericoSonoArchiviatiNellaCategoriaDeiParametri()
        {
            // Must run before archiving, because the parameters it writes name the target
            // category.
            int codCategoria = CategoriaBarcodeGenerici();
            // Expected split: posta_1 with pages 1-2 and posta_2 with page 3.
            ScriviPdf(Path.Combine(cartellaInput, "posta.pdf"), PaginaConBarcode("NTSP#0000011"), PaginaSenzaBarcode("allegato"), PaginaConBarcode("NTSP#0000012"));

            using (ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk())
            {
                // The call differs from the first test only in its second argument.
                Assert.True(new ArchConBarcode(true, sdk).ArchiviazioneTramiteBarcode(true, true, opzioniArchSeFilePresente.NON_ARCHIVIARE, true, false, false,
                    cartellaLavoro, cartellaInput, false, 0, false), Log());
            }

            // un documento per barcode, con il barcode nel suo attributo e il file diviso nell'archivio
            List<ClsDocumento> archiviati = ClsDocumento.GetAllListaDocumentiByCodDitta(codCategoria, DatabaseBatch.Ditta)
                .Select(id => ClsDocumento.GetDocumentoById(codCategoria, id, false)).ToList();
            // Sorted because the order in which documents come back is not relied on.
            Assert.Equal(new[] { "NTSP#0000011", "NTSP#0000012" },
                archiviati.Select(d => d.ValoriCorpo.Single(v => v.CorpoCat.Nome == ClsIntegrazioneSdk.CampoBarcodeNtsp).Valore).OrderBy(v => v));
            // NomeFileOriginale holds the name of the split file each document came from.
            Assert.Equal(new[] { "posta_1.pdf", "posta_2.pdf" },
                archiviati.Select(d => d.ValoriCorpo.Single(v => v.CorpoCat.Nome == "NomeFileOriginale").Valore).OrderBy(v => v));

            // i file divisi e archiviati lasciano la cartella di lavoro, nessuno tra i non archiviati
            Assert.Empty(Directory.GetFiles(Directory.GetDirectories(cartellaLavoro, "Spezzati", SearchOption.AllDirectories).Single()));
            // An empty NonArchiviati folder means no split file failed to archive.
            Assert.Empty(Directory.GetFiles(Directory.GetDirectories(cartellaLavoro, "NonArchiviati", SearchOption.AllDirectories).Single()));
        }

        /// <summary>La categoria dei barcode generici, con l'attributo del barcode, indicata nei parametri del barcode.</summary>
        private static int CategoriaBarcodeGenerici()
        {
            const string descrizione = "Barcode generici";
            // Looked up by description, so later tests on the same database reuse the category
            // made by the first one.
            TestaCategoria testata = ClsCategoria.GetTestateOrderBy("Descrizione").SingleOrDefault(t => t.Descrizione == descrizione);
            if (testata == null)
            {
                ClsCategoria categoria = new ClsCategoria(null);
                categoria.TestataCAT.Descrizione = descrizione;
                categoria.CorpoCAT = new List<CorpoCategoria>
                {
                    new CorpoCategoria(null) { Nome = ClsIntegrazioneSdk.CampoBarcodeNtsp, Descrizione = "Barcode", Tipo = "A", Lunghezza = 50, Posizione = 1, Visibile = true, ValDefault = "" }
                };
                // Empty lists save the category with no file-name rules, visibility users or
                // barcode mappings.
                categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
                categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
                categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
                // On failure the message joins the descriptions in the error list.
                Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, ClsGestioneMessaggi.GetListaMessaggiErrore().Select(e => e.Descrizione)));
                // Read again to get the Codice assigned when saving.
                testata = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == descrizione);

                // Registers .pdf for the test group; done only on creation, like the next line.
                new global::DB.TipiFileGestiti { CodGruppo = DatabaseBatch.Gruppo, Estensione = ".pdf", Descrizione = "PDF" }.Insert();
                // Row 1 of the barcode parameters is updated to send generic barcodes to this
                // category, with generic handling on and specific handling off.
                new global::DB.Barcode_Parametri { id = 1, PercentualeTolleranza = 90, CodCategoriaArchiviazioneBarcodeGenerici = testata.Codice, GestisciBarcodeGenerici = "S", GestisciBarcodeSpecifici = "N" }.Update();
            }
            // Codice is nullable; Value throws if the saved category has none.
            return testata.Codice.Value;
        }

        private string Log()
        {
            // Gathers the text of every .txt file at any depth under the work folder, one after
            // another.
            return string.Join(Environment.NewLine, Directory.GetFiles(cartellaLavoro, "*.txt", SearchOption.AllDirectories).Select(File.ReadAllText));
        }

        [Fact]
        public void UnFileSenzaBarcodeNellaPrimaPaginaVieneEscluso()
        {
            string scansione = Path.Combine(cartellaInput, "senzabarcode.pdf");
            // The barcode on page 2 does not rescue the file: the first page has none.
            ScriviPdf(scansione, PaginaSenzaBarcode("pagina 1"), PaginaConBarcode("NTSP#0000003"));

            using (ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk())
            {
                Assert.True(new ArchConBarcode(true, sdk).ArchiviazioneTramiteBarcode(true, false, opzioniArchSeFilePresente.NON_ARCHIVIARE, true, false, false,
                    cartellaLavoro, cartellaInput, false, 0, false));
            }

            // Nothing is split from a file whose first page has no barcode; the whole file moves
            // to Esclusi.
            Assert.Empty(Directory.GetFiles(Directory.GetDirectories(cartellaLavoro, "Spezzati", SearchOption.AllDirectories).Single()));
            Assert.True(File.Exists(Path.Combine(Directory.GetDirectories(cartellaLavoro, "Esclusi", SearchOption.AllDirectories).Single(), "senzabarcode.pdf")));
        }

        private static byte[] PaginaConBarcode(string valore)
        {
            // Code 128 image of 600 by 150 pixels with a 20-pixel margin.
            BarcodeWriter writer = new BarcodeWriter { Format = BarcodeFormat.CODE_128, Options = new ZXing.Common.EncodingOptions { Width = 600, Height = 150, Margin = 20 } };
            using (Bitmap barcode = writer.Write(valore))
            {
                return Png(barcode);
            }
        }

        private static byte[] PaginaSenzaBarcode(string testo)
        {
            // Same size as a barcode page, so only the missing barcode tells them apart.
            using (Bitmap pagina = new Bitmap(600, 150))
            using (Graphics g = Graphics.FromImage(pagina))
            using (Font font = new Font(FontFamily.GenericSansSerif, 24))
            {
                // A new Bitmap is transparent, so the white fill gives a scanned-looking page.
                g.Clear(Color.White);
                g.DrawString(testo, font, Brushes.Black, 20, 50);
                return Png(pagina);
            }
        }

        private static byte[] Png(Bitmap bitmap)
        {
            using (MemoryStream png = new MemoryStream())
            {
                // PNG bytes, the format AddPng takes.
                bitmap.Save(png, ImageFormat.Png);
                return png.ToArray();
            }
        }

        /// <summary>Un PDF di pagine A4, ciascuna con la sua immagine in alto, come le pagine di uno scanner.</summary>
        private static void ScriviPdf(string file, params byte[][] immagini)
        {
            PdfDocumentBuilder builder = new PdfDocumentBuilder();
            foreach (byte[] immagine in immagini)
            {
                // 595 by 842 points is A4 at 72 points per inch.
                PdfPageBuilder pagina = builder.AddPage(595, 842);
                // Corners (50,650) and (530,770) from the bottom-left origin place the image near
                // the top, 480 by 120 points, keeping the 4:1 ratio of 600 by 150.
                pagina.AddPng(immagine, new PdfRectangle(50, 650, 530, 770));
            }
            // Build returns the whole PDF as bytes.
            File.WriteAllBytes(file, builder.Build());
        }

        private static int NumeroPagine(string pdf)
        {
            using (UglyToad.PdfPig.PdfDocument documento = UglyToad.PdfPig.PdfDocument.Open(pdf))
            {
                return documento.NumberOfPages;
            }
        }

        private static string BarcodePrimaPagina(string pdf)
        {
            using (UglyToad.PdfPig.PdfDocument documento = UglyToad.PdfPig.PdfDocument.Open(pdf))
            {
                byte[] png;
                // GetPage is 1-based; the assertion fails if the first image cannot be turned into
                // PNG.
                Assert.True(documento.GetPage(1).GetImages().First().TryGetPng(out png));
                using (Bitmap immagine = new Bitmap(new MemoryStream(png)))
                {
                    // Decode returns null when no barcode is found, so the method returns null and
                    // the comparison fails instead of throwing.
                    return new BarcodeReader().Decode(immagine)?.Text;
                }
            }
        }
    }
}
