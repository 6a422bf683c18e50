using System.Data;
using System.Data.SqlClient;
using System.Data.Common;

namespace DB
{ 
	/// <summary>Implementa le query di selezione nella tabella KEY_DatiLicenza. Eredita da EntityQuery da cui eredita i suoi metodi.</summary>
	public class KEY_DatiLicenza_Query : EntityQuery
	{
		public KEY_DatiLicenza_Query() : base()
		{
			this.select = "SELECT * FROM (SELECT * FROM KEY_DatiLicenza) AS KEY_DatiLicenza";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM KEY_DatiLicenza) AS KEY_DatiLicenza";;
			this.ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			this.ColumnCollectionSqldbtype.Add("Id", SqlDbType.Int);
			this.ColumnCollectionSqldbtype.Add("RagSocCliente", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("RagSocRivenditore", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("PartIvaCliente", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("PartIvaRivenditore", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("ComuneCliente", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("ComuneRivenditore", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("ProvCliente", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("ProvRivenditore", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("VersioneProgramma", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("DataScadenza", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("CodiceControllo", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype.Add("Codice", SqlDbType.NVarChar);
		}
		/// <summary>Metodo GetCollection senza alcun parametro.</summary>
		/// <returns>In una List di entità sono restituite tutte le entità secondo i criteri di ricerca stabiliti dalla query.</returns>
		public KEY_DatiLicenza_Collection GetCollection()
		{
			return KEY_DatiLicenza.GetByDataReader(this.GetSqlCommand());
		}

		public KEY_DatiLicenza_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return KEY_DatiLicenza.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

	}  
}
