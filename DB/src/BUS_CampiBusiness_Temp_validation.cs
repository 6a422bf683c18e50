using System.Data.SqlClient;

namespace DB {
    /// <summary>
    /// Validation for BUS_CampiBusiness_Temp
    /// </summary>
    public class BUS_CampiBusiness_Temp_Validation {

    }
}
