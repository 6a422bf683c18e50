using System.Windows;

using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Represents the <b>interaction controller</b> that allows
    /// the user to create an <see cref="WpfLeaderLineAnnotationView"/> object.
    /// </summary>
    public class WpfLeaderLineAnnotationBuilder : WpfPointBasedAnnotationPointBuilder
    {

        #region Fields

        /// <summary>
        /// Leader line object.
        /// </summary>
        WpfLeaderLineAnnotationView leaderLine;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfLeaderLineAnnotationBuilder"/> class.
        /// </summary>
        /// <param name="leaderLine">The leader line annotation.</param>
        /// <param name="minPointCount">Minimal count of points.</param>
        /// <param name="maxPointCount">Maximal count of points.</param>
        public WpfLeaderLineAnnotationBuilder(WpfLeaderLineAnnotationView leaderLine, int minPointCount, int maxPointCount)
            : base(leaderLine, minPointCount, maxPointCount)
        {
            this.leaderLine = leaderLine;
        }

        #endregion



        #region Methods

        public override void OnActivate()
        {
            // do base actions
            base.OnActivate();

            // if start annotation exists
            if (leaderLine.StartAnnotationData != null)
            {
                // make start annotation invisible at start
                leaderLine.StartAnnotationData.IsVisible = false;
            }

            // if end annotation exists
            if (leaderLine.EndAnnotationData != null)
            {
                // make end annotation invisible at start
                leaderLine.EndAnnotationData.IsVisible = false;
            }
        }

        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            // do base actions
            base.PerformInteraction(args);

            if (args.Action == InteractionAreaAction.End)
            {
                // if start annotation exists
                if (leaderLine.StartAnnotationData != null && !leaderLine.StartAnnotationData.IsVisible)
                {
                    Point[] points = GetObjectPoints();
                    Point[] newPoints = new Point[points.Length - 1];
                    System.Array.Copy(points, 1, newPoints, 0, newPoints.Length);

                    InteractiveObject.SetPoints(newPoints);

                    // setup start annotation
                    Point location = InteractiveObject.Location;
                    leaderLine.StartAnnotationData.Location = WpfObjectConverter.CreateDrawingPointF(location);

                    leaderLine.StartAnnotationData.IsVisible = true;
                }
            }

            if (args.InteractionFinished && leaderLine.EndAnnotationData != null)
            {
                // calculate location of end annotation
                Point[] points = GetObjectPoints();
                Point lastPoint = points[points.Length - 1];
                Point previousPoint = points[points.Length - 2];

                Point[] newPoints = new Point[points.Length - 1];
                System.Array.Copy(points, newPoints, newPoints.Length);

                InteractiveObject.SetPoints(newPoints);

                Size relativeSize = WpfObjectConverter.CreateWindowsSize(
                    leaderLine.EndAnnotationData.Size);

                // direction of line
                double[] direction = new double[] { lastPoint.X - previousPoint.X, lastPoint.Y - previousPoint.Y };

                double middleSLope = relativeSize.Height / relativeSize.Width * 2;
                double middleSLopeReversed = relativeSize.Height / relativeSize.Width / 2;

                int xMultiplier;
                int yMultiplier;

                if (direction[0] == 0)
                {
                    xMultiplier = 0;
                    yMultiplier = (direction[1] < 0) ? 1 : -1;
                }
                else
                {
                    // calculate line slope
                    double slope = System.Math.Abs(direction[1] / direction[0]);

                    // if direction[0] is small
                    bool dx = System.Math.Abs(direction[0]) <= relativeSize.Width / 4;
                    if (dx && slope > middleSLope)
                    {
                        xMultiplier = 0;
                    }
                    else
                    {
                        // normal direction
                        xMultiplier = (direction[0] < 0) ? 1 : -1;
                    }

                    // if direction[1] is small
                    bool dy = System.Math.Abs(direction[1]) <= relativeSize.Height / 4;
                    if (dy && slope < middleSLopeReversed)
                    {
                        yMultiplier = 0;
                    }
                    else
                    {
                        // normal direction
                        yMultiplier = (direction[1] < 0) ? 1 : -1;
                    }
                }

                Point point = new Point(
                   args.Location.X - xMultiplier * relativeSize.Width / 2,
                   args.Location.Y - yMultiplier * relativeSize.Height / 2);

                // setup end annotation
                leaderLine.EndAnnotationData.Location = WpfObjectConverter.CreateDrawingPointF(point);

                // make end annotation visible
                leaderLine.EndAnnotationData.IsVisible = true;
            }
        }

        #endregion

    }
}
