using System.Data.Common;

using TnT.Net.Utility;
using System.Data.SqlClient;
using System.Data.OleDb;
using TNetConvert = TnT.Net.Utility.TnetConvert;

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
