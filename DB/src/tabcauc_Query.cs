/*
 * Provides the query object for the tabcauc table. Its constructor sets the base SELECT text and
 * builds a map from each tabcauc column name to its SqlDbType, storing both on the inherited
 * EntityQuery fields. The GetCollection methods then take the command from the inherited
 * GetSqlCommand or GetSqlCommandPaged and pass it to tabcauc.GetByDataReader, which returns a
 * tabcauc_Collection.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class tabcauc_Query:EntityQuery
	{
		public tabcauc_Query():base()
		{
			// The table is read through a derived table aliased back to tabcauc, so the outer
			// query still exposes the same table name and all of its columns.
			base.select="SELECT * FROM (SELECT * FROM tabcauc) AS tabcauc";
			// Top 1 sits in the inner query, so at most one row reaches the outer SELECT; with no
			// ORDER BY inside, which row that is is not fixed by this text.
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM tabcauc) AS tabcauc";
			#region ColumnSqlDbType
			// Each key is a tabcauc column name mapped to the SqlDbType it is registered under;
			// the map is filled completely before it is assigned to the inherited field.
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("tb_codcauc",SqlDbType.SmallInt);
			c.Add("tb_descauc",SqlDbType.VarChar);
			c.Add("tb_tipreg",SqlDbType.VarChar);
			c.Add("tb_tipmov",SqlDbType.VarChar);
			c.Add("tb_contiva",SqlDbType.Int);
			c.Add("tb_obbddoc",SqlDbType.VarChar);
			c.Add("tb_obbndoc",SqlDbType.VarChar);
			c.Add("tb_obbnpro",SqlDbType.VarChar);
			c.Add("tb_tcd_1",SqlDbType.VarChar);
			c.Add("tb_tcd_2",SqlDbType.VarChar);
			c.Add("tb_tcd_3",SqlDbType.VarChar);
			c.Add("tb_tcd_4",SqlDbType.VarChar);
			c.Add("tb_tcd_5",SqlDbType.VarChar);
			c.Add("tb_cd_1",SqlDbType.Int);
			c.Add("tb_cd_2",SqlDbType.Int);
			c.Add("tb_cd_3",SqlDbType.Int);
			c.Add("tb_cd_4",SqlDbType.Int);
			c.Add("tb_cd_5",SqlDbType.Int);
			c.Add("tb_tca_1",SqlDbType.VarChar);
			c.Add("tb_tca_2",SqlDbType.VarChar);
			c.Add("tb_tca_3",SqlDbType.VarChar);
			c.Add("tb_tca_4",SqlDbType.VarChar);
			c.Add("tb_tca_5",SqlDbType.VarChar);
			c.Add("tb_ca_1",SqlDbType.Int);
			c.Add("tb_ca_2",SqlDbType.Int);
			c.Add("tb_ca_3",SqlDbType.Int);
			c.Add("tb_ca_4",SqlDbType.Int);
			c.Add("tb_ca_5",SqlDbType.Int);
			c.Add("tb_numregi",SqlDbType.SmallInt);
			c.Add("tb_totmacq",SqlDbType.SmallInt);
			c.Add("tb_segnoiva",SqlDbType.VarChar);
			c.Add("tb_contiva2",SqlDbType.Int);
			c.Add("tb_segnoiva2",SqlDbType.VarChar);
			c.Add("tb_tipreg2",SqlDbType.VarChar);
			c.Add("tb_numregi2",SqlDbType.SmallInt);
			c.Add("tb_flcesp",SqlDbType.VarChar);
			c.Add("tb_flriten",SqlDbType.VarChar);
			c.Add("tb_flintra",SqlDbType.VarChar);
			c.Add("tb_caumovc",SqlDbType.SmallInt);
			c.Add("tb_tcd_6",SqlDbType.VarChar);
			c.Add("tb_tcd_7",SqlDbType.VarChar);
			c.Add("tb_tcd_8",SqlDbType.VarChar);
			c.Add("tb_tcd_9",SqlDbType.VarChar);
			c.Add("tb_tcd_10",SqlDbType.VarChar);
			c.Add("tb_cd_6",SqlDbType.Int);
			c.Add("tb_cd_7",SqlDbType.Int);
			c.Add("tb_cd_8",SqlDbType.Int);
			c.Add("tb_cd_9",SqlDbType.Int);
			c.Add("tb_cd_10",SqlDbType.Int);
			c.Add("tb_tca_6",SqlDbType.VarChar);
			c.Add("tb_tca_7",SqlDbType.VarChar);
			c.Add("tb_tca_8",SqlDbType.VarChar);
			c.Add("tb_tca_9",SqlDbType.VarChar);
			c.Add("tb_tca_10",SqlDbType.VarChar);
			c.Add("tb_ca_6",SqlDbType.Int);
			c.Add("tb_ca_7",SqlDbType.Int);
			c.Add("tb_ca_8",SqlDbType.Int);
			c.Add("tb_ca_9",SqlDbType.Int);
			c.Add("tb_ca_10",SqlDbType.Int);
			c.Add("tb_gestdtciva",SqlDbType.VarChar);
			c.Add("tb_ccontriva",SqlDbType.SmallInt);
			c.Add("tb_ccontriva2",SqlDbType.SmallInt);
			c.Add("tb_caucsec",SqlDbType.SmallInt);
			c.Add("tb_tipcont",SqlDbType.VarChar);
			c.Add("tb_pnint",SqlDbType.VarChar);
			c.Add("tb_tipuso",SqlDbType.VarChar);
			c.Add("tb_prisec",SqlDbType.VarChar);
			c.Add("tb_codcause",SqlDbType.SmallInt);
			c.Add("tb_codcaupse",SqlDbType.SmallInt);
			c.Add("tb_codcaupor",SqlDbType.SmallInt);
			c.Add("tb_tdociva",SqlDbType.VarChar);
			c.Add("tb_stlg",SqlDbType.VarChar);
			c.Add("tb_seqobb",SqlDbType.VarChar);
			c.Add("tb_codcaucal",SqlDbType.VarChar);
			c.Add("tb_codpcon",SqlDbType.VarChar);
			c.Add("tb_cdatini",SqlDbType.DateTime);
			c.Add("tb_cdatfin",SqlDbType.DateTime);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public tabcauc_Collection GetCollection()
		{
			// Uses the inherited command and passes no database id, unlike the overload below,
			// which forwards idDb to GetByDataReader.
			return tabcauc.GetByDataReader(GetSqlCommand());
		}
		public tabcauc_Collection GetCollection(string idDb)
		{
			return tabcauc.GetByDataReader(GetSqlCommand(),idDb);
		}
		public tabcauc_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			// The paging arguments are only forwarded to GetSqlCommandPaged; numPagina may be
			// null, and ordineGriglia is passed on as given.
			return tabcauc.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
