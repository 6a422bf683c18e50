/*
 * Holds a list of AS_TipiDocumento_Testata objects and the total row count that GetByDataReader
 * reads from the first row of a paged result; the count is 0 otherwise.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
    [Serializable]
    public class AS_TipiDocumento_Testata_Collection : List<AS_TipiDocumento_Testata>
    {
        private int _totaleRighePerPaginazione;

        public AS_TipiDocumento_Testata_Collection()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
