using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.ComponentModel;

using Vintasoft.Imaging.Annotation.UI;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Utils;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// The base view for all annotations.
    /// </summary>
    public abstract class WpfAnnotationView : UIElement, IWpfInteractiveObject, IDisposable, ICloneable
    {
        #region Fields

        WpfDrawingSurface _drawingSurface;

        AnnotationData _data;

        IWpfInteractionController _builder;
        IWpfInteractionController _transformer;
        IWpfInteractionController _interactionController;

        ContextMenu _contextMenu;


        bool _disposed;

        bool _isSelected;

        Pen _selectionPen;

        Brush _selectionBrush;

        int _drawingOrder;

        /// <summary>
        /// Occurs when the annotation is rendering.
        /// </summary>
        EventHandler<RenderWpfAnnotationViewEventArgs> _rendering;

        /// <summary>
        /// Occurs when the annotation is rendered.
        /// </summary>
        EventHandler<RenderWpfAnnotationViewEventArgs> _rendered;

        /// <summary>
        /// Occurs when the state of this annotation changed.
        /// </summary>
        EventHandler _stateChanged;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationView"/> class.
        /// </summary>
        /// <param name="data">An annotation data.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="data"/> is null.
        /// </exception>
        protected WpfAnnotationView(AnnotationData data)
        {
            if (data == null)
                throw new ArgumentNullException(AnnotationResCS.ArgumentNull_Data);

            _data = data;
            _data.PropertyChanged += Data_PropertyChanged;

            if (ToolTip != "")
                ToolTipService.SetToolTip(this, ToolTip);
        }

        #endregion



        #region Destructor

        /// <summary>
        /// Releases unmanaged resources and performs other cleanup operations before the
        /// <see cref="WpfAnnotationView"/> is reclaimed by garbage collection.
        /// </summary>
        ~WpfAnnotationView()
        {
            Dispose(false);
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the annotation data.
        /// </summary>
        /// <value>Annotation data.</value>
        [Browsable(false)]
        public AnnotationData Data
        {
            get
            {
                return _data;
            }
        }

        /// <summary>
        /// Gets or sets the builder.
        /// </summary>
        /// <value>The builder of this annotation view.</value>
        [Browsable(false)]
        public virtual IWpfInteractionController Builder
        {
            get
            {
                return _builder;
            }
            set
            {
                if (_builder != null)
                {
                    if (InteractionController == _builder)
                        InteractionController = value;
                }
                _builder = value;
            }
        }

        /// <summary>
        /// Gets or sets the transformer.
        /// </summary>
        /// <value>The transformer of this annotation view.</value>
        [Browsable(false)]
        public virtual IWpfInteractionController Transformer
        {
            get
            {
                return _transformer;
            }
            set
            {
                if (_transformer != null)
                {
                    if (InteractionController == _transformer)
                        InteractionController = value;
                }
                _transformer = value;
            }
        }

        /// <summary>
        /// Gets or sets the interaction controller.
        /// </summary>
        /// <value>The interaction controller of this annotation view.</value>
        [Browsable(false)]
        public virtual IWpfInteractionController InteractionController
        {
            get
            {
                return _interactionController;
            }
            set
            {
                if (_interactionController != value)
                {
                    bool invalidate = _interactionController == Builder;
                    _interactionController = value;

                    SetInteractionControllerProperties(value);

                    if (IsSelected)
                    {
                        if (invalidate)
                            this.InvalidateVisual();
                    }

                    OnStateChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets the name of annotation.
        /// </summary>
        /// <value>The annotation name.</value>
        [Description("Annotation name.")]
        public string Name
        {
            get
            {
                return _data.Name;
            }
            set
            {
                _data.Name = value;
            }
        }

        /// <summary>
        /// Gets or sets the time of creation of annotation.
        /// </summary>
        /// <value>The creation time.</value>
        [Description("Creation time of annotation.")]
        public DateTime CreationTime
        {
            get
            {
                return _data.CreationTime;
            }
            set
            {
                _data.CreationTime = value;
            }
        }

        /// <summary>
        /// Gets or sets the last modification time of annotation.
        /// </summary>
        /// <value>The last modification time.</value>
        [Description("Last modification time of annotation.")]
        public DateTime ModifiedTime
        {
            get
            {
                return _data.ModifiedTime;
            }
            set
            {
                _data.ModifiedTime = value;
            }
        }

        /// <summary>
        /// Gets or sets the information about user, who created the annotation.
        /// </summary>
        /// <value>The information about user, who created the annotation.</value>
        [Description("Information about the user who created the annotation.")]
        public string CreatedBy
        {
            get
            {
                return _data.CreatedBy;
            }
            set
            {
                _data.CreatedBy = value;
            }
        }

        /// <summary>
        /// Gets or sets the information about user, who modified the annotation.
        /// </summary>
        /// <value>The information about user, who modified the annotation.</value>
        [Description("Information about the user who modified the annotation.")]
        public string ModifiedBy
        {
            get
            {
                return _data.ModifiedBy;
            }
            set
            {
                _data.ModifiedBy = value;
            }
        }

        /// <summary>
        /// Gets or sets the upper-left corner of annotation, in device-independent
        /// units (1/96th inch per unit), in the image space.
        /// </summary>
        /// <value>Upper-left corner of the annotation.</value>
        [TypeConverter(typeof(Vintasoft.Imaging.TypeConverters.PointFConverter))]
        [Description("Location of the annotation, in device-independent units (1/96th inch per unit), in the image space.")]
        public Point Location
        {
            get
            {
                return WpfObjectConverter.CreateWindowsPoint(_data.Location);
            }
            set
            {
                _data.Location = WpfObjectConverter.CreateDrawingPointF(value);
            }
        }

        /// <summary>
        /// Gets or sets the size of annotation, in device-independent
        /// units (1/96th inch per unit).
        /// </summary>
        /// <value>The size of the annotation.</value>
        [Description("Size of annotation in device-independent units (1/96th inch per unit).")]
        public virtual Size Size
        {
            get
            {
                return WpfObjectConverter.CreateWindowsSize(_data.Size);
            }
            set
            {
                _data.Size = WpfObjectConverter.CreateDrawingSizeF(value);
            }
        }

        /// <summary>
        /// Gets or sets the angle of annotation rotation.
        /// </summary>
        /// <value>The angle of annotation rotation.</value>
        [Description("Rotation angle of annotation.")]
        [DefaultValue(0f)]
        public virtual double Rotation
        {
            get
            {
                return _data.Rotation;
            }
            set
            {
                _data.Rotation = (float)value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether annotation's border is visible or hidden.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation's border is should be drawn; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the annotation's border is visible or hidden.")]
        [DefaultValue(false)]
        public bool Border
        {
            get
            {
                return _data.Border;
            }
            set
            {
                _data.Border = value;
            }
        }

        /// <summary>
        /// Gets or sets the style of the outline.
        /// </summary>
        /// <value>Style of the outline.</value>
        [Description("Style of the annotation's outline.")]
        public AnnotationPen Outline
        {
            get
            {
                return _data.Outline;
            }
            set
            {
                _data.Outline = value;
            }
        }

        /// <summary>
        /// Gets or sets the style of the background brush.
        /// </summary>
        /// <value>Background brush of the annotation.</value>
        [Description("Background brush of annotation.")]
        public AnnotationBrushBase FillBrush
        {
            get
            {
                return _data.FillBrush;
            }
            set
            {
                _data.FillBrush = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation is visible.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation is visible; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the annotation is visible or hidden.")]
        [DefaultValue(true)]
        public bool IsVisible
        {
            get
            {
                return _data.IsVisible;
            }
            set
            {
                _data.IsVisible = value;
            }
        }

        /// <summary>
        /// Gets or sets the tool tip associated with the annotation.
        /// </summary>
        /// <value>The tool tip associated with the annotation.</value>
        [Description("Tooltip associated with the annotation.")]
        public string ToolTip
        {
            get
            {
                return _data.ToolTip;
            }
            set
            {
                _data.ToolTip = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation is mirrored horizontally.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation is mirrored horizontally; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(false)]
        [Description("Indicates whether the annotation is mirrored horizontally.")]
        public bool HorizontalMirrored
        {
            get
            {
                return _data.HorizontalMirrored;
            }
            set
            {
                _data.HorizontalMirrored = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation is mirrored vertically.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation is mirrored vertically; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the annotation is mirrored vertically.")]
        [DefaultValue(false)]
        public bool VerticalMirrored
        {
            get
            {
                return _data.VerticalMirrored;
            }
            set
            {
                _data.VerticalMirrored = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation can be moved.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation can be moved; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the annotation can be moved.")]
        [DefaultValue(true)]
        public virtual bool CanMove
        {
            get
            {
                return _data.CanMove;
            }
            set
            {
                _data.CanMove = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation can be rotated.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation can be rotated; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(true)]
        [Description("Indicates whether the annotation can be rotated.")]
        public virtual bool CanRotate
        {
            get
            {
                return _data.CanRotate;
            }
            set
            {
                _data.CanRotate = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the size of annotation can be changed.
        /// </summary>
        /// <value>
        /// <b>True</b> if the size of the annotation can be changed; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the size of annotation can be changed.")]
        [DefaultValue(true)]
        public virtual bool CanResize
        {
            get
            {
                return _data.CanResize;
            }
            set
            {
                _data.CanResize = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation can be mirrored.
        /// </summary>
        /// <value>
        /// <b>True</b> if the annotation can be mirrored; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the annotation can be mirrored.")]
        [DefaultValue(true)]
        public virtual bool CanMirror
        {
            get
            {
                return _data.CanMirror;
            }
            set
            {
                _data.CanMirror = value;
            }
        }

        /// <summary>
        /// Gets or sets the context menu that is displayed when the user right clicks on the
        /// <see cref="WpfAnnotationView"/>.
        /// </summary>
        /// <value>A context menu that is displayed when the user right clicks on the <see cref="WpfAnnotationView"/>.</value>
        public ContextMenu ContextMenu
        {
            get
            {
                return _contextMenu;
            }
            set
            {
                _contextMenu = value;
                ContextMenuService.SetContextMenu(this, value);
            }
        }

        /// <summary>
        /// Gets a value indicating whether this <see cref="WpfAnnotationView"/> is ready for drawing.
        /// </summary>
        /// <value>
        /// <b>True</b> if this <see cref="WpfAnnotationView"/> ready for drawing; otherwise, <b>false</b>.
        /// </value>
        [Browsable(false)]
        [ReadOnly(true)]
        public virtual bool IsReadyForDrawing
        {
            get
            {
                Size size = Size;
                return size.Width > 0 && size.Height > 0;
            }
        }

        /// <summary>
        /// Gets a value indicating whether this <see cref="WpfAnnotationView"/> is disposed.
        /// </summary>
        /// <value>
        /// <b>True</b> if this <see cref="WpfAnnotationView"/> is disposed; otherwise, <b>false</b>.
        /// </value>
        [Browsable(false)]
        [ReadOnly(true)]
        public bool IsDisposed
        {
            get
            {
                return _disposed;
            }
        }

        /// <summary>
        /// Gets a value indicating whether this <see cref="WpfAnnotationView"/> is selected.
        /// </summary>
        /// <value>
        /// <b>True</b> if this <see cref="WpfAnnotationView"/> is selected; otherwise, <b>false</b>.
        /// </value>
        [Browsable(false)]
        public bool IsSelected
        {
            get
            {
                return _isSelected;
            }
        }

        /// <summary>
        /// Gets or sets the annotation selection pen.
        /// </summary>
        /// <value>The annotation selection pen.</value>
        [Browsable(false)]
        public Pen SelectionPen
        {
            get
            {
                return _selectionPen;
            }
            set
            {
                if (_selectionPen != value)
                {
                    this._selectionPen = value;
                    if (IsSelected)
                        this.InvalidateVisual();
                }
            }
        }

        /// <summary>
        /// Gets or sets the annotation selection brush.
        /// </summary>
        /// <value>The annotation selection brush.</value>
        [Browsable(false)]
        public Brush SelectionBrush
        {
            get
            {
                return _selectionBrush;
            }
            set
            {
                if (_selectionBrush != value)
                {
                    this._selectionBrush = value;
                    if (IsSelected)
                        this.InvalidateVisual();
                }
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Gets the drawing order of this annotation.
        /// </summary>
        internal int GetLayerIndex()
        {
            return _drawingOrder;
        }

        /// <summary>
        /// Sets the drawing order of this annotation.
        /// </summary>
        internal void SetLayerIndex(int layerIndex)
        {
            _drawingOrder = layerIndex;
        }

        internal void SetSelected(bool isSelected)
        {
            if (_isSelected != isSelected)
            {
                _isSelected = isSelected;
                InvalidateVisual();
            }
        }

        /// <summary>
        /// Returns the <see cref="String"/> that represents the current <see cref="Object"/>.
        /// </summary>
        /// <returns>
        /// A <see cref="String"/> that represents the current <see cref="Object"/>.
        /// </returns>
        public override string ToString()
        {
            if (GetType().Namespace == "Vintasoft.Imaging.Annotation.Wpf.UI")
                return GetType().Name;

            return base.ToString();
        }

        /// <summary>
        /// Renders the specified <see cref="DrawingContext"/>.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The drawing surface.</param>
        public void Render(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            if (!IsVisible)
                return;

            Geometry clip = drawingSurface.Clip;
            if (clip != null)
                drawingContext.PushClip(clip);

            OnRendering(new RenderWpfAnnotationViewEventArgs(drawingContext, drawingSurface));

            RenderInSurfaceSpace(drawingContext, drawingSurface);

            if (ShowSelection(drawingSurface))
                DrawSelection(drawingContext, drawingSurface);

            OnRendered(new RenderWpfAnnotationViewEventArgs(drawingContext, drawingSurface));

            if (clip != null)
                drawingContext.Pop();
        }

        /// <summary>
        /// Gets the bounding box of the selection.
        /// </summary>
        /// <returns>Bounding box of the selection, in device-independent
        /// units (1/96th inch per unit), in the image space.</returns>
        public virtual Rect GetSelectionBox()
        {
            return GetAuthorBoundingBox();
        }

        /// <summary>
        /// Returns matrix of the transform from the annotation record space
        /// to the specified drawing surface space.
        /// </summary>
        /// <param name="drawingSurface">The drawing surface which contains the annotation.</param>
        /// <returns>
        /// A <see cref="Matrix"/> that represents the transformation from the
        /// annotation record space to the specified drawing surface space.
        /// </returns>
        public Matrix GetTransformFromContentSpace(WpfDrawingSurface drawingSurface)
        {
            Matrix result = drawingSurface.Transform;
            result = TransformFromContentSpaceToImageSpace(result);
            return result;
        }

        /// <summary>
        /// Returns matrix of transform from the annotation record space to document space.
        /// </summary>
        /// <returns>
        /// The matrix for transform of the shape from the annotation record space to document space.
        /// </returns>
        public Matrix GetTransformFromContentToImageSpace()
        {
            Matrix drawingSurfaceCoordMatrix = new Matrix();
            drawingSurfaceCoordMatrix = TransformFromContentSpaceToImageSpace(drawingSurfaceCoordMatrix);
            return drawingSurfaceCoordMatrix;
        }

        /// <summary>
        /// Invalidates the annotation view.
        /// </summary>
        void IWpfInteractiveObject.Invalidate(WpfImageViewer viewer)
        {
            InvalidateVisual();
        }

        /// <summary>
        /// Releases all resources used by the <see cref="WpfAnnotationView"/>.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Gets the point transform of this <see cref="WpfAnnotationView" />.
        /// </summary>
        /// <param name="viewer">Image viewer with image.</param>
        /// <returns>
        /// The point transform of this <see cref="WpfAnnotationView" />.
        /// </returns>
        public virtual Matrix GetPointTransform(WpfImageViewer viewer)
        {
            Matrix result = viewer.ViewerState.GetTransformToViewer();
            Resolution imageResolution = Resolution.ScreenResolution;

            VintasoftImage image = viewer.Image;
            if (image != null)
                imageResolution = viewer.Image.Resolution;

            result.ScalePrepend(imageResolution.Horizontal / 96f, imageResolution.Vertical / 96f);
            return result;
        }

        /// <summary>
        /// Gets the axis-aligned bounding box around the annotation, in device-independent
        /// units (1/96th inch per unit), in the image space.
        /// </summary>
        /// <returns>
        /// Bounding box of the annotation, in device-independent
        /// units (1/96th inch per unit), in the image space.
        /// </returns>
        public Rect GetBoundingBox()
		{
            return WpfObjectConverter.CreateWindowsRect(Data.GetBoundingBox());
		}

        /// <summary>
        /// Gets the axis-aligned bounding box around the annotation with zero rotation,
        /// in device-independent units (1/96th inch per unit), in the image space.
        /// </summary>
        /// <returns>
        /// Bounding box of the annotation with zero rotation,
        /// in device-independent units (1/96th inch per unit), in the image space.
        /// </returns>
        public virtual Rect GetAuthorBoundingBox()
		{
			return GetAuthorBoundingBox(Location, Size, Rotation);
		}

        /// <summary>
        /// Gets the axis-aligned bounding box around the annotation with specified rotation,
        /// in device-independent units (1/96th inch per unit), in the image space.
        /// </summary>
        /// <param name="location">The location of the annotation.</param>
        /// <param name="size">The size of the annotation.</param>
        /// <param name="rotation">The rotation angle of the annotation.</param>
        /// <returns>
        /// Bounding box of the annotation with specified rotation,
        /// in device-independent units (1/96th inch per unit), in the image space.
        /// </returns>
        public virtual Rect GetAuthorBoundingBox(Point location, Size size, double rotation)
        {
            return WpfObjectConverter.CreateWindowsRect(
                Data.GetBoundingBox(WpfObjectConverter.CreateDrawingPointF(location), WpfObjectConverter.CreateDrawingSizeF(size), (float)rotation));
        }

        bool IWpfInteractiveObject.IsPointOnObject(Point p)
        {
            return IsPointOnFigure(p);
        }

        /// <summary>
        /// Determines whether the annotation contains the specified point.
        /// </summary>
        /// <param name="point">Point.</param>
        /// <returns><b>True</b> if the point is on this <see cref="WpfAnnotationView" />; otherwise, <b>false</b>.</returns>
        public abstract bool IsPointOnFigure(Point point);

        /// <summary>
        /// Creates a new <see cref="WpfAnnotationView"/> that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new <see cref="WpfAnnotationView"/> that is a copy of this instance.
        /// </returns>
        public abstract Object Clone();

        /// <summary>
        /// Draws the visual representation of the object.
        /// </summary>
        /// <param name="drawingContext">The drawing context of the control to contain the visual.</param>
        protected override void OnRender(DrawingContext drawingContext)
        {
            this.Render(drawingContext, GetDrawingSurface());
        }

        /// <summary>
        /// Returns matrix of transform from the annotation record space to image space.
        /// </summary>
        /// <param name="matrix">The matrix.</param>
        /// <returns>The transformation matrix from the drawing surface space to the annotation record space.</returns>
        protected virtual Matrix TransformFromContentSpaceToImageSpace(Matrix matrix)
        {
            Point location = WpfObjectConverter.CreateWindowsPoint(Data.GetLocationWithoutRotation());
            matrix.TranslatePrepend(location.X, location.Y);

            if (Rotation != 0)
            {
                Point center = WpfObjectConverter.CreateWindowsPoint(Data.GetCenterRelativeToLocation());
                matrix.TranslatePrepend(center.X, center.Y);
                matrix.RotatePrepend(Rotation);
                matrix.TranslatePrepend(-center.X, -center.Y);
            }

            return matrix;
        }

        /// <summary>
        /// Draws the visible representation of this <see cref="WpfAnnotationView"/>
        /// in the drawing surface space.
        /// </summary>
        /// <param name="drawingContext">The drawing context of the control that renders the annotation.</param>
        /// <param name="drawingSurface">The drawing surface which contains the annotation.</param>
        protected virtual void RenderInSurfaceSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            drawingContext.PushTransform(new MatrixTransform(GetTransformFromContentSpace(drawingSurface)));

            RenderInContentSpace(drawingContext, drawingSurface);

            drawingContext.Pop();
        }

        /// <summary>
        /// Draws the representation of annotation.
        /// </summary>
        /// <param name="drawingContext">The drawing context of the control that renders the annotation.</param>
        /// <param name="drawingSurface">The drawing surface which contains the annotation.</param>
        protected virtual void RenderInContentSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {

        }

        #region Selection

        /// <summary>
        /// Draws the annotation selection.
        /// </summary>
        /// <param name="drawingContext">The drawing context of the control that renders the annotation.</param>
        /// <param name="drawingSurface">The drawing surface which contains the annotation.</param>
        private void DrawSelection(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            Geometry selectionGeometry = GetSelectionAsGeometry();

            if (selectionGeometry.Transform == null)
            {
                selectionGeometry.Transform = new MatrixTransform(drawingSurface.Transform);
            }
            else
            {
                selectionGeometry.Transform =
                    new MatrixTransform(Matrix.Multiply(selectionGeometry.Transform.Value, drawingSurface.Transform));
            }
            drawingContext.DrawGeometry(SelectionBrush, SelectionPen, selectionGeometry);
        }

        /// <summary>
        /// Returns a value indicating whether selection should be visible.
        /// </summary>
        /// <param name="drawingSurface">The drawing surface which contains the annotation.</param>
        /// <returns><b>True</b> if selection of annotation should be visible; otherwise, <b>false</b>.</returns>
        private bool ShowSelection(WpfDrawingSurface drawingSurface)
        {
            if (!IsSelected)
                return false;

            if ((InteractionController != null) && (InteractionController == Builder))
                return false;

            WpfImageViewerDrawingSurface wpfImageViewerDrawingSurface = drawingSurface as WpfImageViewerDrawingSurface;
            if (wpfImageViewerDrawingSurface == null)
                return false;

            WpfAnnotationVisualTool annotationVisualTool = GetParentAnnotationVisualTool();
            if (annotationVisualTool == null)
                return false;

            return annotationVisualTool.AnnotationInteractionMode == AnnotationInteractionMode.Selection ||
                annotationVisualTool.AnnotationInteractionMode == AnnotationInteractionMode.SelectionAllAnnotations;
        }
        #endregion

        /// <summary>
        /// Gets the selection as geometry.
        /// </summary>
        /// <returns>The geometry of the selection.</returns>
        protected virtual Geometry GetSelectionAsGeometry()
        {
            return new RectangleGeometry(GetAuthorBoundingBox());
        }

        /// <summary>
        /// Raises the <see cref="E:Rendering"/> event.
        /// </summary>
        /// <param name="args">An <see cref="RenderWpfAnnotationViewEventArgs"/> that contains drawing parameters and event data.</param>
        protected virtual void OnRendering(RenderWpfAnnotationViewEventArgs args)
        {
            if (_rendering != null)
                _rendering(this, args);
        }

        /// <summary>
        /// Raises the <see cref="E:Rendered"/> event.
        /// </summary>
        /// <param name="args">An <see cref="RenderWpfAnnotationViewEventArgs"/> that contains drawing parameters and event data.</param>
        protected virtual void OnRendered(RenderWpfAnnotationViewEventArgs args)
        {
            if (_rendered != null)
                _rendered(this, args);
        }

        /// <summary>
        /// Sets the properties of controller.
        /// </summary>
        protected internal virtual void SetInteractionControllerProperties(IWpfInteractionController controller)
        {
            WpfCompositeInteractionController compositeController = controller as WpfCompositeInteractionController;
            if (compositeController != null)
            {
                foreach (IWpfInteractionController innerController in compositeController.Items)
                    SetInteractionControllerProperties(innerController);
            }
        }

        /// <summary>
        /// Returns information about the parts of this <see cref="WpfAnnotationView"/>
        /// that are under the specified parameters.
        /// </summary>
        /// <param name="hitTestParameters">The parameters for hit testing within a <see cref="WpfAnnotationView"/>.</param>
        /// <returns>Information about the results of the hit test.</returns>
        protected override HitTestResult HitTestCore(PointHitTestParameters hitTestParameters)
        {
            WpfAnnotationVisualTool visualTool = GetParentAnnotationVisualTool();
            if (visualTool != null)
            {
                if (visualTool.AnnotationInteractionMode !=
                    AnnotationInteractionMode.Selection)
                    return null;
            }
            return base.HitTestCore(hitTestParameters);
        }


        /// <summary>
        /// Raises the <see cref="StateChanged"/> event.
        /// </summary>
        protected virtual void OnStateChanged()
        {
            if (_stateChanged != null)
                _stateChanged(this, EventArgs.Empty);
        }

        /// <summary>
        /// Called when Data object property is changed.
        /// </summary>
        /// <param name="e">The <see cref="PropertyChangedEventArgs"/> instance containing the event data.</param>
        protected virtual void OnDataPropertyChanged(Imaging.ObjectPropertyChangedEventArgs e)
        {
            if (e.PropertyName == "ToolTip")
            {
                if ((string)e.NewValue == "")
                {
                    ToolTipService.SetToolTip(this, null);
                    return;
                }
                ToolTipService.SetToolTip(this, e.NewValue);
                return;
            }

            if (InteractionController != null)
                SetInteractionControllerProperties(InteractionController);
            InvalidateVisual();
            OnStateChanged();
        }

        /// <summary>
        /// Gets the parent image viewer.
        /// </summary>
        /// <returns>The <see cref="WpfImageViewer" /> instance, that contains this control;
        /// or null, if <see cref="WpfAnnotationView" /> does not belong to the <see cref="WpfImageViewer" />.</returns>
        protected WpfImageViewer GetParentImageViewer()
        {
            for (DependencyObject element = VisualTreeHelper.GetParent(this); element != null; element = VisualTreeHelper.GetParent(element))
            {
                if (element is WpfImageViewer)
                    return element as WpfImageViewer;
            }
            return null;
        }

        /// <summary>
        /// Gets the parent annotation visual tool.
        /// </summary>
        /// <returns>
        /// Annotation visual tool instance, that holds this <see cref="WpfAnnotationView" />;
        /// or <b>null</b>, if this <see cref="WpfAnnotationView" /> is not belong to visual tool.
        /// </returns>
        protected WpfAnnotationVisualTool GetParentAnnotationVisualTool()
        {
            for (DependencyObject element = VisualTreeHelper.GetParent(this); element != null; element = VisualTreeHelper.GetParent(element))
            {
                if (element is WpfAnnotationVisualTool)
                    return element as WpfAnnotationVisualTool;
            }

            return null;
        }

        /// <summary>
        /// Releases unmanaged and - optionally - managed resources.
        /// </summary>
        /// <param name="disposing">
        /// <b>true</b> to release both managed and unmanaged resources;
        /// <b>false</b> to release only unmanaged resources.
        /// </param>
        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    _data.PropertyChanged -= Data_PropertyChanged;
                }
                _disposed = true;
            }
        }

        #region Drawing surface

        /// <summary>
        /// Gets the drawing surface.
        /// </summary>
        /// <returns>
        /// The drawing surface.
        /// </returns>
        WpfDrawingSurface GetDrawingSurface()
        {
            if (_drawingSurface != null)
                return _drawingSurface;

            for (DependencyObject element = VisualTreeHelper.GetParent(this); element != null; element = VisualTreeHelper.GetParent(element))
            {
                if (element is WpfImageViewer)
                {
                    _drawingSurface = new WpfImageViewerDrawingSurface((WpfImageViewer)element);
                    return _drawingSurface;
                }
                if (element is ThumbnailImageItem)
                {
                    _drawingSurface = new ThumbnailImageItemDrawingSurface((ThumbnailImageItem)element);
                    return _drawingSurface;
                }
            }

            return new WpfEmptyDrawingSurface();
        }

        #endregion

        #endregion



        #region Events

        /// <summary>
        /// Occurs when the annotation is rendering.
        /// </summary>
        public event EventHandler<RenderWpfAnnotationViewEventArgs> Rendering
        {
            add
            {
                _rendering += value;
            }
            remove
            {
                _rendering -= value;
            }
        }

        /// <summary>
        /// Occurs when the annotation is rendered.
        /// </summary>
        public event EventHandler<RenderWpfAnnotationViewEventArgs> Rendered
        {
            add
            {
                _rendered += value;
            }
            remove
            {
                _rendered -= value;
            }
        }

        /// <summary>
        /// Occurs when the state of annotation is changed.
        /// </summary>
        public event EventHandler StateChanged
        {
            add
            {
                _stateChanged += value;
            }
            remove
            {
                _stateChanged -= value;
            }
        }

        /// <summary>
        /// Handles the PropertyChanged event of the Data object.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="Vintasoft.Imaging.ObjectPropertyChangedEventArgs"/> instance containing the event data.</param>
        void Data_PropertyChanged(object sender, Imaging.ObjectPropertyChangedEventArgs e)
        {
            OnDataPropertyChanged(e);
        }

        #endregion
    }
}
