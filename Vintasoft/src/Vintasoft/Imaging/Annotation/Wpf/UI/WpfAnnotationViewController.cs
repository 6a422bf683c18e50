using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

#region USING


using Vintasoft.Imaging;
using Vintasoft.Imaging.ImageProcessing;
using Vintasoft.Imaging.Utils;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.Utils;
using Vintasoft.Imaging.Wpf.UI;

#endregion

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Controls the WPF annotations.
    /// </summary>
    public class WpfAnnotationViewController : IDisposable
    {

        #region Fields

        AnnotationDataController dataController;
        Dictionary<AnnotationDataCollection, WpfAnnotationViewCollection> annViewsByAnnDatas = new Dictionary<AnnotationDataCollection, WpfAnnotationViewCollection>();
        object viewsSync = new object();

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfAnnotationViewController"/> class.
        /// </summary>
        /// <param name="dataController">The data controller.</param>
        public WpfAnnotationViewController(AnnotationDataController dataController)
        {
            this.dataController = dataController;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Gets the images collection.
        /// </summary>
        public ImageCollection Images
        {
            get
            {
                return dataController.Images;
            }
        }

        /// <summary>
        /// Gets the data controller.
        /// </summary>
        /// <value>The data controller.</value>
        public AnnotationDataController DataController
        {
            get
            {
                return dataController;
            }
        }

        #endregion



        #region Indexers

        /// <summary>
        /// Returns annotations view.
        /// </summary>
        /// <param name="index">The image index.</param>
        /// <returns>The image annotations.</returns>
        public WpfAnnotationViewCollection this[int index]
        {
            get
            {
                return GetAnnotationsView(index);
            }
        }

        #endregion




        #region Methods

        #region PUBLIC

        /// <summary>
        /// Returns the annotations view collection for specific image.
        /// </summary>
        /// <param name="index">The index of image.</param>
        /// <returns>
        /// Collection of annotations for specific image.
        /// </returns>
        public WpfAnnotationViewCollection GetAnnotationsView(int index)
        {
            return GetAnnotationsView(Images[index]);
        }

        /// <summary>
        /// Returns annotations for specific image.
        /// </summary>
        /// <param name="image">The image.</param>
        /// <returns>
        /// Annotations of specific image.
        /// </returns>
        public WpfAnnotationViewCollection GetAnnotationsView(VintasoftImage image)
        {
            return GetAnnotationsView(dataController.GetAnnotations(image));
        }

        /// <summary>
        /// Returns a copy of image with drawed annotations.
        /// </summary>
        /// <param name="index">Image index.</param>
        /// <returns>
        /// A copy of image with drawed annotations.
        /// </returns>
        public VintasoftImage GetImageWithAnnotations(int index)
        {
            if (index < 0 || index >= Images.Count)
                throw new ArgumentOutOfRangeException(AnnotationResources.ImageIndexOutOfRange);

            VintasoftImage result = (VintasoftImage)Images[index].Clone();

            WpfAnnotationViewCollection view = GetAnnotationsView(index);
            view.Draw(result, Images[index]);
            return result;
        }

        /// <summary>
        /// Marges images of annotations.
        /// </summary>
        public void MergeImagesWithAnnotations(WpfAnnotationViewCollection annotations)
        {
            for (int i = 0; i < Images.Count; i++)
            {
                WpfAnnotationViewCollection view = GetAnnotationsView(i);
                using (VintasoftImage img = (VintasoftImage)Images[i].Clone())
                    view.Draw(Images[i], img);
                view.Clear();
            }
        }

        /// <summary>
        /// Mergines image with annotations.
        /// </summary>
        /// <param name="index">The index.</param>
        public void MergeImageWithAnnotations(int index)
        {
            WpfAnnotationViewCollection annotationCollect = GetAnnotationsView(index);

            using (VintasoftImage img = (VintasoftImage)Images[index].Clone())
                annotationCollect.Draw(Images[index], img);

            annotationCollect.Clear();
        }

        /// <summary>
        /// Mergines image with annotations.
        /// </summary>
        /// <param name="image">The image.</param>
        public void MergeImageWithAnnotations(VintasoftImage image)
        {
            MergeImageWithAnnotations(Images.IndexOf(image));
        }

        #endregion

        #region INTERNAL

        /// <summary>
        /// Releases the resources used by the WpfAnnotationViewController.
        /// </summary>
        public void Dispose()
        {
            if (annViewsByAnnDatas == null)
                return;
            WpfAnnotationViewCollection[] views = new WpfAnnotationViewCollection[annViewsByAnnDatas.Count];
            annViewsByAnnDatas.Values.CopyTo(views, 0);
            annViewsByAnnDatas.Clear();
            annViewsByAnnDatas = null;

            foreach (WpfAnnotationViewCollection view in views)
                view.Dispose();
        }

        #endregion

        #region PRIVATE

        /// <summary>
        /// Returns annotations views for specific annotation data collection.
        /// </summary>
        /// <param name="dataCollection">
        /// The annotation data collection.
        /// </param>
        /// <returns>
        /// The annotations for specific <paramref name="dataCollection"/>.
        /// </returns>
        public WpfAnnotationViewCollection GetAnnotationsView(AnnotationDataCollection dataCollection)
        {
            WpfAnnotationViewCollection annotationCollection;
            lock (viewsSync)
            {
                annViewsByAnnDatas.TryGetValue(dataCollection, out annotationCollection);
                if (annotationCollection == null)
                {
                    annotationCollection = new WpfAnnotationViewCollection(dataCollection);
                    annViewsByAnnDatas[dataCollection] = annotationCollection;
                }
                return annotationCollection;
            }
        }

        #endregion

        #endregion

    }
}
