using System.Windows;

using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Base class that implements a controller, which controlls point-based annotation on a user interaction.
    /// </summary>
    public abstract class WpfPointBasedAnnotationInteractionControllerBase : WpfInteractionControllerBase<IWpfPointBasedAnnotation>
    {

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPointBasedAnnotationInteractionControllerBase"/> class.
        /// </summary>
        /// <param name="interactiveObject">An interactive object.</param>
        protected WpfPointBasedAnnotationInteractionControllerBase(IWpfPointBasedAnnotation interactiveObject)
            : base(interactiveObject)
        {
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the angle by which the annotation is rotated.
        /// </summary>
        /// <remarks><para>Positive angles define clockwise rotation, Negative angles define counter-clockwise rotation.</para></remarks>
        public double RotationAngle
        {
            get
            {
                return InteractiveObject.RotationAngle;
            }
            set
            {
                InteractiveObject.RotationAngle = value;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Returns a copy of the internal points.
        /// </summary>
        public Point[] GetObjectPoints()
        {
            Point[] points = new Point[InteractiveObject.PointCount];
            InteractiveObject.CopyPointsTo(points);

            return points;
        }

        /// <summary>
        /// Sets the internal interactive object points.
        /// </summary>
        /// <param name="points">Points that will be copied to internal interactive object points.</param>
        public void SetObjectPoints(Point[] points)
        {
            InteractiveObject.SetPoints(points);
            Reset();
        }

        /// <summary>
        /// Sets the internal interactive object point value.
        /// </summary>
        /// <param name="index">The index of an interactive object point that must be changed.</param>
        /// <param name="point">A value to be assigned to internal interactive object point.</param>
        protected void SetObjectPoint(int index, Point point)
        {
            InteractiveObject.SetPoint(index, point);
        }

        /// <summary>
        /// Gets rotated internal point-based annotation points in interaction area coordinates.
        /// </summary>
        /// <remarks>Returns original points that are rotated by annotation angle and moved to annotation location.</remarks>
        internal Point[] GetRotatedObjectPoints()
        {
            Point[] points = GetObjectPoints();

            // rotate points
            AngleCalculator.RotatePoints(points, AngleCalculator.GetCenter(points), RotationAngle);

            // move points to object location
            AngleCalculator.MovePoints(points, GetUnrotatedLocation());

            return points;
        }

        /// <summary>
        /// Gets rotated point in interaction area coordinates.
        /// </summary>
        /// <param name="location">Value of internal annotation location.</param>
        /// <param name="point">A point to rotate by rotation angle of annotation.</param>
        internal Point RotatePoint(Point location, Point point)
        {
            // rotate point around location
            point = AngleCalculator.RotatePoint(point, location, RotationAngle);

            return point;
        }

        /// <summary>
        /// Sets the rotated point in interaction area coordinates.
        /// </summary>
        /// <param name="location">Value of internal annotation location.</param>
        /// <param name="index">The index of point which should be transformed and set.</param>
        /// <param name="point">A new value of point.</param>
        /// <remarks>This method transforms the point using an inverted rotation angle of the annotation and sets the result value to internal annotation point (<b>index</b>).</remarks>
        internal void SetRotatedObjectPoint(Point location, int index, Point point)
        {
            // rotate point in the opposite angle around location
            point = AngleCalculator.RotatePoint(point, location, -RotationAngle);

            // set point
            InteractiveObject.SetPoint(index, point);
        }

        /// <summary>
        /// Gets the location of the annotation in interaction area coordinates.
        /// </summary>
        internal Point GetUnrotatedLocation()
        {
            Point objectLocation = InteractiveObject.Location;

            if (RotationAngle == 0)
                return objectLocation;

            // get center of point collection
            Point pointsCenter = GetObjectCenter();

            // rotate point collection origin
            Point temp = AngleCalculator.RotatePoint(new Point(), pointsCenter, RotationAngle);

            objectLocation.X -= temp.X;
            objectLocation.Y -= temp.Y;

            return objectLocation;
        }

        /// <summary>
        /// Gets the center of bounding box of the internal points.
        /// </summary>
        internal Point GetObjectCenter()
        {
            Rect boundingBox = AngleCalculator.GetBoundingBox(GetObjectPoints());
            return new Point(boundingBox.X + boundingBox.Width / 2, boundingBox.Y + boundingBox.Height / 2);
        }

        #endregion

    }
}
