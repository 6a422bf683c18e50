/*
 * A serializable list of AS_ImprontaInf_DitteBFDitteImpronta records that also carries one extra
 * integer, the total row count used for paging.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
    /// <summary>
    /// Summary description for AS_ImprontaInf_DitteBFDitteImpronta_Collection
    /// </summary>
    [Serializable()]
    public class AS_ImprontaInf_DitteBFDitteImpronta_Collection : List<AS_ImprontaInf_DitteBFDitteImpronta>
    {
        #region "Variabili di classe"

        /// <summary>
        /// Backing value for TotaleRighePerPaginazione. It starts at 0 and keeps that value unless
        /// a loader or caller assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion "Variabili di classe"

        #region "Costruttori"

        /// <summary>
        /// Builds a Tipo AS_ImprontaInf_DitteBFDitteImpronta_Collection.
        /// </summary>
        public AS_ImprontaInf_DitteBFDitteImpronta_Collection()
        {
        }

        #endregion "Costruttori"

        #region "Proprietà"

        /// <summary>
        /// The property stores whatever int it is given, with no range check.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }


        #endregion "Proprietà"
    }
}
