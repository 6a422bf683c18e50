using System.Data;
using System.Data.SqlClient;
using System.Data.Common;

namespace DB
{ 
	/// <summary>Implementa le query di selezione nella tabella InserimentoCampiExtra_Temp. Eredita da EntityQuery da cui eredita i suoi metodi.</summary>
	public class InserimentoCampiExtra_Temp_Query : EntityQuery
	{
		public InserimentoCampiExtra_Temp_Query() : base()
		{
			this.select = "SELECT * FROM (SELECT * FROM InserimentoCampiExtra_Temp) AS InserimentoCampiExtra_Temp";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM InserimentoCampiExtra_Temp) AS InserimentoCampiExtra_Temp";;
			this.ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			this.ColumnCollectionSqldbtype.Add("instid", SqlDbType.Int);
			this.ColumnCollectionSqldbtype.Add("NumCampo", SqlDbType.Int);
			this.ColumnCollectionSqldbtype.Add("Posizione", SqlDbType.Int);
			this.ColumnCollectionSqldbtype.Add("Nome", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype.Add("Tipo", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype.Add("Lunghezza", SqlDbType.SmallInt);
			this.ColumnCollectionSqldbtype.Add("ValDefault", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype.Add("Obbligatorio", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype.Add("Univoco", SqlDbType.VarChar);
		}
	
		/// <summary>Metodo GetCollection senza alcun parametro.</summary>
		/// <returns>In una List di entità sono restituite tutte le entità secondo i criteri di ricerca stabiliti dalla query.</returns>
		public InserimentoCampiExtra_Temp_Collection GetCollection()
		{
			return InserimentoCampiExtra_Temp.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>Metodo GetCollectionPaged che restituisce una pagina dei risultati della query.</summary>
		/// <returns>In una List di entità sono restituite le entità della pagina richiesta secondo i criteri di ricerca stabiliti dalla query.</returns>
		public InserimentoCampiExtra_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return InserimentoCampiExtra_Temp.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

	}  
}
