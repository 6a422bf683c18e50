/*
 * Configures a query over the AS_TipiDocumento_Corpo table for the shared EntityQuery base. The
 * constructor supplies the full select text, a top-1 variant and a map from column names to
 * SqlDbType. The two methods pass the command the base builds to
 * AS_TipiDocumento_Corpo.GetByDataReader, which turns the reader rows into a collection.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class AS_TipiDocumento_Corpo_Query : EntityQuery
    {
        public AS_TipiDocumento_Corpo_Query()
        {
            base.select = "SELECT * FROM (SELECT * FROM AS_TipiDocumento_Corpo) AS AS_TipiDocumento_Corpo";

            base.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_TipiDocumento_Corpo) AS AS_TipiDocumento_Corpo";

            // Each entry pairs a column name with the SqlDbType the base class is given for it. A
            // column left out here has no declared type in that map, so column names must match
            // the table exactly.
            EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
            coll.Add("CodTipoDocumento", SqlDbType.Int);
            coll.Add("CodCampo", SqlDbType.Int);
            coll.Add("Descrizione", SqlDbType.NVarChar);
            coll.Add("Tipo", SqlDbType.NVarChar);
            coll.Add("Lunghezza", SqlDbType.SmallInt);
            coll.Add("ProgressivoNumerico", SqlDbType.NVarChar);
            coll.Add("ProgressivoDataDa", SqlDbType.NVarChar);
            coll.Add("ProgressivoDataA", SqlDbType.NVarChar);
            coll.Add("CampoRottura", SqlDbType.NVarChar);
            coll.Add("Obbligatorio", SqlDbType.NVarChar);
            coll.Add("CampoControlloProgrLottoPrecedenti", SqlDbType.NVarChar);
            coll.Add("CodiceMetadatoSolrilin", SqlDbType.NVarChar);
            coll.Add("DataInizioValiditaDocumenti", SqlDbType.NVarChar);
            coll.Add("DataFineValiditaDocumenti", SqlDbType.NVarChar);
            coll.Add("CodCampoObbligatorietaAlternativa", SqlDbType.Int);
            coll.Add("AttributoDocEasy", SqlDbType.NVarChar);
            coll.Add("AttributoConservazione", SqlDbType.NVarChar);
            coll.Add("AmmettiSpazio", SqlDbType.NVarChar);
            base.ColumnCollectionSqldbtype = coll;
        }

        public AS_TipiDocumento_Corpo_Collection GetCollection()
        {
            return AS_TipiDocumento_Corpo.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Page number, page size and ordering text are passed unchanged to the base
        /// GetSqlCommandPaged. This method adds no checks of its own, and the page number may be
        /// null.
        /// </summary>
        public AS_TipiDocumento_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_TipiDocumento_Corpo.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
