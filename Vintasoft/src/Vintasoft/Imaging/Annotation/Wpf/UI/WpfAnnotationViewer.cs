using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;

using AnnotationRendering;
using Vintasoft.Imaging.Annotation.UI;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools;
using Vintasoft.Imaging.Codecs.ImageFiles;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Provides an interface to view annotations of a document.
    /// </summary>
    [LicenseProvider(typeof(VintasoftLicenseProvider))]
    public class WpfAnnotationViewer : WpfImageViewer
    {

        #region Fields

        /// <summary>
        /// List of selected annotation views.
        /// </summary>
        List<WpfAnnotationView> selectedAnnotationViews;
        /// <summary>
        /// Text block that displays additional information about annotation viewer.
        /// </summary>
        TextBlock annotationViewerInfoTextBlock;

        /// <summary>
        /// Tool that uses to select a group of annotation views.
        /// </summary>
        WpfRectangularSelectionTool annotationSelectionTool;
        /// <summary>
        /// Tool that uses to process annotations.
        /// </summary>
        WpfAnnotationVisualTool annotationTool;

        /// <summary>
        /// An annotation data controller that defines how to manipulate with annotation data for specific image viewer.
        /// </summary>
        AnnotationDataController annotationDataController;
        /// <summary>
        /// A controller that defines how to manipulate with annotation view for specific image viewer.
        /// </summary>
        WpfAnnotationViewController annotationViewController;

        /// <summary>
        /// An object for synchronizing property "AnnotationController".
        /// </summary>
        private object lockerAnnotationController = new object();

        /// <summary>
        /// Saved index.
        /// </summary>
        int zIndexIterator = 0;

        #endregion

        #region Events

        /// <summary>
        /// Occurs when the AnnotationDataController property is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the AnnotationDataController property is changed.")]
        public event PropertyChangedEventHandler<AnnotationDataController> AnnotationDataControllerChanged;

        /// <summary>
        /// Occurs when the AnnotationViewCollection property is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the AnnotationViewCollection property is changed.")]
        public event EventHandler<WpfAnnotationViewCollectionChangedEventArgs> AnnotationViewCollectionChanged;

        /// <summary>
        /// Occurs when focused annotation is changing.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when focused annotation is changing.")]
        public event EventHandler<WpfAnnotationViewChangingEventArgs> FocusedAnnotationViewChanging;

        /// <summary>
        /// Occurs when focused annotation is changed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when focused annotation is changed.")]
        public event EventHandler<WpfAnnotationViewChangedEventArgs> FocusedAnnotationViewChanged;

        /// <summary>
        /// Occurs when the annotation interaction mode is changing
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation interaction mode is changing")]
        public event EventHandler<AnnotationInteractionModeChangingEventArgs> AnnotationInteractionModeChanging;

        /// <summary>
        /// Occurs when the annotation interaction mode is changed
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation interaction mode is changed")]
        public event EventHandler<AnnotationInteractionModeChangedEventArgs> AnnotationInteractionModeChanged;

        /// <summary>
        /// Occurs when building of annotation is started.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when building of annotation is started.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationBuildingStarted;

        /// <summary>
        /// Occurs when building of annotation is canceled.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when building of annotation is canceled.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationBuildingCanceled;

        /// <summary>
        /// Occurs when building of annotation is finished.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when building of annotation is finished.")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationBuildingFinished;

        /// <summary>
        /// Occurs when the annotation transforming is started
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation transforming is started")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationTransformingStarted;

        /// <summary>
        /// Occurs when the annotation transforming is finished
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Occurs when the annotation transforming is finished")]
        public event EventHandler<WpfAnnotationViewEventArgs> AnnotationTransformingFinished;

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewer"/> class.
        /// </summary>
        public WpfAnnotationViewer()
            : base()
        {
            this.annotationSelectionTool = new WpfRectangularSelectionTool();
            this.annotationSelectionTool.TransformController = null;
            this.annotationSelectionTool.AddHandler(MouseUpEvent, new MouseButtonEventHandler(annotationSelectionTool_MouseUp), true);
                        this.annotationSelectionTool.AddHandler(MouseDownEvent, new MouseButtonEventHandler(annotationSelectionTool_MouseDown), true);
            this.annotationSelectionTool.RectangleChanged += new PropertyChangedEventHandler<Rect>(annotationSelectionTool_RectangleChanged);

            this.annotationSelectionTool.Cursor = AnnotationVisualTool.Cursor;

                        VisualTool = new WpfCompositeVisualTool(AnnotationVisualTool, AnnotationSelectionTool);

            if (LicenseManager.CurrentContext.UsageMode != LicenseUsageMode.Designtime)
            {
                                // add extra checking of the license
                License license = null;
                LicenseManager.IsValid(GetType(), this, out license);
                if (license != null)
                {
                    license.Dispose();
                    license = null;
                }
            }

            // create new TextBlock
            this.annotationViewerInfoTextBlock = new TextBlock();
            this.annotationViewerInfoTextBlock.Text = ResourceStrings.GetTextResource04();
            this.annotationViewerInfoTextBlock.Background = Brushes.White;
            this.annotationViewerInfoTextBlock.Foreground = Brushes.Black;
            this.annotationViewerInfoTextBlock.FontFamily = new FontFamily(ResourceStrings.GetTextResource05());
            this.annotationViewerInfoTextBlock.FontSize = 13;
            this.annotationViewerInfoTextBlock.FontWeight = FontWeights.Bold;
            this.annotationViewerInfoTextBlock.Padding = new Thickness(1);
            // get rendering element
            Canvas canvas = (Canvas)Content;
            // add text block to rendering element
            canvas.Children.Add(this.annotationViewerInfoTextBlock);
                    }

        #endregion

        #region Properties

        /// <summary>
        /// Gets the tool that selects a group of annotations. Read-only.
        /// </summary>
        [Browsable(false)]
        [ReadOnly(true)]
        public WpfRectangularSelectionTool AnnotationSelectionTool
        {
            get
            {
                return this.annotationSelectionTool;
            }
        }
        /// <summary>
        /// Gets/Sets if multiple selection of annotations is enabled of the annotation viewer.
        /// </summary>
        [Description("Indicates whether the annotation viewer allows multiple selection of annotations.")]
        [DefaultValue(true)]
        [Category("VintaSoft, Annotation")]
        public bool AnnotationMultiSelect
        {
            get
            {
                return AnnotationVisualTool.MultiSelect;
            }
            set
            {
                AnnotationVisualTool.MultiSelect = value;
                ((WpfVisualTool)AnnotationSelectionTool).Enabled = value;
            }
        }

        /// <summary>
        /// Gets a collection of the selected annotation views.
        /// </summary>
        [Browsable(false)]
        [ReadOnly(true)]
        public SelectedWpfAnnotationViewCollection SelectedAnnotations
        {
            get
            {
                return AnnotationVisualTool.SelectedAnnotations;
            }
        }
        /// <summary>
        /// Gets/Sets the interaction mode of annotations.
        /// </summary>
        [Description("Gets or sets the interaction mode of annotations.")]
        [DefaultValue(AnnotationInteractionMode.Normal)]
        [Category("VintaSoft, Annotation")]
        public AnnotationInteractionMode AnnotationInteractionMode
        {
            get
            {
                return AnnotationVisualTool.AnnotationInteractionMode;
            }
            set
            {
                AnnotationVisualTool.AnnotationInteractionMode = value;
            }
        }
        /// <summary>
        /// Gets a value indicating whether focused annotation is building.
        /// </summary>
        [ReadOnly(true)]
        [Browsable(false)]
        public bool IsAnnotationBuilding
        {
            get
            {
                                if (AnnotationInteractionMode != AnnotationInteractionMode.Normal)
                    return false;
                if (FocusedAnnotationView == null)
                    return false;
                                return (FocusedAnnotationView.InteractionController == FocusedAnnotationView.Builder);
            }
        }

        /// <summary>
        /// Gets/Sets a value indicating whether the annotation can be build only in specified region.
        /// </summary>
        [DefaultValue(false)]
        [Description("Determines whether the annotation can be build only in specified region.")]
        [Category("VintaSoft, Annotation")]
        public bool IsAnnotationBoundingRectEnabled
        {
            get
            {
                return AnnotationVisualTool.IsAnnotationBoundingRectEnabled;
            }
            set
            {
                AnnotationVisualTool.IsAnnotationBoundingRectEnabled = value;
            }
        }
        /// <summary>
        /// Gets/Sets rectangle that restricts the area of image where annotation can be build/transformed.
        /// </summary>
        [Category("VintaSoft, Annotation")]
        [Description("Rectangle that restricts the area of image where annotation can be build/transformed.")]
        public Rect AnnotationBoundingRect
        {
            get
            {
                return AnnotationVisualTool.AnnotationBoundingRect;
            }
            set
            {
                AnnotationVisualTool.AnnotationBoundingRect = value;
            }
        }
        /// <summary>
        /// Gets the rotation assistant, which displays the angle of annotation rotation concerning horizontal axis of image. Read-only.
        /// </summary>
        [Browsable(false)]
        [ReadOnly(true)]
        public WpfRotationAssistantArea RotationAssistant
        {
            get
            {
                return AnnotationVisualTool.RotationAssistant;
            }
        }
        /// <summary>
        /// Gets/Sets the focused annotation data object.
        /// </summary>
        [DefaultValue(null)]
        [Browsable(false)]
        public AnnotationData FocusedAnnotationData
        {
            get
            {
                WpfAnnotationView annotationView = FocusedAnnotationView;
                if (annotationView == null)
                    return null;
                return annotationView.Data;
            }
            set
            {
                AnnotationVisualTool.SetFocusedAnnotationView(value);
            }
        }
        /// <summary>
        /// Gets/Sets the focused annotation view object.
        /// </summary>
        [Browsable(false)]
        [DefaultValue(null)]
        public WpfAnnotationView FocusedAnnotationView
        {
            get
            {
                return AnnotationVisualTool.FocusedAnnotationView;
            }
            set
            {
                AnnotationVisualTool.FocusedAnnotationView = value;
            }
        }
        /// <summary>
        /// Gets the annotation visual tool. Read-only.
        /// </summary>
        [Browsable(false)]
        [ReadOnly(true)]
        public WpfAnnotationVisualTool AnnotationVisualTool
        {
            get
            {
                if (annotationTool == null)
                {
                    annotationTool = new WpfAnnotationVisualTool();
                    AddEvents(annotationTool);
                    annotationTool.AnnotationViewCollection = AnnotationViewCollection;
                }
                return annotationTool;
            }
        }
        /// <summary>
        /// Gets the annotation view collection associated with focused image.
        /// </summary>
        [DefaultValue(null)]
        [Browsable(false)]
        public WpfAnnotationViewCollection AnnotationViewCollection
        {
            get
            {
                AnnotationDataCollection dataCollection = AnnotationDataCollection;
                if (dataCollection == null)
                    return null;

                return AnnotationViewController.GetAnnotationsView(dataCollection);
            }
        }
        /// <summary>
        /// Gets the annotation data collection associated with focused image.
        /// </summary>
        [DefaultValue(null)]
        [Browsable(false)]
        public AnnotationDataCollection AnnotationDataCollection
        {
            get
            {
                int focusedIndex = FocusedIndex;
                if (focusedIndex == -1)
                    return null;

                try
                {
                    return AnnotationDataController[focusedIndex];
                }
                catch (ImageFileException)
                {
                                    }

                return null;
            }
        }
        /// <summary>
        /// Gets an annotation data controller that defines how to manipulate with annotation data for specific image viewer. Read-only.
        /// </summary>
        [Browsable(false)]
        public AnnotationDataController AnnotationDataController
        {
            get
            {
                if (annotationDataController == null)
                    InitializeAnnotationDataController();

                return annotationDataController;
            }
        }
        /// <summary>
        /// Gets a controller that defines how to manipulate with annotation view for specific image viewer. Read-only.
        /// </summary>
        [Browsable(false)]
        public WpfAnnotationViewController AnnotationViewController
        {
            get
            {
                lock (this.lockerAnnotationController)
                {
                    // if there are no annotations data controller
                    if (AnnotationDataController == null)
                    {
                                                DestroyAnnotationViewController();
                    }
                    else
                    {
                        if (annotationViewController == null)
                        {
                                                        InitializeAnnotationViewController();
                        }

                        // if annotation data controller of the annotation viewer has been changed
                        else if (annotationViewController.DataController != AnnotationDataController)
                        {
                                                        DestroyAnnotationViewController();
                            InitializeAnnotationViewController();
                        }
                    }

                    return annotationViewController;
                }
            }
        }
        #endregion

        #region Methods

        #region Controller

        /// <summary>
        /// Returns the saved index.
        /// </summary>
        internal int GetSavedIndex()
        {
            return zIndexIterator;
        }

        /// <summary>
        /// Sets the saved index.
        /// </summary>
        internal void SetSavedIndex(int value)
        {
            zIndexIterator = value;
        }
                #endregion

        #region PUBLIC

        /// <summary>
        /// Returns the annotation which visual representation covers specified rectangle.
        /// </summary>
        /// <param name="rectangle">
        /// Area of screen in coordinate system of viewer.
        /// </param>
        /// <returns>
        /// An array of views of annotations.
        /// </returns>
        public WpfAnnotationView[] FindAnnotations(Rect rectangle)
        {
            List<WpfAnnotationView> annotationViews = new List<WpfAnnotationView>();

            foreach (WpfAnnotationView annotationView in AnnotationViewCollection)
            {
                if (annotationView.GetAuthorBoundingBox().IntersectsWith(rectangle))
                {
                    annotationViews.Add(annotationView);
                }
            }

            return annotationViews.ToArray();
        }

        /// <summary>
        /// Creates view for annotation data and starts building the annotation view.
        /// </summary>
        /// <param name="annotationData">
        /// Annotation data for which need to create the view.
        /// </param>
        /// <exception cref="InvalidOperationException"> 
        /// AnnotationInteractionMode is set to AnnotationInteractionMode.View. 
        /// </exception>
        /// <returns>
        /// Annotation view that was created and added to viewer.
        /// </returns>
        public WpfAnnotationView AddAndBuildAnnotation(AnnotationData annotationData)
        {
            if (AnnotationInteractionMode == AnnotationInteractionMode.View)
                throw new InvalidOperationException(ResourceStrings.GetTextResource03());

                        return AnnotationVisualTool.AddAndBuildAnnotation(annotationData);
        }

        /// <summary>
        /// Adds annotation view to focused annotation view collection and starts building the annotation view.
        /// </summary>
        /// <param name="annotationView">
        /// Annotation view that need to add and build.
        /// </param>
        /// <exception cref="InvalidOperationException"> 
        /// AnnotationInteractionMode is set to AnnotationInteractionMode.View.
        /// </exception>
        public void AddAndBuildAnnotation(WpfAnnotationView annotationView)
        {
            if (AnnotationInteractionMode == AnnotationInteractionMode.View)
                throw new InvalidOperationException(ResourceStrings.GetTextResource03());

                        AnnotationVisualTool.AddAndBuildAnnotation(annotationView);
        }

        /// <summary>
        /// If focused annotation is building - finish annotation building. 
        /// </summary>
        public void FinishAnnotationBuilding()
        {
            if (!IsAnnotationBuilding)
                return;

            AnnotationVisualTool.FinishAnnotationBuilding();
        }

        /// <summary>
        /// If focused annotation is building - cancel annotation building. 
        /// </summary>
        public void CancelAnnotationBuilding()
        {
            if (!IsAnnotationBuilding)
                return;

            AnnotationVisualTool.CancelAnnotationBuilding();
        }

        /// <summary>
        /// Brings the focused annotation to front.
        /// </summary>
        public void BringSelectedAnnotationToFront()
        {
            if (FocusedAnnotationView != null)
                AnnotationDataCollection.BringToFront(FocusedAnnotationView.Data);
        }
        /// <summary>
        /// Brings the focused annotation to back.
        /// </summary>
        public void BringSelectedAnnotationToBack()
        {
            if (FocusedAnnotationView != null)
                AnnotationDataCollection.BringToBack(FocusedAnnotationView.Data);
        }
        #endregion

        #region PROTECTED

        protected override void OnRenderSizeChanged(SizeChangedInfo sizeInfo)
        {
            
            base.OnRenderSizeChanged(sizeInfo);
            
            
            
            

            // place a message in the center of rendering element
            Canvas.SetLeft(this.annotationViewerInfoTextBlock, (ActualWidth - this.annotationViewerInfoTextBlock.ActualWidth) / 2);
            
                        Canvas.SetTop(this.annotationViewerInfoTextBlock, 5);
            
            
        }

        protected override void OnMasterViewerChanged(WpfMasterViewerChangedEventArgs e)
        {
            InitializeAnnotationDataController();

            FocusedIndex = (e.MasterViewer != null) ? e.MasterViewer.FocusedIndex : -1;

            base.OnMasterViewerChanged(e);
        }

        protected override void OnFocusedIndexChanged(PropertyChangedEventArgs<int> e)
        {
            base.OnFocusedIndexChanged(e);

            if (AnnotationVisualTool != null)
                UpdateAnnotationCollection();
        }

        protected virtual void OnAnnotationDataControllerChanged(PropertyChangedEventArgs<AnnotationDataController> e)
        {
            if (AnnotationDataControllerChanged != null)
                AnnotationDataControllerChanged(this, e);
        }

        protected virtual void OnAnnotationBuildingStarted(WpfAnnotationViewEventArgs e)
        {
            if (AnnotationBuildingStarted != null)
                AnnotationBuildingStarted(this, e);
        }

        protected virtual void OnAnnotationBuildingCanceled(WpfAnnotationViewEventArgs e)
        {
            if (AnnotationBuildingCanceled != null)
                AnnotationBuildingCanceled(this, e);
        }

        protected virtual void OnAnnotationBuildingFinished(WpfAnnotationViewEventArgs e)
        {
            if (AnnotationBuildingFinished != null)
                AnnotationBuildingFinished(this, e);
        }

        protected virtual void OnAnnotationTransformingStarted(WpfAnnotationViewEventArgs e)
        {
            if (AnnotationTransformingStarted != null)
                AnnotationTransformingStarted(this, e);
        }

        protected virtual void OnAnnotationTransformingFinished(WpfAnnotationViewEventArgs e)
        {
            if (AnnotationTransformingFinished != null)
                AnnotationTransformingFinished(this, e);
        }

        protected virtual void OnAnnotationInteractionModeChanging(AnnotationInteractionModeChangingEventArgs e)
        {
            if (AnnotationInteractionModeChanging != null)
                AnnotationInteractionModeChanging(this, e);
        }

        protected virtual void OnAnnotationInteractionModeChanged(AnnotationInteractionModeChangedEventArgs e)
        {
            // if annotation view mode is "Normal"
            AnnotationSelectionTool.Enabled = e.NewValue == AnnotationInteractionMode.Normal;

            if (AnnotationInteractionModeChanged != null)
                AnnotationInteractionModeChanged(this, e);
        }

        protected virtual void OnFocusedAnnotationViewChanging(WpfAnnotationViewChangingEventArgs e)
        {
            if (FocusedAnnotationViewChanging != null)
                FocusedAnnotationViewChanging(this, e);
        }

        protected virtual void OnFocusedAnnotationViewChanged(WpfAnnotationViewChangedEventArgs e)
        {
            if (FocusedAnnotationViewChanged != null)
                FocusedAnnotationViewChanged(this, e);
        }

        protected virtual void OnAnnotationViewCollectionChanged(WpfAnnotationViewCollectionChangedEventArgs e)
        {
            if (AnnotationViewCollectionChanged != null)
                AnnotationViewCollectionChanged(this, e);
        }

        #endregion

        #region Event handlers

        void annotationSelectionTool_MouseDown(object sender, MouseButtonEventArgs e)
        {
            if (AnnotationInteractionMode != AnnotationInteractionMode.Normal)
                e.Handled = true;
        }

        void annotationSelectionTool_MouseUp(object sender, MouseButtonEventArgs e)
        {
                                    if (e.ChangedButton == AnnotationSelectionTool.ActionButton)
                {
                    if (this.annotationSelectionTool.Rectangle.IsEmpty)
                        return;
                    this.annotationSelectionTool.Rectangle = Rect.Empty;
                    selectedAnnotationViews = null;
                    ActivateAnnotationSelectionTool(false);
                }
                    }

        void annotationSelectionTool_RectangleChanged(object sender, PropertyChangedEventArgs<Rect> e)
        {
            // if selection rectangle is not empty
            if (e.NewValue.Width > 0 || e.NewValue.Height > 0)
            {
                // if selection is beginning now
                if (selectedAnnotationViews == null)
                {
                    // get already selected annotations
                    selectedAnnotationViews = new List<WpfAnnotationView>(AnnotationVisualTool.SelectedAnnotations.ToArray());
                    ActivateAnnotationSelectionTool(true);
                }

                // get the coordinates of rectangle in coordinate system of image
                Rect rectangleOfImage = AngleCalculator.GetImageBounds(e.NewValue, Image.Resolution);

                // find annotations which are inside rectangle
                WpfAnnotationView[] annotationViews = FindAnnotations(rectangleOfImage);
                
                // list of new annotations, that can be selected
                List<WpfAnnotationView> newDataToSelect = new List<WpfAnnotationView>();
                switch (System.Windows.Input.Keyboard.Modifiers)
                {
                                        case ModifierKeys.Shift:

                        // union annotations which are already selected with annotations which are inside new selection rectangle
                        newDataToSelect.AddRange(annotationViews);
                        for (int i = 0; i < selectedAnnotationViews.Count; i++)
                        {
                            if (!newDataToSelect.Contains(selectedAnnotationViews[i]))
                                newDataToSelect.Add(selectedAnnotationViews[i]);
                        }
                        
                        
                        break;

                                        case ModifierKeys.Control:

                        // include new annotations in group, exclude already selected annotations from group                                                // find already selected annotations, that do not belong to new group
                        for (int i = 0; i < selectedAnnotationViews.Count; i++)
                        {
                            if (Array.IndexOf<WpfAnnotationView>(annotationViews, selectedAnnotationViews[i]) < 0)
                                newDataToSelect.Add(selectedAnnotationViews[i]);
                        }
                        // find annotations, that do not belong to selected group
                        for (int i = 0; i < annotationViews.Length; i++)
                        {
                            if (!selectedAnnotationViews.Contains(annotationViews[i]))
                                newDataToSelect.Add(annotationViews[i]);
                        }
                        break;

                                        case ModifierKeys.None:
                    default:

                        // replace already selected group of annotations with new group
                        newDataToSelect.AddRange(annotationViews);
                        break;
                }

                AnnotationVisualTool.SelectedAnnotations.ClearAndAddRange(newDataToSelect.ToArray());
            }
                        else
            {
                if (selectedAnnotationViews == null)
                {
                                        if (Keyboard.Modifiers == ModifierKeys.None)
                    {
                        AnnotationVisualTool.SelectedAnnotations.Clear();
                    }
                }
                else
                {
                    selectedAnnotationViews = null;
                    ActivateAnnotationSelectionTool(false);
                }
            }
        }

        void AnnotationVisualTool_AnnotationViewCollectionChanged(object sender, WpfAnnotationViewCollectionChangedEventArgs e)
        {
            OnAnnotationViewCollectionChanged(e);
        }

        void annotationTool_CreationStarted(object sender, WpfAnnotationViewEventArgs e)
        {
            OnAnnotationBuildingStarted(e);
        }

        void annotationTool_CreationCanceled(object sender, WpfAnnotationViewEventArgs e)
        {
            OnAnnotationBuildingCanceled(e);
        }

        void annotationTool_CreationFinished(object sender, WpfAnnotationViewEventArgs e)
        {
            OnAnnotationBuildingFinished(e);
        }

        void AnnotationVisualTool_InteractionModeChanging(object sender, AnnotationInteractionModeChangingEventArgs e)
        {
            OnAnnotationInteractionModeChanging(e);
        }

        void AnnotationVisualTool_InteractionModeChanged(object sender, AnnotationInteractionModeChangedEventArgs e)
        {
            OnAnnotationInteractionModeChanged(e);
        }

        void AnnotationVisualTool_FocusedAnnotationViewChanging(object sender, WpfAnnotationViewChangingEventArgs e)
        {
            OnFocusedAnnotationViewChanging(e);
        }

        void AnnotationVisualTool_FocusedAnnotationViewChanged(object sender, WpfAnnotationViewChangedEventArgs e)
        {
            OnFocusedAnnotationViewChanged(e);
        }

        void annotationTool_TransformingStarted(object sender, WpfAnnotationViewEventArgs e)
        {
            OnAnnotationTransformingStarted(e);
        }

        void annotationTool_TransformingFinished(object sender, WpfAnnotationViewEventArgs e)
        {
            OnAnnotationTransformingFinished(e);
        }
        #endregion

        #region Utility

        /// <summary>
        /// Activates or deactivates the annotation selection tool in the composite visual tool.
        /// </summary>
        private void ActivateAnnotationSelectionTool(bool activate)
        {
            WpfCompositeVisualTool compositeTool = VisualTool as WpfCompositeVisualTool;
            if (compositeTool != null && compositeTool.Contains(AnnotationSelectionTool))
            {
                if (activate)
                    compositeTool.ActiveTool = AnnotationSelectionTool;
                else
                    compositeTool.ActiveTool = null;
            }
        }

        /// <summary>
        /// Subscribes to the events of the annotation visual tool.
        /// </summary>
        private void AddEvents(WpfAnnotationVisualTool visualTool)
        {
            visualTool.AnnotationViewCollectionChanged += new EventHandler<WpfAnnotationViewCollectionChangedEventArgs>(AnnotationVisualTool_AnnotationViewCollectionChanged);
            visualTool.FocusedAnnotationViewChanging += new EventHandler<WpfAnnotationViewChangingEventArgs>(AnnotationVisualTool_FocusedAnnotationViewChanging);
            visualTool.FocusedAnnotationViewChanged += new EventHandler<WpfAnnotationViewChangedEventArgs>(AnnotationVisualTool_FocusedAnnotationViewChanged);
            visualTool.AnnotationInteractionModeChanging += new EventHandler<AnnotationInteractionModeChangingEventArgs>(AnnotationVisualTool_InteractionModeChanging);
            visualTool.AnnotationInteractionModeChanged += new EventHandler<AnnotationInteractionModeChangedEventArgs>(AnnotationVisualTool_InteractionModeChanged);
            visualTool.AnnotationBuildingStarted += new EventHandler<WpfAnnotationViewEventArgs>(annotationTool_CreationStarted);
            visualTool.AnnotationBuildingCanceled += new EventHandler<WpfAnnotationViewEventArgs>(annotationTool_CreationCanceled);
            visualTool.AnnotationBuildingFinished += new EventHandler<WpfAnnotationViewEventArgs>(annotationTool_CreationFinished);
            visualTool.AnnotationTransformingStarted += new EventHandler<WpfAnnotationViewEventArgs>(annotationTool_TransformingStarted);
            visualTool.AnnotationTransformingFinished += new EventHandler<WpfAnnotationViewEventArgs>(annotationTool_TransformingFinished);
        }

        /// <summary>
        /// Initializes the annotation data controller.
        /// </summary>
        private void InitializeAnnotationDataController()
        {
            AnnotationDataController oldValue = annotationDataController;

                        // if image collection has been updated
            if (MasterViewer != null)
            {
                WpfAnnotationViewer annotationViewer = MasterViewer as WpfAnnotationViewer;
                if (annotationViewer != null)
                    annotationDataController = annotationViewer.AnnotationDataController;
                else
                {
                    WpfAnnotatedThumbnailViewer annotatedThumbnailViewer = MasterViewer as WpfAnnotatedThumbnailViewer;
                    if (annotatedThumbnailViewer != null)
                        annotationDataController = annotatedThumbnailViewer.AnnotationDataController;
                    else
                        annotationDataController = null;
                }
            }
            else
                annotationDataController = null;

            if (annotationDataController == null)
                CreateAnnotationDataController();

            // if annotation data controller has been changed
            if (oldValue != annotationDataController)
                OnAnnotationDataControllerChanged(new PropertyChangedEventArgs<AnnotationDataController>(oldValue, annotationDataController));
        }

        /// <summary>
        /// Updates the annotation collection.
        /// </summary>
        private void UpdateAnnotationCollection()
        {
            // if update is required NOT in UI thread
            if (InvokeRequired)
            {
                Dispatcher.Invoke(new ThreadStart(UpdateAnnotationCollection));
                return;
            }

            // update annotations
            AnnotationVisualTool.AnnotationViewCollection = AnnotationViewCollection;
        }

        /// <summary>
        /// Creates the AnnotationDataController.
        /// </summary>
        private void CreateAnnotationDataController()
        {
            annotationDataController = new AnnotationDataController(Images);

            InitializeAnnotationViewController();
        }

        /// <summary>
        /// Initializes the AnnotationViewController.
        /// </summary>
        private void InitializeAnnotationViewController()
        {
            annotationViewController = new WpfAnnotationViewController(AnnotationDataController);
        }

        /// <summary>
        /// Destroys the AnnotationViewController.
        /// </summary>
        private void DestroyAnnotationViewController()
        {
            if (annotationViewController != null)
            {
                annotationViewController.Dispose();
                annotationViewController = null;
            }
        }
        #endregion

        #endregion

    }
}
