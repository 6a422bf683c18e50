/*
 * A serializable list of AS_Lotti_Corpo records that also carries one integer for the total row
 * count used in paging.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
    /// <summary>
    /// Summary description for AS_Lotti_Corpo_Collection
    /// </summary>
    [Serializable()]
    public class AS_Lotti_Corpo_Collection : List<AS_Lotti_Corpo>
    {
        #region "Variabili di classe"

        /// <summary>
        /// Starts at 0 and keeps that value until a loader or caller assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion "Variabili di classe"

        #region "Costruttori"

        /// <summary>
        /// Builds a Tipo AS_Lotti_Corpo_Collection.
        /// </summary>
        public AS_Lotti_Corpo_Collection()
        {
        }

        #endregion "Costruttori"

        #region "Proprietà"

        /// <summary>
        /// Stores any int as given, with no checks.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }


        #endregion "Proprietà"
    }
}
