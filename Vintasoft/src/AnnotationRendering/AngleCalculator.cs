namespace AnnotationRendering
{
    /// <summary>
    /// Calculates angles.
    /// </summary>
    internal partial class AngleCalculator
    {

        #region Constants

        /// <summary>
        /// The factor that converts degrees to radians.
        /// </summary>
        internal const double DegreesToRadians = 0.017453292519943295;

        /// <summary>
        /// The right angle, in radians.
        /// </summary>
        internal const double RightAngleRadians = 1.5707963267948966;

        #endregion



        #region Methods

        /// <summary>
        /// Returns the angle defined by three points.
        /// </summary>
        /// <param name="point1">The first point.</param>
        /// <param name="point2">The second point.</param>
        /// <param name="point3">The third point.</param>
        /// <returns>The angle defined by the points.</returns>
        internal static double AngleBetweenPoints(System.Windows.Point point1, System.Windows.Point point2, System.Windows.Point point3)
        {
            return CalculateAngle(point1.X, point1.Y, point2.X, point2.Y, point3.X, point3.Y);
        }

        #endregion

    }
}
