/*
 * Adds annotation building, selection and bounding-area limits to a WPF interactive visual tool.
 * It follows the WpfAnnotationViewCollection set as its collection and links that collection to
 * the base Items, so hit testing and focusing work on annotation views. New annotations get the
 * view's Builder as controller through AddAndBuildAnnotation; FinishInteraction then switches the
 * view to its Transformer and raises the building events. Focus changes pass through FocusedItem,
 * which accepts a non-null item only in Edit mode, and are re-raised as annotation-level events.
 * When IsAnnotationBoundingRectEnabled is set, handlers on the data collection clamp Location,
 * Size and Rotation before they change so the view stays inside the bounding rectangle.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Runtime.CompilerServices;
using System.Collections.Generic;

using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Annotation;
using Vintasoft.Imaging.Annotation.UI;

using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools
{
    /// <summary>
    /// Represents a tool for WPF annotation editing.
    /// </summary>
    public class WpfAnnotationVisualTool : WpfUserInteractionVisualTool
    {

        #region Constants

        /// <summary>
        /// Bisection stop threshold for RestrictSizeToAnnotationBoundingRect: halving stops once
        /// AngleCalculator.GetDistance between the fitting and the failing size is no more than
        /// this.
        /// </summary>
        private const double ScaleResolution = 0.01;
        /// <summary>
        /// Bisection stop threshold for RestrictRotationToAnnotationBoundingRect, in the same units
        /// as the Rotation values: halving stops once the fitting and failing angles are no more
        /// than 0.01 apart.
        /// </summary>
        private const double AngleResolution = 0.01;

        #endregion

        #region Fields

        /// <summary>
        /// The view added by AddAndBuildAnnotation whose building has not finished yet;
        /// CancelAnnotationBuilding removes only this view, and it is cleared when building
        /// finishes or is canceled.
        /// </summary>
        private WpfAnnotationView newAnnotationView;

        /// <summary>
        /// Gates clamping of Location in AnnotationViewCollection_ItemPropertyChanging; a Rotation
        /// change that actually alters the angle sets it to false, and the Rotation or Size Changed
        /// notification sets it back to true.
        /// </summary>
        private bool canApplyInteractionAreaRestriction = true;

        private WpfRotationAssistantArea rotationAssistant = new WpfRotationAssistantArea();

        private WpfRotationPoint rotationPoint = new WpfRotationPoint();

        /// <summary>
        /// Value given to each rotation-capable controller in CustomizeInteractionController; a new
        /// value only reaches controllers customized after it is set.
        /// </summary>
        private double rotationPointDistance = 20;

        /// <summary>
        /// Updated only by SetHoveredAnnotationView: OnMouseMove sets it to the view under the
        /// pointer in View mode, and to null in every other mode.
        /// </summary>
        private WpfAnnotationView hoveredAnnotationView;

        private WpfAnnotationViewCollection annotationViewCollection;

        /// <summary>
        /// While false, both item-property handlers return at once and no Location, Size or
        /// Rotation value is clamped.
        /// </summary>
        private bool isAnnotationBoundingRectEnabled;

        /// <summary>
        /// Rect.Empty means the whole image; GetAnnotationBoundingRect treats it that way.
        /// </summary>
        private System.Windows.Rect annotationBoundingRect = System.Windows.Rect.Empty;

        /// <summary>
        /// Edit is the only mode in which FocusedItem accepts a non-null item and in which new
        /// annotations can be added and built.
        /// </summary>
        private AnnotationInteractionMode annotationInteractionMode =
            AnnotationInteractionMode.Edit;

        /// <summary>
        /// Also holds the selection pen and brush, so it has to exist before either property is
        /// set.
        /// </summary>
        private SelectedWpfAnnotationViewCollection selectedAnnotationViews;

        /// <summary>
        /// When false, UnselectAllAndSelectAnnotation does nothing, so the selection is not filled
        /// by clicks or by AddAndBuildAnnotation.
        /// </summary>
        bool multiSelect = true;
        /// <summary>
        /// Only stored and returned by GetBuildSequence and SetBuildSequence; this class never
        /// reads it otherwise.
        /// </summary>
        int buildSequence;


        #region Events

        /// <summary>
        /// Backing delegates for the public events declared at the end; the On... methods invoke
        /// them only when at least one handler is attached.
        /// </summary>
        EventHandler<WpfAnnotationViewCollectionChangedEventArgs> annotationViewCollectionChanged;
        EventHandler<WpfAnnotationViewChangingEventArgs> focusedAnnotationViewChanging;
        EventHandler<WpfAnnotationViewChangedEventArgs> focusedAnnotationViewChanged;

        EventHandler<AnnotationInteractionModeChangingEventArgs> annotationInteractionModeChanging;
        EventHandler<AnnotationInteractionModeChangedEventArgs> annotationInteractionModeChanged;

        EventHandler<WpfAnnotationViewEventArgs> annotationBuildingStarted;
        EventHandler<WpfAnnotationViewEventArgs> annotationBuildingCanceled;
        EventHandler<WpfAnnotationViewEventArgs> annotationBuildingFinished;

        EventHandler<WpfAnnotationViewEventArgs> annotationTransformingStarted;
        EventHandler<WpfAnnotationViewEventArgs> annotationTransformingFinished;

        EventHandler<WpfAnnotationViewEventArgs> hoveredAnnotationViewChanging;
        EventHandler<WpfAnnotationViewEventArgs> hoveredAnnotationViewChanged;

        #endregion

        #endregion



        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationVisualTool"/> class.
        /// </summary>
        public WpfAnnotationVisualTool()
        {
            // Lets the base tool start interacting with an item as soon as it becomes focused, so
            // a press that focuses an annotation can also begin dragging it.
            CanBeginInteractionAfterSetFocusedItem = true;

            // Created before AnnotationSelectionPen is assigned, because that setter forwards to
            // this collection.
            selectedAnnotationViews = new SelectedWpfAnnotationViewCollection();
            // The default selection outline is a translucent cyan pen 6 units wide; round joins
            // keep the corners of the outline smooth.
            AnnotationSelectionPen = new Pen(new SolidColorBrush(Color.FromArgb(100, 0, 255, 255)), 6);
            AnnotationSelectionPen.LineJoin = PenLineJoin.Round;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets a name of this tool.
        /// </summary>
        public override string ToolName
        {
            get
            {
                return AnnotationResources.WpfAnnotationVisualTool_ToolName;
            }
        }


        /// <summary>
        /// Gets a visual object which is hovered by user.
        /// </summary>
        public WpfAnnotationView HoveredAnnotationView
        {
            get
            {
                return hoveredAnnotationView;
            }
        }

        /// <summary>
        /// Gets or sets a collection of annotation views.
        /// </summary>
        public WpfAnnotationViewCollection AnnotationViewCollection
        {
            get
            {
                return annotationViewCollection;
            }
            set
            {
                // Assigning the same collection again does nothing: no handlers move and no event
                // is raised.
                if (annotationViewCollection != value)
                {
                    // Handlers and the Items link are removed from the old collection first, so
                    // its later changes no longer reach this tool.
                    if (annotationViewCollection != null)
                    {
                        annotationViewCollection.RemoveSlaveCollection2(Items);
                        annotationViewCollection.DataCollection.Changed -= new CollectionChangeEventHandler<AnnotationData>(AnnotationViewCollection_Changed);
                        annotationViewCollection.DataCollection.ItemPropertyChanging -= new EventHandler<AnnotationDataPropertyChangingEventArgs>(AnnotationViewCollection_ItemPropertyChanging);
                        annotationViewCollection.DataCollection.ItemPropertyChanged -= new EventHandler<AnnotationDataPropertyChangedEventArgs>(AnnotationViewCollection_ItemPropertyChanged);
                    }

                    // The event arguments capture the old and new collection before the field is
                    // overwritten.
                    PropertyChangedEventArgs<WpfAnnotationViewCollection> args =
                        new PropertyChangedEventArgs<WpfAnnotationViewCollection>(annotationViewCollection, value);

                    // Focus and selection are cleared while the old collection is still set,
                    // because both refer to views of that collection; null is always accepted by
                    // FocusedItem, whatever the mode.
                    FocusedAnnotationView = null;
                    SelectedAnnotations.Clear();

                    annotationViewCollection = value;
                    if (annotationViewCollection != null)
                    {
                        // Links the base Items to the new collection and subscribes to its data
                        // events, so views added later can be hit and focused, and their property
                        // changes pass through the bounding-rectangle checks.
                        annotationViewCollection.AddSlaveCollection2(Items);
                        annotationViewCollection.DataCollection.Changed += new CollectionChangeEventHandler<AnnotationData>(AnnotationViewCollection_Changed);
                        annotationViewCollection.DataCollection.ItemPropertyChanging += new EventHandler<AnnotationDataPropertyChangingEventArgs>(AnnotationViewCollection_ItemPropertyChanging);
                        annotationViewCollection.DataCollection.ItemPropertyChanged += new EventHandler<AnnotationDataPropertyChangedEventArgs>(AnnotationViewCollection_ItemPropertyChanged);
                    }
                    else
                    {
                        // With no collection, nothing remains linked to Items, so it is emptied
                        // directly.
                        Items.Clear();
                    }

                    // Raised last, once the new collection is fully connected.
                    OnAnnotationViewCollectionChanged(args);
                }
            }
        }

        /// <summary>
        /// Gets or sets a focused annotation view.
        /// </summary>
        public WpfAnnotationView FocusedAnnotationView
        {
            get
            {
                // The cast requires every focused item to be a WpfAnnotationView.
                return (WpfAnnotationView)FocusedItem;
            }
            set
            {
                // Null clears the focus; any other value must already be one of the tool's Items,
                // or an ArgumentException is thrown before the focus changes.
                if (value == null)
                {
                    FocusedItem = null;
                }
                else if (!Items.Contains(value))
                {
                    throw new ArgumentException(AnnotationResources.WpfAnnotationVisualTool_FocusedAnnotationViewChanging_InvalidValue);
                }
                else
                {
                    FocusedItem = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the focused item.
        /// </summary>
        protected override IWpfInteractiveObject FocusedItem
        {
            get
            {
                return base.FocusedItem;
            }
            set
            {
                // Outside Edit mode a non-null value is silently ignored, so nothing can gain
                // focus in View mode, while null is always accepted so focus can still be cleared.
                if ((AnnotationInteractionMode == AnnotationInteractionMode.Edit) ||
                    (value == null))
                {
                    base.FocusedItem = value;
                }
            }
        }



        /// <summary>
        /// Gets the rotation assistant area.
        /// </summary>
        [Browsable(false)]
        public Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction.WpfRotationAssistantArea RotationAssistant
        {
            get
            {
                return rotationAssistant;
            }
        }

        /// <summary>
        /// Gets or sets the rotation point area.
        /// </summary>
        public WpfRotationPoint RotationPoint
        {
            get
            {
                return rotationPoint;
            }
            set
            {
                // Null is rejected because CustomizeInteractionController calls Clone on this
                // value for every rotation-capable controller.
                if (value == null)
                    throw new ArgumentNullException();

                rotationPoint = value;
            }
        }

        /// <summary>
        /// Gets or sets the distance of rotation point.
        /// </summary>
        public double RotationPointDistance
        {
            get
            {
                return rotationPointDistance;
            }
            set
            {
                rotationPointDistance = value;
            }
        }


        /// <summary>
        /// Determines whether the annotation can be build only in specified region.
        /// </summary>
        [DefaultValue(false)]
        [Description("Determines whether the annotation can be build only in specified region.")]
        public bool IsAnnotationBoundingRectEnabled
        {
            get
            {
                return isAnnotationBoundingRectEnabled;
            }
            set
            {
                isAnnotationBoundingRectEnabled = value;
            }
        }

        /// <summary>
        /// Rectangle that restricts the area of image where annotation can be build.
        /// </summary>
        [Description("Rectangle that restricts the area of image where annotation can be build.")]
        public Rect AnnotationBoundingRect
        {
            get
            {
                return annotationBoundingRect;
            }
            set
            {
                annotationBoundingRect = value;
            }
        }


        /// <summary>
        /// Gets or sets the interaction mode.
        /// </summary>
        public Vintasoft.Imaging.Annotation.UI.AnnotationInteractionMode AnnotationInteractionMode
        {
            get
            {
                return annotationInteractionMode;
            }
            set
            {
                // Setting the current mode again raises no events.
                if (annotationInteractionMode != value)
                {
                    // Handlers of the changing event can cancel the switch through args.Cancel.
                    AnnotationInteractionModeChangingEventArgs args = new AnnotationInteractionModeChangingEventArgs(annotationInteractionMode, value);
                    OnAnnotationInteractionModeChanging(args);

                    // The mode is compared again because a changing handler may already have set
                    // the same mode itself; the switch and the changed event then happen only
                    // once.
                    if ((!args.Cancel) && (annotationInteractionMode != value))
                    {
                        annotationInteractionMode = value;

                        // Leaving Edit mode first drops the focus, while it is still allowed, and
                        // then blocks user focusing; entering Edit mode allows user focusing
                        // again.
                        if (annotationInteractionMode == AnnotationInteractionMode.Edit)
                        {
                            CanUserSetFocusedItem = true;
                        }
                        else
                        {
                            FocusedItem = null;
                            CanUserSetFocusedItem = false;
                        }
                        // Each selected view is redrawn, so its selection appearance can follow
                        // the new mode.
                        foreach (WpfAnnotationView annotationView in SelectedAnnotations)
                        {
                            annotationView.InvalidateVisual();
                        }

                        // The changed event is built from the changing arguments, so it reports
                        // the same old and new modes.
                        OnAnnotationInteractionModeChanged(new AnnotationInteractionModeChangedEventArgs(args));
                    }
                }
            }
        }


        /// <summary>
        /// Gets or sets the brush for drawing selected annotations.
        /// </summary>
        public Brush AnnotationSelectionBrush
        {
            get
            {
                // The brush and the pen live in the selection collection; these properties only
                // forward to it.
                return selectedAnnotationViews.GetSelectionBrush();
            }
            set
            {
                selectedAnnotationViews.SetSelectionBrush(value);
            }
        }

        /// <summary>
        /// Gets or sets the pen for drawing selected annotations.
        /// </summary>
        public Pen AnnotationSelectionPen
        {
            get
            {
                return selectedAnnotationViews.GetSelectionPen();
            }
            set
            {
                selectedAnnotationViews.SetSelectionPen(value);
            }
        }


        /// <summary>
        /// Gets the selected annotations.
        /// </summary>
        public SelectedWpfAnnotationViewCollection SelectedAnnotations
        {
            get
            {
                return selectedAnnotationViews;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether this <see cref="WpfAnnotationVisualTool"/>
        /// is multiselect.
        /// </summary>
        public bool MultiSelect
        {
            get
            {
                return multiSelect;
            }
            set
            {
                // Turning multi-select off also clears the current selection; turning it on keeps
                // the selection as it is.
                multiSelect = value;
                if (!multiSelect)
                {
                    selectedAnnotationViews.Clear();
                }
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Returns the build sequence value.
        /// </summary>
        /// <returns>The build sequence value.</returns>
        internal int GetBuildSequence()
        {
            return buildSequence;
        }

        /// <summary>
        /// Sets the build sequence value.
        /// </summary>
        /// <param name="value">The build sequence value.</param>
        internal void SetBuildSequence(int value)
        {
            buildSequence = value;
        }

        /// <summary>
        /// Adds and starts to build a new annotation.
        /// </summary>
        /// <param name="annotationData">Annotation data to build annotation.</param>
        /// <returns>Annotation view, which represents a new annotation.</returns>
        /// <exception cref="System.InvalidOperationException">The <see cref="AnnotationInteractionMode"/> property value is not <b>AnnotationInteractionMode.Edit</b>.</exception>
        public WpfAnnotationView AddAndBuildAnnotation(AnnotationData annotationData)
        {
            // Views cannot be built outside Edit mode, because FocusedItem would ignore the new
            // view.
            if (AnnotationInteractionMode != AnnotationInteractionMode.Edit)
                throw new InvalidOperationException(AnnotationResources.WpfAnnotationVisualTool_AddAndBuildedAnnotationView_InvalidMode);

            // The factory picks the view type that matches the data; the created view is then
            // built by the overload below and returned to the caller.
            WpfAnnotationView annotationView = WpfAnnotationViewFactory.CreateView(annotationData);
            AddAndBuildAnnotation(annotationView);

            return annotationView;
        }

        /// <summary>
        /// Adds and starts to build a new annotation.
        /// </summary>
        /// <param name="annotationView">Annotation view to build annotation.</param>
        /// <exception cref="System.InvalidOperationException">The <see cref="AnnotationInteractionMode"/> property value is not <b>AnnotationInteractionMode.Edit</b>.</exception>
        public void AddAndBuildAnnotation(WpfAnnotationView annotationView)
        {
            if (AnnotationInteractionMode != AnnotationInteractionMode.Edit)
                throw new InvalidOperationException(AnnotationResources.WpfAnnotationVisualTool_AddAndBuildedAnnotationView_InvalidMode);

            // Remembered before anything else so CancelAnnotationBuilding can find and remove this
            // view until building finishes.
            newAnnotationView = annotationView;

            // AnnotationViewCollection must be set; the view is added before focusing because the
            // FocusedAnnotationView setter only accepts views that are already in Items.
            AnnotationViewCollection.Add(annotationView);
            // The Builder is set before focusing; OnFocusedItemChanged only assigns the
            // Transformer to a view that has no controller, so the Builder stays in place.
            annotationView.InteractionController = annotationView.Builder;
            FocusedAnnotationView = annotationView;

            // Applies the usual modifier-key selection rules to the new view: with no modifier it
            // becomes the only selected view, with Shift it is added to the selection.
            UnselectAllAndSelectAnnotation(annotationView);

            // A view without a Builder is still added and focused, but no building-started event
            // is raised for it.
            if (annotationView.InteractionController != null)
                OnAnnotationBuildingStarted(new WpfAnnotationViewEventArgs(annotationView));
        }


        /// <summary>
        /// Sets the focused annotation view.
        /// </summary>
        /// <param name="annotationData">The annotation data, which AnnotationView should be focused.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">The view of <i>annotationData</i> is not found.</exception>
        public void SetFocusedAnnotationView(AnnotationData annotationData)
        {
            // Null clears the focus and never throws.
            if (annotationData == null)
            {
                FocusedItem = null;
                return;
            }

            // Views are matched by reference to their Data; the first match is focused, and
            // FocusedItem still ignores it outside Edit mode.
            for (int i = 0; i < AnnotationViewCollection.Count; i++)
            {
                if (AnnotationViewCollection[i].Data == annotationData)
                {
                    FocusedItem = AnnotationViewCollection[i];
                    return;
                }
            }

            // Reached only when no view in the collection wraps the given data.
            throw new ArgumentOutOfRangeException(AnnotationResources.WpfAnnotationVisualTool_SetFocus_InvalidAnnotationData);
        }

        /// <summary>
        /// Finishes the annotation building.
        /// </summary>
        public void FinishAnnotationBuilding()
        {
            // Cleared before finishing, so a later CancelAnnotationBuilding no longer removes the
            // finished view.
            newAnnotationView = null;
            // Finishes whatever interaction the focused view has; FinishInteraction returns at
            // once when nothing is focused.
            FinishInteraction(FocusedAnnotationView);
        }

        /// <summary>
        /// Cancels the annotation building.
        /// </summary>
        public void CancelAnnotationBuilding()
        {
            // Does nothing unless a build started by AddAndBuildAnnotation is still pending.
            if (newAnnotationView != null)
            {
                // The running interaction is stopped before its view is taken out of the
                // collection.
                CancelActiveInteraction();

                AnnotationViewCollection.Remove(newAnnotationView);

                // The view is kept in a local so the field can be cleared before handlers run,
                // which means a handler calling CancelAnnotationBuilding again does nothing.
                WpfAnnotationView args = newAnnotationView;
                newAnnotationView = null;

                OnAnnotationBuildingCanceled(new WpfAnnotationViewEventArgs(args));
            }
        }



        /// <summary>
        /// Sets an active object.
        /// </summary>
        /// <param name="activeItem">The active interactive object.</param>
        protected override void BeginInteraction(IWpfInteractiveObject activeItem)
        {
            // Raised before the base starts, so handlers see the focused view before the base tool
            // starts the interaction.
            OnAnnotationTransformingStarted(new WpfAnnotationViewEventArgs(FocusedAnnotationView));
            base.BeginInteraction(activeItem);
        }

        /// <summary>
        /// Finish interaction with interactive object.
        /// </summary>
        /// <param name="item">The interactive object.</param>
        protected override void FinishInteraction(IWpfInteractiveObject item)
        {
            bool isBuilding = false;

            // Only the focused view is handled; with no focused view the method returns without
            // calling the base, so no transforming or building events are raised.
            WpfAnnotationView annotationView = FocusedAnnotationView;

            if (annotationView == null)
                return;

            // Whether this interaction was building is read before the base call, since that call
            // and the handlers it triggers may change the controller.
            isBuilding = annotationView.InteractionController == annotationView.Builder;

            base.FinishInteraction(item);

            // Raised for every finished interaction, building included, before the
            // building-finished event.
            OnAnnotationTransformingFinished(new WpfAnnotationViewEventArgs(annotationView));
            // Building counts as finished only if the same view is still focused after the base
            // call and the transforming handlers.
            if (isBuilding && (annotationView == FocusedAnnotationView))
            {
                OnAnnotationBuildingFinished(new WpfAnnotationViewEventArgs(FocusedAnnotationView));
                newAnnotationView = null;

                // A building-finished handler may move the focus; the switch to the Transformer is
                // made only if this view is still focused.
                if (annotationView == FocusedAnnotationView)
                    annotationView.InteractionController = annotationView.Transformer;
            }
        }

        /// <summary>
        /// Called when mouse button is pressed.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected override void OnMouseDown(MouseButtonEventArgs e)
        {
            // The focus before the press is kept so the selection is changed only when the press
            // focuses a different view.
            var lastFocusedItem = FocusedAnnotationView;
            base.OnMouseDown(e);

            // Pressing the view that was already focused leaves the selection alone, so a group of
            // selected views stays selected when one of them is pressed again.
            if (FocusedAnnotationView != null && lastFocusedItem != FocusedAnnotationView)
            {
                UnselectAllAndSelectAnnotation(FocusedAnnotationView);
            }
            
            // Keyboard focus is moved to the viewer on every press, whether or not an annotation
            // was hit.
            ImageViewer.Focus();
        }

        /// <summary>
        /// Called when mouse button is released.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected override void OnMouseUp(MouseButtonEventArgs e)
        {
            base.OnMouseUp(e);

            // The context menu opens only on a right button release that the base did not handle,
            // in Edit mode, over the focused view, and only if that view has a menu.
            if (!e.Handled &&
                e.ChangedButton == MouseButton.Right &&
                AnnotationInteractionMode == AnnotationInteractionMode.Edit &&
                FocusedAnnotationView != null &&
                FocusedAnnotationView.ContextMenu != null &&
                FindAnnotationView(e.GetPosition(ImageViewer)) == FocusedAnnotationView)
            {
                // The menu is placed relative to the focused view before it is opened.
                FocusedAnnotationView.ContextMenu.PlacementTarget = FocusedAnnotationView;
                FocusedAnnotationView.ContextMenu.IsOpen = true;
            }
        }

        /// <summary>
        /// Called when mouse pointer is moving.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            // In View mode the base handler is skipped, so the pointer can only hover annotations,
            // not drag or resize them.
            if (AnnotationInteractionMode == AnnotationInteractionMode.View)
            {
                WpfAnnotationView annotationView = FindAnnotationView(e.GetPosition(this));
                SetHoveredAnnotationView(annotationView);
            }
            else
            {
                base.OnMouseMove(e);

                // Outside View mode no annotation counts as hovered, so the hover events fire with
                // null when the mode changes and the pointer next moves.
                SetHoveredAnnotationView(null);
            }
        }

        /// <summary>
        /// Finds the annotation view by the position of mouse pointer.
        /// </summary>
        /// <param name="p">The position of mouse pointer.</param>
        /// <returns>Annotation view under mouse pointer or null if pointer is not over the annotation.</returns>
        protected WpfAnnotationView FindAnnotationView(Point p)
        {
            // Returns null both when nothing is under the point and when the object found is not a
            // WpfAnnotationView.
            return FindInteractiveObject(p) as WpfAnnotationView;
        }

        /// <summary>
        /// Called when active interaction controller is changed.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected override void OnActiveInteractionControllerChanged(PropertyChangedEventArgs<IWpfInteractionController> e)
        {
            // The controller is customized before the base handles the change, so the base already
            // sees the tool's rotation settings.
            if (e.NewValue != null)
                CustomizeInteractionController(e.NewValue);

            base.OnActiveInteractionControllerChanged(e);
        }

        /// <summary>
        /// Called when focused object is changing.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected override void OnFocusedItemChanging(PropertyChangingEventArgs<IWpfInteractiveObject> e)
        {
            // The base runs first; the annotation-level event then gets the old and new items cast
            // to WpfAnnotationView.
            base.OnFocusedItemChanging(e);

            WpfAnnotationViewChangingEventArgs args = new WpfAnnotationViewChangingEventArgs((WpfAnnotationView)e.OldValue, (WpfAnnotationView)e.NewValue);
            OnFocusedAnnotationViewChanging(args);

            // Copying back lets annotation-level handlers cancel the focus change or replace the
            // view that will be focused.
            e.Cancel = args.Cancel;
            e.NewValue = args.NewValue;
        }

        /// <summary>
        /// Called when focused object is changed.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected override void OnFocusedItemChanged(PropertyChangedEventArgs<IWpfInteractiveObject> e)
        {
            base.OnFocusedItemChanged(e);

            OnFocusedAnnotationViewChanged(new WpfAnnotationViewChangedEventArgs((WpfAnnotationView)e.OldValue, (WpfAnnotationView)e.NewValue));

            // A newly focused view without a controller gets its Transformer, so it can be moved
            // and resized at once; a view already set to its Builder keeps it.
            if (e.NewValue != null)
            {
                WpfAnnotationView annotationView = (WpfAnnotationView)e.NewValue;
                if (annotationView.InteractionController == null)
                    annotationView.InteractionController = annotationView.Transformer;
            }
        }


        /// <summary>
        /// Rises the <see cref="AnnotationTransformingStarted"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationTransformingStarted(WpfAnnotationViewEventArgs e)
        {
            // Each of these raise methods calls its delegate only if a handler is attached and
            // passes this tool as the sender.
            if (annotationTransformingStarted != null)
                annotationTransformingStarted(this, e);
        }

        /// <summary>
        /// Rises the <see cref="AnnotationTransformingFinished"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationTransformingFinished(WpfAnnotationViewEventArgs e)
        {
            if (annotationTransformingFinished != null)
                annotationTransformingFinished(this, e);
        }


        /// <summary>
        /// Rises the <see cref="AnnotationBuildingStarted"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationBuildingStarted(WpfAnnotationViewEventArgs e)
        {
            if (annotationBuildingStarted != null)
                annotationBuildingStarted(this, e);
        }

        /// <summary>
        /// Rises the <see cref="AnnotationBuildingCanceled"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationBuildingCanceled(WpfAnnotationViewEventArgs e)
        {
            if (annotationBuildingCanceled != null)
                annotationBuildingCanceled(this, e);
        }

        /// <summary>
        /// Rises the <see cref="AnnotationBuildingFinished"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationBuildingFinished(WpfAnnotationViewEventArgs e)
        {
            if (annotationBuildingFinished != null)
                annotationBuildingFinished(this, e);
        }


        /// <summary>
        /// Rises the <see cref="FocusedAnnotationViewChanging"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnFocusedAnnotationViewChanging(WpfAnnotationViewChangingEventArgs e)
        {
            if (focusedAnnotationViewChanging != null)
                focusedAnnotationViewChanging(this, e);
        }

        /// <summary>
        /// Rises the <see cref="FocusedAnnotationViewChanged"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnFocusedAnnotationViewChanged(WpfAnnotationViewChangedEventArgs e)
        {
            if (focusedAnnotationViewChanged != null)
                focusedAnnotationViewChanged(this, e);
        }

        /// <summary>
        /// Rises the <see cref="AnnotationViewCollectionChanged"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationViewCollectionChanged(PropertyChangedEventArgs<WpfAnnotationViewCollection> e)
        {
            // The generic property arguments are repacked into the collection-specific event
            // arguments with the same old and new values.
            if (annotationViewCollectionChanged != null)
                annotationViewCollectionChanged(this, new WpfAnnotationViewCollectionChangedEventArgs(e.OldValue, e.NewValue));
        }


        /// <summary>
        /// Rises the <see cref="AnnotationInteractionModeChanging"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationInteractionModeChanging(AnnotationInteractionModeChangingEventArgs e)
        {
            if (annotationInteractionModeChanging != null)
                annotationInteractionModeChanging(this, e);
        }

        /// <summary>
        /// Rises the <see cref="AnnotationInteractionModeChanged"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnAnnotationInteractionModeChanged(AnnotationInteractionModeChangedEventArgs e)
        {
            if (annotationInteractionModeChanged != null)
                annotationInteractionModeChanged(this, e);
        }

        /// <summary>
        /// Rises the <see cref="HoveredAnnotationViewChanging"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnHoveredAnnotationViewChanging(WpfAnnotationViewEventArgs e)
        {
            if (hoveredAnnotationViewChanging != null)
                hoveredAnnotationViewChanging(this, e);
        }

        /// <summary>
        /// Rises the <see cref="HoveredAnnotationViewChanged"/> event.
        /// </summary>
        /// <param name="e">Event data.</param>
        protected virtual void OnHoveredAnnotationViewChanged(WpfAnnotationViewEventArgs e)
        {
            if (hoveredAnnotationViewChanged != null)
                hoveredAnnotationViewChanged(this, e);
        }

        #endregion



        #region Event handling

        /// <summary>
        /// Sets hovered annotation view.
        /// </summary>
        /// <param name="value">Hovered annotation view.</param>
        private void SetHoveredAnnotationView(WpfAnnotationView value)
        {
            // The events fire only when the hovered view really changes; both the changing and the
            // changed event carry the new value, never the old one.
            if (hoveredAnnotationView != value)
            {
                OnHoveredAnnotationViewChanging(new WpfAnnotationViewEventArgs(value));
                hoveredAnnotationView = value;
                OnHoveredAnnotationViewChanged(new WpfAnnotationViewEventArgs(value));
            }
        }

        /// <summary>
        /// Selects unselected or unselects selected annotation.
        /// </summary>
        /// <param name="annotationView">The annotation view which is clicked.</param>
        private void UnselectAllAndSelectAnnotation(WpfAnnotationView annotationView)
        {
            // Nothing happens when multi-select is off.
            if (MultiSelect)
            {
                // Modifiers are matched exactly, so Shift together with Control falls through to
                // the default case.
                switch (Keyboard.Modifiers)
                {
                    case ModifierKeys.Shift:
                        // Shift adds the view to the selection and never removes one.
                        SelectedAnnotations.Add(annotationView);
                        break;
                    // Control toggles the view: a selected view is removed and an unselected one
                    // is added.
                    case ModifierKeys.Control:
                        if (SelectedAnnotations.Contains(annotationView))
                            SelectedAnnotations.Remove(annotationView);
                        else
                            SelectedAnnotations.Add(annotationView);
                        break;
                    default:
                        // With no modifier, a view that is already selected leaves the whole
                        // selection as it is; any other view becomes the only selected one.
                        if (!SelectedAnnotations.Contains(annotationView))
                        {
                            SelectedAnnotations.Clear();
                            SelectedAnnotations.Add(annotationView);
                        }
                        break;
                }
            }
        }


        /// <summary>
        /// Customizes the interaction controller.
        /// </summary>
        /// <param name="controller">Interaction controller.</param>
        private void CustomizeInteractionController(IWpfInteractionController controller)
        {
            // Composite controllers are not changed themselves: each child is customized in turn,
            // recursively, so nested composites are handled too.
            WpfCompositeInteractionController combinedController = controller as WpfCompositeInteractionController;
            if (combinedController != null)
            {
                foreach (IWpfInteractionController item in combinedController.Items)
                    CustomizeInteractionController(item);
                return;
            }

            // Only controllers that support rotation are changed; any other leaf controller is
            // left as it is.
            ISupportWpfInteractiveObjectRotation rotationController = controller as ISupportWpfInteractiveObjectRotation;
            if (rotationController != null)
            {
                // Each controller gets the result of Clone on the tool's rotation assistant and
                // rotation point, so assigning a new object to either property later affects only
                // controllers customized afterwards.
                rotationController.RotationAssistant = (WpfRotationAssistantArea)RotationAssistant.Clone();
                rotationController.RotationPoint = (WpfRotationPoint)RotationPoint.Clone();
                rotationController.RotationPointDistance = RotationPointDistance;
                // The interaction areas are recomputed against the viewer so they reflect the new
                // rotation settings at once.
                controller.UpdateInteractionAreas(ImageViewer);
            }
        }

        /// <summary>
        /// Changes the changed or removed annotation.
        /// </summary>
        /// <param name="sender">Object that invokes the event.</param>
        /// <param name="e">Event data.</param>
        private void AnnotationViewCollection_Changed(object sender, CollectionChangeEventArgs<AnnotationData> e)
        {
            // Remove and Clear drop the focus and the whole selection, while ChangeItem and
            // RemoveItem drop only the view whose data was replaced or removed.
            switch (e.Action)
            {
                case CollectionChangeActionType.Remove:
                case CollectionChangeActionType.Clear:
                    FocusedAnnotationView = null;
                    SelectedAnnotations.Clear();
                    break;
                case CollectionChangeActionType.ChangeItem:
                case CollectionChangeActionType.RemoveItem:
                    // The affected view is looked up by its old data object.
                    WpfAnnotationView annotationView = AnnotationViewCollection.FindView(e.OldValue);
                    if (SelectedAnnotations.Contains(annotationView))
                        SelectedAnnotations.Remove(annotationView);

                    // Compared by reference, so the focus is cleared only when the focused view
                    // wraps exactly the replaced or removed data.
                    if (FocusedAnnotationView != null && e.OldValue == (object)FocusedAnnotationView.Data)
                        FocusedAnnotationView = null;
                    break;
            }

            // After any change, every view in the collection is set to snap to device pixels when
            // the tool itself does; this also covers views just added.
            if (SnapsToDevicePixels)
            {
                foreach (var annotationView in AnnotationViewCollection)
                {
                    annotationView.SnapsToDevicePixels = true;
                }
            }
        }

        /// <summary>
        /// Handles the ItemPropertyChanged event of the AnnotationViewCollection control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="AnnotationDataPropertyChangedEventArgs"/> instance containing the event data.</param>
        private void AnnotationViewCollection_ItemPropertyChanged(object sender, AnnotationDataPropertyChangedEventArgs e)
        {
            // A completed Rotation or Size change sets the flag back to true, so the next Location
            // change is clamped again.
            if ((ImageViewer != null) && (IsAnnotationBoundingRectEnabled))
            {
                if (e.ChangedArgs.PropertyName == "Rotation")
                {
                    canApplyInteractionAreaRestriction = true;
                }
                else if (e.ChangedArgs.PropertyName == "Size")
                {
                    canApplyInteractionAreaRestriction = true;
                }
            }
        }

        /// <summary>
        /// Handles the ItemPropertyChanging event of the AnnotationViewCollection control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="AnnotationDataPropertyChangingEventArgs"/> instance containing the event data.</param>
        private void AnnotationViewCollection_ItemPropertyChanging(object sender, AnnotationDataPropertyChangingEventArgs e)
        {
            // Clamping needs a viewer with an image and an enabled bounding rectangle; data that
            // has no view in the collection is left as it is.
            if ((ImageViewer != null) && (IsAnnotationBoundingRectEnabled))
            {
                WpfAnnotationView annotationView = AnnotationViewCollection.FindView(e.AnnotationData);

                if (annotationView == null)
                    return;

                // Location values are System.Drawing.PointF here and are converted to WPF points
                // for clamping and back afterwards.
                if (e.ChangingArgs.PropertyName == "Location")
                {
                    // Skipped while a Rotation change is in progress, as explained at the flag.
                    if (canApplyInteractionAreaRestriction)
                    {
                        e.ChangingArgs.NewValue = WpfObjectConverter.CreateDrawingPointF(
                            RestrictLocationToAnnotationBoundingRect(
                            annotationView, WpfObjectConverter.CreateWindowsPoint((System.Drawing.PointF)e.ChangingArgs.NewValue)));
                    }
                }
                else if (e.ChangingArgs.PropertyName == "Size")
                {
                    // The new size is bisected toward the view's current size until it fits; see
                    // RestrictSizeToAnnotationBoundingRect.
                    e.ChangingArgs.NewValue = WpfObjectConverter.CreateDrawingSizeF(
                        RestrictSizeToAnnotationBoundingRect(
                        annotationView, annotationView.Size, WpfObjectConverter.CreateWindowsSize((System.Drawing.SizeF)e.ChangingArgs.NewValue)));

                    // If clamping left the size unchanged, no real resize happens, so the flag is
                    // set back to true here.
                    if ((System.Drawing.SizeF)e.ChangingArgs.OldValue == (System.Drawing.SizeF)e.ChangingArgs.NewValue)
                        canApplyInteractionAreaRestriction = true;
                }
                else if (e.ChangingArgs.PropertyName == "Rotation")
                {
                    // Location clamping is turned off until the Rotation Changed notification
                    // turns it back on; a Location change raised in between passes unclamped.
                    canApplyInteractionAreaRestriction = false;
                    // The old angle comes from the data and the new one from the event; both are
                    // float values, and the clamped result is cast back to float.
                    e.ChangingArgs.NewValue = (float)RestrictRotationToAnnotationBoundingRect(
                        annotationView, e.AnnotationData.Rotation, (float)e.ChangingArgs.NewValue);

                    // If the clamp kept the old angle, no rotation takes place and no Changed
                    // notification for it may come, so the flag is restored here instead.
                    if ((float)e.ChangingArgs.OldValue == (float)e.ChangingArgs.NewValue)
                        canApplyInteractionAreaRestriction = true;
                }
            }
        }

        /// <summary>
        /// Restricts the new rotation value to the annotation bounding rectangle.
        /// </summary>
        /// <param name="annotationView">WPF annotation view.</param>
        /// <param name="oldRotation">The old rotation value.</param>
        /// <param name="newRotation">The new rotation value.</param>
        /// <returns>The new rotation value.</returns>
        private double RestrictRotationToAnnotationBoundingRect(WpfAnnotationView annotationView, double oldRotation, double newRotation)
        {

            // The bounding rectangle and the view's size and location are all in WPF units; only
            // the angle varies in the checks below.
            Rect rect = GetAnnotationBoundingRect();
            Size size = annotationView.Size;
            Point location = annotationView.Location;
            // A new angle whose box already fits is accepted as it is.
            if (rect.Contains(annotationView.GetAuthorBoundingBox(location, size, newRotation)))
                return newRotation;

            // If even the old angle does not fit, bisection cannot find a limit, so the view's
            // current Rotation is kept.
            if (!rect.Contains(annotationView.GetAuthorBoundingBox(location, size, oldRotation)))
                return annotationView.Rotation;

            // Angles on opposite sides of 180 are brought into one continuous range so bisection
            // turns through 0 degrees rather than the long way round; for example old 350 and new
            // 20 become -10 and 20.
            if ((newRotation < 180) && (oldRotation > 180))
            {
                oldRotation -= 360;
            }
            else if ((newRotation > 180) && (oldRotation < 180))
            {
                newRotation -= 360;
            }

            // Tracks whether the last tested midpoint fitted, which decides which end of the range
            // is returned.
            bool isRotationChanged = true;

            // Each pass halves the interval between the last fitting angle (oldRotation) and the
            // last failing angle (newRotation) until they are within AngleResolution.
            while (Math.Abs(oldRotation - newRotation) > AngleResolution)
            {
                double middleRotation = (oldRotation + newRotation) / 2;
                // Negative midpoints are shifted into 0 to 360 before the box is computed; with
                // the range -10 to 20, the midpoint 5 is tested as 5 and a later midpoint of -2.5
                // as 357.5.
                Rect boundingBox = annotationView.GetAuthorBoundingBox(location, size, middleRotation < 0? middleRotation + 360 : middleRotation);

                // A fitting midpoint becomes the new fitting end; otherwise it becomes the new
                // failing end.
                if (rect.Contains(boundingBox))
                {
                    isRotationChanged = true;
                    oldRotation = middleRotation;
                }
                else
                {
                    isRotationChanged = false;
                    newRotation = middleRotation;
                }
            }

            // If the last midpoint fitted, the fitting end is returned; otherwise the failing end
            // is returned, which lies within AngleResolution of it. Both are shifted back into 0
            // to 360. If the loop never ran, isRotationChanged stays true and the old angle is
            // returned.
            if (isRotationChanged)
                return oldRotation < 0 ? oldRotation + 360 : oldRotation;

            // For example, with old -10 and new 20 where the box stops fitting beyond 4 degrees,
            // the ends close in around 4, and the result is about 4 degrees, give or take
            // AngleResolution.
            return newRotation < 0 ? newRotation + 360 : newRotation;
        }

        /// <summary>
        /// Restricts the new size to the annotation bounding rectangle.
        /// </summary>
        /// <param name="annotationView">WPF annotation view.</param>
        /// <param name="oldSize">The old size value.</param>
        /// <param name="newSize">The new size value.</param>
        /// <returns>The new size value.</returns>
        private Size RestrictSizeToAnnotationBoundingRect(WpfAnnotationView annotationView, Size oldSize, Size newSize)
        {
            // Location and rotation stay fixed; only width and height are bisected together, so
            // the width-to-height ratio of the change is kept.
            Rect rect = GetAnnotationBoundingRect();
            Point location = annotationView.Location;

            // A new size whose box already fits is accepted unchanged.
            if (rect.Contains(annotationView.GetAuthorBoundingBox(location, newSize, annotationView.Rotation)))
                return newSize;

            // As with rotation, this records whether the last midpoint fitted and so which end is
            // returned.
            bool isSizeChanged = true;

            // The old size is not checked first; if it does not fit either, every midpoint fails
            // and the result ends within ScaleResolution of the old size.
            while (AngleCalculator.GetDistance(oldSize, newSize) > ScaleResolution)
            {
                // Example: old 100x50 and new 300x150 give 200x100 as the first test; if it fits,
                // the range becomes 200x100 to 300x150, and otherwise it becomes 100x50 to
                // 200x100.
                Size middleSize = new Size((oldSize.Width + newSize.Width) / 2,
                    (oldSize.Height + newSize.Height) / 2);

                Rect boundingBox = annotationView.GetAuthorBoundingBox(location, middleSize, annotationView.Rotation);

                if (rect.Contains(boundingBox))
                {
                    isSizeChanged = true;
                    oldSize = middleSize;
                }
                else
                {
                    isSizeChanged = false;
                    newSize = middleSize;
                }
            }

            // If the last midpoint fitted, the fitting size is returned; otherwise newSize holds
            // the last failing midpoint, within ScaleResolution of a fitting one.
            if (isSizeChanged)
                newSize = oldSize;

            return newSize;
        }

        /// <summary>
        /// Restricts the new location to the annotation bounding rectangle.
        /// </summary>
        /// <param name="annotationView">WPF annotation view.</param>
        /// <param name="value">The new location value.</param>
        /// <returns>The new location value.</returns>
        private Point RestrictLocationToAnnotationBoundingRect(WpfAnnotationView annotationView, Point value)
        {
            // Uses the view's current bounding box, so only its width, height and the offset of
            // its centre from Location matter; the box is assumed to keep its shape while it
            // moves.
            Rect boundingBox = annotationView.GetAuthorBoundingBox();
            Rect rect = GetAnnotationBoundingRect();
            // The shrunk rectangle holds every allowed box centre: it is inset by half the box
            // size on each side, and its size is clamped at zero when the box is larger than the
            // bounds.
            Rect rectOffsetted = rect;
            rectOffsetted.X += boundingBox.Width / 2;
            rectOffsetted.Y += boundingBox.Height / 2;
            // Example: bounds 0,0,1000,800 and a 200x100 box give allowed centres 100,50 with size
            // 800x700.
            rectOffsetted.Width = Math.Max(0, rectOffsetted.Width - boundingBox.Width);
            rectOffsetted.Height = Math.Max(0, rectOffsetted.Height - boundingBox.Height);

            // middleOffset becomes the vector from the annotation Location to the box centre, so
            // Location plus middleOffset is the centre.
            Point middleOffset = AngleCalculator.GetCenter(boundingBox);

            Point annotationLocation = annotationView.Location;
            middleOffset.X -= annotationLocation.X;
            middleOffset.Y -= annotationLocation.Y;

            // Each coordinate is clamped so that the centre, value plus middleOffset, stays inside
            // the allowed centre rectangle. With the example above and a zero offset, a requested
            // 950,20 becomes 900,50.
            if (AngleCalculator.Compare(value.X, rectOffsetted.X - middleOffset.X) < 0)
                value.X = rectOffsetted.X - middleOffset.X;
            if (AngleCalculator.Compare(value.Y, rectOffsetted.Y - middleOffset.Y) < 0)
                value.Y = rectOffsetted.Y - middleOffset.Y;
            if (AngleCalculator.Compare(value.X, rectOffsetted.X + rectOffsetted.Width - middleOffset.X) > 0)
                value.X = rectOffsetted.X + rectOffsetted.Width - middleOffset.X;
            if (AngleCalculator.Compare(value.Y, rectOffsetted.Y + rectOffsetted.Height - middleOffset.Y) > 0)
                value.Y = rectOffsetted.Y + rectOffsetted.Height - middleOffset.Y;

            if ((AngleCalculator.Compare(value.X, rectOffsetted.X - middleOffset.X) < 0) || (AngleCalculator.Compare(value.X, rectOffsetted.X + rectOffsetted.Width - middleOffset.X) > 0))
            {
                Point buildingViewCenter = AngleCalculator.GetCenter(rect);
                value.X = buildingViewCenter.X + middleOffset.X;
            }
            if ((AngleCalculator.Compare(value.Y, rectOffsetted.Y - middleOffset.Y) < 0) || (AngleCalculator.Compare(value.Y, rectOffsetted.Y + rectOffsetted.Height - middleOffset.Y) > 0))
            {
                value.Y = AngleCalculator.GetCenter(rect).Y + middleOffset.Y;
            }

            return value;
        }

        /// <summary>
        /// Restricts the new location to the specified rectangle.
        /// </summary>
        /// <param name="point">The location.</param>
        /// <param name="rect">The rectangle.</param>
        /// <returns>The new location value.</returns>
        private Point RestrictPointToRect(Point point, Rect rect)
        {
            if (point.X < rect.X)
                point.X = rect.X;
            if (point.Y < rect.Y)
                point.Y = rect.Y;
            if (point.X > rect.X + rect.Width)
                point.X = rect.X + rect.Width;
            if (point.Y > rect.Y + rect.Height)
                point.Y = rect.Y + rect.Height;

            return point;
        }


        #region Helpers

        /// <summary>
        /// Gets the annotation bounding rectangle.
        /// </summary>
        /// <returns>The annotation bounding rectangle.</returns>
        private Rect GetAnnotationBoundingRect()
        {
            Rect rect;
            // An empty AnnotationBoundingRect means the whole image, in image pixels;
            // ImageViewer.Image must be set, since its size and resolution are read.
            if (AnnotationBoundingRect.IsEmpty)
            {
                rect = new Rect(0, 0, ImageViewer.Image.Width, ImageViewer.Image.Height);
            }
            else
            {
                rect = annotationBoundingRect;
            }
            // Bounds are set in image pixels but all checks use view geometry in WPF units, so the
            // rectangle is converted first.
            return ConvertFromDocPix(rect);
        }

        /// <summary>
        /// Converts the rectangle from document pixels to WPF pixels.
        /// </summary>
        /// <param name="rect">The rectangle in document pixels.</param>
        /// <returns>The rectangle in WPF pixels.</returns>
        private Rect ConvertFromDocPix(Rect rect)
        {
            // Each axis is scaled by 96 over the image resolution; at 300 DPI the factor is 0.32,
            // so a 3000-pixel-wide image becomes 960 WPF units wide.
            Resolution resolution = ImageViewer.Image.Resolution;
            double xScale = 96f / resolution.Horizontal;
            double yScale = 96f / resolution.Vertical;

            return new Rect(
                rect.X * xScale,
                rect.Y * yScale,
                rect.Width * xScale,
                rect.Height * yScale);
        }

        #endregion

        #endregion


        #region Events

        /// <summary>
        /// Occurs when the AnnotationViewCollection property is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the AnnotationViewCollection property is changed.")]
        public event EventHandler<WpfAnnotationViewCollectionChangedEventArgs> AnnotationViewCollectionChanged
        {
            // Every add and remove accessor here is Synchronized, so it runs under a lock on this
            // tool instance while it changes the backing delegate.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationViewCollectionChanged += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationViewCollectionChanged -= value;
            }
        }


        /// <summary>
        /// Occurs when the FocusedAnnotationView is changing.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the FocusedAnnotationView is changing.")]
        public event EventHandler<WpfAnnotationViewChangingEventArgs> FocusedAnnotationViewChanging
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                focusedAnnotationViewChanging += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                focusedAnnotationViewChanging -= value;
            }
        }

        /// <summary>
        /// Occurs when the FocusedAnnotationView is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the FocusedAnnotationView is changed.")]
        public event EventHandler<WpfAnnotationViewChangedEventArgs> FocusedAnnotationViewChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                focusedAnnotationViewChanged += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                focusedAnnotationViewChanged -= value;
            }
        }


        /// <summary>
        /// Occurs when the annotation interaction mode is changing.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation interaction mode is changing.")]
        public event EventHandler<AnnotationInteractionModeChangingEventArgs> AnnotationInteractionModeChanging
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationInteractionModeChanging += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationInteractionModeChanging -= value;
            }
        }

        /// <summary>
        /// Occurs when the annotation interaction mode is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation interaction mode is changed.")]
        public event EventHandler<AnnotationInteractionModeChangedEventArgs> AnnotationInteractionModeChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationInteractionModeChanged += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationInteractionModeChanged -= value;
            }
        }


        /// <summary>
        /// Occurs when the annotation building is started.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation building is started.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationBuildingStarted
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationBuildingStarted += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationBuildingStarted -= value;
            }
        }

        /// <summary>
        /// Occurs when the annotation building is canceled.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation building is canceled.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationBuildingCanceled
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationBuildingCanceled += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationBuildingCanceled -= value;
            }
        }

        /// <summary>
        /// Occurs when the annotation building is finished.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation building is finished.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationBuildingFinished
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationBuildingFinished += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationBuildingFinished -= value;
            }
        }


        /// <summary>
        /// Occurs when the annotation transforming is started.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation transforming is started.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationTransformingStarted
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationTransformingStarted += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationTransformingStarted -= value;
            }
        }

        /// <summary>
        /// Occurs when the annotation transforming is finished.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation transforming is finished.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationTransformingFinished
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                annotationTransformingFinished += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                annotationTransformingFinished -= value;
            }
        }


        /// <summary>
        /// Occurs when HoveredAnnotationView property is changing.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when HoveredAnnotationView property is changing.")]
        public event EventHandler<WpfAnnotationViewEventArgs> HoveredAnnotationViewChanging
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                hoveredAnnotationViewChanging += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                hoveredAnnotationViewChanging -= value;
            }
        }

        /// <summary>
        /// Occurs when HoveredAnnotationView property is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when HoveredAnnotationView property is changed.")]
        public event EventHandler<WpfAnnotationViewEventArgs> HoveredAnnotationViewChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                hoveredAnnotationViewChanged += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                hoveredAnnotationViewChanged -= value;
            }
        }

        #endregion

    }
}
