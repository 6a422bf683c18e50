/*
 * Maps rows of the InserimentoCampiExtra_Temp table, keyed by the pair instid and NumCampo, to
 * objects and back to parameterised INSERT, UPDATE and DELETE commands; an empty
 * InserimentoCampiExtra_Temp_Validation class sits beside it. Reads run through GetByDataReader,
 * which opens its own connection and builds one object per row with GetByReaderRow, marked as not
 * new. GetAllCollection, its ordered variant and GetByPk feed it. Before an insert or update,
 * Verifica checks text lengths and AddParameters binds all nine fields. Save then picks INSERT or
 * UPDATE from IsNew, and sort lists are rebuilt by OrdinamentoColonne from a fixed column set.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


namespace DB
{
	/// <summary>
	/// Has no members beyond an empty parameterless constructor.
	/// </summary>
	public class InserimentoCampiExtra_Temp_Validation
	{
		public InserimentoCampiExtra_Temp_Validation()
		{
		}
	}

    /// <summary>
    /// Represents the entity datasource
    /// The underlying table is [InserimentoCampiExtra_Temp]
    /// </summary> 
    public class InserimentoCampiExtra_Temp : EntityGeneric
    {
        /// <summary>
        /// First half of the key. The constructor leaves it null, and Update, Delete and GetByPk
        /// match on it together with NumCampo.
        /// </summary>
        private int? _instid;
		/// <summary>
		/// Second half of the key. It is also null on a new object until assigned, and is then sent
		/// as DBNull.Value.
		/// </summary>
		private int? _NumCampo;
		/// <summary>
		/// Starts at 0 in the constructor, and a NULL column read keeps that 0 rather than null.
		/// </summary>
		private int? _Posizione;
		private string _Nome;
		private string _Tipo;
		/// <summary>
		/// Sent as SmallInt and read with Convert.ToInt16; starts at 0.
		/// </summary>
		private short? _Lunghezza;
		private string _ValDefault;
		/// <summary>
		/// One-character text defaulting to "N"; Verifica rejects anything longer than 1 character.
		/// </summary>
		private string _Obbligatorio;
		/// <summary>
		/// One-character text defaulting to "N", with the same 1-character limit as Obbligatorio.
		/// </summary>
		private string _Univoco;
        /// <summary>
        /// True on construction, false after GetByReaderRow or a Save insert; Save and
        /// GetSaveCommand use it alone to choose INSERT or UPDATE.
        /// </summary>
        private bool _IsNew;
        
        public int? instid
        {
            set { _instid = value; }
            get { return _instid; }
        }
		public int? NumCampo
		{
			set { _NumCampo = value; }
			get { return _NumCampo; }
		}
		public int? Posizione
		{
			set { _Posizione = value; }
			get { return _Posizione; }
		}
		public string Nome
		{
			set { _Nome = value; }
			get { return _Nome; }
		}
		public string Tipo
		{
			set { _Tipo = value; }
			get { return _Tipo; }
		}
		public short? Lunghezza
		{
			set { _Lunghezza = value; }
			get { return _Lunghezza; }
		}
		public string ValDefault
		{
			set { _ValDefault = value; }
			get { return _ValDefault; }
		}
		public string Obbligatorio
		{
			set { _Obbligatorio = value; }
			get { return _Obbligatorio; }
		}
		public string Univoco
		{
			set { _Univoco = value; }
			get { return _Univoco; }
		}
		/// <summary>
		/// Non-null view of instid: Convert.ToInt32 on a boxed null returns 0, so a missing key
		/// reads as 0 and 7 reads as 7; the catch also yields 0.
		/// </summary>
		public int NN_instid
		{
			get
			{
			     try
			     {
				    return Convert.ToInt32(_instid);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}
		/// <summary>
		/// Same null-to-0 rule, applied to NumCampo.
		/// </summary>
		public int NN_NumCampo
		{
			get
			{
			     try
			     {
				    return Convert.ToInt32(_NumCampo);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}
		/// <summary>
		/// Same null-to-0 rule, applied to Posizione.
		/// </summary>
		public int NN_Posizione
		{
			get
			{
			     try
			     {
				    return Convert.ToInt32(_Posizione);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}
		/// <summary>
		/// Same rule through Convert.ToInt16, so a null Lunghezza reads as 0.
		/// </summary>
		public short NN_Lunghezza
		{
			get
			{
			     try
			     {
				    return Convert.ToInt16(_Lunghezza);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}

	    /// <summary>
	    /// Settable from outside. Forcing false on an unstored object makes Save issue an UPDATE
	    /// whose key matches no row.
	    /// </summary>
	    public bool IsNew
        {
            set { _IsNew = value; }
            get { return _IsNew; }
        }

        /// <summary>
        /// Default constructor
        /// </summary>
        public InserimentoCampiExtra_Temp()
        {
            // Marks the object as not stored and sets defaults: Tipo "A", both flags "N", numbers
            // 0 and other text "". instid and NumCampo stay null.
            _IsNew = true;
			_Posizione = 0;
			_Nome = "";
			_Tipo = "A";
			_Lunghezza = 0;
			_ValDefault = "";
			_Obbligatorio = "N";
			_Univoco = "N";
        }

        /// <summary>
        /// Private method used to create the entity from the current reader row
        /// </summary>
        private static InserimentoCampiExtra_Temp GetByReaderRow(SqlDataReader rd)
        {
            // Starts from a constructed object, so a DBNull column keeps the default: a NULL Tipo
            // gives "A" and a NULL Posizione gives 0. instid and NumCampo have no default and so
            // stay null. The reader must expose every column named below, because indexing by an
            // absent name throws.
            InserimentoCampiExtra_Temp newInserimentoCampiExtra_Temp  = new InserimentoCampiExtra_Temp();

			if (rd["instid"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.instid = Convert.ToInt32(rd["instid"]);

			if (rd["NumCampo"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.NumCampo = Convert.ToInt32(rd["NumCampo"]);

			if (rd["Posizione"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.Posizione = Convert.ToInt32(rd["Posizione"]);

			if (rd["Nome"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.Nome = Convert.ToString(rd["Nome"]);

			if (rd["Tipo"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.Tipo = Convert.ToString(rd["Tipo"]);

			// Convert.ToInt16 throws OverflowException for values outside -32768 to 32767;
			// GetByDataReader rethrows it wrapped.
			if (rd["Lunghezza"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.Lunghezza = Convert.ToInt16(rd["Lunghezza"]);

			if (rd["ValDefault"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.ValDefault = Convert.ToString(rd["ValDefault"]);

			if (rd["Obbligatorio"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.Obbligatorio = Convert.ToString(rd["Obbligatorio"]);

			if (rd["Univoco"] != DBNull.Value)
				newInserimentoCampiExtra_Temp.Univoco = Convert.ToString(rd["Univoco"]);

            // The row came from the table, so a later Save on this object updates instead of
            // inserting.
            newInserimentoCampiExtra_Temp.IsNew = false;
            return newInserimentoCampiExtra_Temp;
        }
   
        /// <summary>
        /// Gets all the rows as a collection
        /// </summary>
        public static InserimentoCampiExtra_Temp_Collection GetAllCollection()
        {
            // Unfiltered, unordered read of every row, returned as entities through
            // GetByDataReader.
            string query = "SELECT * FROM InserimentoCampiExtra_Temp ";
            SqlCommand cmd = new SqlCommand(query);
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Gets all rows as a collection with ORDER BY
        /// </summary>     
        public static InserimentoCampiExtra_Temp_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // OrdinamentoColonne throws ArgumentException on empty or unknown input before any
            // command is built.
            string query = "SELECT * FROM InserimentoCampiExtra_Temp " +
                     "ORDER BY " + OrdinamentoColonne(ColsOrder) + " ";
            SqlCommand cmd = new SqlCommand(query);
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Gets all the rows as a datatable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            string query = "SELECT * FROM InserimentoCampiExtra_Temp";
            // No entities are built; the result is the DataTable TnetSql.ExecuteReader returns for
            // the text.
            return TnetSql.ExecuteReader(query);
        }

        /// <summary>
        /// Gets all rows as a datatable with ORDER BY
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Ordered DataTable variant, sharing the same ORDER BY validation.
            string query = "SELECT * FROM InserimentoCampiExtra_Temp " +
                           "ORDER BY " + OrdinamentoColonne(ColsOrder) + " ";
            return TnetSql.ExecuteReader(query);
        }

        /// <summary>
        /// Builds the ORDER BY list from the table columns, with optional ASC/DESC
        /// </summary>
        private static string OrdinamentoColonne(string ColsOrder)
        {
            // Null, empty and whitespace-only input are rejected before any parsing.
            if (String.IsNullOrWhiteSpace(ColsOrder))
                throw new ArgumentException("Ordinamento non specificato", "ColsOrder");
            // The nine accepted names; their spellings, not the caller's, go into the output.
            string[] colonne = { Columns.instid, Columns.NumCampo, Columns.Posizione, Columns.Nome, Columns.Tipo, Columns.Lunghezza, Columns.ValDefault, Columns.Obbligatorio, Columns.Univoco };
            List<string> parti = new List<string>();
            // One sort key per comma-separated entry; an empty entry such as "Nome,,Tipo" yields
            // no tokens and throws below.
            foreach (string voce in ColsOrder.Split(','))
            {
                // A null separator splits on whitespace and drops empty parts, so " Posizione
                // desc " gives ["Posizione", "desc"].
                string[] token = voce.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                // Only "name" or "name direction" is accepted; three tokens throw.
                if (token.Length < 1 || token.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: " + voce, "ColsOrder");
                // Leading and trailing brackets are removed, so "[Nome]" and "[[Nome]]" both match
                // Nome.
                string nome = token[0].Trim('[', ']');
                // Case-insensitive lookup: "numcampo" resolves to "NumCampo".
                string colonna = Array.Find(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (colonna == null)
                    throw new ArgumentException("Colonna di ordinamento non valida: " + nome, "ColsOrder");
                string direzione = "";
                if (token.Length == 2)
                {
                    // Direction is matched case-insensitively and written as upper-case ASC or
                    // DESC; any other word throws.
                    if (String.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase))
                        direzione = " ASC";
                    else if (String.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        direzione = " DESC";
                    else
                        throw new ArgumentException("Direzione di ordinamento non valida: " + token[1], "ColsOrder");
                }
                // The name is re-bracketed from the whitelist, so only known column names enter
                // the SQL text.
                parti.Add("[" + colonna + "]" + direzione);
            }
            // Trace: "numcampo, Posizione desc" gives "[NumCampo]" and "[Posizione] DESC", joined
            // as "[NumCampo], [Posizione] DESC".
            return String.Join(", ", parti);
        }

     
        /// <summary>
        /// Gets the rows as a collection based on the SqlCommand.
        /// NOTE: This needs to be public for access by the data layer (DAL)
        /// </summary>
        public static InserimentoCampiExtra_Temp_Collection GetByDataReader(SqlCommand cmd)
        {
            // Runs the command on a new connection from TnetSql.ConnectionString, replacing any
            // Connection already set, and returns one entity per row.
            InserimentoCampiExtra_Temp_Collection InserimentoCampiExtra_TempCollection = new InserimentoCampiExtra_Temp_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd =null; 

            cmd.Connection = conn;
            // Opened outside the try, so an open failure propagates unwrapped.
            conn.Open();
            bool PrimoRiporto = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (PrimoRiporto == true)
                    {
                        PrimoRiporto = false;
                        try
                        {
                            // On the first row only, totaleRigheQuery is cast to int as the paging
                            // total. If it is absent or of another type, the total stays 0, as it
                            // does for an empty result.
                            InserimentoCampiExtra_TempCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                            //non c'è la colonna  totaleRigheQuery
                        }
                    }

                    // Count is the number of rows read, which on a paged query can be smaller than
                    // the reported total.
                    InserimentoCampiExtra_TempCollection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
	            // Both handlers rethrow a plain Exception carrying the original message, with the
	            // original exception as InnerException.
	            throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
	            throw new Exception(ex.Message, ex);
            }
            finally
            {
                // rd is still null if ExecuteReader threw; the reader is closed before the
                // connection is released.
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                conn.Close();
                conn.Dispose();
            }
            
            // When no rows match, an empty collection is returned, not null.
            return InserimentoCampiExtra_TempCollection;
        }
   
   
        /// <summary>
        /// Gets the row with the given primary key, or null
        /// </summary>
                public static InserimentoCampiExtra_Temp GetByPk(object par_instid, object par_NumCampo)
        {
            // Both key halves are added as equality filters, so a lookup needs instid and NumCampo
            // together.
            InserimentoCampiExtra_Temp_Query myQuery = new InserimentoCampiExtra_Temp_Query();
            myQuery.AddWhereUguale("instid", par_instid);
            myQuery.AddWhereUguale("NumCampo", par_NumCampo);
            InserimentoCampiExtra_Temp_Collection coll = myQuery.GetCollection();
            // If several rows match, the first read is returned; no match gives null.
            if (coll.Count > 0)
                return (coll[0]);
            else
                return (null);
        }


        /// <summary>
        /// Binds all nine fields, key included, for both INSERT and UPDATE; a null field is sent as
        /// DBNull.Value.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
			SqlParameter myParaminstid;
			if (_instid == null)
			{
	            myParaminstid = new SqlParameter("@instid", DBNull.Value);
			}
			else
			{
	            myParaminstid = new SqlParameter("@instid", _instid);
			}
            // The type is assigned after construction, so it replaces the type inferred from the
            // value; each parameter below does the same.
            myParaminstid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(myParaminstid);
			SqlParameter myParamNumCampo;
			if (_NumCampo == null)
			{
	            myParamNumCampo = new SqlParameter("@NumCampo", DBNull.Value);
			}
			else
			{
	            myParamNumCampo = new SqlParameter("@NumCampo", _NumCampo);
			}
            myParamNumCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(myParamNumCampo);
			SqlParameter myParamPosizione;
			if (_Posizione == null)
			{
	            myParamPosizione = new SqlParameter("@Posizione", DBNull.Value);
			}
			else
			{
	            myParamPosizione = new SqlParameter("@Posizione", _Posizione);
			}
            myParamPosizione.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(myParamPosizione);
			SqlParameter myParamNome;
			if (_Nome == null)
			{
	            myParamNome = new SqlParameter("@Nome", DBNull.Value);
			}
			else
			{
	            myParamNome = new SqlParameter("@Nome", _Nome);
			}
            myParamNome.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamNome);
			SqlParameter myParamTipo;
			if (_Tipo == null)
			{
	            myParamTipo = new SqlParameter("@Tipo", DBNull.Value);
			}
			else
			{
	            myParamTipo = new SqlParameter("@Tipo", _Tipo);
			}
            myParamTipo.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamTipo);
			SqlParameter myParamLunghezza;
			if (_Lunghezza == null)
			{
	            myParamLunghezza = new SqlParameter("@Lunghezza", DBNull.Value);
			}
			else
			{
	            myParamLunghezza = new SqlParameter("@Lunghezza", _Lunghezza);
			}
            // The short? field goes out as SmallInt, matching the type the query class registers
            // for Lunghezza.
            myParamLunghezza.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(myParamLunghezza);
			SqlParameter myParamValDefault;
			if (_ValDefault == null)
			{
	            myParamValDefault = new SqlParameter("@ValDefault", DBNull.Value);
			}
			else
			{
	            myParamValDefault = new SqlParameter("@ValDefault", _ValDefault);
			}
            myParamValDefault.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamValDefault);
			SqlParameter myParamObbligatorio;
			if (_Obbligatorio == null)
			{
	            myParamObbligatorio = new SqlParameter("@Obbligatorio", DBNull.Value);
			}
			else
			{
	            myParamObbligatorio = new SqlParameter("@Obbligatorio", _Obbligatorio);
			}
            myParamObbligatorio.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamObbligatorio);
			SqlParameter myParamUnivoco;
			if (_Univoco == null)
			{
	            myParamUnivoco = new SqlParameter("@Univoco", DBNull.Value);
			}
			else
			{
	            myParamUnivoco = new SqlParameter("@Univoco", _Univoco);
			}
            myParamUnivoco.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamUnivoco);
        }

        /// <summary>
        /// Get the INSERT Command
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
			// Length checks run first, so for example a Tipo of "AB" throws before any command is
			// built.
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            
            // Column and VALUES lists are in the same order, one named parameter per column, the
            // key pair included.
            cmd.CommandText = "INSERT INTO [InserimentoCampiExtra_Temp] ( " +
                                 "instid " +
								 ", NumCampo " +
								 ", Posizione " +
								 ", Nome " +
								 ", Tipo " +
								 ", Lunghezza " +
								 ", ValDefault " +
								 ", Obbligatorio " +
								 ", Univoco ) " +
                                "VALUES ( " +
                                    "@instid " +
									 ", @NumCampo " +
									 ", @Posizione " +
									 ", @Nome " +
									 ", @Tipo " +
									 ", @Lunghezza " +
									 ", @ValDefault " +
									 ", @Obbligatorio " +
									 ", @Univoco ) ";
            return cmd;
        }
                /// <summary>
        /// Inserts a InserimentoCampiExtra_Temp
        /// </summary>
        /// <returns>The number of rows affected.</returns>
        public int Insert()
        {
            // Builds and runs the INSERT, returning the count from TnetSql.ExecuteNonQuery; IsNew
            // is left unchanged.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
		
        /// <summary>
        /// Get the UPDATE Command
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
			// Applies the same length checks as the insert path.
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
                       
            // The key pair appears only in WHERE, so an update cannot move a row to a different
            // instid or NumCampo.
            cmd.CommandText = "UPDATE [InserimentoCampiExtra_Temp] SET " +
                                 "Posizione = @Posizione " +
								", Nome = @Nome " +
								", Tipo = @Tipo " +
								", Lunghezza = @Lunghezza " +
								", ValDefault = @ValDefault " +
								", Obbligatorio = @Obbligatorio " +
								", Univoco = @Univoco " +
                                          "WHERE instid = @instid " +
										  "AND NumCampo = @NumCampo ";
            return cmd;
        }

        /// <summary>
        /// Updates a InserimentoCampiExtra_Temp
        /// </summary>
        /// <returns>The number of rows affected.</returns>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Gets the DELETE Command
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Binds only the two key parameters and skips Verifica.
            SqlCommand cmd = new SqlCommand();
			SqlParameter myParaminstid;
			if (_instid == null)
			{
	            myParaminstid = new SqlParameter("@instid", DBNull.Value);
			}
			else
			{
	            myParaminstid = new SqlParameter("@instid", _instid);
			}
	
            myParaminstid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(myParaminstid);
			SqlParameter myParamNumCampo;
			if (_NumCampo == null)
			{
	            myParamNumCampo = new SqlParameter("@NumCampo", DBNull.Value);
			}
			else
			{
	            myParamNumCampo = new SqlParameter("@NumCampo", _NumCampo);
			}
	
            myParamNumCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(myParamNumCampo);
            // Both key halves must match for a row to be deleted.
            cmd.CommandText = "DELETE FROM [InserimentoCampiExtra_Temp] " +
                                            "WHERE instid = @instid " +
											"AND NumCampo = @NumCampo "; 
            return cmd;
        }

        /// <summary>
        /// Deletes the current InserimentoCampiExtra_Temp
        /// </summary>
        /// <returns>The number of rows affected.</returns> 
        public int Delete()
        {
            // IsNew is left unchanged after the delete.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Insert a new row in the table or update the row if it already exists.
        /// </summary>
        public void Save()
        {
            // The row counts from Insert and Update are discarded; exceptions propagate.
            if (this.IsNew)
            {
                this.Insert();
                // Set only after Insert returns, so a failed insert leaves the object new and the
                // next Save retries it.
                this.IsNew = false;
            }
            else
            {
                this.Update();
            }
        }

        /// <summary>
        /// Gets the save command.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Does not change IsNew; a caller who runs the returned INSERT must set IsNew to false
            // itself.
            if (this.IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }        
        }
        /// <summary>
        /// Column names that serve as OrdinamentoColonne's whitelist and match the names used in
        /// the SQL text.
        /// </summary>
        public struct Columns
        {
		public const string instid = "instid";
		public const string NumCampo = "NumCampo";
		public const string Posizione = "Posizione";
		public const string Nome = "Nome";
		public const string Tipo = "Tipo";
		public const string Lunghezza = "Lunghezza";
		public const string ValDefault = "ValDefault";
		public const string Obbligatorio = "Obbligatorio";
		public const string Univoco = "Univoco";
        }
    
        /// <summary>
        /// Throws a plain Exception when a text field is too long; null and empty values always
        /// pass.
        /// </summary>
        private void Verifica()
        {
		// Nome may have up to 98 characters, so a 99-character name fails.
		if (!String.IsNullOrEmpty(this._Nome) && (_Nome.Length > 98)) {
			throw new Exception("Campo Nome: la lunghezza eccede i 98 caratteri consentiti");
		}
		// Tipo, Obbligatorio and Univoco each allow a single character, so "A" passes and "AB"
		// fails.
		if (!String.IsNullOrEmpty(this._Tipo) && (_Tipo.Length > 1)) {
			throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
		}
		// ValDefault may have up to 4000 characters.
		if (!String.IsNullOrEmpty(this._ValDefault) && (_ValDefault.Length > 4000)) {
			throw new Exception("Campo ValDefault: la lunghezza eccede i 4000 caratteri consentiti");
		}
		if (!String.IsNullOrEmpty(this._Obbligatorio) && (_Obbligatorio.Length > 1)) {
			throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
		}
		if (!String.IsNullOrEmpty(this._Univoco) && (_Univoco.Length > 1)) {
			throw new Exception("Campo Univoco: la lunghezza eccede i 1 caratteri consentiti");
		}
        }
    }
}
