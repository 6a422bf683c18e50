using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace DB
{
    /// <summary>
    /// Represents a strongly typed list of instances of the <see cref="AS_ClassiRaggruppamento"/> class.
    /// </summary> 
    [Serializable]
    public class AS_ClassiRaggruppamento_Collection : List<AS_ClassiRaggruppamento>
    {
        private int _totaleRighePerPaginazione;
        public AS_ClassiRaggruppamento_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

     
    }
}
