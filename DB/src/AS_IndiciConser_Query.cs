/*
 * Builds queries for the AS_IndiciConser table. The constructor sets the base SELECT texts and a
 * map from column names to SqlDbType on the inherited EntityQuery fields. The two getters take the
 * command the base class builds, plain or paged, and pass it to AS_IndiciConser.GetByDataReader,
 * which turns the rows into a collection.
 */
using System;
using System.Data.SqlClient;
namespace DB
{
    /// <summary>
    /// Summary description for IndiciConser_Query
    ///</summary>
    public class AS_IndiciConser_Query : EntityQuery
    {
        public AS_IndiciConser_Query()
        {
            // Both texts wrap the table in a derived table aliased with the table's own name, so
            // the outer query still reads as FROM AS_IndiciConser.
            this.select = @"SELECT * FROM (SELECT * FROM AS_IndiciConser) AS AS_IndiciConser";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM AS_IndiciConser) AS AS_IndiciConser";
            // Each entry pairs a column name with the SQL type for that column.
            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("Id", System.Data.SqlDbType.Int);
            c.Add("CodiceLotto", System.Data.SqlDbType.Int);
            c.Add("CodiceTipoDocumento", System.Data.SqlDbType.Int);
            c.Add("NomeFile", System.Data.SqlDbType.NVarChar);
            c.Add("Id_Notifica", System.Data.SqlDbType.Int);
            c.Add("Id_PadreNotifica", System.Data.SqlDbType.NVarChar);
            c.Add("MessageId", System.Data.SqlDbType.NVarChar);
            c.Add("DataNotifica", System.Data.SqlDbType.DateTime);
            c.Add("Tipo", System.Data.SqlDbType.NVarChar);
            c.Add("IdCategoria", System.Data.SqlDbType.Int);
            c.Add("IdCampo", System.Data.SqlDbType.Int);
            c.Add("CodiceDitta", System.Data.SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }
        public AS_IndiciConser_Collection GetCollection()
        {
            return AS_IndiciConser.GetByDataReader(this.GetSqlCommand());
        }
        public AS_IndiciConser_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // A null numPagina, the page size and the order text all go unchanged to the inherited
            // paged command.
            return AS_IndiciConser.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
