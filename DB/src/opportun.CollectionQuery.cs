/*
 * Defines the query object and result list for rows of the opportun table. The opportun_Query
 * constructor sets the SELECT texts and a column-name-to-SQL-type map on its EntityQuery base.
 * Each GetCollection method takes a command from the base class, plain or paged, and hands it to
 * opportun.GetByDataReader to fill an opportun_Collection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility;

namespace DB
{

	/// <summary>
	/// A list of opportun rows that also carries an integer total, meant for paging, alongside the
	/// rows themselves.
	/// </summary>
	[Serializable()]
	public class opportun_Collection : List<opportun>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
			set
			{
				_totaleRighePerPaginazione = value;
			}
		}

	}

	public class opportun_Query : EntityQuery
	{
        /// <summary>
        /// Inizializzazione di CollectionQuery 
        /// </summary>
        public opportun_Query() : base()
		{
            // Both statements expose the table's rows under the alias opportun; selectTop1 differs
            // only in limiting the inner select to one row.
            select = "SELECT * FROM (SELECT * FROM opportun) AS opportun";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM opportun) AS opportun";

            // Each column name is paired with its SqlDbType, and the finished map is assigned to
            // ColumnCollectionSqldbtype for the base class to use.
            EntityQuery_ColumnSqlDbType ecsdt = new EntityQuery_ColumnSqlDbType();
			ecsdt.Add("codditt", SqlDbType.VarChar);
			ecsdt.Add("op_codoppo", SqlDbType.Int);
			ecsdt.Add("op_codlead", SqlDbType.Int);
			ecsdt.Add("op_oggetto", SqlDbType.VarChar);
			ecsdt.Add("op_codart", SqlDbType.VarChar);
			ecsdt.Add("op_status", SqlDbType.VarChar);
			ecsdt.Add("op_opinc", SqlDbType.Int);
			// op_note is the only column mapped to the Text type; the other character columns use
			// VarChar.
			ecsdt.Add("op_note", SqlDbType.Text);
			ecsdt.Add("op_codperv", SqlDbType.SmallInt);
			ecsdt.Add("op_codtopp", SqlDbType.SmallInt);
			ecsdt.Add("op_codmsos", SqlDbType.SmallInt);
			ecsdt.Add("op_ultagg", SqlDbType.DateTime);
			ecsdt.Add("op_opnome", SqlDbType.VarChar);
			ecsdt.Add("op_conseg", SqlDbType.Int);
			ecsdt.Add("op_agente", SqlDbType.SmallInt);
			ecsdt.Add("op_agente2", SqlDbType.SmallInt);
			ecsdt.Add("op_libstr1", SqlDbType.VarChar);
			ecsdt.Add("op_libint1", SqlDbType.SmallInt);
			ecsdt.Add("op_codcptr", SqlDbType.SmallInt);
			ecsdt.Add("op_codpartn", SqlDbType.Int);
			ecsdt.Add("op_datopp", SqlDbType.DateTime);
			ecsdt.Add("op_servdtua", SqlDbType.DateTime);
			ecsdt.Add("op_servdeleted", SqlDbType.VarChar);
			ecsdt.Add("op_clircodoprov", SqlDbType.Int);
			ecsdt.Add("op_clirdeleted", SqlDbType.VarChar);
			ecsdt.Add("op_clirupdated", SqlDbType.VarChar);
			ecsdt.Add("op_clirdtua", SqlDbType.DateTime);
			ecsdt.Add("op_datchiu", SqlDbType.DateTime);
			ecsdt.Add("op_codcamp", SqlDbType.SmallInt);
			ecsdt.Add("op_opnomeinc", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = ecsdt;
		}

		/// <returns>opportun_Collection</returns>
		public opportun_Collection GetCollection()
		{
            // Uses the unpaged command built by the base class.
            return opportun.GetByDataReader(GetSqlCommand());
		}

		/// <param name="numPagina"></param>
		/// <param name="dimPagina"></param>
		/// <param name="ordineGriglia"></param>
		/// <returns>opportun_Collection</returns>
		public opportun_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // All three paging arguments, including a null numPagina, go unchanged to
            // GetSqlCommandPaged.
            return opportun.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

		/// <returns>opportun_Collection</returns>
		public opportun_Collection GetCollection(string idDb)
		{
            // Same command as the parameterless overload, with idDb also passed to
            // GetByDataReader.
            return opportun.GetByDataReader(GetSqlCommand(), idDb);
		}

	}

}
