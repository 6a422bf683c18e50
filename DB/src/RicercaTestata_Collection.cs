/*
 * A list of RicercaTestata objects that also carries TotaleRighePerPaginazione.
 * RicercaTestata.GetByDataReader sets that count from the first row's totaleRigheQuery column when
 * it is present; otherwise it stays 0.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB {
/// <summary>
///		[Description: Collection di RicercaTestata]
/// </summary>
	[Serializable()]
	public class RicercaTestata_Collection : List<RicercaTestata>
	{
        #region Private Fields

        private Int32 _totaleRighePerPaginazione;

        #endregion
        public RicercaTestata_Collection():base()
		{
		}

        public Int32 TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
