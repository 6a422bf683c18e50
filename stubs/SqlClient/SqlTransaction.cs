// Stand-in for System.Data.SqlClient.SqlTransaction (SQL Server): a MariaDB transaction through MySqlConnector.
using System.Data.Common;
using MySqlConnector;

namespace System.Data.SqlClient
{
    public sealed class SqlTransaction : DbTransaction
    {
        private SqlConnection _connection;
        internal readonly MySqlTransaction Inner;

        internal SqlTransaction(SqlConnection connection, MySqlTransaction inner)
        {
            _connection = connection;
            Inner = inner;
        }

        // As on SQL Server, a transaction that was committed or rolled back has no connection any more.
        public new SqlConnection Connection
        {
            get { return _connection; }
        }

        protected override DbConnection DbConnection
        {
            get { return _connection; }
        }

        public override IsolationLevel IsolationLevel
        {
            get { return Inner.IsolationLevel; }
        }

        public override void Commit()
        {
            SqlException.Run(() => { Inner.Commit(); return 0; });
            _connection = null;
        }

        public override void Rollback()
        {
            SqlException.Run(() => { Inner.Rollback(); return 0; });
            _connection = null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { Inner.Dispose(); _connection = null; }
            base.Dispose(disposing);
        }
    }
}
