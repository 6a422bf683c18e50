/*
 * List of GDPR_Parametri that also carries TotaleRighePerPaginazione, set by GetByDataReader from
 * the first row's totaleRigheQuery column, else 0.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class GDPR_Parametri_Collection : List<GDPR_Parametri>
	{
		private int _totaleRighePerPaginazione;
		public GDPR_Parametri_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
