using System.Collections.Generic;
using System.ComponentModel;

using AnnotationRendering;

using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Composite annotation that can contains the collection of annotations.
    /// </summary>
    public class WpfGroupAnnotationView : WpfCompositeAnnotationView
    {

        #region Fields

        WpfAnnotationViewCollection _viewAnnotations;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfGroupAnnotationView"/> class.
        /// </summary>
        /// <param name="data">The data of annotation.</param>
        public WpfGroupAnnotationView(GroupAnnotationData data)
            : this(data, new WpfAnnotationViewCollection(data.Items))
        {
            UseCompositeTransformer = false;
        }

        private WpfGroupAnnotationView(GroupAnnotationData data, WpfAnnotationViewCollection viewItems)
            : base(data, viewItems)
        {
            _viewAnnotations = viewItems;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the annotation data collection associated with the annotation.
        /// </summary>
        /// <value>The annotation data collection.</value>
        [Description("Annotation data collection associated with the annotation.")]
        public AnnotationDataCollection DataItems
        {
            get
            {
                return GetRealAnnotationData().Items;
            }
        }

        /// <summary>
        /// Gets the annotation view collection associated with the annotation.
        /// </summary>
        /// <value>The annotation collection.</value>
        [Description("Annotation view collection associated with the annotation.")]
        public WpfAnnotationViewCollection ViewItems
        {
            get
            {
                return _viewAnnotations;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether to use composite transformer.
        /// </summary>
        /// <value>
        /// <b>True</b> if composite transformer is used; otherwise, <b>false</b>.
        /// </value>
        [DefaultValue(false)]
        public bool UseCompositeTransformer
        {
            get
            {
                return Transformer is WpfCompositeInteractionController;
            }
            set
            {
                WpfRectangularAnnotationTransformer rectTransformer = new Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction.WpfRectangularAnnotationTransformer(this);
                rectTransformer.MoveArea = new WpfInteractiveObjectBoundingBoxArea(ResourceStrings.GetTextResource18(), this, Vintasoft.Imaging.UI.VisualTools.UserInteraction.InteractionAreaType.Rectangular, System.Windows.Input.Cursors.SizeAll, false);
                rectTransformer.BoundingBoxArea.IsVisible = true;

                if (value)
                {
                    foreach (WpfInteractionPoint point in rectTransformer.ResizePoints)
                    {
                        point.Radius = 6;
                        point.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(92, 0, 255, 255));
                    }

                    List<IWpfInteractionController> builders = new List<IWpfInteractionController>();

                    for (int i = ViewItems.Count - 1; i >= 0; i--)
                    {
                        WpfAnnotationView view = ViewItems[i];
                        // if the annotation does not have interaction controller
                        // or interaction controller is annotation builder
                        if (view.InteractionController == null || view.InteractionController == view.Builder)
                            // use annotation transformer
                            view.InteractionController = view.Transformer;

                        builders.Add(view.InteractionController);
                    }

                    builders.Add(rectTransformer);

                    Transformer = new WpfCompositeInteractionController(builders.ToArray());
                }
                else
                    Transformer = rectTransformer;

                OnStateChanged();
            }
        }

        #endregion



        #region Methods

        GroupAnnotationData GetRealAnnotationData()
        {
            return Data as GroupAnnotationData;
        }

        /// <summary>
        /// Creates a deep copy of this annotation view.
        /// </summary>
        /// <returns>A deep copy of this annotation view.</returns>
        public override object Clone()
        {
            return new WpfGroupAnnotationView((GroupAnnotationData)Data.Clone());
        }

        #endregion

    }
}
