/*
 * Serializable list of AS_IndiciConser items that also carries one integer,
 * TotaleRighePerPaginazione, which callers set and read next to the items.
 */
using System;
using System.Collections.Generic;
namespace DB
{
    /// <summary>
    /// Summary description for IndiciConser_Collection
    ///</summary>
    [Serializable]
    public class AS_IndiciConser_Collection : List<AS_IndiciConser>
    {
        /// <summary>
        /// Holds 0 until something assigns TotaleRighePerPaginazione.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public AS_IndiciConser_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}
