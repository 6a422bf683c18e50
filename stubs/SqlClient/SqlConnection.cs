// Stand-in for System.Data.SqlClient.SqlConnection (SQL Server): opens a MariaDB connection through MySqlConnector.
using System.Data.Common;
using MySqlConnector;

namespace System.Data.SqlClient
{
    public sealed class SqlConnection : DbConnection, ICloneable
    {
        // What MariaDB needs to take the T-SQL that the suite sends: [bracket] names and "quoted" names (MSSQL), a
        // backslash as a plain character, errors instead of silent truncation or division by zero, as SQL Server gives.
        const string SessionSetup = "SET SESSION sql_mode='MSSQL,STRICT_TRANS_TABLES,ERROR_FOR_DIVISION_BY_ZERO,NO_BACKSLASH_ESCAPES'";

        private string _connectionString = "";
        private string _dataSource = "";
        internal readonly MySqlConnection Inner = new MySqlConnection();

        public SqlConnection()
        {
            Inner.StateChange += (s, e) => OnStateChange(e);
        }

        public SqlConnection(string connectionString) : this()
        {
            ConnectionString = connectionString;
        }

        public override string ConnectionString
        {
            get { return _connectionString; }
            set
            {
                _connectionString = value ?? "";
                Inner.ConnectionString = Translate(_connectionString, out _dataSource);
            }
        }

        // SQL Server's keywords become MySqlConnector's: a server written host\INSTANCE or host,port is host and port,
        // the catalog master is no database; LANGUAGE, Persist Security Info and the like have no counterpart.
        static string Translate(string connectionString, out string dataSource)
        {
            dataSource = "";
            var source = new DbConnectionStringBuilder { ConnectionString = connectionString };
            var target = new MySqlConnectionStringBuilder
            {
                AllowUserVariables = true,
                ConvertZeroDateTime = true,
                NoBackslashEscapes = true,
                SslMode = MySqlSslMode.None,
            };
            // A key with no case below, such as Integrated Security, Encrypt or
            // MultipleActiveResultSets, is dropped without error. SqlClient takes those keys and
            // throws ArgumentException for a key it does not know.
            foreach (string key in source.Keys)
            {
                string value = Convert.ToString(source[key]).Trim();
                switch (key.Replace(" ", "").ToLowerInvariant())
                {
                    case "datasource": case "server": case "address": case "addr": case "networkaddress":
                        dataSource = value;
                        if (value.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase)) value = value.Substring(4);
                        int comma = value.IndexOf(',');
                        if (comma >= 0) { target.Port = uint.Parse(value.Substring(comma + 1).Trim()); value = value.Substring(0, comma); }
                        int slash = value.IndexOf('\\');
                        if (slash >= 0) value = value.Substring(0, slash);
                        target.Server = value == "." || value.Equals("(local)", StringComparison.OrdinalIgnoreCase) ? "127.0.0.1" : value;
                        break;
                    case "initialcatalog": case "database":
                        target.Database = value.Equals("master", StringComparison.OrdinalIgnoreCase) ? "" : value;
                        break;
                    case "userid": case "uid": case "user":
                        target.UserID = value;
                        break;
                    case "password": case "pwd":
                        target.Password = value;
                        break;
                    case "connecttimeout": case "connectiontimeout": case "timeout":
                        target.ConnectionTimeout = uint.Parse(value);
                        break;
                    case "pooling":
                        // bool.Parse takes only true or false; SqlClient also takes yes and no.
                        target.Pooling = bool.Parse(value);
                        break;
                    case "maxpoolsize":
                        target.MaximumPoolSize = uint.Parse(value);
                        break;
                    case "minpoolsize":
                        target.MinimumPoolSize = uint.Parse(value);
                        break;
                    case "applicationname": case "app":
                        target.ApplicationName = value;
                        break;
                }
            }
            return target.ConnectionString;
        }

        public override string Database
        {
            get { string db = Inner.Database; return string.IsNullOrEmpty(db) ? "master" : db; }
        }

        public override string DataSource
        {
            get { return _dataSource; }
        }

        public override string ServerVersion
        {
            // This is MariaDB's version string, not SQL Server's numbering.
            get { return Inner.ServerVersion; }
        }

        public override int ConnectionTimeout
        {
            get { return Inner.ConnectionTimeout; }
        }

        public override ConnectionState State
        {
            get { return Inner.State; }
        }

        public override void Open()
        {
            SqlException.Run(() =>
            {
                Inner.Open();
                using (var cmd = new MySqlCommand(SessionSetup, Inner))
                    cmd.ExecuteNonQuery();
                return 0;
            });
        }

        public override void Close()
        {
            Inner.Close();
        }

        public override void ChangeDatabase(string databaseName)
        {
            SqlException.Run(() => { Inner.ChangeDatabase(databaseName); return 0; });
        }

        /// <summary>
        /// The collections and their columns are MySqlConnector's for MariaDB, not SqlClient's.
        /// </summary>
        public override DataTable GetSchema(string collectionName) => SqlException.Run(() => Inner.GetSchema(collectionName));

        public new SqlTransaction BeginTransaction()
        {
            return BeginTransaction(IsolationLevel.Unspecified);
        }

        public new SqlTransaction BeginTransaction(IsolationLevel isolationLevel)
        {
            return new SqlTransaction(this, SqlException.Run(() => Inner.BeginTransaction(isolationLevel)));
        }

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            return BeginTransaction(isolationLevel);
        }

        public new SqlCommand CreateCommand()
        {
            return new SqlCommand(null, this);
        }

        protected override DbCommand CreateDbCommand()
        {
            return CreateCommand();
        }

        object ICloneable.Clone()
        {
            return new SqlConnection(_connectionString);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Inner.Dispose();
            base.Dispose(disposing);
        }
    }
}
