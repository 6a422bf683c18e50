using System;
using System.Windows;

using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using AnnotationRendering;


namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Builds <see cref="IWpfPointBasedAnnotation"/> that has freehand shape.
    /// </summary>
    public class WpfPointBasedAnnotationFreehandBuilder : WpfPointBasedAnnotationPointBuilder
    {

        #region Fields

        /// <summary>
        /// The minimal length of line, that can be added.
        /// </summary>
        double _minLineLength;

        /// <summary>
        /// The point that was added before current point in interactive object points array.
        /// </summary>
        Point _lastPoint;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfPointBasedAnnotationFreehandBuilder"/> class.
        /// </summary>
        /// <param name="interactiveObject">Interactive object.</param>
        /// <param name="minPointCount">Minimal count of constructed interactive object points.</param>
        /// <param name="minLineLength">The minimal length of line, that can be added.</param>
        public WpfPointBasedAnnotationFreehandBuilder(IWpfPointBasedAnnotation interactiveObject, int minPointCount, double minLineLength)
            : base(interactiveObject, minPointCount, 0)
        {
            _minLineLength = minLineLength;
        }

        #endregion



        #region Methods

        /// <overloads>
        /// <summary>
        /// Performs interactive operations before drawing on interaction area.
        /// </summary>
        /// </overloads>
        /// <summary>
        /// Performs interactive operations before drawing on interaction area.
        /// </summary>
        /// <param name="args">An object that provides data for <see cref="InteractionAreaEvent"/> event.</param>
        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            Point transformedLocation = args.Location;
            Point location = new Point(transformedLocation.X - InteractiveObject.Location.X,
                transformedLocation.Y - InteractiveObject.Location.Y);

            int pointCount = InteractiveObject.PointCount;

            switch (args.Action)
            {
                // MouseDown event
                case InteractionAreaAction.LeftMouseDown:
                    {
                        InteractiveObject.Location = transformedLocation;

                        // set empty point to the interactive object points array
                        InteractiveObject.SetPoint(0, new Point(0, 0));

                        break;
                    }

                // MouseMove event
                case InteractionAreaAction.Move:
                    {
                        if (pointCount > 0)
                        {
                            Point prevPoint = InteractiveObject.GetPoint(pointCount - 1);
                            // if current point is placed far away from previus point
                            if (AngleCalculator.GetDistance(prevPoint, location) >= _minLineLength)
                                // set position of an interactive object point
                                SetObjectPoint(pointCount, location);

                            _lastPoint = location;
                        }

                        break;
                    }

                // MouseUp event
                case InteractionAreaAction.LeftMouseUp:
                    {
                        // if number of placed points greater than minimum and mouse is released at last point
                        if (pointCount > MinPointCount && AngleCalculator.ArePointsEqual(_lastPoint, location))
                        {
                            if (args.MouseClickCount > 0)
                                args.InteractionFinished = true;
                        }

                        break;
                    }
            }
        }

        #endregion

    }
}
