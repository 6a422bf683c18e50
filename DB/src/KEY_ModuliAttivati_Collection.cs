/*
 * A list of KEY_ModuliAttivati rows that also carries the paging total, which GetByDataReader
 * reads from the first row's totaleRigheQuery column and which otherwise stays 0.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
    [Serializable]
    public class KEY_ModuliAttivati_Collection : List<KEY_ModuliAttivati>
    {
        private int _totaleRighePerPaginazione = 0;

        public KEY_ModuliAttivati_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
