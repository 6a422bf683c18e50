/*
 * A serializable list of artico objects that also carries a total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class artico_Collection : List<artico>
	{
		private int _totaleRighePerPaginazione;
		public artico_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
