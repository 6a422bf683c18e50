/*
 * Serializable list of OPERAT objects that also holds a settable total row count for paged
 * results.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class OPERAT_Collection : List<OPERAT>
	{
		private int _totaleRighePerPaginazione;
		public OPERAT_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
