/*
 * Sets up the query text and a column-to-SQL-type map for the Outlook_Business_Default table, then
 * turns the base class's command into a typed collection through
 * Outlook_Business_Default.GetByDataReader. Callers choose a full read or a paged read.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
	public class Outlook_Business_Default_Query : EntityQuery
	{
		public Outlook_Business_Default_Query() : base()
		{
			this.select = "SELECT * FROM (SELECT * FROM Outlook_Business_Default) AS Outlook_Business_Default";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Outlook_Business_Default) AS Outlook_Business_Default";
			// Lists the SQL type of the Codicecategoria, TipoEmail and CodiceBusOggetti columns,
			// then hands the map to the base class.
			EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
			coll.Add("Codicecategoria", System.Data.SqlDbType.Int);
			coll.Add("TipoEmail", System.Data.SqlDbType.NVarChar);
			coll.Add("CodiceBusOggetti", System.Data.SqlDbType.VarChar);
			ColumnCollectionSqldbtype = coll;
		}

		public Outlook_Business_Default_Collection GetCollection()
		{
			return Outlook_Business_Default.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Page number, page size and ordering go straight to the base class's paged command.
		/// </summary>
		public Outlook_Business_Default_Collection GetCollectionPaged(Nullable<Int32> numPagina, Int32 dimPagina, String ordineGriglia)
		{
			return Outlook_Business_Default.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
