/*
 * Serializable list of testmag records that also carries a settable total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class testmag_Collection : List<testmag>
	{
		private int _totaleRighePerPaginazione;
		public testmag_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
