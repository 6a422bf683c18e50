/*
 * Keeps SqlCommand objects in a dictionary keyed by insertion order. Every AddCommand overload
 * ends in the SqlCommand overload, which assigns the next integer key starting at 0. Commands
 * built from plain text have no connection set.
 */
using System.Data.SqlClient;

public class TnetDicCommand:System.Collections.Generic.Dictionary<int, SqlCommand>
{
}

public class TnetSqlCommandCollection : TnetDicCommand
{
        /// <summary>
        /// Holds the last key used; it starts at -1 so that the first command gets key 0.
        /// </summary>
        private int index;
        public TnetSqlCommandCollection()
        {
            this.index = -1;
        }

        public void AddCommand(string sql)
        {
            SqlCommand cmd = new SqlCommand(sql);
            AddCommand(cmd);
        }

        public void AddCommand(System.Data.SqlClient.SqlCommand cmd)
        {
            this.index = this.index + 1;
            this.Add(this.index,cmd);
        }

        public void AddCommand(string StoredProcedureName, TnetSqlParameterCollection StoredProcedureParameterColl)
        {
            AddCommand(TnetSql.GetStoredProcedureSqlCommand(StoredProcedureName, StoredProcedureParameterColl));
        }
        
        /// <summary>
        /// Reads the source by keys 0 to Count-1, which matches its contents only while it was
        /// filled through AddCommand. The copied commands are numbered after this collection's own,
        /// and both collections then hold the same SqlCommand objects.
        /// </summary>
        public void AddCommandColl (TnetSqlCommandCollection coll)
        {
            for (int i = 0; i < coll.Count; i++)
            {
                this.AddCommand(coll[i]);
            }
        }
    
}
