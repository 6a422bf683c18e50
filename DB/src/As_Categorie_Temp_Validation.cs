using System.Data.SqlClient;


namespace DB
{
    /// <summary>
    /// Business logic for <see cref="AS_Categorie_Temp"/> objects.
    /// </summary>
    public class AS_Categorie_Temp_Validation
    {
    }
}
