/*
 * Loads rows of the testmag table either as testmag_Collection objects or as DataTables,
 * optionally sorted by a caller-given column list. The sort text must pass CheckColsOrder before
 * it is added to the SQL. The GetAllCollection methods pass their commands to GetByDataReader,
 * which opens its own connection, turns each row into an entity through GetByReaderRow, and always
 * releases the reader and connection. GetByPk filters on five key columns through testmag_Query
 * and returns the first match.
 */
using System;

namespace DB
{
		/// <summary>
		/// Oggetto di persistenza realativo alla tabella testmag
		/// </summary>
	public partial class testmag  : EntityGeneric
	{
		#region Metodi di Class

		public static testmag_Collection GetAllCollection()
		{ 
	         return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM testmag "));
		}
		
		public static testmag_Collection GetAllCollection_Ord(string ColsOrder)
		{
		 return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM testmag" + " ORDER BY " + CheckColsOrder(ColsOrder) + " " )); 
		}

		public static System.Data.DataTable GetAllDatatable()
		{
	      return TnetSql.ExecuteReader("SELECT * FROM testmag");
		}
		
		
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
		 return TnetSql.ExecuteReader("SELECT * FROM testmag" + " ORDER BY " + CheckColsOrder(ColsOrder) + " "); 
		}

		private static string CheckColsOrder(string ColsOrder)
		{
		 // A null or empty ColsOrder is returned unchanged; any other value must match
		 // TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException is thrown.
		 if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
		 {
		  throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		 }
		 return ColsOrder;
		}
		
		public static testmag_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{ 
		
		  testmag_Collection   TestmagCollection = new testmag_Collection();
		  System.Data.SqlClient.SqlConnection Cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
		  System.Data.SqlClient.SqlDataReader dr = null;
		  cmd.Connection = Cn;

		  Cn.Open();
		  bool first = true;
         
		  try
		    {
			    dr = cmd.ExecuteReader();
				while(dr.Read())       
				{
                  	// Only the first row is read for a totaleRigheQuery column carrying the
                  	// overall count used for paging; if that column is missing or not an int, the
                  	// empty catch leaves TotaleRighePerPaginazione as it was.
                  	if (first)
					{
						first = false;
						try 
				        {
				         TestmagCollection.TotaleRighePerPaginazione = (int)dr["totaleRigheQuery"];
				        }
				        catch {}
					}
					TestmagCollection.Add(GetByReaderRow(dr));
				}
		    }
          
		    catch (System.Data.SqlClient.SqlException sqlex)
		    {
				// Both handlers rethrow as a plain Exception that keeps the message and wraps the
				// original as its inner exception.
				throw new Exception(sqlex.Message, sqlex); 
		    }
		    catch (Exception ex)
		    {
				throw new Exception(ex.Message, ex); 
		    }
		    finally
		    {
		       // Runs on success and on failure, so the reader and the connection opened before
		       // the try are closed either way.
		       if (dr != null && !dr.IsClosed) { dr.Close();}
		       Cn.Close(); Cn.Dispose();
		    }
		    return TestmagCollection;
		 } 

		public static testmag GetByPk(object par_codditt,object par_tm_tipork,object par_tm_anno,object par_tm_serie,object par_tm_numdoc)
		{
			testmag_Query qry = new testmag_Query();
			qry.AddWhereUguale("codditt",par_codditt);
			qry.AddWhereUguale("tm_tipork",par_tm_tipork);
			qry.AddWhereUguale("tm_anno",par_tm_anno);
			qry.AddWhereUguale("tm_serie",par_tm_serie);
			qry.AddWhereUguale("tm_numdoc",par_tm_numdoc);

			testmag_Collection coll = qry.GetCollection();
			// Returns null when no row matches all five values; if several rows match, only the
			// first is returned.
			if (coll.Count > 0) 
			{  
				return coll[0];  
			} 
			else 
			{  
				return null; 
			} 
		}


                #endregion  //Fine Metodi di Class 
	}
}
