/*
 * Query object for the AS_ImprontaInf_DitteBFDitteImpronta table. The constructor sets the plain
 * and top-1 SELECT texts and a column-to-SqlDbType map on the EntityQuery base. The two methods
 * pass the command the base builds to the entity's GetByDataReader, which turns the rows into a
 * collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;


namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_DitteBFDitteImpronta
	/// </summary>

	public class AS_ImprontaInf_DitteBFDitteImpronta_Query : EntityQuery
	{
		public const string Table = "AS_ImprontaInf_DitteBFDitteImpronta";
		public AS_ImprontaInf_DitteBFDitteImpronta_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM AS_ImprontaInf_DitteBFDitteImpronta) AS AS_ImprontaInf_DitteBFDitteImpronta";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_ImprontaInf_DitteBFDitteImpronta) AS AS_ImprontaInf_DitteBFDitteImpronta";
			EntityQuery_ColumnSqlDbType dtColumns = new EntityQuery_ColumnSqlDbType();
			dtColumns.Add ("CodiceDittaBF",SqlDbType.VarChar);
			dtColumns.Add ("CodiceAnagrafeDittaImprInf",SqlDbType.VarChar);
			dtColumns.Add ("Predefinito",SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype=dtColumns;
		}
		public AS_ImprontaInf_DitteBFDitteImpronta_Collection GetCollection()
		{
			return AS_ImprontaInf_DitteBFDitteImpronta.GetByDataReader(this.GetSqlCommand());
		}
			/// <summary>
			/// Runs the base's paged command instead of the plain one; the page number may be null,
			/// while page size and grid ordering are passed through as given.
			/// </summary>
			public AS_ImprontaInf_DitteBFDitteImpronta_Collection GetCollectionPaged( Int32? numPagina , int dimPagina , string ordineGriglia )
		{
			return AS_ImprontaInf_DitteBFDitteImpronta.GetByDataReader(this.GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ));
		}
	}
}
