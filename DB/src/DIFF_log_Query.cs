/*
 * Query builder for DIFF_log on top of EntityQuery. The constructor sets the base SELECT texts and
 * the SqlDbType of each of the nine columns. The two getters hand the command the base class
 * builds to DIFF_log.GetByDataReader, which opens the connection and maps the rows.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class DIFF_log_Query:EntityQuery
	{
		public DIFF_log_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM DIFF_log) AS DIFF_log";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM DIFF_log) AS DIFF_log";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("Id_Elab",SqlDbType.Int);
			c.Add("NRiga",SqlDbType.Int);
			c.Add("DataElab",SqlDbType.DateTime);
			c.Add("TipoElab",SqlDbType.VarChar);
			c.Add("Utente",SqlDbType.VarChar);
			c.Add("Esito",SqlDbType.VarChar);
			c.Add("Note",SqlDbType.VarChar);
			c.Add("CodCategoria",SqlDbType.Int);
			c.Add("DittaBusiness",SqlDbType.VarChar);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public DIFF_log_Collection GetCollection()
		{
			return DIFF_log.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// The total row count reaches the collection only if the paged command returns a
		/// totaleRigheQuery column.
		/// </summary>
		public DIFF_log_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return DIFF_log.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
