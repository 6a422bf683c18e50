/*
 * Lists FE_Stati items and carries a settable total row count alongside them, for paging.
 */
using System;
using System.Collections.Generic;

namespace DB {
	[Serializable]
	public class FE_Stati_Collection : List<FE_Stati> {

		int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione {
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
