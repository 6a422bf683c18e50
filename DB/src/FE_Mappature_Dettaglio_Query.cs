/*
 * Query builder for FE_Mappature_Dettaglio. The constructor sets the base SELECT texts and
 * registers the four columns as Int. GetCollection and GetCollectionPaged pass the command built
 * by the inherited EntityQuery methods to FE_Mappature_Dettaglio.GetByDataReader. GetByPk and
 * GetByCategoria in the entity add equality filters on these column names before calling
 * GetCollection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace DB
{
	public class FE_Mappature_Dettaglio_Query : EntityQuery
	{
		public FE_Mappature_Dettaglio_Query()
		{
			select = "SELECT * FROM (SELECT * FROM FE_Mappature_Dettaglio) AS FE_Mappature_Dettaglio";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Mappature_Dettaglio) AS FE_Mappature_Dettaglio";
			
			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtypeTmp = new EntityQuery_ColumnSqlDbType();
			
			ColumnCollectionSqldbtypeTmp.Add("FE_Mappatura_Testata_ID", System.Data.SqlDbType.Int);
			ColumnCollectionSqldbtypeTmp.Add("CodiceCategoria", System.Data.SqlDbType.Int);
			ColumnCollectionSqldbtypeTmp.Add("FE_Codice_Campo", System.Data.SqlDbType.Int);
			ColumnCollectionSqldbtypeTmp.Add("NumCampoCategoria", System.Data.SqlDbType.Int);
			
			ColumnCollectionSqldbtype = ColumnCollectionSqldbtypeTmp;
		}

		public DB.FE_Mappature_Dettaglio_Collection GetCollection()
        {
            return DB.FE_Mappature_Dettaglio.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// The total row count reaches the collection only if the paged command returns a
        /// totaleRigheQuery column.
        /// </summary>
        public DB.FE_Mappature_Dettaglio_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
            return DB.FE_Mappature_Dettaglio.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
