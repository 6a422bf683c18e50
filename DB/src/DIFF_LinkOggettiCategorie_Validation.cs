/*
 * Declares DIFF_LinkOggettiCategorie_Validation, a public class with no members.
 */
using Utility;

using DB;
using System.Data.SqlClient;


namespace DB
{
    public class DIFF_LinkOggettiCategorie_Validation
    {
    }
}
