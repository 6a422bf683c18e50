#pragma warning disable 1591

using System;

namespace DB
{
	// Validation
	public class Progressivi_Validation
	{
		
	}
	#region Progressivi Collection
	/// <summary>
	/// Collection Tipizzata della classe <see cref="Progressivi"/> che rappresenta l'omonima tabella del database.<br/>
	/// </summary>
	/// <remarks>
	/// Utilizzare questa tipologia di collection per contenere oggetti di tipo <see cref="Progressivi"/> filtrati in precedenza l'omonima classe <see cref="Progressivi_Query"/>.
	/// </remarks>
	[Serializable]
	public class Progressivi_Collection : System.Collections.Generic.List<Progressivi>
	{
		#region Paginazione
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione { get{return _totaleRighePerPaginazione;} set{_totaleRighePerPaginazione = value;}}
		#endregion
	}
	#endregion
	/// <summary>
	/// Classe <see cref="Progressivi_Query"/> che rappresenta il costruttore di query per l'omonima tabella.<br/>
	/// </summary>
	/// <remarks>
	/// Utilizzare la Query Builder per poter filtrare a piacimento le proprie query.
	/// </remarks>
	public class Progressivi_Query : EntityQuery
	{
		#region Constructors
		public Progressivi_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM Progressivi) AS Progressivi";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Progressivi) AS Progressivi";
            EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
            
			coll.Add("Tipologia", System.Data.SqlDbType.VarChar );
            coll.Add("Codice", System.Data.SqlDbType.Int);
            coll.Add("Progressivo", System.Data.SqlDbType.Int);

            this.ColumnCollectionSqldbtype = coll;
		}
		#endregion
		
		public Progressivi_Collection GetCollection()
		{
			return Progressivi.GetByDataReader(GetSqlCommand());
		}

		public Progressivi_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Progressivi.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
#pragma warning restore 1591
