using Vintasoft.Imaging.Annotation.UI;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Provides data for <b>AnnotationViewChanged</b> event.
    /// </summary>
    public class WpfAnnotationViewChangedEventArgs : Vintasoft.Imaging.PropertyChangedEventArgs<WpfAnnotationView>
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewChangedEventArgs"/> class.
        /// </summary>
        /// <param name="oldValue">Old value of property.</param>
        /// <param name="newValue">New value of property.</param>
        public WpfAnnotationViewChangedEventArgs(
            WpfAnnotationView oldValue,
            WpfAnnotationView newValue)
            : base(oldValue, newValue)
        {
        }

        #endregion

    }
}
