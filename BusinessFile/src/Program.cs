using System;
using System.Windows.Forms;

namespace BusinessFile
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
            AppDomain.CurrentDomain.ProcessExit += (s, e) => GestoreFramework.ClsGDPR_Log.InsertLogChiudi(Utility.ClsStrutture.enumTipoProvenienzaLog.BF);

            ClsComune.mdiPrincipale = new FrmMenu(null);
            try
            {
                Application.Run(ClsComune.mdiPrincipale);
            }
            catch (ObjectDisposedException)
            {
                // il menu si chiude ed elimina gia' nel suo caricamento (login annullato, moduli non abilitati); Mono prova poi a mostrarlo
            }
        }
    }
}
