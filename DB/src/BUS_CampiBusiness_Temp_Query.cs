using System.Data.SqlClient;
using System.Data;

using DB;
namespace DB
{
	/// <summary>
	/// Represents DB's new BUS_CampiBusiness_TempQuery class.
	/// </summary>
	public class BUS_CampiBusiness_Temp_Query: EntityQuery
	{
		#region [ Constructors ]
		/// <summary>
		/// Create a new instance
		/// </summary>
		public BUS_CampiBusiness_Temp_Query()
		{
			//inizializzo la query di select
			select = "SELECT * FROM (SELECT * FROM BUS_CampiBusiness_Temp) AS BUS_CampiBusiness_Temp";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_CampiBusiness_Temp) AS BUS_CampiBusiness_Temp";

			//imposto i tipi opportuni così da poter fare query in sicurezza
			var x = new EntityQuery_ColumnSqlDbType();
			x.Add("instid", SqlDbType.Int);
			x.Add("NomeCampo", SqlDbType.VarChar);
			x.Add("Descrizione", SqlDbType.VarChar);
			ColumnCollectionSqldbtype = x;
		}
		#endregion
		
		#region [ Methods ]
		/// <summary>
		/// Get a collection from database by SqlCommand
		/// </summary>
		/// <returns>BUS_CampiBusiness_Temp_Collection</returns>
		public BUS_CampiBusiness_Temp_Collection GetCollection()
		{
			return BUS_CampiBusiness_Temp.GetByDataReader(GetSqlCommand());
		}
		public BUS_CampiBusiness_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina,string ordineGriglia)
		{
			return BUS_CampiBusiness_Temp.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
		#endregion
	}
}
