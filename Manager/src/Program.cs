// Manager's Main was not in the repo: the shortest one, as its sibling programs start their forms (FrmManager checks the connection and shows the login).
using System;
using System.Windows.Forms;

namespace Manager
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
            Application.Run(new FrmManager());
        }
    }
}
