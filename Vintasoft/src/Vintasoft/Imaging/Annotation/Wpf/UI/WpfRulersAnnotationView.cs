using System.Windows.Media;
using System.Windows;
using System;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using System.ComponentModel;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the view of visual annotation in linear ruler (multiple rulers) shape
    /// (<see cref="RulersAnnotationData"/>).
    /// </summary>
    /// <seealso cref="WpfLinesAnnotationView"/>
    public class WpfRulersAnnotationView : WpfLinesAnnotationView, IRuler
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRulersAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The ruler annotation data.</param>
        public WpfRulersAnnotationView(RulersAnnotationData annotationData) :
            base(annotationData)
        {
        }
        #endregion



        #region Properties

        /// <summary>
        /// Gets the length, in units specified in the UnitOfMeasure, of annotation.
        /// </summary>
        [Description("The length, in units specified in the UnitOfMeasure, of annotation.")]
        public float Length
        {
            get
            {
                return GetRulersAnnotationData().Length;
            }
        }

        /// <summary>
        /// Gets or sets a font of text inside the annotation.
        /// </summary>
        [Description("The text font of annotation.")]
        public AnnotationFont Font
        {
            get
            {
                return GetRulersAnnotationData().Font;
            }
            set
            {
                GetRulersAnnotationData().Font = value;
            }
        }

        /// <summary>
        /// Gets or sets the text color of annotation.
        /// </summary>
        [Description("The foreground color of annotation.")]
        public Color ForeColor
        {
            get
            {
                return WpfObjectConverter.CreateWindowsColor(GetRulersAnnotationData().ForeColor);
            }
            set
            {
                GetRulersAnnotationData().ForeColor =
                    WpfObjectConverter.CreateDrawingColor(value);
            }
        }

        /// <summary>
        /// Gets or sets a <see cref="UnitOfMeasure"/> of annotation.
        /// </summary>
        [DefaultValue(UnitOfMeasure.Pixel)]
        [Description("The unit of measure of annotation.")]
        public UnitOfMeasure UnitOfMeasure
        {
            get
            {
                return GetRulersAnnotationData().UnitOfMeasure;
            }
            set
            {
                GetRulersAnnotationData().UnitOfMeasure = value;
            }
        }

        /// <summary>
        /// Gets or sets a format string of annotation.
        /// </summary>
        [Description("The format string of annotation.")]
        public string FormatString
        {
            get
            {
                return GetRulersAnnotationData().FormatString;
            }
            set
            {
                GetRulersAnnotationData().FormatString = value;
            }
        }

        /// <summary>
        /// Gets or sets a calibration of annotation.
        /// </summary>
        [Description("The calibration of annotation.")]
        public float Calibration
        {
            get
            {
                return GetRulersAnnotationData().Calibration;
            }
            set
            {
                GetRulersAnnotationData().Calibration = value;
            }
        }
        #endregion



        #region Methods

        #region Private

        /// <summary>
        /// Converts <see cref="AnnotationData"/> to <see cref="RulersAnnotationData"/>.
        /// </summary>
        RulersAnnotationData GetRulersAnnotationData()
        {
            return (RulersAnnotationData)Data;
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
            return new WpfRulersAnnotationView(
                (RulersAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Returns a ruler length, in pixels.
        /// </summary>
        /// <param name="resolution">Image resolution.</param>
        /// <returns>The ruler length in pixels.</returns>
        public float GetLengthInPixels(Resolution resolution)
        {
            return GetRulersAnnotationData().GetLengthInPixels(resolution);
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

            if (Points.Count < 2)
                return;

            // get transformation in the drawing surface space
            Matrix transform = drawingSurface.Transform;
            // calculate correct transformation to draw in this coordinate system
            Point location = WpfObjectConverter.CreateWindowsPoint(Data.GetLocationWithoutRotation());
            transform.TranslatePrepend(location.X, location.Y);

            // apply transformation
            MatrixTransform matrixTransform = new MatrixTransform(transform);
            drawingContext.PushTransform(matrixTransform);

            Point middle = WpfObjectConverter.CreateWindowsPoint(Data.GetCenterRelativeToLocation());
            Point start = AngleCalculator.RotatePoint(WpfObjectConverter.CreateWindowsPoint(Points[Points.Count - 2]), middle, Rotation);
            Point end = AngleCalculator.RotatePoint(WpfObjectConverter.CreateWindowsPoint(Points[Points.Count - 1]), middle, Rotation);

            // get resolution of surface's image
            Resolution res = drawingSurface.Resolution;
            Resolution resolution;
            if (UnitOfMeasure == UnitOfMeasure.Pixel)
                resolution = new Resolution((float)(res.Horizontal * drawingSurface.PixelScale), (float)(res.Vertical * drawingSurface.PixelScale));
            else
                resolution = res;
            // get ruler text
            string text = GetRulersAnnotationData().GetRulerText(resolution);
            AnnotationFont referenceFont;
            float emSize;
            if (Font.Unit == AnnotationFontUnit.Pixel)
            {
                referenceFont = Font;
            }
            else
            {
                emSize = UnitHelper.ToPixels(Font.Size, Font.Unit);
                referenceFont = UnitHelper.CreateFontWithSize(Font, emSize, AnnotationFontUnit.Pixel);
            }

            Brush brush = new SolidColorBrush(ForeColor);
            TextDecorationCollection textDecorations;
            Typeface fontTypeFace = WpfAnnotationObjectConverter.CreateWindowsTypeface(referenceFont, out textDecorations);
            FormattedText ft = new FormattedText(text, System.Globalization.CultureInfo.InvariantCulture, FlowDirection.LeftToRight, fontTypeFace, referenceFont.Size, brush);
            if (textDecorations != null)
                ft.SetTextDecorations(textDecorations);

            Size textBoxSize = GetTextSize(drawingContext, ft);
            double x;
            if ((start.X > end.X && start.Y > end.Y) || (start.X < end.X && start.Y < end.Y))
                x = end.X;
            else
                x = end.X - textBoxSize.Width;
            drawingContext.DrawText(ft, new Point(x, end.Y - textBoxSize.Height));

            if (Font.Unit != AnnotationFontUnit.Pixel)
                referenceFont.Dispose();

            // remove the transformation.
            drawingContext.Pop();
        }

        /// <summary>
        /// Calculates a bounds of specified text.
        /// </summary>
        Size GetTextSize(DrawingContext drawingContext, FormattedText text)
        {
            Size result;

            Geometry textGeometry = text.BuildGeometry(new Point(0, 0));
            result = textGeometry.Bounds.Size;

            return result;
        }

        #endregion

        #endregion
    }
}
