/*
 * A serializable list of leads that also holds one integer, TotaleRighePerPaginazione, which is
 * stored and returned unchanged.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable]
	public class leads_Collection : List<leads>
	{
		private int _totaleRighePerPaginazione;

		public leads_Collection()
		{}

		public int TotaleRighePerPaginazione
		{	
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
