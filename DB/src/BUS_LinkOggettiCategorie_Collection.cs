/*
 * A paged list of BUS_LinkOggettiCategorie objects that carries one extra number: the query's
 * total row count for paging.
 */
using System;
using System.Collections.Generic;


namespace DB
{
	[Serializable()]
	public class BUS_LinkOggettiCategorie_Collection : List<BUS_LinkOggettiCategorie>
	{
		private int _totaleRighePerPaginazione;
		 public BUS_LinkOggettiCategorie_Collection()
        {

       	}
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione ; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
