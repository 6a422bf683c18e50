/*
 * Builds and runs read queries over AS_Categorie. The constructor sets the select texts and a
 * SqlDbType for each of the three columns, and the inherited EntityQuery builds the command from
 * them. AS_Categorie.GetByDataReader maps the result and, for paged queries, takes the total row
 * count from the first row.
 */
using System.Data.SqlClient;
using System.Data;
                
namespace DB
{
	public class AS_Categorie_Query : EntityQuery
	{
		public AS_Categorie_Query() : base()
		{
			this.select = "SELECT * FROM (SELECT * FROM AS_Categorie) AS AS_Categorie";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Categorie) AS AS_Categorie";
			
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();

			columnCollectionSqldbtype.Add("CodCategoria" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodTipoDocumento" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodClasseRaggruppamento" , System.Data.SqlDbType.VarChar);
		
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}
		
		public AS_Categorie_Collection GetCollection()
		{
			return AS_Categorie.GetByDataReader(this.GetSqlCommand());
		}
		
		public AS_Categorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return AS_Categorie.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
