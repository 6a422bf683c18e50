using System.Windows.Media;
using System.Windows;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.ImageProcessing.Info;
using Vintasoft.Imaging.ImageProcessing;
using Vintasoft.Imaging.ImageProcessing.Color;
using System.ComponentModel;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the view of highlight visual annotation 
    /// (<see cref="HighlightAnnotationData"/>).
    /// </summary>
    /// <seealso cref="WpfRectangleAnnotationView"/>
    public class WpfHighlightAnnotationView : WpfRectangleAnnotationView
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfHighlightAnnotationView"/> class.
        /// </summary>
        public WpfHighlightAnnotationView(HighlightAnnotationData annotationData)
            : base(annotationData)
        {
        }

        #endregion



        #region Properties

        private HighlightAnnotationData GetHighlightAnnotationData()
        {
            return (HighlightAnnotationData)Data;
        }

        /// <summary>
        /// Gets or sets a blending mode, which is used to draw the annotation.
        /// </summary>
        [DefaultValue(BlendingMode.Normal)]
        [Description("Blending mode of annotation.")]
        public BlendingMode BlendingMode
        {
            get
            {
                HighlightAnnotationData annotationData = GetHighlightAnnotationData();
                return annotationData.BlendingMode;
            }
            set
            {
                HighlightAnnotationData annotationData = GetHighlightAnnotationData();
                annotationData.BlendingMode = value;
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
            return new WpfHighlightAnnotationView(
                (HighlightAnnotationData)Data.Clone());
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
            AnnotationSolidBrush fillSolidBrush = FillBrush as AnnotationSolidBrush;

            // if blending mode is normal
            // or not solid brush
            if (BlendingMode == BlendingMode.Normal || fillSolidBrush == null)
            {
                // call overrided method
                base.RenderInSurfaceSpace(drawingContext, drawingSurface);
                return;
            }

            // get bounds of annotation
            Rect annotationBounds = GetBoundingBox();
            // convert to pixel coordinates of surface
            annotationBounds = Rect.Transform(annotationBounds, drawingSurface.Transform);

            // visible part of image in pixel coordinates of surface
            Rect surfaceImageRect = Rect.Intersect(drawingSurface.GetImageRect(), drawingSurface.GetVisibleRect());

            // intersect pixel coordinates of surface annotation with 
            // visible part of image in pixel coordinates of surface
            annotationBounds.Intersect(surfaceImageRect);
            // rectangle is in pixel coordinates of surface, so align it
            if (annotationBounds.IsEmpty == false)
                annotationBounds = drawingSurface.AlignBufferRectOnSurfaceGrid(annotationBounds);

            // if resulting image is not empty
            if ((int)annotationBounds.Width > 0 && (int)annotationBounds.Height > 0)
            {
                // create a bitmap in accord with annotation bounds
                using (VintasoftImage result = new VintasoftImage(
                    (int)annotationBounds.Width, (int)annotationBounds.Height, PixelFormat.Rgb24Bpp))
                {
                    Rect bufferRect = new Rect(
                        0, 0, annotationBounds.Width, annotationBounds.Height);

                    // render portion of surface's image
                    drawingSurface.Draw(
                        result, annotationBounds, bufferRect);

                    float correction = (Border ? Outline.Width : 0) * 2;
                    // if annotation is larger than its border
                    if (correction < Size.Width && correction < Size.Height)
                    {
                        // real annotation's rectangle inside result image
                        Rect outlineRect = new Rect(
                            -(Size.Width - correction) / 2,
                            -(Size.Height - correction) / 2,
                            Size.Width - correction,
                            Size.Height - correction);

                        // create highlight effect inside result image
                        ColorBlendCommand command = new ColorBlendCommand(
                            this.BlendingMode, fillSolidBrush.Color);

                        bool isInteracting = InteractionController != null && InteractionController.IsInteracting;
                        // transformation from result image to the surface space
                        Matrix transfromToSurfaceSpace = GetTransformFromContentSpace(drawingSurface);
                        // if no rotation
                        if (Rotation == 0 || isInteracting)
                        {
                            command.ExecuteInPlace(result);
                        }
                        // annotation has a rotation
                        else
                        {
                            var graphicsPath = new System.Drawing.Drawing2D.GraphicsPath();
                            try
                            {
                                Matrix t = transfromToSurfaceSpace;
                                t.Invert();
                                Rect pathBounds = AngleCalculator.TransformToBoundingBox(annotationBounds, t);
                                // set path that should be processed
                                graphicsPath.AddRectangle(WpfObjectConverter.CreateDrawingRectangleF(Rect.Intersect(outlineRect, pathBounds)));

                                // create path processing command
                                ProcessPathCommand pathProcessing = new ProcessPathCommand(command, graphicsPath);

                                // create path transformation
                                pathProcessing.PathTransform = WpfObjectConverter.CreateDrawingMatrix(transfromToSurfaceSpace);
                                pathProcessing.PathTransform.Translate(-(float)annotationBounds.X, -(float)annotationBounds.Y, System.Drawing.Drawing2D.MatrixOrder.Append);

                                // proccess bitmap in region
                                pathProcessing.ExecuteInPlace(result);
                            }
                            finally
                            {
                                if (graphicsPath != null)
                                    graphicsPath.Dispose();
                            }
                        }

                        // create the clipping area
                        Geometry regClip = new RectangleGeometry(outlineRect);
                        // set the transformation of annotation
                        regClip.Transform = new MatrixTransform(transfromToSurfaceSpace);

                        // apply clipping
                        drawingContext.PushClip(regClip);

                        // renders the result of annotation in drawing context and apply clipping
                        VintasoftImageRenderer.Draw(result, drawingContext, bufferRect, annotationBounds);

                        // remove the clipping
                        drawingContext.Pop();
                    }
                }
            }

            // render tool's border that is not affected by blending mode
            base.RenderInSurfaceSpace(drawingContext, drawingSurface);
        }

        /// <summary>
        /// Renders the visual annotation in a content space.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The surface on that visual tool is rendered.</param>
        protected override void RenderInContentSpace(DrawingContext drawingContext,
            WpfDrawingSurface drawingSurface)
        {
            // if blending mode is normal
            if (BlendingMode == BlendingMode.Normal)
            {
                base.RenderInContentSpace(drawingContext, drawingSurface);
                return;
            }

            // fill and draw the data border
            RenderBorder(drawingContext, drawingSurface);
        }

        #endregion

        #endregion
    }
}
