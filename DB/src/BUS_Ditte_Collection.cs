/*
 * A list of BUS_Ditte objects; BUS_Ditte.GetByDataReader fills it and sets
 * TotaleRighePerPaginazione from the totaleRigheQuery column.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
    [Serializable()]
    public class BUS_Ditte_Collection : List<BUS_Ditte>
    {
		int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
   }
}
