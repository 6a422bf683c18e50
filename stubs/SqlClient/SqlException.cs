// Stand-in for System.Data.SqlClient.SqlException, SqlError and SqlErrorCollection (SQL Server): MariaDB's errors
// (MySqlException) with the SQL Server error numbers that the suite tests.
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using MySqlConnector;

namespace System.Data.SqlClient
{
    [Serializable]
    public sealed class SqlException : DbException
    {
        // MariaDB's error number -> SQL Server's.
        static readonly Dictionary<int, int> Numbers = new Dictionary<int, int>
        {
            { 1062, 2627 },  // duplicate key
            { 1146, 208 },   // invalid object name
            { 1054, 207 },   // invalid column name
            { 1406, 8152 },  // string or binary data would be truncated
            { 1048, 515 },   // cannot insert NULL
            { 1451, 547 },   // foreign key conflict (delete)
            { 1452, 547 },   // foreign key conflict (insert)
            { 1049, 4060 },  // cannot open database
            { 1045, 18456 }, // login failed
        };

        private readonly SqlErrorCollection _errors;

        private SqlException(string message, SqlErrorCollection errors, Exception inner) : base(message, inner)
        {
            _errors = errors;
        }

        internal static SqlException From(MySqlException e)
        {
            int number;
            // An error number that is not in Numbers stays MariaDB's own, so a test sees a SQL
            // Server number only for the errors mapped above.
            if (!Numbers.TryGetValue(e.Number, out number)) number = e.Number;
            var errors = new SqlErrorCollection();
            // Class is fixed at 16, and state, line, procedure and server take SqlError's fixed
            // defaults, where SqlClient reports the values the server sent with the error.
            errors.Add(new SqlError(number, e.Message, 16));
            return new SqlException(e.Message, errors, e);
        }

        // Runs a MySqlConnector call, turning its errors into SqlExceptions.
        internal static T Run<T>(Func<T> call)
        {
            try { return call(); }
            catch (MySqlException e) { throw From(e); }
        }

        public SqlErrorCollection Errors { get { return _errors; } }
        public int Number { get { return _errors[0].Number; } }
        public byte Class { get { return _errors[0].Class; } }
        public byte State { get { return _errors[0].State; } }
        public int LineNumber { get { return _errors[0].LineNumber; } }
        public string Procedure { get { return _errors[0].Procedure; } }
        public string Server { get { return _errors[0].Server; } }
    }

    [Serializable]
    public sealed class SqlError
    {
        internal SqlError(int number, string message, byte errorClass)
        {
            Number = number;
            Message = message;
            Class = errorClass;
        }

        public int Number { get; }
        public string Message { get; }
        public byte Class { get; }
        public byte State { get; } = 1;
        public int LineNumber { get; } = 1;
        public string Procedure { get; } = "";
        public string Server { get; } = "";
        public string Source { get; } = ".Net SqlClient Data Provider";

        public override string ToString()
        {
            return typeof(SqlException).FullName + ": " + Message;
        }
    }

    [Serializable]
    public sealed class SqlErrorCollection : ICollection
    {
        private readonly List<SqlError> _errors = new List<SqlError>();

        internal SqlErrorCollection() { }

        internal void Add(SqlError error) { _errors.Add(error); }

        public SqlError this[int index] { get { return _errors[index]; } }
        public int Count { get { return _errors.Count; } }
        public void CopyTo(Array array, int index) { ((ICollection)_errors).CopyTo(array, index); }
        public void CopyTo(SqlError[] array, int index) { _errors.CopyTo(array, index); }
        object ICollection.SyncRoot { get { return this; } }
        bool ICollection.IsSynchronized { get { return false; } }
        public IEnumerator GetEnumerator() { return _errors.GetEnumerator(); }
    }
}
