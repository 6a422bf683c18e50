using System.Windows;

using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Represents point-based annotation.
    /// </summary>
    public interface IWpfPointBasedAnnotation : IWpfPointBasedInteractiveObject, IWpfInteractiveObject
    {

        /// <summary>
        /// Gets or sets the location of the annotation.
        /// </summary>
        Point Location { get; set; }

        /// <summary>
        /// Gets or sets the size of the annotation.
        /// </summary>
        Size Size { get; set; }

        /// <summary>
        /// Gets or sets the angle by which the annotation is rotated.
        /// </summary>
        /// <remarks><para>Positive angles define clockwise rotation, Negative angles define counter-clockwise rotation.</para></remarks>
        double RotationAngle { get; set; }

        /// <summary>
        /// Indicates whether the annotation is mirrored (reversed) around its horizontal axis.
        /// </summary>
        bool HorizontalMirrored { get; set; }

        /// <summary>
        /// Indicates whether the annotation is mirrored (reversed) around its vertical axis.
        /// </summary>
        bool VerticalMirrored { get; set; }

    }
}
