// Stand-in for System.Data.SqlClient.SqlBulkCopy, its options and column mappings (SQL Server): writes the rows
// of a DataTable into a MariaDB table with parameterised INSERTs.
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace System.Data.SqlClient
{
    [Flags]
    public enum SqlBulkCopyOptions
    {
        Default = 0,
        KeepIdentity = 1,
        CheckConstraints = 2,
        TableLock = 4,
        KeepNulls = 8,
        FireTriggers = 16,
        UseInternalTransaction = 32,
        AllowEncryptedValueModifications = 64,
    }

    public sealed class SqlBulkCopyColumnMapping
    {
        public SqlBulkCopyColumnMapping(string sourceColumn, string destinationColumn)
        {
            SourceColumn = sourceColumn;
            DestinationColumn = destinationColumn;
        }

        public string SourceColumn { get; set; }
        public string DestinationColumn { get; set; }
    }

    public sealed class SqlBulkCopyColumnMappingCollection : CollectionBase
    {
        internal SqlBulkCopyColumnMappingCollection() { }

        public SqlBulkCopyColumnMapping this[int index] { get { return (SqlBulkCopyColumnMapping)List[index]; } }

        public SqlBulkCopyColumnMapping Add(SqlBulkCopyColumnMapping bulkCopyColumnMapping)
        {
            List.Add(bulkCopyColumnMapping);
            return bulkCopyColumnMapping;
        }

        public SqlBulkCopyColumnMapping Add(string sourceColumn, string destinationColumn)
        {
            return Add(new SqlBulkCopyColumnMapping(sourceColumn, destinationColumn));
        }
    }

    public sealed class SqlBulkCopy : IDisposable
    {
        private readonly SqlConnection _connection;
        private readonly SqlTransaction _transaction;
        private readonly SqlBulkCopyOptions _options;
        private readonly bool _ownsConnection;

        public SqlBulkCopy(SqlConnection connection) : this(connection, SqlBulkCopyOptions.Default, null) { }

        public SqlBulkCopy(SqlConnection connection, SqlBulkCopyOptions copyOptions, SqlTransaction externalTransaction)
        {
            _connection = connection;
            _options = copyOptions;
            _transaction = externalTransaction;
        }

        public SqlBulkCopy(string connectionString) : this(new SqlConnection(connectionString)) { _ownsConnection = true; }

        public string DestinationTableName { get; set; }
        public int BulkCopyTimeout { get; set; } = 30;
        /// <summary>
        /// Never read here: each row is its own INSERT, while SqlClient bulk-loads the rows in
        /// batches of this size.
        /// </summary>
        public int BatchSize { get; set; }
        public SqlBulkCopyColumnMappingCollection ColumnMappings { get; } = new SqlBulkCopyColumnMappingCollection();

        public void WriteToServer(DataTable table)
        {
            WriteToServer(table.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted).ToArray());
        }

        public void WriteToServer(DataRow[] rows)
        {
            if (rows.Length == 0) return;
            // SqlClient throws InvalidOperationException when WriteToServer is given a
            // SqlConnection that is not open; this stub opens it and closes it again in the
            // finally.
            bool open = _connection.State == ConnectionState.Open;
            if (!open) _connection.Open();
            try
            {
                // The destination's columns, in order, and which of them the server numbers itself.
                var destination = new List<string>();
                var identity = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                using (var cmd = new SqlCommand("SELECT * FROM " + DestinationTableName + " WHERE 1 = 0", _connection, _transaction))
                using (var reader = cmd.ExecuteReader(CommandBehavior.KeyInfo))
                    foreach (DataRow column in reader.GetSchemaTable().Rows)
                    {
                        destination.Add((string)column["ColumnName"]);
                        if (column["IsAutoIncrement"] is bool auto && auto) identity.Add((string)column["ColumnName"]);
                    }
                // Without mappings, columns go by position, as in SqlClient.
                var map = ColumnMappings.Count > 0
                    ? ColumnMappings.Cast<SqlBulkCopyColumnMapping>().Select(m => new { Source = rows[0].Table.Columns[m.SourceColumn].Ordinal, Target = m.DestinationColumn }).ToList()
                    : Enumerable.Range(0, Math.Min(rows[0].Table.Columns.Count, destination.Count)).Select(i => new { Source = i, Target = destination[i] }).ToList();
                // Only KeepIdentity is read. The rows go in as plain INSERTs that always check
                // constraints, fire triggers and store null as null, whatever CheckConstraints,
                // FireTriggers and KeepNulls say, unlike SqlClient.
                if ((_options & SqlBulkCopyOptions.KeepIdentity) == 0) map.RemoveAll(m => identity.Contains(m.Target));

                string sql = "INSERT INTO " + DestinationTableName + " (" + string.Join(", ", map.Select(m => "[" + m.Target + "]"))
                           + ") VALUES (" + string.Join(", ", map.Select((m, i) => "@p" + i)) + ")";
                foreach (DataRow row in rows)
                    using (var cmd = new SqlCommand(sql, _connection, _transaction) { CommandTimeout = BulkCopyTimeout })
                    {
                        for (int i = 0; i < map.Count; i++) cmd.Parameters.AddWithValue("@p" + i, row[map[i].Source]);
                        cmd.ExecuteNonQuery();
                    }
            }
            finally
            {
                if (!open) _connection.Close();
            }
        }

        public void Close()
        {
            if (_ownsConnection) _connection.Dispose();
        }

        void IDisposable.Dispose()
        {
            Close();
        }
    }
}
