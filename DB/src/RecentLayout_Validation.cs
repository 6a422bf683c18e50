/*
 * Declares RecentLayout_Validation, an empty class with a parameterless constructor.
 */
using System.Data.SqlClient;



namespace DB {
    public class RecentLayout_Validation
    {
        public RecentLayout_Validation()
        {
        }

    }
}
