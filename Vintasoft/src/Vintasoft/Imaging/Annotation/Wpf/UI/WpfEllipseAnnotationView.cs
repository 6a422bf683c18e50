using System.Windows;
using System.Windows.Media;

using AnnotationRendering;

using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents a annotation that can draw ellipse and allows to user 
    /// interact with ellipse.
    /// </summary>
    public class WpfEllipseAnnotationView : WpfRectangleAnnotationView
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfEllipseAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The data of the annotation.</param>
        public WpfEllipseAnnotationView(EllipseAnnotationData annotationData)
            : base(annotationData)
        {
            // if transformer is rectangular annotation transformer
            WpfRectangularObjectTransformer rectTransformer = Transformer as WpfRectangularObjectTransformer;
            if (rectTransformer != null)
            {
                // show bounding box
                rectTransformer.BoundingBoxArea.IsVisible = true;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Gets a deep copy of this annotation view.
        /// </summary>
        /// <returns>A deep copy of this annotation view.</returns>
        public override object Clone()
        {
            return new WpfEllipseAnnotationView((EllipseAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Draws the contents of a annotation in coordinate system of annotation.
        /// </summary>
        /// <param name="drawingContext">WPF drawing context.</param>
        /// <param name="drawingSurface">
        /// <see cref="WpfDrawingSurface"/> used to draw annotation.
        /// </param>
        protected override void RenderInContentSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            // draw shadow
            RenderShadow(drawingContext);

            // if background brush is defined
            if (FillBrush != null)
            {
                Brush brush = WpfAnnotationObjectConverter.CreateWindowsBrush(FillBrush);
                if (brush != null)
                    drawingContext.DrawEllipse(brush, null, new Point(0, 0), Size.Width / 2, Size.Height / 2);
            }

            // put border
            RenderBorder(drawingContext, drawingSurface);
        }

        /// <summary>
        /// Draws the shadow of the annotation.
        /// </summary>
        /// <param name="drawingContext">WPF drawing context.</param>
        protected override void RenderShadow(DrawingContext drawingContext)
        {
            if (ShadowBrush != null)
            {
                Brush shadowBrush = WpfAnnotationObjectConverter.CreateWindowsBrush(ShadowBrush);
                if (shadowBrush != null)
                    drawingContext.DrawEllipse(shadowBrush, null, ShadowOffset, Size.Width / 2, Size.Height / 2);
            }
        }

        /// <summary>
        /// Draws the border of the annotation.
        /// </summary>
        /// <param name="drawingContext">WPF drawing context.</param>
        /// <param name="drawingSurface">
        /// <see cref="WpfDrawingSurface"/> used to draw annotation.
        /// </param>
        protected override void RenderBorder(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            if (Border)
            {
                if (Outline.Width > 0)
                {
                    double width = Size.Width;
                    double height = Size.Height;
                    Pen borderPen = WpfAnnotationObjectConverter.CreateWindowsPen(Outline);
                    if (borderPen != null)
                    {
                        borderPen.Thickness = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, borderPen.Thickness);
                        drawingContext.DrawEllipse(
                            null,
                            borderPen,
                            new Point(0, 0),
                            width / 2,
                            height / 2);
                    }
                }
            }
        }

        #endregion

    }
}
