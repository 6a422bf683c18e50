// Stand-in for Vintasoft.Imaging (VintasoftImage, ImageCollection, Resolution): an image is a System.Drawing bitmap, a collection
// holds the pages of the files added to it (PDF pages rendered by the PdfDocument stand-in, TIFF/GIF frames, single images).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Vintasoft.Imaging.Codecs.Encoders;

namespace Vintasoft.Imaging
{
    public class VintasoftImage : IDisposable
    {
        private Graphics graphics;

        public VintasoftImage(Bitmap bitmap)
        {
            Bitmap = bitmap;
            SourceInfo = new ImageSourceInfo(null, 0);
        }

        internal Bitmap Bitmap { get; set; }

        public int Width { get { return Bitmap.Width; } }
        public int Height { get { return Bitmap.Height; } }
        public int BitsPerPixel { get { return Image.GetPixelFormatSize(Bitmap.PixelFormat); } }
        public PixelFormat PixelFormat { get { return Bitmap.PixelFormat; } }
        public Resolution Resolution { get { return new Resolution(Bitmap.HorizontalResolution, Bitmap.VerticalResolution); } }
        public ImageSourceInfo SourceInfo { get; internal set; }
        public object Tag { get; set; }

        // le elaborazioni del sostituto sono sincrone
        public bool IsProcessing { get { return false; } }

        public object Clone()
        {
            return new VintasoftImage(new Bitmap(Bitmap)) { SourceInfo = SourceInfo, Tag = Tag };
        }

        /// <summary>La risoluzione della sorgente sulla copia, se ne ha una: una pagina senza (0 dpi, che libgdiplus rifiuta) lascia alla copia la sua.</summary>
        internal static void CopiaRisoluzione(Image sorgente, Bitmap copia)
        {
            if (sorgente.HorizontalResolution > 0 && sorgente.VerticalResolution > 0) copia.SetResolution(sorgente.HorizontalResolution, sorgente.VerticalResolution);
        }

        public void ConvertToRGB()
        {
            Bitmap rgb = new Bitmap(Width, Height, PixelFormat.Format24bppRgb);
            rgb.SetResolution(Bitmap.HorizontalResolution, Bitmap.VerticalResolution);
            using (Graphics g = Graphics.FromImage(rgb))
            {
                g.DrawImage(Bitmap, 0, 0, Width, Height);
            }
            Sostituisci(rgb);
        }

        public Graphics OpenGraphics()
        {
            if (graphics == null)
                graphics = Graphics.FromImage(Bitmap);
            return graphics;
        }

        public void CloseGraphics()
        {
            if (graphics != null)
            {
                graphics.Dispose();
                graphics = null;
            }
        }

        internal void Sostituisci(Bitmap nuova)
        {
            Bitmap vecchia = Bitmap;
            Bitmap = nuova;
            if (vecchia != null && vecchia != nuova)
                vecchia.Dispose();
            Changed?.Invoke(this, EventArgs.Empty);
        }

        internal event EventHandler Changed;

        public void Dispose()
        {
            CloseGraphics();
            if (Bitmap != null)
            {
                Bitmap.Dispose();
                Bitmap = null;
            }
        }
    }

    public class ImageSourceInfo
    {
        internal ImageSourceInfo(string filename, int pageIndex)
        {
            Filename = filename;
            PageIndex = pageIndex;
        }

        public string Filename { get; }
        public int PageIndex { get; }
    }

    public struct Resolution
    {
        public Resolution(float horizontal, float vertical)
        {
            Horizontal = horizontal;
            Vertical = vertical;
        }

        public float Horizontal { get; }
        public float Vertical { get; }

        public override string ToString()
        {
            return Horizontal + "x" + Vertical + " dpi";
        }
    }

    public class ImageCollection : List<VintasoftImage>
    {
        internal event EventHandler Cambiata;

        /// <summary>Aggiunge le pagine del file contenuto nello stream (PDF, TIFF, GIF, JPEG, PNG, BMP).</summary>
        public void Add(Stream stream)
        {
            AggiungiPagine(stream, null);
        }

        public void Add(string filename)
        {
            using (FileStream stream = File.OpenRead(filename))
            {
                AggiungiPagine(stream, filename);
            }
        }

        public new void Add(VintasoftImage image)
        {
            Aggancia(image);
            base.Add(image);
            Notifica();
        }

        public new void Insert(int index, VintasoftImage image)
        {
            Aggancia(image);
            base.Insert(index, image);
            Notifica();
        }

        public new void RemoveAt(int index)
        {
            base.RemoveAt(index);
            Notifica();
        }

        public new void Clear()
        {
            base.Clear();
            Notifica();
        }

        public new void AddRange(IEnumerable<VintasoftImage> images)
        {
            foreach (VintasoftImage image in images)
            {
                Aggancia(image);
                base.Add(image);
            }
            Notifica();
        }

        public void ClearAndDisposeItems()
        {
            foreach (VintasoftImage immagine in this)
                immagine.Dispose();
            base.Clear();
            Notifica();
        }

        /// <summary>Scrive tutte le pagine nel file con il codificatore indicato.</summary>
        public void SaveSync(string filename, EncoderBase encoder)
        {
            using (FileStream stream = new FileStream(filename, FileMode.Create, FileAccess.ReadWrite))
            {
                MultipageEncoderBase multipagina = encoder as MultipageEncoderBase;
                if (multipagina != null)
                    multipagina.SaveImages(this, stream);
                else if (Count == 1)
                    encoder.SaveImage(this[0], stream);
                else
                    throw new NotSupportedException("Il formato scelto non contiene più pagine.");
            }
        }

        // una pagina trasformata sul posto (rotazione, ...) si ridisegna
        private void Aggancia(VintasoftImage image)
        {
            image.Changed += (s, e) => Notifica();
        }

        internal void Notifica()
        {
            Cambiata?.Invoke(this, EventArgs.Empty);
        }

        private void AggiungiPagine(Stream stream, string filename)
        {
            MemoryStream contenuto = new MemoryStream();
            if (stream.CanSeek) stream.Position = 0;
            stream.CopyTo(contenuto);
            contenuto.Position = 0;
            if (Utils.Formati.IsPdf(contenuto))
            {
                using (Pdf.PdfDocument documento = new Pdf.PdfDocument(contenuto))
                {
                    documento.RenderingSettings = new Codecs.Decoders.RenderingSettings { Resolution = new Resolution(150, 150) };
                    for (int i = 0; i < documento.Pages.Count; i++)
                    {
                        VintasoftImage pagina = documento.Pages[i].Render();
                        pagina.SourceInfo = new ImageSourceInfo(filename, i);
                        Aggancia(pagina);
                        base.Add(pagina);
                    }
                }
            }
            else
            {
                using (Image immagine = Image.FromStream(contenuto))
                {
                    FrameDimension dimensione = new FrameDimension(immagine.FrameDimensionsList[0]);
                    int pagine = immagine.GetFrameCount(dimensione);
                    for (int i = 0; i < pagine; i++)
                    {
                        immagine.SelectActiveFrame(dimensione, i);
                        Bitmap pagina = new Bitmap(immagine);
                        VintasoftImage.CopiaRisoluzione(immagine, pagina);
                        VintasoftImage frame = new VintasoftImage(pagina) { SourceInfo = new ImageSourceInfo(filename, i) };
                        Aggancia(frame);
                        base.Add(frame);
                    }
                }
            }
            Notifica();
        }
    }
}

namespace Vintasoft.Imaging.Codecs.Decoders
{
    using Vintasoft.Imaging.Pdf;

    public class RenderingSettings
    {
        public Resolution Resolution { get; set; } = new Resolution(96, 96);
        public PdfRenderingMode RenderingMode { get; set; }
    }
}
