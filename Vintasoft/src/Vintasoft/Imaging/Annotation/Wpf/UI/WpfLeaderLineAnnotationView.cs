using System.Windows.Media;
using System.Windows;

using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the leader line annotation (WPF-specific).
    /// </summary>
    /// <seealso cref="LeaderLineAnnotationData"/>
    public class WpfLeaderLineAnnotationView : WpfLinesAnnotationView
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfLeaderLineAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">Leader line annotation data.</param>
        public WpfLeaderLineAnnotationView(LeaderLineAnnotationData annotationData)
            : base(annotationData)
        {
            Transformer = new WpfPointBasedAnnotationPointTransformer(this);
        }

        /// <summary>
        /// Gets or sets the start annotation.
        /// </summary>
        public AnnotationData StartAnnotationData
        {
            get
            {
                return ((LeaderLineAnnotationData)Data).StartAnnotationData;
            }
            set
            {
                ((LeaderLineAnnotationData)Data).StartAnnotationData = value;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the annotation is ready for drawing.
        /// </summary>
        /// <value>
        /// <b>true</b> if the annotation is ready for drawing; otherwise, <b>false</b>.
        /// </value>
        public override bool IsReadyForDrawing
        {
            get
            {
                System.Drawing.PointF[] points = ((LeaderLineAnnotationData)Data).GetLinePointsInContentSpace();
                return points.Length > 0;
            }
        }

        /// <summary>
        /// Gets or sets the end annotation.
        /// </summary>
        public AnnotationData EndAnnotationData
        {
            get
            {
                return ((LeaderLineAnnotationData)Data).EndAnnotationData;
            }
            set
            {
                ((LeaderLineAnnotationData)Data).EndAnnotationData = value;
            }
        }

        /// <summary>
        /// Returns a copy of this annotation data object.
        /// </summary>
        /// <returns>Clone of annotation data object.</returns>
        public override object Clone()
        {
            return new WpfLeaderLineAnnotationView((LeaderLineAnnotationData)Data.Clone());
        }

    }
}
