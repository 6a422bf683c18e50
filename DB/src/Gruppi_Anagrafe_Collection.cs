/*
 * List of Gruppi_Anagrafe with one settable integer beside the items, 0 until assigned, matching
 * the paging-total field of FormatiFogli_Collection.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;


namespace DB
{
	[Serializable()]
    public class Gruppi_Anagrafe_Collection : List<Gruppi_Anagrafe>
    {
        
		private int _totaleRighePerPaginazione;
		public Gruppi_Anagrafe_Collection():base() { }

		public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione;  }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
