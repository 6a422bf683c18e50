/*
 * Query object for the FE_ProviderLogAccessi table. The constructor fills the base EntityQuery's
 * two SELECT texts and its column-to-type map. Both getters hand the command the base builds to
 * FE_ProviderLogAccessi.GetByDataReader to get a collection back.
 */
namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderLogAccessi_Query.
	/// </summary>
	public class FE_ProviderLogAccessi_Query : EntityQuery
	{
		public FE_ProviderLogAccessi_Query ()
		{
			// num params: 10
			select = "SELECT * FROM (SELECT * FROM FE_ProviderLogAccessi) AS FE_ProviderLogAccessi" ;
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderLogAccessi) AS FE_ProviderLogAccessi" ;
			// Maps each of the ten column names to its SQL type. DataOperazione is DateTime, while
			// DataDocumento and sDataOperazione are NVarChar.
			EntityQuery_ColumnSqlDbType k = new EntityQuery_ColumnSqlDbType ();
			k.Add ("CodiceProvider",	System.Data.SqlDbType.Int);
			k.Add ("idLog",	System.Data.SqlDbType.BigInt);
			k.Add ("LogChiamata",	System.Data.SqlDbType.NVarChar);
			k.Add ("DettaglioLog",	System.Data.SqlDbType.NVarChar);
			k.Add ("DataDocumento",	System.Data.SqlDbType.NVarChar);
			k.Add ("NumeroDocumento",	System.Data.SqlDbType.NVarChar);
			k.Add ("DataOperazione",	System.Data.SqlDbType.DateTime);
			k.Add ("sDataOperazione",	System.Data.SqlDbType.NVarChar);
			k.Add ("utente",	System.Data.SqlDbType.NVarChar);
			k.Add ("codiceDitta",	System.Data.SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = k;
		}

		public FE_ProviderLogAccessi_Collection GetCollection ()
		{
			return FE_ProviderLogAccessi.GetByDataReader (GetSqlCommand ());
		}

		/// <summary>
		/// Same as GetCollection, but uses the base's paged command; numPagina is nullable.
		/// </summary>
		public FE_ProviderLogAccessi_Collection GetCollectionPaged (int? numPagina, int dimPagina, string ordineGriglia)
		{
			return FE_ProviderLogAccessi.GetByDataReader (GetSqlCommandPaged (numPagina, dimPagina, ordineGriglia));
		}
	}
}
