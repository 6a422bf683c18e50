/*
 * Query definition for the movmag table. The constructor sets the base SELECT over a derived table
 * aliased movmag and a TOP 1 variant. It then registers the SqlDbType of every column in a map
 * assigned to the inherited ColumnCollectionSqldbtype. GetCollection, its idDb overload and
 * GetCollectionPaged take the SqlCommand built by the EntityQuery base and pass it to
 * movmag.GetByDataReader, which returns a movmag_Collection. The map is only type information, so
 * adding or renaming a table column means updating the matching entry here.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class movmag_Query:EntityQuery
	{
		public movmag_Query():base()
		{
			// Every column is read through the derived table, which gives the outer query the
			// single alias movmag.
			base.select="SELECT * FROM (SELECT * FROM movmag) AS movmag";
			// TOP 1 sits inside the derived table with no ORDER BY, so the row it returns is not
			// fixed.
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM movmag) AS movmag";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			// codditt is the only column without the mm_ prefix. It is followed by mm_tipork,
			// mm_anno, mm_serie, mm_numdoc and mm_riga, typed VarChar, SmallInt, VarChar, Int,
			// Int.
			c.Add("codditt",SqlDbType.VarChar);
			c.Add("mm_tipork",SqlDbType.VarChar);
			c.Add("mm_anno",SqlDbType.SmallInt);
			c.Add("mm_serie",SqlDbType.VarChar);
			c.Add("mm_numdoc",SqlDbType.Int);
			c.Add("mm_riga",SqlDbType.Int);
			c.Add("mm_magaz",SqlDbType.SmallInt);
			c.Add("mm_magaz2",SqlDbType.SmallInt);
			c.Add("mm_causale",SqlDbType.SmallInt);
			c.Add("mm_causale2",SqlDbType.SmallInt);
			c.Add("mm_codart",SqlDbType.VarChar);
			c.Add("mm_unmis",SqlDbType.VarChar);
			c.Add("mm_descr",SqlDbType.VarChar);
			c.Add("mm_colli",SqlDbType.Float);
			c.Add("mm_quant",SqlDbType.Float);
			c.Add("mm_prezzo",SqlDbType.Decimal);
			c.Add("mm_scont1",SqlDbType.Float);
			c.Add("mm_scont2",SqlDbType.Float);
			c.Add("mm_scont3",SqlDbType.Float);
			c.Add("mm_codiva",SqlDbType.SmallInt);
			c.Add("mm_preziva",SqlDbType.Decimal);
			c.Add("mm_prezvalc",SqlDbType.Decimal);
			c.Add("mm_controp",SqlDbType.SmallInt);
			c.Add("mm_provv",SqlDbType.Float);
			c.Add("mm_commen",SqlDbType.Int);
			c.Add("mm_flelab",SqlDbType.VarChar);
			c.Add("mm_flcom",SqlDbType.VarChar);
			c.Add("mm_flstat",SqlDbType.VarChar);
			// mm_ortipo through mm_orriga repeat that VarChar, SmallInt, VarChar, Int, Int
			// pattern. So do the pr, cl, np and cc groups further down; the ac group stops at
			// mm_acnum, with no riga column.
			c.Add("mm_ortipo",SqlDbType.VarChar);
			c.Add("mm_oranno",SqlDbType.SmallInt);
			c.Add("mm_orserie",SqlDbType.VarChar);
			c.Add("mm_ornum",SqlDbType.Int);
			c.Add("mm_orriga",SqlDbType.Int);
			c.Add("mm_salcon",SqlDbType.VarChar);
			c.Add("mm_matric",SqlDbType.VarChar);
			c.Add("mm_stasino",SqlDbType.VarChar);
			c.Add("mm_prelist",SqlDbType.Decimal);
			c.Add("mm_codnomc",SqlDbType.VarChar);
			c.Add("mm_massakg",SqlDbType.Float);
			c.Add("mm_massaum2",SqlDbType.Float);
			c.Add("mm_valstat",SqlDbType.Decimal);
			c.Add("mm_proorig",SqlDbType.VarChar);
			c.Add("mm_provv2",SqlDbType.Float);
			c.Add("mm_percvst",SqlDbType.Float);
			c.Add("mm_codcfam",SqlDbType.VarChar);
			c.Add("mm_commeca",SqlDbType.Int);
			c.Add("mm_subcommeca",SqlDbType.VarChar);
			c.Add("mm_valore",SqlDbType.Decimal);
			c.Add("mm_qtadisimp",SqlDbType.Float);
			c.Add("mm_coldisimp",SqlDbType.Float);
			c.Add("mm_valdisimp",SqlDbType.Decimal);
			c.Add("mm_lotto",SqlDbType.Int);
			c.Add("mm_qtafatt",SqlDbType.Float);
			c.Add("mm_contocontr",SqlDbType.Float);
			c.Add("mm_codcena",SqlDbType.Int);
			c.Add("mm_desint",SqlDbType.VarChar);
			c.Add("mm_codvuo",SqlDbType.SmallInt);
			c.Add("mm_vprovv",SqlDbType.Decimal);
			c.Add("mm_vprovv2",SqlDbType.Decimal);
			c.Add("mm_ump",SqlDbType.VarChar);
			// mm_note is the only column mapped to SqlDbType.Text; every other character column
			// here is VarChar.
			c.Add("mm_note",SqlDbType.Text);
			c.Add("mm_numpac",SqlDbType.Decimal);
			c.Add("mm_codclie",SqlDbType.Int);
			c.Add("mm_prtipo",SqlDbType.VarChar);
			c.Add("mm_pranno",SqlDbType.SmallInt);
			c.Add("mm_prserie",SqlDbType.VarChar);
			c.Add("mm_prnum",SqlDbType.Int);
			c.Add("mm_prriga",SqlDbType.Int);
			c.Add("mm_cltipo",SqlDbType.VarChar);
			c.Add("mm_clanno",SqlDbType.SmallInt);
			c.Add("mm_clserie",SqlDbType.VarChar);
			c.Add("mm_clnum",SqlDbType.Int);
			c.Add("mm_clriga",SqlDbType.Int);
			c.Add("mm_nptipo",SqlDbType.VarChar);
			c.Add("mm_npanno",SqlDbType.SmallInt);
			c.Add("mm_npserie",SqlDbType.VarChar);
			c.Add("mm_npnum",SqlDbType.Int);
			c.Add("mm_npriga",SqlDbType.Int);
			c.Add("mm_npqtadis",SqlDbType.Float);
			c.Add("mm_npcoldis",SqlDbType.Float);
			c.Add("mm_npvaldis",SqlDbType.Decimal);
			c.Add("mm_npsalcon",SqlDbType.VarChar);
			c.Add("mm_nprcoleva",SqlDbType.Float);
			c.Add("mm_nprquaeva",SqlDbType.Float);
			c.Add("mm_nprflevas",SqlDbType.VarChar);
			c.Add("mm_nprvalore",SqlDbType.Decimal);
			c.Add("mm_misura1",SqlDbType.Float);
			c.Add("mm_misura2",SqlDbType.Float);
			c.Add("mm_misura3",SqlDbType.Float);
			// mm_ultagg is one of three DateTime columns, with mm_datini and mm_datfin.
			c.Add("mm_ultagg",SqlDbType.DateTime);
			c.Add("mm_perqta",SqlDbType.Float);
			c.Add("mm_flkit",SqlDbType.VarChar);
			c.Add("mm_ktriga",SqlDbType.Int);
			c.Add("mm_prezivav",SqlDbType.Decimal);
			c.Add("mm_valorev",SqlDbType.Decimal);
			c.Add("mm_valdisimpv",SqlDbType.Decimal);
			c.Add("mm_numpacv",SqlDbType.Decimal);
			c.Add("mm_npvaldisv",SqlDbType.Decimal);
			c.Add("mm_nprvalorev",SqlDbType.Decimal);
			c.Add("mm_costorel",SqlDbType.Decimal);
			c.Add("mm_datini",SqlDbType.DateTime);
			c.Add("mm_datfin",SqlDbType.DateTime);
			c.Add("mm_actipo",SqlDbType.VarChar);
			c.Add("mm_acanno",SqlDbType.SmallInt);
			c.Add("mm_acserie",SqlDbType.VarChar);
			c.Add("mm_acnum",SqlDbType.Int);
			// mm_scont4 to mm_scont6 are Float, like mm_scont1 to mm_scont3 above.
			c.Add("mm_scont4",SqlDbType.Float);
			c.Add("mm_scont5",SqlDbType.Float);
			c.Add("mm_scont6",SqlDbType.Float);
			c.Add("mm_cctipo",SqlDbType.VarChar);
			c.Add("mm_ccanno",SqlDbType.SmallInt);
			c.Add("mm_ccserie",SqlDbType.VarChar);
			c.Add("mm_ccnum",SqlDbType.Int);
			c.Add("mm_ccriga",SqlDbType.Int);
			c.Add("mm_numpex",SqlDbType.Decimal);
			c.Add("mm_flprznet",SqlDbType.VarChar);
			c.Add("mm_flforf",SqlDbType.VarChar);
			c.Add("mm_verdb",SqlDbType.SmallInt);
			c.Add("mm_umprz",SqlDbType.VarChar);
			c.Add("mm_qtap",SqlDbType.Float);
			c.Add("mm_przp",SqlDbType.Decimal);
			c.Add("mm_przpval",SqlDbType.Decimal);
			c.Add("mm_przpiva",SqlDbType.Decimal);
			c.Add("mm_qtapdis",SqlDbType.Float);
			c.Add("mm_npqtapdis",SqlDbType.Float);
			c.Add("mm_nprqtapeva",SqlDbType.Float);
			c.Add("mm_fase",SqlDbType.SmallInt);
			c.Add("mm_codlavo",SqlDbType.SmallInt);
			c.Add("mm_pmtaskid",SqlDbType.Int);
			c.Add("mm_pmsalcon",SqlDbType.VarChar);
			c.Add("mm_pmqtadis",SqlDbType.Float);
			c.Add("mm_pmvaldis",SqlDbType.Decimal);
			c.Add("mm_ubicaz",SqlDbType.VarChar);
			c.Add("mm_codtpro",SqlDbType.SmallInt);
			c.Add("mm_tctaglia",SqlDbType.VarChar);
			c.Add("mm_tcindtagl",SqlDbType.SmallInt);
			// Assigned once, after the last column has been added.
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public movmag_Collection GetCollection()
		{
			return movmag.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// idDb is passed through to movmag.GetByDataReader. The other two methods call the
		/// overload without it.
		/// </summary>
		public movmag_Collection GetCollection(string idDb)
		{
			return movmag.GetByDataReader(GetSqlCommand(),idDb);
		}
		/// <summary>
		/// numPagina is nullable; the base method GetSqlCommandPaged decides how null, dimPagina
		/// and ordineGriglia become SQL.
		/// </summary>
		public movmag_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return movmag.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
