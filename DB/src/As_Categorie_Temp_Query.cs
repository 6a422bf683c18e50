using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace DB
{
    /// <summary>
    /// This class is intended to make it more convenient to run queries that
    /// return results set of type <see cref="AS_Categorie_Temp"/> instances.
    /// </summary>
    public class AS_Categorie_Temp_Query : EntityQuery
    {
        public AS_Categorie_Temp_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM AS_Categorie_Temp) AS AS_Categorie_Temp";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Categorie_Temp) AS AS_Categorie_Temp";

            EntityQuery_ColumnSqlDbType ColumnSqlDbType = new EntityQuery_ColumnSqlDbType();

            ColumnSqlDbType.Add("instid", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodCategoria", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodTipoDocumento", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodClasseRaggruppamento", System.Data.SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ColumnSqlDbType;
        }

        /// <summary>
        /// Return the collection of <see cref="AS_Categorie_Temp"/> items that
        /// match the criteria of this query.
        /// </summary>
        /// <returns></returns>
        public AS_Categorie_Temp_Collection GetCollection()
        {

            return AS_Categorie_Temp.GetByDataReader(GetSqlCommand());

        }

        /// <summary>
        /// Return the collection of <see cref="AS_Categorie_Temp"/> items that
        /// match the criteria of this query.
        /// </summary>
        /// <returns></returns>
        public AS_Categorie_Temp_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
          
            return AS_Categorie_Temp.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
            
        }

    }
}
