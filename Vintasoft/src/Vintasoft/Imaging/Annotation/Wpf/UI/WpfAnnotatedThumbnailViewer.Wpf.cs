using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using AnnotationRendering;

using Vintasoft.Imaging.Wpf.UI;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents a visual component that displays small versions of page images in annotated
    /// documents (an annotated thumbnail viewer) and synchronizes images with WpfAnnotationViewer.
    /// </summary>
    [LicenseProvider(typeof(VintasoftLicenseProvider))]
    public class WpfAnnotatedThumbnailViewer : WpfThumbnailViewer
    {

        #region Fields

        /// <summary>
        /// Determines that annotations are shown on the thumbnail.
        /// </summary>
        bool showAnnotations = true;

        #region User annotation controller

        /// <summary>
        /// The WpfAnnotationViewer with which this thumbnail image viewer is associated.
        /// </summary>
        WpfAnnotationViewer annotationViewer = null;

        /// <summary>
        /// The controller of the annotation data.
        /// </summary>
        AnnotationDataController annotationDataController;

        /// <summary>
        /// The controller for annotation user interface.
        /// </summary>
        WpfAnnotationViewController annotationViewController;

        #endregion

        /// <summary>
        /// The text block.
        /// </summary>
        TextBlock textBlock;

        /// <summary>
        /// The view index.
        /// </summary>
        int viewIndex;

        /// <summary>
        /// Occurs when AnnotationsData property is changed.
        /// </summary>
        PropertyChangedEventHandler<AnnotationDataController> annotationDataControllerChanged = null;

        #endregion



        #region Constructor

        /// <summary>
        /// Initializes a new instance of the WpfAnnotatedThumbnailViewer class.
        /// </summary>
        public WpfAnnotatedThumbnailViewer()
        {
            if (LicenseManager.CurrentContext.UsageMode != LicenseUsageMode.Designtime)
            {
                License license = null;
                LicenseManager.IsValid(this.GetType(), this, out license);
                if (license != null)
                {
                    license.Dispose();
                    license = null;
                }
            }

            textBlock = new TextBlock();
            textBlock.Text = ResourceStrings.GetTextResource04();
            textBlock.Background = Brushes.White;
            textBlock.Foreground = Brushes.Black;
            textBlock.FontFamily = new FontFamily(ResourceStrings.GetTextResource05());
            textBlock.FontSize = 13;
            textBlock.FontWeight = FontWeights.Bold;
            textBlock.Padding = new Thickness(1);
            Canvas scrollContent = (Canvas)((Grid)this.Content).Children[1];
            scrollContent.Children.Add(textBlock);
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets a value indicating whether annotations are shown on the thumbnails in 
        /// <see cref="WpfAnnotatedThumbnailViewer"/>.
        /// </summary>
        [Description("Determines that annotations are shown on the thumbnails.")]
        [DefaultValue(true)]
        [Category("VintaSoft, Annotation")]
        public bool ShowAnnotations
        {
            get
            {
                return showAnnotations;
            }
            set
            {
                if (showAnnotations != value)
                {
                    showAnnotations = value;
                    foreach (AnnotatedThumbnailImageItem item in this.Thumbnails)
                        item.ShowAnnotations = value;
                }
            }
        }

        #region User annotation controller

        /// <summary>
        /// Gets the controller of the annotation data in the viewer. 
        /// </summary>
        [Browsable(false)]
        public AnnotationDataController AnnotationDataController
        {
            get
            {
                if (annotationViewer != null)
                    return annotationViewer.AnnotationDataController;

                if (annotationDataController == null)
                {
                    InitializeAnnotationDataController();
                    OnAnnotationDataControllerChanged(new PropertyChangedEventArgs<AnnotationDataController>(null, annotationDataController));
                }
                return annotationDataController;
            }
        }

        /// <summary>
        /// Gets the annotation user interface in the viewer.
        /// </summary>
        [Browsable(false)]
        public WpfAnnotationViewController AnnotationViewController
        {
            get
            {
                if (annotationViewController == null)
                    annotationViewController = new WpfAnnotationViewController(this.AnnotationDataController);
                return annotationViewController;
            }
        }

        #endregion

        #endregion



        #region Methods

        #region PROTECTED

        internal int GetViewIndex()
        {
            return viewIndex;
        }

        internal void SetViewIndex(int value)
        {
            viewIndex = value;
        }

        #region User interface

        /// <summary>
        /// Creates the thumbnail image item.
        /// </summary>
        /// <param name="image">The image.</param>
        /// <returns>Thumbnail image item.</returns>
        protected override ThumbnailImageItem CreateThumbnailImageItem(VintasoftImage image)
        {
            AnnotatedThumbnailImageItem imageItem = new AnnotatedThumbnailImageItem(this, image);
            imageItem.ShowAnnotations = this.ShowAnnotations;
            
            return imageItem;
        }

        /// <summary>
        /// Raises the MasterViewerChanged event. It is preferable to override OnMasterViewerChanged in derived
        /// classes than to add an event handler. However, derived classes must always call the base class method
        /// to ensure that registered delegates get the event.
        /// </summary>
        /// <param name="e">An EventArgs that contains the event data.</param>
        protected override void OnMasterViewerChanged(WpfMasterViewerChangedEventArgs e)
        {
            AnnotationDataController oldAnnotationDataController = this.AnnotationDataController;

            ReleaseMyAnnotationControllers();

            annotationViewer = e.MasterViewer as WpfAnnotationViewer;
            if (annotationViewer == null)
            {
                annotationViewer = null;
                InitializeAnnotationDataController();
            }

            annotationViewController = new WpfAnnotationViewController(this.AnnotationDataController);
            base.OnMasterViewerChanged(e);

            OnAnnotationDataControllerChanged(new PropertyChangedEventArgs<AnnotationDataController>(oldAnnotationDataController, this.AnnotationDataController));
        }

        #region EVENTS

        /// <summary>
        /// Raises AnnotationDataControllerChanged event.
        /// </summary>
        /// <param name="e">PropertyChangedEventArgs that contains the event data.</param>
        protected virtual void OnAnnotationDataControllerChanged(PropertyChangedEventArgs<AnnotationDataController> e)
        {
            if (annotationDataControllerChanged != null)
                annotationDataControllerChanged(this, e);
        }

        #endregion

        /// <summary>
        /// Is called when scroll changed.
        /// </summary>
        /// <param name="e">Scrolling data for this scrolling event.</param>
        protected override void OnScrollChanged(ScrollChangedEventArgs e)
        {
            base.OnScrollChanged(e);

            FrameworkElement element = (Control)((Grid)this.Content).Children[0];

            // update the info textBlock position
            Canvas.SetLeft(textBlock, this.HorizontalOffset + (element.ActualWidth - textBlock.ActualWidth) / 2);

            Canvas.SetTop(textBlock, this.VerticalOffset + 5);
        }

        /// <summary>
        /// Is called when size of control is changed.
        /// </summary>
        /// <param name="sizeInfo">Details of old and new size involved in the change.</param>
        protected override void OnRenderSizeChanged(SizeChangedInfo sizeInfo)
        {
            base.OnRenderSizeChanged(sizeInfo);

            FrameworkElement element = (Control)((Grid)this.Content).Children[0];

            // update the info textBlock position
            Canvas.SetLeft(textBlock, this.HorizontalOffset + (element.ActualWidth - textBlock.ActualWidth) / 2);

            Canvas.SetTop(textBlock, this.VerticalOffset + 5);
        }

        #endregion

        #region User annotation controller
		
        /// <summary>
        /// Initializes the AnnotationDataController.
        /// </summary>
        private void InitializeAnnotationDataController()
        {
            // if annotation viewer is not set
            if (annotationViewer == null)
                // create annotation data controller
                annotationDataController = new AnnotationDataController(this.Images);
        }

        /// <summary>
        /// Releases the AnnotationDataController and AnnotationUserInterface.
        /// </summary>
        private void ReleaseMyAnnotationControllers()
        {
            // if annotation controller exists
            if (annotationDataController != null)
            {
                // release annotation controller
                annotationDataController.Dispose();
                annotationDataController = null;
            }

            // if annotation user interface exists
            if (annotationViewController != null)
            {
                // release annotation user inteface
                annotationViewController.Dispose();
                annotationViewController = null;
            }
        }

        #endregion

        #endregion

        #region EVENTS

        /// <summary>               
        /// Occurs when the AnnotationsData property is changed.
        /// </summary>
        [Description("Occurs when the AnnotationsData property is changed.")]
        [Category("VintaSoft, Annotation")]
        public event PropertyChangedEventHandler<AnnotationDataController> AnnotationDataControllerChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationDataControllerChanged = (PropertyChangedEventHandler<AnnotationDataController>)
                    Delegate.Combine(annotationDataControllerChanged, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationDataControllerChanged = (PropertyChangedEventHandler<AnnotationDataController>)
                    Delegate.Remove(annotationDataControllerChanged, value);
            }
        }

        #endregion

        #endregion

   }

}
