/*
 * Declares a public class with no state, whose constructor does nothing.
 */
using DB;
using System.Data.SqlClient;

namespace DB
{
    public class AS_IndiciConser_Validation
    {
        public AS_IndiciConser_Validation()
        {
        }
    }
}
