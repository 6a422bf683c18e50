/*
 * A serializable list of movmag objects that also carries a total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class movmag_Collection : List<movmag>
	{
		private int _totaleRighePerPaginazione;
		public movmag_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
