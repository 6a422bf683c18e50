using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;

using AnnotationRendering;

using Vintasoft.Imaging;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.TypeConverters;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents a annotation view that can draw rectangle and allows to user to interact with
    /// this annotation.
    /// </summary>
    public class WpfRectangleAnnotationView : WpfAnnotationView, IWpfRectangularInteractiveObject
    {

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRectangleAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The data of the annotation.</param>
        public WpfRectangleAnnotationView(RectangleAnnotationData annotationData)
            : base(annotationData)
        {
            Builder = new WpfRectangularAnnotationBuilder(this);
            Transformer = new WpfRectangularAnnotationTransformer(this);
        }

        #endregion



        #region Properties

        RectangleAnnotationData GetAnnotationData()
        {
            return Data as RectangleAnnotationData;
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation is symmetrical.
        /// </summary>
        /// <value>
        ///     <b>true</b> if annotation is symmetrical; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(false)]
        [Description("Indicates whether the annotation is symmetrical.")]
        public bool Symmetry
        {
            get
            {
                return GetAnnotationData().Symmetry;
            }
            set
            {
                GetAnnotationData().Symmetry = value;
            }
        }

        /// <summary>
        /// Gets or sets the shadow brush of annotation.
        /// </summary>
        /// <value>
        /// Shadow brush of annotation.
        /// </value>
        [Description("Shadow brush of annotation.")]
        public AnnotationBrushBase ShadowBrush
        {
            get
            {
                return GetAnnotationData().ShadowBrush;
            }
            set
            {
                GetAnnotationData().ShadowBrush = value;
            }
        }

        /// <summary>
        /// Gets or sets the shadow offset of annotation.
        /// </summary>
        /// <value>
        /// Shadow offset of annotation.
        /// </value>
        [Description("Shadow offset of annotation.")]
        [TypeConverter(typeof(PointFConverter))]
        public Point ShadowOffset
        {
            get
            {
                return WpfObjectConverter.CreateWindowsPoint(GetAnnotationData().ShadowOffset);
            }
            set
            {
                GetAnnotationData().ShadowOffset = WpfObjectConverter.CreateDrawingPointF(value);
            }
        }

        double IWpfRectangularInteractiveObject.RotationAngle
        {
            get
            {
                return Rotation;
            }
            set
            {
                Rotation = (float)value;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Creates a deep copy of this annotation view.
        /// </summary>
        /// <returns>A deep copy of this annotation view.</returns>
        public override object Clone()
        {
            return new WpfRectangleAnnotationView((RectangleAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Determines if the specified point falls on interactive image.
        /// </summary>
        /// <param name="point">
        /// Specified point in object space coordinates.
        /// </param>
        /// <returns>
        ///   Returns <b>true</b> if specified point falls on interactive image otherwise <b>false</b>.
        /// </returns>
        public override bool IsPointOnFigure(Point point)
        {
            double width = Size.Width;
            double height = Size.Height;

            Rect rect = new Rect(
                Location.X - width / 2,
                Location.Y - height / 2,
                width,
                height);
            Point[] points = AngleCalculator.GetCornerPoints(rect, Data.Rotation);

            return AngleCalculator.PointIsInsideRegion(points[0], points[1], points[2], points[3], point);
        }

        #endregion



        #region Methods (IWpfRectangularInteractiveObject)

        void IWpfRectangularInteractiveObject.GetRectangle(out double x0, out double y0, out double x1, out double y1)
        {
            Point annotationLocation = Location;
            Size annotationSize = Size;

            x0 = annotationLocation.X - annotationSize.Width / 2;
            y0 = annotationLocation.Y - annotationSize.Height / 2;

            x1 = annotationLocation.X + annotationSize.Width / 2;
            y1 = annotationLocation.Y + annotationSize.Height / 2;

            if (Data.HorizontalMirrored)
            {
                double temp = x0;
                x0 = x1;
                x1 = temp;
            }
            if (Data.VerticalMirrored)
            {
                double temp = y0;
                y0 = y1;
                y1 = temp;
            }
        }

        void IWpfRectangularInteractiveObject.SetRectangle(double x0, double y0, double x1, double y1)
        {
            Point centerLocation = new Point((x0 + x1) / 2, (y0 + y1) / 2);
            Size size = new Size(Math.Abs(x0 - x1), Math.Abs(y0 - y1));

            Point objectCenterLocation = Location;
            Size objectSize = Size;

            if (Math.Abs(objectCenterLocation.X - centerLocation.X) < 1E-3f)
                centerLocation.X = objectCenterLocation.X;
            if (Math.Abs(objectCenterLocation.Y - centerLocation.Y) < 1E-3f)
                centerLocation.Y = objectCenterLocation.Y;

            if (Math.Abs(objectSize.Width - size.Width) < 1E-3f)
                size.Width = objectSize.Width;
            if (Math.Abs(objectSize.Height - size.Height) < 1E-3f)
                size.Height = objectSize.Height;

            if (Location != centerLocation && Size != size)
            {
                Size = size;
                Location = centerLocation;

                if (Size != size)
                    Size = size;

                if (Location != centerLocation)
                    Location = centerLocation;
            }
            else
            {
                if (Location != centerLocation)
                    Location = centerLocation;
                else if (Size != size)
                    Size = size;
            }

            HorizontalMirrored = x0 > x1;
            VerticalMirrored = y0 > y1;

            if (Data.IsInitializing)
                OnStateChanged();
        }

        #endregion



        #region Methods (protected)

        /// <summary>
        /// Sets the properties of <see cref="WpfInteractionController"/> that defines reaction on control transformation.
        /// </summary>
        /// <param name="controller">The interaction controller that defines reaction on control transformation.</param>
        protected internal override void SetInteractionControllerProperties(IWpfInteractionController controller)
        {
            base.SetInteractionControllerProperties(controller);

            WpfRectangularObjectTransformer transformer = controller as WpfRectangularObjectTransformer;
            if (transformer != null)
            {
                transformer.CanMove = Data.CanMove;
                transformer.CanResize = Data.CanResize;
                transformer.CanRotate = Data.CanRotate;
                transformer.IsInteractiveObjectSymmetrical = Symmetry;
            }
        }
        
        /// <summary>
        /// Draws the contents of a annotation in coordinate system of annotation.
        /// </summary>
        /// <param name="drawingContext">WPF drawing context.</param>
        /// <param name="drawingSurface">
        /// <see cref="WpfDrawingSurface"/> used to draw annotation.
        /// </param>
        protected override void RenderInContentSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            // draw shadow
            RenderShadow(drawingContext);


            // if background brush is defined
            if (FillBrush != null)
            {
                float borderWidth = Border ? Outline.Width : 0;
                double width = Size.Width - borderWidth * 2;
                double height = Size.Height - borderWidth * 2;

                Brush brush = WpfAnnotationObjectConverter.CreateWindowsBrush(FillBrush);

                if (brush != null)
                {
                    if (width > 0 && height > 0)
                    {
                        Rect rect = new Rect(
                            -Size.Width / 2 + borderWidth,
                            -Size.Height / 2 + borderWidth,
                            width,
                            height);

                        DrawingGroup rectGroup = new DrawingGroup();
                        using (DrawingContext finalContext = rectGroup.Open())
                        {
                            finalContext.DrawRectangle(brush, null, rect);
                        }
                        if (Rotation == 0 && SnapsToDevicePixels)
                            Placeholder.SetDrawingGroupSnapsToDevicePixelStates(rectGroup, new Rect[] { rect });

                        drawingContext.DrawDrawing(rectGroup);
                    }
                }
            }

            // put border
            RenderBorder(drawingContext, drawingSurface);
        }

        /// <summary>
        /// Draws the shadow of the annotation.
        /// </summary>
        /// <param name="drawingContext">WPF drawing context.</param>
        protected virtual void RenderShadow(DrawingContext drawingContext)
        {
            if (ShadowBrush != null)
            {
                Brush shadowBrush = WpfAnnotationObjectConverter.CreateWindowsBrush(ShadowBrush);

                if (shadowBrush != null)
                {
                    drawingContext.DrawRectangle(
                        shadowBrush,
                        null,
                        new Rect(-Size.Width / 2 + ShadowOffset.X, -Size.Height / 2 + ShadowOffset.Y, Size.Width, Size.Height));
                }
            }
        }

        /// <summary>
        /// Draws the border of the annotation.
        /// </summary>
        /// <param name="drawingContext">WPF drawing context.</param>
        /// <param name="drawingSurface">
        /// <see cref="WpfDrawingSurface"/> used to draw annotation.
        /// </param>
        protected virtual void RenderBorder(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            if (Border)
            {
                if (Outline.Width > 0)
                {
                    double borderWidth = Outline.Width;
                    Pen borderPen = WpfAnnotationObjectConverter.CreateWindowsPen(Outline);
                    borderPen.Thickness = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, borderPen.Thickness);

                    double width = Size.Width - borderWidth;
                    double height = Size.Height - borderWidth;
                    if (width > 0 && height > 0)
                    {
                        DrawingGroup borderGroup = new DrawingGroup();
                        Rect rect = new Rect(
                            -Size.Width / 2 + borderWidth / 2,
                            -Size.Height / 2 + borderWidth / 2,
                            width,
                            height);
                        using (DrawingContext finalContext = borderGroup.Open())
                        {
                            finalContext.DrawRectangle(null, borderPen, rect);
                        }
                        if (Rotation == 0 && SnapsToDevicePixels)
                        {
                            Rect rect1 = rect;
                            rect1.Inflate(-borderPen.Thickness / 2, -borderPen.Thickness / 2);
                            Rect rect2 = rect;
                            rect2.Inflate(borderPen.Thickness / 2, borderPen.Thickness / 2);
                            Placeholder.SetDrawingGroupSnapsToDevicePixelStates(borderGroup, new Rect[] { rect1, rect2 });
                        }

                        drawingContext.DrawDrawing(borderGroup);
                    }
                }
            }
        }

        #endregion



        #region Methods (protected virtual)

        /// <summary>
        /// Called when data of the annotation is changed.
        /// </summary>
        /// <param name="e">An <see cref="Vintasoft.Imaging.ObjectPropertyChangedEventArgs"/> object that contains the event data.</param>
        protected override void OnDataPropertyChanged(ObjectPropertyChangedEventArgs e)
        {
            base.OnDataPropertyChanged(e);

            if (e.PropertyName == ResourceStrings.GetTextResource24())
            {
                RectangularObjectTransformer transformer = InteractionController as RectangularObjectTransformer;
                if (transformer != null)
                {
                    transformer.IsInteractiveObjectSymmetrical = Symmetry;
                }
            }
        }

        #endregion

    }
}
