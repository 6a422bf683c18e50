using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace DB
{
    /// <summary>
    /// This class is intended to make it more convenient to run queries that
    /// return results set of type <see cref="AS_ClassiRaggruppamento"/> instances.
    /// </summary>
    public class AS_ClassiRaggruppamento_Query : EntityQuery
    {
        public AS_ClassiRaggruppamento_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM AS_ClassiRaggruppamento) AS AS_ClassiRaggruppamento";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_ClassiRaggruppamento) AS AS_ClassiRaggruppamento";

            EntityQuery_ColumnSqlDbType ColumnSqlDbType = new EntityQuery_ColumnSqlDbType();

            ColumnSqlDbType.Add("Codice", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Descrizione", System.Data.SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ColumnSqlDbType;
        }

        /// <summary>
        /// Return the collection of <see cref="AS_ClassiRaggruppamento"/> items that
        /// match the criteria of this query.
        /// </summary>
        /// <returns></returns>
        public AS_ClassiRaggruppamento_Collection GetCollection()
        {

            return AS_ClassiRaggruppamento.GetByDataReader(GetSqlCommand());

        }

        /// <summary>
        /// Return the collection of <see cref="AS_ClassiRaggruppamento"/> items that
        /// match the criteria of this query.
        /// </summary>
        /// <returns></returns>
        public AS_ClassiRaggruppamento_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
          
            return AS_ClassiRaggruppamento.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
            
        }

    }
}
