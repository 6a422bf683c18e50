/*
 * Holds the BUS_CampiBusiness_Temp entities read by one query, plus that query's total row count
 * for paging.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Collection for BUS_CampiBusiness_Temp
	/// </summary>
	[Serializable()]
	public class BUS_CampiBusiness_Temp_Collection: List<BUS_CampiBusiness_Temp>
	{
		private int _totaleRighePerPaginazione;
		public BUS_CampiBusiness_Temp_Collection()
		{}
		/// <summary>
		/// GetByDataReader sets this from the first row's totaleRigheQuery int column; with no rows
		/// or no such column it stays 0.
		/// </summary>
		public int TotaleRighePerPaginazione{get{return _totaleRighePerPaginazione;}set{_totaleRighePerPaginazione=value;}}
	}
}	
