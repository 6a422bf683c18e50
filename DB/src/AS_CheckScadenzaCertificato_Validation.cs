using System.Data.SqlClient;



namespace DB
{
    /// <summary>
    /// Summary description for AS_CheckScadenzaCertificato Entity Validation Class
    /// </summary>
    public class AS_CheckScadenzaCertificato_Validation
    {

    }
}
