/*
 * A fixed dialog that shows a text label above a progress bar, with no control box and no taskbar
 * entry, so the user cannot close it. The caller sets the label and the range through the
 * properties and then pushes progress with SetProgressBarValue.
 */
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace VELTADEX.Gui
{
    /// <summary>
    /// Avanzamento di scarico e installazione degli aggiornamenti (eventi ProgressBar di BFLive)
    /// </summary>
    public class FormProgressBar : RadForm
    {
        private readonly RadLabel lblProgressBar = new RadLabel();
        private readonly RadProgressBar progressBar = new RadProgressBar();

        public FormProgressBar()
        {
            Text = "BF Live";
            StartPosition = FormStartPosition.CenterScreen;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            ShowInTaskbar = false;
            ClientSize = new Size(420, 70);
            lblProgressBar.SetBounds(10, 10, 400, 20);
            progressBar.SetBounds(10, 36, 400, 22);
            Controls.Add(lblProgressBar);
            Controls.Add(progressBar);
        }

        public string LabelProgressBar
        {
            get { return lblProgressBar.Text; }
            set { lblProgressBar.Text = value; }
        }

        public int MinProgressBar
        {
            get { return progressBar.Minimum; }
            set { progressBar.Minimum = value; }
        }

        public int MaxProgressBar
        {
            get { return progressBar.Maximum; }
            set { progressBar.Maximum = value; }
        }

        public void SetProgressBarValue(int value)
        {
            progressBar.Value1 = value;
            // Pumps pending window messages so the new value and label repaint while the caller
            // keeps working on the UI thread; any other queued input also runs at this point.
            Application.DoEvents();
        }
    }
}
