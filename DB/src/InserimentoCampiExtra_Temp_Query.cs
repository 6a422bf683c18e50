/*
 * Configures the inherited query builder for InserimentoCampiExtra_Temp, with a plain and a TOP 1
 * SELECT over a derived table with the same alias. Results run through
 * InserimentoCampiExtra_Temp.GetByDataReader, so a paged command that returns totaleRigheQuery
 * fills the collection's TotaleRighePerPaginazione.
 */
using System.Data;
using System.Data.SqlClient;


namespace DB
{
	/// <summary>
	/// Class to Query the InserimentoCampiExtra_Temp
	/// </summary> 
	public class InserimentoCampiExtra_Temp_Query : EntityQuery
	{
		public InserimentoCampiExtra_Temp_Query():base()
		{
			this.select = @"SELECT * FROM (SELECT * FROM InserimentoCampiExtra_Temp) AS InserimentoCampiExtra_Temp";
			this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM InserimentoCampiExtra_Temp) AS InserimentoCampiExtra_Temp";
			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			// Column types for the inherited builder's parameters: the key pair and Posizione as
			// Int, Lunghezza as SmallInt and the text fields as VarChar, matching AddParameters in
			// the entity class.
			ColumnCollectionSqldbtype.Add("instid", SqlDbType.Int);
			ColumnCollectionSqldbtype.Add("NumCampo", SqlDbType.Int);
			ColumnCollectionSqldbtype.Add("Posizione", SqlDbType.Int);
			ColumnCollectionSqldbtype.Add("Nome", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("Tipo", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("Lunghezza", SqlDbType.SmallInt);
			ColumnCollectionSqldbtype.Add("ValDefault", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("Obbligatorio", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("Univoco", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
		}

		public InserimentoCampiExtra_Temp_Collection GetCollection()
		{
			return InserimentoCampiExtra_Temp.GetByDataReader(GetSqlCommand());
		}


		public InserimentoCampiExtra_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return InserimentoCampiExtra_Temp.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
