// Stand-in for Vintasoft.Twain.AcquiredImage (an image acquired from a TWAIN device) and its collection: a System.Drawing bitmap,
// saved as PDF (PdfPig) or TIFF (LibTiff.NET) adding a page to an existing file, or as a single BMP, GIF, JPEG or PNG image.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Writer;

namespace Vintasoft.Twain
{
    public enum BorderColor { White, Black }

    public class ImageInfo
    {
        internal ImageInfo(Bitmap bitmap)
        {
            Width = bitmap.Width;
            Height = bitmap.Height;
            BitCount = Image.GetPixelFormatSize(bitmap.PixelFormat);
            Resolution = new Resolution(bitmap.HorizontalResolution, bitmap.VerticalResolution);
        }

        public int Width { get; private set; }
        public int Height { get; private set; }
        public int BitCount { get; private set; }
        public Resolution Resolution { get; private set; }
    }

    public class AcquiredImage : IDisposable
    {
        private Bitmap bitmap;

        internal AcquiredImage(Bitmap bitmap)
        {
            this.bitmap = bitmap;
        }

        public ImageInfo ImageInfo { get { return new ImageInfo(bitmap); } }

        /// <summary>The image as a bitmap of its own (the caller disposes it).</summary>
        public Bitmap GetAsBitmap(bool createCopy)
        {
            return createCopy ? new Bitmap(bitmap) : bitmap;
        }

        /// <summary>
        /// Straightens the page. The stand-in's pages come from image files, not through a feeder that can skew them:
        /// they are left as they are.
        /// </summary>
        public void Deskew(BorderColor borderColor, int delayTime, int threshold)
        {
        }

        /// <summary>Saves the image in the format of the file's extension; a PDF or TIFF that exists gets the image as a new last page.</summary>
        public void Save(string filename)
        {
            switch (Path.GetExtension(filename).ToLowerInvariant())
            {
                case ".pdf":
                    SalvaPdf(filename);
                    break;
                case ".tif":
                case ".tiff":
                    List<Bitmap> pagine = new List<Bitmap>();
                    if (File.Exists(filename))
                    {
                        using (Image esistente = Image.FromStream(new MemoryStream(File.ReadAllBytes(filename))))
                        {
                            for (int n = 0; n < esistente.GetFrameCount(FrameDimension.Page); n++)
                            {
                                esistente.SelectActiveFrame(FrameDimension.Page, n);
                                pagine.Add(new Bitmap(esistente));
                            }
                        }
                    }
                    pagine.Add(bitmap);
                    using (FileStream stream = File.Create(filename))
                        Vintasoft.Imaging.Utils.Formati.ScriviTiff(pagine, stream, true);
                    for (int n = 0; n < pagine.Count - 1; n++)
                        pagine[n].Dispose();
                    break;
                case ".bmp":
                    bitmap.Save(filename, ImageFormat.Bmp);
                    break;
                case ".gif":
                    bitmap.Save(filename, ImageFormat.Gif);
                    break;
                case ".png":
                    bitmap.Save(filename, ImageFormat.Png);
                    break;
                default:
                    bitmap.Save(filename, ImageFormat.Jpeg);
                    break;
            }
        }

        private void SalvaPdf(string filename)
        {
            PdfDocumentBuilder builder = new PdfDocumentBuilder();
            UglyToad.PdfPig.PdfDocument esistente = File.Exists(filename) ? UglyToad.PdfPig.PdfDocument.Open(File.ReadAllBytes(filename)) : null;
            if (esistente != null)
            {
                for (int n = 1; n <= esistente.NumberOfPages; n++)
                    builder.AddPage(esistente, n);
            }

            // the page has the size of the image at its resolution (points of 1/72 inch)
            double larghezza = bitmap.Width * 72.0 / Math.Max(1, bitmap.HorizontalResolution);
            double altezza = bitmap.Height * 72.0 / Math.Max(1, bitmap.VerticalResolution);
            PdfPageBuilder pagina = builder.AddPage(larghezza, altezza);
            using (MemoryStream png = new MemoryStream())
            {
                bitmap.Save(png, ImageFormat.Png);
                pagina.AddPng(png.ToArray(), new PdfRectangle(0, 0, larghezza, altezza));
            }
            byte[] pdf = builder.Build();
            if (esistente != null) esistente.Dispose();
            File.WriteAllBytes(filename, pdf);
        }

        public void Dispose()
        {
            if (bitmap != null)
            {
                bitmap.Dispose();
                bitmap = null;
            }
        }
    }

    public class AcquiredImageCollection : List<AcquiredImage>
    {
        public void ClearAndDisposeItems()
        {
            foreach (AcquiredImage immagine in this)
                immagine.Dispose();
            Clear();
        }
    }
}
