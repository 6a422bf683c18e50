/*
 * Records edits of one annotation view's data as undo actions that store a clone of the view taken
 * before the edit. PropertyChanging clones the view and notes the property, and PropertyChanged
 * records one action once that same property finishes changing. When the bool property named by
 * GetTextResource07 rises to true, a session starts: every property changed until it falls back to
 * false is collected, and one action described by all their names can be recorded if any of them
 * differs from the property named by GetTextResource08. Child changes of composite data are routed
 * into the same two handlers.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using Vintasoft.Imaging.Undo;
using AnnotationRendering;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.Undo
{
    /// <summary>
    /// Monitors modifications in the WpfAnnotationView.
    /// </summary>
    /// <seealso cref="WpfAnnotationViewUndoAction"/>
    /// <seealso cref="WpfAnnotationViewCollectionUndoMonitor"/>
    public class WpfAnnotationViewUndoMonitor : UndoMonitor
    {

        #region Fields

        /// <summary>
        /// The WpfAnnotationView object that generates the save events.
        /// </summary>
        WpfAnnotationView _annotationView;

        /// <summary>
        /// The WpfAnnotationView before property changing.
        /// </summary>
        WpfAnnotationView _beforePropChanging;

        /// <summary>
        /// The collection that contains the WpfAnnotationView object.
        /// </summary>
        WpfAnnotationViewCollection _annotationViewCollection;

        /// <summary>
        /// True between the building flag rising to true and falling back to false.
        /// </summary>
        bool _isAnnotationMoving = false;

        /// <summary>
        /// Name of the single property whose change is pending; empty when none is, which lets the
        /// next PropertyChanging take a new snapshot.
        /// </summary>
        string _lastChangePropertyName = string.Empty;

        /// <summary>
        /// Names changed during a session, each once, in first-seen order; they build the
        /// description of the session's action.
        /// </summary>
        List<string> _propertyNames = new List<string>();

        /// <summary>
        /// Set during a session once a property other than the one named by GetTextResource08
        /// changes; with the session ended it triggers recording.
        /// </summary>
        bool _isMultiPropertyChange = false;

        int _sourceIndex;

        #endregion


        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewUndoMonitor"/> class.
        /// </summary>
        /// <param name="undoManager">The undo manager whose actions will be used to store modifications of the WpfAnnotationView.</param>
        /// <param name="annotationViewCollection">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationViewCollection"/> object.</param>
        /// <param name="annotationView">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> object.</param>
        public WpfAnnotationViewUndoMonitor(UndoManager undoManager, WpfAnnotationViewCollection annotationViewCollection, WpfAnnotationView annotationView)
            : base(undoManager)
        {
            _annotationView = annotationView;
            _annotationViewCollection = annotationViewCollection;

            // Detaching first means this instance never holds its handlers twice on the same data.
            RemoveSavingPeriod(_annotationView);
            AddSavingPeriod(_annotationView);
        }

        #endregion


        #region Properties

        /// <summary>
        /// Gets the source index.
        /// </summary>
        internal int GetSourceIndex()
        {
            return _sourceIndex;
        }

        /// <summary>
        /// Sets the source index.
        /// </summary>
        internal void SetSourceIndex(int value)
        {
            _sourceIndex = value;
        }

        #endregion


        #region Methods

        /// <summary>
        /// Releases the resources used by the current instance of the <see cref="T:ComponentModel.Component"/> class.
        /// </summary>
        public override void Dispose()
        {
            base.Dispose();

            RemoveSavingPeriod(_annotationView);
        }

        /// <summary>
        /// Adds the saving period.
        /// </summary>
        /// <param name="annotationView">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> object.</param>
        void AddSavingPeriod(WpfAnnotationView annotationView)
        {
            AnnotationData annotationData = annotationView.Data;

            annotationData.PropertyChanging += annotationDataView_PropertyChanging;
            annotationData.PropertyChanged += annotationDataView_PropertyChanged;

            // For composite data, item events from its children feed the same handlers, with the
            // sender passed through unchanged.
            if (annotationData is CompositeAnnotationData)
            {
                CompositeAnnotationData groupAnnotation =
                    annotationData as CompositeAnnotationData;
                groupAnnotation.ItemPropertyChanged +=
                    new EventHandler<AnnotationDataPropertyChangedEventArgs>(groupAnnotation_ItemPropertyChanged);
                groupAnnotation.ItemPropertyChanging +=
                    new EventHandler<AnnotationDataPropertyChangingEventArgs>(groupAnnotation_ItemPropertyChanging);
            }
        }

        /// <summary>
        /// Removes the saving period.
        /// </summary>
        /// <param name="annotationView">The <see cref="Vintasoft.Imaging.Annotation.Wpf.UI.WpfAnnotationView"/> object.</param>
        void RemoveSavingPeriod(WpfAnnotationView annotationView)
        {
            // The null checks let the constructor and Dispose call this with a null view or null
            // data.
            if (annotationView != null &&
                annotationView.Data != null)
            {
                AnnotationData annotationData = annotationView.Data;

                annotationData.PropertyChanging -= annotationDataView_PropertyChanging;
                annotationData.PropertyChanged -= annotationDataView_PropertyChanged;

                if (annotationData is CompositeAnnotationData)
                {
                    CompositeAnnotationData groupAnnotation =
                        annotationData as CompositeAnnotationData;
                    groupAnnotation.ItemPropertyChanged -=
                        new EventHandler<AnnotationDataPropertyChangedEventArgs>(groupAnnotation_ItemPropertyChanged);
                    groupAnnotation.ItemPropertyChanging -=
                        new EventHandler<AnnotationDataPropertyChangingEventArgs>(groupAnnotation_ItemPropertyChanging);
                }
            }
        }

        /// <summary>
        /// The annotation data is changing.
        /// </summary>
        /// <param name="sender">The object that is the source of the event.</param>
        /// <param name="e">E.</param>
        void annotationDataView_PropertyChanging(object sender, ObjectPropertyChangingEventArgs e)
        {
            // For referenced-image and group data, the property named by GetTextResource09 going
            // from null to a value is ignored: no baseline action and no snapshot.
            if (sender is ReferencedImageAnnotationData ||
                sender is GroupAnnotationData)
            {
                if (e.PropertyName == ResourceStrings.GetTextResource09() &&
                    e.OldValue == null &&
                    e.NewValue != null)
                {
                    return;
                }
            }

            // Likewise the property named by GetTextResource12 is ignored for free-text and group
            // data.
            if (sender is FreeTextAnnotationData ||
                sender is GroupAnnotationData)
            {
                if (e.PropertyName == ResourceStrings.GetTextResource12()) return;
            }

            // The baseline action is ensured even while the monitor is disabled.
            AddFrontUndoAction();




            if (!IsEnabled) return;

            // A snapshot is taken when no single change is pending outside a session, or when a
            // session has none yet; e.g. Changing for P with an empty pending name stores P and a
            // clone, and a Changing for Q before P finishes keeps P's clone.
            if (!_isAnnotationMoving && _lastChangePropertyName == string.Empty ||
                _isAnnotationMoving && _beforePropChanging == null)
            {
                _lastChangePropertyName = e.PropertyName;
                _beforePropChanging = GetCloneAnnotationView(sender);
            }
            // During a session names are collected on both events; the Contains check keeps each
            // name once.
            if (_isAnnotationMoving && !_propertyNames.Contains(e.PropertyName))
                _propertyNames.Add(e.PropertyName);
        }

        /// <summary>
        /// The annotation data has changed.
        /// </summary>
        /// <param name="sender">The object that is the source of the event.</param>
        /// <param name="e">E.</param>
        void annotationDataView_PropertyChanged(object sender, ObjectPropertyChangedEventArgs e)
        {
            if (!IsEnabled) return;

            if (e.PropertyName == ResourceStrings.GetTextResource07())
            {



                // Rising from false to true opens a session: pending single-property state is
                // dropped, but a clone already taken in PropertyChanging is kept as the session's
                // starting state.
                if (!((bool)e.OldValue) && (bool)e.NewValue)
                {
                    _isAnnotationMoving = true;
                    _isMultiPropertyChange = false;
                    _lastChangePropertyName = string.Empty;
                    _propertyNames.Clear();
                    if (_beforePropChanging == null)
                        _beforePropChanging = GetCloneAnnotationView(sender);
                }
                // Falling from true to false closes the session, which the check below turns into
                // a recorded action if a qualifying property changed.
                if ((bool)e.OldValue && !((bool)e.NewValue))
                    _isAnnotationMoving = false;
            }
            else
            {
                // The |= keeps the flag set for the rest of the session once one property other
                // than the GetTextResource08 one changes.
                _isMultiPropertyChange |= _isAnnotationMoving && e.PropertyName != ResourceStrings.GetTextResource08();
                if (_isAnnotationMoving && !_propertyNames.Contains(e.PropertyName))
                    _propertyNames.Add(e.PropertyName);
            }

            // track one property change only
            if ((_isMultiPropertyChange && !_isAnnotationMoving) ||
                _lastChangePropertyName == e.PropertyName && _beforePropChanging != null)
            {
                // The same null-to-value change of the GetTextResource09 property is skipped here,
                // before any state is reset, so the pending change stays open.
                if (sender is ReferencedImageAnnotationData ||
                sender is GroupAnnotationData)
                {
                    if (e.PropertyName == ResourceStrings.GetTextResource09() &&
                        e.OldValue == null &&
                        e.NewValue != null)
                    {
                        return;
                    }
                }
                // State is reset before the view lookup, so if the view is no longer in the
                // collection the change is dropped without an action.
                _isAnnotationMoving = false;
                _isMultiPropertyChange = false;
                _lastChangePropertyName = string.Empty;
                AnnotationData annotation = sender as AnnotationData;

                WpfAnnotationView annotationView = _annotationViewCollection.FindView(annotation);
                int index = _annotationViewCollection.IndexOf(annotationView);
                if (index == -1)
                    return;

                // The baseline action goes in before the recorded one if the manager holds none
                // for this view.
                AddFrontUndoAction();

                // save action
                string propertyName = string.Empty;
                // A session's description joins its collected names: every name but the last is
                // formatted with GetTextResource10 and the last with GetTextResource11; e.g. names
                // A, B, C give format10(A) + format10(B) + format11(C).
                if (e.PropertyName == ResourceStrings.GetTextResource07())
                {
                    for (int i = 0; i < _propertyNames.Count - 1; i++)
                        propertyName += string.Format(ResourceStrings.GetTextResource10(), _propertyNames[i]);
                    propertyName += string.Format(ResourceStrings.GetTextResource11(), _propertyNames[_propertyNames.Count - 1]);
                    _propertyNames.Clear();
                }
                else
                {
                    // A single change is described by its own property name.
                    propertyName = e.PropertyName;
                }
                WpfAnnotationViewUndoAction action = new WpfAnnotationViewUndoAction(_annotationViewCollection,
                    annotationView, propertyName);



                // The clone taken before the change is the state handed over, then disposed and
                // cleared so the next change takes a fresh one.
                UndoManager.AddAction(action, _beforePropChanging);
                _beforePropChanging.Dispose();
                _beforePropChanging = null;
            }
        }

        void groupAnnotation_ItemPropertyChanging(object sender, AnnotationDataPropertyChangingEventArgs e)
        {
            // Forwards with the original sender and the inner changing arguments, so child edits
            // follow the same snapshot rules.
            annotationDataView_PropertyChanging(sender, e.ChangingArgs);
        }

        void groupAnnotation_ItemPropertyChanged(object sender, AnnotationDataPropertyChangedEventArgs e)
        {
            // Forwards with the original sender and the inner changed arguments, so child edits
            // are recorded like the data's own.
            annotationDataView_PropertyChanged(sender, e.ChangedArgs);
        }

        /// <summary>
        /// Adds undo action in front of the stack.
        /// </summary>
        void AddFrontUndoAction()
        {
            // if annotation view was not removed and this action does not exist in the UndoManager
            if (!UndoManager.ContainsActionForSourceObject(_annotationView) &&
                _annotationViewCollection.IndexOf(_annotationView) != -1)
            {
                // The baseline action has no state and no action source.
                WpfAnnotationViewUndoAction action = new WpfAnnotationViewUndoAction(_annotationViewCollection,
                    _annotationView);
                UndoManager.AddAction(action, null);
            }
        }

        /// <summary>
        /// Gets the clone annotation view.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <returns>The WpfAnnotationView object.</returns>
        WpfAnnotationView GetCloneAnnotationView(object sender)
        {
            AnnotationData annotation = sender as AnnotationData;
            WpfAnnotationView annotationView = _annotationViewCollection.FindView(annotation);
            // Returns null when the data has no view in the collection, leaving the snapshot
            // empty.
            if (annotationView == null)
                return null;
            else
                return annotationView.Clone() as WpfAnnotationView;
        }

        #endregion

    }
}
