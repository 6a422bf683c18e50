using System.Data.SqlClient;

namespace DB {
    /// <summary>
    /// Validation for BUS_CodificaInternaOggetti
    /// </summary>
    public class BUS_CodificaInternaOggetti_Validation {

    }
}
