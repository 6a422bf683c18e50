// Stand-in for System.Data.SqlClient.SqlClientFactory (SQL Server): the provider factory of the SqlClient stand-in.
using System.Data.Common;

namespace System.Data.SqlClient
{
    /// <summary>
    /// CreateCommandBuilder and CreateConnectionStringBuilder give the base class's null, unlike
    /// SqlClient's factory.
    /// </summary>
    public sealed class SqlClientFactory : DbProviderFactory
    {
        public static readonly SqlClientFactory Instance = new SqlClientFactory();

        private SqlClientFactory() { }

        public override DbConnection CreateConnection() { return new SqlConnection(); }
        public override DbCommand CreateCommand() { return new SqlCommand(); }
        public override DbParameter CreateParameter() { return new SqlParameter(); }
        public override DbDataAdapter CreateDataAdapter() { return new SqlDataAdapter(); }
    }
}
