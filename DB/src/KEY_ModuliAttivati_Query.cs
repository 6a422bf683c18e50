/*
 * Sets up the shared EntityQuery machinery for the KEY_ModuliAttivati table. The constructor sets
 * the base select texts and a map from column name to SqlDbType. The two getters then turn the
 * built SqlCommand into an entity collection through KEY_ModuliAttivati.GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class KEY_ModuliAttivati_Query : EntityQuery
    {
        public KEY_ModuliAttivati_Query()
        {
            this.select =
             @"SELECT * FROM (SELECT * FROM KEY_ModuliAttivati) AS KEY_ModuliAttivati";

            this.selectTop1 =
             @"SELECT * FROM (SELECT Top 1 * FROM KEY_ModuliAttivati) AS KEY_ModuliAttivati";


            // These types match the SqlDbTypes that AddParameters gives the same columns.
            EntityQuery_ColumnSqlDbType ecsb = new EntityQuery_ColumnSqlDbType();
            ecsb.Add("Id", SqlDbType.Int);
            ecsb.Add("NomeModulo", SqlDbType.VarChar);
            ecsb.Add("IdMacchina", SqlDbType.VarChar);
            ecsb.Add("NomeMacchina", SqlDbType.VarChar);
            ecsb.Add("DataAttivazione", SqlDbType.DateTime);
            this.ColumnCollectionSqldbtype = ecsb;
        }

        public KEY_ModuliAttivati_Collection GetCollection()
        {
            SqlCommand cmd = this.GetSqlCommand();
            KEY_ModuliAttivati_Collection coll = KEY_ModuliAttivati.GetByDataReader(cmd);
            return coll;
        }

        /// <summary>
        /// Rows come back through the same reader as GetCollection; TotaleRighePerPaginazione is
        /// set only if the paged command's rows carry a totaleRigheQuery column.
        /// </summary>
        public KEY_ModuliAttivati_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            SqlCommand cmd = this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia);
            KEY_ModuliAttivati_Collection coll = KEY_ModuliAttivati.GetByDataReader(cmd);
            return coll;
        }
    }
}
