/*
 * Entry point: it only turns on Windows Forms visual styles and GDI+ default text rendering, then
 * returns.
 */
using System;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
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
        }
    }
}
