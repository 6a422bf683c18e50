/*
 * List of DIFF_Schedulazione objects that also stores one integer, TotaleRighePerPaginazione,
 * which stays zero until a caller sets it.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class DIFF_Schedulazione_Collection : List<DIFF_Schedulazione>
	{
		private int _totaleRighePerPaginazione;
		public DIFF_Schedulazione_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
