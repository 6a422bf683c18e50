// Stand-in for System.Data.SqlClient.SqlCommand (SQL Server): runs the command on MariaDB through MySqlConnector,
// after TSql has rewritten the T-SQL forms that MariaDB does not take.
using System.Data.Common;
using System.Text.RegularExpressions;
using MySqlConnector;

namespace System.Data.SqlClient
{
    public sealed class SqlCommand : DbCommand, ICloneable
    {
        private string _commandText = "";
        private SqlConnection _connection;
        private SqlTransaction _transaction;
        private readonly SqlParameterCollection _parameters = new SqlParameterCollection();
        private MySqlCommand _running;
        // SQL Server counts no rows for CREATE/ALTER/DROP: ExecuteNonQuery gives -1 (MariaDB 0).
        private static readonly Regex NoCount = new Regex(@"^\s*(?:CREATE|ALTER|DROP)\b(?!.*\b(?:INSERT|UPDATE|DELETE)\b)", RegexOptions.IgnoreCase | RegexOptions.Singleline);

        public SqlCommand() { CommandTimeout = 30; }

        public SqlCommand(string cmdText) : this() { CommandText = cmdText; }

        public SqlCommand(string cmdText, SqlConnection connection) : this(cmdText) { _connection = connection; }

        public SqlCommand(string cmdText, SqlConnection connection, SqlTransaction transaction) : this(cmdText, connection) { _transaction = transaction; }

        public override string CommandText
        {
            get { return _commandText; }
            set { _commandText = value ?? ""; }
        }

        public override int CommandTimeout { get; set; }

        public override CommandType CommandType { get; set; } = CommandType.Text;

        public override bool DesignTimeVisible { get; set; }

        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;

        public new SqlConnection Connection
        {
            get { return _connection; }
            set { _connection = value; }
        }

        protected override DbConnection DbConnection
        {
            get { return _connection; }
            set { _connection = (SqlConnection)value; }
        }

        public new SqlTransaction Transaction
        {
            get { return _transaction; }
            set { _transaction = value; }
        }

        protected override DbTransaction DbTransaction
        {
            get { return _transaction; }
            set { _transaction = (SqlTransaction)value; }
        }

        public new SqlParameterCollection Parameters
        {
            get { return _parameters; }
        }

        protected override DbParameterCollection DbParameterCollection
        {
            get { return _parameters; }
        }

        public new SqlParameter CreateParameter()
        {
            return new SqlParameter();
        }

        protected override DbParameter CreateDbParameter()
        {
            return CreateParameter();
        }

        // The MySqlConnector command that does the work: rewritten text, the parameters' values as SqlClient would send them.
        private MySqlCommand ToMySql(string method)
        {
            if (_connection == null) throw new InvalidOperationException(method + ": Connection property has not been initialized.");
            var cmd = _connection.Inner.CreateCommand();
            cmd.CommandText = TSql.Rewrite(_commandText);
            cmd.CommandType = CommandType;
            cmd.CommandTimeout = CommandTimeout;
            cmd.Transaction = _transaction == null ? null : _transaction.Inner;
            foreach (SqlParameter p in _parameters) cmd.Parameters.Add(p.ToMySql());
            return _running = cmd;
        }

        // Output and return values go back into the SqlParameters.
        internal void TakeOutputs(MySqlCommand cmd)
        {
            for (int i = 0; i < _parameters.Count && i < cmd.Parameters.Count; i++)
                if (_parameters[i].Direction != ParameterDirection.Input) _parameters[i].Value = cmd.Parameters[i].Value;
        }

        public override int ExecuteNonQuery()
        {
            using (var cmd = ToMySql("ExecuteNonQuery"))
            {
                int n = SqlException.Run(() => cmd.ExecuteNonQuery());
                TakeOutputs(cmd);
                // SqlClient gives -1 for every statement other than INSERT, UPDATE and DELETE.
                // Here only a CREATE, ALTER or DROP text without those words, and with a MariaDB
                // count of 0, does, so a SELECT or SET keeps MariaDB's count.
                return n == 0 && NoCount.IsMatch(_commandText) ? -1 : n;
            }
        }

        public override object ExecuteScalar()
        {
            using (var cmd = ToMySql("ExecuteScalar"))
            {
                object value = SqlException.Run(() => cmd.ExecuteScalar());
                TakeOutputs(cmd);
                return value;
            }
        }

        public new SqlDataReader ExecuteReader()
        {
            return ExecuteReader(CommandBehavior.Default);
        }

        public new SqlDataReader ExecuteReader(CommandBehavior behavior)
        {
            var cmd = ToMySql("ExecuteReader");
            return new SqlDataReader(this, cmd, SqlException.Run(() => cmd.ExecuteReader(behavior)));
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            return ExecuteReader(behavior);
        }

        /// <summary>
        /// Empty here, whereas SqlClient's Prepare prepares the statement on the server before it
        /// runs.
        /// </summary>
        public override void Prepare()
        {
        }

        public override void Cancel()
        {
            var cmd = _running;
            if (cmd != null) cmd.Cancel();
        }

        public SqlCommand Clone()
        {
            var clone = new SqlCommand(_commandText, _connection, _transaction) { CommandType = CommandType, CommandTimeout = CommandTimeout };
            foreach (SqlParameter p in _parameters) clone.Parameters.Add((SqlParameter)((ICloneable)p).Clone());
            return clone;
        }

        object ICloneable.Clone()
        {
            return Clone();
        }
    }
}
