using System.Windows.Media;
using System.Windows;
using System.ComponentModel;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the view of visual annotation in linear shape
    /// (<see cref="LinesAnnotationData"/>).
    /// </summary>
    /// <seealso cref="WpfLineAnnotationViewBase"/>
    public class WpfLinesAnnotationView : WpfLineAnnotationViewBase
    {

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfLinesAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">Annotation data.</param>
        public WpfLinesAnnotationView(LinesAnnotationData annotationData) :
            base(annotationData)
        {
            Builder = new WpfPointBasedAnnotationPointBuilder(this, 2, 0);
        }

        #endregion



        #region Properties

        LinesAnnotationData GetLinesAnnotationData()
        {
            return (LinesAnnotationData)Data;
        }

        /// <summary>
        /// Gets or sets a value indicating whether lines of annotation are drawn with interpolation.
        /// </summary>
        /// 
        /// <value>
        /// <b>True</b> if lines of annotation are drawn with interpolation; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(false)]
        [Description("Indicates whether lines of annotation are drawn with interpolation.")]
        public bool UseInterpolation
        {
            get
            {
                return GetLinesAnnotationData().UseInterpolation;
            }
            set
            {
                GetLinesAnnotationData().UseInterpolation = value;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the device is ready to draw the visual annotation.
        /// </summary>
        /// 
        /// <value>
        /// <b>True</b> if device is ready to draw the visual annotation; otherwise, <b>false</b>.
        /// </value>
        public override bool IsReadyForDrawing
        {
            get
            {
                return Points.Count > 1;
            }
        }

        /// <summary>
        /// Gets a value indicating whether figure is closed.
        /// </summary>
        /// 
        /// <value>
        /// <b>True</b> if figure is closed; otherwise, <b>false</b>.
        /// </value>
        protected virtual bool IsClosedFigure
        {
            get
            {
                return false;
            }
        }

        #endregion



        #region Methods

        #region Public

        /// <summary>
        /// Determines whether the specified point is a view part.
        /// </summary>
        /// <param name="point">The point.</param>
        /// <returns>
        /// <b>True</b> if the specified point presents a view part;
        /// otherwise, <b>false</b>.
        /// </returns>
        public override bool IsPointOnFigure(Point point)
        {
            if (UseInterpolation)
            {
                double lineWidth = GetLineWidth();

                // get pixel position
                Point annotationPosition = WpfObjectConverter.CreateWindowsPoint(Data.GetLocationWithoutRotation());
                point.X -= annotationPosition.X;
                point.Y -= annotationPosition.Y;

                // restore point location before annotation rotation
                Point rotationPoint = WpfObjectConverter.CreateWindowsPoint(Data.GetCenterRelativeToLocation());
                point = AngleCalculator.RotatePoint(point, rotationPoint, -Rotation);

                Geometry pathData = GetAsPathGeometry();
                return pathData.StrokeContains(new Pen(Brushes.Red, lineWidth * 2), point);
            }
            else
            {
                return base.IsPointOnFigure(point);
            }
        }

        /// <summary>
        /// Gets author's bounding box for the specified location, size and rotation of view part.
        /// </summary>
        /// <param name="location">The author's position.</param>
        /// <param name="size">The view part bounds.</param>
        /// <param name="rotation">The author's rotation in degrees.</param>
        /// <returns>Author's bounding box.</returns>
        public override Rect GetAuthorBoundingBox(Point location, Size size, double rotation)
        {
            if (UseInterpolation)
            {
                Geometry pathData = GetAsPathGeometry();

                Matrix m = new Matrix();
                Point point = WpfObjectConverter.CreateWindowsPoint(Data.GetCenterRelativeToLocation());
                // correct the figure's location
                if (point.X != 0 && point.Y != 0)
                {
                    Point p = AngleCalculator.RotatePoint(new Point(0, 0), point, Rotation);
                    location.X -= p.X;
                    location.Y -= p.Y;
                }
                m.TranslatePrepend(location.X, location.Y);
                m.TranslatePrepend(point.X, point.Y);
                m.RotatePrepend(rotation);
                m.TranslatePrepend(-point.X, -point.Y);
                Size originalSize = Size;
                m.ScalePrepend(size.Width / originalSize.Width, size.Height / originalSize.Height);

                pathData.Transform = new MatrixTransform(m);

                Rect result = pathData.Bounds;
                float lineWidth = Outline.Width / 2;
                if (!result.IsEmpty)
                    result.Inflate(lineWidth, lineWidth);
                return result;
            }
            else
            {
                return base.GetAuthorBoundingBox(location, size, rotation);
            }
        }

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public override object Clone()
        {
            WpfLinesAnnotationView result = new WpfLinesAnnotationView(
                (LinesAnnotationData)Data.Clone());
            result.GripMode = GripMode;
            return result;
        }

        #endregion

        #region Protected

        /// <summary>
        /// Renders the visual annotation in a content space.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The surface on that visual tool is rendered.</param>
        protected override void RenderInContentSpace(DrawingContext drawingContext,
            WpfDrawingSurface drawingSurface)
        {
            PathGeometry pathGeometry = GetAsPathGeometry();

            var annotationPen = WpfAnnotationObjectConverter.CreateWindowsPenAndCaps(Data.Outline);
            annotationPen.GetPen().Thickness = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, annotationPen.GetPen().Thickness);
            LineDecorator.DrawPathArrows(drawingContext, annotationPen, pathGeometry);
        }

        /// <summary>
        /// Returns the annotation as <see cref="PathGeometry"/>.
        /// </summary>
        /// 
        /// <returns>
        /// The annotation as <see cref="PathGeometry"/>.
        /// </returns>
        protected virtual PathGeometry GetAsPathGeometry()
        {
            // get points of annotation in its coordinate system
            Point[] pts = WpfObjectConverter.CreateWindowsPointArray(GetLinesAnnotationData().GetLinePointsInContentSpace());

            PathGeometry pathGeometry = new PathGeometry();
            if (pts.Length > 1)
            {
                if (UseInterpolation)
                    pathGeometry.Figures.Add(
                        Placeholder.GetInterpolatedFigureFromPoints(pts, IsClosedFigure));
                else
                    pathGeometry.Figures.Add(
                        Placeholder.GetFigureFromPoints(pts, IsClosedFigure));
            }
            return pathGeometry;
        }

        #endregion

        #endregion
    }
}
