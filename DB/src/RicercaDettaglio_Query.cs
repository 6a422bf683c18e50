/*
 * Sets up the base SELECT and the column-to-SqlDbType map that the EntityQuery base uses for
 * RicercaDettaglio, and passes the commands it builds to RicercaDettaglio.GetByDataReader, which
 * supplies the connection and returns typed collections. GetByPk and GetByIdTestataRicerca add
 * their filters to it with AddWhereUguale.
 */
using System.Data.SqlClient;


namespace DB
{
	public class RicercaDettaglio_Query : EntityQuery
	{
		
        #region construttori
		public RicercaDettaglio_Query()
		{
			// The table is wrapped in a subquery aliased with its own name, so column references
			// qualified by the table name still resolve.
			select = "SELECT * FROM (SELECT * FROM RicercaDettaglio) AS RicercaDettaglio";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RicercaDettaglio) AS RicercaDettaglio";
			// These types match the SqlDbType that AddParameters sets for each column, for example
			// NomeMetadato as VarChar and the other text columns as NVarChar.
			EntityQuery_ColumnSqlDbType _types = new EntityQuery_ColumnSqlDbType();
			_types.Add("IdProgressivo", System.Data.SqlDbType.Int);
			_types.Add("IdTestataRicerca", System.Data.SqlDbType.Int);
			_types.Add("Tipo", System.Data.SqlDbType.NVarChar);
			_types.Add("NomeMetadato", System.Data.SqlDbType.VarChar);
			_types.Add("ElencoCategorie", System.Data.SqlDbType.NVarChar);
			_types.Add("NomeCampoSistema", System.Data.SqlDbType.NVarChar);
			_types.Add("Operatore", System.Data.SqlDbType.NVarChar);
			_types.Add("ValoreRicerca1", System.Data.SqlDbType.NVarChar);
			_types.Add("ValoreRicerca2", System.Data.SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = _types;
			
		}
		#endregion

        #region pubblici

        public RicercaDettaglio_Collection GetCollection()
        {
            return RicercaDettaglio.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Takes the same path as GetCollection, so a totaleRigheQuery column in the paged result
        /// fills TotaleRighePerPaginazione.
        /// </summary>
        public RicercaDettaglio_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return RicercaDettaglio.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
        
	}

}
