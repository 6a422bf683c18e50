// Stand-in for Vintasoft.Imaging.Codecs.ImageFiles.Tiff (TiffFile and its pages, TiffFileException): LibTiff.NET writes the TIFF.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace Vintasoft.Imaging.Codecs.ImageFiles.Tiff
{
    public enum TiffFileFormat { LittleEndian }
    public enum TiffFileVersion { StandardTIFF }
    public enum TiffCompression { Uncompressed }

    public class TiffEncoderSettings
    {
        public TiffCompression Compression { get; set; }
    }

    public class TiffPageCollection
    {
        internal readonly List<VintasoftImage> Immagini = new List<VintasoftImage>();

        public TiffEncoderSettings EncoderSettings { get; } = new TiffEncoderSettings();

        public void Add(VintasoftImage image)
        {
            Immagini.Add(image);
        }
    }

    public class TiffFile : IDisposable
    {
        public TiffFile(TiffFileFormat format, TiffFileVersion version)
        {
        }

        public TiffPageCollection Pages { get; } = new TiffPageCollection();

        public void SaveChanges(Stream stream)
        {
            // System.Drawing sotto Mono non scrive TIFF di più pagine: li scrive LibTiff.NET (pagine RGB, la sola compressione offerta è nessuna)
            Utils.Formati.ScriviTiff(Pages.Immagini.Select(i => i.Bitmap).ToList(), stream, Pages.EncoderSettings.Compression != TiffCompression.Uncompressed);
        }

        public void Dispose()
        {
        }
    }

    public class TiffFileException : Exception
    {
        public TiffFileException(string message) : base(message)
        {
        }
    }
}
