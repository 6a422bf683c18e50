/*
 * A serializable list of KEY_DatiLicenza entities that also holds a total row count for paging,
 * which its property stores and returns unchanged.
 */
using System;
using System.Data.SqlClient;
using System.Data.Common;
using System.Collections.Generic;
namespace DB 
{ 
	[Serializable()]
	public class KEY_DatiLicenza_Collection : List<KEY_DatiLicenza>
	{
		/// <summary>
		/// This is zero until set, and is kept apart from the list's own Count.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public KEY_DatiLicenza_Collection()
		{
		}
		
		public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

	}
}
