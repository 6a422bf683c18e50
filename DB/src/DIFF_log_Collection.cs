/*
 * List of DIFF_log objects. GetByDataReader fills it and sets TotaleRighePerPaginazione from the
 * first row's totaleRigheQuery column, or leaves it at 0.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class DIFF_log_Collection : List<DIFF_log>
	{
		private int _totaleRighePerPaginazione;
		public DIFF_log_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
