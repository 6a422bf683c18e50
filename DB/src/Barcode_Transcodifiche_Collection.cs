/*
 * Holds the Barcode_Transcodifiche entities read by one query, plus that query's total row count
 * for paging.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Collection for Barcode_Transcodifiche
	/// </summary>
	[Serializable()]
	public class Barcode_Transcodifiche_Collection: List<Barcode_Transcodifiche>
	{
		private int _totaleRighePerPaginazione;
		public Barcode_Transcodifiche_Collection()
		{}
		/// <summary>
		/// GetByDataReader sets this from the first row's totaleRigheQuery int column; with no rows
		/// or no such column it stays 0.
		/// </summary>
		public int TotaleRighePerPaginazione{get{return _totaleRighePerPaginazione;}set{_totaleRighePerPaginazione=value;}}
	}
}	
