/*
 * Maps rows of the DirittiDitta table to objects and back; a row's key is Ditta, Tipo and Codice,
 * and its Lettura and Scrittura fields start as "N". Reads go either through DirittiDitta_Query or
 * through GetByDataReader. GetByDataReader opens its own connection and turns each row into an
 * object with GetByReaderRow, which marks it as not new. Writes are built as SqlCommand objects by
 * the Get...Command methods, which share AddParameters; the insert and update builders first run
 * the length checks in Verifica. Insert, Update, Delete and Save hand those commands to TnetSql,
 * while the Get...Command methods only return them so a caller can queue them.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Utility;


namespace DB
{
	//*******************************
	// Classe DirittiDitta
	//*******************************
	public class DirittiDitta : EntityGeneric 
	{
		#region business methods


        /// <summary>
        /// Filters on Tipo and Codice together. When no row matches it returns null rather than an
        /// empty collection, so callers must test for null before iterating.
        /// </summary>
        public static DirittiDitta_Collection GetByTipoCodice(object par_Tipo,object par_Codice)
        {
            DirittiDitta_Query myQuery = new DirittiDitta_Query();
            myQuery.AddWhereUguale(DirittiDitta.Columns.Tipo,par_Tipo);
            myQuery.AddWhereUguale(DirittiDitta.Columns.Codice,par_Codice);
            DirittiDitta_Collection coll = myQuery.GetCollection();
            if(coll.Count>0) return coll;
            else return null;
        }

        /// <summary>
        /// Same pattern as GetByTipoCodice, filtering on Tipo and Ditta instead; null again stands
        /// for no rows.
        /// </summary>
        public static DirittiDitta_Collection GetByTipoDitta(object par_Tipo,object par_Ditta)
        {
            DirittiDitta_Query myQuery = new DirittiDitta_Query();
            myQuery.AddWhereUguale(DirittiDitta.Columns.Tipo,par_Tipo);
            myQuery.AddWhereUguale(DirittiDitta.Columns.Ditta,par_Ditta);
            DirittiDitta_Collection coll = myQuery.GetCollection();
            if(coll.Count>0) return coll;
            else return null;
        }



		#endregion		


        /// <summary>
        /// Builds, without running, a command that removes every row for one Ditta value, whatever
        /// its Tipo and Codice; Ditte.DeleteCascading queues it with other deletes. A null name is
        /// sent as DBNull.
        /// </summary>
        public static SqlCommand GetDeleteCommand(string nomeDitta)
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter myPar;
            if (nomeDitta == null) myPar = new SqlParameter("@Ditta", DBNull.Value);
            else myPar = new SqlParameter("@Ditta", nomeDitta);
            myPar.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myPar);
            cmd.CommandText = "DELETE DirittiDitta WHERE " + Columns.Ditta + " = @Ditta";
            return cmd;
        }

		#region Proprieta'

		public string Ditta
		{
			get
			{
				return _Ditta;
			}
			set
			{
				_Ditta = value;
			}
		}

		public string Tipo
		{
			get
			{
				return _Tipo;
			}
			set
			{
				_Tipo = value;
			}
		}

		public Nullable<int> Codice
		{
			get
			{
				return _Codice;
			}
			set
			{
				_Codice = value;
			}
		}



		public string Lettura
		{
			get
			{
				return _Lettura;
			}
			set
			{
				_Lettura = value;
			}
		}

		public string Scrittura
		{
			get
			{
				return _Scrittura;
			}
			set
			{
				_Scrittura = value;
			}
		}


		/// <summary>
		/// Restituisce il valore dell'ID senza fare il controllo se sia Null. Se sara' Null tornera' 0
		/// </summary>
		public int NN_Codice
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Codice);
				}
				catch { return 0; }
			}
		}


		private string _Ditta;

		private string _Tipo;

		private Nullable<int> _Codice;

		private string _Lettura;

		private string _Scrittura;

		private bool _IsNew;


		#endregion

		public bool IsNew
		{
			get
			{
				return _IsNew;
			}
			set
			{
				_IsNew = value;
			}
		}

		#region COSTRUTTORI

		/// <summary>
		/// A new object starts with IsNew set, so Save inserts it. GetByReaderRow overwrites the
		/// "N" defaults only for columns that are not NULL, so a NULL Lettura in the table reads
		/// back as "N".
		/// </summary>
		public DirittiDitta()
		{
			_IsNew = true;

			_Lettura = "N";

			_Scrittura = "N";

		}
        #endregion


        #region METODI STATICI PRIVATI

        private static DirittiDitta GetByReaderRow(SqlDataReader rd)
		{
			DirittiDitta rec = new DirittiDitta();

			if (rd[Columns.Ditta] != DBNull.Value) rec.Ditta = Convert.ToString(rd[Columns.Ditta]);

			if (rd[Columns.Tipo] != DBNull.Value) rec.Tipo = Convert.ToString(rd[Columns.Tipo]);

            if (rd[Columns.Codice] != DBNull.Value) rec.Codice = Convert.ToInt32(rd[Columns.Codice]);

			if (rd[Columns.Lettura] != DBNull.Value) rec.Lettura = Convert.ToString(rd[Columns.Lettura]);

			if (rd[Columns.Scrittura] != DBNull.Value) rec.Scrittura = Convert.ToString(rd[Columns.Scrittura]);

			// Clearing IsNew here is what makes Save on a loaded record run an UPDATE instead of
			// an INSERT.
			rec.IsNew = false;
			return rec;
		}

		public static DirittiDitta_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM DirittiDitta "));
		}

		public static DirittiDitta_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The sort text never reaches SQL as given: ClausolaOrdinamento rebuilds it from the
			// known column names or throws.
			return GetByDataReader(new SqlCommand("SELECT * FROM DirittiDitta ORDER BY " + ClausolaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM DirittiDitta");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM DirittiDitta ORDER BY " + ClausolaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Accepts a comma-separated list where each part is a column name, optionally in square
		/// brackets, plus an optional ASC or DESC, all case-insensitive. For example " codice
		/// desc,[tipo]" becomes "[Codice] DESC, [Tipo]". An unknown column, a third word, another
		/// direction word or an empty part throws ArgumentException; a null or empty argument and a
		/// trailing comma each produce an empty part, so they throw too.
		/// </summary>
		private static string ClausolaOrdinamento(string ColsOrder)
		{
			string[] colonne = { Columns.Ditta, Columns.Tipo, Columns.Codice, Columns.Lettura, Columns.Scrittura };
			string risultato = "";
			foreach (string parte in (ColsOrder ?? "").Split(','))
			{
				string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				string colonna = tokens.Length > 0 ? Array.Find(colonne, c => string.Equals(c, tokens[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase)) : null;
				string verso = tokens.Length > 1 ? tokens[1].ToUpperInvariant() : "";
				if (colonna == null || tokens.Length > 2 || (verso != "" && verso != "ASC" && verso != "DESC"))
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				risultato += (risultato == "" ? "" : ", ") + "[" + colonna + "]" + (verso == "" ? "" : " " + verso);
			}
			return risultato;
		}


		public static DirittiDitta_Collection GetByDataReader(SqlCommand cmd)
		{
			DirittiDitta_Collection coll = new DirittiDitta_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();

			bool first=true;

			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{

					// Only the first row is probed for a totaleRigheQuery column. When the query
					// lacks it, or it is not an int, the error is swallowed and
					// TotaleRighePerPaginazione keeps the collection's initial value.
					if (first)
					{
						first = false;
						try
						{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch { };
					}


					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both catch blocks rewrap the error in a plain Exception with the same message
				// and the original as InnerException; the finally block still closes the reader
				// and the connection.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
                if ( rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return coll;
		}


		/// <summary>
		/// Looks up one row by the full three-part key and returns coll[0], or null when nothing
		/// matches.
		/// </summary>
		public static DirittiDitta GetByPk(object par_Ditta,object par_Tipo,object par_Codice)
		{
			DirittiDitta_Query myQuery = new DirittiDitta_Query();
			myQuery.AddWhereUguale(Columns.Ditta,par_Ditta);
			myQuery.AddWhereUguale(Columns.Tipo,par_Tipo);
			myQuery.AddWhereUguale(Columns.Codice,par_Codice);
			DirittiDitta_Collection coll = myQuery.GetCollection();
			if(coll.Count>0) return coll[0];
			else return null;
		}

		/// <summary>
		/// Adds all five fields, null ones as DBNull, with Codice typed Int and the rest VarChar.
		/// The insert uses all five; the update puts only Lettura and Scrittura in its SET list and
		/// the three key fields in WHERE.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter myPar;
			if (_Ditta == null) myPar = new SqlParameter("@Ditta", DBNull.Value);
			else myPar = new SqlParameter("@Ditta", _Ditta);
			myPar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myPar);

			if (_Tipo == null) myPar = new SqlParameter("@Tipo", DBNull.Value);
			else myPar = new SqlParameter("@Tipo", _Tipo);
			myPar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myPar);

            if (_Codice == null) myPar = new SqlParameter("@Codice", DBNull.Value);
            else myPar = new SqlParameter("@Codice", _Codice);
            myPar.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myPar);

            if (_Lettura == null) myPar = new SqlParameter("@Lettura", DBNull.Value);
            else myPar = new SqlParameter("@Lettura", _Lettura);
            myPar.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myPar);

            if (_Scrittura == null) myPar = new SqlParameter("@Scrittura", DBNull.Value);
            else myPar = new SqlParameter("@Scrittura", _Scrittura);
            myPar.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myPar);

		}

		#endregion

		#region INSERT

		public SqlCommand GetInsertCommand()
		{
			// Verifica throws before any command is built, so a field that is too long never
			// yields an insert command.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
            cmd.CommandText = "INSERT INTO DirittiDitta(" +
                                Columns.Ditta + ", " +
                                Columns.Tipo + ", " +
                                Columns.Codice + ", " +
                                Columns.Lettura + ", " +
                                Columns.Scrittura + ") VALUES ( " +
                                "@Ditta, " +
                                "@Tipo, " +
                                "@Codice, " +
                                "@Lettura, " +
                                "@Scrittura)";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		#endregion		

		#region UPDATE

		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
            // The three key fields only select the row. If Ditta, Tipo or Codice is changed on a
            // loaded object, the update targets whichever row has the new key, not the one that
            // was read.
            cmd.CommandText = "UPDATE DirittiDitta SET " + Columns.Lettura + " = @Lettura," + Columns.Scrittura + " = @Scrittura" +
                " WHERE " + Columns.Ditta + " = @Ditta AND " + Columns.Tipo + " = @Tipo AND " + Columns.Codice + " = @Codice";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}


		#endregion		

		#region DELETE

		/// <summary>
		/// Unlike the static overload, this deletes a single row matched on all three key fields
		/// and adds only those three parameters.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter myPar;
			if (_Ditta == null) myPar = new SqlParameter("@Ditta", DBNull.Value);
			else myPar = new SqlParameter("@Ditta", _Ditta);
			myPar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myPar);

			if (_Tipo == null) myPar = new SqlParameter("@Tipo", DBNull.Value);
			else myPar = new SqlParameter("@Tipo", _Tipo);
			myPar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myPar);

            if (_Codice == null) myPar = new SqlParameter("@Codice", DBNull.Value);
            else myPar = new SqlParameter("@Codice", _Codice);
            myPar.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myPar);
            cmd.CommandText = "DELETE DirittiDitta WHERE " + Columns.Ditta + " = @Ditta AND " + Columns.Tipo + 
                " = @Tipo AND " + Columns.Codice + " = @Codice";
			return cmd;
		}
		public int Delete()
		{			
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		#endregion		

		#region METODI 

		/// <summary>
		/// IsNew picks the statement: true after the constructor, false after GetByReaderRow, or
		/// whatever a caller has set.
		/// </summary>
		public void Save()
		{
			if (IsNew) Insert(); 
			else Update();
		}
		/// <summary>
		/// Returns the command Save would run, without running it, so it can be queued with others.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();

		}
		/// <summary>
		/// Limits are Ditta up to 15 characters and Tipo, Lettura and Scrittura up to 1; null or
		/// empty values pass, and Codice is not checked. Each breach throws a plain Exception
		/// naming the field.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Ditta) && _Ditta.Length > 15) throw new Exception("Campo Ditta: la lunghezza eccede i 15 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1) throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Lettura) && _Lettura.Length > 1) throw new Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Scrittura) && _Scrittura.Length > 1) throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");

		}
		#endregion		


		#region DEFINIZIONE COLONNE
		/// <summary>
		/// Column names used in every query and command text; they are also the only names
		/// ClausolaOrdinamento accepts.
		/// </summary>
		public struct Columns
		{
			public const string Ditta = "Ditta";
			public const string Tipo = "Tipo";
			public const string Codice = "Codice";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
		}
		#endregion

	}

}
