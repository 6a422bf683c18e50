using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Windows.Media.Animation;

using Vintasoft.Imaging.Annotation;
using Vintasoft.Imaging.Annotation.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI;
using System.Windows.Forms;

using Size = System.Windows.Size;
using Point = System.Windows.Point;
using Brush = System.Windows.Media.Brush;
using FontFamily = System.Drawing.FontFamily;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents undefined annotation view for WPF graphics.
    /// </summary>
    public class WpfUndefinedAnnotationView : WpfAnnotationView
    {
        #region Constructors

        /// <summary>
        /// Initializes new instance of WpfUndefinedAnnotationView class.
        /// </summary>
        /// <param name="data">The data object that contains the annotation properties.</param>
        public WpfUndefinedAnnotationView(AnnotationData data)
            : base(data)
        {
        }

        #endregion



        #region Methods

        /// <summary>
        /// Determines if point lies on underfied annotation.
        /// </summary>
        /// <param name="point">Point.</param>
        /// <returns>
        /// True - point belongs to figure data, false - otherwise.
        /// </returns>
        public override bool IsPointOnFigure(Point point)
        {
            return false;
        }

        /// <summary>
        /// Creates a new object that is a copy of the current WpfUndefinedAnnotationView object.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public override object Clone()
        {
            return new WpfUndefinedAnnotationView((Data.Clone() as AnnotationData));
        }

        #endregion

    }
}
