using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;

using AnnotationRendering;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Represents the free text annotation (WPF-compatible).
    /// </summary>
    public class WpfFreeTextAnnotationView : WpfCompositeAnnotationView
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfFreeTextAnnotationView"/> class.
        /// </summary>
        /// <param name="data">Free text annotation data.</param>
        public WpfFreeTextAnnotationView(FreeTextAnnotationData data)
            : this(data, new WpfLeaderLineAnnotationView(data.LeaderData), new WpfTextAnnotationView(data.TextData))
        {
        }

        WpfFreeTextAnnotationView(FreeTextAnnotationData data, WpfLeaderLineAnnotationView line, WpfTextAnnotationView text)
            : this(data, new List<WpfAnnotationView>(new WpfAnnotationView[] { line, text }))
        {
            leaderLine = line;
            leaderLine.GripMode = GripMode.EveryPointGrip;
            leaderLine.PointTransformer = new WpfPointBasedAnnotationPointTransformer(leaderLine);
            leaderLine.InteractionController = leaderLine.PointTransformer;

            wpfText = text;
            wpfText.InteractionController = wpfText.Transformer;
            Builder = new WpfLeaderLineAnnotationBuilder(leaderLine, 2, 0);

            WpfRectangularObjectTransformer objectTransformer = new WpfRectangularObjectTransformer(this);
            objectTransformer.MoveArea = new WpfInteractiveObjectBoundingBoxArea(
                ResourceStrings.GetTextResource18(),
                this, InteractionAreaType.Inner, Cursors.SizeAll, false);
            objectTransformer.BoundingBoxArea.IsVisible = true;
            foreach (WpfInteractionPoint resizePoint in objectTransformer.ResizePoints)
                resizePoint.Background = new SolidColorBrush(Color.FromArgb(255 - 163, 0, 255, 255));

            Transformer = new WpfCompositeInteractionController(wpfText.InteractionController,
                leaderLine.InteractionController, objectTransformer);
        }

        WpfFreeTextAnnotationView(FreeTextAnnotationData data, List<WpfAnnotationView> list)
            : base(data, list.AsReadOnly())
        {
        }

        /// <summary>
        /// Gets or sets a value indicating whether the annotation is symmetrical.
        /// </summary>
        /// <value>
        /// <b>true</b> if annotation is symmetrical; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether the annotation is symmetrical.")]
        [DefaultValue(false)]
        public virtual bool Symmetry
        {
            get
            {
                return Data.Symmetry;
            }
            set
            {
                Data.Symmetry = value;
            }
        }
        /// <summary>
        /// Gets the shadow brush (WPF-compatible).
        /// </summary>
        /// <value>
        /// The shadow brush.
        /// </value>
        [Description("Shadow brush of annotation.")]
        public AnnotationBrushBase ShadowBrush
        {
            get
            {
                return Data.ShadowBrush;
            }
            set
            {
                Data.ShadowBrush = value;
            }
        }

        /// <summary>
        /// Gets or sets the shadow offset of annotation (WPF-compatible).
        /// </summary>
        [TypeConverter(typeof(PointConverter))]
        [Description("Shadow offset of annotation.")]
        public Point ShadowOffset
        {
            get
            {
                return WpfObjectConverter.CreateWindowsPoint(Data.ShadowOffset);
            }
            set
            {
                Data.ShadowOffset = WpfObjectConverter.CreateDrawingPointF(value);
            }
        }

        /// <summary>
        /// Gets or sets the text of annotation.
        /// </summary>
        [Description("Text of annotation.")]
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
        [Localizable(true)]
        [Description("Horizontal alignment of text in the annotation.")]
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
        /// Gets or sets the style of the leader's outline.
        /// </summary>
        /// <value>
        /// Style of the leader's outline.
        /// </value>
        [Description("Style of the leader's outline.")]
        public AnnotationPen LeaderOutline
        {
            get
            {
                return Data.LeaderOutline;
            }
            set
            {
                Data.LeaderOutline = value;
            }
        }

        /// <summary>
        /// Gets the point collection of leader line of the annotation.
        /// </summary>
        [Description("Point collection of leader line of the annotation.")]
        public AnnotationPointCollection LeaderPoints
        {
            get
            {
                return Data.LeaderPoints;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether leader line of annotation is drawn with interpolation.
        /// </summary>
        /// <value>
        /// <b>true</b> if the leader line is drawn with interpolation; otherwise, <b>false</b>.
        /// </value>
        [Description("Indicates whether leader line of annotation is drawn with interpolation.")]
        [DefaultValue(false)]
        public bool UseLeaderInterpolation
        {
            get
            {
                return Data.UseLeaderInterpolation;
            }
            set
            {
                Data.UseLeaderInterpolation = value;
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
                return wpfText.TextTransformer;
            }
        }


        /// <summary>
        /// Gets the data of free text annotation.
        /// </summary>
        new FreeTextAnnotationData Data
        {
            get
            {
                return (FreeTextAnnotationData)base.Data;
            }
        }

        /// <summary>
        /// Returns a copy of this annotation data object.
        /// </summary>
        /// <returns>Clone of annotation data object.</returns>
        public override object Clone()
        {
            return new WpfFreeTextAnnotationView((FreeTextAnnotationData)Data.Clone());
        }

        #region Private

        WpfLeaderLineAnnotationView leaderLine;
        WpfTextAnnotationView wpfText;

        #endregion
    }

}
