#region

using System;
using System.Data;
using System.Data.SqlClient;



#endregion

namespace DB
{
    /// <summary>
    /// Summary description for Entity Query Class
    /// </summary>
    public class AS_Allert_Query : EntityQuery
    {
        #region "Constructors"

        /// <summary>
        /// Constructor
        /// </summary>
        public AS_Allert_Query()
            : base()
        {
            this.select = "SELECT * FROM (SELECT * FROM AS_Allert) AS AS_Allert";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Allert) AS AS_Allert";

            EntityQuery_ColumnSqlDbType primaryColumnSqldbtype = new EntityQuery_ColumnSqlDbType();
            primaryColumnSqldbtype.Add("AS_AllertID", SqlDbType.Int);
            primaryColumnSqldbtype.Add("Login", SqlDbType.NVarChar);
            primaryColumnSqldbtype.Add("CodiceDitta", SqlDbType.NVarChar);
            primaryColumnSqldbtype.Add("DataAllert", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("TipoAllert", SqlDbType.NVarChar);
            primaryColumnSqldbtype.Add("Messaggio", SqlDbType.NVarChar);

            this.ColumnCollectionSqldbtype = primaryColumnSqldbtype;
        }
        #endregion
        

        #region "Public Data Retrieval"

        /// <summary>
        /// Returns an Entity Collection from a SqlCommand
        /// </summary>
        public AS_Allert_Collection GetCollection()
        {
            return AS_Allert.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Get a paged collection
        /// </summary>
        /// <param name="numPagina">Indice della pagina (null = no paginazione)</param>
        /// <param name="dimPagina">Dimensione della pagina</param>
        /// <param name="ordineGriglia">Ordinamento per colonna</param>
        public AS_Allert_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_Allert.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
    }
}
