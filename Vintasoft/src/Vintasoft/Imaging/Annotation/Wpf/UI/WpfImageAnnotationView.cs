namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
	using System;
	using System.ComponentModel;
	using System.Windows.Media;
    using System.Windows.Media.Imaging;
    using System.Windows.Media.Effects;
    using System.Collections.Generic;
	using System.Windows;

	using Vintasoft.Imaging;
    using Vintasoft.Imaging.Wpf;
    using Vintasoft.Imaging.Wpf.UI;
    using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
    using Vintasoft.Imaging.UI.VisualTools;
    using Vintasoft.Imaging.UI.VisualTools.UserInteraction;

    using AnnotationRendering;
	
    /// <summary>
    /// Provides the view of WPF image annotation.
    /// </summary>
    public class WpfImageAnnotationView : WpfRectangleAnnotationView
    {

        #region Constants

        /// <summary>
        /// Factor of cache memory expanding.
        /// </summary>
        const double CACHE_MEMORY_EXPANDING_FACTOR = 1.5;

        /// <summary>
        /// Number of cached image transforms.
        /// </summary>
        const int CACHE_SIZE = 2;

        #endregion



        #region Fields

        /// <summary>
        /// List of cached image transforms.
        /// </summary>
        Dictionary<PositiveSize, CachedBitmap> imageTransformCache = new Dictionary<PositiveSize, CachedBitmap>();

        /// <summary>
        /// List of cached image transformation sizes.
        /// </summary>
        List<PositiveSize> imageTransformCacheSizes = new List<PositiveSize>(CACHE_SIZE);

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfImageAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The annotation data.</param>
        public WpfImageAnnotationView(ImageAnnotationData annotationData)
            : base(annotationData)
        {
        }

        #endregion



        #region Properties

        /// <summary>
        /// Displayed image.
        /// </summary>
        [Description("The image of the annotation.")]
        public VintasoftImage Image
        {
            get
            {
                return Data.Image;
            }
            set
            {
                Data.Image = value;
            }
        }

        /// <summary>
        /// Indicates whether annotation must maintain the aspect ratio of image.
        /// </summary>
        [Description("Indicates whether annotation must maintain the aspect ratio of image.")]
        public bool MaintainAspectRatio
        {
            get
            {
                return Data.MaintainAspectRatio;
            }
            set
            {
                Data.MaintainAspectRatio = value;
            }
        }

        #region Auxiliary properties

        ImageAnnotationData Data
        {
            get
            {
                return (ImageAnnotationData)base.Data;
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
			return new WpfImageAnnotationView((ImageAnnotationData)Data.Clone());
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
            RenderShadow(drawingContext);

            System.Windows.Size size = Size;
            VintasoftImage image = Data.Image;
            if (image != null && size.Width > 0 && size.Height > 0)
            {
                Vector sizeVector = new Vector(size.Width, size.Height);
                Vector transformedSizeVector = drawingSurface.Transform.Transform(sizeVector);
                int newWidth = (int)Math.Ceiling(transformedSizeVector.X);
                int newHeight = (int)Math.Ceiling(transformedSizeVector.Y);
                PositiveSize newSize = new PositiveSize(newWidth, newHeight);
                BitmapSource imageSource;
                lock (imageTransformCache)
                {
                    if (imageTransformCache.ContainsKey(newSize))
                    {
                        // get the cached image
                        imageSource = imageTransformCache[newSize];
                    }
                    else
                    {
                        lock (image)
                        {
                            // get the image
                            imageSource = VintasoftImageConverter.ToBitmapSource(image);
                        }
                        if (image.Width * image.Height > newWidth * newHeight * CACHE_MEMORY_EXPANDING_FACTOR)
                        {
                            // downsample and cache the image

                            double xScale = (double)newWidth / image.Width;
                            double yScale = (double)newHeight / image.Height;
                            TransformedBitmap transformedBitmap = new TransformedBitmap(imageSource, new ScaleTransform(xScale, yScale));
                            imageSource = new CachedBitmap(transformedBitmap, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.OnLoad);
                            
                            if (!imageTransformCache.ContainsKey(newSize))
                            {
                                if (imageTransformCache.Count >= CACHE_SIZE)
                                {
                                    PositiveSize oldestSize = imageTransformCacheSizes[0];
                                    imageTransformCache[oldestSize] = null;
                                    imageTransformCache.Remove(oldestSize);
                                    imageTransformCacheSizes.RemoveAt(0);
                                }
                                imageTransformCache.Add(newSize, (CachedBitmap)imageSource);
                                imageTransformCacheSizes.Add(newSize);
                            }
                        }
                    }
                }
                

                if (imageSource != null)
                {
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
                    drawingContext.DrawImage(imageSource, new Rect(-Size.Width / 2, -Size.Height / 2, Size.Width, Size.Height));
                    if (VerticalMirrored)
                        drawingContext.Pop();
                    if (HorizontalMirrored)
                        drawingContext.Pop();
                }
            }

            if (Border)
                RenderBorder(drawingContext, drawingSurface);
        }

        /// <summary>
        /// Sets the controller properties.
        /// </summary>
        /// <param name="controller">The controller.</param>
        protected internal override void SetInteractionControllerProperties(IWpfInteractionController controller)
        {
            base.SetInteractionControllerProperties(controller);

            RectangularObjectTransformer transformer = controller as RectangularObjectTransformer;
            if (transformer != null)
                transformer.IsInteractiveObjectSymmetrical = MaintainAspectRatio || Symmetry;
        }

        /// <summary>
        /// Raises the <see cref="E:DataPropertyChanged"/> event.
        /// </summary>
        /// <param name="e">The <see cref="Vintasoft.Imaging.ObjectPropertyChangedEventArgs">ObjectPropertyChangedEventArgs</see> instance containing the event data.</param>
        protected override void OnDataPropertyChanged(ObjectPropertyChangedEventArgs e)
        {
            base.OnDataPropertyChanged(e);
            if (e.PropertyName == ResourceStrings.GetTextResource23() ||
                e.PropertyName == ResourceStrings.GetTextResource24())
            {
                RectangularObjectTransformer transformer = InteractionController as RectangularObjectTransformer;
                if (transformer != null)
                    transformer.IsInteractiveObjectSymmetrical = MaintainAspectRatio || Symmetry;
            }
            if (e.PropertyName == ResourceStrings.GetTextResource09())
            {
                // clear image transformation cache
                ClearImageTransformCache();
            }
        }

        /// <summary>
        /// Releases the unmanaged resources used by this instance and optionally disposes of the managed resources.
        /// </summary>
        /// <param name="disposing">Determines will be disposed managed resources or not.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // clear image transformation cache
                ClearImageTransformCache();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Clears the image transform cache.
        /// </summary>
        void ClearImageTransformCache()
        {
            lock (imageTransformCache)
            {
                imageTransformCache.Clear();
                imageTransformCacheSizes.Clear();
            }
        }

        #endregion

    }
}
