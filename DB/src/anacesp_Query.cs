/*
 * Query definition for the anacesp table. The constructor sets the base SELECT text, which reads
 * the table through a derived table aliased anacesp, and a TOP 1 variant. It then builds a
 * column-name to SqlDbType map and stores it in the inherited ColumnCollectionSqldbtype. The
 * GetCollection methods ask the EntityQuery base for a SqlCommand, plain or paged, and pass it to
 * anacesp.GetByDataReader, which returns an anacesp_Collection.
 */
using System;
using System.Data;

namespace DB
{
	/// Classe QUERY con metodi condivisi.
	public class anacesp_Query:EntityQuery
	{
		public anacesp_Query():base()
		{
			// The derived table gives the outer query one fixed alias, anacesp, whatever the base
			// class adds to it.
			base.select="SELECT * FROM (SELECT * FROM anacesp) AS anacesp";
			// TOP 1 is applied inside the derived table with no ORDER BY, so which row comes back
			// is not fixed.
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM anacesp) AS anacesp";
			#region ColumnSqlDbType
			// Each column name must match the table exactly, and each SqlDbType must match that
			// column's type.
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("codditt",SqlDbType.VarChar);
			c.Add("ae_codcesp",SqlDbType.Int);
			c.Add("ae_descr1",SqlDbType.VarChar);
			c.Add("ae_descr2",SqlDbType.VarChar);
			c.Add("ae_descr3",SqlDbType.VarChar);
			c.Add("ae_codcace",SqlDbType.SmallInt);
			c.Add("ae_speseman",SqlDbType.VarChar);
			c.Add("ae_ammtok",SqlDbType.VarChar);
			c.Add("ae_ammant",SqlDbType.VarChar);
			c.Add("ae_ammacc",SqlDbType.VarChar);
			c.Add("ae_ammrid",SqlDbType.VarChar);
			c.Add("ae_fisdim",SqlDbType.VarChar);
			c.Add("ae_cividim",SqlDbType.VarChar);
			c.Add("ae_alminis",SqlDbType.Float);
			c.Add("ae_alantic",SqlDbType.Float);
			c.Add("ae_alamacc",SqlDbType.Float);
			c.Add("ae_alamrid",SqlDbType.Float);
			c.Add("ae_civalminis",SqlDbType.Float);
			c.Add("ae_civalantic",SqlDbType.Float);
			c.Add("ae_civalamacc",SqlDbType.Float);
			c.Add("ae_civalamrid",SqlDbType.Float);
			c.Add("ae_nuousa",SqlDbType.VarChar);
			c.Add("ae_status",SqlDbType.SmallInt);
			c.Add("ae_percindfisc",SqlDbType.Float);
			c.Add("ae_maxdedfisc",SqlDbType.Decimal);
			c.Add("ae_annoacq",SqlDbType.SmallInt);
			c.Add("ae_aniniz",SqlDbType.SmallInt);
			c.Add("ae_codcepr",SqlDbType.Int);
			c.Add("ae_civstatus",SqlDbType.SmallInt);
			c.Add("ae_tipoamm",SqlDbType.SmallInt);
			c.Add("ae_civtipoamm",SqlDbType.SmallInt);
			c.Add("ae_matric",SqlDbType.VarChar);
			c.Add("ae_locaz",SqlDbType.Int);
			c.Add("ae_tipoce",SqlDbType.VarChar);
			c.Add("ae_punto",SqlDbType.VarChar);
			c.Add("ae_tipbene",SqlDbType.VarChar);
			c.Add("ae_alsim",SqlDbType.Float);
			c.Add("ae_civalsim",SqlDbType.Float);
			c.Add("ae_alorig",SqlDbType.Float);
			c.Add("ae_usoprom",SqlDbType.VarChar);
			c.Add("ae_codlmup",SqlDbType.SmallInt);
			c.Add("ae_spesab",SqlDbType.VarChar);
			c.Add("ae_civspesab",SqlDbType.VarChar);
			c.Add("ae_conto",SqlDbType.Int);
			c.Add("ae_percmr",SqlDbType.Float);
			c.Add("ae_soggcanm",SqlDbType.VarChar);
			c.Add("ae_investim",SqlDbType.VarChar);
			c.Add("ae_agev388",SqlDbType.VarChar);
			c.Add("ae_ricavstu",SqlDbType.VarChar);
			c.Add("ae_coce",SqlDbType.SmallInt);
			c.Add("ae_codtpce",SqlDbType.SmallInt);
			c.Add("ae_dataacq",SqlDbType.DateTime);
			c.Add("ae_datainiz",SqlDbType.DateTime);
			c.Add("ae_mincalcut",SqlDbType.SmallInt);
			// The map is assigned only after every column has been added.
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		public anacesp_Collection GetCollection()
		{
			return anacesp.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// Same command as GetCollection; idDb is passed through to the anacesp.GetByDataReader
		/// overload that takes it.
		/// </summary>
		public anacesp_Collection GetCollection(string idDb)
		{
			return anacesp.GetByDataReader(GetSqlCommand(),idDb);
		}
		/// <summary>
		/// numPagina may be null; how it, dimPagina and ordineGriglia shape the SQL is decided by
		/// GetSqlCommandPaged in the base.
		/// </summary>
		public anacesp_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return anacesp.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
