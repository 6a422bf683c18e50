/*
 * A list of AS_Categorie that also holds a paged query's total row count, which
 * AS_Categorie.GetByDataReader reads from the first row and leaves at 0 when absent.
 */
using System.Data.SqlClient;
using System;
using System.Collections.Generic;
using Utility;
using System.IO.Compression;

namespace DB
{
	[Serializable]
	public class AS_Categorie_Collection : List<AS_Categorie>
	{
		#region paginazione
		private int _totaleRighePerPaginazione;

		public AS_Categorie_Collection()
		{
		}

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		#endregion
	}
}
