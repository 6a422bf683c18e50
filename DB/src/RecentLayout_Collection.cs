/*
 * A List of RecentLayout objects that also carries a total row count for paging, filled by
 * RecentLayout.GetByDataReader.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Xml.Serialization;


namespace DB
{
    [System.Serializable()]
    public class RecentLayout_Collection: List<RecentLayout>
    {

        #region attributi

        /// <summary>
        /// Set from the first row's totaleRigheQuery column when present, otherwise 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion

        #region pubblici
        public RecentLayout_Collection()
        {

        }
        
        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }


        #endregion
    }
}
