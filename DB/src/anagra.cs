/*
 * Reads the anagra table through TnetSql.ExecuteReaderBus on the database named by idDb, passing
 * every value as a SqlParameter. GetByPk loads one row by the codditt and an_conto pair.
 * GetAnagraficaByIndirizzoEmail reports which addresses from a list occur in an_email.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// Anagrafica clienti/fornitori del gestionale (tabella anagra del database dell'azienda business)
	public class anagra : EntityGeneric
	{
		public string codditt { get; set; }
		public System.Nullable<int> an_conto { get; set; }
		public string an_tipo { get; set; }
		public string an_email { get; set; }

		/// <summary>
		/// Returns null when the helper returns null or no row matches. A null key is sent as
		/// DBNull, and an equality test against NULL matches no row.
		/// </summary>
		public static anagra GetByPk(object par_codditt, object par_an_conto, string idDb)
		{
			SqlCommand cmd = new SqlCommand("SELECT codditt, an_conto, an_tipo, an_email FROM anagra WHERE codditt = @codditt AND an_conto = @an_conto");
			cmd.Parameters.Add(new SqlParameter("@codditt", SqlDbType.VarChar) { Value = par_codditt ?? DBNull.Value });
			cmd.Parameters.Add(new SqlParameter("@an_conto", SqlDbType.Int) { Value = par_an_conto ?? DBNull.Value });
			DataTable dt = TnetSql.ExecuteReaderBus(cmd, idDb);
			if (dt == null || dt.Rows.Count == 0)
			{
				return null;
			}
			DataRow dr = dt.Rows[0];
			anagra resultObj = new anagra();
			resultObj.codditt = Convert.ToString(dr["codditt"]);
			// an_conto stays null for a NULL column. Convert.ToString turns a DBNull in the string
			// columns into an empty string.
			if (dr["an_conto"] != DBNull.Value) resultObj.an_conto = Convert.ToInt32(dr["an_conto"]);
			resultObj.an_tipo = Convert.ToString(dr["an_tipo"]);
			resultObj.an_email = Convert.ToString(dr["an_email"]);
			return resultObj;
		}

		/// Indirizzi email della lista presenti in anagrafica
		public static List<string> GetAnagraficaByIndirizzoEmail(List<string> lstEmail, string idDb)
		{
			List<string> trovate = new List<string>();
			// A null or empty list returns an empty result without querying, so no empty IN () is
			// ever built.
			if (lstEmail == null || lstEmail.Count == 0)
			{
				return trovate;
			}
			SqlCommand cmd = new SqlCommand();
			List<string> nomi = new List<string>();
			// Each address gets its own named parameter; for three addresses the filter becomes IN
			// (@email0, @email1, @email2).
			for (int i = 0; i < lstEmail.Count; i++)
			{
				nomi.Add("@email" + i);
				cmd.Parameters.Add(new SqlParameter("@email" + i, SqlDbType.VarChar) { Value = (object)lstEmail[i] ?? DBNull.Value });
			}
			// DISTINCT makes each matching address appear once, even if several rows share it.
			cmd.CommandText = "SELECT DISTINCT an_email FROM anagra WHERE an_email IN (" + string.Join(", ", nomi) + ")";
			DataTable dt = TnetSql.ExecuteReaderBus(cmd, idDb);
			if (dt != null)
			{
				foreach (DataRow dr in dt.Rows)
				{
					trovate.Add(Convert.ToString(dr["an_email"]));
				}
			}
			return trovate;
		}
	}
}
