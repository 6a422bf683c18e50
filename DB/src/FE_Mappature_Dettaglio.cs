/*
 * Maps rows of FE_Mappature_Dettaglio to objects and back. Reads go through GetByDataReader, or
 * GetByDataReaderPers for the joined category query; each opens its own connection, builds one
 * object per row and closes the connection. Writes build parameterized INSERT, UPDATE and DELETE
 * commands from the four nullable fields, keyed on FE_Mappatura_Testata_ID, CodiceCategoria and
 * NumCampoCategoria. IsNew is true after construction and false after loading from a reader, and
 * it picks insert or update in Save and GetSaveCommand. Salva replaces the header and all details
 * of a category and version inside one transaction.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace DB
{
	public class FE_Mappature_Dettaglio : EntityGeneric
	{
		/// <summary>
		/// Each column is held as a nullable int, and a null is sent to the database as DBNull by
		/// AddParameters and GetDeleteCommand.
		/// </summary>
		private Nullable<Int32> _FE_Mappatura_Testata_ID;
		private Nullable<Int32> _CodiceCategoria;
		private Nullable<Int32> _FE_Codice_Campo;
		private Nullable<Int32> _NumCampoCategoria;
		private bool _IsNew;
		public Nullable<Int32> FE_Mappatura_Testata_ID
		{
			get
			{
				return this._FE_Mappatura_Testata_ID;
			}
			set
			{

				this._FE_Mappatura_Testata_ID = value;
			}
		}

		public Nullable<Int32> CodiceCategoria
		{
			get
			{
				return this._CodiceCategoria;
			}
			set
			{

				this._CodiceCategoria = value;
			}
		}

		public Nullable<Int32> FE_Codice_Campo
		{
			get
			{
				return this._FE_Codice_Campo;
			}
			set
			{

				this._FE_Codice_Campo = value;
			}
		}

		public Nullable<Int32> NumCampoCategoria
		{
			get
			{
				return this._NumCampoCategoria;
			}
			set
			{

				this._NumCampoCategoria = value;
			}
		}

		/// <summary>
		/// The NN_ properties drop the nullability: a null field boxes to a null object, which
		/// Convert.ToInt32 turns into 0, so a missing value and a stored 0 read the same.
		/// </summary>
		public Int32 NN_FE_Mappatura_Testata_ID
		{
			get 
			{
				try
				{
					return Convert.ToInt32(_FE_Mappatura_Testata_ID);
				}
				catch
				{
					return new Int32();
				}
			}
		}

		public Int32 NN_CodiceCategoria
		{
			get 
			{
				try
				{
					return Convert.ToInt32(_CodiceCategoria);
				}
				catch
				{
					return new Int32();
				}
			}
		}

		public Int32 NN_FE_Codice_Campo
		{
			get 
			{
				try
				{
					return Convert.ToInt32(_FE_Codice_Campo);
				}
				catch
				{
					return new Int32();
				}
			}
		}

		public Int32 NN_NumCampoCategoria
		{
			get 
			{
				try
				{
					return Convert.ToInt32(_NumCampoCategoria);
				}
				catch
				{
					return new Int32();
				}
			}
		}

		/// <summary>
		/// Chooses between INSERT and UPDATE in Save and GetSaveCommand; the reader methods set it
		/// to false and nothing here sets it back to true.
		/// </summary>
		public bool IsNew
		{
			get { return this._IsNew; }
			set { this._IsNew = value; }
		}

		public FE_Mappature_Dettaglio()
		{
			_IsNew = true;
		}
		/// <summary>
		/// Builds one entity from the reader's current row. Each of the four columns must be
		/// present in the result set, and a DBNull leaves the matching property null. IsNew is
		/// cleared so a later Save on the loaded object updates instead of inserting.
		/// </summary>
		private static DB.FE_Mappature_Dettaglio GetByReaderRow(SqlDataReader rd)
		{
			DB.FE_Mappature_Dettaglio tmp = new DB.FE_Mappature_Dettaglio();
			if (rd["FE_Mappatura_Testata_ID"] != System.DBNull.Value)
			{
				tmp.FE_Mappatura_Testata_ID = Convert.ToInt32(rd["FE_Mappatura_Testata_ID"]);
			}
			if (rd["CodiceCategoria"] != System.DBNull.Value)
			{
				tmp.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			}
			if (rd["FE_Codice_Campo"] != System.DBNull.Value)
			{
				tmp.FE_Codice_Campo = Convert.ToInt32(rd["FE_Codice_Campo"]);
			}
			if (rd["NumCampoCategoria"] != System.DBNull.Value)
			{
				tmp.NumCampoCategoria = Convert.ToInt32(rd["NumCampoCategoria"]);
			}
			tmp.IsNew = false;
			return tmp;
		}
		public static DB.FE_Mappature_Dettaglio_Collection GetAllCollection()
		{
			// The command is created without a connection; GetByDataReader attaches one.
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Mappature_Dettaglio "));
		}

		public static DB.FE_Mappature_Dettaglio_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The caller's text is never concatenated as given: GetOrderByClause rebuilds it from
			// known column names.
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Mappature_Dettaglio ORDER BY " + GetOrderByClause(ColsOrder) + " "));
		}

		/// <summary>
		/// Turns a comma-separated ordering into a bracketed clause, checking each item against the
		/// Columns names. An item holds a column name, optionally bracketed and in any casing, plus
		/// at most one direction, ASC or DESC in any casing. For example "codicecategoria desc,
		/// [NumCampoCategoria]" becomes "[CodiceCategoria] DESC, [NumCampoCategoria]". An empty
		/// string, a trailing comma or a three-word item yields zero or too many tokens and throws
		/// ArgumentException.
		/// </summary>
		private static string GetOrderByClause(string ColsOrder)
		{
			if (ColsOrder == null) throw new ArgumentNullException("ColsOrder");
			string[] colonne = { Columns.FE_Mappatura_Testata_ID, Columns.CodiceCategoria, Columns.FE_Codice_Campo, Columns.NumCampoCategoria };
			string[] items = ColsOrder.Split(',');
			string[] parti = new string[items.Length];
			for (int i = 0; i < items.Length; i++)
			{
				string[] token = items[i].Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length == 0 || token.Length > 2) throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
				// Outer brackets are stripped so the name compares as plain text; the output takes
				// its casing from Columns, not from the input.
				string nome = token[0].TrimStart('[').TrimEnd(']');
				string colonna = Array.Find(colonne, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
				if (colonna == null) throw new ArgumentException("Colonna di ordinamento non valida: " + token[0], "ColsOrder");
				string parte = "[" + colonna + "]";
				if (token.Length == 2)
				{
					string direzione = token[1].ToUpperInvariant();
					if (direzione != "ASC" && direzione != "DESC") throw new ArgumentException("Direzione di ordinamento non valida: " + token[1], "ColsOrder");
					parte += " " + direzione;
				}
				parti[i] = parte;
			}
			return string.Join(", ", parti);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Mappature_Dettaglio");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Mappature_Dettaglio ORDER BY " + GetOrderByClause(ColsOrder) + " ");
		}
		/// <summary>
		/// Runs any SELECT over this table and returns one entity per row, or an empty collection
		/// when no rows come back. Any connection already on cmd is replaced by a new one from
		/// TnetSql.ConnectionString. Errors while executing or reading are rethrown as a plain
		/// Exception with the same message and the original as inner exception. The finally block
		/// closes the reader and the connection in both outcomes.
		/// </summary>
		public static DB.FE_Mappature_Dettaglio_Collection GetByDataReader(SqlCommand cmd)
		{
			FE_Mappature_Dettaglio_Collection collection = new FE_Mappature_Dettaglio_Collection();
			SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = con;
			con.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Only the first row is checked for a totaleRigheQuery column; when it is
					// absent or not an Int32, the exception is swallowed and
					// TotaleRighePerPaginazione stays 0.
					if (first)
					{
						first = false;
						try
						{
							collection.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"];
						}
						catch{}
					}
					collection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException err)
			{
				throw new Exception(err.Message, err);
			}
			catch (Exception err)
			{
				throw new Exception(err.Message, err);
			}
			finally
			{
				if (rd != null && !rd.IsClosed) rd.Close();
				con.Close();
				con.Dispose();
			}
			return collection;
		}

		/// <summary>
		/// Looks up a row by the three key columns, with FE_Codice_Campo not part of the match, and
		/// returns the first row found or null.
		/// </summary>
		public static FE_Mappature_Dettaglio GetByPk(object par_FE_Mappatura_Testata_ID, object par_CodiceCategoria, object par_NumCampoCategoria)
		{
			FE_Mappature_Dettaglio_Query Query = new FE_Mappature_Dettaglio_Query();
			Query.AddWhereUguale("FE_Mappatura_Testata_ID", par_FE_Mappatura_Testata_ID);
			Query.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
			Query.AddWhereUguale("NumCampoCategoria", par_NumCampoCategoria);
			FE_Mappature_Dettaglio_Collection coll = Query.GetCollection();
			if (coll.Count > 0) return coll[0];
			return null;
		}
		/// <summary>
		/// Adds all four columns as Int parameters under fixed names, with null becoming DBNull;
		/// both insert and update rely on these exact names in their SQL text.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter Par_FE_Mappatura_Testata_ID;
			if (_FE_Mappatura_Testata_ID == null)
			{
				Par_FE_Mappatura_Testata_ID = new SqlParameter("@FE_Mappatura_Testata_ID", System.DBNull.Value);
			}
			else
			{
				Par_FE_Mappatura_Testata_ID = new SqlParameter("@FE_Mappatura_Testata_ID", _FE_Mappatura_Testata_ID);
			}
			Par_FE_Mappatura_Testata_ID.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_FE_Mappatura_Testata_ID);

			SqlParameter Par_CodiceCategoria;
			if (_CodiceCategoria == null)
			{
				Par_CodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
			}
			else
			{
				Par_CodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			Par_CodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_CodiceCategoria);

			SqlParameter Par_FE_Codice_Campo;
			if (_FE_Codice_Campo == null)
			{
				Par_FE_Codice_Campo = new SqlParameter("@FE_Codice_Campo", System.DBNull.Value);
			}
			else
			{
				Par_FE_Codice_Campo = new SqlParameter("@FE_Codice_Campo", _FE_Codice_Campo);
			}
			Par_FE_Codice_Campo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_FE_Codice_Campo);

			SqlParameter Par_NumCampoCategoria;
			if (_NumCampoCategoria == null)
			{
				Par_NumCampoCategoria = new SqlParameter("@NumCampoCategoria", System.DBNull.Value);
			}
			else
			{
				Par_NumCampoCategoria = new SqlParameter("@NumCampoCategoria", _NumCampoCategoria);
			}
			Par_NumCampoCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_NumCampoCategoria);
		}

		public SqlCommand GetInsertCommand()
		{
			// Verifica has an empty body, so no field is checked before the command is built.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO FE_Mappature_Dettaglio(FE_Mappatura_Testata_ID, CodiceCategoria, FE_Codice_Campo, NumCampoCategoria) VALUES (@FE_Mappatura_Testata_ID, @CodiceCategoria, @FE_Codice_Campo, @NumCampoCategoria)";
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
			this.AddParameters(cmd);
			// Only FE_Codice_Campo is changed, and the three key fields pick the row. A null key
			// is sent as DBNull, and under standard NULL comparison = NULL is never true, so the
			// command then matches no row.
			cmd.CommandText = "UPDATE FE_Mappature_Dettaglio SET FE_Codice_Campo = @FE_Codice_Campo WHERE FE_Mappatura_Testata_ID = @FE_Mappatura_Testata_ID AND CodiceCategoria = @CodiceCategoria AND NumCampoCategoria = @NumCampoCategoria";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		/// <summary>
		/// Builds the same key match as the update with only the three key parameters, since
		/// FE_Codice_Campo is not needed. Unlike insert and update, it does not call Verifica.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter Par_FE_Mappatura_Testata_ID;
			if (_FE_Mappatura_Testata_ID == null)
			{
				Par_FE_Mappatura_Testata_ID = new SqlParameter("@FE_Mappatura_Testata_ID", System.DBNull.Value);
			}
			else
			{
				Par_FE_Mappatura_Testata_ID = new SqlParameter("@FE_Mappatura_Testata_ID", _FE_Mappatura_Testata_ID);
			}
			Par_FE_Mappatura_Testata_ID.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_FE_Mappatura_Testata_ID);

			SqlParameter Par_CodiceCategoria;
			if (_CodiceCategoria == null)
			{
				Par_CodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
			}
			else
			{
				Par_CodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			Par_CodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_CodiceCategoria);

			SqlParameter Par_NumCampoCategoria;
			if (_NumCampoCategoria == null)
			{
				Par_NumCampoCategoria = new SqlParameter("@NumCampoCategoria", System.DBNull.Value);
			}
			else
			{
				Par_NumCampoCategoria = new SqlParameter("@NumCampoCategoria", _NumCampoCategoria);
			}
			Par_NumCampoCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Par_NumCampoCategoria);

			cmd.CommandText = "DELETE FE_Mappature_Dettaglio WHERE FE_Mappatura_Testata_ID = @FE_Mappatura_Testata_ID AND CodiceCategoria = @CodiceCategoria AND NumCampoCategoria = @NumCampoCategoria";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Salva l'istanza, la scrittura su db verrà fatta con l'operazione più opportuna
		/// </summary>
		public void Save()
		{
			// Save leaves IsNew unchanged, so calling it twice on a new instance issues two INSERT
			// statements.
			if (this.IsNew)
				Insert();
			else
				Update();
		}
		/// <summary>
		/// Returns the command without running it, so it can be queued with others in a
		/// TnetSqlCommandCollection, as Salva does with insert commands.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

		private void Verifica()
		{
		}
		/// <summary>
		/// These names form the list that GetOrderByClause checks ordering input against.
		/// </summary>
		public struct Columns
		{
			public const string FE_Mappatura_Testata_ID = "FE_Mappatura_Testata_ID";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string FE_Codice_Campo = "FE_Codice_Campo";
			public const string NumCampoCategoria = "NumCampoCategoria";
		}
		/// <summary>
		/// Returns -1 for every field name, including unknown ones.
		/// </summary>
		public static int GetLength(string campo)
		{
			return -1;
		}
		/// <summary>
		///  Metodo creato a mano, importante x identificare i campi categoria rici dall'esitoo della query"
		/// </summary>
		public int numCampoCategoriaTmp { get; set; }
        /// <summary>
        /// Filled only by GetByReaderRowPers from the nomeCampoCategoria alias; AddParameters never
        /// writes it to the database.
        /// </summary>
        public string nomeCampoCategoriaTmp { get; set; }
        /// <summary>
        ///  Metodo creato a mano, importante x identificare i campi categoria rici dall'esitoo della query"
        /// </summary>
        /// <param name="par_Codicecategoria"></param>
        /// <returns></returns>
        public static FE_Mappature_Dettaglio_Collection GetCampiCategoriaFEDettagli(object par_Codicecategoria)
        {
            // The RIGHT OUTER JOIN keeps every StrutturaProspettive field of the category whose
            // CampoDiSistema is 'N', even when no detail row maps it; for those rows the detail
            // columns come back as DBNull and stay null on the entity. The numCampoCategoria alias
            // carries the field number in both cases, and Salva later copies it into
            // NumCampoCategoria. The result holds both numCampoCategoria and NumCampoCategoria;
            // SqlDataReader resolves names by exact case first, so each lookup reaches its own
            // column.
            SqlCommand cmd = new SqlCommand
                (" SELECT StrutturaProspettive.NumCampo AS numCampoCategoria, StrutturaProspettive.Descrizione AS nomeCampoCategoria, FE_Mappature_Dettaglio.*" +
                "   FROM   FE_Mappatura_Testata INNER JOIN" +
                "     FE_Mappature_Dettaglio ON FE_Mappatura_Testata.FE_Mappatura_Testata_Id = FE_Mappature_Dettaglio.FE_Mappatura_Testata_ID AND" +
                "     FE_Mappatura_Testata.CodiceCategoria = FE_Mappature_Dettaglio.CodiceCategoria RIGHT OUTER JOIN" +
                "    StrutturaProspettive ON FE_Mappature_Dettaglio.CodiceCategoria = StrutturaProspettive.CodScheda AND FE_Mappature_Dettaglio.NumCampoCategoria = StrutturaProspettive.NumCampo" +
                " " +
                "where(StrutturaProspettive.CampoDiSistema = 'N')" +
                "   and    StrutturaProspettive.CodScheda=@CodScheda");
            // A null category is sent as DBNull, so the CodScheda = @CodScheda filter matches no
            // row.
            cmd.Parameters.AddWithValue("@CodScheda", par_Codicecategoria ?? System.DBNull.Value);
            return GetByDataReaderPers(cmd);
        }

        /// <summary>
		/// Restituisce una collection di oggetti del tipo corrente in base all'sql command
		/// specificato, serve principalmente per estrarre collection con query personalizzate
		/// </summary>
		/// <param name="cmd"></param>
		/// <returns></returns>
		public static FE_Mappature_Dettaglio_Collection GetByDataReaderPers(SqlCommand cmd)
        {
            FE_Mappature_Dettaglio_Collection collection = new FE_Mappature_Dettaglio_Collection();
            SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = con;
            con.Open();
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (first)
                    {
                        first = false;
                        try
                        {
                            collection.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    collection.Add(GetByReaderRowPers(rd));
                }
            }
            catch (SqlException err)
            {
                throw new Exception(err.Message, err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                con.Close();
                con.Dispose();
            }
            return collection;
        }
        /// <summary>
        ///  Metodo creato a mano, importante x identificare i campi categoria rici dall'esitoo della query"
        /// </summary>
        /// <param name="rd"></param>
        /// <returns></returns>
        private static DB.FE_Mappature_Dettaglio GetByReaderRowPers(SqlDataReader rd)
        {
            // Reuses the plain row mapping, so these entities also have IsNew false, even for
            // fields with no detail row.
            DB.FE_Mappature_Dettaglio tmp = GetByReaderRow(rd);
            if (rd["numCampoCategoria"] != System.DBNull.Value)
            {
                tmp.numCampoCategoriaTmp = Convert.ToInt32(rd["numCampoCategoria"]);
            }
            if (rd["nomeCampoCategoria"] != System.DBNull.Value)
            {
                tmp.nomeCampoCategoriaTmp = Convert.ToString(rd["nomeCampoCategoria"]);
            }
            return tmp;
        }

        /// <summary>
        /// Metodo creato a mano
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_FE_Mappatura_Testata_ID"></param>
        public static FE_Mappature_Dettaglio_Collection GetByCategoria(object par_CodiceCategoria, object par_FE_Mappatura_Testata_ID)
        {
            FE_Mappature_Dettaglio_Query Query = new FE_Mappature_Dettaglio_Query();
            Query.AddWhereUguale("FE_Mappatura_Testata_ID", par_FE_Mappatura_Testata_ID);
            Query.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
            
            FE_Mappature_Dettaglio_Collection coll = Query.GetCollection();
            if (coll.Count > 0) return coll;
            return null;
        }

        /// <summary>
        /// Replaces the saved mapping for a category and version. If a header exists, deletes of
        /// its detail rows and then of the header are queued. If listaDettaglio is not null, a new
        /// header and one insert per detail are queued after them. All commands go to
        /// TnetSql.ExecuteTransaction together. A null list only removes the old mapping, and an
        /// empty list leaves a header with no details.
        /// </summary>
        public static void Salva(DB.FE_Mappature_Dettaglio_Collection listaDettaglio, int codiceCategoria, string Versione)
        {
            TnetSqlCommandCollection cmdCol = new TnetSqlCommandCollection();
            DB.FE_Mappatura_Testata ent = DB.FE_Mappatura_Testata.GetByCategoriaVersione(codiceCategoria, Versione);
            if (ent != null)
            {
                // cancello il dettaglio associato
                DB.FE_Mappature_Dettaglio_Collection listaDettaglioDelete = DB.FE_Mappature_Dettaglio.GetByCategoria(codiceCategoria, ent.FE_Mappatura_Testata_Id);
                if (listaDettaglioDelete != null)
                {
                    foreach (DB.FE_Mappature_Dettaglio entDelete in listaDettaglioDelete)
                    {
                        cmdCol.AddCommand(entDelete.GetDeleteCommand());
                    }
                }
                // cancello la testata
                cmdCol.AddCommand(ent.GetDeleteCommand());
            }

            if (listaDettaglio != null)
            {
                DB.FE_Mappatura_Testata entTestata = new DB.FE_Mappatura_Testata();
                entTestata.CodiceCategoria = codiceCategoria;
                entTestata.versioneXML = Versione;
                // GetMaxCodice is called while commands are only queued, so the old header has not
                // yet been deleted when the id is obtained.
                entTestata.FE_Mappatura_Testata_Id = DB.FE_Mappatura_Testata.GetMaxCodice();
                cmdCol.AddCommand(entTestata.GetInsertCommand());

                foreach (DB.FE_Mappature_Dettaglio entDett in listaDettaglio)
                {
                    // Every detail is rebound to the new header and category. NumCampoCategoria is
                    // taken from numCampoCategoriaTmp, which is 0 when it was never set, for
                    // example on entities not loaded by GetCampiCategoriaFEDettagli.
                    entDett.CodiceCategoria = codiceCategoria;
                    entDett.FE_Mappatura_Testata_ID = entTestata.FE_Mappatura_Testata_Id;
                    entDett.NumCampoCategoria = entDett.numCampoCategoriaTmp;
                    // GetInsertCommand is used whatever IsNew says, since every detail is written
                    // under the new header id.
                    cmdCol.AddCommand(entDett.GetInsertCommand());
                }
            }
            // The batch was queued as detail deletes, header delete, header insert, then detail
            // inserts; no write reaches the database before this call.
            TnetSql.ExecuteTransaction(cmdCol);
        }
	}
}
