using System.Windows.Controls;

namespace Vintasoft.Imaging.Annotation.Wpf.UI.VisualTools.UserInteraction
{
    /// <summary>
    /// Provides data for rectangular text annotation transformer's text box events.
    /// </summary>
    public class WpfRectangularTextAnnotationTransformerTextBoxEventArgs : System.EventArgs
    {

        #region Fields

        /// <summary>
        /// Indicates whether event can be canceled.
        /// </summary>
        bool _canCancel;

        /// <summary>
        /// Indicates whether event is canceled.
        /// </summary>
        bool _isCanceled;

        /// <summary>
        /// The text annotation that owns this text box.
        /// </summary>
        IWpfRectangularTextAnnotation _textAnnotation;

        /// <summary>
        /// The text box of WPF annotation transformer.
        /// </summary>
        TextBox _textBox;

        #endregion



        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="WpfRectangularTextAnnotationTransformerTextBoxEventArgs"/> class.
        /// </summary>
        /// <param name="textAnnotation">Text annotation that owns this text box.</param>
        /// <param name="textBox">Text box.</param>
        /// <param name="canCancel">Indicates whether event can be canceled.</param>
        public WpfRectangularTextAnnotationTransformerTextBoxEventArgs(IWpfRectangularTextAnnotation textAnnotation, TextBox textBox, bool canCancel)
        {
            if (textAnnotation == null)
                throw new System.ArgumentNullException("textAnnotation");
            if (textBox == null)
                throw new System.ArgumentNullException("textBox");

            this._textAnnotation = textAnnotation;
            this._textBox = textBox;
            this._canCancel = canCancel;
        }

        #endregion



        #region Properties

        /// <summary>
        /// Returns a value indicating whether event can be canceled.
        /// </summary>
        public bool CanCancel
        {
            get { return _canCancel; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether event is canceled.
        /// </summary>
        public bool Cancel
        {
            get { return _isCanceled; }
            set { _isCanceled = value; }
        }

        /// <summary>
        /// Gets the text annotation.
        /// </summary>
        public IWpfRectangularTextAnnotation TextAnnotation
        {
            get { return _textAnnotation; }
        }

        /// <summary>
        /// Gets the text box of WPF annotation transformer.
        /// </summary>
        public TextBox TextBox
        {
            get { return _textBox; }
        }

        #endregion

    }
}
