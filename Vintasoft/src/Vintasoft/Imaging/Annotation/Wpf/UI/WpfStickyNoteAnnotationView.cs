/*
 * Presents a sticky note as a composite that shows one child view at a time: the collapsed view or
 * the expanded view, both created from the note's data by the view factory. The shared views list
 * is the same list object handed to the base constructor, so clearing it and adding one view
 * switches which child is shown. A left click inside an image viewer flips IsCollapsed, and the
 * data's property change notification then calls UpdateViews, which swaps the shown child and its
 * interaction controller. When the first build finishes, the view not being built gets its size
 * from the built one (double or half). If the collapsed or expanded data is replaced, the matching
 * view is disposed and rebuilt.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Input;

using AnnotationRendering;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{


    /// <summary>
    /// Represents the sticky note annotation view (WPF-specific).
    /// </summary>
    public class WpfStickyNoteAnnotationView : WpfCompositeAnnotationView
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfStickyNoteAnnotationView"/> class.
        /// </summary>
        /// <param name="data">Annotation data.</param>
        public WpfStickyNoteAnnotationView(
            StickyNoteAnnotationData data)
            : this(data, new List<WpfAnnotationView>())
        {
        }

        /// <summary>
        /// Takes the list that is also passed to the base constructor so the composite's children
        /// can be changed later through the views field.
        /// </summary>
        WpfStickyNoteAnnotationView(
            StickyNoteAnnotationData data, List<WpfAnnotationView> annotationList)
            : base(data, annotationList)
        {
            // Both views are created up front, so toggling between them only swaps list entries
            // and controllers.
            collapsedView = WpfAnnotationViewFactory.CreateView(data.CollapsedData);
            expandedView = WpfAnnotationViewFactory.CreateView(data.ExpandedData);

            this.views = annotationList;
            // The starting view follows the data's current IsCollapsed value.
            WpfAnnotationView currentView = this.IsCollapsed ? collapsedView : expandedView;

            views.Add(currentView);
            // Each child's interaction controller is set to its own transformer, which is what
            // UpdateViews later installs on the composite.
            collapsedView.InteractionController = collapsedView.Transformer;
            expandedView.InteractionController = expandedView.Transformer;

            // The builder type is picked by the interface the current view implements; the point
            // builder gets 0 for both limits.
            if (currentView is IWpfRectangularInteractiveObject)
                Builder = new WpfRectangularAnnotationBuilder((IWpfRectangularInteractiveObject)currentView);
            else if (currentView is IWpfPointBasedAnnotation)
                Builder = new WpfPointBasedAnnotationPointBuilder((IWpfPointBasedAnnotation)currentView, 0, 0);

            // The handler removes itself after the first End action, so the size sync runs only
            // for the initial build.
            Builder.Interaction += OnWpfInteractionTransition;
            Transformer = currentView.Transformer;
        }

        /// <summary>
        /// Gets or sets a value indicating whether this annotation is collapsed.
        /// </summary>
        [DefaultValue(true)]
        [Description("Indicates whether this annotation is collapsed.")]
        public bool IsCollapsed
        {
            get
            {
                // Setting IsCollapsed goes through the data, whose change notification reaches
                // OnDataPropertyChanged and UpdateViews.
                return Data.IsCollapsed;
            }
            set
            {
                Data.IsCollapsed = value;
            }
        }

        /// <summary>
        /// Gets or sets the type of annotation when annotation is collapsed.
        /// </summary>
        [DefaultValue(StickyNoteAnnotationCollapsedType.Text)]
        [Description("Type of annotation when annotation is collapsed.")]
        public StickyNoteAnnotationCollapsedType CollapsedType
        {
            get
            {
                return Data.CollapsedType;
            }
            set
            {
                Data.CollapsedType = value;
            }
        }

        /// <summary>
        /// Gets or sets the type of collapsed annotation when collapsed type is equal to <see cref="StickyNoteAnnotationCollapsedType.Image"/>.
        /// </summary>
        [DefaultValue(StickyNoteIconType.Note)]
        [Description("Type of collapsed annotation when collapsed type is equal to StickyNoteAnnotationCollapsedType.Image.")]
        public StickyNoteIconType CollapsedIconType
        {
            get
            {
                return Data.CollapsedIconType;
            }
            set
            {
                Data.CollapsedIconType = value;
            }
        }

        /// <summary>
        /// Gets the text data of the collapsed sticky note annotation.
        /// </summary>
        [TypeConverter(typeof(Vintasoft.Imaging.TypeConverters.SimpleTypeConverter<TextAnnotationData>))]
        public TextAnnotationData CollapsedTextData
        {
            get
            {
                return Data.CollapsedTextData;
            }
        }

        /// <summary>
        /// Gets the image data of the collapsed sticky note annotation.
        /// </summary>
        [TypeConverter(typeof(Vintasoft.Imaging.TypeConverters.SimpleTypeConverter<ImageAnnotationData>))]
        public ImageAnnotationData CollapsedImageData
        {
            get
            {
                return Data.CollapsedImageData;
            }
        }

        /// <summary>
        /// Gets the text data of the expanded sticky note annotation.
        /// </summary>
        [TypeConverter(typeof(Vintasoft.Imaging.TypeConverters.SimpleTypeConverter<TextAnnotationData>))]
        public TextAnnotationData ExpandedTextData
        {
            get
            {
                return Data.ExpandedTextData;
            }
        }

        /// <summary>
        /// Gets the data of the sticky note annotation.
        /// </summary>
        new StickyNoteAnnotationData Data
        {
            get
            {
                return (StickyNoteAnnotationData)base.Data;
            }
        }

        /// <summary>
        /// Returns a copy of this annotation data object.
        /// </summary>
        /// <returns>Clone of annotation data object.</returns>
        public override object Clone()
        {
            return new WpfStickyNoteAnnotationView((StickyNoteAnnotationData)Data.Clone());
        }

        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            // The base handler runs first; the toggle happens only when the view has a parent
            // image viewer.
            base.OnMouseLeftButtonDown(e);

            WpfImageViewer imageViewer = GetParentImageViewer();
            if (imageViewer != null)
                // collapse/decollapse annotation
                IsCollapsed = !IsCollapsed;
        }

        #region TransitionObject Members

        /// <summary>
        /// Sets the interaction controller properties by data.
        /// </summary>
        /// <param name="controller">Interaction controller.</param>
        protected internal override void SetInteractionControllerProperties(IWpfInteractionController controller)
        {
            // Only a rectangular object transformer is configured; any other controller passes
            // through unchanged.
            WpfRectangularObjectTransformer transformer = controller as WpfRectangularObjectTransformer;
            if (transformer != null)
            {
                transformer.CanMove = Data.CanMove;
                transformer.CanResize = Data.CanResize;
                transformer.CanRotate = Data.CanRotate;
                // Non-linear behaviour and post correction are switched off, while the move,
                // resize, rotate and mirror flags are copied from the data and view.
                transformer.HasInteractiveObjectNonLinearBehaviour = false;
                transformer.PerformPostCorrection = false;
                transformer.CanMirror = this.CanMirror;
            }
        }

        #endregion

        #region Protected

        /// <summary>
        /// Related data property has been changed.
        /// </summary>
        /// <param name="e">Event args.</param>
        protected override void OnDataPropertyChanged(ObjectPropertyChangedEventArgs e)
        {
            // Property names are compared against resource strings; a replaced collapsed data
            // object means the old collapsed view is disposed and a new one is built from the new
            // data.
            if (e.PropertyName == ResourceStrings.GetCollapsedDataPropertyName())
            {
                this.views.Clear();
                this.collapsedView.Dispose();
                this.collapsedView = WpfAnnotationViewFactory.CreateView(this.Data.CollapsedData);
                UpdateViews();
            }
            else if (e.PropertyName == ResourceStrings.GetExpandedDataPropertyName())
            {
                // Same rebuild as above, for the expanded view.
                this.views.Clear();
                this.expandedView.Dispose();
                this.expandedView = WpfAnnotationViewFactory.CreateView(this.Data.ExpandedData);
                UpdateViews();
            }
            else if (e.PropertyName == ResourceStrings.GetIsCollapsedPropertyName())
                UpdateViews();

            // The base handler runs after the child views have been rebuilt or swapped.
            base.OnDataPropertyChanged(e);
        }

        #endregion

        #region Private

        /// <summary>
        /// Event occurs when interaction operation is done.
        /// </summary>
        /// <param name="sender">Object which initiate the operation.</param>
        /// <param name="eventArgs">Event arguments.</param>
        void OnWpfInteractionTransition(object sender, WpfInteractionEventArgs eventArgs)
        {
            // Other actions are ignored; only the end of the build syncs sizes.
            if (eventArgs.Action == InteractionAreaAction.End)
            {
                if (IsCollapsed)
                {
                    // When built collapsed, the expanded view gets twice the collapsed size, for
                    // example 40x30 becomes 80x60.
                    Size collapsedSize = collapsedView.Size;
                    Size newSize = new Size(collapsedSize.Width * 2, collapsedView.Size.Height * 2);
                    SetSize(expandedView, newSize);
                }
                else
                {
                    // When built expanded, the collapsed view gets half the expanded size, for
                    // example 80x60 becomes 40x30.
                    Size expandedSize = expandedView.Size;
                    Size newSize = new Size(expandedSize.Width / 2, expandedView.Size.Height / 2);
                    SetSize(collapsedView, newSize);
                }
                Builder.Interaction -= OnWpfInteractionTransition;
            }
        }

        /// <summary>
        /// Moves the location by half the size difference before resizing. For example, 40x30 at
        /// (100,100) resized to 80x60 moves to (120,115); shrinking gives a negative shift.
        /// </summary>
        void SetSize(WpfAnnotationView annotation, Size newSize)
        {
            Size oldSize = annotation.Size;
            Point oldLocation = annotation.Location;
            Point newLocation = new Point(oldLocation.X + (newSize.Width - oldSize.Width) / 2, oldLocation.Y + (newSize.Height - oldSize.Height) / 2);
            annotation.Location = newLocation;
            annotation.Size = newSize;
        }

        /// <summary>
        /// Clears and refills the shared list with exactly one view and sets the composite's
        /// interaction controller to that view's transformer, so the shown view and its controller
        /// stay matched.
        /// </summary>
        private void UpdateViews()
        {
            this.views.Clear();
            if (IsCollapsed)
            {
                views.Add(collapsedView);
                InteractionController = collapsedView.Transformer;
            }
            else
            {
                views.Add(expandedView);
                InteractionController = expandedView.Transformer;
            }
        }

        /// <summary>
        /// Same list instance as the composite's child list; holds at most the one view added by
        /// the constructor or UpdateViews.
        /// </summary>
        private List<WpfAnnotationView> views;
        /// <summary>
        /// Replaced and disposed when the collapsed data changes.
        /// </summary>
        private WpfAnnotationView collapsedView;
        private WpfAnnotationView expandedView;

        #endregion
    }
}
