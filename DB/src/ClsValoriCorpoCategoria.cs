/*
 * Holds one pair for a category body: a StrutturaProspettive record and the text value stored with
 * it, both plain read-write properties without checks.
 */
using System.Data.SqlClient;

namespace DB
{
    public class ClsValoriCorpoCategoria
    {
        private StrutturaProspettive recordStutturaProspettive;
        private string valore;

        public StrutturaProspettive RecordStutturaProspettive
        {
            get { return recordStutturaProspettive; }
            set { recordStutturaProspettive = value; }
        }

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }

    }
}
