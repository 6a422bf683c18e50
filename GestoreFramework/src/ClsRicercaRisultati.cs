/*
 * Carries one category's search outcome: code, name, match count, the user's permission, the rows
 * found (left null in count mode) and a message.
 */
using System.Data;

namespace GestoreFramework
{
    public class ClsRicercaRisultati
    {
        public int codCategoria { get; set; }
        public string Categoria { get; set; }
        public int numElementiTrovati { get; set; }
        public Utility.ClsStrutture.enumPermessi permesso { get; set; }
        public DataTable dtCategoria { get; set; }
        public string Dettaglio { get; set; }
    }
}
