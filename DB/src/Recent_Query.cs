using System.Data.SqlClient;
using System.Data;
 

namespace DB
{
	/// <summary>
	/// Classe Recent_Query, serve per effettuare una query telescopica sulla tabella Recent
	/// </summary>
	public class Recent_Query : EntityQuery
	{
	#region Costruttori

		/// <summary>
		/// Inizializza una nuova istanza della classe Recent_Query
		/// </summary>
		public Recent_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM Recent) AS Recent";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Recent) AS Recent";
			EntityQuery_ColumnSqlDbType columnssqldbtype = new EntityQuery_ColumnSqlDbType();
			columnssqldbtype.Add("Utente", System.Data.SqlDbType.VarChar);
			columnssqldbtype.Add("Codice", System.Data.SqlDbType.VarChar);
			columnssqldbtype.Add("Valore", System.Data.SqlDbType.VarChar);
			ColumnCollectionSqldbtype = columnssqldbtype;
		}
		#endregion
		#region Metodi
		/// <summary>
		/// Ritorna una Recent_Collection in base alle condizioni della classe Recent_Query
		/// </summary>
		public Recent_Collection GetCollection()
		{
			return Recent.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Ritorna una Recent_Collection in base alle condizioni della classe Recent_Query sfruttando la paginazione
		/// </summary>
		public Recent_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Recent.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion
	}
}
