/*
 * Builds filtered queries on XMLGest_Oggetti for the EntityQuery base. The constructor sets the
 * plain and top-1 SELECT texts and registers each column as VarChar. Both methods hand the command
 * built by the base class to XMLGest_Oggetti.GetByDataReader, which runs it and returns the rows
 * as objects.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Summary description for XMLGest_Oggetti_Query.
	/// </summary>
	public class XMLGest_Oggetti_Query : EntityQuery
	{
		public XMLGest_Oggetti_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM XMLGest_Oggetti) AS XMLGest_Oggetti";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM XMLGest_Oggetti) AS XMLGest_Oggetti";

			EntityQuery_ColumnSqlDbType lcsq = new EntityQuery_ColumnSqlDbType();
			lcsq.Add(XMLGest_Oggetti.Columns.Codice, SqlDbType.VarChar);
			lcsq.Add(XMLGest_Oggetti.Columns.Descrizione, SqlDbType.VarChar);
			lcsq.Add(XMLGest_Oggetti.Columns.AmmetteArchAuto, SqlDbType.VarChar);
			base.ColumnCollectionSqldbtype = lcsq; // fammi copia per riferimento della collection
		}

		public XMLGest_Oggetti_Collection GetCollection()
		{
			return XMLGest_Oggetti.GetByDataReader(base.GetSqlCommand());
		}
		public XMLGest_Oggetti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// If the paged command returns a totaleRigheQuery column, its first-row value ends up
			// in the returned collection's TotaleRighePerPaginazione.
			return XMLGest_Oggetti.GetByDataReader(base.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

	} // END class XMLGest_Oggetti_Query
} // END namespace DB
