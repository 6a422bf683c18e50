/*
 * A list of BUS_Connessioni objects with one extra settable integer, TotaleRighePerPaginazione,
 * which stays zero until a loader assigns it.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
    [Serializable()]
    public class BUS_Connessioni_Collection: List<BUS_Connessioni>
    {
        int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
