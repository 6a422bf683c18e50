/*
 * Builds and runs read queries over the AS_CampiCategorie_Temp table. The constructor sets the
 * plain and single-row select texts and registers a SqlDbType for each column. The inherited
 * EntityQuery turns these, together with any conditions the caller adds, into a SqlCommand. Both
 * collection methods pass that command to AS_CampiCategorie_Temp.GetByDataReader to get typed
 * rows.
 */
using System.Data.SqlClient;
using System.Data;
                
namespace DB
{
	public class AS_CampiCategorie_Temp_Query : EntityQuery
	{
		public AS_CampiCategorie_Temp_Query() : base()
		{
			// The table is wrapped in a subquery aliased with its own name, so text added after
			// this select applies to the derived table.
			this.select = "SELECT * FROM (SELECT * FROM AS_CampiCategorie_Temp) AS AS_CampiCategorie_Temp";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_CampiCategorie_Temp) AS AS_CampiCategorie_Temp";
			
			// Names must match the table's columns exactly, because this map is the only column
			// typing handed to the inherited command builders.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();

			columnCollectionSqldbtype.Add("instid" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("NumCampo_Cat" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("Posizione_Cat" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodTabella_Cat" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodCampo_Cat" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodGruppo_Cat" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("Tipo_Cat" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("Lunghezza_Cat" , System.Data.SqlDbType.SmallInt);
			columnCollectionSqldbtype.Add("NomeTabellaBaseProvienienza_Cat" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("ChiavePrimaria_Cat" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("Descrizione_Cat" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("CodCampo_TD" , System.Data.SqlDbType.Int);
			columnCollectionSqldbtype.Add("Descrizione_TD" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("Tipo_TD" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("Lunghezza_TD" , System.Data.SqlDbType.SmallInt);
			columnCollectionSqldbtype.Add("ProgressivoNumerico_TD" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("ProgressivoDataDa_TD" , System.Data.SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("ProgressivoDataA_TD" , System.Data.SqlDbType.VarChar);
		
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}
		
		public AS_CampiCategorie_Temp_Collection GetCollection()
		{
			return AS_CampiCategorie_Temp.GetByDataReader(this.GetSqlCommand());
		}
		
		/// <summary>
		/// The page number, page size and grid ordering are forwarded unchanged to the inherited
		/// GetSqlCommandPaged.
		/// </summary>
		public AS_CampiCategorie_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return AS_CampiCategorie_Temp.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
