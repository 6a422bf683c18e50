/*
 * Declares an empty validation class and the query class for Fascicoli_Corpo. The constructor sets
 * the SELECT text, which wraps the table in a derived table of the same name, and maps five
 * columns to their SQL types. The two methods pass the command built by EntityQuery, plain or
 * paged, to Fascicoli_Corpo.GetByDataReader to get a typed collection.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class Fascicoli_Corpo_Validation
    {
    }
    public class Fascicoli_Corpo_Query : EntityQuery
    {
        public Fascicoli_Corpo_Query()
        {
            select = @"SELECT * FROM (SELECT * FROM Fascicoli_Corpo) AS Fascicoli_Corpo";
            selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Fascicoli_Corpo) AS Fascicoli_Corpo";
            EntityQuery_ColumnSqlDbType ecsDb = new EntityQuery_ColumnSqlDbType();
            ecsDb.Add("CodFascicolo", System.Data.SqlDbType.Int);
            ecsDb.Add("CodiceDitta", System.Data.SqlDbType.VarChar);
            ecsDb.Add("CodProspettiva", System.Data.SqlDbType.Int);
            ecsDb.Add("ChiaveProspettiva", System.Data.SqlDbType.Int);
            ecsDb.Add("DaFascicolazioneAutomatica", System.Data.SqlDbType.VarChar);
            ColumnCollectionSqldbtype = ecsDb;
        }
        public Fascicoli_Corpo_Collection GetCollection()
        {
            return Fascicoli_Corpo.GetByDataReader(GetSqlCommand());
        }
        /// <summary>
        /// The three paging arguments go unchanged to GetSqlCommandPaged, and numPagina may be
        /// null.
        /// </summary>
        public Fascicoli_Corpo_Collection GetCollectionPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
        {
            return Fascicoli_Corpo.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
