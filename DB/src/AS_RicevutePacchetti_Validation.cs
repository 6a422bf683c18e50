/*
 * Declares an empty public class in the DB namespace, with no members.
 */
using System.Data.SqlClient;

namespace DB {
	 
	public class AS_RicevutePacchetti_Validation {
	    
	}
}
