/*
 * A base view for line-shaped annotations that exposes its data's point collection to point-based
 * interaction controllers. It owns a point transformer and a rectangular transformer, and the
 * GripMode setter picks which one, or a composite of both, becomes the active Transformer. Point
 * reads and writes convert between WPF points and the data's drawing points, and each write raises
 * OnStateChanged. Hit testing measures the distance from a point to each segment of the line,
 * using the outline width with a lower limit.
 */
using System;
using System.Windows;

using AnnotationRendering;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Base class for annotation that has line shape (WPF-version).
    /// </summary>
    public abstract class WpfLineAnnotationViewBase : WpfAnnotationView, IWpfPointBasedAnnotation
    {

        #region Fields

        /// <summary>
        /// Lower limit for the hit-test width; it is also the starting value of minLineWidth, so
        /// thin outlines still get a 16-unit grab zone.
        /// </summary>
        private const double RECT_LENGTH = 16;

        /// <summary>
        /// The constructor installs the rectangular transformer without writing this field, so
        /// assigning GripMode the field's default value for the first time changes nothing.
        /// </summary>
        private GripMode gripMode;
        private WpfPointBasedAnnotationPointTransformer pointTransformer;
        private WpfPointBasedAnnotationRectangularTransformer rectangularTransformer;
        private double minLineWidth = RECT_LENGTH;

        #endregion



        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfLineAnnotationViewBase"/> class.
        /// </summary>
        /// <param name="data">The annotation data that is associated with this annotation view.</param>
        protected WpfLineAnnotationViewBase(LineAnnotationDataBase data)
            : base(data)
        {
            // Both transformers are created before Transformer is assigned, and here they are set
            // through the property setters while both fields are still null. Those setters swap
            // Transformer only when an old transformer exists, so at this point they just store
            // the references.
            RectangularTransformer = new WpfPointBasedAnnotationRectangularTransformer(this);
            PointTransformer = new WpfPointBasedAnnotationPointTransformer(this);
            this.Transformer = this.RectangularTransformer;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the points of annotation.
        /// </summary>
        /// <value>The points of annotation.</value>
        [System.ComponentModel.Description("The points of annotation.")]
        public AnnotationPointCollection Points
        {
            get
            {
                return this.LineData.Points;
            }
        }

        /// <summary>
        /// Gets or sets the grip mode of annotation.
        /// </summary>
        /// <value>The grip mode of annotation.</value>
        [System.ComponentModel.DefaultValue(GripMode.Rectangular)]
        [System.ComponentModel.Description("The grip mode of annotation.")]
        public GripMode GripMode
        {
            get
            {
                return this.gripMode;
            }
            set
            {
                // Assigning the current mode returns early, so no composite is rebuilt and no
                // state change is raised.
                if (this.gripMode != value)
                {
                    this.gripMode = value;
                    switch (this.gripMode)
                    {
                        case GripMode.Rectangular:
                            this.Transformer = this.RectangularTransformer;
                            break;
                        case GripMode.Point:
                            this.Transformer = this.PointTransformer;
                            break;
                        // A new composite controller is built each time this mode is chosen, with
                        // the point transformer passed first.
                        case GripMode.RectangularAndPoint:
                            this.Transformer =
                                new WpfCompositeInteractionController(this.PointTransformer, this.RectangularTransformer);
                            break;
                    }
                    // Raised only after Transformer has been replaced, so listeners see the new
                    // controller.
                    OnStateChanged();
                }
            }
        }

        /// <summary>
        /// Gets a value indicating whether annotation is initialized.
        /// </summary>
        /// <value><b>True</b> if annotation is initialized; <b>false</b> otherwise.</value>
        public override bool IsReadyForDrawing
        {
            get
            {
                // The view counts as drawable once the data yields at least one line point in
                // content space.
                return this.LineData.GetLinePointsInContentSpace().Length > 0;
            }
        }

        /// <summary>
        /// Gets or sets a value that specifies how annotation should be
        /// transformed by using the <b>Point-based algorithm</b>.
        /// </summary>
        /// <value>The <b>Point-based algorithm</b> for annotation transformation.</value>
        [System.ComponentModel.Browsable(false)]
        public virtual WpfPointBasedAnnotationPointTransformer PointTransformer
        {
            get
            {
                return pointTransformer;
            }
            set
            {
                // The active Transformer is replaced only when it is the old point transformer
                // itself. A composite that is active, or a null old value, leaves Transformer
                // unchanged and only the reference is updated.
                if (pointTransformer != null)
                {
                    // if current transformer is the point transformer
                    if (Transformer == pointTransformer)
                    {
                        // update transformer
                        Transformer = value;
                    }
                }
                // save reference to transformer
                pointTransformer = value;
            }
        }

        /// <summary>
        /// Gets or sets a value that specifies how annotation should be
        /// transformed by using the <b>Rectangular algorithm</b>.
        /// </summary>
        /// <value>The <b>Rectangular algorithm</b> for annotation transformation.</value>
        [System.ComponentModel.Browsable(false)]
        public virtual WpfPointBasedAnnotationRectangularTransformer RectangularTransformer
        {
            get
            {
                return rectangularTransformer;
            }
            set
            {
                // Same rule as PointTransformer: only a directly active rectangular transformer is
                // swapped for the new value.
                if (rectangularTransformer != null)
                {
                    // if current transformer is the rectangular transformer
                    if (Transformer == rectangularTransformer)
                    {
                        // update transformer
                        Transformer = value;
                    }
                }
                // save reference to transformer
                rectangularTransformer = value;
            }
        }

        #endregion



        #region Methods

        internal double GetOutlineWidth()
        {
            // Example: an outline width of 2 gives 16, and an outline width of 20 gives 20.
            return Math.Max(this.Outline.Width, this.minLineWidth);
        }

        #region IPointBasedInteractiveObject

        #region Properties

        double IWpfPointBasedAnnotation.RotationAngle
        {
            get
            {
                return this.Rotation;
            }
            set
            {
                this.Rotation = value;
            }
        }

        int IWpfPointBasedInteractiveObject.PointCount
        {
            get
            {
                return this.Points.Count;
            }
        }

        #endregion


        #region Methods

        private LineAnnotationDataBase LineData
        {
            get
            {
                return (LineAnnotationDataBase)this.Data;
            }
        }

        public override bool IsPointOnFigure(Point point)
        {
            // The test point is compared with the line points in image space. A point closer than
            // the width to any segment returns true. With fewer than two points the loop does not
            // run and the result is false.
            double width = GetOutlineWidth();
            Point[] points = WpfObjectConverter.CreateWindowsPointArray(
                LineData.GetLinePointsInImageSpace());
            for (int i = 0; i < points.Length - 1; i++)
            {
                if (AngleCalculator.DistanceToLineSegment(points[i], points[i + 1], point) < width)
                    return true;
            }
            return false;
        }

        Point IWpfPointBasedInteractiveObject.GetPoint(int index)
        {
            return WpfObjectConverter.CreateWindowsPoint(this.Points[index]);
        }

        void IWpfPointBasedInteractiveObject.SetPoint(int index, Point newValue)
        {
            // An index equal to Count appends the point, so a controller can grow the line by one
            // point through SetPoint. Any other index overwrites an existing point.
            if (index == this.Points.Count)
            {
                this.Points.Add(WpfObjectConverter.CreateDrawingPointF(newValue));
            }
            else
            {
                this.Points[index] = WpfObjectConverter.CreateDrawingPointF(newValue);
            }
            OnStateChanged();
        }

        void IWpfPointBasedInteractiveObject.CopyPointsTo(Point[] points)
        {
            AnnotationPointCollection annotationPoints = this.Points;
            // Only points.Length elements are copied, so the caller sizes the array, normally from
            // PointCount.
            for (int i = 0; i < points.Length; i++)
                points[i] = WpfObjectConverter.CreateWindowsPoint(annotationPoints[i]);
        }

        void IWpfPointBasedInteractiveObject.SetPoints(Point[] points)
        {
            // All points are replaced in one call followed by a single state change, instead of
            // one change per point.
            this.Points.ClearAndAddRange(WpfObjectConverter.CreateDrawingPointArray(points));
            OnStateChanged();
        }

        #endregion

        #endregion


        /// <summary>
        /// Copies the data's permissions onto a controller: a rectangular transformer receives
        /// move, resize, rotate and mirror flags, and a point transformer receives only the move
        /// flag. Any other controller type, including the composite built for RectangularAndPoint,
        /// gets only the base settings.
        /// </summary>
        protected internal override void SetInteractionControllerProperties(IWpfInteractionController controller)
        {
            base.SetInteractionControllerProperties(controller);
            if (controller is WpfPointBasedAnnotationRectangularTransformer)
            {
                WpfPointBasedAnnotationRectangularTransformer transformer =
                    (WpfPointBasedAnnotationRectangularTransformer)controller;
                transformer.CanMove = this.Data.CanMove;
                transformer.CanResize = this.Data.CanResize;
                transformer.CanRotate = this.Data.CanRotate;
                transformer.CanMirror = this.Data.CanMirror;
            }
            else if (controller is WpfPointBasedAnnotationPointTransformer)
            {
                WpfPointBasedAnnotationPointTransformer transformer =
                    (WpfPointBasedAnnotationPointTransformer)controller;
                // The point transformer's CanMove setter also shows or hides its whole-object drag
                // area.
                transformer.CanMove = this.Data.CanMove;
            }
        }

        #endregion
    }
}
