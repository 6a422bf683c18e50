using System.Windows.Media;
using System.Windows;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the view of visual annotation in polygon shape
    /// (<see cref="PolygonAnnotationData"/>).
    /// </summary>
    /// <seealso cref="WpfLinesAnnotationView"/>
    public class WpfPolygonAnnotationView : WpfLinesAnnotationView
    {

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPolygonAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The polygon annotation data.</param>
        public WpfPolygonAnnotationView(PolygonAnnotationData annotationData) :
            base(annotationData)
        {
        }
        #endregion



        #region Properties

        /// <summary>
        /// Gets a value indicating whether figure is closed.
        /// </summary>
        /// 
        /// <value>
        /// <b>True</b> if figure is closed; otherwise, <b>false</b>.
        /// </value>
        protected override bool IsClosedFigure
        {
            get
            {
                return true;
            }
        }

        #endregion



        #region Methods

        #region Public

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public override object Clone()
        {
            return new WpfPolygonAnnotationView(
                (PolygonAnnotationData)Data.Clone());
        }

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
            // convert from control to image coordinates
            Matrix m = GetTransformFromContentToImageSpace();
            m.Invert();
            point = m.Transform(point);

            Geometry path = GetAsPathGeometry();
            return path.FillContains(point);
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
            if (Points.Count == 0)
                return;

            Geometry pathData = GetAsPathGeometry();

            if (FillBrush != null)
            {
                Brush brush = WpfAnnotationObjectConverter.CreateWindowsBrush(FillBrush);
                if (brush != null)
                {
                    drawingContext.DrawGeometry(brush, null, pathData);
                }
            }
            if (Border)
            {
                Pen pen = WpfAnnotationObjectConverter.CreateWindowsPen(Outline);
                pen.Thickness = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, pen.Thickness);
                drawingContext.DrawGeometry(null, pen, pathData);
            }
        }

        #endregion

        #endregion
    }
}
