using System;
using System.Windows.Forms;

namespace DraraNex
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            frmAggiornamenti frm = new frmAggiornamenti();
            
            // recupero parametro di lancio per forzare il riavvio di BF Live
            // la necessita c'è quando la procedura viene lanciata da BF Live, per utenti non amministratori
            if (args != null && args.Length == 1 && args[0].ToLower() == "/live")
            {
                frm.forzaLancioBFLive = true;
            }
   
            Application.Run(frm);
        }
    }
}
