/*
 * Configures the inherited query builder for Gruppi_AssociazioneUtenti. It sets a plain and a TOP
 * 1 SELECT over a derived table with the same alias, and registers CodGruppo and Utente as
 * VarChar. GetCollection and GetCollectionPaged pass the base class's commands to
 * Gruppi_AssociazioneUtenti.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;



namespace DB
{
	/// <summary>
	/// Class to Query the Gruppi_AssociazioneUtenti
	/// </summary> 
	public class Gruppi_AssociazioneUtenti_Query : EntityQuery
	{

		public Gruppi_AssociazioneUtenti_Query():base()
		{
			this.select = @"SELECT * FROM (SELECT * FROM Gruppi_AssociazioneUtenti) AS Gruppi_AssociazioneUtenti";
			this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Gruppi_AssociazioneUtenti) AS Gruppi_AssociazioneUtenti";
			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			ColumnCollectionSqldbtype.Add("CodGruppo", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("Utente", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
		}

		public Gruppi_AssociazioneUtenti_Collection GetCollection()
		{
			return Gruppi_AssociazioneUtenti.GetByDataReader(GetSqlCommand());
		}


		public Gruppi_AssociazioneUtenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Gruppi_AssociazioneUtenti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
