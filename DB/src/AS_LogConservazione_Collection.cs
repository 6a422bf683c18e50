using System;
using System.Data.SqlClient;

namespace DB
{	
	/// <summary> 
    /// Classe Collection per oggetto AS_LogConservazione
    /// </summary> 
    [Serializable()]	
    public class AS_LogConservazione_Collection:System.Collections.Generic.List<AS_LogConservazione>
    {
        private int _totaleRighePerPaginazione;
        public AS_LogConservazione_Collection()
            {
            }
        /// <summary>
        /// Totale righe query per paginazione griglia
        /// </summary>
        public int TotaleRighePerPaginazione
            {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
            }
    }
}
