/*
 * A serializable list of movoff objects that also carries a total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class movoff_Collection : List<movoff>
	{
		private int _totaleRighePerPaginazione;
		public movoff_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
