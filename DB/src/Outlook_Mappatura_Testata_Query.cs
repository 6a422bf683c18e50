/*
 * Query object for the Outlook_Mappatura_Testata table. The constructor gives the EntityQuery base
 * its SELECT texts and the SqlDbType of the three columns. GetCollection and GetCollectionPaged
 * pass the command the base builds to Outlook_Mappatura_Testata.GetByDataReader, which runs it on
 * a new connection.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class Outlook_Mappatura_Testata_Query:EntityQuery
	{
		public Outlook_Mappatura_Testata_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM Outlook_Mappatura_Testata) AS Outlook_Mappatura_Testata";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM Outlook_Mappatura_Testata) AS Outlook_Mappatura_Testata";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			// Codicecategoria and TipoEmail are the two columns that
			// Outlook_Mappatura_Testata.GetByPk filters on through AddWhereUguale.
			c.Add("Codicecategoria",SqlDbType.Int);
			c.Add("TipoEmail",SqlDbType.VarChar);
			c.Add("DefaultArchiviazioneManuale",SqlDbType.VarChar);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public Outlook_Mappatura_Testata_Collection GetCollection()
		{
			return Outlook_Mappatura_Testata.GetByDataReader(GetSqlCommand());
		}
		public Outlook_Mappatura_Testata_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return Outlook_Mappatura_Testata.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
