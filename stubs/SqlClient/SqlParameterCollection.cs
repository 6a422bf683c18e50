// Stand-in for System.Data.SqlClient.SqlParameterCollection (SQL Server): the parameters of a SqlCommand.
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;

namespace System.Data.SqlClient
{
    public sealed class SqlParameterCollection : DbParameterCollection
    {
        private readonly List<SqlParameter> _items = new List<SqlParameter>();

        internal SqlParameterCollection() { }

        public override int Count { get { return _items.Count; } }

        public override object SyncRoot { get { return ((ICollection)_items).SyncRoot; } }

        public new SqlParameter this[int index]
        {
            get { return _items[index]; }
            set { _items[index] = value; }
        }

        public new SqlParameter this[string parameterName]
        {
            get { return _items[Find(parameterName)]; }
            set { _items[Find(parameterName)] = value; }
        }

        public SqlParameter Add(SqlParameter value)
        {
            if (value == null) throw new ArgumentNullException(nameof(value), "The SqlParameterCollection only accepts non-null SqlParameter type objects.");
            // No check is made that the parameter already belongs to this or another collection,
            // where SqlClient throws an ArgumentException for a parameter already contained by
            // another SqlParameterCollection.
            _items.Add(value);
            return value;
        }

        public override int Add(object value)
        {
            Add((SqlParameter)value);
            return _items.Count - 1;
        }

        public SqlParameter Add(string parameterName, SqlDbType sqlDbType)
        {
            return Add(new SqlParameter(parameterName, sqlDbType));
        }

        public SqlParameter Add(string parameterName, SqlDbType sqlDbType, int size)
        {
            return Add(new SqlParameter(parameterName, sqlDbType, size));
        }

        public SqlParameter Add(string parameterName, SqlDbType sqlDbType, int size, string sourceColumn)
        {
            return Add(new SqlParameter(parameterName, sqlDbType, size, sourceColumn));
        }

        public SqlParameter AddWithValue(string parameterName, object value)
        {
            return Add(new SqlParameter(parameterName, value));
        }

        public void AddRange(SqlParameter[] values)
        {
            AddRange((Array)values);
        }

        public override void AddRange(Array values)
        {
            foreach (object value in values) Add(value);
        }

        public override void Clear() { _items.Clear(); }

        public override bool Contains(object value) { return _items.Contains(value as SqlParameter); }

        public override bool Contains(string value) { return IndexOf(value) >= 0; }

        public override void CopyTo(Array array, int index) { ((ICollection)_items).CopyTo(array, index); }

        public override IEnumerator GetEnumerator() { return _items.GetEnumerator(); }

        public override int IndexOf(object value) { return _items.IndexOf(value as SqlParameter); }

        // Names match as in SqlClient: exactly first, then ignoring case.
        public override int IndexOf(string parameterName)
        {
            int i = _items.FindIndex(p => p.ParameterName == parameterName);
            return i >= 0 ? i : _items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase));
        }

        private int Find(string parameterName)
        {
            int i = IndexOf(parameterName);
            if (i < 0) throw new IndexOutOfRangeException("An SqlParameter with ParameterName '" + parameterName + "' is not contained by this SqlParameterCollection.");
            return i;
        }

        public override void Insert(int index, object value) { _items.Insert(index, (SqlParameter)value); }

        /// <summary>
        /// Removing a parameter that is not in the list does nothing here, where SqlClient throws
        /// an ArgumentException.
        /// </summary>
        public override void Remove(object value) { _items.Remove((SqlParameter)value); }

        public override void RemoveAt(int index) { _items.RemoveAt(index); }

        public override void RemoveAt(string parameterName) { _items.RemoveAt(Find(parameterName)); }

        protected override DbParameter GetParameter(int index) { return _items[index]; }

        protected override DbParameter GetParameter(string parameterName) { return _items[Find(parameterName)]; }

        protected override void SetParameter(int index, DbParameter value) { _items[index] = (SqlParameter)value; }

        protected override void SetParameter(string parameterName, DbParameter value) { _items[Find(parameterName)] = (SqlParameter)value; }
    }
}
