/*
 * Builds read queries for the prinot table. The constructor stores in the base class two select
 * texts (one for all rows, one for a single row) and a map from each column name to its SQL Server
 * type. The three fetch methods take a command from the base class and hand it to
 * prinot.GetByDataReader, which fills a prinot_Collection. The constructor is the only place here
 * that assigns this base state, so it is always set before any fetch method can run.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class prinot_Query:EntityQuery
	{
		public prinot_Query():base()
		{
			// The inner select is wrapped in a derived table aliased prinot, so the outer query
			// exposes the same columns under that alias.
			base.select="SELECT * FROM (SELECT * FROM prinot) AS prinot";
			// Top 1 sits inside the derived table, so one row is picked first; any condition
			// applied to the outer query only ever sees that single row.
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM prinot) AS prinot";
			#region ColumnSqlDbType
			// Maps each column name to its SqlDbType; the map is assigned to
			// ColumnCollectionSqldbtype only after every column has been added.
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("codditt",SqlDbType.VarChar);
			c.Add("pn_datreg",SqlDbType.DateTime);
			c.Add("pn_numreg",SqlDbType.Int);
			c.Add("pn_riga",SqlDbType.Int);
			c.Add("pn_conto",SqlDbType.Int);
			c.Add("pn_causale",SqlDbType.SmallInt);
			c.Add("pn_partite",SqlDbType.VarChar);
			c.Add("pn_darave",SqlDbType.VarChar);
			c.Add("pn_importo",SqlDbType.Decimal);
			c.Add("pn_dare",SqlDbType.Decimal);
			c.Add("pn_avere",SqlDbType.Decimal);
			c.Add("pn_datdoc",SqlDbType.DateTime);
			c.Add("pn_alfdoc",SqlDbType.VarChar);
			c.Add("pn_numdoc",SqlDbType.Int);
			c.Add("pn_annpar",SqlDbType.SmallInt);
			c.Add("pn_alfpar",SqlDbType.VarChar);
			c.Add("pn_numpar",SqlDbType.Int);
			c.Add("pn_descr",SqlDbType.VarChar);
			c.Add("pn_scadenz",SqlDbType.VarChar);
			c.Add("pn_escomp",SqlDbType.SmallInt);
			c.Add("pn_controp",SqlDbType.Int);
			c.Add("pn_fllg",SqlDbType.VarChar);
			c.Add("pn_flri",SqlDbType.VarChar);
			c.Add("pn_flst",SqlDbType.VarChar);
			c.Add("pn_contocf",SqlDbType.Int);
			c.Add("pn_tregiva",SqlDbType.VarChar);
			c.Add("pn_nregiva",SqlDbType.SmallInt);
			c.Add("pn_codiva",SqlDbType.SmallInt);
			c.Add("pn_aliqiva",SqlDbType.Float);
			c.Add("pn_indetr",SqlDbType.Float);
			c.Add("pn_numpro",SqlDbType.Int);
			c.Add("pn_imponib",SqlDbType.Decimal);
			c.Add("pn_imponibval",SqlDbType.Decimal);
			c.Add("pn_tipacq",SqlDbType.VarChar);
			c.Add("pn_codvalu",SqlDbType.SmallInt);
			c.Add("pn_impval",SqlDbType.Decimal);
			c.Add("pn_dareval",SqlDbType.Decimal);
			c.Add("pn_avereval",SqlDbType.Decimal);
			c.Add("pn_codccos",SqlDbType.Int);
			c.Add("pn_ultdesc",SqlDbType.VarChar);
			c.Add("pn_cambio",SqlDbType.Float);
			c.Add("pn_integr",SqlDbType.VarChar);
			c.Add("pn_dtcomiva",SqlDbType.DateTime);
			c.Add("pn_dtvaluta",SqlDbType.DateTime);
			c.Add("pn_datini",SqlDbType.DateTime);
			c.Add("pn_datfin",SqlDbType.DateTime);
			c.Add("pn_ultagg",SqlDbType.DateTime);
			c.Add("pn_opnome",SqlDbType.VarChar);
			c.Add("pn_spunta",SqlDbType.VarChar);
			c.Add("pn_chiusecb",SqlDbType.VarChar);
			c.Add("pn_dtcomplaf",SqlDbType.DateTime);
			c.Add("pn_csriga",SqlDbType.SmallInt);
			c.Add("pn_movincp",SqlDbType.VarChar);
			c.Add("pn_movcron",SqlDbType.VarChar);
			c.Add("pn_descauc",SqlDbType.VarChar);
			c.Add("pn_codstsa",SqlDbType.SmallInt);
			c.Add("pn_codagr",SqlDbType.SmallInt);
			c.Add("pn_flcee",SqlDbType.VarChar);
			c.Add("pn_flrsm1",SqlDbType.VarChar);
			c.Add("pn_flrsm2",SqlDbType.VarChar);
			c.Add("pn_rivend",SqlDbType.VarChar);
			c.Add("pn_mista",SqlDbType.VarChar);
			c.Add("pn_codforf",SqlDbType.SmallInt);
			c.Add("pn_topagr",SqlDbType.SmallInt);
			c.Add("pn_contodef",SqlDbType.Int);
			c.Add("pn_alfpro",SqlDbType.VarChar);
			c.Add("pn_tipmovr",SqlDbType.SmallInt);
			c.Add("pn_tipmovc",SqlDbType.SmallInt);
			c.Add("pn_ieddatregr",SqlDbType.DateTime);
			c.Add("pn_iednumregr",SqlDbType.Int);
			c.Add("pn_iedrigaregr",SqlDbType.Int);
			c.Add("pn_rigaiva",SqlDbType.Int);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		/// <summary>
		/// Passes the command built by the base class to prinot.GetByDataReader and returns the
		/// collection it fills.
		/// </summary>
		public prinot_Collection GetCollection()
		{
			return prinot.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// Same as the overload above, but also passes idDb on to prinot.GetByDataReader.
		/// </summary>
		public prinot_Collection GetCollection(string idDb)
		{
			return prinot.GetByDataReader(GetSqlCommand(),idDb);
		}
		/// <summary>
		/// numPagina may be null; it, dimPagina and ordineGriglia go to GetSqlCommandPaged
		/// unchanged, and unlike the second overload no idDb is passed.
		/// </summary>
		public prinot_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return prinot.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
