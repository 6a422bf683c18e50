using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Vintasoft.Imaging;
using Vintasoft.Imaging.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;


namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools
{
    #region WpfAnnotationViewEventArgs

    /// <summary>
    /// <see cref="WpfAnnotationView"/> event data.
    /// </summary>
    public sealed class WpfAnnotationViewEventArgs : EventArgs
    {

        #region Fields

        /// <summary>
        /// Annotation view.
        /// </summary>
        private WpfAnnotationView _annotationView;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewEventArgs"/> class.
        /// </summary>
        /// <param name="annotationView">The annotation view.</param>
        public WpfAnnotationViewEventArgs(WpfAnnotationView annotationView)
        {
            _annotationView = annotationView;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the annotation view.
        /// </summary>
        public WpfAnnotationView AnnotationView
        {
            get
            {
                return _annotationView;
            }
        }

        #endregion

    }

    #endregion

    #region SelectedWpfAnnotationViewCollection

    /// <summary>
    /// Represents the collection of <see cref="WpfAnnotationView"/> objects, which are selected.
    /// </summary>
    /// <remarks>
    /// <para>
    ///  This collection notifies on collection changes using 
    ///  <see cref="Changed"/> event.
    /// </para>
    /// </remarks>
    public class SelectedWpfAnnotationViewCollection : Collection<WpfAnnotationView>
    {

        #region Fields

        /// <summary>
        /// The brush for drawing selections.
        /// </summary>
        Brush _selectedBrush;

        /// <summary>
        /// The pen for drawing selections.
        /// </summary>
        Pen _selectedPen;

        /// <summary>
        /// Occurs when collection is changed.
        /// </summary>
        EventHandler _changed;

        #endregion



        #region Constructors

        internal SelectedWpfAnnotationViewCollection()
        {
        }

        #endregion



        #region Properties

        /// <summary>
        /// Returns the brush for drawing selections.
        /// </summary>
        internal Brush GetSelectionBrush()
        {
            return _selectedBrush;
        }

        /// <summary>
        /// Sets the brush for drawing selections.
        /// </summary>
        /// <param name="value">The brush for drawing selections.</param>
        internal void SetSelectionBrush(Brush value)
        {
            if (_selectedBrush != value)
            {
                _selectedBrush = value;

                for (int i = 0; i < Items.Count; i++)
                    Items[i].SelectionBrush = value;
            }
        }

        /// <summary>
        /// Returns the pen for drawing selections.
        /// </summary>
        internal Pen GetSelectionPen()
        {
            return _selectedPen;
        }

        /// <summary>
        /// Sets the pen for drawing selections.
        /// </summary>
        /// <param name="value">The pen for drawing selections.</param>
        internal void SetSelectionPen(Pen value)
        {
            if (_selectedPen != value)
            {
                _selectedPen = value;

                for (int i = 0; i < Items.Count; i++)
                    Items[i].SelectionPen = value;
            }
        }

        #endregion



        #region Methods

        /// <summary>
        /// Clears the collection and adds specified items to this collection.
        /// </summary>
        /// <param name="items">The annotation views to add.</param>
        public void ClearAndAddRange(WpfAnnotationView[] items)
        {
            // if items are same, do nothing
            if (items.Length == this.Items.Count)
            {
                bool isEqual = false;

                for (int i = 0; i < items.Length && !isEqual; i++)
                {
                    if (items[i] != this.Items[i])
                        isEqual = true;
                }
                if (!isEqual)
                    return;
            }

            WpfAnnotationView[] annotationViews = ToArray();

            this.Items.Clear();

            for (int i = 0; i < annotationViews.Length; i++)
                ViewDeactivated(annotationViews[i]);

            for (int i = 0; i < items.Length; i++)
            {
                this.Items.Add(items[i]);
                ViewActivated(items[i]);
            }

            OnChanged();
        }

        /// <summary>
        /// Adds items to this collection.
        /// </summary>
        /// <param name="items">The annotation views to add.</param>
        public void AddRange(WpfAnnotationView[] items)
        {
            if (items.Length > 0)
            {
                for (int i = 0; i < items.Length; i++)
                {
                    this.Items.Add(items[i]);
                    ViewActivated(items[i]);
                }

                OnChanged();
            }
        }

        /// <summary>
        /// Converts this collection to array.
        /// </summary>
        public WpfAnnotationView[] ToArray()
        {
            WpfAnnotationView[] viewArray = new WpfAnnotationView[this.Count];
            this.Items.CopyTo(viewArray, 0);
            return viewArray;
        }

        #region Collection<WpfAnnotationView> members

        protected override void ClearItems()
        {
            if (this.Items.Count > 0)
            {
                WpfAnnotationView[] annotationViews = ToArray();

                this.Items.Clear();

                for (int i = 0; i < annotationViews.Length; i++)
                    ViewDeactivated(annotationViews[i]);

                OnChanged();
            }
        }

        protected override void InsertItem(int index, WpfAnnotationView item)
        {
            if (!this.Items.Contains(item))
            {
                base.InsertItem(index, item);

                ViewActivated(item);

                OnChanged();
            }
        }

        protected override void RemoveItem(int index)
        {
            WpfAnnotationView view = this.Items[index];
            base.RemoveItem(index);
            ViewDeactivated(view);

            OnChanged();
        }

        protected override void SetItem(int index, WpfAnnotationView item)
        {
            if (this.Items[index] != item)
            {
                if (this.Items.Contains(item))
                {
                    WpfAnnotationView annotationView = Items[index];
                    Items.RemoveAt(index);
                    ViewDeactivated(annotationView);
                }
                else
                {
                    base.SetItem(index, item);
                    ViewActivated(item);
                }

                OnChanged();
            }
        }

        #endregion

        /// <summary>
        /// Called when new annotation view is activated.
        /// </summary>
        /// <param name="annotationView">The annotation view.</param>
        private void ViewActivated(WpfAnnotationView annotationView)
        {
            annotationView.SelectionBrush = GetSelectionBrush();
            annotationView.SelectionPen = GetSelectionPen();
            annotationView.SetSelected(true);
        }

        /// <summary>
        /// Called when annotation vies is deactivated.
        /// </summary>
        /// <param name="annotationView">The annotation view.</param>
        private void ViewDeactivated(WpfAnnotationView annotationView)
        {
            annotationView.SetSelected(false);
        }

        /// <summary>
        /// Called when items in this collection has been changed.
        /// </summary>
        private void OnChanged()
        {
            if (_changed != null)
                _changed(this, EventArgs.Empty);
        }

        #endregion



        #region Events

        /// <summary>
        /// Occurs when collection is changed.
        /// </summary>
        public event EventHandler Changed
        {
            add
            {
                _changed += value;
            }
            remove
            {
                _changed -= value;
            }
        }

        #endregion

    }

    #endregion

}
