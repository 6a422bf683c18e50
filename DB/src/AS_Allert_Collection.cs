/*
 * Holds a list of AS_Allert rows plus the query's total row count, which AS_Allert.GetByDataReader
 * reads from the first row's totaleRigheQuery column, else it stays 0.
 */
#region

using System;
using System.Collections.Generic;
using System.Data.SqlClient;



#endregion

namespace DB
{
    /// <summary>
    /// Summary description for Entity Collection Class
    /// </summary>
    [Serializable]
    public class AS_Allert_Collection : List<AS_Allert>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
