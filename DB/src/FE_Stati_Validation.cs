/*
 * Declares FE_Stati_Validation, an empty class with no fields, methods or checks.
 */
using System.Data.SqlClient;       
using System.Data.SqlTypes;

namespace DB 
{

	
	#region Validation
	
    public class FE_Stati_Validation
    {
    }
	#endregion
	
}
