using System.Data.SqlClient;
using System.Data;
 

namespace DB
{
	/// <summary>
	/// Classe Metadato_Query, serve per effettuare una query telescopica sulla tabella Metadato
	/// </summary>
	public class Metadato_Query : EntityQuery
	{
	#region Costruttori

		/// <summary>
		/// Inizializza una nuova istanza della classe Metadato_Query
		/// </summary>
		public Metadato_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM Metadato) AS Metadato";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Metadato) AS Metadato";
			EntityQuery_ColumnSqlDbType columnssqldbtype = new EntityQuery_ColumnSqlDbType();
			columnssqldbtype.Add("Nome", System.Data.SqlDbType.VarChar);
			columnssqldbtype.Add("Tipo", System.Data.SqlDbType.VarChar);
			columnssqldbtype.Add("Descrizione", System.Data.SqlDbType.VarChar);
			columnssqldbtype.Add("Lunghezza", System.Data.SqlDbType.Int);
			ColumnCollectionSqldbtype = columnssqldbtype;
		}
		#endregion
		#region Metodi
		/// <summary>
		/// Ritorna una Metadato_Collection in base alle condizioni della classe Metadato_Query
		/// </summary>
		public Metadato_Collection GetCollection()
		{
			return Metadato.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Ritorna una Metadato_Collection in base alle condizioni della classe Metadato_Query sfruttando la paginazione
		/// </summary>
		public Metadato_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Metadato.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion
	}
}
