/*
 * Query builder over XMLGest_TipiDocumento for the EntityQuery base. The constructor supplies the
 * plain and top-1 SELECT texts and registers the three columns as VarChar. GetCollection and
 * GetCollectionPaged pass the command built by the base class to
 * XMLGest_TipiDocumento.GetByDataReader. GetByPk uses this class to filter on both key columns.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Summary description for XMLGest_TipiDocumento_Query.
	/// </summary>
	public class XMLGest_TipiDocumento_Query : EntityQuery
	{
		public XMLGest_TipiDocumento_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM XMLGest_TipiDocumento) AS XMLGest_TipiDocumento";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM XMLGest_TipiDocumento) AS XMLGest_TipiDocumento";

			EntityQuery_ColumnSqlDbType lcsq = new EntityQuery_ColumnSqlDbType();
			lcsq.Add(XMLGest_TipiDocumento.Columns.CodiceOggetto, SqlDbType.VarChar);
			lcsq.Add(XMLGest_TipiDocumento.Columns.CodTipoDocumento, SqlDbType.VarChar);
			lcsq.Add(XMLGest_TipiDocumento.Columns.DescrizioneTipoDocumento, SqlDbType.VarChar);
			base.ColumnCollectionSqldbtype = lcsq; // fammi copia per riferimento della collection
		}

		public XMLGest_TipiDocumento_Collection GetCollection()
		{
			return XMLGest_TipiDocumento.GetByDataReader(base.GetSqlCommand());
		}
		public XMLGest_TipiDocumento_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// The collection's TotaleRighePerPaginazione is filled only if the paged command
			// returns a totaleRigheQuery int column; otherwise it stays 0.
			return XMLGest_TipiDocumento.GetByDataReader(base.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

	} // END class XMLGest_TipiDocumento_Query
} // END namespace DB
