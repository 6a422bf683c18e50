/*
 * Declares an empty validation class for AS_TipiDocumento_Testata, with no members.
 */
using System.Data.SqlClient;

namespace DB
{
    public class AS_TipiDocumento_Testata_Validation
    { }
}
