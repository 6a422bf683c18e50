using System;
using System.Windows.Media;
using System.Windows;
using System.Windows.Shapes;

namespace AnnotationRendering
{
    /// <summary>
    /// Defines shape of the arrow.
    /// </summary>
    internal partial class ShapeGeometry
    {
        #region Fields

        /// <summary>
        /// The geometry.
        /// </summary>
        private Geometry _geometry;
        /// <summary>
        /// Indicates whether to fill arrow.
        /// </summary>
        private Boolean _fill;

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="ShapeGeometry"/> class.
        /// </summary>
        /// <param name="geometry">The arrow geometry.</param>
        /// <param name="fill">Indicates whether to fill arrow.</param>
        internal ShapeGeometry(Geometry geometry, Boolean fill)
        {
            this._geometry = geometry;
            this._fill = fill;
        }

        #endregion

        #region Shapes

        // Ellipse shape.
        private static Geometry shapeOne(Double width, Double height)
        {
            return new EllipseGeometry(new Rect(-width / 2, -height / 2, width, height));
        }

        // Rectangle shape.
        private static Geometry ShapeTwo(Double width, Double height)
        {
            return new RectangleGeometry(new Rect(-width / 2, -height / 2, width, height));
        }
        #endregion
    }
}
