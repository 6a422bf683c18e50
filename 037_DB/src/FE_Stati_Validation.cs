using System.Data.SqlClient;       
using System.Data.SqlTypes;

namespace DB 
{
     using Analisi;

	
	#region Validation
	
    public class FE_Stati_Validation
    {
    }
	#endregion
	
}
