/*
 * Draws a stamp annotation as a rounded rectangle with a ring-shaped border, then stretches its
 * text to fill the area left inside the corners and padding. Every property reads or writes the
 * StampAnnotationData held by the base view, reached through the downcasting Data property.
 * RenderInContentSpace first limits the outline width and corner radius to the current size. It
 * then passes them to GetRectangleGeometry, which builds a two-figure shape centered on the
 * origin, and draws that shape once with a nonzero fill rule for the fill and once with even-odd
 * for the border. The text is turned into geometry, scaled and centered, then drawn inside a clip
 * of the annotation bounds under any mirroring transforms.
 */
namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
	using System.ComponentModel;
	using System.Globalization;
	using System.Windows;
	using System.Windows.Media;

	using Vintasoft.Imaging;
	using Vintasoft.Imaging.Wpf;
	using Vintasoft.Imaging.Wpf.UI;

	using AnnotationRendering;

    /// <summary>
    /// Provides the view of WPF stamp annotation.
    /// </summary>
    public class WpfStampAnnotationView : WpfTextAnnotationView
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfStampAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The annotation data.</param>
        public WpfStampAnnotationView(StampAnnotationData annotationData)
            : base(annotationData)
        {
        }

        #endregion



        #region Propertes

        /// <summary>
        /// Gets or sets the corner radius of the rectangle.
        /// </summary>
        [Description("The corner radius of the rectangle of the annotation.")]
        public float CornerRadius
        {
            get
            {
                return Data.CornerRadius;
            }
            set
            {
                // No range check happens here; rendering limits the radius to half the smaller
                // side and to at least 1.
                Data.CornerRadius = value;
            }
        }

        #region Auxiliary properties

        /// <summary>
        /// The cast matches the StampAnnotationData that the constructor hands to the base view.
        /// </summary>
        StampAnnotationData Data
        {
            get
            {
                return (StampAnnotationData)base.Data;
            }
        }

        #endregion

        #endregion



        #region Methods

        /// <summary>
        /// Returns a deep copy of the view.
        /// </summary>
        public override object Clone()
        {
			// The new view wraps a clone of the data rather than the same data object.
			return new WpfStampAnnotationView((StampAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Renders the view to drawing surface.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The drawing surface.</param>
        /// <remarks>
        /// The rendering is performed in content coordinate system.
        /// </remarks>
        protected override void RenderInContentSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            // RenderShadow is overridden below to draw nothing, so a stamp never gets a shadow.
            RenderShadow(drawingContext);

            System.Windows.Size size = Size;
            double w = size.Width; // line coordinate system
            double h = size.Height; // line coordinate system

            // The offset is the thickness of the border ring. If it exceeds half a side, it is cut
            // to half the smaller side, so the inner figure shrinks to zero width instead of
            // crossing over; e.g. w=10, h=40, outline width 8 gives offset 5.
            double offset = Outline.Width;
            if (w < offset * 2 || h < offset * 2)
            {
                offset = (w < h ? w : h) / 2;
            }

            double cornerRadius = CornerRadius;
            // Example: CornerRadius 20 with w=30, h=60 fails 30 >= 40, so r=15 and the outer
            // corners use radius 15.
            if (w < CornerRadius * 2 || h < CornerRadius * 2)
            {
                double r = (w < h ? w : h) / 2;
                if (r <= cornerRadius)
                    cornerRadius = r;
            }

            // The floor of 1 also covers a zero or negative CornerRadius.
            if (cornerRadius < 1)
                cornerRadius = 1;
            // The inner corner radius is the outer radius minus the ring thickness, so both
            // corners share a center; e.g. 15 - 4 = 11. It is floored at 1 when the ring is
            // thicker than the corner.
            double radius = cornerRadius - offset;
            if (radius < 1)
                radius = 1;

            // The geometry is built only when a fill or a border will use it.
            if (FillBrush != null || Border)
            {
                StreamGeometry rectangleGeometry = GetRectangleGeometry(w, h, offset, cornerRadius, radius);
                if (FillBrush != null)
                {
                    Brush windowsBrush = WpfAnnotationObjectConverter.CreateWindowsBrush(FillBrush);
                    if (windowsBrush != null)
                    {
                        // Both figures run clockwise, so under Nonzero the inner area has winding
                        // 2 and the whole outer rounded rectangle is filled, inner area included.
                        rectangleGeometry.FillRule = FillRule.Nonzero;
                        drawingContext.DrawGeometry(windowsBrush, null, rectangleGeometry);

                        // The clone keeps the EvenOdd change made below from altering the geometry
                        // already passed to DrawGeometry for the fill.
                        if (Border)
                            rectangleGeometry = rectangleGeometry.Clone();
                    }
                }

                if (Border)
                {
                    // Under EvenOdd the inner figure is left empty, so only the ring of thickness
                    // offset between the two figures is painted in the outline color.
                    rectangleGeometry.FillRule = FillRule.EvenOdd;
                    SolidColorBrush brush = new SolidColorBrush(
                        WpfObjectConverter.CreateWindowsColor(
                        Outline.Color));
                    drawingContext.DrawGeometry(brush, null, rectangleGeometry);
                }
            }

            if (FontBrush != null)
            {
                // text coordinate system

                double xOffset = TextPadding.Left;
                double yOffset = TextPadding.Right;
                double hOffset = TextPadding.Top;
                double vOffset = TextPadding.Bottom;

                // Text gets the width left after the corner, both ring widths and the side
                // padding; e.g. w=200, cornerRadius 10, offset 2 and padding 5 on each side give
                // 200 - 14 - 10 = 176.
                double textWidth = w - (cornerRadius + 2 * offset) - xOffset - yOffset;
                double textHeight = h - (cornerRadius + 2 * offset) - hOffset - vOffset;
                // Returning here skips only the text, because the fill and border are already
                // drawn.
                if (textWidth <= 0 || textHeight <= 0)
                    return;

                Brush windowsBrush = WpfAnnotationObjectConverter.CreateWindowsBrush(FontBrush);
                if (windowsBrush == null)
                    return;

                Typeface typeface = WpfAnnotationObjectConverter.CreateWindowsTypeface(Font, out var decoration);
                FormattedText formattedText = new FormattedText(Text, CultureInfo.InvariantCulture,
                                                                FlowDirection.LeftToRight, typeface,
                                                                Font.Size, windowsBrush);
                if (decoration != null)
                    formattedText.SetTextDecorations(decoration);

                // Building at the origin makes Bounds.X and Bounds.Y equal the glyphs' own leading
                // offsets, which the scale below uses.
                Geometry textGeometry = formattedText.BuildGeometry(new Point(0, 0));
                Rect textGeometryBounds = textGeometry.Bounds;

                // The scale fits the glyph box plus a margin equal to its leading offset on each
                // side; e.g. X=2 and Width=96 give 100, so a text width of 176 yields xScale 1.76.
                double xScale = textWidth / (textGeometryBounds.Width + 2 * textGeometryBounds.X);
                double yScale = textHeight / (textGeometryBounds.Height + 2 * textGeometryBounds.Y);

                // A TransformGroup applies its children in order, so the text is scaled first and
                // then shifted by half the text size to center it on the origin.
                TransformGroup transformGroup = new TransformGroup();
                transformGroup.Children.Add(new ScaleTransform(xScale, yScale));
                transformGroup.Children.Add(new TranslateTransform(-textWidth / 2, -textHeight / 2));
                textGeometry.Transform = transformGroup;

                if (HorizontalMirrored)
                {
                    drawingContext.PushTransform(
                        new ScaleTransform(-1, 1));
                }
                if (VerticalMirrored)
                {
                    drawingContext.PushTransform(
                        new ScaleTransform(1, -1));
                }

                //// define the rectangle for the clipping
                // line coordinate system
                RectangleGeometry clippingRectangle = new RectangleGeometry(
                    new Rect(
                        -w / 2, -h / 2,
                        w, h));

                // The clip rectangle is centered on the origin, so the mirror transforms leave it
                // in place, and stretched glyphs cannot spill past the annotation.
                drawingContext.PushClip(clippingRectangle);
                if (FontTransparent)
                {
                    // Transparent text is drawn as outlines only, with a hairline pen scaled to
                    // the surface.
                    double transparentWidth = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, 0.1);
                    Pen pen = new Pen(windowsBrush, transparentWidth);
                    drawingContext.DrawGeometry(null, pen, textGeometry);
                }
                else
                    drawingContext.DrawGeometry(windowsBrush, null, textGeometry);

                // This pops the clip, which was pushed last; the mirror transforms are then popped
                // in reverse order of pushing.
                drawingContext.Pop();

                if (VerticalMirrored)
                    drawingContext.Pop();
                if (HorizontalMirrored)
                    drawingContext.Pop();
            }
        }

        /// <summary>
        /// Renders the shadow.
        /// </summary>
        protected override void RenderShadow(DrawingContext drawingContext)
        {
            // do nothing
        }

        #region Auxiliary methods

        /// <summary>
        /// Creates the rectangle geometry.
        /// </summary>
        /// <param name="w">Width of rectangle.</param>
        /// <param name="h">Height of rectangle.</param>
        /// <param name="offset">Offset.</param>
        /// <param name="cornerRadius">Corner radius of rectangle.</param>
        /// <param name="topLeftCornerRadius">Top left corner radius of rectangle.</param>
        /// <returns>Rectangle geometry.</returns>
        StreamGeometry GetRectangleGeometry(double w, double h, double offset, double cornerRadius, double topLeftCornerRadius)
        {
            // Two closed, filled, clockwise figures are built: the inner one inset by offset and
            // the outer one along the full bounds. The fill rule chosen by the caller decides
            // whether the result is a solid shape or a ring.
            StreamGeometry shadowGeometry = new StreamGeometry();
            shadowGeometry.FillRule = FillRule.EvenOdd;
            Size topLeftRadiusSize = new Size(topLeftCornerRadius, topLeftCornerRadius);
            Size radiusSize = new Size(cornerRadius, cornerRadius);
            using (StreamGeometryContext context = shadowGeometry.Open())
            {
                // Segments pass isStroked false because the shape is only ever filled, never drawn
                // with a pen.
                context.BeginFigure(new Point(offset + topLeftCornerRadius, offset), true, true);
                context.LineTo(new Point(w - topLeftCornerRadius - offset, offset), false, false);
                context.ArcTo(new Point(w - offset, offset + topLeftCornerRadius), topLeftRadiusSize, 0, false, SweepDirection.Clockwise, false, false);
                context.LineTo(new Point(w - offset, h - topLeftCornerRadius - offset), false, false);
                context.ArcTo(new Point(w - topLeftCornerRadius - offset, h - offset), topLeftRadiusSize, 0, false, SweepDirection.Clockwise, false, false);
                context.LineTo(new Point(topLeftCornerRadius + offset, h - offset), false, false);
                context.ArcTo(new Point(offset, h - topLeftCornerRadius - offset), topLeftRadiusSize, 0, false, SweepDirection.Clockwise, false, false);
                context.LineTo(new Point(offset, topLeftCornerRadius + offset), false, false);
                context.ArcTo(new Point(offset + topLeftCornerRadius, offset), topLeftRadiusSize, 0, false, SweepDirection.Clockwise, false, false);

                // The outer figure spans 0 to w and 0 to h, with corners of cornerRadius.
                context.BeginFigure(new Point(cornerRadius, 0), true, true);
                context.LineTo(new Point(w - cornerRadius, 0), false, false);
                context.ArcTo(new Point(w, cornerRadius), radiusSize, 0, false, SweepDirection.Clockwise, false, false);
                context.LineTo(new Point(w, h - cornerRadius), false, false);
                context.ArcTo(new Point(w - cornerRadius, h), radiusSize, 0, false, SweepDirection.Clockwise, false, false);
                context.LineTo(new Point(cornerRadius, h), false, false);
                context.ArcTo(new Point(0, h - cornerRadius), radiusSize, 0, false, SweepDirection.Clockwise, false, false);
                context.LineTo(new Point(0, cornerRadius), false, false);
                context.ArcTo(new Point(cornerRadius, 0), radiusSize, 0, false, SweepDirection.Clockwise, false, false);
            }
            // The figures are built from 0 to w, so this shift centers them on the origin to match
            // the -w/2 to w/2 content space used elsewhere.
            shadowGeometry.Transform = new TranslateTransform(-w / 2, -h / 2);
            return shadowGeometry;
        }

        #endregion

        #endregion

    }
}
