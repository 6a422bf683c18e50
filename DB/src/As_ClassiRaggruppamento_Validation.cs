using System.Data.SqlClient;


namespace DB
{
    /// <summary>
    /// Business logic for <see cref="AS_ClassiRaggruppamento"/> objects.
    /// </summary>
    public class AS_ClassiRaggruppamento_Validation
    {
   
    }
}
