/*
 * Configures an EntityQuery for the GDPR_Parametri table. The constructor sets the full and top-1
 * SELECT texts, each wrapping the table in a subquery aliased with the table name, and registers
 * the SqlDbType of every column. GetCollection and GetCollectionPaged take the command EntityQuery
 * builds, plain or paged, and turn its rows into objects through GDPR_Parametri.GetByDataReader.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class GDPR_Parametri_Query:EntityQuery
	{
		public GDPR_Parametri_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM GDPR_Parametri) AS GDPR_Parametri";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM GDPR_Parametri) AS GDPR_Parametri";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("ID",SqlDbType.Int);
			c.Add("ModuloGDPR",SqlDbType.VarChar);
			c.Add("PasswordStrong",SqlDbType.VarChar);
			c.Add("LunghezzaMinimaPassword",SqlDbType.Int);
			c.Add("GiorniScadenzaPassword",SqlDbType.Int);
			c.Add("NumeroPasswordUsate",SqlDbType.Int);
			c.Add("SchedulazioniCriptate",SqlDbType.VarChar);
			c.Add("TipologiaLogAccessi",SqlDbType.Int);
			c.Add("PathCestinoCondiviso",SqlDbType.VarChar);
			c.Add("GiorniMaxNoLogin",SqlDbType.Int);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public GDPR_Parametri_Collection GetCollection()
		{
			return GDPR_Parametri.GetByDataReader(GetSqlCommand());
		}
		public GDPR_Parametri_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return GDPR_Parametri.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
