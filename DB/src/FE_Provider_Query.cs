/*
 * Builds queries on the FE_Provider table. The constructor sets the SELECT texts for all rows and
 * for the first row only, and registers the SqlDbType of the six columns with the EntityQuery
 * base. Both methods pass the command the base builds to FE_Provider.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	#region [ Classe FE_Provider_Query ]
	/// <summary>
	/// classe che mappa la tabella FE_Provider.
	/// </summary>
	public class FE_Provider_Query: EntityQuery
	{
		/// <summary>
		/// costruttore 
		/// </summary>
		public FE_Provider_Query() : base()
		{
				select = 
				"SELECT * FROM (SELECT * FROM FE_Provider) AS FE_Provider" ;
				selectTop1 = 
				"SELECT * FROM (SELECT Top 1 * FROM FE_Provider) AS FE_Provider";
								
		// These column names must match those in FE_Provider.Columns and those read in
		// FE_Provider.GetByReaderRow.
		EntityQuery_ColumnSqlDbType _columnCollectionSqldbtype  = new EntityQuery_ColumnSqlDbType();
		_columnCollectionSqldbtype.Add("Codice", SqlDbType.Int);
		_columnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
		_columnCollectionSqldbtype.Add("flServizioFirma", SqlDbType.NVarChar);
		_columnCollectionSqldbtype.Add("flServizioInvio", SqlDbType.NVarChar);
		_columnCollectionSqldbtype.Add("flServizioRicezione", SqlDbType.NVarChar);
		_columnCollectionSqldbtype.Add("classe", SqlDbType.NVarChar);
		this.ColumnCollectionSqldbtype = _columnCollectionSqldbtype;
}

		#region [ GetCollection - GetCollectionPaged ]

		public FE_Provider_Collection GetCollection()
		{
			return FE_Provider.GetByDataReader(GetSqlCommand());
		}

		// richiamata per le griglie con paginazione lato database
		public FE_Provider_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// If the paged command returns a totaleRigheQuery column, FE_Provider.GetByDataReader
			// stores it in the collection's TotaleRighePerPaginazione.
			return FE_Provider.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion
	}
	#endregion
}
