using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Represents a SELECT statement.
	/// </summary>
	public class WF_Mod_Testa_Query : EntityQuery
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="WF_Mod_Testa_Query"/> class.
		/// </summary>
		public WF_Mod_Testa_Query()
		{
            this.select = @"SELECT * FROM (SELECT * FROM WF_Mod_Testa) AS WF_Mod_Testa";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Mod_Testa) AS WF_Mod_Testa";
			EntityQuery_ColumnSqlDbType columnColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
			columnColumnSqlDbType.Add("wmt_Codice", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmt_Descrizione", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmt_flgBloccoFascCat", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmt_flgBloccoDoc", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmt_flgAbiliAttPers", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = columnColumnSqlDbType;
		}
		#endregion
		
		/// <summary>
		/// Get a collection of WF_Mod_Testa_Collection.
		/// </summary>
		public WF_Mod_Testa_Collection GetCollection()
		{
			return WF_Mod_Testa.GetByDataReader(this.GetSqlCommand());
		}
		
		public WF_Mod_Testa_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return WF_Mod_Testa.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	} // End of Query class
}
