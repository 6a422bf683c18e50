using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace DB
{
    /// <summary>
    /// Represents a strongly typed list of instances of the <see cref="AS_Categorie_Temp"/> class.
    /// </summary> 
    [Serializable]
    public class AS_Categorie_Temp_Collection : List<AS_Categorie_Temp>
    {
        private int _totaleRighePerPaginazione;
        public AS_Categorie_Temp_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

     
    }
}
