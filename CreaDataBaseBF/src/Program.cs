using System;
using System.Windows.Forms;

namespace CreaDataBaseBF
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static int Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // con le quattro cartelle come argomenti (letti da Frm_ParametriIniziali_Load) si impostano i parametri iniziali
            if (args.Length > 3)
            {
                Application.Run(new Frm_ParametriIniziali());
                return 1;
            }

            Frm_ParametriDB frm = new Frm_ParametriDB();
            Application.Run(frm);

            if (frm.exitCode == 0)
                Console.WriteLine("$$Operazione annullata da Utente$$");

            return frm.exitCode;
        }
    }
}
