/*
 * Declares an empty validation class for KEY_ModuliAttivati, with no members.
 */
using System.Data.SqlClient;

namespace DB
{
    public class KEY_ModuliAttivati_Validation
    {
    }
}
