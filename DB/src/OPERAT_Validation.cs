/*
 * Declares OPERAT_Validation, whose only member is an empty parameterless constructor.
 */
using System.Data.SqlClient;
using DB;

namespace DB
{
    public class OPERAT_Validation
    {
        // costruttore
        public OPERAT_Validation() 
        {       
        }
    }
}
