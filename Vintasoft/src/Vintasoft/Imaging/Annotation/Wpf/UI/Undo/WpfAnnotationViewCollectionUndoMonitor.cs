/*
 * Turns add, insert, remove and clear changes of an annotation view collection into collection
 * undo actions, and attaches a per-view undo monitor to every view already present or added later.
 * The data collection's Changing event snapshots the view collection, and the Changed event
 * records that snapshot as the state of a new action and then disposes it, so the two events are
 * expected in pairs. An annotation added with an empty location is treated as still being built:
 * its recording waits until its bool property named by GetTextResource07 goes from true to false,
 * and a click seen during building suppresses it.
 */
using System;
using Vintasoft.Imaging.Undo;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.Undo
{
    /// <summary>
    /// Monitors modifications in the <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/>.
    /// </summary>
    /// <seealso cref="WpfAnnotationViewCollectionUndoAction"/>
    /// <seealso cref="WpfAnnotationViewUndoAction"/>
    /// <seealso cref="WpfAnnotationViewUndoMonitor"/>
    public class WpfAnnotationViewCollectionUndoMonitor : UndoMonitor
    {

        #region Fields

        /// <summary>
        /// The AnnotationViewCollection object that generates the save events.
        /// </summary>
        WpfAnnotationViewCollection _annotationViewCollection;

        /// <summary>
        /// Clone of the views taken in the Changing handler; it becomes the state stored with the
        /// next collection action and is disposed once recorded or when the next change begins.
        /// </summary>
        WpfAnnotationViewCollection _beforeCollectionChanging;

        /// <summary>
        /// Set when the builder of an annotation still being built reports a click; when the
        /// building flag then ends, the addition is not recorded and the annotation is remembered
        /// in _movedAnnotationData.
        /// </summary>
        bool _isClearAction = false;

        /// <summary>
        /// Annotation whose building ended after a click; a later Remove of exactly this item with
        /// no new value records no undo action.
        /// </summary>
        AnnotationData _movedAnnotationData;

        /// <summary>
        /// Arguments of the Add that created an annotation still being built, kept so the postponed
        /// action can use them as its action source.
        /// </summary>
        CollectionChangeEventArgs<AnnotationData> _collectionChangingEventArgs;

        /// <summary>
        /// False tells the Changed handler not to record: either the data collection held more
        /// items than the views when Changing fired, or an addition is waiting for its building to
        /// end.
        /// </summary>
        bool _isOperationCorrect = true;

        #endregion


        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollectionUndoMonitor"/> class.
        /// </summary>
        /// <param name="undoManager">The undo manager whose actions will be used to store modifications the image collection.</param>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        public WpfAnnotationViewCollectionUndoMonitor(UndoManager undoManager, WpfAnnotationViewCollection annotationViewCollection)
            : base(undoManager)
        {
            _annotationViewCollection = annotationViewCollection;

            // Hooks the data collection's events rather than the view collection's, and gives each
            // existing view its own monitor; those monitor instances are not kept in any field
            // here.
            AddSavingPeriod(_annotationViewCollection);
        }

        #endregion


        #region Properties

        int _index = 0;

        /// <summary>
        /// Gets the index.
        /// </summary>
        internal int GetIndex()
        {
            return _index;
        }

        /// <summary>
        /// Sets the index.
        /// </summary>
        internal void SetIndex(int value)
        {
            _index = value;
        }

        #endregion


        #region Methods

        /// <summary>
        /// Releases the resources used by the current instance of the <see cref="T:System.ComponentModel.Component"/> class.
        /// </summary>
        public override void Dispose()
        {
            base.Dispose();

            // Detaches only this monitor's two collection handlers; the per-view monitors created
            // earlier keep their own subscriptions.
            RemoveSavingPeriod(_annotationViewCollection);
        }

        /// <summary>
        /// Adds the saving period.
        /// </summary>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        void AddSavingPeriod(WpfAnnotationViewCollection annotationViewCollection)
        {
            AnnotationDataCollection annotationDataCollection = annotationViewCollection.DataCollection;

            foreach (WpfAnnotationView annotationView in annotationViewCollection)
            {
                new WpfAnnotationViewUndoMonitor(UndoManager, annotationViewCollection, annotationView);
            }

            annotationDataCollection.Changing += annotationDataCollection_Changing;
            annotationDataCollection.Changed += annotationViewCollection_Changed;
        }

        /// <summary>
        /// Removes the saving period.
        /// </summary>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        void RemoveSavingPeriod(WpfAnnotationViewCollection annotationViewCollection)
        {
            // The null checks let Dispose run even when the collection or its data collection is
            // null.
            if (annotationViewCollection != null &&
                annotationViewCollection.DataCollection != null)
            {
                AnnotationDataCollection annotationDataCollection = annotationViewCollection.DataCollection;
                annotationDataCollection.Changing -= annotationDataCollection_Changing;
                annotationDataCollection.Changed -= annotationViewCollection_Changed;
            }
        }

        /// <summary>
        /// The WpfAnnotationViewCollection has changes.
        /// </summary>
        /// <param name="sender">The object that is the source of the event.</param>
        /// <param name="e">E.</param>
        void annotationDataCollection_Changing(object sender, CollectionChangeEventArgs<AnnotationData> e)
        {
            // Before anything else, an action with a null state is added for the collection if the
            // undo manager holds none for it yet; this runs even while the monitor is disabled or
            // the manager is initializing.
            if (!UndoManager.ContainsActionForSourceObject(_annotationViewCollection))
            {
                WpfAnnotationViewCollectionUndoAction action = new WpfAnnotationViewCollectionUndoAction(
                    _annotationViewCollection);
                UndoManager.AddAction(action, null);
            }

            if (!IsEnabled || UndoManager.IsInitializing)
                return;

            // A snapshot left from an earlier change that was never recorded is disposed before a
            // new one replaces it.
            if (_beforeCollectionChanging != null)
                _beforeCollectionChanging.ClearAndDisposeItems();
            _isOperationCorrect = true;




            // For Clear the data collection itself is cloned and wrapped in a new view collection,
            // instead of cloning the views.
            if (e.Action == CollectionChangeActionType.Clear)
            {
                // save collection as is
                AnnotationDataCollection list = ((AnnotationDataCollection)sender).Clone() as AnnotationDataCollection;
                _beforeCollectionChanging = new WpfAnnotationViewCollection(list);
            }
            else
            {
                // A snapshot of the views is taken only while the data collection has no more
                // items than the view collection; e.g. with 3 data items and 2 views the views lag
                // behind the data, so the flag is cleared and the Changed handler records nothing.
                if (((AnnotationDataCollection)sender).Count <= _annotationViewCollection.Count)
                {
                    // save collection as is
                    _beforeCollectionChanging = _annotationViewCollection.Clone() as WpfAnnotationViewCollection;
                }
                else
                {
                    _isOperationCorrect = false;
                }
            }
        }

        /// <summary>
        /// The WpfAnnotationViewCollection already has changes.
        /// </summary>
        /// <param name="sender">The object that is the source of the event.</param>
        /// <param name="e">E.</param>
        void annotationViewCollection_Changed(object sender, CollectionChangeEventArgs<AnnotationData> e)
        {
            // Every added or inserted view gets a per-view monitor; the one case that waits is an
            // Add, outside manager initialization, of non-group data whose location is still
            // empty.
            if (e.Action == CollectionChangeActionType.Add ||
                e.Action == CollectionChangeActionType.Insert)
            {
                AnnotationData newAnnotationData = e.NewValue;
                WpfAnnotationView newAnnotation = _annotationViewCollection.FindView(newAnnotationData);

                if (e.Action == CollectionChangeActionType.Add && !UndoManager.IsInitializing)
                {
                    // With an empty location, group data is monitored at once; other data is
                    // watched through its PropertyChanged and its builder's Interaction events,
                    // and recording is held back by clearing _isOperationCorrect.
                    if (newAnnotationData.Location.IsEmpty)
                    {
                        if (newAnnotationData is GroupAnnotationData)
                        {
                            new WpfAnnotationViewUndoMonitor(UndoManager, _annotationViewCollection, newAnnotation);
                        }
                        else
                        {
                            // The click flag starts false for each such addition, so only a click
                            // during this build sets it.
                            _isClearAction = false;
                            newAnnotationData.PropertyChanged += new EventHandler<ObjectPropertyChangedEventArgs>(newAnnotationData_PropertyChanged);
                            newAnnotation.Builder.Interaction += new EventHandler<WpfInteractionEventArgs>(builder_Interaction);
                            _collectionChangingEventArgs = e;
                            _isOperationCorrect = false;
                        }
                    }
                    else
                    {
                        new WpfAnnotationViewUndoMonitor(UndoManager, _annotationViewCollection, newAnnotation);
                    }
                }
                else
                {
                    new WpfAnnotationViewUndoMonitor(UndoManager, _annotationViewCollection, newAnnotation);
                }
            }

            // Per-view monitors above are attached even while disabled; only recording stops here.
            if (!IsEnabled || UndoManager.IsInitializing)
                return;

            // Records only when Changing took a snapshot and left the operation marked correct.
            if (_beforeCollectionChanging != null && _isOperationCorrect == true)
            {
                // Removing the annotation whose building ended after a click is not recorded, and
                // the remembered item is forgotten.
                if (e.Action == CollectionChangeActionType.Remove && e.OldValue == _movedAnnotationData && e.NewValue == null)
                {
                    // clear move action
                    _isClearAction = false;
                    _movedAnnotationData = null;
                }
                else
                {
                    // The event arguments become the action source and the pre-change snapshot the
                    // state handed to the undo manager.
                    WpfAnnotationViewCollectionUndoAction action = new WpfAnnotationViewCollectionUndoAction(_annotationViewCollection, e);
                    UndoManager.AddAction(action, _beforeCollectionChanging);
                }
                _isOperationCorrect = true;




                // Once handed to the undo manager, the snapshot is disposed and the field cleared,
                // so the next Changing starts fresh.
                if (_beforeCollectionChanging != null)
                {
                    _beforeCollectionChanging.ClearAndDisposeItems();
                    _beforeCollectionChanging = null;
                }
            }
        }

        /// <summary>
        /// Watches the building flag of an added annotation; only its change from true to false
        /// acts.
        /// </summary>
        void newAnnotationData_PropertyChanged(object sender, ObjectPropertyChangedEventArgs e)
        {
            if (e.PropertyName == ResourceStrings.GetTextResource07())
            {
                if (!((bool)e.NewValue) && (bool)e.OldValue)
                {
                    WpfAnnotationView newAnnotationView;

                    // A click during building means no undo action: the data is remembered so its
                    // removal is ignored later, and the builder handler is detached.
                    if (_isClearAction)
                    {
                        _movedAnnotationData = sender as AnnotationData;
                        newAnnotationView = _annotationViewCollection.FindView(_movedAnnotationData);
                        newAnnotationView.Builder.Interaction -= new EventHandler<WpfInteractionEventArgs>(builder_Interaction);
                        return;
                    }

                    // save the move action
                    WpfAnnotationViewCollectionUndoAction action = new WpfAnnotationViewCollectionUndoAction(
                        _annotationViewCollection,
                        _collectionChangingEventArgs);
                    _collectionChangingEventArgs = null;

                    // The snapshot taken when the Add began is the stored state, and the saved Add
                    // arguments, cleared just above, are the action source.
                    UndoManager.AddAction(action, _beforeCollectionChanging);

                    if (_beforeCollectionChanging != null)
                    {
                        _beforeCollectionChanging.ClearAndDisposeItems();
                        _beforeCollectionChanging = null;
                    }

                    AnnotationData movedAnnotationData = sender as AnnotationData;
                    // Once recorded, the data stops being watched for building, and a per-view
                    // monitor tracks its later edits.
                    movedAnnotationData.PropertyChanged -= newAnnotationData_PropertyChanged;

                    newAnnotationView = _annotationViewCollection.FindView(movedAnnotationData);
                    new WpfAnnotationViewUndoMonitor(UndoManager, _annotationViewCollection, newAnnotationView);
                }
            }
        }

        void builder_Interaction(object sender, WpfInteractionEventArgs e)
        {
            // Only a Click action sets the flag; it is reset at the next deferred Add and after an
            // ignored removal.
            if (e.Action == InteractionAreaAction.Click)
                _isClearAction = true;
        }



        #endregion

    }
}
