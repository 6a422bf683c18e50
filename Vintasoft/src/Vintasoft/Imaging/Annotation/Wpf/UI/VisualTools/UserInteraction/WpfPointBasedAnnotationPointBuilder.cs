using System;
using System.Collections.Generic;
using System.Windows;

using AnnotationRendering;
using Vintasoft.Imaging;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Builds point-based annotation by points (WPF-specific).
    /// </summary>
    public class WpfPointBasedAnnotationPointBuilder : WpfPointBasedAnnotationInteractionControllerBase
    {

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPointBasedAnnotationPointBuilder"/> class.
        /// </summary>
        /// <param name="interactiveObject">Interactive object.</param>
        /// <param name="minPointCount">The minimum count of points in interactive object.</param>
        /// <param name="maxPointCount">The maximum count of points in interactive object.</param>
        public WpfPointBasedAnnotationPointBuilder(IWpfPointBasedAnnotation interactiveObject, int minPointCount, int maxPointCount)
            : base(interactiveObject)
        {
            interactionArea = new WpfImageViewerArea(InteractionAreaType.All);
            minimumPointCount = minPointCount;
            maximumPointCount = maxPointCount;
            InteractionAreaList.Add(interactionArea);

        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the minimum count of points in interactive object.
        /// </summary>
        /// <value>
        /// The minimum count of points in interactive object.
        /// </value>
        protected int MinPointCount
        {
            get { return minimumPointCount; }
        }

        /// <summary>
        /// Gets the maximum count of points in interactive object.
        /// </summary>
        /// <value>
        /// The maximum count of points in interactive object.
        /// </value>
        protected int MaxPointCount
        {
            get { return maximumPointCount; }
        }

        internal int GetCurrentPointIndex()
        {
            return currentPointIndex;
        }

        internal void SetCurrentPointIndex(int value)
        {
            currentPointIndex = value;
        }

        #endregion



        #region Methods

        /// <summary>
        /// Performs the specified interaction operation.
        /// </summary>
        /// <param name="args">Interaction event arguments.</param>
        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            Point currentInteractionPoint = new Point(
                args.Location.X - InteractiveObject.Location.X,
                args.Location.Y - InteractiveObject.Location.Y);

            if (args.Action == InteractionAreaAction.Move)
            {
                if (((IWpfPointBasedInteractiveObject)InteractiveObject).PointCount > 0)
                    this.SetObjectPoint(((IWpfPointBasedInteractiveObject)InteractiveObject).PointCount - 1, currentInteractionPoint);
            }
            else if (args.Action == InteractionAreaAction.Click)
            {
                List<Point> points = new List<Point>(GetObjectPoints());
                if (points.Count == 0)
                {
                    InteractiveObject.Location = args.Location;
                    points.Add(new Point(0, 0));
                    points.Add(new Point(0, 0));
                }
                else if (points.Count > 1 && AngleCalculator.ArePointsEqual(points[points.Count - 2], currentInteractionPoint))
                {  // Double click on the same location.
                    if (args.MouseClickCount > 1 && points.Count > minimumPointCount)
                    { // Finish the building.
                        if (maximumPointCount <= 0 || points.Count <= maximumPointCount + 1)
                        {
                            points.RemoveAt(points.Count - 1);
                            args.InteractionFinished = true;
                        }
                        else
                            return;
                    }
                    else // Do nothing.
                        return;
                }
                else if (maximumPointCount > 0 && points.Count == maximumPointCount)
                { // Finish the building.
                    args.InteractionFinished = true;
                    return;
                }
                else // Add a new point.
                    points.Add(currentInteractionPoint);

                ((IWpfPointBasedInteractiveObject)InteractiveObject).SetPoints(points.ToArray());
            }
        }

        #endregion



        #region Data

        WpfImageViewerArea interactionArea;
        int minimumPointCount;
        int maximumPointCount;
        int currentPointIndex;

        #endregion

    }
}
