/*
 * Declares a class whose only member is a parameterless constructor that does nothing.
 */
using System.Data.SqlClient;
using Utility;



namespace DB
{
    public class FE_TipoDocumento_Validation
    {
        public FE_TipoDocumento_Validation()
        {
        }
    }

}
