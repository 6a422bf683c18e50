/*
 * Maps rows of AS_ImprontaInf_DitteDelegati to objects and back. Each row is a pair of IdDelegato
 * and CodiceAnagrafeDittaImprInf, and GetByPk and GetDeleteCommand use both together as the key.
 * Reads go through GetByDataReader, which opens its own connection and converts each row with
 * GetByReaderRow; the static getters pass it either fixed SQL or a command built by
 * AS_ImprontaInf_DitteDelegati_Query with equality filters. Writes first run Verifica, then build
 * typed parameters in AddParameters and execute through TnetSql, with IsNew choosing between
 * INSERT and UPDATE.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;


namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_DitteDelegati
	/// </summary>

	public class AS_ImprontaInf_DitteDelegati_Validation
	{
		public AS_ImprontaInf_DitteDelegati_Validation()
		{}
		#region "IdDelegato"
		#endregion
		#region "CodiceAnagrafeDittaImprInf"
		#endregion
	}

	public class AS_ImprontaInf_DitteDelegati: EntityGeneric
	{
		/// <summary>
		/// Column-name constants. They also form the ColonneOrdinabili whitelist.
		/// </summary>
		public struct Columns
		{
			public const string IdDelegato = "IdDelegato";
			public const string CodiceAnagrafeDittaImprInf = "CodiceAnagrafeDittaImprInf";
		}
		#region "Variabili di classe"

		private Nullable<int> _IdDelegato;
		private string _CodiceAnagrafeDittaImprInf;

		/// <summary>
		/// True for objects made by the constructor and false for objects read by GetByReaderRow.
		/// Save and GetSaveCommand use it to choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// The list of names that VerificaOrdinamento compares each ORDER BY column against,
		/// ignoring case.
		/// </summary>
		private static readonly string[] ColonneOrdinabili = { Columns.IdDelegato, Columns.CodiceAnagrafeDittaImprInf };
		#endregion "Variabili di classe"

		#region "Proprietà"

		public Nullable<int> IdDelegato
		{
			get { return _IdDelegato; }
			set
			{
				_IdDelegato = value;
			}
		}

		public string CodiceAnagrafeDittaImprInf
		{
			get { return _CodiceAnagrafeDittaImprInf; }
			set
			{
				_CodiceAnagrafeDittaImprInf = value;
			}
		}


		/// <summary>
		/// Boxing an IdDelegato with no value gives null, and Convert.ToInt32 turns null into 0. So
		/// 0 is returned both for a real id of 0 and for no id, and any conversion error also gives
		/// 0.
		/// </summary>
		public int NN_IdDelegato
		{
			get
			{
				try
				{
                    return Convert.ToInt32(_IdDelegato);
				}
				catch
				{
					return 0;
				}
			}
		}

		public bool IsNew
		{
			get { return this._IsNew; }
			set { this._IsNew = value; }
		}
		#endregion "Proprietà"

		#region "Costruttori"
		public AS_ImprontaInf_DitteDelegati():base()
		{
			
			this._IsNew = true;
		}
		#endregion "Costruttori"

		#region "Private Methods"
		/// <summary>
		/// Builds one object from the reader's current row. A DBNull column leaves that property
		/// null. IsNew is cleared so that a later Save runs an UPDATE.
		/// </summary>
		private static AS_ImprontaInf_DitteDelegati GetByReaderRow(SqlDataReader rd)
		{
			AS_ImprontaInf_DitteDelegati rec = new AS_ImprontaInf_DitteDelegati();
			if (rd["IdDelegato"] != System.DBNull.Value)
			{
				rec.IdDelegato = Convert.ToInt32(rd["IdDelegato"]);
			}
			if (rd["CodiceAnagrafeDittaImprInf"] != System.DBNull.Value)
			{
				rec.CodiceAnagrafeDittaImprInf = Convert.ToString(rd["CodiceAnagrafeDittaImprInf"]);
			}
			rec.IsNew = false;
			return rec;
		}

		/// <summary>
		/// Validates an ORDER BY list before it is concatenated into SQL. Each comma-separated part
		/// must be one column name, optionally followed by ASC or DESC, and the name with square
		/// brackets trimmed must be in ColonneOrdinabili. For example, "[IdDelegato] desc,
		/// CodiceAnagrafeDittaImprInf" is returned unchanged, while "IdDelegato," throws because
		/// the empty part after the comma has no tokens.
		/// </summary>
		private static string VerificaOrdinamento(string colsOrder)
		{
			// Null or empty input is returned without any check.
			if (String.IsNullOrEmpty(colsOrder))
				return colsOrder;
			foreach (string parte in colsOrder.Split(','))
			{
				string[] token = parte.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				bool valido = token.Length == 1 || (token.Length == 2 && (token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) || token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)));
				if (valido)
				{
					string nome = token[0].Trim('[', ']');
					valido = Array.Exists(ColonneOrdinabili, c => c.Equals(nome, StringComparison.OrdinalIgnoreCase));
				}
				// The message quotes the whole input string, not just the part that failed.
				if (!valido)
					throw new ArgumentException("Ordinamento non valido: " + colsOrder);
			}
			return colsOrder;
		}
		#endregion "Private Methods"

		#region "Static Methods"
		/// <summary>
		/// Retrieves all records from AS_ImprontaInf_DitteDelegati table and places them in a GenericCollection.
		/// </summary>
		/// <returns><see cref="AS_ImprontaInf_DitteDelegati_Collection">GenericCollection</see> of <see cref="AS_ImprontaInf_DitteDelegati">AS_ImprontaInf_DitteDelegati</see> objects ordered in original DB order.</returns>
		public static AS_ImprontaInf_DitteDelegati_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand( "SELECT * FROM AS_ImprontaInf_DitteDelegati "));
		}

		public static AS_ImprontaInf_DitteDelegati_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is validated before concatenation, so an invalid list throws
			// ArgumentException before any connection is opened.
			return GetByDataReader(new SqlCommand( "SELECT * FROM AS_ImprontaInf_DitteDelegati ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			// Returns an untyped DataTable from TnetSql, so neither IsNew nor the totaleRigheQuery
			// handling applies to this result.
			return TnetSql.ExecuteReader("SELECT * FROM AS_ImprontaInf_DitteDelegati");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_ImprontaInf_DitteDelegati ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		/// <summary>
		/// Retrieves all records from AS_ImprontaInf_DitteDelegati table based on the passed-in where clause and places them in a GenericCollection.
		/// </summary>
		/// <param name="cmd">SqlCommand with where clause.</param>
		/// <returns><see cref="AS_ImprontaInf_DitteDelegati_Collection">GenericCollection</see> of <see cref="AS_ImprontaInf_DitteDelegati">AS_ImprontaInf_DitteDelegati</see> objects ordered in original DB order.</returns>
		public static AS_ImprontaInf_DitteDelegati_Collection GetByDataReader(SqlCommand cmd)
		{
			// Rows are added in the order the reader returns them. If the query returns no rows,
			// the result is an empty collection with TotaleRighePerPaginazione at 0.
			AS_ImprontaInf_DitteDelegati_Collection coll = new AS_ImprontaInf_DitteDelegati_Collection();

			// Any connection already set on cmd is replaced by a new one built from
			// TnetSql.ConnectionString.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			// Only the first row is checked for a totaleRigheQuery column. If that column is
			// missing or is not an int, the cast throws, the empty catch swallows the error and
			// the total stays 0.
			bool impostaTotRowsQuery = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Primo giro
					if (impostaTotRowsQuery)
					{
						impostaTotRowsQuery = false;
						try { coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch { }
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException exc)
			{
				// Both catch blocks rethrow as a plain Exception with the same message and keep
				// the original as InnerException. A caller that catches SqlException directly
				// therefore will not catch it.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// The reader is closed before the connection. The connection is then closed and
				// disposed whether or not reading succeeded.
				if (rd != null && !rd.IsClosed)
                    rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return coll;
		}
		/// <summary>
		/// Retrieves the record of AS_ImprontaInf_DitteDelegati table with the passed-in primary key values.
		/// </summary>
		/// <returns>The <see cref="AS_ImprontaInf_DitteDelegati">AS_ImprontaInf_DitteDelegati</see> object found, or null.</returns>
		public static AS_ImprontaInf_DitteDelegati GetByPk(object par_IdDelegato, object par_CodiceAnagrafeDittaImprInf)
		{
			// Both key values are filtered. If several rows match, only the first one read is
			// returned; if none match, the result is null.
			AS_ImprontaInf_DitteDelegati_Query q = new AS_ImprontaInf_DitteDelegati_Query();
			q.AddWhereUguale("IdDelegato",par_IdDelegato);
			q.AddWhereUguale("CodiceAnagrafeDittaImprInf",par_CodiceAnagrafeDittaImprInf);
			AS_ImprontaInf_DitteDelegati_Collection coll = q.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			return null;
		}
		#endregion "Static Methods"

		#region "Insert Update Delete e Save"

		/// <summary>
		/// Shared by the insert and update commands. A missing IdDelegato or a null code is sent as
		/// DBNull.Value, and each parameter gets its SqlDbType set explicitly.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;

            if (!_IdDelegato.HasValue)
                param = new SqlParameter("@IdDelegato", DBNull.Value);
            else
                param = new SqlParameter("@IdDelegato", _IdDelegato);
            param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (_CodiceAnagrafeDittaImprInf == null)
                param = new SqlParameter("@CodiceAnagrafeDittaImprInf", DBNull.Value);
			else
                param = new SqlParameter("@CodiceAnagrafeDittaImprInf", _CodiceAnagrafeDittaImprInf);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}
		/// <summary>
		/// Verifica runs before the command is built, so an over-long code throws before any SQL is
		/// prepared.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

            cmd.CommandText = "INSERT INTO AS_ImprontaInf_DitteDelegati(IdDelegato, CodiceAnagrafeDittaImprInf) VALUES (@IdDelegato, @CodiceAnagrafeDittaImprInf)";
			return cmd;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE AS_ImprontaInf_DitteDelegati SET CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf" + " WHERE IdDelegato = @IdDelegato AND CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf";
			return cmd;
		}	
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Builds its own parameters instead of using AddParameters and skips Verifica. If either
		/// key value is null, the comparison with NULL matches no row, so nothing is deleted.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
            if (!_IdDelegato.HasValue)
                param = new SqlParameter("@IdDelegato", DBNull.Value);
            else
                param = new SqlParameter("@IdDelegato", _IdDelegato);
            param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_CodiceAnagrafeDittaImprInf == null)
                param = new SqlParameter("@CodiceAnagrafeDittaImprInf", DBNull.Value);
			else
                param = new SqlParameter("@CodiceAnagrafeDittaImprInf", _CodiceAnagrafeDittaImprInf);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE AS_ImprontaInf_DitteDelegati WHERE IdDelegato = @IdDelegato AND CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Insert and Update do not change IsNew, so calling Save twice on a new object runs INSERT
		/// twice.
		/// </summary>
		public void Save()
		{
			if(this.IsNew)
				this.Insert();
			else
				this.Update();
		}
		/// <summary>
		/// Returns the same command that Save would run, without executing it and without setting a
		/// connection.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(this.IsNew)
				return this.GetInsertCommand();
			else
				return this.GetUpdateCommand();
		}
		/// <summary>
		/// Only the length of the code is checked: more than 20 characters throws, and null or
		/// empty passes. IdDelegato is not checked.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(_CodiceAnagrafeDittaImprInf) && _CodiceAnagrafeDittaImprInf.Length>20)
				throw new Exception("Campo CodiceAnagrafeDittaImprInf: la lunghezza eccede i 20 caratteri consentiti");
		}
		#endregion

		#region "Static GetLength"

		/// <summary>
		/// Looks up a column name by exact, case-sensitive match. "CodiceAnagrafeDittaImprInf"
		/// gives 20; any other name, including "IdDelegato", gives -1.
		/// </summary>
		public static Int32 GetLength(string campo)
		{
			switch (campo)
			{
				case "CodiceAnagrafeDittaImprInf":
					return 20;
				default:
					return -1;
			}
		}

		#endregion

		#region "Addizionali"

		/// <summary>
		/// Returns every link for one delegate, or null instead of an empty collection when there
		/// are none, so callers must check for null.
		/// </summary>
		public static AS_ImprontaInf_DitteDelegati_Collection GetByIdDelegato(object par_IdDelegato)
		{
			AS_ImprontaInf_DitteDelegati_Query q = new AS_ImprontaInf_DitteDelegati_Query();
			q.AddWhereUguale("IdDelegato",par_IdDelegato);
			var coll = q.GetCollection();
			if (coll.Count > 0)
				return coll;
			return null;
		}

        /// <summary>
        /// Filters CodiceAnagrafeDittaImprInf on the value passed in. Like GetByIdDelegato, it
        /// returns null rather than an empty collection when nothing matches.
        /// </summary>
        public static AS_ImprontaInf_DitteDelegati_Collection GetByCodiceDittaAS(object par_CodiceDittaAS)
        {
            AS_ImprontaInf_DitteDelegati_Query q = new AS_ImprontaInf_DitteDelegati_Query();
            q.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceDittaAS);
            var coll = q.GetCollection();
            if (coll.Count > 0)
                return coll;
            return null;
        }

		#endregion
	}
}
