using System;
using System.Drawing.Drawing2D;
using System.Windows;
using System.Windows.Media;

using Vintasoft.Imaging.Annotation.Rendering;
using Vintasoft.Imaging.Annotation.Serialization;
using Vintasoft.Imaging.Rendering;
using Vintasoft.Imaging.Rendering.Wpf;
using Vintasoft.Imaging.Wpf;
using Vintasoft.Imaging.Wpf.UI;
using Vintasoft.Imaging.Wpf.UI.VisualTools;
using Vintasoft.Imaging.Wpf.UI.VisualTools.UserInteraction;

namespace Vintasoft.Imaging.Annotation.Wpf.UI
{
    /// <summary>
    /// Arguments used by the <see cref="WpfAnnotationView.AnnotationViewRendering">AnnotationViewRendering</see> event.
    /// </summary>
    public class RenderWpfAnnotationViewEventArgs : EventArgs
    {
        /// <summary>
        /// The context in which the annotation view is rendered.
        /// </summary>
        DrawingContext drawingContext;

        /// <summary>
        /// The drawing surface on which annotation view is rendered.
        /// </summary>
        WpfDrawingSurface drawingSurface;


        /// <summary>
        /// Initializes a new instance of the <see cref="RenderWpfAnnotationViewEventArgs"/> class.
        /// </summary>
        /// <param name="drawingContext">The context in which the annotation view should be drawn.</param>
        /// <param name="drawingSurface">Drawing surface on which annotation view should be drawn.</param>
        public RenderWpfAnnotationViewEventArgs(DrawingContext drawingContext, WpfDrawingSurface drawingSurface)
        {
            this.drawingContext = drawingContext;
            this.drawingSurface = drawingSurface;
        }


        /// <summary>
        /// Gets the context in which the annotation view is rendered.
        /// </summary>
        /// <value>
        /// The context in which the annotation view is rendered.
        /// </value>
        public DrawingContext DrawingContext
        {
            get
            {
                return drawingContext;
            }
        }

        /// <summary>
        /// Gets the drawing surface on which annotation view is rendered.
        /// </summary>
        /// <value>
        /// The drawing surface on which annotation view is rendered.
        /// </value>
        public WpfDrawingSurface DrawingSurface
        {
            get
            {
                return drawingSurface;
            }
        }
    }
}
