// Stand-in for System.Data.SqlClient.SqlDataReader (SQL Server): reads MariaDB's rows through MySqlConnector's reader.
using System.Collections;
using System.Data.Common;
using MySqlConnector;

namespace System.Data.SqlClient
{
    public class SqlDataReader : DbDataReader
    {
        private readonly SqlCommand _command;
        private readonly MySqlCommand _mySqlCommand;
        private readonly MySqlDataReader _reader;
        // SQL Server types COUNT(*), CAST(.. AS INT) and the like as int; MariaDB as BIGINT. A BIGINT column that comes from no table is read as int.
        private bool[] _int32;

        internal SqlDataReader(SqlCommand command, MySqlCommand mySqlCommand, MySqlDataReader reader)
        {
            _command = command;
            _mySqlCommand = mySqlCommand;
            _reader = reader;
        }

        public override int Depth { get { return _reader.Depth; } }
        public override int FieldCount { get { return _reader.FieldCount; } }
        public override bool HasRows { get { return _reader.HasRows; } }
        public override bool IsClosed { get { return _reader.IsClosed; } }
        public override int RecordsAffected { get { return _reader.RecordsAffected; } }
        public override object this[int ordinal] { get { return GetValue(ordinal); } }
        public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }

        public override bool Read() { return SqlException.Run(() => _reader.Read()); }
        public override bool NextResult() { _int32 = null; return SqlException.Run(() => _reader.NextResult()); }

        private bool IsInt32(int ordinal)
        {
            if (_int32 == null)
            {
                var colonne = _reader.GetColumnSchema();
                _int32 = new bool[colonne.Count];
                for (int i = 0; i < colonne.Count; i++)
                    _int32[i] = colonne[i].DataType == typeof(long) && string.IsNullOrEmpty(colonne[i].BaseTableName);
            }
            return _int32[ordinal];
        }

        public override void Close()
        {
            if (_reader.IsClosed) return;
            SqlException.Run(() => { _reader.Close(); return 0; });
            _command.TakeOutputs(_mySqlCommand);
            _mySqlCommand.Dispose();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Close();
            base.Dispose(disposing);
        }

        public override DataTable GetSchemaTable()
        {
            DataTable schema = _reader.GetSchemaTable();
            if (schema != null)
                foreach (DataRow riga in schema.Rows)
                    if (IsInt32((int)riga["ColumnOrdinal"])) riga["DataType"] = typeof(int);
            return schema;
        }
        public override string GetName(int ordinal) { return _reader.GetName(ordinal); }
        public override int GetOrdinal(string name) { return _reader.GetOrdinal(name); }
        /// <summary>
        /// Gives MariaDB's type names, not SQL Server's. It still gives MariaDB's name for a column
        /// that GetValue and GetFieldType treat as int.
        /// </summary>
        public override string GetDataTypeName(int ordinal) { return _reader.GetDataTypeName(ordinal); }
        public override Type GetFieldType(int ordinal) { return IsInt32(ordinal) ? typeof(int) : _reader.GetFieldType(ordinal); }
        public override object GetValue(int ordinal)
        {
            object valore = _reader.GetValue(ordinal);
            return IsInt32(ordinal) && valore is long ? checked((int)(long)valore) : valore;
        }
        public override int GetValues(object[] values)
        {
            int n = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < n; i++) values[i] = GetValue(i);
            return n;
        }
        public override bool IsDBNull(int ordinal) { return _reader.IsDBNull(ordinal); }
        public override bool GetBoolean(int ordinal) { return _reader.GetBoolean(ordinal); }
        public override byte GetByte(int ordinal) { return _reader.GetByte(ordinal); }
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { return _reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override char GetChar(int ordinal) { return _reader.GetChar(ordinal); }
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) { return _reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override DateTime GetDateTime(int ordinal) { return _reader.GetDateTime(ordinal); }
        public override decimal GetDecimal(int ordinal) { return _reader.GetDecimal(ordinal); }
        public override double GetDouble(int ordinal) { return _reader.GetDouble(ordinal); }
        public override float GetFloat(int ordinal) { return _reader.GetFloat(ordinal); }
        public override Guid GetGuid(int ordinal) { return _reader.GetGuid(ordinal); }
        public override short GetInt16(int ordinal) { return _reader.GetInt16(ordinal); }
        public override int GetInt32(int ordinal) { return _reader.GetInt32(ordinal); }
        public override long GetInt64(int ordinal) { return _reader.GetInt64(ordinal); }
        public override string GetString(int ordinal) { return _reader.GetString(ordinal); }
        public override IEnumerator GetEnumerator() { return new DbEnumerator(this); }
    }
}
