/*
 * Shows a file produced by the stylesheet in a WebBrowser control that fills a 900x700 form titled
 * with the file path. The constructor only stores the path and builds the layout in code. Loading
 * of the page waits for the form's Load event.
 */
using System;
using System.Windows.Forms;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Visualizza la stampa della fattura elettronica (il file prodotto dal foglio di stile)
    /// </summary>
    public class frm_FE_ViewHtml : TelerikBase
    {
        private readonly string pathFile;
        private WebBrowser browser;

        public frm_FE_ViewHtml(string pathFile)
        {
            this.pathFile = pathFile;
            this.browser = new WebBrowser();
            this.SuspendLayout();
            this.browser.Dock = DockStyle.Fill;
            this.browser.Name = "browser";
            this.ClientSize = new System.Drawing.Size(900, 700);
            this.Controls.Add(this.browser);
            this.Name = "frm_FE_ViewHtml";
            this.Text = pathFile;
            this.Load += new EventHandler(this.frm_FE_ViewHtml_Load);
            this.ResumeLayout(false);
        }

        private void frm_FE_ViewHtml_Load(object sender, EventArgs e)
        {
            // GetFullPath resolves a relative path against the current working directory, which
            // lets the Uri constructor accept it as an absolute file URI.
            browser.Navigate(new Uri(System.IO.Path.GetFullPath(pathFile)));
        }
    }
}
