using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
#region USING

using System.Windows.Media;
using System.Windows.Media.Imaging;

using Vintasoft.Imaging.ImageProcessing;
using Vintasoft.Imaging.Utils;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.Utils;
using Vintasoft.Imaging.Wpf.UI;

#endregion

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Collection of WPF annotation views.
    /// </summary>
    [LicenseProvider(typeof(Vintasoft.Imaging.VintasoftLicenseProvider))]
    public sealed class WpfAnnotationViewCollection : Collection<WpfAnnotationView>, ICloneable, IDisposable
    {

        #region Fields

        UIElementMasterCollection<WpfAnnotationView> masterCollection;

        bool isInClearItems = false;

        AnnotationDataCollection dataCollection;

        int slaveCollectionRemovalSensitivity = 0;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollection"/> class.
        /// </summary>
        public WpfAnnotationViewCollection(AnnotationDataCollection dataCollection)
            : this(new UIElementMasterCollection<WpfAnnotationView>())
        {
            this.dataCollection = dataCollection;
            for (int i = 0; i < dataCollection.Count; i++)
                masterCollection.Add(WpfAnnotationViewFactory.CreateView(dataCollection[i]));
            if (System.ComponentModel.LicenseManager.CurrentContext.UsageMode != System.ComponentModel.LicenseUsageMode.Designtime)
            {
                System.ComponentModel.License license = null;
                System.ComponentModel.LicenseManager.IsValid(GetType(), this, out license);
                if (license != null)
                {
                    license.Dispose();
                    license = null;
                }
            }
            this.dataCollection.Changed += new CollectionChangeEventHandler<AnnotationData>(dataCollection_Changed);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollection"/> class.
        /// </summary>
        private WpfAnnotationViewCollection(UIElementMasterCollection<WpfAnnotationView> masterCollection) : base(masterCollection)
        {
            this.masterCollection = masterCollection;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewCollection"/> class.
        /// </summary>
        private WpfAnnotationViewCollection(WpfAnnotationViewCollection wpfAnnotationViewCollection)
            : this(new UIElementMasterCollection<WpfAnnotationView>())
        {
            dataCollection = (AnnotationDataCollection)wpfAnnotationViewCollection.dataCollection.Clone();
            for (int i = 0; i < dataCollection.Count; i++)
                masterCollection.Add((WpfAnnotationView)wpfAnnotationViewCollection[i].Clone());
            dataCollection.Changed += new CollectionChangeEventHandler<AnnotationData>(dataCollection_Changed);
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the <see cref="AnnotationDataCollection"/> object that conatins <see cref="AnnotationData"/> objects associated with this <see cref="WpfAnnotationView"/> collection.
        /// </summary>
        /// <value>
        /// The <see cref="AnnotationDataCollection"/> object that conatins <see cref="AnnotationData"/>
        /// objects associated with this <see cref="WpfAnnotationView"/> collection.
        /// </value>
        public AnnotationDataCollection DataCollection
        {
            get
            {
                return dataCollection;
            }
        }

        /// <summary>
        /// Returns the last index value.
        /// </summary>
        internal int GetLastIndex()
        {
            return slaveCollectionRemovalSensitivity;
        }

        /// <summary>
        /// Sets the last index value.
        /// </summary>
        internal void SetLastIndex(int value)
        {
            slaveCollectionRemovalSensitivity = value;
        }

        #endregion



        #region Methods

        #region PUBLIC

        /// <summary>
        /// Returns array of <see cref="WpfAnnotationView"/> objects that are a part of this collection.
        /// </summary>
        /// <returns>Array of <see cref="WpfAnnotationView"/> objects that are a part of this collection.</returns>
        public WpfAnnotationView[] ToArray()
        {
            return masterCollection.ToArray();
        }

        /// <summary>
        /// Finds the view of specific annotation data.
        /// </summary>
        /// <param name="data">The annotation data.</param>
        /// <returns>
        /// The view of specific annotation data.
        /// </returns>
        public WpfAnnotationView FindView(AnnotationData data)
        {
            // if view is a part of collection
            int index = GetIndexOfData(data);
            if (index >= 0)
                return masterCollection[index];
            for (int i = 0; i < masterCollection.Count; i++)
            {
                WpfCompositeAnnotationView compView = masterCollection[i] as WpfCompositeAnnotationView;
                if (compView != null)
                {
                    // if composite view contains specified view
                    WpfAnnotationView view = compView.FindView(data);
                    if (view != null)
                        return view;
                }
            }
            return null;
        }

        /// <summary>
        /// Draws the annotations on the <see cref="VintasoftImage"/>.
        /// </summary>
        /// <param name="image">
        /// The image.
        /// </param>
        /// <param name="backgroundImage">
        /// The image, to that transformation matrix must be applied before drawing the annotations.
        /// </param>
        public void Draw(VintasoftImage image, VintasoftImage backgroundImage)
        {
            Draw(image, backgroundImage, Matrix.Identity);
        }

        /// <summary>
        /// Draws the annotations on the <see cref="VintasoftImage"/>.
        /// </summary>
        /// <param name="image">
        /// The image.
        /// </param>
        /// <param name="backgroundImage">
        /// The image, to that transformation matrix must be applied before drawing the annotations.
        /// </param>
        /// <param name="transform">
        /// The transformation matrix that must be applied before drawing the annotations.
        /// </param>
        public void Draw(VintasoftImage image, VintasoftImage backgroundImage, Matrix transform)
        {
            if (Count > 0)
            {
                // if image has unsupported pixel format
                if ((image.BitsPerPixel <= 8) || (image.BitsPerPixel == 16))
                {
                    // change the pixel format of image
                    ChangePixelFormatCommand changePixelFormatCommand = new ChangePixelFormatCommand(PixelFormat.Rgb24bpp);
                    changePixelFormatCommand.ExecuteInPlace(image);
                }

                // get image size
                int width = image.Width;
                int height = image.Height;

                // create bitmap to draw the annotations
                RenderTargetBitmap bmp = new RenderTargetBitmap(width, height, 96, 96, System.Windows.Media.PixelFormats.Pbgra32);

                // create a drawing surface
                WpfDrawingSurface drawingSurface = new WpfImageDrawingSurface(backgroundImage);
                drawingSurface.Transform.Append(transform);

                // create visual bitmap with annotations
                DrawingVisual visual = new DrawingVisual();
                using (DrawingContext drawingContext = visual.RenderOpen())
                {
                    Render(drawingContext, drawingSurface);

                    // create formatted text
                    System.Windows.Media.FormattedText formattedText = new System.Windows.Media.FormattedText(
                    AnnotationResources.WpfEvaluationString,
                    System.Globalization.CultureInfo.InvariantCulture,
                    System.Windows.FlowDirection.LeftToRight,
                    new System.Windows.Media.Typeface(
                        new System.Windows.Media.FontFamily("Arial"),
                        System.Windows.FontStyles.Normal,
                        System.Windows.FontWeights.Bold,
                        System.Windows.FontStretches.Normal),
                    14,
                    System.Windows.Media.Brushes.Black);

                    // convert formattedText to a drawing geometry
                    System.Windows.Media.Geometry geometry = formattedText.BuildGeometry(new System.Windows.Point(0, 0));
                    System.Windows.Rect geometryBounds = geometry.Bounds;
                    System.Windows.Media.Matrix matrix = new System.Windows.Media.Matrix();
                    matrix.Translate((image.Width - geometryBounds.Width) / 2d, 5);
                    geometry.Transform = new System.Windows.Media.MatrixTransform(matrix);
                    geometryBounds = geometry.Bounds;
                    geometryBounds.Inflate(5f, 5f);

                    // calculate the resolution scale
                    float horResolutionScale = 96 / image.Resolution.Horizontal;
                    float verResolutionScale = 96 / image.Resolution.Vertical;

                    // scale the bounding rectangle and the formattedText drawing geometry
                    geometryBounds.X *= horResolutionScale;
                    geometryBounds.Y *= verResolutionScale;
                    geometryBounds.Width *= horResolutionScale;
                    geometryBounds.Height *= verResolutionScale;
                    matrix.Scale(horResolutionScale, verResolutionScale);
                    geometry.Transform = new System.Windows.Media.MatrixTransform(matrix);

                    // fill the bounding rectangle of formattedText with white color
                    drawingContext.DrawRectangle(
                        System.Windows.Media.Brushes.White,
                        null,
                        geometryBounds);

                    // draw the formattedText 
                    drawingContext.DrawGeometry(System.Windows.Media.Brushes.Black, null, geometry);
                }

                // render annotations on the bitmap
                bmp.Render(visual);

                // create image with annotations
                using (VintasoftImage annotationImage = VintasoftImageConverter.FromBitmapSource(bmp))
                {
                    // create overlay command
                    OverlayCommand overlayCommand = new OverlayCommand(annotationImage);
                    overlayCommand.Transparency = true;

                    // draw alpha channel of annotation image on the original image
                    overlayCommand.ExecuteInPlace(image);
                }
            }
        }

        /// <summary>
        /// Renders the children annotations on the drawing context.
        /// </summary>
        public void Render(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            for (int i = 0; i < Count; i++)
                this[i].Render(drawingContext, drawingSurface);
        }

        /// <summary>
        /// Removes from the <see cref="AnnotationData"/> collection all items
        /// and dispose them.
        /// </summary>
        public void ClearAndDisposeItems()
        {
            dataCollection.ClearAndDisposeItems();
        }

        #endregion

        #region INTERNAL

        /// <summary>
        /// Releases the resources used by the WpfAnnotationViewCollection.
        /// </summary>
        public void Dispose()
        {
            if (dataCollection != null)
            {
                dataCollection.Changed -= new CollectionChangeEventHandler<AnnotationData>(dataCollection_Changed);
                dataCollection = null;

                WpfAnnotationView[] views = ToArray();

                masterCollection.Clear();
                masterCollection = null;

                foreach (WpfAnnotationView view in views)
                    view.Dispose();
            }
        }

        /// <summary>
        /// Creates and returns a copy of the <see cref="WpfAnnotationViewCollection"/> object.
        /// </summary>
        /// <returns>
        /// A copy of this collection.
        /// </returns>
        public object Clone()
        {
            return new WpfAnnotationViewCollection(this);
        }

        #endregion

        #region PROTECTED

        /// <summary>
        /// Removes all elements from the <see cref="WpfAnnotationViewCollection"/>.
        /// </summary>
        protected override void ClearItems()
        {
            isInClearItems = true;
            try
            {
                dataCollection.Clear();
            }
            finally
            {
                isInClearItems = false;
            }
        }

        /// <summary>
        /// Inserts an element into the <see cref="WpfAnnotationViewCollection"/> at
        /// the specified index.
        /// </summary>
        /// <param name="index">The zero-based index at which item should be inserted.</param>
        /// <param name="item">The <see cref="WpfAnnotationView"/> to insert.</param>
        protected override void InsertItem(int index, WpfAnnotationView item)
        {
            if (Contains(item) || dataCollection.Contains(item.Data))
                throw new InvalidOperationException(AnnotationResources.AnnotationsCollectionAlreadyHaveViewOrData);
            masterCollection.Insert(index, item);
            dataCollection.Insert(index, item.Data);
        }

        /// <summary>
        /// Removes item at the specified index.
        /// </summary>
        /// <param name="index">The index of item that should be removed.</param>
        protected override void RemoveItem(int index)
        {
            isInClearItems = true;
            try
            {
                dataCollection.RemoveAt(index);
            }
            finally
            {
                isInClearItems = false;
            }
        }

        /// <summary>
        /// Replaces the element at the specified index.
        /// </summary>
        /// <param name="index">The zero-based index of the element to replace.</param>
        /// <param name="item">The new value for the element at the specified index.</param>
        protected override void SetItem(int index, WpfAnnotationView item)
        {
            if (masterCollection[index] == item)
                return;
            if (Contains(item) || dataCollection.Contains(item.Data))
                throw new InvalidOperationException(AnnotationResources.AnnotationsCollectionAlreadyHaveViewOrData);
            masterCollection[index] = item;
            dataCollection[index] = item.Data;
        }

        #endregion

        #region INTERNAL

        /// <summary>
        /// Adds the slave collection to the master collection.
        /// </summary>
        internal void AddSlaveCollection2(System.Collections.IList slaveCollection)
        {
            masterCollection.AddSlaveCollection(slaveCollection);
        }

        /// <summary>
        /// Removes the slave collection from the master collection.
        /// </summary>
        internal void RemoveSlaveCollection2(System.Collections.IList slaveCollection)
        {
            masterCollection.RemoveSlaveCollection(slaveCollection);
        }

        #endregion

        #region PRIVATE

        /// <summary>
        /// Handles the Changed event of dataCollection object.
        /// </summary>
        private void dataCollection_Changed(object sender, CollectionChangeEventArgs<AnnotationData> e)
        {
            switch (e.Action)
            {
                case CollectionChangeActionType.Clear:
                    WpfAnnotationView[] removedItems1 = masterCollection.ToArray();
                    masterCollection.Clear();
                    if (!isInClearItems)
                        foreach (WpfAnnotationView removedSubItem in removedItems1)
                            removedSubItem.Dispose();
                    break;
                case CollectionChangeActionType.Insert:
                    if (GetIndexOfData(e.NewValue) < 0)
                    {
                        int insertIndex = dataCollection.IndexOf(e.NewValue);
                        masterCollection.Insert(insertIndex, WpfAnnotationViewFactory.CreateView(e.NewValue));
                    }
                    break;
                case CollectionChangeActionType.SetAt:
                    if (GetIndexOfData(e.NewValue) < 0)
                    {
                        if (!isInClearItems)
                            masterCollection[e.Index].Dispose();
                        masterCollection[e.Index] = WpfAnnotationViewFactory.CreateView(e.NewValue);
                    }
                    break;
                case CollectionChangeActionType.Remove:
                    int removeIndex = GetIndexOfData(e.OldValue);
                    if (removeIndex >= 0)
                    {
                        WpfAnnotationView removedItem = masterCollection[removeIndex];
                        masterCollection.RemoveAt(removeIndex);
                        if (!isInClearItems)
                            removedItem.Dispose();
                    }
                    break;
                case CollectionChangeActionType.Reorder:
                    // get the dictionary of annotation elements where key is annotation data and value is annotation view
                    Dictionary<AnnotationData, WpfAnnotationView> viewsByDatas = new Dictionary<AnnotationData, WpfAnnotationView>();
                    int count = masterCollection.Count;
                    int index = 0;
                    for (index = 0; index < count; index++)
                        viewsByDatas[masterCollection[index].Data] = masterCollection[index];
                    // clear annotation elements collection
                    masterCollection.Clear();
                    // fill annotation elements collection in order that equal sequence of data
                    for (index = 0; index < dataCollection.Count; index++)
                    {
                        masterCollection.Add(viewsByDatas[dataCollection[index]]);
                    }
                    break;
                case CollectionChangeActionType.RemoveRange:
                    WpfAnnotationView[] removedItems = masterCollection.ToArray();
                    masterCollection.Clear();
                    if (!isInClearItems)
                        foreach (WpfAnnotationView removedSubItem in removedItems)
                            removedSubItem.Dispose();
                    for (int i = 0; i < dataCollection.Count; i++)
                    {
                        masterCollection.Add(WpfAnnotationViewFactory.CreateView(dataCollection[i]));
                    }
                    break;
            }
        }

        /// <summary>
            /// Returns index of annotation element in annotations collection.
            /// </summary>
            /// <param name="data">The annotation element.</param>
            /// <returns>
            /// Index of annotation element in annotations collection or -1,
            /// if annotations collections does not contains specified annotation element.
            /// </returns>
            private int GetIndexOfData(AnnotationData data)
            {
                for (int i = 0; i < masterCollection.Count; i++)
                    if (masterCollection[i].Data == data)
                        return i;
                
                return -1;
            }

        #endregion

        #endregion

    }
}
