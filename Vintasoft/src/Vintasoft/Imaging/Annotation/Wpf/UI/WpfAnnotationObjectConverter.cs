/*
 * Converts annotation brushes, pens, fonts and content alignments to their WPF counterparts and
 * back, and maps Windows Forms cursors to WPF input cursors. Every method is static and keeps no
 * state; each call builds new objects from its argument. The pen converters hand their brush to
 * the brush converter for the same direction, and the pen-and-caps method adds cap geometry on top
 * of the WPF pen converter. Colors, sizes and images go through separate helper converters. Kinds
 * a method does not handle throw instead of returning a default, and several round trips lose
 * detail, such as wrap modes, clipped miter joins and cap shapes.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Runtime.Serialization;
using System.Linq;

using Vintasoft.Imaging.Wpf;

using AnnotationRendering;

using WindowsForms = System.Windows.Forms;
using System.Windows.Forms;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Input;
using System.Windows;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Provides methods for annotation objects to WPF annotation objects conversion.
    /// </summary>    
    public static class WpfAnnotationObjectConverter
    {

        #region Brush

        /// <summary>
        /// Creates a <see cref="System.Windows.Media.Brush"/> object from an annotation brush.
        /// </summary>
        /// <param name="brush">A base class for annotation brushes.</param>
        /// <returns>A <see cref="System.Windows.Media.Brush"/> object.</returns>
        public static System.Windows.Media.Brush CreateWindowsBrush(AnnotationBrushBase brush)
        {
            // The brush must be non-null because its Type is read first. Each branch then casts to
            // the concrete class that matches that Type, so a brush whose Type disagrees with its
            // class fails in the cast or in a later member access.
            if (brush.Type == AnnotationBrushType.Solid)
                return new SolidColorBrush(WpfObjectConverter.CreateWindowsColor(((AnnotationSolidBrush)brush).Color));

            if (brush.Type == AnnotationBrushType.LinearGradient)
            {
                // Builds a WPF linear gradient whose start and end points come from the annotation
                // rectangle's size and the gradient mode.
                System.Windows.Media.LinearGradientBrush wpfBrush = new System.Windows.Media.LinearGradientBrush();
                AnnotationLinearGradientBrush b = brush as AnnotationLinearGradientBrush;
                // These start at 1 so that, with relative mapping, the points fall in the unit
                // square of the filled shape's bounding box. With an absolute rectangle they take
                // its width and height instead.
                float gradW = 1;
                float gradH = 1;

                // if rectangle is empty
                if (b.Rectangle.IsEmpty)
                {
                    // An empty rectangle has no size to map to, so the gradient stretches over
                    // whatever shape it fills.
                    wpfBrush.MappingMode = BrushMappingMode.RelativeToBoundingBox;
                }
                else
                {
                    // Only the rectangle's width and height are used here; its X and Y are
                    // ignored, so the points are measured from the origin of the drawing space.
                    wpfBrush.MappingMode = BrushMappingMode.Absolute;
                    gradW = b.Rectangle.Width;
                    gradH = b.Rectangle.Height;
                }

                // Worked example for a 200 x 100 rectangle: Vertical gives (100,0) to (100,100),
                // Horizontal gives (0,50) to (200,50), ForwardDiagonal gives (0,0) to (200,100),
                // and BackwardDiagonal gives (200,0) to (0,100).
                switch (b.LinearGradientMode)
                {
                    case LinearGradientMode.Vertical:
                        wpfBrush.StartPoint = new System.Windows.Point(gradW / 2, 0);
                        wpfBrush.EndPoint = new System.Windows.Point(gradW / 2, gradH);
                        break;

                    case LinearGradientMode.Horizontal:
                        wpfBrush.StartPoint = new System.Windows.Point(0, gradH / 2);
                        wpfBrush.EndPoint = new System.Windows.Point(gradW, gradH / 2);
                        break;

                    case LinearGradientMode.ForwardDiagonal:
                        wpfBrush.StartPoint = new System.Windows.Point(0, 0);
                        wpfBrush.EndPoint = new System.Windows.Point(gradW, gradH);
                        break;

                    case LinearGradientMode.BackwardDiagonal:
                        wpfBrush.StartPoint = new System.Windows.Point(gradW, 0);
                        wpfBrush.EndPoint = new System.Windows.Point(0, gradH);
                        break;
                }
                // With no interpolation colors, LinearColors must hold at least two entries, which
                // become stops at offsets 0 and 1. Otherwise every interpolation color is paired
                // by index with its position, so Positions must be at least as long as Colors.
                if (b.InterpolationColors == null || b.InterpolationColors.Colors.Length == 0)
                {
                    wpfBrush.GradientStops.Add(new GradientStop(WpfObjectConverter.CreateWindowsColor(b.LinearColors[0]), 0));
                    wpfBrush.GradientStops.Add(new GradientStop(WpfObjectConverter.CreateWindowsColor(b.LinearColors[1]), 1));
                }
                else
                {
                    for (int i = 0; i < b.InterpolationColors.Colors.Length; i++)
                    {
                        wpfBrush.GradientStops.Add(new GradientStop(WpfObjectConverter.CreateWindowsColor(b.InterpolationColors.Colors[i]), b.InterpolationColors.Positions[i]));
                    }
                }
                // Only TileFlipX becomes Reflect. Every other wrap mode, including Clamp,
                // TileFlipY and TileFlipXY, becomes Repeat.
                if (b.WrapMode == WrapMode.TileFlipX)
                    wpfBrush.SpreadMethod = GradientSpreadMethod.Reflect;
                else
                    wpfBrush.SpreadMethod = GradientSpreadMethod.Repeat;
                // Gamma correction selects interpolation in linear scRGB space; without it the
                // colors blend in sRGB space.
                if (b.GammaCorrection)
                    wpfBrush.ColorInterpolationMode = ColorInterpolationMode.ScRgbLinearInterpolation;
                else
                    wpfBrush.ColorInterpolationMode = ColorInterpolationMode.SRgbLinearInterpolation;

                return wpfBrush;
            }
            // Builds an image brush that draws the annotation image at its own size and tiles it
            // according to the wrap mode.
            if (brush.Type == AnnotationBrushType.Image)
            {
                ImageBrush windowsBrush = new ImageBrush();
                AnnotationImageBrush annotationBrush = brush as AnnotationImageBrush;

                // A null image leaves ImageSource unset. The later check on the same condition
                // then skips the viewbox setup, which would otherwise read the width of a missing
                // source.
                if (annotationBrush.Image != null)
                    windowsBrush.ImageSource = VintasoftImageConverter.ToBitmapSource(annotationBrush.Image);

                // Each of the five wrap modes has its own tile mode; Clamp becomes None, so the
                // image is drawn once without repetition.
                switch (annotationBrush.WrapMode)
                {
                    case WrapMode.Clamp:
                        windowsBrush.TileMode = TileMode.None;
                        break;
                    case WrapMode.Tile:
                        windowsBrush.TileMode = TileMode.Tile;
                        break;
                    case WrapMode.TileFlipX:
                        windowsBrush.TileMode = TileMode.FlipX;
                        break;
                    case WrapMode.TileFlipXY:
                        windowsBrush.TileMode = TileMode.FlipXY;
                        break;
                    case WrapMode.TileFlipY:
                        windowsBrush.TileMode = TileMode.FlipY;
                        break;
                }

                // Fill together with matching absolute viewbox and viewport draws one tile at the
                // image's natural size, starting at the origin. Example: a 64 x 32 image gives 64
                // x 32 tiles, repeated or flipped according to the tile mode.
                windowsBrush.Stretch = Stretch.Fill;
                if (annotationBrush.Image != null)
                {
                    windowsBrush.Viewbox = new System.Windows.Rect(0.0, 0.0, windowsBrush.ImageSource.Width, windowsBrush.ImageSource.Height);
                    windowsBrush.ViewboxUnits = BrushMappingMode.Absolute;

                    windowsBrush.Viewport = new System.Windows.Rect(0.0, 0.0, windowsBrush.ImageSource.Width, windowsBrush.ImageSource.Height);
                    windowsBrush.ViewportUnits = BrushMappingMode.Absolute;
                }

                return windowsBrush;
            }
            // Any brush type other than solid, linear gradient or image is rejected here.
            throw new NotImplementedException();
        }

        /// <summary>
        /// Creates an annotation brush from a <see cref="System.Windows.Media.Brush"/> object.
        /// </summary>
        /// <param name="brush">A <see cref="System.Windows.Media.Brush"/> object.</param>
        /// <returns>A base class for annotation brushes.</returns>
        public static AnnotationBrushBase CreateAnnotationBrush(System.Windows.Media.Brush brush)
        {
            // The WPF brush is tested by its runtime class in this order. Radial, drawing, visual
            // and other brush classes fall through to the exception at the end.
            if (brush is SolidColorBrush)
                return new AnnotationSolidBrush(WpfObjectConverter.CreateDrawingColor((brush as SolidColorBrush).Color));

            // Rebuilds an annotation linear gradient from a WPF one. Only absolute mapping with at
            // least two gradient stops is accepted.
            if (brush is System.Windows.Media.LinearGradientBrush)
            {
                System.Windows.Media.LinearGradientBrush wpfBrush = brush as System.Windows.Media.LinearGradientBrush;

                // The gradient mode is inferred by comparing the coordinates of the start and end
                // points. The tests run in sequence, so a later match overrides an earlier one,
                // and points that match no test stay Horizontal.
                LinearGradientMode mode = LinearGradientMode.Horizontal;
                // Trace with a 100 x 100 square: (0,50) to (100,50) passes only this test and
                // gives Horizontal. (50,0) to (50,100) passes only the next test and gives
                // Vertical. (0,0) to (100,100) gives ForwardDiagonal. (100,0) to (0,100) gives
                // BackwardDiagonal.
                if (wpfBrush.StartPoint.X < wpfBrush.StartPoint.Y &&
                    wpfBrush.EndPoint.X > wpfBrush.EndPoint.Y)
                    mode = LinearGradientMode.Horizontal;
                if (wpfBrush.StartPoint.X > wpfBrush.StartPoint.Y &&
                    wpfBrush.EndPoint.X < wpfBrush.EndPoint.Y &&
                    wpfBrush.StartPoint.Y != wpfBrush.EndPoint.X)
                    mode = LinearGradientMode.Vertical;
                if (wpfBrush.StartPoint.X == wpfBrush.StartPoint.Y &&
                    wpfBrush.EndPoint.X == wpfBrush.EndPoint.Y)
                    mode = LinearGradientMode.ForwardDiagonal;
                if (wpfBrush.StartPoint.X > wpfBrush.StartPoint.Y &&
                    wpfBrush.EndPoint.X < wpfBrush.EndPoint.Y &&
                    wpfBrush.StartPoint.Y == wpfBrush.EndPoint.X)
                    mode = LinearGradientMode.BackwardDiagonal;

                // The start and end colors are taken from the first and last stops in collection
                // order, not in offset order. Fewer than two stops is unsupported and throws.
                int stopsCount = wpfBrush.GradientStops.Count;
                System.Drawing.Color startColor;
                System.Drawing.Color endColor;
                if (stopsCount >= 2)
                {
                    startColor = WpfObjectConverter.CreateDrawingColor(wpfBrush.GradientStops[0].Color);
                    endColor = WpfObjectConverter.CreateDrawingColor(wpfBrush.GradientStops[stopsCount - 1].Color);
                }
                else
                {
                    throw new System.NotImplementedException();
                }

                System.Drawing.RectangleF rect = new RectangleF();

                // The rectangle is derived from the points: X and Y come from the start point, and
                // width and height are the end point minus the start point. Example: (0,0) to
                // (100,100) gives a 0,0,100,100 rectangle. Relative mapping is rejected.
                if (wpfBrush.MappingMode == BrushMappingMode.Absolute)
                {
                    rect.X = (float)wpfBrush.StartPoint.X;
                    rect.Y = (float)wpfBrush.StartPoint.Y;
                    rect.Width = (float)(wpfBrush.EndPoint.X - wpfBrush.StartPoint.X);
                    rect.Height = (float)(wpfBrush.EndPoint.Y - wpfBrush.StartPoint.Y);
                }
                else
                    throw new ArgumentOutOfRangeException("wpfBrush.MappingMode");

                var res = new AnnotationLinearGradientBrush(
                    rect,
                    startColor,
                    endColor,
                    mode);

                // With exactly two stops, the base start and end colors already describe the
                // gradient and the stop offsets are not kept. With more than two, every stop's
                // color and offset is copied into the interpolation colors, in collection order.
                if (stopsCount > 2)
                {
                    System.Drawing.Color[] colors = new System.Drawing.Color[stopsCount];
                    float[] positions = new float[stopsCount];
                    for (int i = 0; i < stopsCount; i++)
                    {
                        colors[i] = WpfObjectConverter.CreateDrawingColor(wpfBrush.GradientStops[i].Color);
                        positions[i] = (float)wpfBrush.GradientStops[i].Offset;
                    }
                    res.InterpolationColors.Colors = colors;
                    res.InterpolationColors.Positions = positions;
                }

                // Reflect becomes TileFlipX; Pad and Repeat both become Tile.
                if (wpfBrush.SpreadMethod == GradientSpreadMethod.Reflect)
                    res.WrapMode = WrapMode.TileFlipX;
                else
                    res.WrapMode = WrapMode.Tile;

                // Only scRGB linear interpolation counts as gamma corrected; every other
                // interpolation mode turns it off.
                res.GammaCorrection = (wpfBrush.ColorInterpolationMode == ColorInterpolationMode.ScRgbLinearInterpolation);

                return res;
            }
            if (brush is ImageBrush)
            {
                ImageBrush wpfBrush = brush as ImageBrush;

                // The image source must be a BitmapSource; other image sources, such as drawing
                // images, fail the cast. The viewbox, viewport and stretch of the WPF brush are
                // not carried over.
                AnnotationImageBrush res = new AnnotationImageBrush(VintasoftImageConverter.FromBitmapSource((BitmapSource)wpfBrush.ImageSource));

                // Each WPF tile mode maps back to the wrap mode that the forward conversion turns
                // into it, so wrap modes survive a round trip through an image brush.
                switch (wpfBrush.TileMode)
                {
                    case TileMode.FlipX:
                        res.WrapMode = WrapMode.TileFlipX;
                        break;

                    case TileMode.FlipXY:
                        res.WrapMode = WrapMode.TileFlipXY;
                        break;

                    case TileMode.FlipY:
                        res.WrapMode = WrapMode.TileFlipY;
                        break;

                    case TileMode.None:
                        res.WrapMode = WrapMode.Clamp;
                        break;

                    case TileMode.Tile:
                        res.WrapMode = WrapMode.Tile;
                        break;
                }

                return res;
            }
            throw new NotImplementedException();
        }

        #endregion


        #region Pen

        /// <summary>
        /// Creates a <see cref="System.Windows.Media.Pen"/> object from an <see cref="AnnotationPen"/> object.
        /// </summary>
        /// <param name="pen">An <see cref="AnnotationPen"/> object.</param>
        /// <returns>A <see cref="System.Windows.Media.Pen"/> object.</returns>
        public static System.Windows.Media.Pen CreateWindowsPen(AnnotationPen pen)
        {
            System.Windows.Media.Pen windowsPen;
            // When the annotation pen has a brush, that brush paints the stroke; otherwise a solid
            // brush in the pen's color is used. The pen width becomes the WPF thickness.
            if (pen.Brush != null)
            {
                System.Windows.Media.Brush brush = CreateWindowsBrush(pen.Brush);
                if (brush == null)
                    windowsPen = new System.Windows.Media.Pen(new SolidColorBrush(WpfObjectConverter.CreateWindowsColor(pen.Color)), pen.Width);
                else
                    windowsPen = new System.Windows.Media.Pen(brush, pen.Width);
            }
            else
                windowsPen = new System.Windows.Media.Pen(new SolidColorBrush(WpfObjectConverter.CreateWindowsColor(pen.Color)), pen.Width);

            // The line ends are always flat. Cap shapes are not drawn by the WPF pen but as
            // separate geometry built by the pen-and-caps method.
            windowsPen.StartLineCap = System.Windows.Media.PenLineCap.Flat;
            windowsPen.EndLineCap = System.Windows.Media.PenLineCap.Flat;


            // Dash cap values other than these three leave the WPF pen's default dash cap in
            // place.
            switch (pen.DashCap)
            {
                case AnnotationPenDashCap.Flat:
                    windowsPen.DashCap = System.Windows.Media.PenLineCap.Flat;
                    break;

                case AnnotationPenDashCap.Round:
                    windowsPen.DashCap = System.Windows.Media.PenLineCap.Round;
                    break;

                case AnnotationPenDashCap.Triangle:
                    windowsPen.DashCap = System.Windows.Media.PenLineCap.Triangle;
                    break;
            }

            // A dash pattern is used only when the style is not Solid and a pattern exists. Each
            // float entry is copied to a double, and the offset is passed unchanged. WPF measures
            // dash lengths in multiples of the pen thickness, so a pattern of 3 and 1 on a 2-unit
            // pen draws 6-unit dashes with 2-unit gaps.
            if (pen.DashStyle != AnnotationPenDashStyle.Solid && pen.DashPattern != null)
            {
                double[] dashPattern = new double[pen.DashPattern.Length];

                for (int i = 0; i < dashPattern.Length; i++)
                    dashPattern[i] = pen.DashPattern[i];

                windowsPen.DashStyle = new System.Windows.Media.DashStyle(dashPattern, pen.DashOffset);
            }
            else
                windowsPen.DashStyle = new System.Windows.Media.DashStyle();

            windowsPen.MiterLimit = pen.MiterLimit;

            // MiterClipped and Miter both become Miter, so the reverse conversion returns Miter
            // for either.
            switch (pen.LineJoin)
            {
                case AnnotationPenLineJoin.Bevel:
                    windowsPen.LineJoin = PenLineJoin.Bevel;
                    break;

                case AnnotationPenLineJoin.MiterClipped:
                case AnnotationPenLineJoin.Miter:
                    windowsPen.LineJoin = PenLineJoin.Miter;
                    break;

                case AnnotationPenLineJoin.Round:
                    windowsPen.LineJoin = PenLineJoin.Round;
                    break;
            }

            return windowsPen;
        }

        /// <summary>
        /// Creates an <see cref="AnnotationPen"/> object from a <see cref="System.Windows.Media.Pen"/> object.
        /// </summary>
        /// <param name="pen">A <see cref="System.Windows.Media.Pen"/> object.</param>
        /// <returns>An <see cref="AnnotationPen"/> object.</returns>
        public static AnnotationPen CreateAnnotationPen(System.Windows.Media.Pen pen)
        {
            // The pen is not constructed directly; it is the outline of a freshly created line
            // annotation data object. It therefore starts with that object's default settings, and
            // every property not set below keeps those defaults.
            AnnotationData data = new LineAnnotationData();
            AnnotationPen annPen = data.Outline;

            annPen.Width = (float)pen.Thickness;
            // For a solid brush the color is copied into the pen's Color as well, keeping the two
            // in agreement. Non-solid brushes leave Color at its default, and a missing WPF brush
            // becomes solid black.
            if (pen.Brush != null)
            {
                annPen.Brush = CreateAnnotationBrush(pen.Brush);
                if (annPen.Brush.Type == AnnotationBrushType.Solid)
                    annPen.Color = (annPen.Brush as AnnotationSolidBrush).Color;
            }
            else
            {
                System.Drawing.Color c = System.Drawing.Color.Black;
                annPen.Brush = new AnnotationSolidBrush(c);
                annPen.Color = c;
            }

            // A WPF pen carries no cap shapes, so both caps are reset to new default caps rather
            // than kept from the template pen.
            annPen.StartCap = new LineCap();
            annPen.EndCap = new LineCap();
            annPen.MiterLimit = (float)pen.MiterLimit;

            switch (pen.LineJoin)
            {
                case PenLineJoin.Bevel:
                    annPen.LineJoin = AnnotationPenLineJoin.Bevel;
                    break;

                case PenLineJoin.Miter:
                    annPen.LineJoin = AnnotationPenLineJoin.Miter;
                    break;

                case PenLineJoin.Round:
                    annPen.LineJoin = AnnotationPenLineJoin.Round;
                    break;
            }

            // Any dash entries produce the Custom style, even when they match a named pattern; the
            // offset and every entry are copied as floats. With no entries the style is Solid, and
            // the pattern and offset keep their defaults.
            if (pen.DashStyle.Dashes.Count > 0)
            {
                annPen.DashStyle = AnnotationPenDashStyle.Custom;
                annPen.DashOffset = (float)pen.DashStyle.Offset;

                float[] dashPattern = new float[pen.DashStyle.Dashes.Count];

                for (int i = 0; i < dashPattern.Length; i++)
                    dashPattern[i] = (float)pen.DashStyle.Dashes[i];

                annPen.DashPattern = dashPattern;
            }
            else
                annPen.DashStyle = AnnotationPenDashStyle.Solid;

            // WPF's Square dash cap has no case here, so it leaves the annotation dash cap at its
            // default.
            switch (pen.DashCap)
            {
                case System.Windows.Media.PenLineCap.Flat:
                    annPen.DashCap = AnnotationPenDashCap.Flat;
                    break;

                case System.Windows.Media.PenLineCap.Round:
                    annPen.DashCap = AnnotationPenDashCap.Round;
                    break;

                case System.Windows.Media.PenLineCap.Triangle:
                    annPen.DashCap = AnnotationPenDashCap.Triangle;
                    break;
            }

            return annPen;
        }

        /// <summary>
        /// Creates a drawing style, which holds a <see cref="System.Windows.Media.Pen"/> object and the line caps, from an <see cref="AnnotationPen"/> object.
        /// </summary>
        /// <param name="annotationPen">The annotation pen.</param>
        /// <returns>A drawing style with the pen and the line caps.</returns>
        internal static DrawingStyle CreateWindowsPenAndCaps(AnnotationPen annotationPen)
        {
            // create the pen
            System.Windows.Media.Pen pen = CreateWindowsPen(annotationPen);

            // create the left cap
            ShapeGeometry startCap = ShapeGeometry.CreateLineCap(annotationPen.StartCap.Style, WpfObjectConverter.CreateWindowsSize(annotationPen.StartCap.Size));
            // create the right cap
            ShapeGeometry endCap = ShapeGeometry.CreateLineCap(annotationPen.EndCap.Style, WpfObjectConverter.CreateWindowsSize(annotationPen.EndCap.Size));

            // The pen is bundled with start and end cap geometries whose shapes and sizes come
            // from the annotation pen. Because the WPF pen's own line caps are flat, callers draw
            // these geometries to show the caps.
            DrawingStyle penContext = new DrawingStyle(pen, startCap, endCap);
            return penContext;
        }

        #endregion


        #region Font

        /// <summary>
        /// Creates a WPF typeface from an annotation font.
        /// </summary>
        /// <param name="font">An annotation font.</param>
        /// <param name="textDecorationCollection">When this method returns, contains a <see cref="TextDecorationCollection"/> object.</param>
        /// <returns>
        /// A <see cref="Typeface"/> object.
        /// </returns>
        public static Typeface CreateWindowsTypeface(AnnotationFont font, out TextDecorationCollection textDecorationCollection)
        {
            // Only bold and italic carry over; the stretch is always Normal. The font size is not
            // part of a typeface, so callers must pass the size separately when drawing text.
            System.Windows.FontStyle fontStyle = font.Italic ? FontStyles.Italic : FontStyles.Normal;
            FontWeight fontWeight = font.Bold ? FontWeights.Bold : FontWeights.Normal;
            FontStretch fontStretch = FontStretches.Normal;

            // The decorations are null, not an empty collection, when the font has neither
            // strikeout nor underline, so callers must handle null.
            textDecorationCollection = null;
            if (font.Strikeout || font.Underline)
            {
                textDecorationCollection = new TextDecorationCollection();

                if (font.Strikeout)
                    textDecorationCollection.Add(TextDecorations.Strikethrough);

                if (font.Underline)
                    textDecorationCollection.Add(TextDecorations.Underline);
            }

            // The font family is looked up by the annotation font's family name.
            return new Typeface(new System.Windows.Media.FontFamily(font.FamilyName), fontStyle, fontWeight, fontStretch);
        }



        /// <summary>
        /// Creates an annotation font from Windwos typeface.
        /// </summary>
        /// <param name="typeface">A windows typeface.</param>
        /// <param name="size">The size of windows font.</param>
        /// <param name="textDecorationCollection">When this method returns, contains a <see cref="TextDecorationCollection"/> object.</param>
        /// <returns>An annotation font.</returns>
        public static AnnotationFont CreateAnnotationFont(Typeface typeface, float size, TextDecorationCollection textDecorationCollection)
        {
            // Bold and italic are exact comparisons, so weights such as SemiBold or Black count as
            // not bold, and Oblique counts as not italic.
            bool isBold = typeface.Weight == FontWeights.Bold;
            bool isItalic = typeface.Style == FontStyles.Italic;
            bool strikeout = false;
            bool underline = false;

            // A null or empty collection leaves both flags false. Decorations at the overline or
            // baseline location are ignored.
            if (textDecorationCollection != null && textDecorationCollection.Count > 0)
            {
                foreach (TextDecoration td in textDecorationCollection)
                {
                    if (td.Location == TextDecorationLocation.Strikethrough)
                        strikeout = true;
                    else if (td.Location == TextDecorationLocation.Underline)
                        underline = true;
                }
            }

            // The family's Source string becomes the family name. It may hold more than one family
            // name, and it is passed on unchanged, as is the size.
            return new AnnotationFont(typeface.FontFamily.Source, size, isBold, isItalic, strikeout, underline);
        }

        #endregion


        #region Convert ContentAlignment <-> AlignmentX &  AlignmentY

        /// <summary>
        /// Returns the column of a nine-way content alignment: the Left, Center and Right variants
        /// map to Left, Center and Right. Values outside the nine named alignments throw.
        /// </summary>
        internal static System.Windows.Media.AlignmentX ToWindowsAlignmentX(ContentAlignment alignment)
        {
            switch (alignment)
            {
                case ContentAlignment.TopLeft:
                case ContentAlignment.MiddleLeft:
                case ContentAlignment.BottomLeft:
                    return System.Windows.Media.AlignmentX.Left;
                case ContentAlignment.TopCenter:
                case ContentAlignment.MiddleCenter:
                case ContentAlignment.BottomCenter:
                    return System.Windows.Media.AlignmentX.Center;
                case ContentAlignment.TopRight:
                case ContentAlignment.MiddleRight:
                case ContentAlignment.BottomRight:
                    return System.Windows.Media.AlignmentX.Right;
                default:
                    throw new NotImplementedException();
            }
        }

        /// <summary>
        /// Keeps the row of layoutAlignment and replaces its column with alignmentX. Example:
        /// MiddleRight with Left gives MiddleLeft. Rows or columns that match none of the cases
        /// fall through to the exception.
        /// </summary>
        internal static ContentAlignment ToContentAlignmentX(ContentAlignment layoutAlignment, System.Windows.Media.AlignmentX alignmentX)
        {
            switch (layoutAlignment)
            {
                case ContentAlignment.TopLeft:
                case ContentAlignment.TopCenter:
                case ContentAlignment.TopRight:
                    switch (alignmentX)
                    {
                        case AlignmentX.Left:
                            return ContentAlignment.TopLeft;
                        case AlignmentX.Center:
                            return ContentAlignment.TopCenter;
                        case AlignmentX.Right:
                            return ContentAlignment.TopRight;
                    }
                    break;
                case ContentAlignment.MiddleLeft:
                case ContentAlignment.MiddleCenter:
                case ContentAlignment.MiddleRight:
                    switch (alignmentX)
                    {
                        case AlignmentX.Left:
                            return ContentAlignment.MiddleLeft;
                        case AlignmentX.Center:
                            return ContentAlignment.MiddleCenter;
                        case AlignmentX.Right:
                            return ContentAlignment.MiddleRight;
                    }
                    break;
                case ContentAlignment.BottomLeft:
                case ContentAlignment.BottomCenter:
                case ContentAlignment.BottomRight:
                    switch (alignmentX)
                    {
                        case AlignmentX.Left:
                            return ContentAlignment.BottomLeft;
                        case AlignmentX.Center:
                            return ContentAlignment.BottomCenter;
                        case AlignmentX.Right:
                            return ContentAlignment.BottomRight;
                    }
                    break;
            }
            throw new NotImplementedException();
        }


        /// <summary>
        /// Returns the row of a nine-way content alignment: the Top, Middle and Bottom variants map
        /// to Top, Center and Bottom. Values outside the nine named alignments throw.
        /// </summary>
        internal static System.Windows.Media.AlignmentY ToWindowsAlignmentY(ContentAlignment alignment)
        {
            switch (alignment)
            {
                case ContentAlignment.TopLeft:
                case ContentAlignment.TopCenter:
                case ContentAlignment.TopRight:
                    return System.Windows.Media.AlignmentY.Top;
                case ContentAlignment.MiddleLeft:
                case ContentAlignment.MiddleCenter:
                case ContentAlignment.MiddleRight:
                    return System.Windows.Media.AlignmentY.Center;
                case ContentAlignment.BottomLeft:
                case ContentAlignment.BottomCenter:
                case ContentAlignment.BottomRight:
                    return System.Windows.Media.AlignmentY.Bottom;
                default:
                    throw new NotImplementedException();
            }
        }

        /// <summary>
        /// Keeps the column of layoutAlignment and replaces its row with alignmentY. Example:
        /// TopCenter with Bottom gives BottomCenter. Rows or columns that match none of the cases
        /// fall through to the exception.
        /// </summary>
        internal static ContentAlignment ToContentAlignmentY(ContentAlignment layoutAlignment, System.Windows.Media.AlignmentY alignmentY)
        {
            switch (layoutAlignment)
            {
                case ContentAlignment.TopLeft:
                case ContentAlignment.MiddleLeft:
                case ContentAlignment.BottomLeft:
                    switch (alignmentY)
                    {
                        case AlignmentY.Top:
                            return ContentAlignment.TopLeft;
                        case AlignmentY.Center:
                            return ContentAlignment.MiddleLeft;
                        case AlignmentY.Bottom:
                            return ContentAlignment.BottomLeft;
                    }
                    break;

                case ContentAlignment.TopCenter:
                case ContentAlignment.MiddleCenter:
                case ContentAlignment.BottomCenter:
                    switch (alignmentY)
                    {
                        case AlignmentY.Top:
                            return ContentAlignment.TopCenter;
                        case AlignmentY.Center:
                            return ContentAlignment.MiddleCenter;
                        case AlignmentY.Bottom:
                            return ContentAlignment.BottomCenter;
                    }
                    break;
                case ContentAlignment.TopRight:
                case ContentAlignment.MiddleRight:
                case ContentAlignment.BottomRight:
                    switch (alignmentY)
                    {
                        case AlignmentY.Top:
                            return ContentAlignment.TopRight;
                        case AlignmentY.Center:
                            return ContentAlignment.MiddleRight;
                        case AlignmentY.Bottom:
                            return ContentAlignment.BottomRight;
                    }
                    break;
            }
            throw new NotImplementedException();
        }

        #endregion


        #region Cursor convert methods

        /// <summary>
        /// A null cursor gives null. Otherwise the cursor is compared by reference against each
        /// standard Windows Forms cursor in turn, so only the shared standard instances match these
        /// cases; an equal-looking copy goes on to the custom-cursor path.
        /// </summary>
        internal static System.Windows.Input.Cursor ToWindowsInputCursor(WindowsForms.Cursor cursor)
        {
            if (cursor == null)
                return null;

            if (cursor == WindowsForms.Cursors.AppStarting)
                return System.Windows.Input.Cursors.AppStarting;
            if (cursor == WindowsForms.Cursors.Arrow)
                return System.Windows.Input.Cursors.Arrow;
            if (cursor == WindowsForms.Cursors.Cross)
                return System.Windows.Input.Cursors.Cross;
            if (cursor == WindowsForms.Cursors.Hand)
                return System.Windows.Input.Cursors.Hand;
            if (cursor == WindowsForms.Cursors.Help)
                return System.Windows.Input.Cursors.Help;
            // The two splitter cursors have no WPF counterpart: HSplit becomes the horizontal size
            // cursor and VSplit the vertical one.
            if (cursor == WindowsForms.Cursors.HSplit)
                return System.Windows.Input.Cursors.SizeWE;
            if (cursor == WindowsForms.Cursors.IBeam)
                return System.Windows.Input.Cursors.IBeam;
            if (cursor == WindowsForms.Cursors.No)
                return System.Windows.Input.Cursors.No;
            if (cursor == WindowsForms.Cursors.PanEast)
                return System.Windows.Input.Cursors.ScrollE;
            if (cursor == WindowsForms.Cursors.PanNE)
                return System.Windows.Input.Cursors.ScrollNE;
            if (cursor == WindowsForms.Cursors.PanNorth)
                return System.Windows.Input.Cursors.ScrollN;
            if (cursor == WindowsForms.Cursors.PanNW)
                return System.Windows.Input.Cursors.ScrollNW;
            if (cursor == WindowsForms.Cursors.PanSE)
                return System.Windows.Input.Cursors.ScrollSE;
            if (cursor == WindowsForms.Cursors.PanSouth)
                return System.Windows.Input.Cursors.ScrollS;
            if (cursor == WindowsForms.Cursors.PanSW)
                return System.Windows.Input.Cursors.ScrollSW;
            if (cursor == WindowsForms.Cursors.PanWest)
                return System.Windows.Input.Cursors.ScrollW;
            if (cursor == WindowsForms.Cursors.SizeAll)
                return System.Windows.Input.Cursors.SizeAll;
            if (cursor == WindowsForms.Cursors.SizeNESW)
                return System.Windows.Input.Cursors.SizeNESW;
            if (cursor == WindowsForms.Cursors.SizeNS)
                return System.Windows.Input.Cursors.SizeNS;
            if (cursor == WindowsForms.Cursors.SizeNWSE)
                return System.Windows.Input.Cursors.SizeNWSE;
            if (cursor == WindowsForms.Cursors.SizeWE)
                return System.Windows.Input.Cursors.SizeWE;
            if (cursor == WindowsForms.Cursors.UpArrow)
                return System.Windows.Input.Cursors.UpArrow;
            if (cursor == WindowsForms.Cursors.VSplit)
                return System.Windows.Input.Cursors.SizeNS;
            if (cursor == WindowsForms.Cursors.WaitCursor)
                return System.Windows.Input.Cursors.Wait;
            // Default and the three NoMove cursors all fall back to the plain arrow.
            if (cursor == WindowsForms.Cursors.Default)
                return System.Windows.Input.Cursors.Arrow;
            if (cursor == WindowsForms.Cursors.NoMove2D)
                return System.Windows.Input.Cursors.Arrow;
            if (cursor == WindowsForms.Cursors.NoMoveHoriz)
                return System.Windows.Input.Cursors.Arrow;
            if (cursor == WindowsForms.Cursors.NoMoveVert)
                return System.Windows.Input.Cursors.Arrow;

            // get serialization info of custom cursor
            SerializationInfo info = new SerializationInfo(typeof(WindowsForms.Cursor), new FormatterConverter());
            ((ISerializable)cursor).GetObjectData(info, new StreamingContext(StreamingContextStates.Persistence));

            // get custom cursor data as byte array
            byte[] cursorData = null;
            // A custom cursor is turned into raw data by asking it to serialize itself and reading
            // the "CursorData" entry. If that entry is missing, the serialization exception is
            // swallowed, the data stays null, and the arrow cursor is returned below.
            try
            {
                cursorData = (byte[])info.GetValue("CursorData", typeof(byte[]));
            }
            catch (SerializationException)
            {
            }

            if (cursorData == null)
                return System.Windows.Input.Cursors.Arrow;

            // create the custom cursor from cursor data as a stream
            using (MemoryStream cursorStream = new MemoryStream(cursorData))
            {
                cursorStream.Position = 0;
                // The WPF cursor is built from the serialized cursor bytes through a memory
                // stream, which is disposed once the constructor returns.
                return new System.Windows.Input.Cursor(cursorStream);
            }
        }

        #endregion

    }
}
