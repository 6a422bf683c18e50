using System;
using System.Windows;
using System.Windows.Controls;

using AnnotationRendering;

using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Transformer of WpfRectangularTextAnnotation.
    /// </summary>
    public class WpfRectangularTextAnnotationTransformer : WpfRectangularAnnotationTransformer
    {

        #region Fields

        TextBox _textBox;
        bool _wasTextBoxCreated;
        Point _locationInObjectSpace;

        WpfImageViewer _imageViewer;

        bool _isProcessing;
        Rect _lastTextBoxBounds;
        Rect _lastAnnotationBounds;

        int _textBoxWidth = 320;
        int _textBoxHeight = 240;
        bool _automaticallyShowTextBox = true;

        int _pendingTextRevision;

        #endregion

        #region Events

        /// <summary>
        /// Occurs when text box is updated.
        /// </summary>
        public event EventHandler<WpfRectangularTextAnnotationTransformerTextBoxEventArgs> TextBoxUpdated;

        /// <summary>
        /// Occurs when text box is showing.
        /// </summary>
        public event EventHandler<WpfRectangularTextAnnotationTransformerTextBoxEventArgs> TextBoxShowing;

        /// <summary>
        /// Occurs when text box is shown.
        /// </summary>
        public event EventHandler<WpfRectangularTextAnnotationTransformerTextBoxEventArgs> TextBoxShown;

        /// <summary>
        /// Occurs when text box is closing.
        /// </summary>
        public event EventHandler<WpfRectangularTextAnnotationTransformerTextBoxEventArgs> TextBoxClosing;

        /// <summary>
        /// Occurs when text box is closed.
        /// </summary>
        public event EventHandler<WpfRectangularTextAnnotationTransformerTextBoxEventArgs> TextBoxClosed;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRectangularTextAnnotationTransformer"/> class.
        /// </summary>
        /// <param name="textAnnotation">The annotation.</param>
        public WpfRectangularTextAnnotationTransformer(IWpfRectangularTextAnnotation textAnnotation)
            : base(textAnnotation)
        {

        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the editor for the text of a annotation.
        /// </summary>
        /// <value>The editor for the text of a annotation.</value>
        public TextBox TextBox
        {
            get
            {
                if (!_wasTextBoxCreated)
                {
                    TextBox = new TextBox();
                    _textBox.AcceptsReturn = true;
                    _textBox.TextWrapping = TextWrapping.Wrap;
                    _textBox.VerticalScrollBarVisibility = ScrollBarVisibility.Auto;
                }
                return _textBox;
            }
            set
            {
                if (_textBox != value)
                {
                    if (_textBox != null)
                    {
                        _textBox.TextChanged -= _textBox_TextChanged;
                        HideTextBox();
                    }
                    _textBox = value;
                    _wasTextBoxCreated = true;
                    if (_textBox != null)
                    {
                        _textBox.TextChanged += _textBox_TextChanged;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the text box width.
        /// </summary>
        /// <value>The text box width (in pixels).</value>
        /// <exception cref="ArgumentOutOfRangeException">Value is less than 0.</exception>
        public int TextBoxWidth
        {
            get
            {
                return _textBoxWidth;
            }
            set
            {
                if (value < 0)
                    throw new ArgumentOutOfRangeException(ResourceStrings.GetTextResource26());

                _textBoxWidth = value;
            }
        }

        /// <summary>
        /// Gets or sets the text box height.
        /// </summary>
        /// <value>The text box height (in pixels).</value>
        /// <exception cref="ArgumentOutOfRangeException">Value is less than 0.</exception>
        public int TextBoxHeight
        {
            get
            {
                return _textBoxHeight;
            }
            set
            {
                if (value < 0)
                    throw new ArgumentOutOfRangeException(ResourceStrings.GetTextResource26());

                _textBoxHeight = value;
            }
        }

        /// <summary>
        /// Gets or sets the text of annotation.
        /// </summary>
        /// <value>The text of annotation.</value>
        public string AnnotationText
        {
            get
            {
                return (InteractiveObject as IWpfRectangularTextAnnotation).Text;
            }
            set
            {
                (InteractiveObject as IWpfRectangularTextAnnotation).Text = value;
                if (TextBox != null)
                {
                    if (TextBox.Text != AnnotationText)
                        TextBox.Text = AnnotationText;
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the transformer
        /// try to calculate text box location and size automatically.
        /// </summary>
        /// <value>
        /// <b>True</b> - the transformer try to calculate text box location and size automatically;
        /// <b>false</b> - the transformer does not calculate text box location and size.
        /// </value>
        public bool AutomaticallyCalculateTextBoxLocationAndSize
        {
            get
            {
                return _automaticallyShowTextBox;
            }
            set
            {
                _automaticallyShowTextBox = value;
            }
        }

        /// <summary>
        /// Gets or sets the pending text revision.
        /// </summary>
        internal int PendingTextRevision
        {
            get
            {
                return _pendingTextRevision;
            }
            set
            {
                _pendingTextRevision = value;
            }
        }

        #endregion



        #region Methods

        #region PUBLIС

        /// <summary>
        /// Shows a text box that allows to update annotation text.
        /// </summary>
        /// <param name="viewer">WPF Image viewer.</param>
        /// <param name="locationInObjectSpace">The location of text box in object space coordinates.</param>      
        /// <exception cref="System.ArgumentNullException"><paramref name="viewer"/> is <b>null</b>.</exception>
        public virtual void ShowTextBox(WpfImageViewer viewer, Point locationInObjectSpace)
        {
            if (viewer == null)
                throw new ArgumentNullException(ResourceStrings.GetTextResource25());

            if (TextBox != null)
            {
                if (_isProcessing)
                    throw new Exception();
                _isProcessing = true;
                try
                {
                    if (TextBox.Text != AnnotationText)
                        TextBox.Text = AnnotationText;

                    _locationInObjectSpace = locationInObjectSpace;

                    if (AutomaticallyCalculateTextBoxLocationAndSize)
                    {
                        // viewport location
                        Point viewportBounds = viewer.ViewerState.AutoScrollPosition;
                        // location of point in the WPF ImageViewer
                        Point pointInViewerPixels = InteractiveObject.GetPointTransform(viewer).Transform(locationInObjectSpace);

                        // calculate the maximum width and height for text box
                        double maxTextBoxWidth = Math.Min(TextBoxWidth, viewportBounds.X + viewer.ViewportWidth - pointInViewerPixels.X);
                        double maxTextBoxHeight = Math.Min(TextBoxHeight, viewportBounds.Y + viewer.ViewportHeight - pointInViewerPixels.Y);

                        // if the location is outside the viewport
                        if (pointInViewerPixels.X < viewportBounds.X)
                        {
                            maxTextBoxWidth -= viewportBounds.X - pointInViewerPixels.X;
                            pointInViewerPixels.X = viewportBounds.X;
                        }
                        if (pointInViewerPixels.Y < viewportBounds.Y)
                        {
                            maxTextBoxHeight -= viewportBounds.Y - pointInViewerPixels.Y;
                            pointInViewerPixels.Y = viewportBounds.Y;
                        }

                        // if text box has acceptable dimensions
                        if (maxTextBoxWidth > 0 && maxTextBoxHeight > 0)
                        {
                            // show text box
                            TextBox.Height = maxTextBoxHeight;
                            TextBox.Width = maxTextBoxWidth;
                            Canvas.SetLeft(TextBox, pointInViewerPixels.X);
                            Canvas.SetTop(TextBox, pointInViewerPixels.Y);
                        }
                        else
                        {
                            // hide text box
                            TextBox.Height = 0;
                            TextBox.Width = 0;
                        }
                    }

                    WpfRectangularTextAnnotationTransformerTextBoxEventArgs e =
                        new WpfRectangularTextAnnotationTransformerTextBoxEventArgs(
                            (IWpfRectangularTextAnnotation)InteractiveObject, TextBox, false);

                    OnTextBoxUpdated(e);

                    bool textBoxIsAdded = TextBox.Parent != viewer.Canvas;
                    if (textBoxIsAdded)
                    {
                        e = new WpfRectangularTextAnnotationTransformerTextBoxEventArgs(
                            (IWpfRectangularTextAnnotation)InteractiveObject, TextBox, true);

                        OnTextBoxShowing(e);

                        if (e.Cancel)
                            return;

                        viewer.Canvas.Children.Add(TextBox);
                        _imageViewer = viewer;
                    }

                    if (textBoxIsAdded)
                    {
                        e = new WpfRectangularTextAnnotationTransformerTextBoxEventArgs(
                            (IWpfRectangularTextAnnotation)InteractiveObject, TextBox, false);

                        OnTextBoxShown(e);
                    }
                }
                finally
                {
                    UpdateBoundingBox(
                        viewer,
                        out _lastTextBoxBounds,
                        out _lastAnnotationBounds);

                    _isProcessing = false;
                }
            }
        }

        /// <summary>
        /// Hides a text box that allows to update annotation text.
        /// </summary>
        public virtual void HideTextBox()
        {
            if (TextBox != null && _imageViewer != null)
            {
                WpfRectangularTextAnnotationTransformerTextBoxEventArgs e =
                    new WpfRectangularTextAnnotationTransformerTextBoxEventArgs(
                        (IWpfRectangularTextAnnotation)InteractiveObject, TextBox, true);

                OnTextBoxClosing(e);

                if (e.Cancel)
                    return;

                _imageViewer.Canvas.Children.Remove(TextBox);
                _imageViewer = null;

                WpfRectangularTextAnnotationTransformerTextBoxEventArgs e2 =
                    new WpfRectangularTextAnnotationTransformerTextBoxEventArgs(
                        (IWpfRectangularTextAnnotation)InteractiveObject, TextBox, false);

                OnTextBoxClosed(e2);
            }
        }

        /// <summary>
        /// Deactivates transformer.
        /// </summary>
        public override void OnDeactivate()
        {
            base.OnDeactivate();
            HideTextBox();
        }

        /// <summary>
        /// Updates areas of a annotation, that can be used to interact with the transformer.
        /// </summary>
        public override void UpdateInteractionAreas(WpfImageViewer viewer)
        {
            if (TextBox != null && TextBox.Parent != null && TextBox.IsVisible)
            {
                if (!_isProcessing)
                {
                    Rect textBoxBounds;
                    Rect annotationBounds;
                    UpdateBoundingBox(
                        viewer,
                        out textBoxBounds,
                        out annotationBounds);

                    if (textBoxBounds != _lastTextBoxBounds ||
                        annotationBounds != _lastAnnotationBounds)
                    {
                        ShowTextBox(viewer, _locationInObjectSpace);
                    }
                }
            }

            base.UpdateInteractionAreas(viewer);
        }

        #endregion


        #region PROTECTED

        /// <summary>
        /// Performs the interaction.
        /// </summary>
        /// <param name="args">The arguments of the event.</param>
        protected override void PerformInteraction(WpfInteractionEventArgs args)
        {
            if (args.Area == MoveArea)
            {
                if (args.MouseClickCount == 2)
                {
                    // update a text
                    ShowTextBox(args.Viewer, args.Location);
                    return;
                }
                else
                {
                    HideTextBox();
                }
            }
            else
            {
                HideTextBox();
            }

            base.PerformInteraction(args);
        }

        /// <summary>
        /// Raises the <see cref="TextBoxUpdated"/> event.
        /// </summary>
        /// <param name="e">An <see cref="WpfRectangularTextAnnotationTransformerTextBoxEventArgs" />
        /// that contains the event data.</param>
        protected virtual void OnTextBoxUpdated(WpfRectangularTextAnnotationTransformerTextBoxEventArgs e)
        {
            if (TextBoxUpdated != null)
                TextBoxUpdated(this, e);
        }

        /// <summary>
        /// Raises the <see cref="TextBoxShowing"/> event.
        /// </summary>
        /// <param name="e">An <see cref="WpfRectangularTextAnnotationTransformerTextBoxEventArgs" />
        /// that contains the event data.</param>
        protected virtual void OnTextBoxShowing(WpfRectangularTextAnnotationTransformerTextBoxEventArgs e)
        {
            if (TextBoxShowing != null)
                TextBoxShowing(this, e);
        }

        /// <summary>
        /// Raises the <see cref="TextBoxShown"/> event.
        /// </summary>
        /// <param name="e">An <see cref="WpfRectangularTextAnnotationTransformerTextBoxEventArgs" />
        /// that contains the event data.</param>
        protected virtual void OnTextBoxShown(WpfRectangularTextAnnotationTransformerTextBoxEventArgs e)
        {
            if (TextBoxShown != null)
                TextBoxShown(this, e);
        }

        /// <summary>
        /// Raises the <see cref="TextBoxClosing"/> event.
        /// </summary>
        /// <param name="e">An <see cref="WpfRectangularTextAnnotationTransformerTextBoxEventArgs" />
        /// that contains the event data.</param>
        protected virtual void OnTextBoxClosing(WpfRectangularTextAnnotationTransformerTextBoxEventArgs e)
        {
            if (TextBoxClosing != null)
                TextBoxClosing(this, e);
        }

        /// <summary>
        /// Raises the <see cref="TextBoxClosed"/> event.
        /// </summary>
        /// <param name="e">An <see cref="WpfRectangularTextAnnotationTransformerTextBoxEventArgs" />
        /// that contains the event data.</param>
        protected virtual void OnTextBoxClosed(WpfRectangularTextAnnotationTransformerTextBoxEventArgs e)
        {
            if (TextBoxClosed != null)
                TextBoxClosed(this, e);
        }

        #endregion


        #region PRIVATE

        /// <summary>
        /// Text box text is changed.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        void _textBox_TextChanged(object sender, TextChangedEventArgs e)
        {
            AnnotationText = TextBox.Text;
        }

        /// <summary>
        /// Updates the bounding box of annotation and text box.
        /// </summary>
        void UpdateBoundingBox(
            WpfImageViewer viewer,
            out Rect textBoxBounds,
            out Rect annotationBounds)
        {
            Point viewportPosition = viewer.ViewerState.AutoScrollPosition;
            Vector difference = Point.Subtract(new Point(), viewportPosition);
            // calculate the area of viewport
            Rect viewportArea = new Rect(0, 0, viewer.ViewportWidth, viewer.ViewportHeight);

            // get bounding box of annotation
            Rect interactiveObjectArea = InteractiveObject.GetBoundingBox();
            // transform bounding box from annotation space to viewer space
            interactiveObjectArea.Transform(InteractiveObject.GetPointTransform(viewer));
            // move bounding box to right position
            interactiveObjectArea.Offset(difference);

            // calculate a visible annotation area in the WPF image viewer
            annotationBounds = Rect.Intersect(interactiveObjectArea, viewportArea);


            // create a text box rectangle
            Rect textBoxRectangle = new Rect(
                Canvas.GetLeft(TextBox),
                Canvas.GetTop(TextBox),
                TextBox.ActualWidth,
                TextBox.ActualHeight);
            // move text box rectangle to right position
            textBoxRectangle.Offset(difference);

            // calculate a visible text box area in the WPF image viewer
            textBoxBounds = Rect.Intersect(textBoxRectangle, viewportArea);
        }

        #endregion

        #endregion

    }
}
