/*
 * Declares an empty validation class whose constructor does nothing.
 */
using System.Data.SqlClient;

namespace DB
{
    public class GDPR_Log_Validation
    {
        public GDPR_Log_Validation()
        {
        }
    }
}
