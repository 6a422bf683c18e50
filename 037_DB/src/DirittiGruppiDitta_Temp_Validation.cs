using System.Data.SqlClient;
using TanFunzioniBase;

namespace DB
{
    public class DirittiGruppiDitta_Temp_Validation
    {
        public DirittiGruppiDitta_Temp_Validation()
        {
        }
    }
}
