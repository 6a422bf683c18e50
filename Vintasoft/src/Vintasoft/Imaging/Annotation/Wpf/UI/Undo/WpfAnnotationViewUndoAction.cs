using System;
using Vintasoft.Imaging.Undo;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.Undo
{
    /// <summary>
    /// Defines an undo action that can undo/redo <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> changing.
    /// </summary>
    /// <seealso cref="WpfAnnotationViewCollectionUndoMonitor"/>
    /// <seealso cref="WpfAnnotationViewUndoMonitor"/>
    public class WpfAnnotationViewUndoAction : UndoAction
    {

        #region Fields

        WpfAnnotationViewCollection annotationViewCollection;

        #endregion


        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewUndoAction"/> class.
        /// </summary>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        /// <param name="annotationView">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> object.</param>
        /// <param name="actionSource">The source of undo action.</param>
        public WpfAnnotationViewUndoAction(
            WpfAnnotationViewCollection annotationViewCollection,
            WpfAnnotationView annotationView,
            object actionSource)
            : base(annotationView, actionSource)
        {
            this.annotationViewCollection = annotationViewCollection;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewUndoAction"/> class.
        /// </summary>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        /// <param name="annotationView">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> object.</param>
        public WpfAnnotationViewUndoAction(
            WpfAnnotationViewCollection annotationViewCollection,
            WpfAnnotationView annotationView)
            : this(annotationViewCollection, annotationView, null)
        {
        }

        #endregion


        #region Properties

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
            int index;
            WpfAnnotationView saveAnnotationView;
            lock (annotationViewCollection)
            {
                index = annotationViewCollection.IndexOf(this.Source as WpfAnnotationView);

                if (CurrentState != null && index != -1)
                {
                    saveAnnotationView = CurrentState.Clone() as WpfAnnotationView;
                    annotationViewCollection[index] = saveAnnotationView;

                    SetSource(saveAnnotationView);
                }
            }
        }

        /// <summary>
        /// Returns a <see cref="T:System.String"/> that represents the current <see cref="T:System.Object"/>.
        /// </summary>
        /// <returns>
        /// A <see cref="T:System.String"/> that represents the current <see cref="T:System.Object"/>.
        /// </returns>
        public override string ToString()
        {
            if (this.ActionSource == null)
                return base.ToString();

            return string.Format(ResourceStrings.GetTextResource06(), this.Source, this.ActionSource);
        }

        #endregion

    }
}
