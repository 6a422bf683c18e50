/*
 * Query object for FE_ProviderParametri, which GetByPk and GetAllCollectionByProvider fill with
 * equality filters. The getters run the base's command through
 * FE_ProviderParametri.GetByDataReader.
 */
namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametri_Query.
	/// </summary>
	public class FE_ProviderParametri_Query : EntityQuery
	{
		public FE_ProviderParametri_Query ()
		{
			// num params: 5
			select = "SELECT * FROM (SELECT * FROM FE_ProviderParametri) AS FE_ProviderParametri" ;
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderParametri) AS FE_ProviderParametri" ;
			// CodiceProvider is Int and the other columns are NVarChar, matching the types
			// AddParameters uses in FE_ProviderParametri.
			EntityQuery_ColumnSqlDbType k = new EntityQuery_ColumnSqlDbType ();
			k.Add ("CodiceProvider",	System.Data.SqlDbType.Int);
			k.Add ("Parametro",	System.Data.SqlDbType.NVarChar);
			k.Add ("DescrizioneParametro",	System.Data.SqlDbType.NVarChar);
			k.Add ("Tipo",	System.Data.SqlDbType.NVarChar);
			k.Add ("flCriptato",	System.Data.SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = k;
		}

		/// <summary>
		/// GetByPk and GetAllCollectionByProvider return null when this collection comes back
		/// empty.
		/// </summary>
		public FE_ProviderParametri_Collection GetCollection ()
		{
			return FE_ProviderParametri.GetByDataReader (GetSqlCommand ());
		}

		public FE_ProviderParametri_Collection GetCollectionPaged (int? numPagina, int dimPagina, string ordineGriglia)
		{
			return FE_ProviderParametri.GetByDataReader (GetSqlCommandPaged (numPagina, dimPagina, ordineGriglia));
		}
	}
}
