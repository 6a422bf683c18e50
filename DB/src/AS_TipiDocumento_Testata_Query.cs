/*
 * Configures a query over AS_TipiDocumento_Testata for the shared EntityQuery base. The
 * constructor supplies the select text, a top-1 variant and a map of column names to SqlDbType,
 * and both methods run the base-built command through AS_TipiDocumento_Testata.GetByDataReader.
 * GetByPk and GetByDescrizione use this class to add a filter before reading.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class AS_TipiDocumento_Testata_Query : EntityQuery
    {
        public AS_TipiDocumento_Testata_Query()
        {
            base.select = "SELECT * FROM (SELECT * FROM AS_TipiDocumento_Testata) AS AS_TipiDocumento_Testata";

            base.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_TipiDocumento_Testata) AS AS_TipiDocumento_Testata";

            // Names come from AS_TipiDocumento_Testata.Columns, so this map stays in step with the
            // constants used for ordering; the types match those set in AddParameters.
            EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
            coll.Add(AS_TipiDocumento_Testata.Columns.Codice, SqlDbType.Int);
            coll.Add(AS_TipiDocumento_Testata.Columns.Descrizione, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.AmmetteControlloProgressivi, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.Obbligatorio, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.TipoProceduraSolrilin, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.TipoDocImprontaInf, SqlDbType.SmallInt);
            coll.Add(AS_TipiDocumento_Testata.Columns.flgDocEasy, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.CartellaDocEasy, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.ClasseDocumentaleDocEasy, SqlDbType.NVarChar);
            coll.Add(AS_TipiDocumento_Testata.Columns.LUL, SqlDbType.NVarChar);
            base.ColumnCollectionSqldbtype = coll;
        }

        public AS_TipiDocumento_Testata_Collection GetCollection()
        {
            return AS_TipiDocumento_Testata.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// When the paged command returns a totaleRigheQuery column, its value on the first row
        /// ends up in the result's TotaleRighePerPaginazione.
        /// </summary>
        public AS_TipiDocumento_Testata_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_TipiDocumento_Testata.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
