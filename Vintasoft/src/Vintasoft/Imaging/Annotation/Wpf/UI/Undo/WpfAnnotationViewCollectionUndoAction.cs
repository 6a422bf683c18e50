using System;
using Vintasoft.Imaging.Undo;


namespace Vintasoft.Imaging.Annotation.Wpf.UI.Undo
{
    /// <summary>
    /// Defines an undo action that can undo/redo <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> changing.
    /// </summary>
    /// <seealso cref="WpfAnnotationViewCollectionUndoMonitor"/>
    public class WpfAnnotationViewCollectionUndoAction : UndoAction
    {

        #region Fields

        ICloneable[] sourceItems;

        #endregion


        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollectionUndoAction"/> class.
        /// </summary>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        /// <param name="actionSource">The source of undo action.</param>
        public WpfAnnotationViewCollectionUndoAction(WpfAnnotationViewCollection annotationViewCollection, object actionSource)
            : base(annotationViewCollection, actionSource)
        {
            sourceItems = new ICloneable[annotationViewCollection.Count];
            for (int i = 0; i < sourceItems.Length; i++)
                sourceItems[i] = annotationViewCollection[i];
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollectionUndoAction"/> class.
        /// </summary>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        public WpfAnnotationViewCollectionUndoAction(WpfAnnotationViewCollection annotationViewCollection)
            : this(annotationViewCollection, null)
        {
        }

        #endregion


        #region Properties

        /// <summary>
        /// Gets the items (of <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> type) that was changed by action.
        /// </summary>
        public override ICloneable[] SourceItems
        {
            get
            {
                return sourceItems;
            }
        }

        /// <summary>
        /// Gets a value indicating whether an undo actions is valid and can be executed.
        /// </summary>
        public override bool IsValid
        {
            get
            {
                return !(this.Source == null);
            }
        }

        #endregion


        #region Methods

        /// <summary>
        /// Restores the source that was stored in the current undo action.
        /// </summary>
        protected override void Undo()
        {
            if (CurrentState == null)
                throw new InvalidOperationException();

            WpfAnnotationViewCollection annotationViewCollection = (this.Source as WpfAnnotationViewCollection);
            WpfAnnotationViewCollection savedAnnotationViewCollection = (this.CurrentState as WpfAnnotationViewCollection);

            annotationViewCollection.DataCollection.Clear();
            annotationViewCollection.Clear();

            // create the items for undo/redo operation
            WpfAnnotationView[] newSourceItems = new WpfAnnotationView[savedAnnotationViewCollection.Count];
            WpfAnnotationView newAnnotationView = null;
            for (int i = 0; i < newSourceItems.Length; i++)
            {
                newAnnotationView = savedAnnotationViewCollection[i].Clone() as WpfAnnotationView;
                newSourceItems[i] = newAnnotationView;

                annotationViewCollection.Add(newAnnotationView);
            }
            sourceItems = newSourceItems;
        }

        /// <summary>
        /// Sets the specified clone item.
        /// </summary>
        /// <param name="oldSourceItem">Source item.</param>
        /// <param name="newSourceItem">Source item clone.</param>
        protected override void SetSourceItem(ICloneable oldSourceItem, ICloneable newSourceItem)
        {
            for (int i = 0; i < sourceItems.Length; i++)
            {
                if (oldSourceItem == sourceItems[i])
                {
                    sourceItems[i] = newSourceItem;
                    break;
                }
            }
        }

        #endregion

    }
}
