using System.Windows.Forms;

namespace BusinessFile
{
    /// <summary>
    /// Oggetti comuni del programma: la form principale (MDI) che contiene le altre.
    /// </summary>
    public static class ClsComune
    {
        public static Form mdiPrincipale;
    }
}
