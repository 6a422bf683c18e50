namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
	using System.ComponentModel;

	using Vintasoft.Imaging;
	using System.Windows;

	using Vintasoft.Imaging.Wpf;
	using Vintasoft.Imaging.Wpf.UI;
	using Vintasoft.Imaging.UI.VisualTools;
	
    /// <summary>
    /// Provides the view of WPF image annotation where an image is specified by the filename.
    /// </summary>
    public class WpfReferencedImageAnnotationView : WpfImageAnnotationView
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfReferencedImageAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The annotation data.</param>
        public WpfReferencedImageAnnotationView(ReferencedImageAnnotationData annotationData)
            : base(annotationData)
        {
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the name of the image file.
        /// </summary>
        [Description("Name of the image file of the annotation.")]
        public string Filename
        {
            get
            {
                return ((ReferencedImageAnnotationData)Data).Filename;
            }
            set
            {
                ((ReferencedImageAnnotationData)Data).Filename = value;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Returns a deep copy of the view.
        /// </summary>
        public override object Clone()
        {
			return new WpfReferencedImageAnnotationView((ReferencedImageAnnotationData)Data.Clone());
        }

        #endregion

    }
}
