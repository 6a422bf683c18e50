/*
 * Empty validation class with only a parameterless constructor and no state.
 */
using System.Data.SqlClient;

namespace DB
{
    public class DirittiGruppiDitta_Temp_Validation
    {
        public DirittiGruppiDitta_Temp_Validation()
        {
        }
    }
}
