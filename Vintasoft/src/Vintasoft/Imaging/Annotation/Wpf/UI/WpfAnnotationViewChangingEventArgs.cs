using Vintasoft.Imaging.Annotation.UI;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Provides data for <b>AnnotationViewChanging</b> event.
    /// </summary>
    public class WpfAnnotationViewChangingEventArgs : Vintasoft.Imaging.PropertyChangingEventArgs<WpfAnnotationView>
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewChangingEventArgs"/> class.
        /// </summary>
        /// <param name="oldValue">Old value of property.</param>
        /// <param name="newValue">New value of property.</param>
        public WpfAnnotationViewChangingEventArgs(
            WpfAnnotationView oldValue,
            WpfAnnotationView newValue)
            : base(oldValue, newValue)
        {
        }

        #endregion

    }
}
