using System;
using System.Collections.Generic;
using System.Reflection;
using Vintasoft.Imaging.Utils;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// <see cref="WpfAnnotationView"/> instances factory.
    /// </summary>
    public static class WpfAnnotationViewFactory
    {
        #region Fields

        static Dictionary<Type, Type> _annotationDataAnnotationViewDictionary;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes the <see cref="WpfAnnotationViewFactory"/> class.
        /// </summary>
        static WpfAnnotationViewFactory()
        {
            _annotationDataAnnotationViewDictionary = new Dictionary<Type, Type>();

            // register standard Annotation.Wpf.UI views for appropriate Annotation Data objects

            RegisterViewForAnnotationData(typeof(RectangleAnnotationData), typeof(WpfRectangleAnnotationView));
            RegisterViewForAnnotationData(typeof(EllipseAnnotationData), typeof(WpfEllipseAnnotationView));
            RegisterViewForAnnotationData(typeof(EmbeddedImageAnnotationData), typeof(WpfImageAnnotationView));
            RegisterViewForAnnotationData(typeof(ReferencedImageAnnotationData), typeof(WpfReferencedImageAnnotationView));
            RegisterViewForAnnotationData(typeof(TextAnnotationData), typeof(WpfTextAnnotationView));
            RegisterViewForAnnotationData(typeof(StickyNoteAnnotationData), typeof(WpfStickyNoteAnnotationView));
            RegisterViewForAnnotationData(typeof(FreeTextAnnotationData), typeof(WpfFreeTextAnnotationView));
            RegisterViewForAnnotationData(typeof(LeaderLineAnnotationData), typeof(WpfLeaderLineAnnotationView));
            RegisterViewForAnnotationData(typeof(StampAnnotationData), typeof(WpfStampAnnotationView));
            RegisterViewForAnnotationData(typeof(LinkAnnotationData), typeof(WpfLinkAnnotationView));
            RegisterViewForAnnotationData(typeof(LineAnnotationData), typeof(WpfLineAnnotationView));
            RegisterViewForAnnotationData(typeof(LinesAnnotationData), typeof(WpfLinesAnnotationView));
            RegisterViewForAnnotationData(typeof(PolygonAnnotationData), typeof(WpfPolygonAnnotationView));
            RegisterViewForAnnotationData(typeof(RulerAnnotationData), typeof(WpfRulerAnnotationView));
            RegisterViewForAnnotationData(typeof(RulersAnnotationData), typeof(WpfRulersAnnotationView));
            RegisterViewForAnnotationData(typeof(AngleAnnotationData), typeof(WpfAngleAnnotationView));
            RegisterViewForAnnotationData(typeof(GroupAnnotationData), typeof(WpfGroupAnnotationView));
            RegisterViewForAnnotationData(typeof(HighlightAnnotationData), typeof(WpfHighlightAnnotationView));
            RegisterViewForAnnotationData(typeof(AnnotationData), typeof(WpfUndefinedAnnotationView));
        }

        #endregion



        #region Methods

        /// <summary>
        /// Registers the view for annotation data.
        /// </summary>
        /// <param name="annotationDataType">Annotation data type.</param>
        /// <param name="annotationViewType">Annotation view type.</param>
        /// <exception cref="ArgumentNullException">
        /// <para><paramref name="annotationDataType"/> is <b>null</b>.</para>
        /// <para>-or-</para>
        /// <para><paramref name="annotationViewType"/> is <b>null</b>.</para>
        /// </exception>
        /// <exception cref="ArgumentException">
        /// <para><paramref name="annotationDataType"/> is not derived from <see cref="AnnotationData"/> class.</para>
        /// <para>-or-</para>
        /// <para><paramref name="annotationViewType"/> is not derived from <see cref="WpfAnnotationView"/> class.</para>
        /// <para>-or-</para>
        /// <para><paramref name="annotationViewType"/> is abstract.</para>
        /// <para>-or-</para>
        /// <para><paramref name="annotationViewType"/> does not have constructor with <paramref name="annotationDataType"/> parameter.</para>
        /// </exception>
        public static void RegisterViewForAnnotationData(
            Type annotationDataType, Type annotationViewType)
        {
            // check the annotation data type
            CheckAnnotationDataType(annotationDataType);
            // check the annotation view type
            CheckAnnotationViewType(annotationViewType);
            // if view has not constructor with annotationDataType parameter
            if (!CheckAnnotationDataViewContructor(annotationDataType, annotationViewType))
                throw new ArgumentException(
                    string.Format(AnnotationResCS.Exception_AnnotationViewHasNotConstructor, annotationViewType, annotationDataType),
                    AnnotationResCS.ArgumentNull_AnnotationViewType);

            // if view for this annotation data is already exists
            if (_annotationDataAnnotationViewDictionary.ContainsKey(annotationDataType))
                // change the annotation view for this annotation data
                _annotationDataAnnotationViewDictionary[annotationDataType] = annotationViewType;
            // if view for this annotation data is not exists
            else
                // register the annotation view for this annotation data
                _annotationDataAnnotationViewDictionary.Add(annotationDataType, annotationViewType);
        }

        /// <summary>
        /// Returns a value indicating whether view for annotation data of specified type is registered.
        /// </summary>
        /// <param name="annotationDataType">Annotation data type.</param>
        /// <returns>
        /// <b>True</b> if view for annotation data of specified type is registered; otherwise, <b>false</b>.
        /// </returns>
        /// <exception cref="ArgumentNullException">
        /// Parameter <paramref name="annotationDataType"/> is <b>null</b>.
        /// </exception>
        /// <exception cref="ArgumentException">
        /// Parameter <paramref name="annotationDataType"/> is not <see cref="AnnotationData"/> type.
        /// </exception>
        public static bool IsViewForAnnotationDataRegistered(Type annotationDataType)
        {
            // check the annotation data type
            CheckAnnotationDataType(annotationDataType);

            return _annotationDataAnnotationViewDictionary.ContainsKey(annotationDataType);
        }

        /// <summary>
        /// Returns the annotation view type for specified annotation data type.
        /// </summary>
        /// <param name="annotationDataType">Annotation data type.</param>
        /// <returns>
        /// Type of annotation view registered for specified annotation data type.
        /// </returns>
        /// <exception cref="ArgumentNullException">
        /// Parameter <paramref name="annotationDataType"/> is <b>null</b>.
        /// </exception>
        /// <exception cref="ArgumentException">
        /// Parameter <paramref name="annotationDataType"/> is not <see cref="AnnotationData"/> type.
        /// </exception>
        public static Type GetViewForAnnotationData(Type annotationDataType)
        {
            // check the annotation data type
            CheckAnnotationDataType(annotationDataType);

            // while view for this annotation data type is unknown
            while (!_annotationDataAnnotationViewDictionary.ContainsKey(annotationDataType))
            {
                // if the base AnnotationData type is reached
                if (annotationDataType == typeof(AnnotationData))
                    // views are not found - return null
                    return null;

                // take type of parent class for searching the view
                annotationDataType = annotationDataType.BaseType;
            }

            // return the view of annotation data
            return _annotationDataAnnotationViewDictionary[annotationDataType];
        }

        /// <summary>
        /// Creates the <see cref="WpfAnnotationView"/> for annotation data.
        /// </summary>
        /// <param name="annotationData">Annotation data.</param>
        /// <returns>
        /// Annotation view.
        /// </returns>
        /// <exception cref="InvalidOperationException">
        /// Annotation data does not have registered <see cref="WpfAnnotationView"/> type.
        /// </exception>
        public static WpfAnnotationView CreateView(AnnotationData annotationData)
        {
            // get the annotation view type
            Type annotationViewType = GetViewForAnnotationData(annotationData.GetType());

            if (annotationViewType == null)
                throw new InvalidOperationException(
                    string.Format(AnnotationResCS.Exception_AnnotationDataHasNotRegisteredWpfAnnotationViewType, annotationData.GetType()));

            // create the annotation view
            return (WpfAnnotationView)Activator.CreateInstance(annotationViewType, annotationData);
        }

        /// <summary>
        /// Determines whether annotation data type is correct.
        /// </summary>
        /// <param name="annotationDataType">Annotation data type.</param>
        /// <exception cref="ArgumentNullException">
        /// Parameter <paramref name="annotationDataType"/> is <b>null</b>.
        /// </exception>
        /// <exception cref="ArgumentException">
        /// Parameter <paramref name="annotationDataType"/> is not <see cref="AnnotationData"/> type.
        /// </exception>
        static void CheckAnnotationDataType(Type annotationDataType)
        {
            if (annotationDataType == null)
                throw new ArgumentNullException(AnnotationResCS.ArgumentNull_AnnotationDataType);

            if (annotationDataType != typeof(AnnotationData) &&
                (!annotationDataType.IsSubclassOf(typeof(AnnotationData))))
                throw new ArgumentException(
                    string.Format(AnnotationResCS.InvalidCast_AnnotationDataTypeIsNotAnnotationDataType, annotationDataType),
                    AnnotationResCS.ArgumentNull_AnnotationDataType);
        }

        /// <summary>
        /// Determines whether view type is correct for annotation view.
        /// </summary>
        /// <param name="annotationViewType">Annotation view type.</param>
        /// <exception cref="ArgumentNullException">
        /// Parameter <paramref name="annotationViewType"/> is <b>null</b>.
        /// </exception>
        /// <exception cref="ArgumentException">
        /// <para>Parameter <paramref name="annotationViewType"/> is not<see cref="WpfAnnotationView"/> type.</para>
        /// <para>-or-</para>
        /// <para>Annotation view type is abstract.</para>
        /// </exception>
        static void CheckAnnotationViewType(Type annotationViewType)
        {
            if (annotationViewType == null)
                throw new ArgumentNullException(AnnotationResCS.ArgumentNull_AnnotationViewType);

            if (!annotationViewType.IsSubclassOf(typeof(WpfAnnotationView)))
                throw new ArgumentException(
                    string.Format(AnnotationResCS.InvalidCast_AnnotationViewTypeIsNotAnnotationViewType, annotationViewType),
                    AnnotationResCS.ArgumentNull_AnnotationViewType);

            if (annotationViewType.IsAbstract)
                throw new ArgumentException(
                    string.Format(AnnotationResCS.ArgAbstract_AnnotationViewType, annotationViewType),
                    AnnotationResCS.ArgumentNull_AnnotationViewType);
        }

        /// <summary>
        /// Determines whether view has the specified annotation data constructor.
        /// </summary>
        /// <param name="annotationDataType">Annotation data type.</param>
        /// <param name="annotationViewType">Annotation view type.</param>
        /// <returns>
        /// <b>True</b> if view if annotation view constructor has specified annotation data constructor; otherwise, <b>false</b>.
        /// </returns>
        static bool CheckAnnotationDataViewContructor(Type annotationDataType, Type annotationViewType)
        {
            ConstructorInfo[] constructors = annotationViewType.GetConstructors();
            Type annotationDataBaseComparedType = typeof(AnnotationData);

            for (int i = 0; i < constructors.Length; i++)
            {
                ParameterInfo[] parameters = constructors[i].GetParameters();

                // if we have only one parameter
                if (parameters.Length == 1)
                {
                    Type paramType = parameters[0].ParameterType;

                    // if parameter is AnnotationData class or creates from AnnotationData class
                    if (paramType == annotationDataBaseComparedType || paramType.IsSubclassOf(annotationDataBaseComparedType))
                        // if annotation data object can be cast to parameter type of the constructor
                        if (annotationDataType == paramType || annotationDataType.IsSubclassOf(paramType))
                            return true;
                }
            }
            return false;
        }

        #endregion
    }
}
