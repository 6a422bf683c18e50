/*
 * Query definition for the movord table. The constructor sets a SELECT over a derived table
 * aliased movord and a TOP 1 variant. It then registers every column's SqlDbType in a map assigned
 * to the inherited ColumnCollectionSqldbtype. GetCollection, its idDb overload and
 * GetCollectionPaged take the SqlCommand built by the EntityQuery base and pass it to
 * movord.GetByDataReader, which returns a movord_Collection. Each column name must match the table
 * exactly, and each type must match the column, or the parameters built from this map will not fit
 * the table.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class movord_Query:EntityQuery
	{
		public movord_Query():base()
		{
			// The derived table gives the outer query the single alias movord.
			base.select="SELECT * FROM (SELECT * FROM movord) AS movord";
			// TOP 1 is applied with no ORDER BY, so which row it returns is not fixed.
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM movord) AS movord";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			// As in movmag, codditt comes first, then mo_tipork, mo_anno, mo_serie, mo_numord and
			// mo_riga, typed VarChar, SmallInt, VarChar, Int, Int.
			c.Add("codditt",SqlDbType.VarChar);
			c.Add("mo_tipork",SqlDbType.VarChar);
			c.Add("mo_anno",SqlDbType.SmallInt);
			c.Add("mo_serie",SqlDbType.VarChar);
			c.Add("mo_numord",SqlDbType.Int);
			c.Add("mo_riga",SqlDbType.Int);
			c.Add("mo_codart",SqlDbType.VarChar);
			c.Add("mo_datcons",SqlDbType.DateTime);
			c.Add("mo_magaz",SqlDbType.SmallInt);
			c.Add("mo_magaz2",SqlDbType.Float);
			c.Add("mo_unmis",SqlDbType.VarChar);
			c.Add("mo_descr",SqlDbType.VarChar);
			c.Add("mo_colli",SqlDbType.Float);
			c.Add("mo_coleva",SqlDbType.Float);
			c.Add("mo_quant",SqlDbType.Float);
			c.Add("mo_quaeva",SqlDbType.Float);
			c.Add("mo_flevas",SqlDbType.VarChar);
			c.Add("mo_colpre",SqlDbType.Float);
			c.Add("mo_quapre",SqlDbType.Float);
			c.Add("mo_flevapre",SqlDbType.VarChar);
			c.Add("mo_prezzo",SqlDbType.Decimal);
			c.Add("mo_scont1",SqlDbType.Float);
			c.Add("mo_scont2",SqlDbType.Float);
			c.Add("mo_scont3",SqlDbType.Float);
			c.Add("mo_provv",SqlDbType.Float);
			c.Add("mo_codiva",SqlDbType.SmallInt);
			c.Add("mo_preziva",SqlDbType.Decimal);
			c.Add("mo_prezvalc",SqlDbType.Decimal);
			c.Add("mo_commen",SqlDbType.Int);
			// mo_note is the only column mapped to SqlDbType.Text; the other character columns are
			// VarChar.
			c.Add("mo_note",SqlDbType.Text);
			c.Add("mo_controp",SqlDbType.SmallInt);
			c.Add("mo_stasino",SqlDbType.VarChar);
			c.Add("mo_provv2",SqlDbType.Float);
			// mo_tiporkor, mo_annoor, mo_serieor, mo_numordor and mo_rigaor repeat the VarChar,
			// SmallInt, VarChar, Int, Int pattern with an "or" suffix. The oa and oq groups below
			// use the same pattern as a prefix, and the oq group also has mo_oqvers (Int) further
			// down.
			c.Add("mo_tiporkor",SqlDbType.VarChar);
			c.Add("mo_annoor",SqlDbType.SmallInt);
			c.Add("mo_serieor",SqlDbType.VarChar);
			c.Add("mo_numordor",SqlDbType.Int);
			c.Add("mo_rigaor",SqlDbType.Int);
			c.Add("mo_prelist",SqlDbType.Decimal);
			c.Add("mo_codcfam",SqlDbType.VarChar);
			c.Add("mo_commeca",SqlDbType.Int);
			c.Add("mo_subcommeca",SqlDbType.VarChar);
			c.Add("mo_valore",SqlDbType.Decimal);
			c.Add("mo_contocontr",SqlDbType.Float);
			c.Add("mo_codcena",SqlDbType.Int);
			c.Add("mo_desint",SqlDbType.VarChar);
			c.Add("mo_codvuo",SqlDbType.SmallInt);
			c.Add("mo_vprovv",SqlDbType.Decimal);
			c.Add("mo_vprovv2",SqlDbType.Decimal);
			c.Add("mo_ump",SqlDbType.VarChar);
			c.Add("mo_confermato",SqlDbType.VarChar);
			c.Add("mo_lotto",SqlDbType.Int);
			c.Add("mo_rilasciato",SqlDbType.VarChar);
			c.Add("mo_aperto",SqlDbType.VarChar);
			c.Add("mo_ricimp",SqlDbType.VarChar);
			// mo_datconsor is one of six DateTime columns, with mo_datcons, mo_ultagg, mo_dtvaldb,
			// mo_datini and mo_datfin.
			c.Add("mo_datconsor",SqlDbType.DateTime);
			c.Add("mo_codclie",SqlDbType.Int);
			c.Add("mo_misura1",SqlDbType.Float);
			c.Add("mo_misura2",SqlDbType.Float);
			c.Add("mo_misura3",SqlDbType.Float);
			c.Add("mo_ultagg",SqlDbType.DateTime);
			c.Add("mo_perqta",SqlDbType.Float);
			c.Add("mo_flkit",SqlDbType.VarChar);
			c.Add("mo_ktriga",SqlDbType.Int);
			c.Add("mo_prezivav",SqlDbType.Decimal);
			c.Add("mo_valorev",SqlDbType.Decimal);
			c.Add("mo_valoremm",SqlDbType.Decimal);
			// mo_scont4 to mo_scont6 are Float, like mo_scont1 to mo_scont3.
			c.Add("mo_scont4",SqlDbType.Float);
			c.Add("mo_scont5",SqlDbType.Float);
			c.Add("mo_scont6",SqlDbType.Float);
			c.Add("mo_oatipo",SqlDbType.VarChar);
			c.Add("mo_oaanno",SqlDbType.SmallInt);
			c.Add("mo_oaserie",SqlDbType.VarChar);
			c.Add("mo_oanum",SqlDbType.Int);
			c.Add("mo_oariga",SqlDbType.Int);
			c.Add("mo_oaqtadis",SqlDbType.Float);
			c.Add("mo_oacoldis",SqlDbType.Float);
			c.Add("mo_oavaldis",SqlDbType.Decimal);
			c.Add("mo_oasalcon",SqlDbType.VarChar);
			c.Add("mo_flelab",SqlDbType.VarChar);
			c.Add("mo_flcom",SqlDbType.VarChar);
			c.Add("mo_flprznet",SqlDbType.VarChar);
			c.Add("mo_flforf",SqlDbType.VarChar);
			c.Add("mo_matric",SqlDbType.VarChar);
			c.Add("mo_verdb",SqlDbType.SmallInt);
			c.Add("mo_umprz",SqlDbType.VarChar);
			c.Add("mo_qtap",SqlDbType.Float);
			c.Add("mo_qtapeva",SqlDbType.Float);
			c.Add("mo_qtappre",SqlDbType.Float);
			c.Add("mo_przp",SqlDbType.Decimal);
			c.Add("mo_przpval",SqlDbType.Decimal);
			c.Add("mo_przpiva",SqlDbType.Decimal);
			c.Add("mo_oaqtapdis",SqlDbType.Float);
			c.Add("mo_fase",SqlDbType.SmallInt);
			c.Add("mo_codlavo",SqlDbType.SmallInt);
			c.Add("mo_pmtaskid",SqlDbType.Int);
			c.Add("mo_pmsalcon",SqlDbType.VarChar);
			c.Add("mo_pmqtadis",SqlDbType.Float);
			c.Add("mo_pmvaldis",SqlDbType.Decimal);
			c.Add("mo_oqtipo",SqlDbType.VarChar);
			c.Add("mo_oqanno",SqlDbType.SmallInt);
			c.Add("mo_oqserie",SqlDbType.VarChar);
			c.Add("mo_oqnum",SqlDbType.Int);
			c.Add("mo_oqriga",SqlDbType.Int);
			c.Add("mo_oqsalcon",SqlDbType.VarChar);
			c.Add("mo_ubicaz",SqlDbType.VarChar);
			c.Add("mo_codpf",SqlDbType.VarChar);
			c.Add("mo_dtvaldb",SqlDbType.DateTime);
			c.Add("mo_oqvers",SqlDbType.Int);
			c.Add("mo_codtpro",SqlDbType.SmallInt);
			c.Add("mo_autoriz",SqlDbType.VarChar);
			c.Add("mo_datini",SqlDbType.DateTime);
			c.Add("mo_datfin",SqlDbType.DateTime);
			c.Add("mo_tctaglia",SqlDbType.VarChar);
			c.Add("mo_tcindtagl",SqlDbType.SmallInt);
			// Assigned once, after the last column has been added.
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public movord_Collection GetCollection()
		{
			return movord.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// idDb is passed through to the movord.GetByDataReader overload that takes it; the other
		/// two methods do not pass it.
		/// </summary>
		public movord_Collection GetCollection(string idDb)
		{
			return movord.GetByDataReader(GetSqlCommand(),idDb);
		}
		/// <summary>
		/// numPagina may be null; the base method GetSqlCommandPaged turns paging and ordering into
		/// SQL.
		/// </summary>
		public movord_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return movord.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
