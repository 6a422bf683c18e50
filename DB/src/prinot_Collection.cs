/*
 * Holds prinot rows as a list, plus a separately set total row count used for paging.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class prinot_Collection : List<prinot>
	{
		private int _totaleRighePerPaginazione;
		public prinot_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
