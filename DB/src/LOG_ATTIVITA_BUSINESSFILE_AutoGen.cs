/*
 * Defines a list type for LOG_ATTIVITA_BUSINESSFILE rows that also carries a paging total, and a
 * query builder for that table. The builder passes the command it builds to the entity's
 * GetByDataReader, which fills that list.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility;

namespace DB
{
	[Serializable()]
	public class LOG_ATTIVITA_BUSINESSFILE_Collection : System.Collections.Generic.List<LOG_ATTIVITA_BUSINESSFILE>
	{
		/// <summary>
		/// Total row count used for paging. It is separate from Count and stays 0 unless a loader
		/// sets it.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public LOG_ATTIVITA_BUSINESSFILE_Collection()
		{
		}
		
		public int TotaleRighePerPaginazione
		{
			get {return _totaleRighePerPaginazione;}
			set {_totaleRighePerPaginazione = value;}
		}
		
	}
	
	public class LOG_ATTIVITA_BUSINESSFILE_Query : EntityQuery
	{
		public LOG_ATTIVITA_BUSINESSFILE_Query()
		{
			// Both select texts wrap the table in a subquery aliased with the table's own name.
			// selectTop1 limits the inner select to a single row.
			select = "SELECT * FROM (SELECT * FROM LOG_ATTIVITA_BUSINESSFILE) AS LOG_ATTIVITA_BUSINESSFILE";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM LOG_ATTIVITA_BUSINESSFILE) AS LOG_ATTIVITA_BUSINESSFILE";
			// Registers the SqlDbType of each of the eight table columns on the base query through
			// ColumnCollectionSqldbtype.
			EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
			coll.Add("Id", SqlDbType.Int);
			coll.Add("Ditta", SqlDbType.NVarChar);
			coll.Add("Login", SqlDbType.NVarChar);
			coll.Add("Data", SqlDbType.DateTime);
			coll.Add("Operazione", SqlDbType.NVarChar);
			coll.Add("Descrizione", SqlDbType.NVarChar);
			coll.Add("Query", SqlDbType.NVarChar);
			coll.Add("Classe", SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = coll;
		}
		
		public LOG_ATTIVITA_BUSINESSFILE_Collection GetCollection()
		{
			return LOG_ATTIVITA_BUSINESSFILE.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// numPagina may be null. The base EntityQuery builds the paged command from the page
		/// number, the page size and the grid ordering string.
		/// </summary>
		public LOG_ATTIVITA_BUSINESSFILE_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return LOG_ATTIVITA_BUSINESSFILE.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
	
}
