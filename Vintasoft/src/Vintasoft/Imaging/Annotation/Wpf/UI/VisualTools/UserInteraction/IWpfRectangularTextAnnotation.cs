using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Represents text annotation.
    /// </summary>
    public interface IWpfRectangularTextAnnotation : IWpfRectangularInteractiveObject, IWpfInteractiveObject
    {

        /// <summary>
        /// Gets or sets the text that is assigned to the annotation.
        /// </summary>
        string Text { get; set; }

    }
}
