using System;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
	using Vintasoft.Imaging.Wpf;
    using System.Windows;
	using Vintasoft.Imaging.Wpf.UI;
	using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;

	using AnnotationRendering;

    /// <summary>
    /// Provides a view of WPF line annotation.
    /// </summary>
    /// <remarks>
    /// Line annotation represents a line between two points.
    /// </remarks>
    public class WpfLineAnnotationView : WpfLineAnnotationViewBase
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfLineAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The annotation data.</param>
        public WpfLineAnnotationView(LineAnnotationData annotationData)
            : base(annotationData)
        {
            Builder = new WpfPointBasedAnnotationLineBuilder(this);
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the start point of the line.
        /// </summary>        
        public Point StartPoint
        {
            get
            {
                if (Data.Points.Count == 0)
                    return new Point(0, 0);
                return WpfObjectConverter.CreateWindowsPoint(Data.Points[0]);
            }
            set
            {
                Data.Points[0] = WpfObjectConverter.CreateDrawingPointF(value);
            }
        }

        /// <summary>
        /// Gets or sets the end point of the line.
        /// </summary>        
        public Point EndPoint
        {
            get
            {
                if (Data.Points.Count < 2)
                    return new Point(0, 0);
                return WpfObjectConverter.CreateWindowsPoint(Data.Points[1]);
            }
            set
            {
                Data.Points[1] = WpfObjectConverter.CreateDrawingPointF(value);
            }
        }

        #region Auxiliary properties
        LineAnnotationData Data
        {
            get
            {
                return (LineAnnotationData)base.Data;
            }
        }
        #endregion

        #endregion



        #region Methods

        /// <summary>
        /// Renders the view to drawing surface.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The drawing surface.</param>
        /// <remarks>
        /// The rending is performed in content coordinate system.
        /// </remarks> 
        protected override void RenderInContentSpace(System.Windows.Media.DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            if (Data.Points.Count == 0)
                return;

            DrawingStyle pen = WpfAnnotationObjectConverter.CreateWindowsPenAndCaps(Data.Outline);

            pen.GetPen().Thickness = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, pen.GetPen().Thickness);
            LineDecorator.DrawPolylineArrows(drawingContext, pen, new Point[] { StartPoint, EndPoint });
        }

        /// <summary>
        /// Returns a deep copy of the view.
        /// </summary>
        public override object Clone()
        {
            WpfLineAnnotationView result = new WpfLineAnnotationView((LineAnnotationData)Data.Clone());
            result.GripMode = GripMode;
            return result;
        }

        #endregion

    }
}
