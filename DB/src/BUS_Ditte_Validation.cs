/*
 * Declares BUS_Ditte_Validation as an empty class with no members.
 */
using System.Data.SqlClient;

namespace DB
{
    public class BUS_Ditte_Validation
    {
    }
}
