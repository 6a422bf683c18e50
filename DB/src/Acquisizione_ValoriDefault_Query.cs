/*
 * Builds read queries over the Acquisizione_ValoriDefault table on top of the EntityQuery base.
 * The constructor stores plain and top-1 SELECT text and a column-to-SqlDbType map in base fields.
 * The two collection methods hand the base's command, plain or paged, to
 * Acquisizione_ValoriDefault.GetByDataReader to get typed rows.
 */
using System.Data;
using System.Data.SqlClient;

using Utility;

namespace DB
{
	public class Acquisizione_ValoriDefault_Query : EntityQuery
	{
		//**** Inizio Codice inseribile dalla variabile


		public Acquisizione_ValoriDefault_Query() : base()
		{
			// The table is wrapped in a derived table aliased with its own name, so the outer
			// query still sees it as Acquisizione_ValoriDefault.
			base.select = "SELECT * FROM (SELECT * FROM Acquisizione_ValoriDefault) AS Acquisizione_ValoriDefault";
			base.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Acquisizione_ValoriDefault) AS Acquisizione_ValoriDefault";

			// Declares the SQL Server type of each of the twelve columns for the base query.
			EntityQuery_ColumnSqlDbType cList = new EntityQuery_ColumnSqlDbType();
			cList.Add("CodiceProfilo", System.Data.SqlDbType.SmallInt);
			cList.Add("Utente", System.Data.SqlDbType.VarChar);
			cList.Add("TipoAcquisizione", System.Data.SqlDbType.SmallInt);
			cList.Add("Alimentazione", System.Data.SqlDbType.SmallInt);
			cList.Add("TipoImmagine", System.Data.SqlDbType.SmallInt);
			cList.Add("Luminosita", System.Data.SqlDbType.Int);
			cList.Add("Contrasto", System.Data.SqlDbType.Int);
			cList.Add("Risoluzione", System.Data.SqlDbType.SmallInt);
			cList.Add("FormatoPagina", System.Data.SqlDbType.VarChar);
			cList.Add("Deskew", System.Data.SqlDbType.VarChar);
			cList.Add("Duplex", System.Data.SqlDbType.VarChar);
			cList.Add("EliminaPagineBianche", System.Data.SqlDbType.VarChar);

			base.ColumnCollectionSqldbtype = cList;


		}
		
		
		
		#region recupero colleziona da classe query
		public Acquisizione_ValoriDefault_Collection GetCollection()
		{
			return Acquisizione_ValoriDefault.GetByDataReader(this.GetSqlCommand());
		}
		
		/// <summary>
		/// The nullable page number is passed unchanged, with page size and ordering, to the base
		/// paging command.
		/// </summary>
		public Acquisizione_ValoriDefault_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Acquisizione_ValoriDefault.GetByDataReader(this.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
		#endregion
		
		
		//**** Fine Codice inseribile dalla variabile
	}

}
