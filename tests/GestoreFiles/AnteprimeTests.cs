/*
 * Builds a JPEG, a TIFF and a three-page A4 PDF in memory, writes them into the temporary folder
 * from CartellaDiProva, and checks the thumbnails and page counts that ClsGestoreFiles produces
 * from them. Immagine draws a red field with a blue rectangle, and Pdf places that JPEG on every
 * page, so each thumbnail has known colours at known positions. The path overload of
 * GeneraThumbnail is expected to save a `_thumb` JPEG beside the source. The stream overload
 * returns the image and the page count instead. ColoreAl samples pixels at relative positions, so
 * the colour checks do not depend on the output size.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using GestoreFiles;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Fonts.Standard14Fonts;
using UglyToad.PdfPig.Writer;
using Xunit;

namespace Tests.GestoreFiles
{
    /// <summary>
    /// Anteprime e numero di pagine di ClsGestoreFiles per un PDF, un TIFF e un JPEG che il test crea.
    /// </summary>
    [Collection("GestoreMessaggi")]
    public class AnteprimeTests : CartellaDiProva
    {
        /// <summary>Un'immagine 400x200 rossa con un rettangolo blu, nel formato chiesto.</summary>
        private static byte[] Immagine(ImageFormat formato)
        {
            // The 2:1 aspect ratio fixes the expected sizes: a 100-pixel bound gives 100x50, and a
            // 300-pixel bound gives 300x150.
            using (Bitmap bitmap = new Bitmap(400, 200))
            using (MemoryStream ms = new MemoryStream())
            {
                using (Graphics g = Graphics.FromImage(bitmap))
                {
                    g.Clear(Color.Red);
                    // The rectangle spans x 100–300 and y 50–150, which is the middle half in each
                    // direction. So (0.5, 0.5) falls on blue and (0.1, 0.1) falls on red at any
                    // scale.
                    g.FillRectangle(Brushes.Blue, 100, 50, 200, 100);
                }
                // The Graphics is disposed before saving, so the drawing is finished when the
                // bitmap is encoded.
                bitmap.Save(ms, formato);
                return ms.ToArray();
            }
        }

        /// <summary>Un PDF A4 di tre pagine, ognuna con un titolo e l'immagine JPEG nella meta' superiore.</summary>
        private static byte[] Pdf()
        {
            PdfDocumentBuilder builder = new PdfDocumentBuilder();
            // A Standard 14 font can be used without embedding any font data.
            PdfDocumentBuilder.AddedFont font = builder.AddStandard14Font(Standard14Font.Helvetica);
            byte[] jpeg = Immagine(ImageFormat.Jpeg);
            for (int pagina = 1; pagina <= 3; pagina++)
            {
                // 595x842 points is A4 portrait. The expected thumbnail widths 70 and 141 match
                // 100·595/842 ≈ 70.67 and 200·595/842 ≈ 141.33 with the fraction dropped.
                PdfPageBuilder page = builder.AddPage(595, 842);
                page.AddText("Pagina " + pagina, 24, new PdfPoint(72, 770), font);
                // PDF y runs upward, so the image covers roughly 23%–50% of the page height
                // measured from the top. Its blue middle spans about 30%–43%, which is where the
                // test samples at 0.365.
                page.AddJpeg(jpeg, new PdfRectangle(72, 421, 523, 646));
            }
            return builder.Build();
        }

        /// <summary>
        /// The full path is returned because GeneraThumbnail derives the thumbnail's folder and
        /// name from it.
        /// </summary>
        private string Scrivi(string nome, byte[] contenuto)
        {
            string path = Path.Combine(cartella, nome);
            File.WriteAllBytes(path, contenuto);
            return path;
        }

        /// <summary>
        /// Image has no GetPixel, so the image is copied into a Bitmap. The relative coordinates
        /// are truncated, for example 0.5 on width 100 gives column 50.
        /// </summary>
        private static Color ColoreAl(Image immagine, double x, double y)
        {
            using (Bitmap bitmap = new Bitmap(immagine))
            {
                return bitmap.GetPixel((int)(x * bitmap.Width), (int)(y * bitmap.Height));
            }
        }

        [Theory]
        [InlineData("foto.jpg", "foto_thumb.jpg")]
        [InlineData("scansione.tif", "scansione_thumb.tif")]
        public void AnteprimaDiUnaImmagine(string nome, string nomeAnteprima)
        {
            string file = Scrivi(nome, Immagine(nome.EndsWith(".tif") ? ImageFormat.Tiff : ImageFormat.Jpeg));

            using (FileStream stream = File.OpenRead(file))
            {
                Assert.True(ClsGestoreFiles.GeneraThumbnail(stream, file));
            }

            // l'anteprima, salvata accanto al file, e' un JPEG di al piu' 100 pixel che conserva le proporzioni
            using (Image anteprima = Image.FromFile(Path.Combine(cartella, nomeAnteprima)))
            {
                Assert.Equal(ImageFormat.Jpeg.Guid, anteprima.RawFormat.Guid);
                Assert.Equal(100, anteprima.Width);
                Assert.Equal(50, anteprima.Height);
                Color centro = ColoreAl(anteprima, 0.5, 0.5);
                // Loose thresholds allow for colour drift from JPEG compression and resampling.
                Assert.True(centro.B > 200 && centro.R < 60, centro.ToString());
                Color bordo = ColoreAl(anteprima, 0.1, 0.1);
                Assert.True(bordo.R > 200 && bordo.B < 60, bordo.ToString());
            }
        }

        [Fact]
        public void LAnteprimaDiUnaImmagineConLEstensioneMaiuscolaNonSovrascriveIlDocumento()
        {
            byte[] contenuto = Immagine(ImageFormat.Jpeg);
            // The uppercase name checks that the thumbnail becomes FOTO_thumb.jpg and the source
            // stays byte-for-byte unchanged.
            string file = Scrivi("FOTO.JPG", contenuto);

            // come SalvaFile: il contenuto appena salvato, in memoria
            Assert.True(ClsGestoreFiles.GeneraThumbnail(new MemoryStream(contenuto), file));

            Assert.Equal(contenuto, File.ReadAllBytes(file));
            Assert.True(File.Exists(Path.Combine(cartella, "FOTO_thumb.jpg")));
        }

        [Fact]
        public void AnteprimaDellaPrimaPaginaDiUnPdf()
        {
            string file = Scrivi("contratto.pdf", Pdf());

            using (FileStream stream = File.OpenRead(file))
            {
                Assert.True(ClsGestoreFiles.GeneraThumbnail(stream, file));
            }

            using (Image anteprima = Image.FromFile(Path.Combine(cartella, "contratto_thumb.jpg")))
            {
                Assert.Equal(ImageFormat.Jpeg.Guid, anteprima.RawFormat.Guid);
                Assert.Equal(100, anteprima.Height);
                Assert.Equal(70, anteprima.Width);
                // Point (0.5, 0.9) lies below the embedded image on the page, so it should be
                // white background.
                Color sfondo = ColoreAl(anteprima, 0.5, 0.9);
                Assert.True(sfondo.R > 200 && sfondo.G > 200 && sfondo.B > 200, sfondo.ToString());
                Color immagine = ColoreAl(anteprima, 0.5, 0.365);
                Assert.True(immagine.B > 150 && immagine.R < 100, immagine.ToString());
            }
        }

        [Fact]
        public void AnteprimaDiUnaPaginaScelta()
        {
            Stream anteprima;
            int pagine;
            // Page 2 is requested inside a 200x200 bound, so the portrait page is limited by
            // height: 200 high by 141 wide.
            ClsGestoreFiles.GeneraThumbnail(new MemoryStream(Pdf()), out anteprima, ".pdf", 2, 200, 200, out pagine);

            // The page count reports the whole document, not the page that was rendered.
            Assert.Equal(3, pagine);
            using (Image immagine = Image.FromStream(anteprima))
            {
                Assert.Equal(200, immagine.Height);
                Assert.Equal(141, immagine.Width);
            }
        }

        [Fact]
        public void AnteprimaDiUnaImmagineAllaMisuraChiesta()
        {
            Stream anteprima;
            int pagine;
            // Page 0 is passed for an image; the returned page count is expected to be 0 for a
            // non-PDF.
            ClsGestoreFiles.GeneraThumbnail(new MemoryStream(Immagine(ImageFormat.Tiff)), out anteprima, ".tif", 0, 300, 300, out pagine);

            Assert.Equal(0, pagine);
            using (Image immagine = Image.FromStream(anteprima))
            {
                Assert.Equal(300, immagine.Width);
                Assert.Equal(150, immagine.Height);
            }
        }

        [Fact]
        public void NumeroDiPagine()
        {
            // GetPagesCount returns 0 rather than failing when the stream is not a PDF.
            Assert.Equal(3, ClsGestoreFiles.GetPagesCount(new MemoryStream(Pdf())));
            // il conteggio vale per i PDF: un TIFF o un JPEG non si aprono come PDF e danno 0
            Assert.Equal(0, ClsGestoreFiles.GetPagesCount(new MemoryStream(Immagine(ImageFormat.Tiff))));
            Assert.Equal(0, ClsGestoreFiles.GetPagesCount(new MemoryStream(Immagine(ImageFormat.Jpeg))));
        }
    }
}
