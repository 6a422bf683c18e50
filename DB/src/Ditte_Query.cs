/*
 * Defines the SQL text and the column type map for reading the Ditte table, then passes the
 * inherited command builders' output to Ditte.GetByDataReader to get a Ditte_Collection, either
 * whole or one page at a time.
 */
using System.Data;


namespace DB
{
	/// <summary>
	///	Query verso la tabella Ditte.
    /// Uso:
    /// - GetCollection() ritorna tutta la tabella.
	/// </summary>
    public class Ditte_Query : EntityQuery 
	{
		public Ditte_Query()
		{
			this.select = @"SELECT * FROM (SELECT * FROM Ditte) AS Ditte";
			this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Ditte) AS Ditte";
			EntityQuery_ColumnSqlDbType listaTipoCampi = new EntityQuery_ColumnSqlDbType();
			// Only Codice and Descrizione are given VarChar types in this map.
			listaTipoCampi.Add("Codice", SqlDbType.VarChar);
            listaTipoCampi.Add("Descrizione", SqlDbType.VarChar);

            this.ColumnCollectionSqldbtype = listaTipoCampi;


		}

        public Ditte_Collection GetCollection()
        {
            return Ditte.GetByDataReader(this.GetSqlCommand());
        }

        public Ditte_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // The paging arguments are passed to the inherited GetSqlCommandPaged unchanged.
            return Ditte.GetByDataReader(this.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }
    }


}
