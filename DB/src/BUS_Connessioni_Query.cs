using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class BUS_Connessioni_Query: EntityQuery
    {
        public BUS_Connessioni_Query()
        {
            select = "SELECT * FROM (SELECT * FROM BUS_Connessioni) AS BUS_Connessioni";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_Connessioni) AS BUS_Connessioni";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("AziendaBusiness", SqlDbType.NVarChar);
            c.Add("Descrizione", SqlDbType.NVarChar);
            c.Add("Server", SqlDbType.NVarChar);
            c.Add("Login", SqlDbType.NVarChar);
            c.Add("Password", SqlDbType.NVarChar);
            c.Add("Db", SqlDbType.NVarChar);
            c.Add("TipoArcProc", SqlDbType.NVarChar);
            c.Add("DbBusiness", SqlDbType.NVarChar);
            c.Add("TipoDatabase", SqlDbType.NVarChar);
            c.Add("Converita", SqlDbType.Int);
            c.Add("PathRpt", SqlDbType.NVarChar);
            c.Add("PathAgg", SqlDbType.NVarChar);
            c.Add("PosMenuFeBus", SqlDbType.NVarChar);
            c.Add("IsSBC", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = c;
        }

        /// <summary>
        /// Esegue la query. Torna una collection di BUS_Connessioni. Torna Empty se non risovato nessun risultato.
        /// </summary>
        /// <returns>BUS_Connessioni_Collection</returns>
        public BUS_Connessioni_Collection GetCollection()
        {
            return BUS_Connessioni.GetByDataReader(this.GetSqlCommand());

        }

        /// <summary>
        /// Esegue la query. Torna una collection di BUS_Connessioni in base ai criteri di paginazione (numero pagina, dimensione pagina, ordine griglia).
        /// Se numPagina è null non verrà applicata paginazione.
        /// Torna Empty se non risovato nessun risultato.
        /// </summary>
        /// <returns>BUS_Connessioni_Collection</returns>
        public BUS_Connessioni_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return BUS_Connessioni.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

        }

    }
}
