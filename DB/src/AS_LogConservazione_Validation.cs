using System.Data.Common;

using System.Data.SqlClient;
using System.Data.OleDb;

namespace DB
{
    /// <summary>
    /// Summary description for LogConservazione_Validation
    ///</summary>
    public class AS_LogConservazione_Validation
    {
        public AS_LogConservazione_Validation()
        {
        }
    }
}
