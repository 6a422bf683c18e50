/*
 * A serializable list of movord objects that also carries a total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class movord_Collection : List<movord>
	{
		private int _totaleRighePerPaginazione;
		public movord_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
