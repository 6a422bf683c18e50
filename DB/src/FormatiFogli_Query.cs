/*
 * Configures the inherited query builder for FormatiFogli: a plain and a TOP 1 SELECT over a
 * derived table aliased FormatiFogli, plus each column's SqlDbType for its parameters. Commands
 * built by the base class run through FormatiFogli.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;



namespace DB
{
	/// <summary>
	/// Class to Query the FormatiFogli
	/// </summary> 
	public class FormatiFogli_Query : EntityQuery
	{

		public FormatiFogli_Query():base()
		{
			this.select = @"SELECT * FROM (SELECT * FROM FormatiFogli) AS FormatiFogli";
			this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM FormatiFogli) AS FormatiFogli";
			EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			ColumnCollectionSqldbtype.Add("Descrizione", SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add("Top_mm", SqlDbType.Float);
			ColumnCollectionSqldbtype.Add("Left_mm", SqlDbType.Float);
			ColumnCollectionSqldbtype.Add("Height_mm", SqlDbType.Float);
			ColumnCollectionSqldbtype.Add("Width_mm", SqlDbType.Float);
			ColumnCollectionSqldbtype.Add("ValoreCapabilityTwain", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
		}

		public FormatiFogli_Collection GetCollection()
		{
			return FormatiFogli.GetByDataReader(GetSqlCommand());
		}


		/// <summary>
		/// Hands page number, page size and grid order to the base command builder. If that command
		/// returns totaleRigheQuery, its first-row value ends up in TotaleRighePerPaginazione.
		/// </summary>
		public FormatiFogli_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return FormatiFogli.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
