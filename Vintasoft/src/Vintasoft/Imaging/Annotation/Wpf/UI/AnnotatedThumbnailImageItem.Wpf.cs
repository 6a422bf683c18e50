using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Vintasoft.Imaging.Wpf.UI;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents an item of WpfAnnotatedThumbnailViewer.
    /// </summary>
    public class AnnotatedThumbnailImageItem : ThumbnailImageItem
    {

        #region Fields

        /// <summary>
        /// Determines that annotations are shown on the thumbnail.
        /// </summary>
        bool showAnnotations = true;

        /// <summary>
        /// The annotation views of thumbnail image.
        /// </summary>
        WpfAnnotationViewCollection annotationViews;

        /// <summary>
        /// The collection that contains all WPF-controls of thumbnail image.
        /// </summary>
        UIElementCollection wpfControls;

        WpfAnnotatedThumbnailViewer AnnotatedThumbnailViewer;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the AnnotatedThumbnailImageItem class.
        /// </summary>
        /// <param name="viewer">The viewer.</param>
        /// <param name="image">The image.</param>
        public AnnotatedThumbnailImageItem(WpfAnnotatedThumbnailViewer viewer, VintasoftImage image)
            : base(viewer, image)
        {
            this.AnnotatedThumbnailViewer = viewer;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets a value indicating whether annotations are shown on the thumbnail image.
        /// </summary>
        [Description("Determines that annotations are shown on the thumbnail image.")]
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
                    lock (this)
                    {
                        if (wpfControls != null)
                        {
                            if (showAnnotations)
                                this.annotationViews.AddSlaveCollection2(wpfControls);
                            else
                            {
                                this.annotationViews.RemoveSlaveCollection2(wpfControls);
                                wpfControls.Clear();
                            }
                        }
                    }
                }
            }
        }

        #endregion



        #region Methods

        #region PROTECTED

        /// <summary>
        /// Updates the content of the thumbnail image.
        /// </summary>
        protected override void UpdateThumbnailImage()
        {
            base.UpdateThumbnailImage();

            if (this.annotationViews == null)
            {
                lock (this)
                {
                    if (this.annotationViews == null)
                    {
                        VintasoftImage image = this.Source;
                        if (image != null)
                        {
                            // save reference to annotation views and annotation wpf control
                            this.annotationViews = AnnotatedThumbnailViewer.AnnotationViewController.GetAnnotationsView(image);
                            Canvas canvas = new Canvas();
                            this.wpfControls = canvas.Children;

                            // if show annotations
                            if (this.ShowAnnotations)
                                // add annotation wpf controls
                                this.annotationViews.AddSlaveCollection2(this.wpfControls);

                            this.Content = canvas;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Renders the visual content of this <see cref="AnnotatedThumbnailImageItem"/>.
        /// </summary>
        /// <param name="drawingContext">The drawing instructions for a specific element.</param>
        protected override void OnRender(DrawingContext drawingContext)
        {
            base.OnRender(drawingContext);

            if (this.ShowAnnotations)
            {
                if (this.annotationViews != null && this.annotationViews.Count > 0)
                {
                    foreach (WpfAnnotationView view in this.annotationViews)
                        view.InvalidateVisual();
                }
            }
        }

        #endregion

        #endregion

    }

}
