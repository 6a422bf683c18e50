using System.ComponentModel;
using System.Globalization;
using System.Windows;
using System.Windows.Media;

using AnnotationRendering;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the text annotation (WPF-compatible).
    /// </summary>
    public class WpfTextAnnotationView : WpfRectangleAnnotationView, IWpfRectangularTextAnnotation
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfTextAnnotationView"/> class.
        /// </summary>
        /// <param name="annotationData">Text annotation data.</param>
        public WpfTextAnnotationView(TextAnnotationData annotationData)
            : base(annotationData)
        {
            Transformer = new WpfRectangularTextAnnotationTransformer(this);
        }

        /// <summary>
        /// Gets or sets the text of the annotation.
        /// </summary>
        [Description("Text of the annotation.")]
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
        /// Gets or sets the text font of the annotation.
        /// </summary>
        [Description("Text font of the annotation.")]
        public AnnotationFont Font
        {
            get
            {
                return Data.Font;
            }
            set
            {
                Data.Font = value;
            }
        }

        /// <summary>
        /// Gets or sets the font brush of the annotation.
        /// </summary>
        [Description("Font brush of the annotation.")]
        public AnnotationBrushBase FontBrush
        {
            get
            {
                return Data.FontBrush;
            }
            set
            {
                Data.FontBrush = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation's font is transparent.
        /// </summary>
        /// <value>
        /// <b>true</b> if the annotation's font is transparent; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(false)]
        [Description("Indicates whether the annotation's font is transparent.")]
        public bool FontTransparent
        {
            get
            {
                return Data.FontTransparent;
            }
            set
            {
                Data.FontTransparent = value;
            }
        }

        /// <summary>
        /// Gets or sets the text padding within the annotation.
        /// </summary>
        /// <value>
        /// The text padding.
        /// </value>
        [Description("Text padding within the annotation.")]
        public PaddingF TextPadding
        {
            get
            {
                return Data.TextPadding;
            }
            set
            {
                Data.TextPadding = value;
            }
        }

        /// <summary>
        /// Gets or sets the horizontal alignment of text in the annotation (WPF-compatible).
        /// </summary>
        [Description("Horizontal alignment of text in the annotation.")]
        [Localizable(true)]
        public AlignmentX TextHorizontalAlignment
        {
            get
            {
                return WpfAnnotationObjectConverter.ToWindowsAlignmentX(Data.TextAlign);
            }
            set
            {
                Data.TextAlign = WpfAnnotationObjectConverter.ToContentAlignmentX(Data.TextAlign, value);
            }
        }

        /// <summary>
        /// Gets or sets the vertical alignment of text in the annotation (WPF-compatible).
        /// </summary>
        [Description("Vertical alignment of text in the annotation.")]
        [Localizable(true)]
        public AlignmentY TextVerticalAlignment
        {
            get
            {
                return WpfAnnotationObjectConverter.ToWindowsAlignmentY(Data.TextAlign);
            }
            set
            {
                Data.TextAlign = WpfAnnotationObjectConverter.ToContentAlignmentY(Data.TextAlign, value);
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation will automatically resize to fit the text.
        /// </summary>
        /// <value>
        /// <b>true</b> if the annotation will automatically resize to fit the text; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(false)]
        [Description("Indicates whether the annotation will automatically resize to fit the text.")]
        public bool AutoSize
        {
            get
            {
                return Data.AutoSize;
            }
            set
            {
                Data.AutoSize = value;
            }
        }

        /// <summary>
        /// Gets the text transformer (interaction controller for text).
        /// </summary>
        /// <value>The text transformer.</value>
        public WpfRectangularTextAnnotationTransformer TextTransformer
        {
            get
            {
                return Transformer as WpfRectangularTextAnnotationTransformer;
            }
        }

        /// <summary>
        /// Gets the data of text annotation.
        /// </summary>
        TextAnnotationData Data
        {
            get
            {
                return (TextAnnotationData)base.Data;
            }
        }

        /// <summary>
        /// Returns a copy of this annotation data object.
        /// </summary>
        /// <returns>Clone of annotation data object.</returns>
        public override object Clone()
        {
            return new WpfTextAnnotationView((TextAnnotationData)Data.Clone());
        }

        /// <summary>
        /// Renders the data on the specified <see cref="DrawingContext" />.
        /// </summary>
        /// <param name="drawingContext">The drawings context.</param>
        /// <param name="drawingSurface">The drawing surface.</param>
        protected override void RenderInContentSpace(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            base.RenderInContentSpace(drawingContext, drawingSurface);

            if (FontBrush == null)
                return;

            Brush textBrush = WpfAnnotationObjectConverter.CreateWindowsBrush(FontBrush);
            if (textBrush == null)
                return;

            double width = Size.Width;
            double height = Size.Height;
            double maxWidth =
                width - 2f * Outline.Width
                - TextPadding.Left - TextPadding.Right;
            double maxHeight =
                height - 2f * Outline.Width
                - TextPadding.Top - TextPadding.Bottom;

            if (maxWidth <= 0 || maxHeight <= 0)
                return;

            Point location = new Point(
                -width / 2 + TextPadding.Left + Outline.Width,
                -height / 2 + TextPadding.Top + Outline.Width);

            float textSize = UnitHelper.ToPixels(Font.Size, Font.Unit);

            string text = Text;
            if (text.Length > 0 && text[text.Length - 1] == '\n')
                // ensure that text is not cut from right when text ends by '\n'
                text = text + ResourceStrings.GetTextResource22();

            TextDecorationCollection textDecorations;
            Typeface textTypeface = WpfAnnotationObjectConverter.CreateWindowsTypeface(Font, out textDecorations);

            FormattedText formattedText = new FormattedText(
                text,
                CultureInfo.InvariantCulture,
                FlowDirection.LeftToRight,
                textTypeface,
                textSize,
                textBrush);
            if (textDecorations != null)
                formattedText.SetTextDecorations(textDecorations);
            formattedText.MaxTextWidth = maxWidth;
            formattedText.Trimming = TextTrimming.None;
            switch (TextHorizontalAlignment)
            {
                case AlignmentX.Left:
                    formattedText.TextAlignment = TextAlignment.Left;
                    break;
                case AlignmentX.Center:
                    formattedText.TextAlignment = TextAlignment.Center;
                    break;
                case AlignmentX.Right:
                    formattedText.TextAlignment = TextAlignment.Right;
                    break;
            }

            Point loc;
            switch (TextVerticalAlignment)
            {
                case AlignmentY.Top:
                    loc = new Point(location.X, location.Y);
                    break;
                case AlignmentY.Center:
                    {
                        double textHeight = formattedText.Height;
                        loc = new Point(location.X, location.Y + (maxHeight - textHeight) / 2);
                        break;
                    }
                case AlignmentY.Bottom:
                    {
                        double textHeight = formattedText.Height;
                        loc = new Point(location.X, location.Y + (maxHeight - textHeight));
                        break;
                    }
                default:
                    loc = new Point(location.X, location.Y);
                    break;
            }

            if (HorizontalMirrored)
                drawingContext.PushTransform(new ScaleTransform(-1, 1));

            if (VerticalMirrored)
                drawingContext.PushTransform(new ScaleTransform(1, -1));

            RectangleGeometry clip = new RectangleGeometry(
                new Rect(-width / 2, -height / 2, width, height));
            drawingContext.PushClip(clip);

            if (FontTransparent)
            {
                double penWidth = UnitHelper.GetSurfaceAdjustedValue(drawingSurface, 1);
                Pen pen = new Pen(textBrush, penWidth);
                Geometry geometry = formattedText.BuildGeometry(loc);
                drawingContext.DrawGeometry(null, pen, geometry);
            }
            else
                drawingContext.DrawText(formattedText, loc);

            drawingContext.Pop();

            if (VerticalMirrored)
                drawingContext.Pop();

            if (HorizontalMirrored)
                drawingContext.Pop();
        }

    }
}
