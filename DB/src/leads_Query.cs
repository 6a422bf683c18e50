/*
 * Defines the query object for the leads table and hands its results back as a leads_Collection.
 * The constructor fills the inherited select and selectTop1 texts and builds a map from each
 * column name to its SQL Server type, then stores that map in ColumnCollectionSqldbtype.
 * GetCollection and GetCollectionPaged take the command produced by the inherited GetSqlCommand or
 * GetSqlCommandPaged and pass it to leads.GetByDataReader. No state is kept here beyond the
 * inherited members set in the constructor.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
	public class leads_Query: EntityQuery
	{
		public leads_Query()
		{
			// Because the table is wrapped in a derived table aliased leads, any clause appended
			// to this text applies to the outer query and can still qualify columns as
			// leads.column.
			this.select = "SELECT * FROM (SELECT * FROM leads) AS leads";
			// TOP 1 sits inside the derived table, so the single row is picked there, and any
			// clause appended to the outer text works only on that one row.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM leads) AS leads";
			//PARAMETRI DELLE COLONNE COME DA TABELLA
			EntityQuery_ColumnSqlDbType EntityqueryColumn = new EntityQuery_ColumnSqlDbType();
			// Names must match the table's column names exactly, and the type given to each one
			// should agree with the column's declared type; a column added to the table needs its
			// own entry in this list.
			EntityqueryColumn.Add("codditt", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_codlead", SqlDbType.Int);
			EntityqueryColumn.Add("le_descr1", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_descr2", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_indir", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_cap", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_citta", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_prov", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_codfis", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_pariva", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_telef", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_faxtlx", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_contatt", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_ultagg", SqlDbType.DateTime);
			EntityqueryColumn.Add("le_zona", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_categ", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_agente", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_banc1", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_banc2", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_abi", SqlDbType.Int);
			EntityqueryColumn.Add("le_cab", SqlDbType.Int);
			EntityqueryColumn.Add("le_note", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_stato", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_agente2", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_note2", SqlDbType.Text);
			EntityqueryColumn.Add("le_email", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_website", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_usaem", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_codling", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_status", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_codcana", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_opnome", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_webuid", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_webpwd", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_conto", SqlDbType.Int);
			EntityqueryColumn.Add("le_siglaric", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_cell", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_titolo", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_libstr1", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_libint1", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_codcptr", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_codpartn", SqlDbType.Int);
			EntityqueryColumn.Add("le_opinc", SqlDbType.Int);
			EntityqueryColumn.Add("le_codperv", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_coddest", SqlDbType.Int);
			EntityqueryColumn.Add("le_clascon", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_listino", SqlDbType.SmallInt);
			EntityqueryColumn.Add("le_servdtua", SqlDbType.DateTime);
			EntityqueryColumn.Add("le_servdeleted", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_clircodlprov", SqlDbType.Int);
			EntityqueryColumn.Add("le_clirdeleted", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_clirupdated", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_clirdtua", SqlDbType.DateTime);
			EntityqueryColumn.Add("le_idoutlo", SqlDbType.Int);
			EntityqueryColumn.Add("le_privacy", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_contattato", SqlDbType.VarChar);
			EntityqueryColumn.Add("le_nonint", SqlDbType.VarChar);
			// The map is assigned only once every entry has been added, so changes to column types
			// belong in the list above.
			this.ColumnCollectionSqldbtype = EntityqueryColumn;
		}

		/// <summary>
		/// Builds the unpaged command and passes it to leads.GetByDataReader, which produces the
		/// collection returned here.
		/// </summary>
		public leads_Collection GetCollection()
		{
			return leads.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// The nullable page number, the page size and the grid ordering text go through unchanged,
		/// so GetSqlCommandPaged decides how a null page or an empty ordering is handled.
		/// </summary>
		public leads_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return leads.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
