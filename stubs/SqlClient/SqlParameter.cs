// Stand-in for System.Data.SqlClient.SqlParameter (SQL Server): keeps SqlClient's typing rules (type inferred from the
// value, DbType and SqlDbType tied together, value converted to the parameter's type, text cut to Size) and hands the
// value to MySqlConnector.
using System.Data.Common;
using MySqlConnector;

namespace System.Data.SqlClient
{
    public sealed class SqlParameter : DbParameter, ICloneable
    {
        private SqlDbType? _sqlDbType;
        private string _parameterName = "";
        private string _sourceColumn = "";
        private object _value;

        public SqlParameter() { }

        public SqlParameter(string parameterName, object value)
        {
            ParameterName = parameterName;
            Value = value;
        }

        public SqlParameter(string parameterName, SqlDbType dbType)
        {
            ParameterName = parameterName;
            SqlDbType = dbType;
        }

        public SqlParameter(string parameterName, SqlDbType dbType, int size) : this(parameterName, dbType)
        {
            Size = size;
        }

        public SqlParameter(string parameterName, SqlDbType dbType, int size, string sourceColumn) : this(parameterName, dbType, size)
        {
            SourceColumn = sourceColumn;
        }

        public override string ParameterName
        {
            get { return _parameterName; }
            set { _parameterName = value ?? ""; }
        }

        public override object Value
        {
            get { return _value; }
            set { _value = value; }
        }

        // Until a type is set, it follows the value, as in SqlClient.
        public SqlDbType SqlDbType
        {
            get { return _sqlDbType ?? TypeOfValue(_value); }
            set { _sqlDbType = value; }
        }

        public override DbType DbType
        {
            get { return Map(SqlDbType).DbType; }
            set
            {
                foreach (var m in Types)
                    if (m.DbType == value && m.FromDbType) { _sqlDbType = m.SqlDbType; return; }
                throw new ArgumentException("No mapping exists from DbType " + value + " to a known SqlDbType.");
            }
        }

        public override void ResetDbType()
        {
            _sqlDbType = null;
        }

        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;

        public override bool IsNullable { get; set; }

        public override int Size { get; set; }

        public override byte Precision { get; set; }

        public override byte Scale { get; set; }

        public override string SourceColumn
        {
            get { return _sourceColumn; }
            set { _sourceColumn = value ?? ""; }
        }

        public override bool SourceColumnNullMapping { get; set; }

        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;

        public override string ToString()
        {
            return ParameterName;
        }

        object ICloneable.Clone()
        {
            // A shallow copy: the clone shares the same Value object, such as a byte array, where
            // SqlClient's Clone copies a value that implements ICloneable.
            return MemberwiseClone();
        }

        // One row per SqlDbType: its DbType, the CLR type SqlClient converts values to, and MariaDB's type.
        struct TypeMap
        {
            public SqlDbType SqlDbType; public DbType DbType; public Type Clr; public MySqlDbType? MySql; public bool FromDbType;
            public TypeMap(SqlDbType s, DbType d, Type c, MySqlDbType? m, bool fromDbType = false) { SqlDbType = s; DbType = d; Clr = c; MySql = m; FromDbType = fromDbType; }
        }

        static readonly TypeMap[] Types =
        {
            new TypeMap(SqlDbType.BigInt, DbType.Int64, typeof(long), MySqlDbType.Int64, true),
            new TypeMap(SqlDbType.Binary, DbType.Binary, typeof(byte[]), MySqlDbType.Binary),
            new TypeMap(SqlDbType.Bit, DbType.Boolean, typeof(bool), MySqlDbType.Bool, true),
            new TypeMap(SqlDbType.Char, DbType.AnsiStringFixedLength, typeof(string), MySqlDbType.String, true),
            new TypeMap(SqlDbType.DateTime, DbType.DateTime, typeof(DateTime), MySqlDbType.DateTime, true),
            new TypeMap(SqlDbType.Decimal, DbType.Decimal, typeof(decimal), MySqlDbType.Decimal, true),
            new TypeMap(SqlDbType.Float, DbType.Double, typeof(double), MySqlDbType.Double, true),
            new TypeMap(SqlDbType.Image, DbType.Binary, typeof(byte[]), MySqlDbType.LongBlob),
            new TypeMap(SqlDbType.Int, DbType.Int32, typeof(int), MySqlDbType.Int32, true),
            new TypeMap(SqlDbType.Money, DbType.Currency, typeof(decimal), MySqlDbType.Decimal, true),
            new TypeMap(SqlDbType.NChar, DbType.StringFixedLength, typeof(string), MySqlDbType.String, true),
            new TypeMap(SqlDbType.NText, DbType.String, typeof(string), MySqlDbType.LongText),
            new TypeMap(SqlDbType.NVarChar, DbType.String, typeof(string), MySqlDbType.VarChar, true),
            new TypeMap(SqlDbType.Real, DbType.Single, typeof(float), MySqlDbType.Float, true),
            new TypeMap(SqlDbType.UniqueIdentifier, DbType.Guid, typeof(Guid), MySqlDbType.Guid, true),
            new TypeMap(SqlDbType.SmallDateTime, DbType.DateTime, typeof(DateTime), MySqlDbType.DateTime),
            new TypeMap(SqlDbType.SmallInt, DbType.Int16, typeof(short), MySqlDbType.Int16, true),
            new TypeMap(SqlDbType.SmallMoney, DbType.Currency, typeof(decimal), MySqlDbType.Decimal),
            new TypeMap(SqlDbType.Text, DbType.AnsiString, typeof(string), MySqlDbType.LongText),
            new TypeMap(SqlDbType.Timestamp, DbType.Binary, typeof(byte[]), MySqlDbType.Binary),
            new TypeMap(SqlDbType.TinyInt, DbType.Byte, typeof(byte), MySqlDbType.UByte, true),
            new TypeMap(SqlDbType.VarBinary, DbType.Binary, typeof(byte[]), MySqlDbType.VarBinary, true),
            new TypeMap(SqlDbType.VarChar, DbType.AnsiString, typeof(string), MySqlDbType.VarChar, true),
            new TypeMap(SqlDbType.Variant, DbType.Object, null, null, true),
            new TypeMap(SqlDbType.Xml, DbType.Xml, typeof(string), MySqlDbType.LongText, true),
            new TypeMap(SqlDbType.Date, DbType.Date, typeof(DateTime), MySqlDbType.Date, true),
            new TypeMap(SqlDbType.Time, DbType.Time, typeof(TimeSpan), MySqlDbType.Time, true),
            new TypeMap(SqlDbType.DateTime2, DbType.DateTime2, typeof(DateTime), MySqlDbType.DateTime, true),
            new TypeMap(SqlDbType.DateTimeOffset, DbType.DateTimeOffset, typeof(DateTimeOffset), MySqlDbType.DateTime, true),
        };

        static TypeMap Map(SqlDbType type)
        {
            foreach (var m in Types)
                if (m.SqlDbType == type) return m;
            return new TypeMap(type, DbType.Object, null, null);
        }

        static SqlDbType TypeOfValue(object value)
        {
            if (value == null || value is DBNull) return SqlDbType.NVarChar;
            switch (Type.GetTypeCode(value.GetType()))
            {
                case TypeCode.String: case TypeCode.Char: return SqlDbType.NVarChar;
                case TypeCode.Boolean: return SqlDbType.Bit;
                case TypeCode.Byte: return SqlDbType.TinyInt;
                case TypeCode.Int16: return SqlDbType.SmallInt;
                case TypeCode.Int32: return SqlDbType.Int;
                case TypeCode.Int64: return SqlDbType.BigInt;
                case TypeCode.Single: return SqlDbType.Real;
                case TypeCode.Double: return SqlDbType.Float;
                case TypeCode.Decimal: return SqlDbType.Decimal;
                case TypeCode.DateTime: return SqlDbType.DateTime;
            }
            if (value is byte[]) return SqlDbType.VarBinary;
            if (value is Guid) return SqlDbType.UniqueIdentifier;
            if (value is TimeSpan) return SqlDbType.Time;
            if (value is DateTimeOffset) return SqlDbType.DateTimeOffset;
            // Any other value type, such as an unsigned integer or a custom class, gives Variant
            // in this stub, where SqlClient throws an ArgumentException saying no mapping exists
            // from that object type.
            return SqlDbType.Variant;
        }

        // The MySqlConnector parameter that carries this one's value as SqlClient would send it.
        internal MySqlParameter ToMySql()
        {
            var map = Map(SqlDbType);
            object value = _value;
            if (value != null && !(value is DBNull) && map.Clr != null && value.GetType() != map.Clr)
            {
                try
                {
                    value = map.Clr == typeof(Guid) ? new Guid(value.ToString())
                          : map.Clr == typeof(TimeSpan) ? TimeSpan.Parse(value.ToString())
                          : map.Clr == typeof(DateTimeOffset) ? new DateTimeOffset(Convert.ToDateTime(value))
                          : Convert.ChangeType(value, map.Clr, null);
                }
                catch (Exception e) when (e is FormatException || e is InvalidCastException || e is OverflowException)
                {
                    throw new InvalidCastException("Failed to convert parameter value from a " + _value.GetType().Name + " to a " + map.Clr.Name + ".", e);
                }
            }
            if (Size > 0 && Direction == ParameterDirection.Input)
            {
                if (value is string s && s.Length > Size) value = s.Substring(0, Size);
                if (value is byte[] b && b.Length > Size) { var cut = new byte[Size]; Array.Copy(b, cut, Size); value = cut; }
            }
            // A null Value goes to MariaDB as DBNull, where SqlClient fails at execution, saying
            // the parameterized query expects a parameter that was not supplied.
            var p = new MySqlParameter(_parameterName, value ?? DBNull.Value) { Direction = Direction, Size = Size };
            if (map.MySql.HasValue) p.MySqlDbType = map.MySql.Value;
            return p;
        }
    }
}
