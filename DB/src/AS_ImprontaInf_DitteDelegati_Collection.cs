/*
 * A serializable list of AS_ImprontaInf_DitteDelegati records with a paging total.
 * AS_ImprontaInf_DitteDelegati.GetByDataReader fills the list and sets the total from the first
 * row's totaleRigheQuery column when that column exists.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
    /// <summary>
    /// Summary description for AS_ImprontaInf_DitteDelegati_Collection
    /// </summary>
    [Serializable()]
    public class AS_ImprontaInf_DitteDelegati_Collection : List<AS_ImprontaInf_DitteDelegati>
    {
        #region "Variabili di classe"

        /// <summary>
        /// Stays 0 when the query returns no rows or has no int totaleRigheQuery column.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion "Variabili di classe"

        #region "Costruttori"

        /// <summary>
        /// Builds a Tipo AS_ImprontaInf_DitteDelegati_Collection.
        /// </summary>
        public AS_ImprontaInf_DitteDelegati_Collection()
        {
        }

        #endregion "Costruttori"

        #region "Proprietà"

        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }


        #endregion "Proprietà"
    }
}
