using System;
using System.Data;
using System.Data.SqlClient;

namespace DB {
	/// <summary>
	/// Questa classe mappa la tabella FE_Stati
	/// </summary>
	public class FE_Stati_Query : EntityQuery {


		/// <summary>
		/// Costruttore della query.
		/// </summary>
		public FE_Stati_Query() {
			select = @"SELECT * FROM (SELECT * FROM FE_Stati) AS FE_Stati";
			selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM FE_Stati) AS FE_Stati";
			EntityQuery_ColumnSqlDbType columnType = new EntityQuery_ColumnSqlDbType();
			columnType.Add("codice", SqlDbType.NVarChar);
			columnType.Add("descr", SqlDbType.NVarChar);
			columnType.Add("order", SqlDbType.Int);
			columnType.Add("IsSdi", SqlDbType.NVarChar);
			columnType.Add("IsPa", SqlDbType.NVarChar);
			columnType.Add("CodiceSdi", SqlDbType.NVarChar);
			columnType.Add("CodicePA", SqlDbType.NVarChar);
			columnType.Add("FeRigenerabile", SqlDbType.NVarChar);
			columnType.Add("StatoSdi", SqlDbType.NVarChar);
			columnType.Add("StatodocEasy", SqlDbType.NVarChar);
			columnType.Add("IsCancellabileDocEasy", SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = columnType;
		}

		/// <summary>
		/// Restituisce la Collection di oggetti FE_Stati_Collection.
		/// </summary>
		public FE_Stati_Collection GetCollection() {
			return FE_Stati.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Restituisce la Collection di oggetti FE_Stati_Collection, applicando attributi di paginazione alla query.
		/// </summary>
		public FE_Stati_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia) {
			return FE_Stati.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
