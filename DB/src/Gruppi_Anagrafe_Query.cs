/*
 * Configures the inherited query builder for Gruppi_Anagrafe. It sets a plain and a TOP 1 SELECT
 * over a derived table aliased Gruppi_Anagrafe, and registers CodGruppo, DescrizioneEstesa and
 * flagAmministratore as VarChar. GetCollection and GetCollectionPaged pass the base class's
 * commands to Gruppi_Anagrafe.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;



namespace DB
{
	/// <summary>
	/// Class to Query the Gruppi_Anagrafe
	/// </summary> 
	public class Gruppi_Anagrafe_Query : EntityQuery
	{

		public Gruppi_Anagrafe_Query():base()
		{
			this.select = @"SELECT * FROM (SELECT * FROM Gruppi_Anagrafe) AS Gruppi_Anagrafe";
			this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Gruppi_Anagrafe) AS Gruppi_Anagrafe";
			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			ColumnCollectionSqldbtype.Add("CodGruppo", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("DescrizioneEstesa", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("flagAmministratore", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
		}

		public Gruppi_Anagrafe_Collection GetCollection()
		{
			return Gruppi_Anagrafe.GetByDataReader(GetSqlCommand());
		}


		public Gruppi_Anagrafe_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Gruppi_Anagrafe.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
