/*
 * Binds GDPR_Log to the EntityQuery base, which builds the filtered and paged commands. The
 * constructor sets the SELECT text and the SQL type of each column; GetCollection and
 * GetCollectionPaged pass the commands to GDPR_Log.GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class GDPR_Log_Query : EntityQuery
    {
        public GDPR_Log_Query()
        {
            // The table is wrapped in a derived table with the same alias, so conditions that
            // EntityQuery adds still refer to GDPR_Log.
            select = "SELECT * FROM (SELECT * FROM GDPR_Log) AS GDPR_Log";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM GDPR_Log) AS GDPR_Log";

            // Types for the filter parameters, one per column, matching those AddParameters uses.
            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("id", SqlDbType.Int);
            c.Add("Login", SqlDbType.NVarChar);
            c.Add("Evento", SqlDbType.NVarChar);
            c.Add("Note", SqlDbType.NVarChar);
            c.Add("CodiceDitta", SqlDbType.NVarChar);
            c.Add("categoria", SqlDbType.Int);
            c.Add("idCampo", SqlDbType.Int);
            c.Add("NomeFileCancellato", SqlDbType.NVarChar);
            c.Add("Origine", SqlDbType.NVarChar);
            c.Add("Data", SqlDbType.DateTime);
            c.Add("NomePC", SqlDbType.NVarChar);
            c.Add("NomeProgramma", SqlDbType.NVarChar);
            c.Add("IdMacchina", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = c;
        }

        public GDPR_Log_Collection GetCollection()
        {
            return  GDPR_Log.GetByDataReader(GetSqlCommand());
        }
        public GDPR_Log_Collection GetCollectionPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
        {
            return  GDPR_Log.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    /// <summary>
    /// Replaces the base SELECT with the given SQL and keeps the column types, as GetAllFiltro does
    /// for its join.
    /// </summary>
    public class GDPR_Log_QueryPers : GDPR_Log_Query
    {
        public GDPR_Log_QueryPers(string sql)
        {
            select = sql;
        }
    }

    public class GDPR_Parametri_Validation
    {
        public GDPR_Parametri_Validation()
        {

        }
    }
}
