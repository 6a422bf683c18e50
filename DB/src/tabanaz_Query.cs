/*
 * Builds SQL queries over the tabanaz table and turns their results into tabanaz_Collection
 * objects. The constructor sets the base-class select text, the single-row variant and a
 * column-name to SqlDbType map, which the inherited command builders then have available. Each
 * GetCollection variant asks the base EntityQuery for a command, plain or paged, and hands it to
 * tabanaz.GetByDataReader, which builds the collection. Nothing is cached here, so every call
 * issues a fresh command.
 */
using System;
using System.Data;
using System.Data.SqlTypes;
using System.Data.SqlClient;
using System.Dynamic;

using System.Data.Common;

namespace DB
{
	/// <summary>
	/// Inherits command construction from EntityQuery and supplies only the table-specific SQL text
	/// and the column type map.
	/// </summary>
	public class tabanaz_Query : EntityQuery
	{
		/// <summary>
		/// Differs from the parameterless overload only in forwarding idDb to GetByDataReader along
		/// with the command. idDb is not checked or used here.
		/// </summary>
		public tabanaz_Collection GetCollection(string idDb)
		{
			return tabanaz.GetByDataReader(GetSqlCommand(), idDb);
		}
		
		/// <summary>
		/// Everything a query needs from this class is fixed here, before any GetCollection call
		/// can run, because C# finishes the constructor before the instance is usable.
		/// </summary>
		public tabanaz_Query()
		{
			// The table is wrapped in a derived table aliased with its own name. The outer query
			// therefore exposes exactly the table's columns under the alias tabanaz.
			this.select = "SELECT * FROM (SELECT * FROM tabanaz) AS tabanaz";
			// Top 1 is applied inside the derived table, before anything outside it. The outer
			// query sees at most one row, so a filter added after this text can only keep or drop
			// that row, not choose a different one.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM tabanaz) AS tabanaz";
			
			// Maps each column name to the SqlDbType used for it. The string keys must match the
			// table's column names exactly. Each name is added once in this list.
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			
			// Text columns use VarChar, the non-Unicode variable-length SQL Server type.
			c.Add("codditt", System.Data.SqlDbType.VarChar);
			// SmallInt is a 16-bit SQL Server integer, so values must lie between -32768 and
			// 32767.
			c.Add("tb_codanaz", System.Data.SqlDbType.SmallInt);
			c.Add("tb_azrags1", System.Data.SqlDbType.VarChar);
			c.Add("tb_azrags2", System.Data.SqlDbType.VarChar);
			c.Add("tb_azindir", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcap", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcitta", System.Data.SqlDbType.VarChar);
			c.Add("tb_azprov", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodf", System.Data.SqlDbType.VarChar);
			c.Add("tb_azpiva", System.Data.SqlDbType.VarChar);
			// The tb_mascli_1 through tb_mascli_10 and tb_masfor_1 through tb_masfor_10 series are
			// typed Int, a 32-bit integer. Each numbered column is listed on its own because the
			// map is keyed by exact name.
			c.Add("tb_mascli_1", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_2", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_3", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_4", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_5", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_6", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_7", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_8", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_9", System.Data.SqlDbType.Int);
			c.Add("tb_mascli_10", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_1", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_2", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_3", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_4", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_5", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_6", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_7", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_8", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_9", System.Data.SqlDbType.Int);
			c.Add("tb_masfor_10", System.Data.SqlDbType.Int);
			c.Add("tb_mesech", System.Data.SqlDbType.SmallInt);
			// Decimal columns keep exact base-10 values, unlike the Float columns elsewhere in
			// this list.
			c.Add("tb_crediva", System.Data.SqlDbType.Decimal);
			c.Add("tb_uffiva", System.Data.SqlDbType.VarChar);
			c.Add("tb_escomp", System.Data.SqlDbType.SmallInt);
			c.Add("tb_codatt", System.Data.SqlDbType.SmallInt);
			c.Add("tb_mentri", System.Data.SqlDbType.VarChar);
			c.Add("tb_dtulliq", System.Data.SqlDbType.DateTime);
			c.Add("tb_plafond", System.Data.SqlDbType.Decimal);
			c.Add("tb_ventil", System.Data.SqlDbType.VarChar);
			// The tb_aztmacq series runs from _1 to _9 and uses SmallInt, unlike the Int-typed
			// series above.
			c.Add("tb_aztmacq_1", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_2", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_3", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_4", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_5", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_6", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_7", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_8", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aztmacq_9", System.Data.SqlDbType.SmallInt);
			c.Add("tb_dtullg", System.Data.SqlDbType.DateTime);
			c.Add("tb_rgullg", System.Data.SqlDbType.Int);
			c.Add("tb_riullg", System.Data.SqlDbType.Int);
			c.Add("tb_prdalg", System.Data.SqlDbType.Decimal);
			c.Add("tb_pravlg", System.Data.SqlDbType.Decimal);
			c.Add("tb_dtulel", System.Data.SqlDbType.DateTime);
			c.Add("tb_rgulel", System.Data.SqlDbType.Int);
			c.Add("tb_dtulgm", System.Data.SqlDbType.DateTime);
			c.Add("tb_riulgm", System.Data.SqlDbType.Int);
			// Float in SQL Server is a double-precision binary floating type, so values such as
			// 0.1 are stored approximately rather than exactly.
			c.Add("tb_prcagm", System.Data.SqlDbType.Float);
			c.Add("tb_prscgm", System.Data.SqlDbType.Float);
			c.Add("tb_dtulap", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulst", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtatsw", System.Data.SqlDbType.DateTime);
			c.Add("tb_oratsw", System.Data.SqlDbType.Int);
			c.Add("tb_dtavsw", System.Data.SqlDbType.DateTime);
			c.Add("tb_oravsw", System.Data.SqlDbType.Int);
			c.Add("tb_dtulrv", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulsv", System.Data.SqlDbType.DateTime);
			c.Add("tb_recuiva", System.Data.SqlDbType.Float);
			c.Add("tb_ac12iva", System.Data.SqlDbType.Decimal);
			c.Add("tb_dtulrci", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulrcv", System.Data.SqlDbType.DateTime);
			c.Add("tb_rgulrci", System.Data.SqlDbType.Int);
			c.Add("tb_rgulrcv", System.Data.SqlDbType.Int);
			c.Add("tb_dtulaca", System.Data.SqlDbType.DateTime);
			// DateTime columns use the SQL Server datetime type, which accepts dates from the year
			// 1753 onward. An earlier .NET DateTime such as DateTime.MinValue falls outside that
			// range.
			c.Add("tb_datnasc", System.Data.SqlDbType.DateTime);
			c.Add("tb_locnasc", System.Data.SqlDbType.VarChar);
			c.Add("tb_pronasc", System.Data.SqlDbType.VarChar);
			c.Add("tb_sesso", System.Data.SqlDbType.VarChar);
			c.Add("tb_perfis", System.Data.SqlDbType.VarChar);
			c.Add("tb_natura", System.Data.SqlDbType.SmallInt);
			c.Add("tb_descatt", System.Data.SqlDbType.VarChar);
			c.Add("tb_subcdat", System.Data.SqlDbType.SmallInt);
			c.Add("tb_dtulppj", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulmrp", System.Data.SqlDbType.DateTime);
			c.Add("tb_plafond2", System.Data.SqlDbType.Decimal);
			c.Add("tb_plafond3", System.Data.SqlDbType.Decimal);
			c.Add("tb_dtulplaf", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulplaf2", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulplaf3", System.Data.SqlDbType.DateTime);
			c.Add("tb_codattx", System.Data.SqlDbType.VarChar);
			c.Add("tb_multatt", System.Data.SqlDbType.VarChar);
			c.Add("tb_regautotr", System.Data.SqlDbType.VarChar);
			c.Add("tb_crivacomp", System.Data.SqlDbType.Decimal);
			c.Add("tb_crivacut", System.Data.SqlDbType.Decimal);
			c.Add("tb_crivacompa", System.Data.SqlDbType.Decimal);
			c.Add("tb_crivacuta", System.Data.SqlDbType.Decimal);
			c.Add("tb_intraper", System.Data.SqlDbType.VarChar);
			c.Add("tb_intraperacq", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodpcon", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodanag", System.Data.SqlDbType.Int);
			c.Add("tb_azgestscad", System.Data.SqlDbType.VarChar);
			// These tb_az columns mix SmallInt and Int codes. The type chosen for each name
			// decides the range of values it can hold.
			c.Add("tb_azcodstud", System.Data.SqlDbType.SmallInt);
			c.Add("tb_azcodgrua", System.Data.SqlDbType.SmallInt);
			c.Add("tb_azstato", System.Data.SqlDbType.VarChar);
			c.Add("tb_azpersfg", System.Data.SqlDbType.VarChar);
			c.Add("tb_azprofes", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcondom", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodcomu", System.Data.SqlDbType.VarChar);
			c.Add("tb_uldestcorr", System.Data.SqlDbType.Int);
			c.Add("tb_uldestsedel", System.Data.SqlDbType.Int);
			c.Add("tb_uldestdomf", System.Data.SqlDbType.Int);
			c.Add("tb_uldestresan", System.Data.SqlDbType.Int);
			c.Add("tb_azsiglaric", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcognome", System.Data.SqlDbType.VarChar);
			c.Add("tb_aznome", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodcomn", System.Data.SqlDbType.VarChar);
			c.Add("tb_aznazion1", System.Data.SqlDbType.VarChar);
			c.Add("tb_aznazion2", System.Data.SqlDbType.VarChar);
			c.Add("tb_aztelef", System.Data.SqlDbType.VarChar);
			c.Add("tb_azfaxtlx", System.Data.SqlDbType.VarChar);
			c.Add("tb_azemail", System.Data.SqlDbType.VarChar);
			c.Add("tb_azwebsite", System.Data.SqlDbType.VarChar);
			c.Add("tb_azusaem", System.Data.SqlDbType.VarChar);
			c.Add("tb_azopnome", System.Data.SqlDbType.VarChar);
			c.Add("tb_azwebuid", System.Data.SqlDbType.VarChar);
			c.Add("tb_azwebpwd", System.Data.SqlDbType.VarChar);
			c.Add("tb_azstanasc", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodfisest", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcell", System.Data.SqlDbType.VarChar);
			c.Add("tb_aztitolo", System.Data.SqlDbType.VarChar);
			c.Add("tb_azultagg", System.Data.SqlDbType.DateTime);
			c.Add("tb_azcoddpr", System.Data.SqlDbType.VarChar);
			c.Add("tb_azsolo740", System.Data.SqlDbType.VarChar);
			c.Add("tb_azstatofed", System.Data.SqlDbType.VarChar);
			c.Add("tb_pgullg", System.Data.SqlDbType.Int);
			c.Add("tb_azdoppes", System.Data.SqlDbType.VarChar);
			c.Add("tb_escompp", System.Data.SqlDbType.SmallInt);
			c.Add("tb_dtullgp", System.Data.SqlDbType.DateTime);
			c.Add("tb_rgullgp", System.Data.SqlDbType.Int);
			c.Add("tb_riullgp", System.Data.SqlDbType.Int);
			c.Add("tb_prdalgp", System.Data.SqlDbType.Decimal);
			c.Add("tb_pravlgp", System.Data.SqlDbType.Decimal);
			c.Add("tb_pgullgp", System.Data.SqlDbType.Int);
			c.Add("tb_azsoggresi", System.Data.SqlDbType.VarChar);
			c.Add("tb_azomocodice", System.Data.SqlDbType.VarChar);
			c.Add("tb_azestcodiso", System.Data.SqlDbType.VarChar);
			c.Add("tb_azestpariva", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodrtac", System.Data.SqlDbType.SmallInt);
			c.Add("tb_aznrtipo", System.Data.SqlDbType.VarChar);
			c.Add("tb_aznranid", System.Data.SqlDbType.Int);
			c.Add("tb_aznranrf", System.Data.SqlDbType.Int);
			c.Add("tb_codstatos", System.Data.SqlDbType.SmallInt);
			c.Add("tb_azesconc", System.Data.SqlDbType.VarChar);
			c.Add("tb_datascad", System.Data.SqlDbType.DateTime);
			c.Add("tb_siglasoc", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodabi", System.Data.SqlDbType.Int);
			c.Add("tb_azcodcab", System.Data.SqlDbType.Int);
			c.Add("tb_azrifriba", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodcc", System.Data.SqlDbType.VarChar);
			c.Add("tb_azcodcaf", System.Data.SqlDbType.SmallInt);
			c.Add("tb_azdichuni", System.Data.SqlDbType.VarChar);
			c.Add("tb_flriccf", System.Data.SqlDbType.VarChar);
			c.Add("tb_capdelco", System.Data.SqlDbType.Decimal);
			c.Add("tb_capsotco", System.Data.SqlDbType.Decimal);
			c.Add("tb_capverco", System.Data.SqlDbType.Decimal);
			c.Add("tb_capvalaz", System.Data.SqlDbType.Decimal);
			// tb_capnumaz is typed Float, unlike the Decimal amounts listed just before it.
			c.Add("tb_capnumaz", System.Data.SqlDbType.Float);
			c.Add("tb_dtulvcs", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulvat", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulvng", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulliqtri", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulcalamm", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulcontce", System.Data.SqlDbType.DateTime);
			c.Add("tb_dtulregce", System.Data.SqlDbType.DateTime);
			c.Add("tb_pgulregce", System.Data.SqlDbType.Int);
			
			// The map is assigned only after every entry has been added, so the inherited property
			// receives the complete set of columns.
			ColumnCollectionSqldbtype = c;
		}
		
		/// <summary>
		/// Uses the non-paged command from the base class. Every row the select text returns is
		/// passed to GetByDataReader in a single collection.
		/// </summary>
		public tabanaz_Collection GetCollection()
		{
    		return tabanaz.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// numPagina is nullable and is passed on unchanged together with dimPagina and
		/// ordineGriglia. No range or null check happens here, so a zero or negative page size, or
		/// an empty sort string, reaches GetSqlCommandPaged as given.
		/// </summary>
		public tabanaz_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
		    // The paged command and the plain one share the same materialiser, so both return the
		    // same collection type.
		    return tabanaz.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
