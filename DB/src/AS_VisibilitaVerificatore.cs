/*
 * Maps rows of the AS_VisibilitaVerificatore table, keyed by the pair CodiceTipoDocumento and
 * Anno, to objects and back. Reads go through GetByDataReader, which runs a command on a new
 * connection and turns each row into an object with GetByReaderRow. The query class and GetByPk
 * build filtered commands and feed them to that same reader loop. Writes build parameterized
 * commands from the two nullable fields. IsNew is true for objects from the constructor and false
 * for objects read back, and it decides whether Save inserts or updates.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{

#region Classe Entity

	public class AS_VisibilitaVerificatore : EntityGeneric
	{
		#region Struttura Tabella
		public struct Columns
		{				
			public const String CodiceTipoDocumento = "CodiceTipoDocumento";		
			public const String Anno = "Anno";		
		}
		#endregion

		#region Dichiarazione Private delle colonne
		/// <summary>
		/// A null field stands for a database NULL: GetByReaderRow leaves it null on DBNull, and
		/// AddParameters sends DBNull.Value for it.
		/// </summary>
		private int? _CodiceTipoDocumento ;
		private int? _Anno ;
		#endregion

		#region Property
		public int? CodiceTipoDocumento
		{
			set
			{
				_CodiceTipoDocumento = value ;
			}
			get
			{
			return _CodiceTipoDocumento ;		
			}
		}
		public int? Anno
		{
			set
			{
				_Anno = value ;
			}
			get
			{
			return _Anno ;		
			}
		}
		#endregion

		#region Ausiliari per Property
		// Ausiliari
		public int NN_CodiceTipoDocumento 
		{
			// Gives the key as a plain int with null mapped to 0: the null nullable is boxed to a
			// null object, for which Convert.ToInt32 returns 0, so 7 reads as 7 and null as 0.
			get
			{
				try
				{
					return System.Convert.ToInt32(_CodiceTipoDocumento);
				}
				catch
				{
					return 0;
				}
			}
		}
		/// <summary>
		/// Same null-to-0 rule for Anno, so a stored 0 and a null look alike here.
		/// </summary>
		public int NN_Anno 
		{
			get
			{
				try
				{
					return System.Convert.ToInt32(_Anno);
				}
				catch
				{
					return 0;
				}
			}
		}

		#endregion

		#region Altre Proprietà
		private bool _IsNew;
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		#endregion

		// Metodi per gestire la Salvatura della Classe
		// Costruttore
		public AS_VisibilitaVerificatore() 
		{
		_IsNew = true;
		}

		#region Metodi Statici


		/// <summary>
		/// Builds one object from the reader's current row. Both columns must be in the result set,
		/// because the lookups by name come before the DBNull checks. The object is marked not new,
		/// so a later Save updates it.
		/// </summary>
		private static AS_VisibilitaVerificatore GetByReaderRow(SqlDataReader rd)
		{
			AS_VisibilitaVerificatore c = new AS_VisibilitaVerificatore();

			if (rd["CodiceTipoDocumento"] != System.DBNull.Value)
			{
				c.CodiceTipoDocumento = Convert.ToInt32(rd["CodiceTipoDocumento"]);
			}
			if (rd["Anno"] != System.DBNull.Value)
			{
				c.Anno = Convert.ToInt32(rd["Anno"]);
			}
			c.IsNew = false;

			return c;
		}

		// Ammette solo nomi di colonna, virgole, spazi, punti e parentesi quadre
		private static string ValidaOrdinamento(string ColsOrder)
		{
			// A null order passes through unchanged. Any other text that fails the shared pattern
			// raises ArgumentException before any SQL is built, because the result is concatenated
			// straight into ORDER BY.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		public static AS_VisibilitaVerificatore_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_VisibilitaVerificatore "));
		}

		public static AS_VisibilitaVerificatore_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_VisibilitaVerificatore ORDER BY " + ValidaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_VisibilitaVerificatore");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{			
			return TnetSql.ExecuteReader("SELECT * FROM AS_VisibilitaVerificatore ORDER BY " + ValidaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Binds any command to a new connection and reads every row into the collection. The
		/// finally block closes the reader and disposes the connection whether reading succeeds or
		/// fails.
		/// </summary>
		public static AS_VisibilitaVerificatore_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_VisibilitaVerificatore_Collection c = new AS_VisibilitaVerificatore_Collection();

			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();

			bool saveTotaleRighePerPaginazione = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					// Only the first row is probed for totaleRigheQuery. When the result lacks
					// that column, the lookup throws, the empty catch swallows it and the total
					// stays 0, as it also does when there are no rows.
					if (saveTotaleRighePerPaginazione)
					{
						saveTotaleRighePerPaginazione = false;
						try { c.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch { }
					}
					c.Add(GetByReaderRow(rd));
				}

			}
			catch (SqlException ex)
			{
				// Failures are rethrown as a plain Exception with the same message, and the
				// original is kept as InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();					
				cn.Dispose();
			
			}
			return c;
		}

		/// <summary>
		/// Filters on both key columns and returns the first match, or null when nothing matches.
		/// </summary>
		public static AS_VisibilitaVerificatore GetByPk(object par_CodiceTipoDocumento, object par_Anno)
		{
			AS_VisibilitaVerificatore_Query Filtro = new AS_VisibilitaVerificatore_Query();
			Filtro.AddWhereUguale("CodiceTipoDocumento", par_CodiceTipoDocumento);
			Filtro.AddWhereUguale("Anno", par_Anno);
			AS_VisibilitaVerificatore_Collection coll =Filtro.GetCollection();
			if (coll.Count>0)
			{
				return coll[0];
			}

return null;
}

		#endregion

		#region Metodi di Instanza
		
		// Ausiliario per i Metodi di instanza
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter  param;
			// Each parameter is typed Int explicitly, so a DBNull value is still sent with an Int
			// SQL type.
			if (!_CodiceTipoDocumento.HasValue)
			{
				param = new SqlParameter("@CodiceTipoDocumento", System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@CodiceTipoDocumento", _CodiceTipoDocumento);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (!_Anno.HasValue)
			{
				param = new SqlParameter("@Anno", System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@Anno", _Anno);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
		}

		// Metodi per la Insert
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO AS_VisibilitaVerificatore(CodiceTipoDocumento, Anno) VALUES (@CodiceTipoDocumento, @Anno)";
			return cmd;
		}

		public int Insert()
		{
			SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		// Metodi per la Update
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The WHERE clause reuses the parameters from the SET, so it targets only the row
			// whose key already equals the object's current values.
			cmd.CommandText = "UPDATE AS_VisibilitaVerificatore SET CodiceTipoDocumento = @CodiceTipoDocumento, Anno = @Anno"+ " WHERE CodiceTipoDocumento = @CodiceTipoDocumento AND Anno = @Anno";
			return cmd;
		}

		public int Update()
		{
			SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		// Metodi per la Delete


		public SqlCommand GetDeleteCommand()
		{
			
			
			// Builds the same two typed parameters as AddParameters, without calling Verifica,
			// then deletes the row that matches both key values.
			SqlCommand cmd = new SqlCommand();
	SqlParameter  param;
			if (!_CodiceTipoDocumento.HasValue)
			{
				param = new SqlParameter("@CodiceTipoDocumento", System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@CodiceTipoDocumento", _CodiceTipoDocumento);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (!_Anno.HasValue)
			{
				param = new SqlParameter("@Anno", System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@Anno", _Anno);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE AS_VisibilitaVerificatore WHERE CodiceTipoDocumento = @CodiceTipoDocumento AND Anno = @Anno";
			return cmd;
		}
		
		public int Delete()
		{
			SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		// Metodi per il Salvataggio intelligente (Insert o Update a seconda di IsNew)
		public void Save()
		{
			// IsNew is not changed here, so after an insert the object stays on the insert path
			// until the caller sets IsNew to false.
			if(IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}

		/// <summary>
		/// Makes the same choice as Save but returns the command without a connection and leaves
		/// execution to the caller.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}

		private void Verifica()
		{
			}

		public static int GetLength(string campo)
		{
			return -1;
		}
		#endregion
		/// <summary>
		/// Descrizione is filled only by GetAllDatatableWithDesc. AddParameters never sends it, so
		/// Insert, Update and Save ignore it.
		/// </summary>
		private string _Descrizione ;


		public string Descrizione
		{
			set
			{
				_Descrizione = value ;
			}
			get
			{
				return _Descrizione ;		
			}
		}
		
		
		public static AS_VisibilitaVerificatore_Collection GetAllDatatableWithDesc()
		{
			// The inner join keeps only rows whose CodiceTipoDocumento matches a Codice in
			// AS_TipiDocumento_Testata. A stored Anno of 9999 comes back as NULL, so those objects
			// have a null Anno and an NN_Anno of 0.
			SqlCommand cmd = new SqlCommand(@" 
 SELECT AS_VisibilitaVerificatore.CodiceTipoDocumento as CodiceTipoDocumento , CASE 
  WHEN AS_VisibilitaVerificatore.Anno=9999 
   THEN null 
   ELSE AS_VisibilitaVerificatore.Anno 
  END as Anno,

 AS_TipiDocumento_Testata.Descrizione as Descrizione
FROM AS_VisibilitaVerificatore
INNER JOIN 
 AS_TipiDocumento_Testata 
 ON AS_VisibilitaVerificatore.CodiceTipoDocumento = AS_TipiDocumento_Testata.Codice");
			AS_VisibilitaVerificatore_Collection c = new AS_VisibilitaVerificatore_Collection();

			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();

bool saveTotaleRighePerPaginazione = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
										if (saveTotaleRighePerPaginazione)
					{
						saveTotaleRighePerPaginazione = false;
						try { c.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch { }
					}
					AS_VisibilitaVerificatore o = GetByReaderRow(rd);
					// Descrizione is read after GetByReaderRow, which needs the
					// CodiceTipoDocumento and Anno aliases in the select list. A NULL description
					// leaves the property null.
					if (rd["Descrizione"] != System.DBNull.Value)
					{
						o.Descrizione = Convert.ToString(rd["Descrizione"]);
					}
					
					c.Add(o);
				}

			}
			catch (SqlException ex)
			{
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();					
				cn.Dispose();
			
			}
			return c;
		}
		

	}
#endregion

	#region Collection

	/// <summary>
	/// Holds query results. The reader loops set TotaleRighePerPaginazione from the first row's
	/// totaleRigheQuery column, and it stays 0 otherwise.
	/// </summary>
	[Serializable]
	public class AS_VisibilitaVerificatore_Collection : System.Collections.Generic.List<AS_VisibilitaVerificatore>
	{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
	#endregion

	#region Query

	public class AS_VisibilitaVerificatore_Query: EntityQuery
	{	
		public AS_VisibilitaVerificatore_Query()
	 	{
			// Both select strings wrap the table in a subquery that is aliased with the table's
			// own name, so clauses added around it can still qualify columns with that name.
			select = "SELECT * FROM (SELECT * FROM AS_VisibilitaVerificatore) AS AS_VisibilitaVerificatore";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_VisibilitaVerificatore) AS AS_VisibilitaVerificatore";
			
			
			// Registers the SqlDbType of each column for the EntityQuery base class.
			EntityQuery_ColumnSqlDbType row = new EntityQuery_ColumnSqlDbType();
			row.Add("CodiceTipoDocumento", SqlDbType.Int);
			row.Add("Anno", SqlDbType.Int);
		
			ColumnCollectionSqldbtype = row;
		}

		/// <summary>
		/// Runs the command from GetSqlCommand through GetByDataReader, so rows and the pagination
		/// total come back as they do for the static reads.
		/// </summary>
		public AS_VisibilitaVerificatore_Collection GetCollection()
		{
			return AS_VisibilitaVerificatore.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Same path for the paged command. If its result has a totaleRigheQuery column, that
		/// column fills TotaleRighePerPaginazione.
		/// </summary>
		public AS_VisibilitaVerificatore_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return AS_VisibilitaVerificatore.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
}


	#endregion

}
