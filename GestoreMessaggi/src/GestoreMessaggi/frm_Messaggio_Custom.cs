/*
 * Builds a message window entirely in code and records which button closed it. Every public
 * constructor chains to the private one, which gets either a fixed question icon or one chosen
 * from the error severity by GetIcona. The private constructor lays out a scrolling message area,
 * the icon, an optional input box and a button row. AddTasti fills the button row from the
 * MessageBoxButtonsBF choice, and the window is then sized to fit. A click or any other close
 * stores the chosen DialogResultBF in ret and the typed text in retInserita, so the caller can
 * read them after the form closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Utility;

namespace GestoreMessaggi
{
    public partial class ClsGestioneMessaggi
    {
        /// <summary>
        /// Finestra dei messaggi: testo, icona per gravità e un tasto per ogni scelta di MessageBoxButtonsBF
        /// </summary>
        public class frm_Messaggio_Custom : RadForm
        {
            /// <summary>tasto premuto</summary>
            public DialogResultBF ret;
            /// <summary>testo inserito (bEditing)</summary>
            public string retInserita = "";

            private PictureBox picIcona;
            private Panel pnlMessaggio;
            private Label lblMessaggio;
            /// <summary>
            /// Shown only when bEditing is true, but its text is copied to retInserita on every
            /// close.
            /// </summary>
            private RadTextBox txtInserita;
            private FlowLayoutPanel pnlTasti;

            /// <summary>
            /// Uses the question icon whatever the message's severity; the tipoErrore constructors
            /// pick the icon through GetIcona instead.
            /// </summary>
            public frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo)
                : this(messaggio, tipo, SystemIcons.Question, false, false)
            {
            }

            public frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo, ClsStrutture.enumTipoErrore tipoErrore)
                : this(messaggio, tipo, tipoErrore, false, false)
            {
            }

            public frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo, ClsStrutture.enumTipoErrore tipoErrore, bool bAllineaTestoSinistra, bool bEditing)
                : this(messaggio, tipo, GetIcona(tipoErrore), bAllineaTestoSinistra, bEditing)
            {
            }

            private frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo, Icon icona, bool bAllineaTestoSinistra, bool bEditing)
            {
                // The title is the running application's product name, not a text supplied by the
                // caller.
                this.Text = Application.ProductName;
                this.FormBorderStyle = FormBorderStyle.FixedDialog;
                this.StartPosition = FormStartPosition.CenterScreen;
                this.MaximizeBox = false;
                this.MinimizeBox = false;
                this.ShowInTaskbar = false;

                // testo in un pannello che scorre quando il messaggio e' lungo (es. eccezioni)
                lblMessaggio = new Label();
                lblMessaggio.Name = "lblMessaggio";
                lblMessaggio.Dock = DockStyle.Top;
                lblMessaggio.Padding = new Padding(8);
                lblMessaggio.TextAlign = bAllineaTestoSinistra ? ContentAlignment.MiddleLeft : ContentAlignment.MiddleCenter;
                lblMessaggio.Text = messaggio;
                // Measures the message wrapped at 560 pixels wide, treating a null message as
                // empty. The label gets 30 pixels more than the text, with a minimum of 70: text
                // 20 pixels high gives 70, and text 900 high gives 930.
                Size testo = TextRenderer.MeasureText(messaggio ?? "", lblMessaggio.Font, new Size(560, 0), TextFormatFlags.WordBreak);
                lblMessaggio.Height = Math.Max(testo.Height + 30, 70);
                pnlMessaggio = new Panel();
                pnlMessaggio.Dock = DockStyle.Fill;
                pnlMessaggio.AutoScroll = true;
                pnlMessaggio.Controls.Add(lblMessaggio);

                picIcona = new PictureBox();
                picIcona.Dock = DockStyle.Left;
                picIcona.Width = 64;
                picIcona.SizeMode = PictureBoxSizeMode.CenterImage;
                picIcona.Image = icona.ToBitmap();

                txtInserita = new RadTextBox();
                txtInserita.Name = "txtInserita";
                txtInserita.Dock = DockStyle.Bottom;
                txtInserita.Visible = bEditing;

                pnlTasti = new FlowLayoutPanel();
                pnlTasti.Dock = DockStyle.Bottom;
                pnlTasti.FlowDirection = FlowDirection.RightToLeft;
                pnlTasti.Height = 40;
                pnlTasti.Padding = new Padding(4);

                // Every case adds at least one button, so CancelButton is set by the end of the
                // switch, which the closing handler relies on. Unlisted values, including OK, get
                // a single OK button; alias names share values, so SiNo gives the YesNo buttons.
                switch (tipo)
                {
                    case MessageBoxButtonsBF.OKCancel: AddTasti(DialogResultBF.OK, "OK", DialogResultBF.Cancel, "Annulla"); break;
                    case MessageBoxButtonsBF.AbortRetryIgnore: AddTasti(DialogResultBF.Abort, "Interrompi", DialogResultBF.Retry, "Riprova", DialogResultBF.Ignore, "Ignora"); break;
                    case MessageBoxButtonsBF.YesNoCancel: AddTasti(DialogResultBF.Yes, "Sì", DialogResultBF.No, "No", DialogResultBF.Cancel, "Annulla"); break;
                    case MessageBoxButtonsBF.YesNo: AddTasti(DialogResultBF.Yes, "Sì", DialogResultBF.No, "No"); break;
                    case MessageBoxButtonsBF.RetryCancel: AddTasti(DialogResultBF.Retry, "Riprova", DialogResultBF.Cancel, "Annulla"); break;
                    // The captions are Sì and No, but the results are Option1 and Option2, not Yes
                    // and No.
                    case MessageBoxButtonsBF.OptionCancelVersion: AddTasti(DialogResultBF.Option1, "Sì", DialogResultBF.Option2, "No", DialogResultBF.Cancel, "Annulla"); break;
                    case MessageBoxButtonsBF.OptionCorrenteTutteAnnulla: AddTasti(DialogResultBF.OnlyThis, "Corrente", DialogResultBF.All, "Tutte", DialogResultBF.Cancel, "Annulla"); break;
                    default: AddTasti(DialogResultBF.OK, "OK"); break;
                }

                // The Fill panel is added first and the bottom strips last. Docking lays out the
                // last-added control first, so the buttons sit at the very bottom, the input box
                // above them and the icon on the left, and the message panel fills whatever space
                // remains.
                this.Controls.Add(pnlMessaggio);
                this.Controls.Add(picIcona);
                this.Controls.Add(txtInserita);
                this.Controls.Add(pnlTasti);

                // Width fits the text or the buttons, whichever needs more: text 200 wide with
                // three buttons gives max(310, 420) = 420. Height caps the message area at 500, so
                // the panel scrolls beyond that, then adds the 40-pixel button row and, only when
                // editing, the input box.
                this.ClientSize = new Size(Math.Max(testo.Width + 110, 120 + 100 * pnlTasti.Controls.Count),
                    Math.Min(lblMessaggio.Height, 500) + pnlTasti.Height + (bEditing ? txtInserita.Height : 0));
                this.FormClosing += frm_Messaggio_Custom_FormClosing;
            }

            /// <summary>
            /// Only INFORMAZIONE and ATTENZIONE get their own icons; any other severity, such as
            /// Bloccante or Finestra, shows the error icon.
            /// </summary>
            private static Icon GetIcona(ClsStrutture.enumTipoErrore tipoErrore)
            {
                if (tipoErrore == ClsStrutture.enumTipoErrore.INFORMAZIONE) return SystemIcons.Information;
                if (tipoErrore == ClsStrutture.enumTipoErrore.ATTENZIONE) return SystemIcons.Warning;
                return SystemIcons.Error;
            }

            // nome del tasto per risposta (i valori hanno piu' nomi)
            private static readonly string[] NomiTasti = { "", "OK", "Cancel", "Abort", "Retry", "Ignore", "Yes", "No", "Option1", "Option2", "OnlyThis", "All" };

            /// <summary>
            /// scelte holds pairs of a DialogResultBF and its caption. Walking the pairs backwards
            /// makes the last choice the first button added, so it becomes CancelButton, while the
            /// first choice (i == 0) becomes AcceptButton. For YesNo, No takes Esc and Yes takes
            /// Enter; with a single OK, both are the same button.
            /// </summary>
            private void AddTasti(params object[] scelte)
            {
                // da destra a sinistra: l'ultima scelta resta a destra
                for (int i = scelte.Length - 2; i >= 0; i -= 2)
                {
                    RadButton btn = new RadButton();
                    btn.Name = "btn" + NomiTasti[(int)(DialogResultBF)scelte[i]];
                    btn.Text = (string)scelte[i + 1];
                    btn.Tag = scelte[i];
                    btn.Size = new Size(90, 26);
                    btn.Click += btn_Click;
                    if (i == 0) this.AcceptButton = btn;
                    if (this.CancelButton == null) this.CancelButton = btn;
                    pnlTasti.Controls.Add(btn);
                }
            }

            private void btn_Click(object sender, EventArgs e)
            {
                // Tag holds the boxed DialogResultBF set in AddTasti. ret is set before Close, so
                // the closing handler sees a non-zero value and keeps it.
                ret = (DialogResultBF)((Control)sender).Tag;
                retInserita = txtInserita.Text;
                this.Close();
            }

            // chiusura senza tasto (Esc, X): vale come il tasto di annullamento
            private void frm_Messaggio_Custom_FormClosing(object sender, FormClosingEventArgs e)
            {
                // No DialogResultBF member is 0, so 0 means no button has set ret. The cancel
                // button's value is used instead: a YesNo window closed with the X returns No.
                if (ret == 0)
                {
                    ret = (DialogResultBF)((Control)this.CancelButton).Tag;
                    retInserita = txtInserita.Text;
                }
            }
        }
    }
}
