namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
	using System;
	using System.ComponentModel;
	using System.Globalization;
	using System.Windows;
	using System.Windows.Input;
	using System.Windows.Media;

	using Vintasoft.Imaging.Wpf;
	using Vintasoft.Imaging.Wpf.UI;
	using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
	using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;

	using AnnotationRendering;

    /// <summary>
    /// Provides a view of WPF link annotation.
    /// </summary>
    /// <remarks>
    /// Link annotation provides the hyperlink and fit its dimensions to the subject text automatically.
    /// </remarks>
    public class WpfLinkAnnotationView : WpfRectangleAnnotationView, IWpfRectangularTextAnnotation
    {

        #region Fields
        
        bool isMouseDown;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfLinkAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">The annotation data.</param>
        public WpfLinkAnnotationView(LinkAnnotationData annotationData)
            : base(annotationData)
        {
            WpfRectangularTextAnnotationTransformer transformer = new WpfRectangularTextAnnotationTransformer(this);
            transformer.BoundingBoxArea.IsVisible = true;
            transformer.ResizePoints.TopPoint.IsEnabled = false;
            transformer.ResizePoints.BottomPoint.IsEnabled = false;
            transformer.ResizePoints.LeftPoint.IsEnabled = false;
            transformer.ResizePoints.RightPoint.IsEnabled = false;
            transformer.PerformPostCorrection = false;
            Transformer = transformer;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets or sets the text.
        /// </summary>
        [Description("The text of the annotation.")]
        public string Text
        {
            get
            {
                return Data.Text;
            }
            set
            {
                Data.Text = value;
            }
        }

        /// <summary>
        /// Gets or sets the target hyperlink.
        /// </summary>
        [Description("Target hyperlink.")]
        public string HyperLink
        {
            get
            {
                return Data.HyperLink;
            }
            set
            {
                Data.HyperLink = value;
            }
        }

        /// <summary>
        /// Gets or sets the padding.
        /// </summary>
        [Description("Specifies the interior spacing of the annotation.")]
        public Size Padding
        {
            get
            {
                return WpfObjectConverter.CreateWindowsSize(Data.Padding);
            }
            set
            {
                Data.Padding = WpfObjectConverter.CreateDrawingSizeF(value);
            }
        }

        /// <summary>
        /// Gets or sets the appearance of the hyperlink in its default state.
        /// </summary>
        [Description("Appearance of the hyperlink in its default state.")]
        public LinkAppearance LinkAppearance
        {
            get
            {
                return Data.LinkAppearance;
            }
            set
            {
                Data.LinkAppearance = value;
            }
        }

        /// <summary>
        /// Gets or sets the appearance of the hyperlink when the mouse cursor hovers over the hyperlink.
        /// </summary>
        [Description("Appearance of the hyperlink when the mouse cursor hovers over the hyperlink.")]
        public LinkAppearance HoveredLinkAppearance
        {
            get
            {
                return Data.HoveredLinkAppearance;
            }
            set
            {
                Data.HoveredLinkAppearance = value;
            }
        }

        /// <summary>
        /// Gets or sets the appearance of the hyperlink when the user clicks the link.
        /// </summary>
        [Description("Appearance of the hyperlink when the user clicks the link.")]
        public LinkAppearance ClickedLinkAppearance
        {
            get
            {
                return Data.ClickedLinkAppearance;
            }
            set
            {
                Data.ClickedLinkAppearance = value;
            }
        }

        internal LinkStates CurrentLinkState
        {
            get
            {
                return Data.CurrentLinkState;
            }
            set
            {
                Data.CurrentLinkState = value;
            }
        }

        #region Auxiliary properties

        internal LinkAppearance CurrentLinkAppearance
        {
            get
            {
                switch (CurrentLinkState)
                {
                    case LinkStates.MouseOut:
                        return Data.LinkAppearance;
                    case LinkStates.MouseOver:
                        return Data.HoveredLinkAppearance;
                    case LinkStates.MouseClicked:
                        return Data.ClickedLinkAppearance;
                }
                return Data.LinkAppearance;
            }
        }

        LinkAnnotationData Data
        {
            get
            {
                return (LinkAnnotationData)base.Data;
            }
        }

        #endregion

        #endregion



        #region Methods

        /// <summary>
        /// Returns a deep copy of the view.
        /// </summary>
        public override object Clone()
        {
			return new WpfLinkAnnotationView((LinkAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Renders the view to drawing surface.
        /// </summary>
        /// <param name="drawingContext">The drawing context.</param>
        /// <param name="drawingSurface">The drawing surface.</param>
        /// <remarks>
        /// The rendering is performed in content coordinate system.
        /// </remarks>
        protected override void RenderInContentSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            RenderShadow(drawingContext);

            double w = Size.Width; // line coordinate system
            double h = Size.Height; // line coordinate system

            SolidColorBrush backgroundBrush = new SolidColorBrush(
                WpfObjectConverter.CreateWindowsColor(Data.BackColor));
            drawingContext.DrawRectangle(backgroundBrush, null, new Rect(-w / 2, -h / 2, w, h));

            // text coordinate system

            AnnotationFont font = CurrentLinkAppearance.Font;

            string text = UnitHelper.TrimLines(Text);
            if (text.Length > 0 && text[text.Length - 1] == '\n')
                text += ResourceStrings.GetTextResource22();

            float fontSize;
            if (font.Unit == AnnotationFontUnit.Pixel)
                fontSize = font.Size;
            else
                fontSize = UnitHelper.ToPixels(font.Size, font.Unit);

            Brush textBrush;
            using (AnnotationSolidBrush annotationBrush = new AnnotationSolidBrush(CurrentLinkAppearance.ForeColor))
            {
                textBrush = WpfAnnotationObjectConverter.CreateWindowsBrush(annotationBrush);
            }
            Typeface typeface = WpfAnnotationObjectConverter.CreateWindowsTypeface(font, out TextDecorationCollection textDecorationCollection);
            FormattedText formattedText = new FormattedText(text, CultureInfo.InvariantCulture,
                                                            FlowDirection.LeftToRight, typeface,
                                                            fontSize, textBrush);
            if (textDecorationCollection != null)
                formattedText.SetTextDecorations(textDecorationCollection);
            formattedText.TextAlignment = TextAlignment.Center;
            double textHeight = formattedText.Height;

            if (HorizontalMirrored)
            {
                drawingContext.PushTransform(
                    new ScaleTransform(-1, 1));
            }
            if (VerticalMirrored)
            {
                drawingContext.PushTransform(
                    new ScaleTransform(1, -1));
            }
            Geometry textGeometry = formattedText.BuildGeometry(new Point(0, -textHeight / 2));
            if (CurrentLinkAppearance.FontTransparent)
            {
                double penWidth = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, 0.1);
                drawingContext.DrawGeometry(null, new Pen(textBrush, penWidth), textGeometry);
            }
            else
                drawingContext.DrawGeometry(textBrush, null, textGeometry);
            if (VerticalMirrored)
                drawingContext.Pop();
            if (HorizontalMirrored)
                drawingContext.Pop();

            if (Border)
                RenderBorder(drawingContext, drawingSurface);
        }

        /// <summary>
        /// Renders the shadow.
        /// </summary>
        protected override void RenderShadow(DrawingContext drawingContext)
        {
            // do nothing
        }

        /// <summary>
        /// Raises the <see cref="E:Vintasoft.Imaging.Annotation.Wpf.UI.WpfRectangleAnnotationView.MouseEnter">MouseEnter</see> event.
        /// </summary>
        /// <param name="e">The <see cref="System.Windows.Input.MouseEventArgs">MouseEventArgs</see> instance containing the event data.</param>
        protected override void OnMouseEnter(MouseEventArgs e)
        {
            base.OnMouseEnter(e);

            WpfImageViewer viewer = GetParentImageViewer();
            if (viewer != null)
            {
                UpdateLinkAppearance(LinkStates.MouseOver);
                viewer.SetCursor(WpfAnnotationObjectConverter.ToWindowsInputCursor(Data.Cursor));
            }
        }

        /// <summary>
        /// Raises the <see cref="E:Vintasoft.Imaging.Annotation.Wpf.UI.WpfRectangleAnnotationView.MouseLeave">MouseLeave</see> event.
        /// </summary>
        /// <param name="e">The <see cref="System.Windows.Input.MouseEventArgs">MouseEventArgs</see> instance containing the event data.</param>
        protected override void OnMouseLeave(MouseEventArgs e)
        {
            base.OnMouseLeave(e);

            isMouseDown = false;

            WpfImageViewer viewer = GetParentImageViewer();
            if (viewer != null)
            {
                UpdateLinkAppearance(LinkStates.MouseOut);
                viewer.RestoreCursor();
            }
        }

        /// <summary>
        /// Raises the <see cref="E:MouseLeftButtonDown">MouseLeftButtonDown</see> event data.
        /// </summary>
        /// <param name="e">The <see cref="System.Windows.Input.MouseButtonEventArgs">MouseButtonEventArgs</see> instance containing the event data.</param>
        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonDown(e);
            isMouseDown = true;

            WpfImageViewer viewer = GetParentImageViewer();
            if (viewer != null)
                UpdateLinkAppearance(LinkStates.MouseClicked);
        }

        /// <summary>
        /// Raises the <see cref="E:MouseLeftButtonUp">MouseLeftButtonUp</see> event data.
        /// </summary>
        /// <param name="e">The <see cref="System.Windows.Input.MouseButtonEventArgs">MouseButtonEventArgs</see> instance containing the event data.</param>
        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonUp(e);

            if (!isMouseDown)
                return;
            isMouseDown = false;

            WpfImageViewer viewer = GetParentImageViewer();
            if (viewer != null)
                UpdateLinkAppearance(LinkStates.MouseOver);
            if (LinkClicked != null)
                LinkClicked(this, new AnnotationLinkClickedEventArgs(HyperLink));
        }

        void UpdateLinkAppearance(LinkStates state)
        {
            if (CurrentLinkState == state)
                return;

            CurrentLinkState = state;

            InvalidateVisual();
            OnStateChanged();
        }

        /// <summary>
        /// Occurs when the hyperlink was clicked.
        /// </summary>
        public event EventHandler<AnnotationLinkClickedEventArgs> LinkClicked;
            
        #endregion

    }
}
