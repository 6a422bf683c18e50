/*
 * Holds one pair for a base table body: a CampiTabella record and its text value, exposed as plain
 * read-write properties with no validation.
 */
using System.Data.SqlClient;

namespace DB
{
    public class ClsValoriCorpoTabellaBase
    {
        private CampiTabella recordCampiTabella;
        private string valore;

        public CampiTabella RecordCampiTabella
        {
            get { return recordCampiTabella; }
            set { recordCampiTabella = value; }
        }

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }
    }
}
