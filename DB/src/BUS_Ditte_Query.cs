using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class BUS_Ditte_Query: EntityQuery
    {
        public BUS_Ditte_Query()
        {
            select = "SELECT * FROM (SELECT * FROM BUS_Ditte) AS BUS_Ditte";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_Ditte) AS BUS_Ditte";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("DittaBed", SqlDbType.VarChar);
            c.Add("AziendaBusiness", SqlDbType.VarChar);
            c.Add("DittaBusiness", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = c;
        }

        /// <summary>
        /// Esegue la query. Torna una collection di BUS_Ditte. Torna Empty se non risovato nessun risultato.
        /// </summary>
        /// <returns>BUS_Ditte_Collection</returns>
        public BUS_Ditte_Collection GetCollection()
        {
            return BUS_Ditte.GetByDataReader(this.GetSqlCommand());

        }

        /// <summary>
        /// Esegue la query. Torna una collection di BUS_Ditte in base ai criteri di paginazione (numero pagina, dimensione pagina, ordine griglia).
        /// Se numPagina è null non verrà applicata paginazione.
        /// Torna Empty se non risovato nessun risultato.
        /// </summary>
        /// <returns>BUS_Ditte_Collection</returns>
        public BUS_Ditte_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return BUS_Ditte.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

        }

    }
}
