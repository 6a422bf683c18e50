using System.Windows.Media;
using System.Windows;
using System;
using System.ComponentModel;
using Vintasoft.Imaging.Wpf;
using System.Globalization;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the view of visual annotation in angle shape
    /// (<see cref="AngleAnnotationData"/>).
    /// </summary>
    /// <seealso cref="WpfRulersAnnotationView"/>
    public class WpfAngleAnnotationView : WpfRulersAnnotationView
    {
        #region CONSTANTS

        private const double ANGLE = 3;

        #endregion



        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAngleAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The angle annotation data.</param>
        public WpfAngleAnnotationView(AngleAnnotationData annotationData) :
            base(annotationData)
        {
            Builder = new WpfPointBasedAnnotationPointBuilder(this, 3, ANGLE);
        }
        #endregion



        #region Properties

        /// <summary>
        /// Gets the angle, in degrees, between the lines of annotation.
        /// </summary>
        [Description("The angle, in degrees, between the lines of annotation.")]
        public float Angle
        {
            get
            {
                return GetAngleAnnotationData().Angle;
            }
        }
        #endregion



        #region Methods

        #region Private

        /// <summary>
        /// Converts <see cref="AnnotationData"/> to <see cref="AngleAnnotationData"/>.
        /// </summary>
        AngleAnnotationData GetAngleAnnotationData()
        {
            return (AngleAnnotationData)Data;
        }

        #endregion

        #region Public

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public override object Clone()
        {
            return new WpfAngleAnnotationView(
                (AngleAnnotationData)Data.Clone());
        }

        #endregion

        #region Protected

        /// <summary>
        /// Renders the visual annotation in a surface space.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The surface on that visual tool is rendered.</param>
        protected override void RenderInSurfaceSpace(DrawingContext drawingContext,
            WpfDrawingSurface drawingSurface)
        {
            base.RenderInSurfaceSpace(drawingContext, drawingSurface);

            // if is not visible
            if (!Data.IsVisible)
                return;
            // if annotation is not complete
            if (Points.Count != ANGLE)
                return;

            // get transformation in the drawing surface space
            Matrix transform = drawingSurface.Transform;
            // calculate correct transformation to draw in this coordinate system
            Point location = WpfObjectConverter.CreateWindowsPoint(Data.GetLocationWithoutRotation());
            transform.TranslatePrepend(location.X, location.Y);

            // apply transformation
            MatrixTransform matrixTransform = new MatrixTransform(transform);
            drawingContext.PushTransform(matrixTransform);

            // get points of annotation in its coordinate system
            Point rotationPoint = WpfObjectConverter.CreateWindowsPoint(Data.GetCenterRelativeToLocation());
            Point startPoint = AngleCalculator.RotatePoint(
                WpfObjectConverter.CreateWindowsPoint(Points[0]), rotationPoint, Rotation);
            Point middlePoint = AngleCalculator.RotatePoint(
                WpfObjectConverter.CreateWindowsPoint(Points[1]), rotationPoint, Rotation);
            Point endPoint = AngleCalculator.RotatePoint(
                WpfObjectConverter.CreateWindowsPoint(Points[2]), rotationPoint, Rotation);

            // get the angle between points
            double a1 = GetAngle(startPoint, middlePoint, VerticalMirrored);
            double a2 = GetAngle(endPoint, middlePoint, VerticalMirrored);

            // max and min angles
            double max = Math.Max(a1, a2);
            double min = Math.Min(a1, a2);

            double sec = 0;
            if (max - min > 180)
                sec = max;
            else
                sec = min;

            sec -= 90;
            sec += VerticalMirrored ? 180 : 0;

            // center
            Point center = middlePoint;

            // get radius of the angle
            double length1 = AngleCalculator.GetLineLength(startPoint, middlePoint);
            double length2 = AngleCalculator.GetLineLength(middlePoint, endPoint);
            double radius = 50;
            double minLength = Math.Min(length1, length2);
            if (minLength <= radius)
                radius = minLength * 0.9;

            double angle = Angle;
            // if radius is bigger than 0, then draw the angle
            if (radius > 0 && angle > 1)
            {
                Pen pen = WpfAnnotationObjectConverter.CreateWindowsPen(Outline);
                pen.StartLineCap = PenLineCap.Flat;
                pen.EndLineCap = PenLineCap.Flat;
                pen.Thickness = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, pen.Thickness / 3);

                StreamGeometry test = new StreamGeometry();
                using (StreamGeometryContext ctx = test.Open())
                {
                    // line's start
                    Point start = new Point();
                    double sweepAngleStart = AngleCalculator.GetRadians(sec);
                    start.X = center.X + radius * Math.Cos(sweepAngleStart);
                    start.Y = center.Y + radius * Math.Sin(sweepAngleStart);
                    ctx.BeginFigure(start, false, false);

                    // line's end
                    Point end = new Point();
                    double sweepAngle = AngleCalculator.GetRadians(sec + angle);
                    end.X = center.X + radius * Math.Cos(sweepAngle);
                    end.Y = center.Y + radius * Math.Sin(sweepAngle);
                    ctx.ArcTo(end, new Size(radius, radius), 0, false, SweepDirection.Clockwise,
                        true, false);
                }
                drawingContext.DrawGeometry(null, pen, test);
            }

            // draw angle text

            // get point
            Point textRenderPoint = middlePoint;

            string angleText = angle.ToString(ResourceStrings.GetTextResource20(), CultureInfo.InvariantCulture) + ResourceStrings.GetTextResource21();

            // font's em size
            double emSize = UnitHelper.ToPixels(Font.Size, Font.Unit);
            // create text's brush
            Brush brush = new SolidColorBrush(ForeColor);

            // create text
            TextDecorationCollection textDecorations;
            Typeface fontTypeFace = WpfAnnotationObjectConverter.CreateWindowsTypeface(Font, out textDecorations);

            // create text element
            FormattedText ft = new FormattedText(angleText, CultureInfo.InvariantCulture, FlowDirection.LeftToRight, fontTypeFace, emSize, brush);
            if (textDecorations != null)
                ft.SetTextDecorations(textDecorations);

            Geometry textGeometry = ft.BuildGeometry(new Point(0, 0));
            Size size = textGeometry.Bounds.Size;
            size.Width += textGeometry.Bounds.X * 2;
            size.Height += textGeometry.Bounds.Y * 2;

            // angle test
            byte pos1 = 0;
            byte pos2 = 0;

            a1 += 180 * (VerticalMirrored ? 1 : 0);
            a2 += 180 * (VerticalMirrored ? 1 : 0);
            a1 = a1 > 360 ? a1 - 360 : a1;
            a2 = a2 > 360 ? a2 - 360 : a2;

            if (a1 >= 0 && a1 < 90)
                pos1 = 1;
            if (a1 >= 90 && a1 < 180)
                pos1 = 2;
            if (a1 >= 180 && a1 < 270)
                pos1 = 3;
            if (a1 >= 270 && a1 < 360)
                pos1 = 4;

            if (a2 >= 0 && a2 < 90)
                pos2 = 1;
            if (a2 >= 90 && a2 < 180)
                pos2 = 2;
            if (a2 >= 180 && a2 < 270)
                pos2 = 3;
            if (a2 >= 270 && a2 < 360)
                pos2 = 4;

            byte pos3 = 1;

            for (byte i = 1; i < 5; i++)
            {
                if (i != pos1 && i != pos2)
                {
                    pos3 = i;
                    break;
                }
            }

            if (pos3 == 1)
                textRenderPoint.Y -= size.Height;
            if (pos3 == 3)
                textRenderPoint.X -= size.Width;
            if (pos3 == 4)
            {
                textRenderPoint.X -= size.Width;
                textRenderPoint.Y -= size.Height;
            }

            textGeometry.Transform = new TranslateTransform(textRenderPoint.X, textRenderPoint.Y);
            drawingContext.DrawGeometry(brush, null, textGeometry);

            // remove the transformation.
            drawingContext.Pop();
        }

        #endregion

        #endregion



        #region Internal methods

        private static double GetAngle(Point point1, Point point2, bool mirrored)
        {
            double angle = Math.Atan2(point1.X - point2.X, point1.Y - point2.Y);
            angle = 180 * (mirrored ? 1 : 0) + 180 - (angle * 180) / Math.PI;
            for (; angle > 360; angle -= 360)
                ;
            for (; angle < 0; angle += 360)
                ;
            return angle;
        }

        #endregion
    }
}
