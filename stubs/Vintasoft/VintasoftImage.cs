// Stand-in for Vintasoft.Imaging (VintasoftImage, Resolution): an image is a System.Drawing bitmap.
using System.Drawing;

namespace Vintasoft.Imaging
{
    public class VintasoftImage
    {
        internal VintasoftImage(Bitmap bitmap)
        {
            Bitmap = bitmap;
        }

        internal Bitmap Bitmap { get; }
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
