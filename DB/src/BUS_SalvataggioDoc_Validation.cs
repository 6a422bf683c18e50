/*
 * Declares an empty validation class with only a parameterless constructor.
 */
using System.Data.SqlClient;

namespace DB
{
    public class BUS_SalvataggioDoc_Validation
    {
        public BUS_SalvataggioDoc_Validation() { }
    }
}
