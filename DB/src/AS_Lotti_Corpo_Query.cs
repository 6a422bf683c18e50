/*
 * Configures the EntityQuery base for the AS_Lotti_Corpo table and returns its results as
 * AS_Lotti_Corpo_Collection objects. The constructor sets the select texts and column types first.
 * GetCollection and GetCollectionPaged then pass the command built by the base class to
 * AS_Lotti_Corpo.GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;




namespace DB
{
	/// <summary>
	/// Summary description for AS_Lotti_Corpo
	/// </summary>

	public class AS_Lotti_Corpo_Query : EntityQuery
	{
		public AS_Lotti_Corpo_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM AS_Lotti_Corpo) AS AS_Lotti_Corpo";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Lotti_Corpo) AS AS_Lotti_Corpo";
			EntityQuery_ColumnSqlDbType dtColumns = new EntityQuery_ColumnSqlDbType();
			// CodLotto, CodCategoria and CodCampo are registered as Int, and RespintoDaSolrilin as
			// VarChar.
			dtColumns.Add ("CodLotto",SqlDbType.Int);
			dtColumns.Add ("CodCategoria",SqlDbType.Int);
			dtColumns.Add ("CodCampo",SqlDbType.Int);
			dtColumns.Add ("RespintoDaSolrilin",SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype=dtColumns;
		}
		public AS_Lotti_Corpo_Collection GetCollection()
		{
			return AS_Lotti_Corpo.GetByDataReader(this.GetSqlCommand());
		}
			public AS_Lotti_Corpo_Collection GetCollectionPaged( Int32? numPagina , int dimPagina , string ordineGriglia )
		{
			return AS_Lotti_Corpo.GetByDataReader(this.GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ));
		}
	}
}
