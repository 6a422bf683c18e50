/*
 * A list of AS_Solrilin_Parametri objects that also carries a total row count, which
 * GetByDataReader fills from a totaleRigheQuery column.
 */
using System.Data.SqlClient;
namespace DB {
 
	[System.Serializable()]
	public class AS_Solrilin_Parametri_Collection : System.Collections.Generic.List<AS_Solrilin_Parametri> {

		/// <summary>
		/// Stays 0 unless the first row of the result has an int totaleRigheQuery.
		/// </summary>
		int _totaleRighePerPaginazione;

		public AS_Solrilin_Parametri_Collection() {
		}
	
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}

	}

} // End of namespace DB
