// Stand-in for Vintasoft.Imaging.Codecs.Encoders (AvailableEncoders, EncoderBase, MultipageEncoderBase) and Vintasoft.Imaging.Metadata
// (AnnotationsFormat): single images are written by System.Drawing, multi-page TIFF by LibTiff.NET, PDF by PdfPig (one page per image).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using BitMiracle.LibTiff.Classic;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Writer;
using Vintasoft.Imaging.Metadata;

namespace Vintasoft.Imaging.Metadata
{
    [Flags]
    public enum AnnotationsFormat { None = 0, VintasoftBinary = 1 }
}

namespace Vintasoft.Imaging.Codecs.Encoders
{
    public static class AvailableEncoders
    {
        /// <summary>Il codificatore adatto all'estensione del file, null se il formato non è gestito.</summary>
        public static EncoderBase CreateEncoder(string filename)
        {
            switch (Path.GetExtension(filename).ToLowerInvariant())
            {
                case ".jpg":
                case ".jpeg": return new EncoderBase(ImageFormat.Jpeg);
                case ".png": return new EncoderBase(ImageFormat.Png);
                case ".bmp": return new EncoderBase(ImageFormat.Bmp);
                case ".gif": return new EncoderBase(ImageFormat.Gif);
                case ".tif":
                case ".tiff": return new TiffEncoder();
                case ".pdf": return new PdfEncoder();
                default: return null;
            }
        }
    }

    public class EncoderBase
    {
        private readonly ImageFormat formato;

        internal EncoderBase(ImageFormat formato)
        {
            this.formato = formato;
        }

        // il sostituto non scrive annotazioni
        public AnnotationsFormat SupportedAnnotationsFormat { get { return AnnotationsFormat.None; } }
        /// <summary>
        /// The stub stores this value but never reads it, so no annotations are written whatever it
        /// is set to. The library's encoders save annotations in the chosen format when that format
        /// is supported.
        /// </summary>
        public AnnotationsFormat AnnotationsFormat { get; set; }

        public virtual void SaveImage(VintasoftImage image, Stream stream)
        {
            image.Bitmap.Save(stream, formato);
        }
    }

    public abstract class MultipageEncoderBase : EncoderBase
    {
        internal MultipageEncoderBase() : base(null)
        {
        }

        public override void SaveImage(VintasoftImage image, Stream stream)
        {
            SaveImages(new[] { image }, stream);
        }

        internal abstract void SaveImages(IList<VintasoftImage> images, Stream stream);
    }

    internal class TiffEncoder : MultipageEncoderBase
    {
        internal override void SaveImages(IList<VintasoftImage> images, Stream stream)
        {
            // Every page is written as 24-bit RGB with LZW compression, and any transparency is
            // flattened onto white, whatever the source pixel format. The library's TIFF encoder
            // can keep the pixel format and lets the caller choose the compression.
            Utils.Formati.ScriviTiff(images.Select(i => i.Bitmap).ToList(), stream, true);
        }
    }

    internal class PdfEncoder : MultipageEncoderBase
    {
        internal override void SaveImages(IList<VintasoftImage> images, Stream stream)
        {
            PdfDocumentBuilder builder = new PdfDocumentBuilder();
            foreach (VintasoftImage immagine in images)
            {
                // la pagina ha le dimensioni dell'immagine alla sua risoluzione (punti da 1/72 di pollice)
                double larghezza = immagine.Width * 72.0 / Math.Max(1, immagine.Bitmap.HorizontalResolution);
                double altezza = immagine.Height * 72.0 / Math.Max(1, immagine.Bitmap.VerticalResolution);
                PdfPageBuilder pagina = builder.AddPage(larghezza, altezza);
                using (MemoryStream png = new MemoryStream())
                {
                    immagine.Bitmap.Save(png, ImageFormat.Png);
                    pagina.AddPng(png.ToArray(), new PdfRectangle(0, 0, larghezza, altezza));
                }
            }
            byte[] pdf = builder.Build();
            stream.Write(pdf, 0, pdf.Length);
        }
    }
}

namespace Vintasoft.Imaging.Utils
{
    /// <summary>Riconoscimento dei formati e scrittura dei TIFF di più pagine (System.Drawing sotto Mono non ne scrive).</summary>
    internal static class Formati
    {
        internal static bool IsPdf(Stream stream)
        {
            long posizione = stream.Position;
            byte[] testa = new byte[5];
            int letti = stream.Read(testa, 0, 5);
            stream.Position = posizione;
            return letti == 5 && System.Text.Encoding.ASCII.GetString(testa) == "%PDF-";
        }

        internal static void ScriviTiff(IList<Bitmap> pagine, Stream stream, bool compressa)
        {
            // LibTiff chiude lo stream su cui scrive: si scrive in memoria e poi nello stream del chiamante
            MemoryStream memoria = new MemoryStream();
            using (Tiff tiff = Tiff.ClientOpen("tiff", "w", memoria, new TiffStream()))
            {
                for (int n = 0; n < pagine.Count; n++)
                {
                    Bitmap pagina = pagine[n];
                    int larghezza = pagina.Width, altezza = pagina.Height;
                    tiff.SetField(TiffTag.IMAGEWIDTH, larghezza);
                    tiff.SetField(TiffTag.IMAGELENGTH, altezza);
                    tiff.SetField(TiffTag.SAMPLESPERPIXEL, 3);
                    tiff.SetField(TiffTag.BITSPERSAMPLE, 8);
                    tiff.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB);
                    tiff.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                    tiff.SetField(TiffTag.COMPRESSION, compressa ? Compression.LZW : Compression.NONE);
                    tiff.SetField(TiffTag.ROWSPERSTRIP, altezza);
                    tiff.SetField(TiffTag.XRESOLUTION, (double)pagina.HorizontalResolution);
                    tiff.SetField(TiffTag.YRESOLUTION, (double)pagina.VerticalResolution);
                    tiff.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);
                    tiff.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
                    tiff.SetField(TiffTag.PAGENUMBER, n, pagine.Count);

                    using (Bitmap rgb = new Bitmap(larghezza, altezza, PixelFormat.Format24bppRgb))
                    {
                        using (Graphics g = Graphics.FromImage(rgb))
                        {
                            g.Clear(Color.White);
                            g.DrawImage(pagina, 0, 0, larghezza, altezza);
                        }
                        BitmapData dati = rgb.LockBits(new Rectangle(0, 0, larghezza, altezza), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
                        byte[] riga = new byte[dati.Stride];
                        for (int y = 0; y < altezza; y++)
                        {
                            System.Runtime.InteropServices.Marshal.Copy(dati.Scan0 + y * dati.Stride, riga, 0, dati.Stride);
                            for (int x = 0; x < larghezza; x++)
                            {
                                // da BGR a RGB
                                byte b = riga[x * 3];
                                riga[x * 3] = riga[x * 3 + 2];
                                riga[x * 3 + 2] = b;
                            }
                            tiff.WriteScanline(riga, y);
                        }
                        rgb.UnlockBits(dati);
                    }
                    tiff.WriteDirectory();
                }
            }
            byte[] contenuto = memoria.ToArray();
            stream.Write(contenuto, 0, contenuto.Length);
        }
    }
}
