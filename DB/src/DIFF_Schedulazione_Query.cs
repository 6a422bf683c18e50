/*
 * Builds queries on the DIFF_Schedulazione table through the EntityQuery base class. The
 * constructor sets the base SELECT texts and maps each column name to its SqlDbType. GetCollection
 * and GetCollectionPaged take the command the base class builds and turn it into a
 * DIFF_Schedulazione_Collection through DIFF_Schedulazione.GetByDataReader.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class DIFF_Schedulazione_Query:EntityQuery
	{
		public DIFF_Schedulazione_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM DIFF_Schedulazione) AS DIFF_Schedulazione";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM DIFF_Schedulazione) AS DIFF_Schedulazione";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("Id",SqlDbType.Int);
			c.Add("Password",SqlDbType.VarChar);
			c.Add("Login",SqlDbType.VarChar);
			c.Add("DataIni",SqlDbType.DateTime);
			c.Add("DataFine",SqlDbType.DateTime);
			c.Add("DittaBF",SqlDbType.VarChar);
			c.Add("OggettoBusiness",SqlDbType.VarChar);
			c.Add("ElencoTipiDoc",SqlDbType.VarChar);
			c.Add("codIni",SqlDbType.VarChar);
			c.Add("codFine",SqlDbType.VarChar);
			c.Add("assMultipla",SqlDbType.VarChar);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public DIFF_Schedulazione_Collection GetCollection()
		{
			return DIFF_Schedulazione.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// numPagina is nullable. How null, dimPagina and ordineGriglia shape the paged command is
		/// left to the base class's GetSqlCommandPaged.
		/// </summary>
		public DIFF_Schedulazione_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return DIFF_Schedulazione.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
