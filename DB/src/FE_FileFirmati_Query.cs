/*
 * Gives the EntityQuery base its select texts for FE_FileFirmati, a full one and a top-1 one, each
 * wrapped as a derived table with that alias, plus each column's SqlDbType. GetCollection passes
 * the built command to FE_FileFirmati.GetByDataReader.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class FE_FileFirmati_Query:EntityQuery
	{
		public FE_FileFirmati_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM FE_FileFirmati) AS FE_FileFirmati";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM FE_FileFirmati) AS FE_FileFirmati";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("IdCategoria",SqlDbType.Int);
			c.Add("IdDocumento",SqlDbType.Int);
			c.Add("NomeFile",SqlDbType.NVarChar);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public FE_FileFirmati_Collection GetCollection()
		{
			return FE_FileFirmati.GetByDataReader(GetSqlCommand());
		}
	}
}
