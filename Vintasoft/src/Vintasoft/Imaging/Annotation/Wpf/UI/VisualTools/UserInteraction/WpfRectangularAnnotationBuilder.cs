using System.Windows;

using Vintasoft.Imaging;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Builds rectangular annotation (WPF-specific).
    /// </summary>
    public class WpfRectangularAnnotationBuilder : WpfRectangularObjectBuilder
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRectangularAnnotationBuilder"/> class.
        /// </summary>
        /// <param name="annotation">Interactive object.</param>
        public WpfRectangularAnnotationBuilder(
            IWpfRectangularInteractiveObject annotation)
            : base(annotation)
        {
        }

    }
}
