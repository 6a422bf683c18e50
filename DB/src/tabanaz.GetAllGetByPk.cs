/*
 * Loads rows of the tabanaz table, either as a typed tabanaz_Collection or as a DataTable, with
 * optional ORDER BY variants. The ordered variants add the caller's column list to the SQL text
 * only after CheckColsOrder accepts it. Every typed read goes through GetByDataReader. GetByPk
 * filters on codditt and returns the first match.
 */
using System;
using DB;
#pragma warning disable 1591

namespace DB
{

	public partial class tabanaz : EntityGeneric
	{
		
		public static tabanaz_Collection GetAllCollection()
        {
            // The command is built without a connection, because GetByDataReader attaches one
            // itself.
            return tabanaz.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM tabanaz "));
        }
		public static tabanaz_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return tabanaz.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM tabanaz ORDER BY "+ CheckColsOrder(ColsOrder) +" "));
        }
        public static System.Data.DataTable GetAllDatatable()
        {
            // Returns raw rows through TnetSql, so no GetByReaderRow mapping and no paging total
            // are applied.
            return TnetSql.ExecuteReader("SELECT * FROM tabanaz");
        }
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM tabanaz ORDER BY " + CheckColsOrder(ColsOrder) +" ");
        }
        private static string CheckColsOrder(string ColsOrder)
        {
            // Null or empty input skips the pattern check and is returned unchanged.
            if (string.IsNullOrEmpty(ColsOrder))
                return ColsOrder;
            // The match ignores case and uses the pattern held in TnetSql; a mismatch throws
            // before any query is built or run.
            if (!System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                throw new ArgumentException("Invalid order columns.", "ColsOrder");
            return ColsOrder;
        }
        public static tabanaz_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
        {
            tabanaz_Collection Coll = new tabanaz_Collection();
            // Each call creates its own connection and owns it until the finally block closes and
            // disposes it.
            System.Data.SqlClient.SqlConnection Conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);

            System.Data.SqlClient.SqlDataReader rdr = null;
            cmd.Connection = Conn;
            Conn.Open();
            // Ensures the paging column is read only once, from the first row.
            bool PrimaRiga = true;
            try
            {
                rdr = cmd.ExecuteReader();
                while (rdr.Read())
                {
                    if(PrimaRiga)                    {
                        PrimaRiga=false;
                        try
                        {
                            // Succeeds only if the result set has a totaleRigheQuery column
                            // holding an int; otherwise the empty catch swallows the error and the
                            // property keeps its initial value.
                            Coll. TotaleRighePerPaginazione = (int)rdr["totaleRigheQuery"];
                        }
                        catch
                        {
                            
                        }
                    }
                    
                    Coll.Add(GetByReaderRow(rdr));
                }
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                // Both catch blocks rethrow as a plain Exception that keeps the message and
                // carries the original as inner exception.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Runs on success or failure, closing the reader before its connection.
                if (rdr != null && !rdr.IsClosed)
                    rdr.Close();

                Conn.Close();
                Conn.Dispose();
            }
            
            // A query with no rows yields an empty collection, not null.
            return Coll;
        }
        
		public static tabanaz GetByPk(object par_codditt)
        {

            tabanaz_Query q = new tabanaz_Query();
            
            q.AddWhereUguale("codditt", par_codditt);
		
            
            tabanaz_Collection coll = q.GetCollection();
            
            // With several matching rows only the first one returned is used; with none the caller
            // gets null.
            if (coll.Count > 0)
            {
                return coll[0];
            }
            else
            {
                return null;
            }

        }

        

	}
}
#pragma warning restore 1591
