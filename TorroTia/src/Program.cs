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
            try
            {
                Application.Run(ClsComune.mdiPrincipale);
            }
            catch (ObjectDisposedException)
            {
                // il menu si chiude ed elimina gia' nel suo caricamento (login non fatto); Mono prova poi a mostrarlo
            }
        }
    }
}
