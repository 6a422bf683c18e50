using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using AnnotationRendering;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Represents the <b>interaction controller</b> that allows the user to transform the <see cref="IWpfPointBasedInteractiveObject"/> object by point.
    /// </summary>
    public class WpfPointBasedAnnotationPointTransformer : WpfPointBasedAnnotationInteractionControllerBase
    {

        #region Fields

        WpfInteractionArea interactiveObjectArea;
        double minDistanceBetweenPoints;

        bool isVisible = true;
        WpfInteractionPolygonPoint polygonPointTemplate = new WpfInteractionPolygonPoint(ResourceStrings.GetInteractionPointResource());

        Point[] originalPoints;
        Point originalLocation;
        Point originalCenter;

        bool canMove = true;
        Color interactionPointBackColor = Color.FromArgb(92, 255, 255, 255);
        Color selectedPolygonPointBackColor = Color.FromArgb(128, 144, 238, 144);

        List<WpfInteractionPolygonPoint> polygonPointList = new List<WpfInteractionPolygonPoint>();

        List<WpfInteractionPolygonPoint> selectedPointList = new List<WpfInteractionPolygonPoint>();

        /// <summary>
        /// Index of current point.
        /// </summary>
        int currentPointIndex;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPointBasedAnnotationPointTransformer"/> class.
        /// </summary>
        /// <param name="interactiveObject">The point-based interactive object.</param>
        public WpfPointBasedAnnotationPointTransformer(IWpfPointBasedAnnotation interactiveObject)
            : this(interactiveObject, 0.0)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPointBasedAnnotationPointTransformer"/> class.
        /// </summary>
        /// <param name="interactiveObject">The point-based interactive object.</param>
        /// <param name="minDistanceBetweenPoints">Minimal distance between interaction points.</param>
        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        private WpfPointBasedAnnotationPointTransformer(
            IWpfPointBasedAnnotation interactiveObject,
            double minDistanceBetweenPoints)
            : base(interactiveObject)
        {
            this.minDistanceBetweenPoints = minDistanceBetweenPoints;
            interactiveObjectArea = new WpfInteractiveObjectArea(
                ResourceStrings.GetTextResource18(), interactiveObject, InteractionAreaType.Contour, Cursors.SizeAll);
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the polygon point template.
        /// </summary>
        /// <value>
        /// The polygon point template.
        /// </value>
        public WpfInteractionPolygonPoint PolygonPointTemplate
        {
            get
            {
                return polygonPointTemplate;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException();

                polygonPointTemplate = value;
                polygonPointList.Clear();
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether to allow moving an <see cref="IWpfPointBasedInteractiveObject"/> object by the interaction controller.
        /// </summary>
        /// <value>
        ///   <c>true</c> to allow move an <see cref="IWpfPointBasedInteractiveObject"/> object; otherwise, <c>false</c>.
        /// </value>
        public bool CanMove
        {
            get
            {
                return canMove;
            }
            set
            {
                canMove = value;
                interactiveObjectArea.IsVisible = canMove;
            }
        }

        /// <summary>
        /// Gets or sets the indexes of the selected points.
        /// </summary>
        /// <value>
        /// The indexes of the selected points.
        /// </value>
        public int[] SelectedPointIndexes
        {
            get
            {
                int[] selectedPointIndexes = new int[selectedPointList.Count];
                for (int i = 0; i < selectedPointIndexes.Length; i++)
                {
                    selectedPointIndexes[i] = selectedPointList[i].PointIndex;
                }
                return selectedPointIndexes;
            }
            set
            {
                if (value == null)
                {
                    selectedPointList.Clear();
                }
                else
                {
                    selectedPointList.Clear();
                    for (int i = 0; i < value.Length; i++)
                    {
                        selectedPointList.Add(polygonPointList[value[i]]);
                    }
                }
                InteractiveObject.SetPoints(GetObjectPoints());
            }
        }

        /// <summary>
        /// Gets or sets the back color of an interaction point.
        /// </summary>
        /// <value>The back color of an interaction point.</value>
        public Color InteractionPointBackColor
        {
            get
            {
                return interactionPointBackColor;
            }
            set
            {
                interactionPointBackColor = value;
            }
        }

        /// <summary>
        /// Gets or sets the back color of a selected polygon point.
        /// </summary>
        /// <value>The back color of a selected polygon point.</value>
        public Color SelectedInteractionPointBackColor
        {
            get
            {
                return selectedPolygonPointBackColor;
            }
            set
            {
                selectedPolygonPointBackColor = value;
            }
        }

        #endregion



        #region Methods

        internal ReadOnlyCollection<WpfInteractionPolygonPoint> GetPolygonPoints()
        {
            return polygonPointList.AsReadOnly();
        }

        internal List<WpfInteractionPolygonPoint> GetSelectedPoints()
        {
            return selectedPointList;
        }

        #region PolygonBasedAnnotationRectangularTransformer

        internal int GetCurrentPointIndex()
        {
            return currentPointIndex;
        }

        internal void SetActivePointIndex(int value)
        {
            currentPointIndex = value;
        }

        #endregion

        #region IPointBasedInteractionController

        public override void UpdateInteractionAreas(WpfImageViewer viewer)
        {
            Point[] interactionPoints = GetRotatedObjectPoints();

            // transform points by using the point transform
            InteractiveObject.GetPointTransform(viewer).Transform(interactionPoints);

            // interaction point indexes
            List<int> pointIndexes = new List<int>();

            if (interactionPoints.Length > 0)
            {
                // Add index of first point
                pointIndexes.Add(0);

                // index of last added point
                int lastAddedPointIndex = 0;
                for (int i = 1; i < interactionPoints.Length; i++)
                {
                    double dist = AngleCalculator.GetDistance(interactionPoints[lastAddedPointIndex],
                        interactionPoints[i]);

                    if (dist > minDistanceBetweenPoints)
                    {
                        // point should be shown
                        pointIndexes.Add(i);
                        lastAddedPointIndex = i;
                    }
                }
            }

            // sync count of polygon points wth count of interaction point indexes
            while (polygonPointList.Count < pointIndexes.Count)
            {
                polygonPointList.Add((WpfInteractionPolygonPoint)PolygonPointTemplate.Clone());
            }
            while (polygonPointList.Count > pointIndexes.Count)
                polygonPointList.RemoveAt(0);


            for (int i = 0; i < pointIndexes.Count; i++)
            {
                WpfInteractionPolygonPoint polygonPoint = polygonPointList[i];

                // set point location
                polygonPoint.Location = interactionPoints[pointIndexes[i]];

                // set point index
                polygonPoint.PointIndex = pointIndexes[i];

                // if point is selected
                if (selectedPointList.Contains(polygonPoint))
                {
                    // set selected background color
                    polygonPoint.Background = new SolidColorBrush(
                        selectedPolygonPointBackColor);
                }
                else
                {
                    // set background color
                    polygonPoint.Background = new SolidColorBrush(
                        interactionPointBackColor);
                }

                // set point visibility
                polygonPoint.IsVisible = isVisible;
            }

            // clear the collection of interaction areas
            InteractionAreaList.Clear();
            // add the polygon points to the collection of interaction areas
            InteractionAreaList.AddRange(polygonPointList.ToArray());
            // add the interactive object area to the collection of interaction areas
            InteractionAreaList.Add(interactiveObjectArea);
        }

        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            if (args.Action == InteractionAreaAction.Move)
            {
                if (!isVisible)
                {
                    isVisible = true;
                    args.InteractionOccured();
                }
                return;
            }

            // index of affecting point
            int affectingPointIndex = -1;

            if (args.Area is WpfInteractionPolygonPoint)
            {
                affectingPointIndex = ((WpfInteractionPolygonPoint)args.Area).PointIndex;
            }

            // get object points
            Point[] objectPoints = GetObjectPoints();

            switch (args.Action)
            {
                case InteractionAreaAction.Begin:
                    // start transformation

                    // save references to original points and original location
                    originalLocation = InteractiveObject.Location;
                    originalCenter = AngleCalculator.GetCenter(objectPoints);
                    originalPoints = objectPoints;

                    if (args.Area is WpfInteractionPolygonPoint)
                    {
                        // select affecting point
                        selectedPointList.Clear();
                        selectedPointList.Add((WpfInteractionPolygonPoint)args.Area);

                        args.InteractionOccured();
                    }
                    break;
                case InteractionAreaAction.Cancel:
                    args.InteractionFinished = true;
                    isVisible = true;

                    // restore last state
                    InteractiveObject.SetPoints(originalPoints);
                    InteractiveObject.Location = originalLocation;

                    args.InteractionOccured();
                    break;
                case InteractionAreaAction.Moving:
                    #region Point moving
                    // point moving

                    // get coordinates where moving started
                    Point startMovingPoint = args.StartLocation;

                    // get current location
                    Point currentLocation = args.Location;

                    // shift
                    double xShift = currentLocation.X - startMovingPoint.X;
                    double yShift = currentLocation.Y - startMovingPoint.Y;

                    isVisible = false;

                    if (args.Area == interactiveObjectArea)
                    {
                        // move object
                        Point shiftedPoint = originalLocation;
                        shiftedPoint.X += xShift;
                        shiftedPoint.Y += yShift;

                        InteractiveObject.Location = shiftedPoint;
                    }
                    else if (affectingPointIndex >= 0)
                    {
                        Point shiftedPoint = new Point(xShift, yShift);
                        shiftedPoint = AngleCalculator.RotatePoint(shiftedPoint, new Point(), -RotationAngle);

                        xShift = shiftedPoint.X;
                        yShift = shiftedPoint.Y;

                        // move point
                        Point originalPoint = originalPoints[affectingPointIndex];
                        originalPoint.X += xShift;
                        originalPoint.Y += yShift;

                        SetObjectPoint(affectingPointIndex, originalPoint);
                    }
                    args.InteractionOccured();
                    #endregion
                    break;
            }
        }

        public override void Reset()
        {
            base.Reset();
            originalPoints = null;
        }

        #region IPointBasedInteractionController

        public void RemovePoints(int[] indexes)
        {
            List<Point> pointList = new List<Point>(GetObjectPoints());

            Array.Sort(indexes);
            for (int i = indexes.Length - 1; i >= 0; i--)
                pointList.RemoveAt(indexes[i]);

            // remove selected points
            selectedPointList.Clear();

            InteractiveObject.SetPoints(pointList.ToArray());

            // remove selected points
            selectedPointList.Clear();
        }

        public void RemovePoint(int index)
        {
            List<Point> pointList = new List<Point>(GetObjectPoints());
            pointList.RemoveAt(index);

            InteractiveObject.SetPoints(pointList.ToArray());

            // remove selected points
            selectedPointList.Clear();
        }

        public void InsertPoint(Point newPoint)
        {
            List<Point> pointList = new List<Point>(GetObjectPoints());
            int pointIndex = 0;

            #region Find nearest line
            if (pointList.Count > 1)
            {
                // distance between the new point
                // and the line segment between the last point and the first point
                double minDist = AngleCalculator.DistanceToLineSegment(
                    pointList[pointList.Count - 1], pointList[0], newPoint);

                // for each segment in polygon line
                for (int i = 0; i < pointList.Count - 1; i++)
                {
                    // distance between the new point
                    // and the line segment between the i-th point and the (i+1)-th point
                    double dist = AngleCalculator.DistanceToLineSegment(pointList[i], pointList[i + 1], newPoint);

                    // if it is shorter than minDist
                    if (dist < minDist)
                    {
                        // update minDist and pointIndex
                        minDist = dist;
                        pointIndex = i + 1;
                    }
                }
            }
            #endregion

            pointList.Insert(pointIndex, newPoint);
            InteractiveObject.SetPoints(pointList.ToArray());

            // remove selected points
            selectedPointList.Clear();
        }

        public void InsertPoint(Point newPoint, int pointIndex)
        {
            List<Point> pointList = new List<Point>(GetObjectPoints());
            pointList.Insert(pointIndex, newPoint);
            InteractiveObject.SetPoints(pointList.ToArray());

            // remove selected points
            selectedPointList.Clear();
        }

        public void TranslatePoints(int[] indexes, float dx, float dy)
        {
            Point[] pointList = GetObjectPoints();
            for (int i = 0; i < indexes.Length; i++)
            {
                pointList[indexes[i]].X += dx;
                pointList[indexes[i]].Y += dy;
            }
            InteractiveObject.SetPoints(pointList);
        }

        public void TranslatePoints(float dx, float dy)
        {
            Point location = InteractiveObject.Location;
            location.X += dx;
            location.Y += dy;
            InteractiveObject.Location = location;
        }

        #endregion

        #endregion

        #endregion

    }
}
