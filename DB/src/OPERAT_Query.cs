/*
 * Sets up a query object for the OPERAT table. The constructor sets the base SELECT text and its
 * single-row variant, and stores each column's SqlDbType in the inherited
 * ColumnCollectionSqldbtype. The GetCollection methods take the command built by the inherited
 * query, plain, paged, or with the extra idDb argument, and pass it to OPERAT.GetByDataReader to
 * turn the rows into an OPERAT_Collection.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class OPERAT_Query:EntityQuery
	{
		public OPERAT_Query():base()
		{
			// Both texts wrap the table in a subquery aliased OPERAT; the Top 1 variant limits the
			// inner query to a single row.
			base.select="SELECT * FROM (SELECT * FROM OPERAT) AS OPERAT";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM OPERAT) AS OPERAT";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("OpNome",SqlDbType.VarChar);
			c.Add("OpPasswd",SqlDbType.VarChar);
			c.Add("OpGruppo",SqlDbType.SmallInt);
			c.Add("OpStp1",SqlDbType.VarChar);
			c.Add("OpTermname",SqlDbType.VarChar);
			c.Add("OpStatid2",SqlDbType.VarChar);
			c.Add("OpInuso",SqlDbType.VarChar);
			c.Add("OpAzienda",SqlDbType.VarChar);
			c.Add("OpStatid1",SqlDbType.VarChar);
			c.Add("OpLoginaccess",SqlDbType.VarChar);
			c.Add("OpPassaccess",SqlDbType.VarChar);
			c.Add("OpLoginsql",SqlDbType.VarChar);
			c.Add("OpPasssql",SqlDbType.VarChar);
			c.Add("OpDefprinter",SqlDbType.VarChar);
			c.Add("OpPin",SqlDbType.VarChar);
			c.Add("OpRuolo",SqlDbType.VarChar);
			c.Add("OpCodling",SqlDbType.SmallInt);
			c.Add("OpCodcaa",SqlDbType.Int);
			c.Add("OpAbil",SqlDbType.VarChar);
			c.Add("OpAbilcamb",SqlDbType.VarChar);
			c.Add("OpDatscad",SqlDbType.DateTime);
			c.Add("OpDatulac",SqlDbType.DateTime);
			c.Add("OpIscrmus",SqlDbType.VarChar);
			c.Add("OpDescont",SqlDbType.VarChar);
			c.Add("OpDescont2",SqlDbType.VarChar);
			c.Add("OpNetOnly",SqlDbType.VarChar);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public OPERAT_Collection GetCollection()
		{
			return OPERAT.GetByDataReader(GetSqlCommand());
		}
		public OPERAT_Collection GetCollection(string idDb)
		{
			return OPERAT.GetByDataReader(GetSqlCommand(),idDb);
		}
		/// <summary>
		/// numPagina may be null; the paging SQL comes from the inherited GetSqlCommandPaged, and
		/// the rows are read the same way as the unpaged overload.
		/// </summary>
		public OPERAT_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return OPERAT.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
