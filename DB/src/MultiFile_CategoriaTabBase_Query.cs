using System.Data;
using System.Data.SqlClient;

namespace DB {
	/// <summary>
	/// Summary description for MultiFile_CategoriaTabBase_Query
	/// </summary>
	public class MultiFile_CategoriaTabBase_Query: EntityQuery
	{
		public MultiFile_CategoriaTabBase_Query()
		{
			select = "SELECT " + 
				"* FROM " +
				"(SELECT * FROM MultiFile_CategoriaTabBase) AS MultiFile_CategoriaTabBase" ;
				
			selectTop1 = "SELECT " + 
				"* FROM " +
				"(SELECT Top 1 * FROM MultiFile_CategoriaTabBase) AS MultiFile_CategoriaTabBase" ;	
							
			EntityQuery_ColumnSqlDbType coll=new EntityQuery_ColumnSqlDbType();
				
			coll.Add("CodiceCategoria",SqlDbType.Int);	
			coll.Add("CodiceTabBase",SqlDbType.Int);	
			coll.Add("ordine",SqlDbType.Int);	
				

			ColumnCollectionSqldbtype=coll;				
		}

		/// <summary>
		/// Gets a collection of MultiFile_CategoriaTabBase objects.
		/// </summary>
		public MultiFile_CategoriaTabBase_Collection GetCollection()
		{
			return MultiFile_CategoriaTabBase.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Gets a collection of MultiFile_CategoriaTabBase objects for a paged query.
		/// </summary>
        public MultiFile_CategoriaTabBase_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
	        return MultiFile_CategoriaTabBase.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	
	}
}
