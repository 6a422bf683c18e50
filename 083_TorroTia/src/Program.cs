using System;
using System.Windows.Forms;

namespace TorroTia
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            ClsComune.mdiPrincipale = new FrmMenu(null);
            Application.Run(ClsComune.mdiPrincipale);
        }
    }
}
