using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;

using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Annotation (markup) view that consists of number of annotation (markup) views.
    /// </summary>
    public abstract class WpfCompositeAnnotationView : WpfAnnotationView, IWpfRectangularInteractiveObject
    {

        #region Fields

        /// <summary>
        /// List of annotation views.
        /// </summary>
        IList<WpfAnnotationView> views;

        /// <summary>
        /// List of interactivity views.
        /// </summary>
        List<WpfAnnotationView> interactivityViews = new List<WpfAnnotationView>();


        /// <summary>
        /// The mouse location at the beginning of the figure resizing.
        /// </summary>
        Point resizingStartMousePosition;
        /// <summary>
        /// The size of the figure at the beginning of the figure resizing.
        /// </summary>
        System.Drawing.SizeF resizingStartFigureSize;
        /// <summary>
        /// List of the states of the annotations.
        /// </summary>
        List<AnnotationDataState> annotationDataStates = new List<AnnotationDataState>();
        /// <summary>
        /// Specifies that figure is resized by X axis.
        /// </summary>
        bool isResizingByX;
        /// <summary>
        /// Specifies that figure is resized by Y axis.
        /// </summary>
        bool isResizingByY;

        #endregion



        #region Constructors

        /// <summary>
        /// Protected constructor that initializes comosite annotation view.
        /// </summary>
        /// <param name="data">Annotation data.</param>
        /// <param name="views">The annotation views.</param>
        protected WpfCompositeAnnotationView(CompositeAnnotationData data, IList<WpfAnnotationView> views)
            : base(data)
        {
            this.views = views;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets a value indicating whether the annotation view is ready for drawing.
        /// </summary>
        /// <value>
        /// <b>true</b> if the annotation view is ready for drawing; <b>false</b> if the annotation is not ready for drawing.
        /// </value>
        public override bool IsReadyForDrawing
        {
            get
            {
                return views.Count > 0;
            }
        }


        /// <summary>
        /// Gets or sets the interactivity controller that will be available for this view.
        /// </summary>
        /// <value>The interactivity controller.</value>
        [Browsable(false)]
        public override IWpfInteractionController InteractionController
        {
            get
            {
                return base.InteractionController;
            }
            set
            {
                IWpfInteractionController previousController = base.InteractionController;
                if (previousController != value)
                {
                    if (previousController is WpfRectangularObjectTransformer ||
                        previousController is WpfCompositeInteractionController)
                    {
                        base.InteractionController.Interaction -= controller_Interaction;
                    }

                    base.InteractionController = value;

                    if (base.InteractionController is WpfRectangularObjectTransformer ||
                        base.InteractionController is WpfCompositeInteractionController)
                    {
                        base.InteractionController.Interaction += controller_Interaction;
                    }
                }
            }
        }

        double IWpfRectangularInteractiveObject.RotationAngle
        {
            get { return Rotation; }
            set { Rotation = (float)value; }
        }

        #endregion



        #region Methods


        /// <summary>
        /// Determines whether specified point is a part of annotation figure.
        /// </summary>
        /// <param name="point">The point.</param>
        /// <returns>
        /// <b>true</b> if the specified point is a part of annotation figure;
        /// <b>false</b> if the specified point is not a part of annotation figure.
        /// </returns>
        public override bool IsPointOnFigure(Point point)
        {
            if (IsVisible)
            {
                for (int index = views.Count - 1; index >= 0; index--)
                {
                    if (views[index].IsVisible && views[index].IsPointOnFigure(point))
                        return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Searches annotation view that contains specified annotation data.
        /// </summary>
        /// <param name="data">The annotation data for searching.</param>
        /// <returns>
        /// Annotation view that contains specified annotation data.
        /// </returns>
        public WpfAnnotationView FindView(AnnotationData data)
        {
            for (int i = 0; i < views.Count; i++)
            {
                if (views[i].Data == data)
                    return views[i];

                WpfCompositeAnnotationView compositeView = views[i] as WpfCompositeAnnotationView;
                if (compositeView != null)
                {
                    WpfAnnotationView foundView = compositeView.FindView(data);
                    if (foundView != null)
                        return foundView;
                }
            }
            return null;
        }

        void IWpfRectangularInteractiveObject.GetRectangle(out double x0, out double y0, out double x1, out double y1)
        {
            System.Drawing.PointF location;
            System.Drawing.SizeF size;

            ((CompositeAnnotationData)Data).GetLocationAndSize(out location, out size);

            x0 = location.X - size.Width / 2;
            y0 = location.Y - size.Height / 2;
            x1 = location.X + size.Width / 2;
            y1 = location.Y + size.Height / 2;

            if (HorizontalMirrored)
            {
                double swap = x0;
                x0 = x1;
                x1 = swap;
            }
            if (VerticalMirrored)
            {
                double swap = y0;
                y0 = y1;
                y1 = swap;
            }
        }

        void IWpfRectangularInteractiveObject.SetRectangle(double x0, double y0, double x1, double y1)
        {
            System.Drawing.PointF location = new System.Drawing.PointF((float)(x0 + x1) / 2, (float)(y0 + y1) / 2);

            float width = (float)(x1 - x0);
            float height = (float)(y1 - y0);

            System.Drawing.SizeF size = new System.Drawing.SizeF(width, height);

            List<AnnotationDataState> newStates;

            ((CompositeAnnotationData)Data).SetLocationsAndSizes(
                WpfObjectConverter.CreateDrawingPointF(resizingStartMousePosition),
                location,
                resizingStartFigureSize,
                size,
                annotationDataStates,
                out newStates,
                out this.isResizingByX,
                out this.isResizingByY);

            for (int i = 0; i < interactivityViews.Count; i++)
            {
                newStates[i].Apply(interactivityViews[i].Data);
            }

            newStates.Clear();

            if (this.Data.IsInitializing)
                // fire StateChanged event
                OnStateChanged();
        }

        /// <summary>
        /// Renders annotation view in surface space.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The drawing surface.</param>
        protected override void RenderInSurfaceSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            for (int i = 0; i < views.Count; i++)
                views[i].Render(drawingContext, drawingSurface);
        }



        /// <summary>
        /// Sets values of volatile properties of specified interactivity controller.
        /// </summary>
        /// <param name="controller">The interactivity controller.</param>
        protected internal override void SetInteractionControllerProperties(IWpfInteractionController controller)
        {
            base.SetInteractionControllerProperties(controller);

            WpfRectangularObjectTransformer transformer = controller as WpfRectangularObjectTransformer;
            if (transformer != null && transformer.InteractiveObject == this)
            {
                transformer.CanMove = Data.CanMove;
                transformer.CanResize = Data.CanResize;
                transformer.CanRotate = Data.CanRotate;
                transformer.HasInteractiveObjectNonLinearBehaviour = false;
                transformer.PerformPostCorrection = false;
                transformer.CanMirror = CanMirror;
            }
            else
            {
                for (int i = 0; i < views.Count; i++)
                {
                    if (views[i].InteractionController == controller)
                    {
                        views[i].SetInteractionControllerProperties(controller);
                    }
                }
            }
        }


        void controller_Interaction(object sender, WpfInteractionEventArgs e)
        {
            if (InteractionController is WpfCompositeInteractionController)
            {
                WpfCompositeInteractionController compositeController =
                    (InteractionController as WpfCompositeInteractionController);
                
                var foundController = compositeController.FindInteractionController(e.Area);
                if (foundController == null ||
                    !(foundController is WpfRectangularObjectTransformer))
                    return;

                if ((foundController as WpfRectangularObjectTransformer).InteractiveObject != this)
                    return;
            }

            switch (e.Action)
            {
                case Vintasoft.Imaging.UI.VisualTools.UserInteraction.InteractionAreaAction.Resize:

                    System.Drawing.PointF figureLocation;
                    System.Drawing.SizeF figureSize;

                    ((CompositeAnnotationData)Data).GetLocationAndSize(out figureLocation, out figureSize);
                    if (HorizontalMirrored)
                        figureSize.Width *= -1;
                    if (VerticalMirrored)
                        figureSize.Height *= -1;

                    resizingStartMousePosition = WpfObjectConverter.CreateWindowsPoint(figureLocation);
                    resizingStartFigureSize = figureSize;

                    interactivityViews.Clear();
                    FillInteractivityViewCollection(this, interactivityViews);

                    annotationDataStates.Clear();
                    for (int i = 0; i < interactivityViews.Count; i++)
                    {
                        annotationDataStates.Add(new AnnotationDataState(interactivityViews[i].Data));
                    }
                    isResizingByX = false;
                    isResizingByY = false;

                    break;
            }
        }


        private void FillInteractivityViewCollection(WpfCompositeAnnotationView container, List<WpfAnnotationView> annotationViews)
        {
            IList<WpfAnnotationView> views = container.views;
            foreach (WpfAnnotationView item in views)
            {
                if (item is WpfCompositeAnnotationView)
                {
                    FillInteractivityViewCollection((WpfCompositeAnnotationView)item, annotationViews);
                }
                else
                {
                    annotationViews.Add(item);
                }
            }
        }

        #endregion

    }
}
