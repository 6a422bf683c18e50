using System;
using System.Windows;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Defines the action controller for annotation, which builds the line.
    /// </summary>
    public class WpfPointBasedAnnotationLineBuilder : WpfPointBasedAnnotationInteractionControllerBase
    {
        #region Fields

        WpfImageViewerArea _linePointArea;
        int _activePoint;
        int _argsCountLimit = 2;
        #endregion
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the
        /// <see cref="WpfPointBasedAnnotationLineBuilder"/> class.
        /// </summary>
        public WpfPointBasedAnnotationLineBuilder(IWpfPointBasedAnnotation interactiveObject)
            : base(interactiveObject)
        {
            _linePointArea = (WpfImageViewerArea)
               new WpfImageViewerArea(Imaging.UI.VisualTools.UserInteraction.InteractionAreaType.Edge);
            InteractionAreaList.Add(_linePointArea);
        }
        #endregion
        #region Propertires

        /// <summary>
        /// Returns the active point.
        /// </summary>
        internal int GetActivePoint()
        {
            return _activePoint;
        }

        /// <summary>
        /// Sets the active point.
        /// </summary>
        internal void SetActivePoint(int value)
        {
            _activePoint = value;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Handles an interaction with <see cref="Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction.WpfInteractionArea"/>.
        /// </summary>
        /// <param name="args">The <see cref="WpfInteractionEventArgs"/> instance containing the event data.</param>
        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            if (args.Action == Imaging.UI.VisualTools.UserInteraction.InteractionAreaAction.Begin)
            {
                if (InteractiveObject.PointCount == _argsCountLimit)
                {
                    SetObjectPoint(0, new Point());
                    SetObjectPoint(1, new Point());
                    InteractiveObject.Location = args.Location;
                }
            }
            else if (args.Action == Imaging.UI.VisualTools.UserInteraction.InteractionAreaAction.Move)
            {
                if (InteractiveObject.PointCount == _argsCountLimit)
                {
                    // move line point
                    SetObjectPoint(1, GetNewLocation(args.Location, InteractiveObject.Location));
                    // raise the interaction event
                    args.InteractionOccured();
                }
            }
            else if (args.Action == Imaging.UI.VisualTools.UserInteraction.InteractionAreaAction.End)
            {
                if (InteractiveObject.PointCount == _argsCountLimit)
                {
                    // point before moving
                    Point tp = InteractiveObject.GetPoint(0);
                    // point after moving
                    Point mp = InteractiveObject.GetPoint(1);
                    if (tp == mp)
                    {
                        SetObjectPoint(1, new Point(mp.X + 1, mp.Y + 1));
                        // raise the interaction event
                        args.InteractionOccured(); 
                    }
              
                }
            }
        }
        /// <summary>
        /// Calculate the new point location
        /// </summary>
        /// <param name="location">The point</param>
        /// <param name="objLocation">The annotation location</param>
        /// <returns>New point location</returns>
        Point GetNewLocation(Point location, Point objLocation)
        {
            return new Point(location.X - objLocation.X, location.Y - objLocation.Y);
        }
        #endregion
    }
}
