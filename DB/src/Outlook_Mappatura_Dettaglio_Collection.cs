/*
 * A List of Outlook_Mappatura_Dettaglio entities that also carries TotaleRighePerPaginazione, an
 * integer total for paging that stays 0 until something sets it.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class Outlook_Mappatura_Dettaglio_Collection : List<Outlook_Mappatura_Dettaglio>
	{
		private int _totaleRighePerPaginazione;
		public Outlook_Mappatura_Dettaglio_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
}
