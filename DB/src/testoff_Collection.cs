/*
 * Holds a list of testoff rows together with a total row count for paging, which defaults to 0
 * until something sets it.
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
    public class testoff_Collection : List<testoff>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
