using System;
using System.Windows.Forms;

namespace VELTADEX.Gui
{
    static class Program
    {
        /// <summary>
        /// FE Gateway: icona nella barra di sistema con il pannello dei parametri.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new FormParametri());
        }
    }
}
