/*
 * Declares an empty class with no members in namespace DB.
 */
using System.Data.SqlClient;

namespace DB
{
    public class BUS_CollegamentiPredefinitiCategorie_Testa_Validation
    {
    }

}
