/*
 * Query definition for the movoff table, built like the other query classes. It sets a SELECT over
 * a derived table aliased movoff and a TOP 1 variant, and stores a column-to-SqlDbType map in
 * ColumnCollectionSqldbtype. GetCollection and GetCollectionPaged pass the command built by the
 * base to movoff.GetByDataReader. Unlike the movmag and movord query classes, this one has no
 * overload taking idDb.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class movoff_Query:EntityQuery
	{
		public movoff_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM movoff) AS movoff";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM movoff) AS movoff";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("codditt",SqlDbType.VarChar);
			// The leading columns include mo_vers (Int) between mo_numord and mo_riga, which
			// movord_Query does not list.
			c.Add("mo_tipork",SqlDbType.VarChar);
			c.Add("mo_anno",SqlDbType.SmallInt);
			c.Add("mo_serie",SqlDbType.VarChar);
			c.Add("mo_numord",SqlDbType.Int);
			c.Add("mo_vers",SqlDbType.Int);
			c.Add("mo_riga",SqlDbType.Int);
			c.Add("mo_codart",SqlDbType.VarChar);
			c.Add("mo_datcons",SqlDbType.DateTime);
			c.Add("mo_consggconf",SqlDbType.SmallInt);
			c.Add("mo_unmis",SqlDbType.VarChar);
			c.Add("mo_descr",SqlDbType.VarChar);
			c.Add("mo_colli",SqlDbType.Float);
			c.Add("mo_quant",SqlDbType.Float);
			c.Add("mo_flevas",SqlDbType.VarChar);
			c.Add("mo_prezzo",SqlDbType.Decimal);
			c.Add("mo_scont1",SqlDbType.Float);
			c.Add("mo_scont2",SqlDbType.Float);
			c.Add("mo_scont3",SqlDbType.Float);
			c.Add("mo_codiva",SqlDbType.SmallInt);
			c.Add("mo_preziva",SqlDbType.Decimal);
			c.Add("mo_prezvalc",SqlDbType.Decimal);
			// mo_note is mapped to Text. Apart from it, the only types that are neither numeric
			// nor VarChar are the DateTime columns mo_datcons, mo_ultagg and mo_datconf.
			c.Add("mo_note",SqlDbType.Text);
			c.Add("mo_stasino",SqlDbType.VarChar);
			c.Add("mo_prelist",SqlDbType.Decimal);
			c.Add("mo_codcfam",SqlDbType.VarChar);
			c.Add("mo_valore",SqlDbType.Decimal);
			c.Add("mo_desint",SqlDbType.VarChar);
			c.Add("mo_ump",SqlDbType.VarChar);
			c.Add("mo_confermato",SqlDbType.VarChar);
			c.Add("mo_rilasciato",SqlDbType.VarChar);
			c.Add("mo_misura1",SqlDbType.Float);
			c.Add("mo_misura2",SqlDbType.Float);
			c.Add("mo_misura3",SqlDbType.Float);
			c.Add("mo_ultagg",SqlDbType.DateTime);
			c.Add("mo_perqta",SqlDbType.Float);
			c.Add("mo_flkit",SqlDbType.VarChar);
			c.Add("mo_ktriga",SqlDbType.Int);
			c.Add("mo_prezivav",SqlDbType.Decimal);
			c.Add("mo_valorev",SqlDbType.Decimal);
			c.Add("mo_scont4",SqlDbType.Float);
			c.Add("mo_scont5",SqlDbType.Float);
			c.Add("mo_scont6",SqlDbType.Float);
			c.Add("mo_flprznet",SqlDbType.VarChar);
			c.Add("mo_flforf",SqlDbType.VarChar);
			c.Add("mo_umprz",SqlDbType.VarChar);
			c.Add("mo_fase",SqlDbType.SmallInt);
			c.Add("mo_codforn",SqlDbType.Int);
			c.Add("mo_costo",SqlDbType.Decimal);
			c.Add("mo_perrica",SqlDbType.Float);
			c.Add("mo_pathfile",SqlDbType.VarChar);
			c.Add("mo_codtpro",SqlDbType.SmallInt);
			c.Add("mo_abband",SqlDbType.VarChar);
			c.Add("mo_datconf",SqlDbType.DateTime);
			c.Add("mo_codmsos",SqlDbType.SmallInt);
			c.Add("mo_codattp",SqlDbType.Int);
			c.Add("mo_codrica",SqlDbType.Int);
			c.Add("mo_apriga",SqlDbType.SmallInt);
			// Assigned once, after the last column has been added.
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public movoff_Collection GetCollection()
		{
			return movoff.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// numPagina may be null; how paging and ordering become SQL is decided by
		/// GetSqlCommandPaged in the base.
		/// </summary>
		public movoff_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return movoff.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
