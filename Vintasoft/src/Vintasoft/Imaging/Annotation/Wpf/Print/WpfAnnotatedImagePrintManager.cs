using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.Print
{
    /// <summary>
    /// Provides methods and properties for printing annotated images.
    /// </summary>
    public class WpfAnnotatedImagePrintManager : Imaging.Wpf.Print.WpfImagePrintManager
    {

        #region Fields

        /// <summary>
        /// An annotation controller.
        /// </summary>
        AnnotationDataController _annotationDataController;

        /// <summary>
        /// An annotation view controller.
        /// </summary>
        UI.WpfAnnotationViewController _annotationViewsController;

        /// <summary>
        /// Indicates whether to print annotations.
        /// </summary> 
        bool _printAnnotations = true;

        #endregion



        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotatedImagePrintManager"/> class.
        /// </summary>
        /// <param name="annotationDataController">A <see cref="AnnotationDataController"/> object,
        /// which contains annotations for images.</param>
        /// <exception cref="System.ArgumentNullException"><paramref name="annotationDataController"/> is null.</exception>
        public WpfAnnotatedImagePrintManager(AnnotationDataController annotationDataController)
        {
            if (annotationDataController == null)
                throw new ArgumentNullException(ResourceStrings.GetTextResource14());

            _annotationDataController = annotationDataController;
            base.Images = annotationDataController.Images;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets a value indicating whether the images
        /// should be printed with annotations.
        /// </summary>
        [Description("Indicates whether the images should be printed with annotations.")]
        [DefaultValue(true)]
        public bool PrintAnnotations
        {
            get
            {
                return _printAnnotations;
            }
            set
            {
                _printAnnotations = value;
            }
        }

        /// <summary>
        /// Gets or sets a collection of images for printing.
        /// </summary>
        /// <returns>
        /// Collection of images for printing.
        /// </returns>
        public override ImageCollection Images
        {
            get
            {
                return base.Images;
            }
            set
            {
                throw new NotSupportedException(ResourceStrings.GetTextResource13());
            }
        }

        /// <summary>
        /// Gets a value indicating whether user can split the image for printing.
        /// </summary>
        /// <returns>
        /// <b>True</b> - user can split the image and print each part of image on separate page;
        /// <b>False</b> - user cannot split the image.
        /// </returns>
        protected override bool AllowUserContentPrinting
        {
            get
            {
                return base.AllowUserContentPrinting ||
                    PrintAnnotations;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Raises the <see cref="WpfPrintManager.BeginPrint" /> event.
        /// </summary>
        /// <param name="e">A <see cref="Vintasoft.Imaging.Wpf.Print.WpfPrintEventArgs"/> object that contains the event data.</param>
        /// <exception cref="ArgumentNullException">
        /// Images in the <paramref name="e"/> object is <b>null</b> reference.
        /// </exception>
        /// <exception cref="ArgumentNullException">
        /// Print document in the <paramref name="e"/> object is <b>null</b> reference.
        /// </exception>
        protected override void OnBeginPrint(Imaging.Wpf.Print.WpfPrintEventArgs e)
        {
            base.OnBeginPrint(e);

            if (Images != null)
            {
                _annotationViewsController = new UI.WpfAnnotationViewController(_annotationDataController);
            }
        }

        /// <summary>
        /// Raises the <see cref="WpfImagePrintManager.ImageTilePrinted" /> event.
        /// </summary>
        /// <param name="e">A <see cref="Vintasoft.Imaging.Wpf.Print.WpfImageTilePrintEventArgs"/> object that contains the event data.</param>
        protected override void OnImageTilePrinted(Imaging.Wpf.Print.WpfImageTilePrintEventArgs e)
        {
            if (_printAnnotations)
            {
                Imaging.VintasoftImage image = e.SourceImage;

                UI.WpfAnnotationViewCollection annotations = _annotationViewsController.GetAnnotationsView(image);
                if (annotations.Count > 0)
                {
                    Rect printImageRect = e.ImageRect;
                    Imaging.Wpf.UI.WpfDrawingSurface drawingSurface = e.DrawingSurface;
                    DrawingContext drawingContext = e.DrawingContext;

                    // set printImageRect as the clip area
                    drawingContext.PushClip(new RectangleGeometry(printImageRect));

                    annotations.Render(drawingContext,
                        drawingSurface);

                    drawingContext.Pop();
                }
            }

            base.OnImageTilePrinted(e);
        }

        /// <summary>
        /// Raises the <see cref="WpfPrintManager.EndPrint" /> event.
        /// </summary>
        /// <param name="e">
        /// A <see cref="Vintasoft.Imaging.Wpf.Print.WpfPrintEventArgs"/> object that contains the event data.
        /// </param>
        protected override void OnEndPrint(Imaging.Wpf.Print.WpfPrintEventArgs e)
        {
            base.OnEndPrint(e);

            if (_annotationViewsController != null)
            {
                _annotationViewsController.Dispose();
                _annotationViewsController = null;
            }
        }

        #endregion

    }
}
