using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Transformer of <see cref="WpfRectangularAnnotationView"/>.
    /// </summary>
    public class WpfRectangularAnnotationTransformer : WpfRectangularObjectTransformer
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRectangularAnnotationTransformer"/> class.
        /// </summary>
        /// <param name="annotation">The annotation.</param>
        public WpfRectangularAnnotationTransformer(IWpfRectangularInteractiveObject annotation)
            : base(annotation)
        {

        }

        #endregion

    }
}
