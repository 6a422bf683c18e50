/*
 * Query builder for the BUS_Link_CampiOggetto_CampiCategoria table on top of EntityQuery. Lookups
 * create an instance, add filters, then call GetCollection or GetCollectionPaged, both of which
 * pass the command produced by the base class to the entity's GetByDataReader for execution and
 * mapping.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	public class BUS_Link_CampiOggetto_CampiCategoria_Query : EntityQuery
	{
		#region Constructor
		public BUS_Link_CampiOggetto_CampiCategoria_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so the outer
			// query exposes the same column names as the table.
			this.select = "SELECT * FROM " + 
				"(SELECT * FROM BUS_Link_CampiOggetto_CampiCategoria) AS BUS_Link_CampiOggetto_CampiCategoria";
			this.selectTop1 =  "SELECT * FROM " + "(SELECT Top 1 * FROM BUS_Link_CampiOggetto_CampiCategoria) AS BUS_Link_CampiOggetto_CampiCategoria";
			// Gives the base class the SQL type of each column name; the types match those
			// AddParameters uses in the entity class.
			EntityQuery_ColumnSqlDbType collectionColumns = new EntityQuery_ColumnSqlDbType();
			collectionColumns.Add("AziendaBusiness", System.Data.SqlDbType.VarChar);
			collectionColumns.Add("CodOggetto", System.Data.SqlDbType.VarChar);
			collectionColumns.Add("ProgressivoTipo", System.Data.SqlDbType.Int);
			collectionColumns.Add("CodCategoria", System.Data.SqlDbType.Int);
			collectionColumns.Add("NomeCampoBus", System.Data.SqlDbType.VarChar);
			collectionColumns.Add("CodiceCampoBed", System.Data.SqlDbType.Int);
			collectionColumns.Add("Serie", System.Data.SqlDbType.VarChar);
			collectionColumns.Add("Registro", System.Data.SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = collectionColumns;
		}
		#endregion
		
		
		#region Methods

		public BUS_Link_CampiOggetto_CampiCategoria_Collection GetCollection()
		{
			return BUS_Link_CampiOggetto_CampiCategoria.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// numPagina is nullable; TotaleRighePerPaginazione on the result is filled only when the
		/// paged command returns a totaleRigheQuery column.
		/// </summary>
		public BUS_Link_CampiOggetto_CampiCategoria_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return BUS_Link_CampiOggetto_CampiCategoria.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion
		
	}	
}
