/*
 * Maps rows of the FormatiFogli table, keyed by Descrizione, to objects with four nullable decimal
 * fields and a text field, and turns objects back into parameterised INSERT, UPDATE and DELETE
 * commands. Every read ends in GetByDataReader, which runs a command on its own connection and
 * builds one object per row through GetByReaderRow, flagging each as not new. GetAllCollection,
 * GetAllCollection_Ord and GetByPk (through FormatiFogli_Query) all feed it. Writes first pass
 * Verifica's length checks, then AddParameters binds the same six parameters for insert and
 * update. IsNew decides in Save and GetSaveCommand which of the two is issued, and caller sort
 * text is rebuilt by OrdinamentoColonne from a fixed column list before it reaches SQL.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


namespace DB
{
    /// <summary>
    /// Represents the entity datasource
    /// The underlying table is [FormatiFogli]
    /// </summary> 
    public class FormatiFogli : EntityGeneric
    {
        private string _Descrizione;
		/// <summary>
		/// Nullable, so a null can be written as SQL NULL. However, the constructor starts all four
		/// measures at 0, and GetByReaderRow keeps that 0 when the column is NULL, so these objects
		/// hold null only if a caller assigns it.
		/// </summary>
		private decimal? _Top_mm;
		private decimal? _Left_mm;
		private decimal? _Height_mm;
		private decimal? _Width_mm;
		/// <summary>
		/// Starts as an empty string rather than null; Verifica limits it to 30 characters.
		/// </summary>
		private string _ValoreCapabilityTwain;
        /// <summary>
        /// True for objects made by the public constructor, false for those built by GetByReaderRow
        /// and after a Save insert returns. It is the only thing Save and GetSaveCommand look at to
        /// choose INSERT or UPDATE.
        /// </summary>
        private bool _IsNew;
        
        public string Descrizione
        {
            set { _Descrizione = value; }
            get { return _Descrizione; }
        }
		public decimal? Top_mm
		{
			set { _Top_mm = value; }
			get { return _Top_mm; }
		}
		public decimal? Left_mm
		{
			set { _Left_mm = value; }
			get { return _Left_mm; }
		}
		public decimal? Height_mm
		{
			set { _Height_mm = value; }
			get { return _Height_mm; }
		}
		public decimal? Width_mm
		{
			set { _Width_mm = value; }
			get { return _Width_mm; }
		}
		public string ValoreCapabilityTwain
		{
			set { _ValoreCapabilityTwain = value; }
			get { return _ValoreCapabilityTwain; }
		}
	    /// <summary>
	    /// Non-null view of Top_mm. The nullable value is boxed, and Convert.ToDecimal turns a null
	    /// object into 0, so null reads as 0 and a stored 12.5 reads as 12.5; the catch also yields
	    /// 0.
	    /// </summary>
	    public decimal NN_Top_mm
		{
			get
			{
			     try
			     {
				    return Convert.ToDecimal(_Top_mm);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}
	    /// <summary>
	    /// Same rule as NN_Top_mm, applied to Left_mm: null becomes 0.
	    /// </summary>
	    public decimal NN_Left_mm
		{
			get
			{
			     try
			     {
				    return Convert.ToDecimal(_Left_mm);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}
	    /// <summary>
	    /// Same null-to-0 rule, applied to Height_mm.
	    /// </summary>
	    public decimal NN_Height_mm
		{
			get
			{
			     try
			     {
				    return Convert.ToDecimal(_Height_mm);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}
	    /// <summary>
	    /// Same null-to-0 rule, applied to Width_mm.
	    /// </summary>
	    public decimal NN_Width_mm
		{
			get
			{
			     try
			     {
				    return Convert.ToDecimal(_Width_mm);
			     }
			     catch
			     {
				    return 0;
			    }
			}
		}

	    /// <summary>
	    /// Settable from outside. Setting it to false on an object whose key is not yet stored
	    /// makes Save issue an UPDATE whose WHERE clause matches no row.
	    /// </summary>
	    public bool IsNew
        {
            set { _IsNew = value; }
            get { return _IsNew; }
        }

        /// <summary>
        /// Default constructor
        /// </summary>
        public FormatiFogli()
        {
            // Marks the object as not yet stored and sets defaults: 0 for each measure and "" for
            // ValoreCapabilityTwain, leaving Descrizione null.
            _IsNew = true;
			_Top_mm = 0;
			_Left_mm = 0;
			_Height_mm = 0;
			_Width_mm = 0;
			_ValoreCapabilityTwain = "";
        }

        /// <summary>
        /// Private method used to create the entity from the current reader row
        /// </summary>
        private static FormatiFogli GetByReaderRow(SqlDataReader rd)
        {
            // Starts from a freshly constructed object, so a column read as DBNull keeps the
            // constructor default instead of becoming null: a NULL Width_mm gives 0 and a NULL
            // ValoreCapabilityTwain gives "". The reader must expose every column named below,
            // because indexing a SqlDataReader by an absent name throws.
            FormatiFogli newFormatiFogli  = new FormatiFogli();

			if (rd["Descrizione"] != DBNull.Value)
				newFormatiFogli.Descrizione = Convert.ToString(rd["Descrizione"]);

			// Convert.ToDecimal accepts whatever numeric type the provider returns for the column;
			// for example, a double 210.0 becomes 210m.
			if (rd["Top_mm"] != DBNull.Value)
				newFormatiFogli.Top_mm = Convert.ToDecimal(rd["Top_mm"]);

			if (rd["Left_mm"] != DBNull.Value)
				newFormatiFogli.Left_mm = Convert.ToDecimal(rd["Left_mm"]);

			if (rd["Height_mm"] != DBNull.Value)
				newFormatiFogli.Height_mm = Convert.ToDecimal(rd["Height_mm"]);

			if (rd["Width_mm"] != DBNull.Value)
				newFormatiFogli.Width_mm = Convert.ToDecimal(rd["Width_mm"]);

			if (rd["ValoreCapabilityTwain"] != DBNull.Value)
				newFormatiFogli.ValoreCapabilityTwain = Convert.ToString(rd["ValoreCapabilityTwain"]);

            // The row came from the table, so the object is flagged as stored, and a later Save on
            // it updates instead of inserting.
            newFormatiFogli.IsNew = false;
            return newFormatiFogli;
        }
   
        /// <summary>
        /// Gets all the rows as a collection
        /// </summary>
        public static FormatiFogli_Collection GetAllCollection()
        {
            // Unfiltered, unordered read of every row, returned as entity objects through
            // GetByDataReader.
            string query = "SELECT * FROM FormatiFogli ";
            SqlCommand cmd = new SqlCommand(query);
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Gets all rows as a collection with ORDER BY
        /// </summary>     
        public static FormatiFogli_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // OrdinamentoColonne throws ArgumentException on empty or unknown input before any
            // command is built.
            string query = "SELECT * FROM FormatiFogli " +
                     "ORDER BY " + OrdinamentoColonne(ColsOrder) + " ";
            SqlCommand cmd = new SqlCommand(query);
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Gets all the rows as a datatable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            string query = "SELECT * FROM FormatiFogli";
            // No entity objects are built here; the result is the DataTable that
            // TnetSql.ExecuteReader returns for the query text.
            return TnetSql.ExecuteReader(query);
        }

        /// <summary>
        /// Gets all rows as a datatable with ORDER BY
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Ordered variant of GetAllDatatable, sharing the same ORDER BY validation.
            string query = "SELECT * FROM FormatiFogli " +
                           "ORDER BY " + OrdinamentoColonne(ColsOrder) + " ";
            return TnetSql.ExecuteReader(query);
        }

        /// <summary>
        /// Builds the ORDER BY list from the table columns, with optional ASC/DESC
        /// </summary>
        private static string OrdinamentoColonne(string ColsOrder)
        {
            // Null, empty and whitespace-only input are rejected up front, so no ORDER BY is ever
            // produced with nothing after it.
            if (String.IsNullOrWhiteSpace(ColsOrder))
                throw new ArgumentException("Ordinamento non specificato", "ColsOrder");
            // These are the only names accepted, and the output uses these spellings rather than
            // the caller's.
            string[] colonne = { Columns.Descrizione, Columns.Top_mm, Columns.Left_mm, Columns.Height_mm, Columns.Width_mm, Columns.ValoreCapabilityTwain };
            List<string> parti = new List<string>();
            // Each comma-separated entry is one sort key. An empty entry, as in "Top_mm,,Left_mm"
            // or a trailing comma, yields zero tokens below and is rejected.
            foreach (string voce in ColsOrder.Split(','))
            {
                // A null separator array splits on whitespace, and empty parts are dropped, so "
                // Width_mm   desc " gives exactly ["Width_mm", "desc"].
                string[] token = voce.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                // Only "name" or "name direction" is allowed; a third token, as in "Top_mm DESC
                // X", throws.
                if (token.Length < 1 || token.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: " + voce, "ColsOrder");
                // Brackets are stripped so "[Left_mm]" matches. Trim removes every leading and
                // trailing bracket, so "[[Left_mm]]" matches too.
                string nome = token[0].Trim('[', ']');
                // Case-insensitive lookup: "height_MM" finds "Height_mm", and the canonical
                // spelling is what gets written.
                string colonna = Array.Find(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (colonna == null)
                    throw new ArgumentException("Colonna di ordinamento non valida: " + nome, "ColsOrder");
                // Without a direction token, the key is emitted with no ASC or DESC suffix.
                string direzione = "";
                if (token.Length == 2)
                {
                    // Direction words are matched case-insensitively and rewritten as upper-case
                    // ASC or DESC; any other word throws.
                    if (String.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase))
                        direzione = " ASC";
                    else if (String.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        direzione = " DESC";
                    else
                        throw new ArgumentException("Direzione di ordinamento non valida: " + token[1], "ColsOrder");
                }
                // The name is re-bracketed from the whitelist entry, so only known column names
                // reach the SQL text.
                parti.Add("[" + colonna + "]" + direzione);
            }
            // Trace: "top_mm desc, [Descrizione]" gives the parts "[Top_mm] DESC" and
            // "[Descrizione]", joined as "[Top_mm] DESC, [Descrizione]".
            return String.Join(", ", parti);
        }

     
        /// <summary>
        /// Gets the rows as a collection based on the SqlCommand.
        /// NOTE: This needs to be public for access by the data layer (DAL)
        /// </summary>
        public static FormatiFogli_Collection GetByDataReader(SqlCommand cmd)
        {
            // Runs the given command on a new connection built from TnetSql.ConnectionString and
            // returns one entity per row. Any Connection already set on the command is replaced
            // below.
            FormatiFogli_Collection FormatiFogliCollection = new FormatiFogli_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd =null; 

            cmd.Connection = conn;
            // The connection is opened before the try, so a failure to open propagates as the
            // original exception, not wrapped by the handlers below.
            conn.Open();
            // Stays true only until the first row is read, so the paging total is read once.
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
                            // A paged query can return a totaleRigheQuery column; its first-row
                            // value is cast to int and stored as the collection's total. If the
                            // column is absent or not an int, the exception is swallowed and the
                            // total stays 0. An empty result never reaches this line, so its total
                            // is 0 as well.
                            FormatiFogliCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                            //non c'è la colonna  totaleRigheQuery
                        }
                    }

                    // Every returned row becomes an entity, so Count is the number of rows read,
                    // while TotaleRighePerPaginazione is the figure the query reported.
                    FormatiFogliCollection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
	            // Both handlers rethrow as a plain Exception with the same message and the
	            // original as InnerException. Callers therefore see type Exception and must
	            // inspect InnerException to find the SqlException.
	            throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
	            throw new Exception(ex.Message, ex);
            }
            finally
            {
                // rd is still null if ExecuteReader threw, hence the check. The reader is closed
                // before the connection.
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                // Runs on success and on failure, so the connection opened above is released
                // either way.
                conn.Close();
                conn.Dispose();
            }
            
            // When the query yields no rows, an empty collection is returned, not null.
            return FormatiFogliCollection;
        }
   
   
        /// <summary>
        /// Gets the row with the given primary key, or null
        /// </summary>
                public static FormatiFogli GetByPk(object par_Descrizione)
        {
            // Filters FormatiFogli_Query on Descrizione and reads the result through
            // GetCollection, which ends in GetByDataReader.
            FormatiFogli_Query myQuery = new FormatiFogli_Query();
            myQuery.AddWhereUguale("Descrizione", par_Descrizione);
            FormatiFogli_Collection coll = myQuery.GetCollection();
            // If several rows match, the first one read is returned; no match gives null.
            if (coll.Count > 0)
                return (coll[0]);
            else
                return (null);
        }


        /// <summary>
        /// Adds all six parameters, key included, and both the INSERT and the UPDATE text use every
        /// one of them. Each null field is sent as DBNull.Value, so the column is written as NULL.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
			SqlParameter myParamDescrizione;
			if (_Descrizione == null)
			{
	            myParamDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			}
			else
			{
	            myParamDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			}
            // The type is assigned after construction, so it replaces whatever type the
            // SqlParameter constructor inferred from the value. The parameters below are handled
            // the same way.
            myParamDescrizione.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamDescrizione);
			SqlParameter myParamTop_mm;
			if (_Top_mm == null)
			{
	            myParamTop_mm = new SqlParameter("@Top_mm", DBNull.Value);
			}
			else
			{
	            myParamTop_mm = new SqlParameter("@Top_mm", _Top_mm);
			}
            // The decimal measures are sent with SqlDbType.Float, the same type FormatiFogli_Query
            // registers for these columns.
            myParamTop_mm.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(myParamTop_mm);
			SqlParameter myParamLeft_mm;
			if (_Left_mm == null)
			{
	            myParamLeft_mm = new SqlParameter("@Left_mm", DBNull.Value);
			}
			else
			{
	            myParamLeft_mm = new SqlParameter("@Left_mm", _Left_mm);
			}
            myParamLeft_mm.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(myParamLeft_mm);
			SqlParameter myParamHeight_mm;
			if (_Height_mm == null)
			{
	            myParamHeight_mm = new SqlParameter("@Height_mm", DBNull.Value);
			}
			else
			{
	            myParamHeight_mm = new SqlParameter("@Height_mm", _Height_mm);
			}
            myParamHeight_mm.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(myParamHeight_mm);
			SqlParameter myParamWidth_mm;
			if (_Width_mm == null)
			{
	            myParamWidth_mm = new SqlParameter("@Width_mm", DBNull.Value);
			}
			else
			{
	            myParamWidth_mm = new SqlParameter("@Width_mm", _Width_mm);
			}
            myParamWidth_mm.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(myParamWidth_mm);
			SqlParameter myParamValoreCapabilityTwain;
			if (_ValoreCapabilityTwain == null)
			{
	            myParamValoreCapabilityTwain = new SqlParameter("@ValoreCapabilityTwain", DBNull.Value);
			}
			else
			{
	            myParamValoreCapabilityTwain = new SqlParameter("@ValoreCapabilityTwain", _ValoreCapabilityTwain);
			}
            myParamValoreCapabilityTwain.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamValoreCapabilityTwain);
        }

        /// <summary>
        /// Get the INSERT Command
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
			// Length checks run before any command exists, so an overlong Descrizione or
			// ValoreCapabilityTwain throws here and nothing is sent.
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            
            // The column list and the VALUES list are in the same order, each column paired with
            // its own named parameter.
            cmd.CommandText = "INSERT INTO [FormatiFogli] ( " +
                                 "Descrizione " +
								 ", Top_mm " +
								 ", Left_mm " +
								 ", Height_mm " +
								 ", Width_mm " +
								 ", ValoreCapabilityTwain ) " +
                                "VALUES ( " +
                                    "@Descrizione " +
									 ", @Top_mm " +
									 ", @Left_mm " +
									 ", @Height_mm " +
									 ", @Width_mm " +
									 ", @ValoreCapabilityTwain ) ";
            return cmd;
        }
                /// <summary>
        /// Inserts a FormatiFogli
        /// </summary>
        /// <returns>The number of rows affected.</returns>
        public int Insert()
        {
            // Builds and runs the INSERT in one step, returning the count from
            // TnetSql.ExecuteNonQuery. Unlike Save, it does not change IsNew.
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
                       
            // Descrizione appears only in the WHERE clause, so this command cannot rename a row.
            // Changing Descrizione and then updating targets the row that has the new value.
            cmd.CommandText = "UPDATE [FormatiFogli] SET " +
                                 "Top_mm = @Top_mm " +
								", Left_mm = @Left_mm " +
								", Height_mm = @Height_mm " +
								", Width_mm = @Width_mm " +
								", ValoreCapabilityTwain = @ValoreCapabilityTwain " +
                                          "WHERE Descrizione = @Descrizione ";
            return cmd;
        }

        /// <summary>
        /// Updates a FormatiFogli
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
            // Binds only the key parameter. Verifica is not called, so length limits are not
            // checked for a delete.
            SqlCommand cmd = new SqlCommand();
			SqlParameter myParamDescrizione;
			if (_Descrizione == null)
			{
	            myParamDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			}
			else
			{
	            myParamDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			}
	
            myParamDescrizione.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParamDescrizione);
            cmd.CommandText = "DELETE FROM [FormatiFogli] " +
                                            "WHERE Descrizione = @Descrizione "; 
            return cmd;
        }

        /// <summary>
        /// Deletes the current FormatiFogli
        /// </summary>
        /// <returns>The number of rows affected.</returns> 
        public int Delete()
        {
            // IsNew is left unchanged after the row is deleted.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Insert a new row in the table or update the row if it already exists.
        /// </summary>
        public void Save()
        {
            // The row counts returned by Insert and Update are discarded; exceptions propagate to
            // the caller.
            if (this.IsNew)
            {
                this.Insert();
                // Set only after Insert returns, so if the insert throws, the object stays new and
                // the next Save retries the INSERT.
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
            // Unlike Save, this does not change IsNew. A caller that runs the returned INSERT
            // itself must set IsNew to false, or the next Save inserts again.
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
        /// Column names that serve as OrdinamentoColonne's whitelist; they match the column names
        /// used in the SQL text.
        /// </summary>
        public struct Columns
        {
		public const string Descrizione = "Descrizione";
		public const string Top_mm = "Top_mm";
		public const string Left_mm = "Left_mm";
		public const string Height_mm = "Height_mm";
		public const string Width_mm = "Width_mm";
		public const string ValoreCapabilityTwain = "ValoreCapabilityTwain";
        }
    
        /// <summary>
        /// Throws a plain Exception when a text field exceeds 30 characters, while null and empty
        /// values pass. For example, a 31-character Descrizione fails and a 30-character one
        /// passes.
        /// </summary>
        private void Verifica()
        {
		if (!String.IsNullOrEmpty(this._Descrizione) && (_Descrizione.Length > 30)) {
			throw new Exception("Campo Descrizione: la lunghezza eccede i 30 caratteri consentiti");
		}
		if (!String.IsNullOrEmpty(this._ValoreCapabilityTwain) && (_ValoreCapabilityTwain.Length > 30)) {
			throw new Exception("Campo ValoreCapabilityTwain: la lunghezza eccede i 30 caratteri consentiti");
		}
        }
    }
}
