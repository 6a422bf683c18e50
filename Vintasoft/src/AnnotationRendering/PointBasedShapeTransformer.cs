using System.Windows.Media;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Annotation;
using Vintasoft.Imaging.Wpf.UI;

namespace AnnotationRendering
{
    /// <summary>
    /// WPF pen with its fill and outline shape geometries.
    /// </summary>
    internal class DrawingStyle
    {
        #region Fields

        private Pen pen;
        private ShapeGeometry fillStyle;
        private ShapeGeometry outlineStyle;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DrawingStyle"/> class.
        /// </summary>
        /// <param name="pen">The pen.</param>
        /// <param name="fillStyle">The fill shape geometry.</param>
        /// <param name="outlineStyle">The outline shape geometry.</param>
        internal DrawingStyle(Pen pen, ShapeGeometry fillStyle, ShapeGeometry outlineStyle)
        {
            this.pen = pen;
            this.fillStyle = fillStyle;
            this.outlineStyle = outlineStyle;
        }

        #endregion



        #region Methods

        /// <summary>
        /// Gets the pen.
        /// </summary>
        internal Pen GetPen()
        {
            return pen;
        }

        /// <summary>
        /// Gets the fill shape geometry.
        /// </summary>
        internal ShapeGeometry GetFillStyle()
        {
            return fillStyle;
        }

        /// <summary>
        /// Gets the outline shape geometry.
        /// </summary>
        internal ShapeGeometry GetOutlineStyle()
        {
            return outlineStyle;
        }

        #endregion
    }

    internal static class UnitHelper
    {
        /// <summary>
        /// Converts size from <b>AnnotationFontUnit</b> to <b>GraphicsUnit</b>.
        /// </summary>
        /// <param name="size">Size.</param>
        /// <param name="fromFontUnit">Source <b>AnnotationFontUnit</b>.</param>
        /// <returns>Size in <b>GraphicsUnit</b>.</returns>
        internal static float ToPixels(float size, AnnotationFontUnit fromFontUnit)
        {
            switch (fromFontUnit)
            {
                case AnnotationFontUnit.Display:
                    return (size * 96f) / ImagingEnvironment.ScreenDpiX;
                case AnnotationFontUnit.Document:
                    return (size * 96f) / 300f;
                case AnnotationFontUnit.Inch:
                    return (size * 96f);
                case AnnotationFontUnit.Millimeter:
                    return (size * 96f) / 25.4f;
                case AnnotationFontUnit.Point:
                    return (size * 96f) / 72f;
                case AnnotationFontUnit.World:
                case AnnotationFontUnit.Pixel:
                    return size;
                default:
                    throw new System.NotSupportedException();
            }
        }

        /// <summary>
        /// Creates a copy of the font with the specified size and unit.
        /// </summary>
        /// <param name="font">Fond.</param>
        /// <param name="fontEmSize">Size of EM-box.</param>
        /// <param name="fontUnit">Unit of font.</param>
        /// <returns>
        /// New font with the specified size and unit.
        /// </returns>
        internal static AnnotationFont CreateFontWithSize(AnnotationFont font, float fontEmSize, AnnotationFontUnit fontUnit)
        {
            return new AnnotationFont(
                font.FamilyName,
                fontEmSize,
                font.Bold, font.Italic, font.Strikeout, font.Underline,
                fontUnit,
                font.CharSet);
        }

        /// <summary>
        /// Gets deform factor for <b>Drawing surface</b>, to display items on
        /// <b>Viewer</b> so that they don't get to small to interact with
        /// manually.
        /// </summary>
        /// <param name="viewer">Viewer.</param>
        /// <param name="offsetSize">Offset size.</param>
        /// <returns>
        /// Deform factor for <b>Drawing surface</b>.
        /// </returns>
        internal static double GetSurfaceAdjustedValue(WpfDrawingSurface viewer, double offsetSize)
        {
            Matrix viewerTransform = viewer.Transform;

            double scale = System.Math.Min(
                System.Math.Abs(viewerTransform.M11),
                System.Math.Abs(viewerTransform.M22));

            double screenSyzeOfOffset = offsetSize * scale;

            if (screenSyzeOfOffset >= 1)
                return offsetSize;

            return 1 / scale;
        }

        /// <summary>
        /// Converts string by removing spaces at start and end of
        /// each line.
        /// </summary>
        /// <param name="text">Text.</param>
        /// <returns>
        /// New formatted string.
        /// </returns>
        internal static string TrimLines(string text)
        {
            char[] spaces = new char[] { ' ' };
            string[] lines = text.Split(new char[] { '\n' });

            int lineCounter = lines.Length;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            for (int i = 0; i < lineCounter; i++)
            {
                string line = lines[i].Trim(spaces);
                sb.Append(line);

                if (i < lineCounter - 1)
                    sb.Append('\n');
            }

            return sb.ToString();
        }
    }
}
