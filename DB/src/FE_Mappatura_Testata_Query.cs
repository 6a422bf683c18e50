/*
 * Query builder for the FE_Mappatura_Testata table. The constructor sets the base SELECT texts and
 * registers each column's SQL type. Both getters pass the command built by the inherited
 * EntityQuery methods to FE_Mappatura_Testata.GetByDataReader, which turns the rows into a
 * collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace DB
{
	public class FE_Mappatura_Testata_Query : EntityQuery
	{
		public FE_Mappatura_Testata_Query()
		{
			select = "SELECT * FROM (SELECT * FROM FE_Mappatura_Testata) AS FE_Mappatura_Testata";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Mappatura_Testata) AS FE_Mappatura_Testata";
			// Types are registered under the exact column names, and the map replaces the
			// inherited ColumnCollectionSqldbtype only after all three entries are added.
			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtypeTmp = new EntityQuery_ColumnSqlDbType();
			ColumnCollectionSqldbtypeTmp.Add("FE_Mappatura_Testata_Id", SqlDbType.Int);
			ColumnCollectionSqldbtypeTmp.Add("CodiceCategoria", SqlDbType.Int);
			ColumnCollectionSqldbtypeTmp.Add("versioneXML", SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = ColumnCollectionSqldbtypeTmp;
		}

		public DB.FE_Mappatura_Testata_Collection GetCollection()
        {
            return DB.FE_Mappatura_Testata.GetByDataReader(GetSqlCommand());
        }

        public DB.FE_Mappatura_Testata_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
            return DB.FE_Mappatura_Testata.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
