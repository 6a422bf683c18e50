using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Represents a SELECT statement.
	/// </summary>
	public class WF_Mod_Corpo_Categorie_Query : EntityQuery
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="WF_Mod_Corpo_Categorie_Query"/> class.
		/// </summary>
		public WF_Mod_Corpo_Categorie_Query()
		{
            this.select = @"SELECT * FROM (SELECT * FROM WF_Mod_Corpo_Categorie) AS WF_Mod_Corpo_Categorie";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Mod_Corpo_Categorie) AS WF_Mod_Corpo_Categorie";
			EntityQuery_ColumnSqlDbType columnColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
			columnColumnSqlDbType.Add("wmg_flgObblig", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmg_codiceTp", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmg_codiceWmc", SqlDbType.Int);
			this.ColumnCollectionSqldbtype = columnColumnSqlDbType;
		}
		#endregion
		
		/// <summary>
		/// Get a collection of WF_Mod_Corpo_Categorie_Collection.
		/// </summary>
		public WF_Mod_Corpo_Categorie_Collection GetCollection()
		{
			return WF_Mod_Corpo_Categorie.GetByDataReader(this.GetSqlCommand());
		}
		
		public WF_Mod_Corpo_Categorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return WF_Mod_Corpo_Categorie.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	} // End of Query class
}
