/*
 * Builds SELECT queries over the WF_Mod_Corpo table and turns their results into
 * WF_Mod_Corpo_Collection lists. The constructor fills the inherited EntityQuery fields: a full
 * select, a one-row select and a map from column names to SQL types. Both collection methods get a
 * command from the base class and hand it to WF_Mod_Corpo.GetByDataReader, so that setup is in
 * place before either runs.
 */
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Represents a SELECT statement.
	/// </summary>
	public class WF_Mod_Corpo_Query : EntityQuery
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="WF_Mod_Corpo_Query"/> class.
		/// </summary>
		public WF_Mod_Corpo_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so columns can
			// still be qualified as WF_Mod_Corpo.
			this.select = @"SELECT * FROM (SELECT * FROM WF_Mod_Corpo) AS WF_Mod_Corpo";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Mod_Corpo) AS WF_Mod_Corpo";
			EntityQuery_ColumnSqlDbType columnColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
			columnColumnSqlDbType.Add("wmc_codice", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmc_nRiga", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmc_CodiceWmt", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmc_nome", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_descrAtt", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_email", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_CodGruppo", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_flgChiusura", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_flgDocuFull", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_ggStima", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmc_padreId", SqlDbType.Int);
			columnColumnSqlDbType.Add("wmc_flgCancPrevTask", SqlDbType.VarChar);
			columnColumnSqlDbType.Add("wmc_flgAbiliNote", SqlDbType.VarChar);
			// wmc_CodiceEmail is the only column typed NVarChar; the other text columns are
			// VarChar.
			columnColumnSqlDbType.Add("wmc_CodiceEmail", SqlDbType.NVarChar);
			columnColumnSqlDbType.Add("wmc_flgDistattivo", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = columnColumnSqlDbType;
		}
		#endregion
		
		/// <summary>
		/// Get a collection of WF_Mod_Corpo_Collection.
		/// </summary>
		public WF_Mod_Corpo_Collection GetCollection()
		{
			return WF_Mod_Corpo.GetByDataReader(this.GetSqlCommand());
		}
		
		/// <summary>
		/// numPagina is nullable and goes unchanged, with the page size and grid order, to the base
		/// class's paged command.
		/// </summary>
		public WF_Mod_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return WF_Mod_Corpo.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	} // End of Query class
}
