/*
 * Declares an empty validation class for AS_VisibilitaVerificatore, with no members.
 */
using System.Data.SqlClient;

namespace DB
{
    public class AS_VisibilitaVerificatore_Validation
    {}
}
