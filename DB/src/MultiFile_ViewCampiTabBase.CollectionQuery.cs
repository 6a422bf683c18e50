/*
 * Pairs a List-based collection of MultiFile_ViewCampiTabBase items with a query class over the
 * view of the same name. The query constructor sets the base SELECT texts and records the SQL type
 * of three columns, all Int, in ColumnCollectionSqldbtype. GetCollection and GetCollectionPaged
 * get an SqlCommand from EntityQuery and pass it to MultiFile_ViewCampiTabBase.GetByDataReader,
 * which returns the collection.
 */
namespace DB
{
	/// <summary>
	/// Classe di tipo Collection 
	/// </summary>
	[System.Serializable]
	public  class MultiFile_ViewCampiTabBase_Collection : System.Collections.Generic.List<MultiFile_ViewCampiTabBase>
	{
	/// <summary>
	/// Stays 0 until something sets it through TotaleRighePerPaginazione.
	/// </summary>
	private int _totaleRighePerPaginazione;

	 #region Construttori	
	/// <summary>
	/// Classe di tipo Collection
	/// </summary>
		public MultiFile_ViewCampiTabBase_Collection()
		{
		}
	#endregion

	#region Proprieta'
		public int TotaleRighePerPaginazione
		{
			get{ return _totaleRighePerPaginazione; }
			set{ _totaleRighePerPaginazione = value; }
		}
	#endregion
	}

	/// <summary>
	/// Classe di tipo Query
	/// </summary>
	public class MultiFile_ViewCampiTabBase_Query : EntityQuery
	{
		public MultiFile_ViewCampiTabBase_Query()
		{
			// The view is wrapped in a subquery that carries the view's own name as its alias, so
			// the outer query still sees that name.
			select = "SELECT * FROM (SELECT * FROM MultiFile_ViewCampiTabBase) AS MultiFile_ViewCampiTabBase";
			// The same wrapping, but the inner query returns only one row.
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM MultiFile_ViewCampiTabBase) AS MultiFile_ViewCampiTabBase";
			EntityQuery_ColumnSqlDbType p_ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			p_ColumnCollectionSqldbtype.Add("CodiceCategoria", System.Data.SqlDbType.Int);
			p_ColumnCollectionSqldbtype.Add("CodiceTabBase", System.Data.SqlDbType.Int);
			p_ColumnCollectionSqldbtype.Add("CodCampo", System.Data.SqlDbType.Int);
			this.ColumnCollectionSqldbtype = p_ColumnCollectionSqldbtype;
		}
		/// <summary>
		/// Ritorna una Collection
		/// </summary>
		public MultiFile_ViewCampiTabBase_Collection GetCollection()
		{
			return MultiFile_ViewCampiTabBase.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// Ritorna una Collection di dati paginati
		/// </summary>
		public MultiFile_ViewCampiTabBase_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// numPagina, dimPagina and ordineGriglia are passed to GetSqlCommandPaged as they are.
			return MultiFile_ViewCampiTabBase.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}		
	}
}
