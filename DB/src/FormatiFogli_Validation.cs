/*
 * Declares the FormatiFogli validation class, which has no members.
 */
using System.Data.SqlClient;

namespace DB
{
    public class FormatiFogli_Validation
    {
    }

}
