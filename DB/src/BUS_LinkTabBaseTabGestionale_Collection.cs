/*
 * A List of BUS_LinkTabBaseTabGestionale whose TotaleRighePerPaginazione GetByDataReader fills
 * from the first row's totaleRigheQuery.
 */
using System;
using System.Collections.Generic;


namespace DB
{
	[Serializable()]
	public class BUS_LinkTabBaseTabGestionale_Collection : List<BUS_LinkTabBaseTabGestionale>
	{
		private int _totaleRighePerPaginazione;
		 public BUS_LinkTabBaseTabGestionale_Collection()
        {

       	}
		/// <summary>
		/// Stays 0 when the query returned no totaleRigheQuery column.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione ; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
