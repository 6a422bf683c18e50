using Vintasoft.Imaging.Annotation.UI;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Provides data for <b>AnnotationViewsChanged</b> event.
    /// </summary>
    public class WpfAnnotationViewCollectionChangedEventArgs : Vintasoft.Imaging.PropertyChangedEventArgs<WpfAnnotationViewCollection>
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollectionChangedEventArgs"/> class. 
        /// </summary>
        /// <param name="oldValue">Old value of property.</param>
        /// <param name="newValue">New value of property.</param>
        public WpfAnnotationViewCollectionChangedEventArgs(
            WpfAnnotationViewCollection oldValue,
            WpfAnnotationViewCollection newValue)
            : base(oldValue, newValue)
        {
        }

        #endregion

    }
}
