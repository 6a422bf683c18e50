/*
 * Query object for FE_ProviderParametriValori. The constructor fills the base EntityQuery's SELECT
 * texts and column-type map. Each getter runs the base's command through
 * FE_ProviderParametriValori.GetByDataReader, which opens and closes its own connection.
 */
namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametriValori_Query.
	/// </summary>
	public class FE_ProviderParametriValori_Query : EntityQuery
	{
		public FE_ProviderParametriValori_Query ()
		{
			// num params: 4
			select = "SELECT * FROM (SELECT * FROM FE_ProviderParametriValori) AS FE_ProviderParametriValori" ;
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderParametriValori) AS FE_ProviderParametriValori" ;
			// Column types for the four fields: CodiceProvider is Int and the rest are NVarChar.
			EntityQuery_ColumnSqlDbType k = new EntityQuery_ColumnSqlDbType ();
			k.Add ("DittaImprontaInf",	System.Data.SqlDbType.NVarChar);
			k.Add ("CodiceProvider",	System.Data.SqlDbType.Int);
			k.Add ("Parametro",	System.Data.SqlDbType.NVarChar);
			k.Add ("Valore",	System.Data.SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = k;
		}

		public FE_ProviderParametriValori_Collection GetCollection ()
		{
			return FE_ProviderParametriValori.GetByDataReader (GetSqlCommand ());
		}

		/// <summary>
		/// Paged variant; GetByDataReader reads the row total from totaleRigheQuery on the first
		/// row.
		/// </summary>
		public FE_ProviderParametriValori_Collection GetCollectionPaged (int? numPagina, int dimPagina, string ordineGriglia)
		{
			return FE_ProviderParametriValori.GetByDataReader (GetSqlCommandPaged (numPagina, dimPagina, ordineGriglia));
		}
	}
}
