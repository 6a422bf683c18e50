using System.Data.SqlClient;


namespace DB
{
    /// <summary>
    /// Business logic for <see cref="AS_DirittiLotti"/> objects.
    /// </summary>
    public class AS_DirittiLotti_Validation
    {
    }
}
