using System.Data.SqlClient;
using Microsoft.VisualBasic;
using System.Data.Sql;

namespace DB
{	
    //Entity
    public class WF_Mod_Corpo_Validation
    {//Presente per evitare problemi in VS2008 con CreateTypedFilesForDataNemespace
    }
}
