/*
 * Declares a validation class whose only member is an empty constructor.
 */
using System.Data.SqlClient;

namespace DB
{
  public class Barcode_MappaturaCorpo_Validation
  {
    public Barcode_MappaturaCorpo_Validation()
    {
    }
  }
}
