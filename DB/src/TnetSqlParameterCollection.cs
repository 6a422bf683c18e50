/*
 * Keeps SqlParameter objects in a dictionary keyed by insertion order from 0. Each parameter's
 * name is made to start with @ as it is added.
 */
using System.Data.SqlClient;

public class TnetDicParameter:System.Collections.Generic.Dictionary<int, SqlParameter>
{
}

public class TnetSqlParameterCollection : TnetDicParameter
{
        /// <summary>
        /// Holds the last key used; it starts at -1 so that the first parameter gets key 0.
        /// </summary>
        private int index;
    
        public TnetSqlParameterCollection()
        {
            this.index = -1;
        }

        public void AddParameter(string name, System.Data.SqlDbType type, object value)
        {
            SqlParameter par = new SqlParameter(name, type);
            par.Value = value;
            this.AddParameter(par);
        }

        /// <summary>
        /// Renames the passed parameter object itself, so the caller's reference also sees the @
        /// name.
        /// </summary>
        public void AddParameter(SqlParameter par)
        {
            this.index = this.index + 1;

            par.ParameterName = this.cName(par.ParameterName);

            this.Add(this.index, par);
        }

        private string cName(string name)
        {
            if (name.Substring(0, 1) == "@")
            {
                return name;

            }

            return "@" + name;
        }

}
