/*
 * Declares an empty public class whose parameterless constructor does nothing.
 */
using System.Data.SqlClient;

namespace DB
{
	//--------------------------------------------------------
    public class BUS_UtentiBusiness_Temp_Validation
    {
		public BUS_UtentiBusiness_Temp_Validation()
	    {
	    }
	}
}
