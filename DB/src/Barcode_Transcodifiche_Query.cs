using System.Data.SqlClient;
using System.Data;

namespace DB
{
	/// <summary>
	/// Represents DB's new Barcode_TranscodificheQuery class.
	/// </summary>
	public class Barcode_Transcodifiche_Query: EntityQuery
	{
		#region [ Constructors ]
		/// <summary>
		/// Create a new instance
		/// </summary>
		public Barcode_Transcodifiche_Query()
		{
			//inizializzo la query di select
			select = "SELECT * FROM (SELECT * FROM Barcode_Transcodifiche) AS Barcode_Transcodifiche";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_Transcodifiche) AS Barcode_Transcodifiche";

			//imposto i tipi opportuni così da poter fare query in sicurezza
			var x = new EntityQuery_ColumnSqlDbType();
			x.Add("Id", SqlDbType.Int);
			x.Add("Tipo", SqlDbType.VarChar);
			x.Add("StringaDaSostituire", SqlDbType.VarChar);
			x.Add("StringaSostitutiva", SqlDbType.VarChar);
			ColumnCollectionSqldbtype = x;
		}
		#endregion
		
		#region [ Methods ]
		/// <summary>
		/// Get a collection from database by SqlCommand
		/// </summary>
		/// <returns>Barcode_Transcodifiche_Collection</returns>
		public Barcode_Transcodifiche_Collection GetCollection()
		{
			return Barcode_Transcodifiche.GetByDataReader(GetSqlCommand());
		}
		public Barcode_Transcodifiche_Collection GetCollectionPaged(int? numPagina, int dimPagina,string ordineGriglia)
		{
			return Barcode_Transcodifiche.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
		#endregion
	}
}
