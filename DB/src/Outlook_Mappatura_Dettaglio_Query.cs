/*
 * Query object for the Outlook_Mappatura_Dettaglio table. The constructor gives the EntityQuery
 * base its two SELECT texts and the SqlDbType of each of the four columns. The two methods then
 * pass the command the base builds to Outlook_Mappatura_Dettaglio.GetByDataReader, which returns a
 * typed collection.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class Outlook_Mappatura_Dettaglio_Query:EntityQuery
	{
		public Outlook_Mappatura_Dettaglio_Query():base()
		{
			// Both statements read from a derived table aliased with the table's own name, so
			// outer clauses can still name its columns through that alias.
			base.select="SELECT * FROM (SELECT * FROM Outlook_Mappatura_Dettaglio) AS Outlook_Mappatura_Dettaglio";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM Outlook_Mappatura_Dettaglio) AS Outlook_Mappatura_Dettaglio";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("Codicecategoria",SqlDbType.Int);
			c.Add("TipoEmail",SqlDbType.VarChar);
			c.Add("NumCampo",SqlDbType.Int);
			c.Add("CampoOutlook",SqlDbType.VarChar);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		/// <summary>
		/// Runs the filtered command from GetSqlCommand and maps each returned row to an entity.
		/// </summary>
		public Outlook_Mappatura_Dettaglio_Collection GetCollection()
		{
			return Outlook_Mappatura_Dettaglio.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// The page number (nullable), page size and grid order are passed unchanged to
		/// GetSqlCommandPaged.
		/// </summary>
		public Outlook_Mappatura_Dettaglio_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return Outlook_Mappatura_Dettaglio.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
