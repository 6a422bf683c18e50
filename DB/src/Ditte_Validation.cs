using System.Data.SqlClient;

namespace DB {
  /// <summary>
  /// Description of DirittiGruppi_Temp_Validation.
  /// </summary>
  public class DirittiGruppi_Temp_Validation {
    public DirittiGruppi_Temp_Validation() {
    }

  }

  /// <summary>
  /// Description of Ditte_Validation.
  /// </summary>
  public class Ditte_Validation {
    public Ditte_Validation() {
    }

  }
}
