/*
 * List of FE_TipoDocumento filled by GetByDataReader, which also sets TotaleRighePerPaginazione
 * from a totaleRigheQuery column on the first row when present.
 */
using System;
using System.Collections.Generic;
using DB;

namespace DB {
	[Serializable]
	public class FE_TipoDocumento_Collection : List<FE_TipoDocumento>
	{
		private int _totaleRighePerPaginazione;
		public FE_TipoDocumento_Collection()
		{
		}
		public int TotaleRighePerPaginazione
		{
		    get { return _totaleRighePerPaginazione; }
		    set { _totaleRighePerPaginazione = value; }
		}

		

	}
}
