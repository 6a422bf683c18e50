/*
 * Builds queries over the cract table and turns their results into cract_Collection lists. The
 * constructor fills inherited EntityQuery fields with the base SELECT text and a map from column
 * name to SqlDbType. Each read method then takes the command built by the base class and hands it
 * to cract.GetByDataReader. The constructor's setup is therefore in place before any GetCollection
 * call.
 */
using System;
using System.Data;
using System.Data.SqlClient;


namespace DB
{
	/// <summary>
	/// Business object di tipo Query per l'entità Anagrafica Lead e Contatti [cract]
	/// Creato il 04/03/2016
	/// </summary>
	public class cract_Query : EntityQuery
	{
		#region DataReader
		/// <summary>
		/// Passes idDb along with the command, unlike the parameterless overload; how idDb is used
		/// is left to cract.GetByDataReader.
		/// </summary>
		public cract_Collection GetCollection(string idDb)
		{
            return cract.GetByDataReader(this.GetSqlCommand(), idDb);
		}

		public cract_Collection GetCollection()
		{
            return cract.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// The nullable page number, the page size and the sort order all go to the base class's
		/// GetSqlCommandPaged, and no idDb is passed on this path.
		/// </summary>
		public cract_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
            return cract.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion

		#region Select/From
		public cract_Query() 
		{
			// Wrapping the table in a derived table aliased cract lets the outer query keep
			// referring to it by that name; selectTop1 does the same but limits the inner query to
			// one row.
			this.select = "SELECT * FROM (SELECT * FROM cract) AS cract";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM cract) AS cract";
			// Each entry pairs a cract column name with its SqlDbType, so a column left out of
			// this map has no declared type here.
			EntityQuery_ColumnSqlDbType columnTypes = new EntityQuery_ColumnSqlDbType();
			columnTypes.Add("codditt", SqlDbType.VarChar);
			columnTypes.Add("ca_codcrac", SqlDbType.Int);
			columnTypes.Add("ca_codlead", SqlDbType.Int);
			columnTypes.Add("ca_codoppo", SqlDbType.Int);
			columnTypes.Add("ca_oggetto", SqlDbType.VarChar);
			columnTypes.Add("ca_codtaco", SqlDbType.SmallInt);
			columnTypes.Add("ca_codsatc", SqlDbType.SmallInt);
			columnTypes.Add("ca_status", SqlDbType.VarChar);
			columnTypes.Add("ca_opinc", SqlDbType.Int);
			columnTypes.Add("ca_note", SqlDbType.Text);
			columnTypes.Add("ca_modoppo", SqlDbType.VarChar);
			columnTypes.Add("ca_ultagg", SqlDbType.DateTime);
			columnTypes.Add("ca_opnome", SqlDbType.VarChar);
			columnTypes.Add("ca_dataes", SqlDbType.DateTime);
			columnTypes.Add("ca_oraes", SqlDbType.Float);
			columnTypes.Add("ca_tempes", SqlDbType.Float);
			columnTypes.Add("ca_libstr1", SqlDbType.VarChar);
			columnTypes.Add("ca_libint1", SqlDbType.SmallInt);
			columnTypes.Add("ca_dataprev", SqlDbType.DateTime);
			columnTypes.Add("ca_oraprev", SqlDbType.Float);
			columnTypes.Add("ca_opincpr", SqlDbType.Int);
			columnTypes.Add("ca_luogo", SqlDbType.VarChar);
			columnTypes.Add("ca_altrep", SqlDbType.VarChar);
			columnTypes.Add("ca_opincpr2", SqlDbType.Int);
			columnTypes.Add("ca_opincpr3", SqlDbType.Int);
			columnTypes.Add("ca_opincpr4", SqlDbType.Int);
			columnTypes.Add("ca_persona", SqlDbType.VarChar);
			columnTypes.Add("ca_servdtua", SqlDbType.DateTime);
			columnTypes.Add("ca_servdeleted", SqlDbType.VarChar);
			columnTypes.Add("ca_clircodcprov", SqlDbType.Int);
			columnTypes.Add("ca_clirdeleted", SqlDbType.VarChar);
			columnTypes.Add("ca_clirupdated", SqlDbType.VarChar);
			columnTypes.Add("ca_clirdtua", SqlDbType.DateTime);
			columnTypes.Add("ca_opinc2", SqlDbType.Int);
			columnTypes.Add("ca_opinc3", SqlDbType.Int);
			columnTypes.Add("ca_opinc4", SqlDbType.Int);
			columnTypes.Add("ca_temppr", SqlDbType.Float);
			columnTypes.Add("ca_opnomeinc", SqlDbType.VarChar);
			columnTypes.Add("ca_tdtipork", SqlDbType.VarChar);
			columnTypes.Add("ca_tdanno", SqlDbType.SmallInt);
			columnTypes.Add("ca_tdserie", SqlDbType.VarChar);
			columnTypes.Add("ca_tdnumord", SqlDbType.Int);
			columnTypes.Add("ca_tdvers", SqlDbType.Int);
			columnTypes.Add("ca_maimeetinv", SqlDbType.VarChar);
			// The map is attached only after every column has been added.
			this.ColumnCollectionSqldbtype = columnTypes;
        }

		#endregion
	}
}
