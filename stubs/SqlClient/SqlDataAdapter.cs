// Stand-in for System.Data.SqlClient.SqlDataAdapter (SQL Server): ADO.NET's own DbDataAdapter filling from a SqlCommand.
using System.Data.Common;

namespace System.Data.SqlClient
{
    public sealed class SqlDataAdapter : DbDataAdapter
    {
        public SqlDataAdapter() { }

        public SqlDataAdapter(SqlCommand selectCommand) { SelectCommand = selectCommand; }

        public SqlDataAdapter(string selectCommandText, SqlConnection selectConnection) : this(new SqlCommand(selectCommandText, selectConnection)) { }

        public SqlDataAdapter(string selectCommandText, string selectConnectionString) : this(selectCommandText, new SqlConnection(selectConnectionString)) { }

        /// <summary>
        /// Only SelectCommand is retyped; InsertCommand, UpdateCommand and DeleteCommand stay
        /// DbCommand, unlike SqlClient's adapter.
        /// </summary>
        public new SqlCommand SelectCommand
        {
            get { return (SqlCommand)base.SelectCommand; }
            set { base.SelectCommand = value; }
        }
    }
}
