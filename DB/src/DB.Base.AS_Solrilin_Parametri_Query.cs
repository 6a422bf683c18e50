/*
 * Configures an EntityQuery for the AS_Solrilin_Parametri table by giving it the base SELECT text
 * and the SQL type of each column, both held in inherited members. The commands built by
 * EntityQuery are then run through AS_Solrilin_Parametri.GetByDataReader, which turns them into
 * entity collections.
 */
using System.Data.SqlClient;
namespace DB {

	public class AS_Solrilin_Parametri_Query : EntityQuery {

		public AS_Solrilin_Parametri_Query() {
			
			// Both statements wrap the table in a derived table aliased with the table's own name.
			// selectTop1 limits that inner set to one row.
			select = "SELECT * FROM (SELECT * FROM AS_Solrilin_Parametri) AS AS_Solrilin_Parametri";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Solrilin_Parametri) AS AS_Solrilin_Parametri";
			//fine select

			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			// Registers the same SqlDbType for each column that AddParameters uses for the
			// entity's own commands.
			ColumnCollectionSqldbtype.Add("Id", System.Data.SqlDbType.Int);	
			ColumnCollectionSqldbtype.Add("XmlDiTest", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("ZCode", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("Username", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("Password", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("DominioHttp", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("PageHttp", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("PortaHttp", System.Data.SqlDbType.Int);	
			ColumnCollectionSqldbtype.Add("DimensioneMaxPdfSolrilin", System.Data.SqlDbType.Int);	
			ColumnCollectionSqldbtype.Add("LimitePagDocumentiGrandi", System.Data.SqlDbType.Int);	
			ColumnCollectionSqldbtype.Add("WorkProcessId", System.Data.SqlDbType.VarChar);	
			ColumnCollectionSqldbtype.Add("WorkProcessIdDocGrandi", System.Data.SqlDbType.VarChar);	
			this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
		}

		// Metodi di esecuzione della query (Get)
		public AS_Solrilin_Parametri_Collection GetCollection() {
			return AS_Solrilin_Parametri.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// The collection's TotaleRighePerPaginazione is set only if the paged command's result
		/// includes an int totaleRigheQuery column.
		/// </summary>
		public AS_Solrilin_Parametri_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {
			return AS_Solrilin_Parametri.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}

} // End of namespace
