using System.Windows.Media;
using System.Windows;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using System.ComponentModel;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the view of visual annotation in ruler shape
    /// (<see cref="RulerAnnotationData"/>).
    /// </summary>
    /// <seealso cref="WpfLineAnnotationView"/>
    public class WpfRulerAnnotationView : WpfLineAnnotationView, IRuler
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRulerAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The ruler annotation data.</param>
        public WpfRulerAnnotationView(RulerAnnotationData annotationData) :
            base(annotationData)
        {
        }



        #region Properties

        /// <summary>
        /// Gets the length, in units specified in the UnitOfMeasure, of annotation.
        /// </summary>
        [Description("The length, in units specified in the UnitOfMeasure, of annotation.")]
        public float Length
        {
            get
            {
                return GetRulerAnnotationData().Length;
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
                return GetRulerAnnotationData().Font;
            }
            set
            {
                GetRulerAnnotationData().Font = value;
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
                return WpfObjectConverter.CreateWindowsColor(GetRulerAnnotationData().ForeColor);
            }
            set
            {
                GetRulerAnnotationData().ForeColor = WpfObjectConverter.CreateDrawingColor(value);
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
                return GetRulerAnnotationData().UnitOfMeasure;
            }
            set
            {
                GetRulerAnnotationData().UnitOfMeasure = value;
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
                return GetRulerAnnotationData().FormatString;
            }
            set
            {
                GetRulerAnnotationData().FormatString = value;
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
                return GetRulerAnnotationData().Calibration;
            }
            set
            {
                GetRulerAnnotationData().Calibration = value;
            }
        }
        #endregion



        #region Methods

        #region Private

        /// <summary>
        /// Converts <see cref="AnnotationData"/> to <see cref="RulerAnnotationData"/>.
        /// </summary>
        RulerAnnotationData GetRulerAnnotationData()
        {
            return (RulerAnnotationData)Data;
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
            return new WpfRulerAnnotationView(
                (RulerAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Returns a ruler length, in pixels.
        /// </summary>
        /// <param name="resolution">Image resolution.</param>
        /// <returns>The ruler length in pixels.</returns>
        public float GetLengthInPixels(Resolution resolution)
        {
            return GetRulerAnnotationData().GetLengthInPixels(resolution);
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

            // get transformation in the drawing surface space
            Matrix transform = drawingSurface.Transform;
            // calculate correct transformation to draw in this coordinate system
            Point location = WpfObjectConverter.CreateWindowsPoint(Data.GetLocationWithoutRotation());
            transform.TranslatePrepend(location.X, location.Y);

            // apply transformation
            MatrixTransform matrixTransform = new MatrixTransform(transform);
            drawingContext.PushTransform(matrixTransform);

            Point middle = WpfObjectConverter.CreateWindowsPoint(Data.GetCenterRelativeToLocation());
            Point start = AngleCalculator.RotatePoint(StartPoint, middle, Rotation);
            Point end = AngleCalculator.RotatePoint(EndPoint, middle, Rotation);

            // get resolution of surface's image
            Resolution res = drawingSurface.Resolution;
            Resolution resolution;
            if (UnitOfMeasure == UnitOfMeasure.Pixel)
                resolution = new Resolution((float)(res.Horizontal * drawingSurface.PixelScale), (float)(res.Vertical * drawingSurface.PixelScale));
            else
                resolution = res;
            // get ruler text
            string text = GetRulerAnnotationData().GetRulerText(resolution);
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
            drawingContext.DrawText(
                ft, new Point(x, end.Y - textBoxSize.Height));

            if (Font.Unit != AnnotationFontUnit.Pixel)
                referenceFont.Dispose();

            // remove the transformation.
            drawingContext.Pop();
        }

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
