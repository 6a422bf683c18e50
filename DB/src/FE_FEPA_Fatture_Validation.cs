/*
 * Empty validation class for FE_FEPA_Fatture, with no fields or checks.
 */
using System.Data.SqlClient;

namespace DB
{
    public class FE_FEPA_Fatture_Validation
     {
       public FE_FEPA_Fatture_Validation() {}

     }
}
