// Stand-in for Vintasoft.Imaging.Pdf (PdfDocument, its pages and their rendering): PdfPig reads the document and
// System.Drawing draws a page's images and text on a white page at the resolution of the rendering settings.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using UglyToad.PdfPig.Content;
using Vintasoft.Imaging.Codecs.Decoders;

namespace Vintasoft.Imaging.Pdf
{
    public enum PdfRenderingMode { MaximumQuality }

    public class PdfDocument : IDisposable
    {
        private readonly UglyToad.PdfPig.PdfDocument documento;

        public PdfDocument(Stream stream)
        {
            MemoryStream contenuto = new MemoryStream();
            if (stream.CanSeek) stream.Position = 0;
            stream.CopyTo(contenuto);
            documento = UglyToad.PdfPig.PdfDocument.Open(contenuto.ToArray());
            Pages = new List<PdfPage>();
            for (int numero = 1; numero <= documento.NumberOfPages; numero++)
            {
                Pages.Add(new PdfPage(this, numero));
            }
        }

        public bool IsEncrypted { get { return documento.IsEncrypted; } }
        public List<PdfPage> Pages { get; }
        public RenderingSettings RenderingSettings { get; set; } = new RenderingSettings();

        internal Page GetPage(int numero) { return documento.GetPage(numero); }

        public void Dispose()
        {
            documento.Dispose();
        }
    }

    public class PdfPage
    {
        private readonly PdfDocument documento;
        private readonly int numero;

        internal PdfPage(PdfDocument documento, int numero)
        {
            this.documento = documento;
            this.numero = numero;
        }

        /// <summary>
        /// The stub draws only the page's raster images and its text letters, with the letters in a
        /// generic sans-serif face. Any image that System.Drawing cannot decode is silently left
        /// out. Vector paths, fills and the document's embedded fonts are not rendered, whereas the
        /// library's renderer draws the full page content.
        /// </summary>
        public VintasoftImage Render()
        {
            Page pagina = documento.GetPage(numero);
            Resolution risoluzione = documento.RenderingSettings.Resolution;
            float scalaX = risoluzione.Horizontal / 72f, scalaY = risoluzione.Vertical / 72f;
            Bitmap bitmap = new Bitmap(Math.Max(1, (int)Math.Ceiling(pagina.Width * scalaX)), Math.Max(1, (int)Math.Ceiling(pagina.Height * scalaY)));
            bitmap.SetResolution(risoluzione.Horizontal, risoluzione.Vertical);
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                g.Clear(Color.White);
                foreach (IPdfImage immagine in pagina.GetImages())
                {
                    byte[] png;
                    byte[] dati = immagine.TryGetPng(out png) ? png : immagine.RawMemory.ToArray();
                    try
                    {
                        using (Image img = Image.FromStream(new MemoryStream(dati)))
                        {
                            g.DrawImage(img, (float)immagine.Bounds.Left * scalaX, (float)(pagina.Height - immagine.Bounds.Top) * scalaY,
                                (float)immagine.Bounds.Width * scalaX, (float)immagine.Bounds.Height * scalaY);
                        }
                    }
                    catch (ArgumentException)
                    {
                        // immagine in un formato che System.Drawing non legge: la pagina resta senza
                    }
                }
                foreach (Letter lettera in pagina.Letters)
                {
                    float altezza = (float)Math.Max(1, lettera.PointSize * scalaY);
                    using (Font font = new Font(FontFamily.GenericSansSerif, altezza, GraphicsUnit.Pixel))
                    {
                        float ascesa = altezza * font.FontFamily.GetCellAscent(FontStyle.Regular) / font.FontFamily.GetEmHeight(FontStyle.Regular);
                        g.DrawString(lettera.Value, font, Brushes.Black, (float)lettera.StartBaseLine.X * scalaX, (float)(pagina.Height - lettera.StartBaseLine.Y) * scalaY - ascesa);
                    }
                }
            }
            return new VintasoftImage(bitmap);
        }
    }
}
