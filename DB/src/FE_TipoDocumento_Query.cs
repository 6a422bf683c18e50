/*
 * Sets up the generic EntityQuery for the FE_TipoDocumento table: the constructor fills in the
 * select text, the top-1 text and a map from column names to SqlDbType. Both collection methods
 * hand the command built by the base class to FE_TipoDocumento.GetByDataReader, which runs it and
 * maps the rows.
 */
using System.Data.SqlClient;
using System.Data;

namespace DB
{
	public class FE_TipoDocumento_Query : EntityQuery
	{
		public FE_TipoDocumento_Query()
		{
			// The table is wrapped in a subquery aliased with its own name, so the outer SELECT
			// exposes the same column names.
			this.select = "SELECT * FROM (SELECT * FROM FE_TipoDocumento) AS FE_TipoDocumento";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_TipoDocumento) AS FE_TipoDocumento";
			
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			c.Add("idTipoDocumento", SqlDbType.Int);
			c.Add("Serie", SqlDbType.VarChar);
			c.Add("CodFE", SqlDbType.NVarChar);
			c.Add("CodiceCategoria", SqlDbType.Int);
			c.Add("NumCampoDocData", SqlDbType.Int);
			c.Add("NumCampoDocNum", SqlDbType.Int);
			c.Add("NumCampoDocTipo", SqlDbType.Int);
			c.Add("NumCampoDocCliente", SqlDbType.Int);
			c.Add("NumCampoDocClienteRagioneSociale", SqlDbType.Int);
			c.Add("NumCampoDocSerie", SqlDbType.Int);
			c.Add("idCartellaDocEasy", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = c;
		}

		public FE_TipoDocumento_Collection GetCollection()
		{
			return FE_TipoDocumento.GetByDataReader(this.GetSqlCommand());
		}
		
		/// <summary>
		/// A paged result fills TotaleRighePerPaginazione only if the paged command's rows include
		/// a totaleRigheQuery column.
		/// </summary>
		public FE_TipoDocumento_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return FE_TipoDocumento.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
