/*
 * A serializable list of anacesp objects that also carries a total row count, set by whoever fills
 * it from a paged query.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class anacesp_Collection : List<anacesp>
	{
		private int _totaleRighePerPaginazione;
		public anacesp_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
