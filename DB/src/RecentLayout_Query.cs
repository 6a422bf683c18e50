/*
 * Sets up the base SELECT and the column-to-SqlDbType map that the EntityQuery base uses for
 * RecentLayout, and hands the commands it produces to RecentLayout.GetByDataReader to get typed
 * collections.
 */
using System.Data.SqlClient;


namespace DB
{
	public class RecentLayout_Query : EntityQuery
	{
		
        #region construttori
		public RecentLayout_Query()
		{
			// The table is wrapped in a subquery aliased with its own name, so column references
			// qualified by the table name still resolve.
			select = "SELECT * FROM (SELECT * FROM RecentLayout) AS RecentLayout";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RecentLayout) AS RecentLayout";
			EntityQuery_ColumnSqlDbType _types = new EntityQuery_ColumnSqlDbType();
			_types.Add("Utente", System.Data.SqlDbType.VarChar);
			_types.Add("Ditta", System.Data.SqlDbType.VarChar);
			_types.Add("Identificatico", System.Data.SqlDbType.NVarChar);
			_types.Add("LayoutStr", System.Data.SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = _types;
			
		}
		#endregion

        #region pubblici

        public RecentLayout_Collection GetCollection()
        {
            return RecentLayout.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Takes the same path as GetCollection, so a totaleRigheQuery column in the paged result
        /// fills TotaleRighePerPaginazione.
        /// </summary>
        public RecentLayout_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return RecentLayout.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
        
	}

}
