// Stand-in for Vintasoft.Imaging.Codecs.ImageFiles.Tiff (TiffFile and its pages): System.Drawing writes the TIFF.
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
            if (Pages.Immagini.Count != 1)
            {
                // System.Drawing under Mono writes no multi-page TIFF (SaveAdd is not implemented)
                throw new NotSupportedException("Il sostituto di TiffFile scrive file di una sola pagina.");
            }
            ImageCodecInfo codec = ImageCodecInfo.GetImageEncoders().First(c => c.FormatID == ImageFormat.Tiff.Guid);
            // la sola compressione che il sostituto offre: pagine non compresse
            EncoderParameters parametri = new EncoderParameters(1);
            parametri.Param[0] = new EncoderParameter(Encoder.Compression, (long)EncoderValue.CompressionNone);
            Pages.Immagini[0].Bitmap.Save(stream, codec, parametri);
        }

        public void Dispose()
        {
        }
    }
}
