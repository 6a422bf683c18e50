/*
 * Maps rows of the DIFF_Schedulazione table to objects and writes them back through SqlCommand
 * objects built by hand. Reads either go through GetByDataReader, which opens its own connection
 * and turns each reader row into an instance with GetByReaderRow, or return a raw DataTable from
 * TnetSql.ExecuteReader. Insert and update commands run Verifica on string lengths first, then
 * AddParameters binds every private field as a parameter, sending null as DBNull. A narrower pair
 * of methods reads and rewrites only Id and Password. The IsNew flag is true on constructed
 * instances and false on loaded ones, and it decides whether Save inserts or updates.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Utility;
using System.Globalization;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Classe che rappresenta l'entità DIFF_Schedulazione.
	/// </summary>
	public class DIFF_Schedulazione: EntityGeneric{
	
		#region Private members
		
		private int? _Id;
		
		private string _Login;
		
		private string _Password;
		
		private DateTime? _DataIni;
		
		private DateTime? _DataFine;
		
		private string _DittaBF;
		
		private string _OggettoBusiness;
		
		private string _ElencoTipiDoc;
		/// <summary>
		/// True after the constructor and false after GetByReaderRow. Save and GetSaveCommand read
		/// it to choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;
		
		private string _codIni;
		
		private string _codFine;
		
		private string _assMultipla;

        /// <summary>
        /// Loads every row but fills in only Password and Id, so all other fields keep the
        /// constructor defaults and IsNew stays true. The results are meant to be paired with
        /// GetUpdateCommandAggiornaPwd, which touches only those two columns.
        /// </summary>
        public static DIFF_Schedulazione_Collection GetUtentiAggiornamento()
        {
            DIFF_Schedulazione_Collection Coll = new DIFF_Schedulazione_Collection();
            string strsql = "select * from DIFF_Schedulazione";
            SqlCommand cmd = new SqlCommand(strsql);
            DataTable dtb = TnetSql.ExecuteReader(cmd);
            DIFF_Schedulazione Istanza = null;
            // A null DataTable from TnetSql.ExecuteReader skips the loop and yields an empty
            // collection rather than null.
            if (dtb != null)
            {
                for (int idados = 0; idados < dtb.Rows.Count; idados++)
                {
                    Istanza = new DIFF_Schedulazione();
                    Istanza.Password = dtb.Rows[idados]["Password"].ToString();
                    // Convert.ToInt32 throws on a DBNull Id, so this path expects every row to
                    // have an Id.
                    Istanza.Id = Convert.ToInt32(dtb.Rows[idados]["Id"]);
                    Coll.Add(Istanza);
                }                
            }
            return Coll;
        }

        public SqlCommand GetUpdateCommandAggiornaPwd()
        {
            var cmd = new SqlCommand();
            AddParametersAgg(cmd);
            cmd.CommandText =
                "UPDATE DIFF_Schedulazione " +
                "SET Password = @Password " +
                "WHERE Id = @Id";
              
            return cmd;
        }
        /// <summary>
        /// Same null-to-DBNull handling as AddParameters, limited to the two parameters the
        /// password UPDATE uses.
        /// </summary>
        private void AddParametersAgg(SqlCommand cmd)
        {
            SqlParameter cmdParameter;
            if (_Id == null)
                cmdParameter = new SqlParameter("@Id", DBNull.Value);
            else
                cmdParameter = new SqlParameter("@Id", _Id);
            // The type is set after construction because a parameter built from DBNull.Value
            // carries no useful inferred type.
            cmdParameter.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(cmdParameter);
            if (_Password == null)
                cmdParameter = new SqlParameter("@Password", DBNull.Value);
            else
                cmdParameter = new SqlParameter("@Password", _Password);
            cmdParameter.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cmdParameter);
            
            
        }
        #endregion
		
		#region Public Properties
        public int? Id
        {
            get
            {
                return _Id;
            }
            set 
            { 
                _Id = value; 
             }
        }

        public string Login
        {
            get
            {
                return _Login;
            }
            set 
            { 
                _Login = value; 
             }
        }

        public string Password
        {
            get
            {
                return _Password;
            }
            set 
            { 
                _Password = value; 
             }
        }

        public DateTime? DataIni
        {
            get
            {
                return _DataIni;
            }
            set 
            { 
                _DataIni = value; 
             }
        }

	    /// <summary>
	    /// A string view of DataIni. The getter formats with TnetConvert.ToDataString and the
	    /// setter parses with TnetConvert.ToDatetimeOrNull, both on the same backing field, so
	    /// DataIni and DataIni_Str always reflect one value.
	    /// </summary>
	    public string DataIni_Str
        {
            get
            {
                return TnetConvert.ToDataString(_DataIni);
            }
            set 
            { 
                _DataIni = TnetConvert.ToDatetimeOrNull(value); 
            }
        }

        public DateTime? DataFine
        {
            get
            {
                return _DataFine;
            }
            set 
            { 
                _DataFine = value; 
             }
        }

	    public string DataFine_Str
        {
            get
            {
                return TnetConvert.ToDataString(_DataFine);
            }
            set 
            { 
                _DataFine = TnetConvert.ToDatetimeOrNull(value); 
            }
        }

        public string DittaBF
        {
            get
            {
                return _DittaBF;
            }
            set 
            { 
                _DittaBF = value; 
             }
        }

        public string OggettoBusiness
        {
            get
            {
                return _OggettoBusiness;
            }
            set 
            { 
                _OggettoBusiness = value; 
             }
        }

        public string ElencoTipiDoc
        {
            get
            {
                return _ElencoTipiDoc;
            }
            set 
            { 
                _ElencoTipiDoc = value; 
             }
        }

        public string codIni
        {
            get
            {
                return _codIni;
            }
            set 
            { 
                _codIni = value; 
             }
        }

        public string codFine
        {
            get
            {
                return _codFine;
            }
            set 
            { 
                _codFine = value; 
             }
        }

        public string assMultipla
        {
            get
            {
                return _assMultipla;
            }
            set 
            { 
                _assMultipla = value; 
             }
        }

        /// <summary>
        /// Restituisce _Id, se nullo restituisce 0.
        /// </summary>
        public int NN_Id
        {
            get
            {
                try
                {
                    // The int? is boxed for Convert.ToInt32. A null Id boxes to null, which
                    // Convert turns into 0.
                    return Convert.ToInt32(this._Id);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Restituisce _DataIni, se nullo restituisce new DateTime(1900,1,1).
        /// </summary>
        public DateTime NN_DataIni
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(this._DataIni);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }
        /// <summary>
        /// Restituisce _DataFine, se nullo restituisce new DateTime(1900,1,1).
        /// </summary>
        public DateTime NN_DataFine
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(this._DataFine);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }
        /// <summary>
        /// Must be set to false by the caller before Save if the instance was built in code for a
        /// row that already exists.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
		
		/// <summary>
		/// Defaults for a new row: empty strings for the text fields and a validity window from
		/// 1900-01-01 to 2099-12-31. codIni, codFine and assMultipla stay null and are written as
		/// NULL on insert.
		/// </summary>
		public DIFF_Schedulazione ()
		{
			_IsNew = true;	
			_Login = "";
			_Password = "";
			// The it-IT culture reads the string as day/month/year, so "31/12/2099" parses as 31
			// December rather than failing as month 31.
			_DataIni = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
			_DataFine = DateTime.Parse("31/12/2099", new System.Globalization.CultureInfo("it-IT", false));
			_DittaBF = "";
			_OggettoBusiness = "";
			_ElencoTipiDoc = "";
		}
		 /// <summary>
        /// Ritorna un'istanza di DIFF_Schedulazione costruita dalla riga corrente del reader
        /// </summary>
		private static DIFF_Schedulazione GetByReaderRow(SqlDataReader rd)
		{
			// Starting from the constructor means a DBNull column keeps its default. A NULL Login
			// comes back as "" and a NULL DataIni as 1900-01-01, not null. Every one of the eleven
			// columns must be present in the reader, or the indexer throws.
			DIFF_Schedulazione tabProp = new DIFF_Schedulazione();
			if (rd["Id"] != DBNull.Value)
				tabProp.Id = Convert.ToInt32(rd["Id"]);
			if (rd["Login"] != DBNull.Value)
				tabProp.Login = Convert.ToString(rd["Login"]);
			if (rd["Password"] != DBNull.Value)
				tabProp.Password = Convert.ToString(rd["Password"]);
			if (rd["DataIni"] != DBNull.Value)
				tabProp.DataIni = Convert.ToDateTime(rd["DataIni"]);
			if (rd["DataFine"] != DBNull.Value)
				tabProp.DataFine = Convert.ToDateTime(rd["DataFine"]);
			if (rd["DittaBF"] != DBNull.Value)
				tabProp.DittaBF = Convert.ToString(rd["DittaBF"]);
			if (rd["OggettoBusiness"] != DBNull.Value)
				tabProp.OggettoBusiness = Convert.ToString(rd["OggettoBusiness"]);
			if (rd["ElencoTipiDoc"] != DBNull.Value)
				tabProp.ElencoTipiDoc = Convert.ToString(rd["ElencoTipiDoc"]);
			if (rd["codIni"] != DBNull.Value)
				tabProp.codIni = Convert.ToString(rd["codIni"]);
			if (rd["codFine"] != DBNull.Value)
				tabProp.codFine = Convert.ToString(rd["codFine"]);
			if (rd["assMultipla"] != DBNull.Value)
				tabProp.assMultipla = Convert.ToString(rd["assMultipla"]);
			// Marks the instance as loaded so a later Save issues an UPDATE keyed on this Id.
			tabProp.IsNew = false;

			return tabProp;

		}

        /// <summary>
		/// Esegue una query sulla tabella DIFF_Schedulazione restituendo una collection
		/// </summary>
		public static DIFF_Schedulazione_Collection GetAllCollection()
		{
			// No ORDER BY, so row order is whatever SQL Server returns.
			SqlCommand cmd = new SqlCommand(@"SELECT * FROM DIFF_Schedulazione  ");
			
			return GetByDataReader(cmd);
		}

        /// <summary>
		/// Esegue una query sulla tabella DIFF_Schedulazione restituendo una collection
		/// </summary>
        public static DIFF_Schedulazione_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is checked by VerificaOrdinamento before being concatenated. A value that
			// fails the check throws ArgumentException before any query runs.
			SqlCommand cmd = new SqlCommand(@"SELECT * FROM DIFF_Schedulazione ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			
			return GetByDataReader(cmd);
		}
        /// <summary>
        /// Esegue una query sulla tabella DIFF_Schedulazione restituendo un DataTable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            // Returns untyped rows with no conversion to DIFF_Schedulazione instances and no IsNew
            // handling.
            return TnetSql.ExecuteReader(@"SELECT * FROM DIFF_Schedulazione");
        }

        /// <summary>
        /// Esegue una query sulla tabella DIFF_Schedulazione restituendo un DataTable
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader(@"SELECT * FROM DIFF_Schedulazione ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Accetta solo nomi di colonna, virgole, spazi e parentesi quadre nella clausola di ordinamento
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Null or empty input skips the pattern check and is returned unchanged. Any other
            // value must match TnetSql.ORDINAMENTO_COLONNE, case-insensitively, to be returned.
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
                throw new ArgumentException("Clausola di ordinamento non valida", "ColsOrder");
            return ColsOrder;
        }

        /// <summary>
		/// Restituisce una collection del tipo: DIFF_Schedulazione_Collection
		/// </summary>
		public static DIFF_Schedulazione_Collection GetByDataReader(SqlCommand cmd)
		{
		    DIFF_Schedulazione_Collection tabProp = new DIFF_Schedulazione_Collection();
		    // Each call opens and disposes its own connection, replacing any connection already
		    // set on cmd.
		    SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
			bool bFirstRow = true;

			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// The pagination total is read once, from the first row only, since a windowed
					// query repeats it on every row.
					if (bFirstRow)
					{
						bFirstRow = false;

						try
						{
							// The empty catch makes the totaleRigheQuery column optional. Plain
							// SELECT * queries leave TotaleRighePerPaginazione unchanged, and a
							// non-int value is ignored the same way.
							tabProp.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{ }
					}

					// Zero rows leaves the collection empty. Rows are added in reader order.
					tabProp.Add(GetByReaderRow(rd));
				}				
			}
			catch (SqlException sqlEx)
			{
				// Failures are rethrown as plain Exception with the same message and the original
				// as InnerException. Callers catching SqlException will not see it directly.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Runs on success and on failure, closing the reader before the connection it
				// depends on.
				if (rd != null && rd.IsClosed == false)
					rd.Close();

				conn.Close();
                conn.Dispose();
			}
			return tabProp;
		}

		  /// <summary>
		/// Restituisce l'istanza di DIFF_Schedulazione corrispondente alla chiave primaria, altrimenti null
		/// </summary>
		public static DIFF_Schedulazione GetByPk(Object par_Id)
		{
			// Delegates to DIFF_Schedulazione_Query with an equality filter on Columns.Id. Only
			// the first matching element is returned.
			DIFF_Schedulazione_Query query = new DIFF_Schedulazione_Query();
            
			query.AddWhereUguale(Columns.Id, par_Id);

			DIFF_Schedulazione_Collection coll = query.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}

    public static int getMaxid()
    {
        // ISNULL turns the MAX of an empty table into 0, so the result there is 1; with a highest
        // id of 41 it returns 42. The column must be int for Field<int> to succeed.
        return Convert.ToInt32(TnetSql.ExecuteReader(@"SELECT ISNULL(MAX(id),0) AS massimo FROM  DIFF_Schedulazione ").Rows[0].Field<int>(0).ToString())+1;
    }
		
		/// <summary>
		/// Binds all eleven fields for the insert and update commands, mapping each null field to
		/// DBNull.Value. Parameters are matched by name, so their order here does not need to
		/// follow the SQL text.
		/// </summary>
		private void AddParameters(SqlCommand cmd) 

		{              
			SqlParameter cmdParameter;
			if (_Id == null)
				cmdParameter = new SqlParameter("@Id", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@Id", _Id);
			cmdParameter.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(cmdParameter);

            
			if (_Login == null)
				cmdParameter = new SqlParameter("@Login", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@Login", _Login);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_Password == null)
				cmdParameter = new SqlParameter("@Password", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@Password", _Password);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_DataIni == null)
				cmdParameter = new SqlParameter("@DataIni", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@DataIni", _DataIni);
			cmdParameter.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(cmdParameter);

            
			if (_DataFine == null)
				cmdParameter = new SqlParameter("@DataFine", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@DataFine", _DataFine);
			cmdParameter.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(cmdParameter);

            
			if (_DittaBF == null)
				cmdParameter = new SqlParameter("@DittaBF", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@DittaBF", _DittaBF);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_OggettoBusiness == null)
				cmdParameter = new SqlParameter("@OggettoBusiness", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@OggettoBusiness", _OggettoBusiness);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_ElencoTipiDoc == null)
				cmdParameter = new SqlParameter("@ElencoTipiDoc", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@ElencoTipiDoc", _ElencoTipiDoc);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_codIni == null)
				cmdParameter = new SqlParameter("@codIni", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@codIni", _codIni);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_codFine == null)
				cmdParameter = new SqlParameter("@codFine", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@codFine", _codFine);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);

            
			if (_assMultipla == null)
				cmdParameter = new SqlParameter("@assMultipla", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@assMultipla", _assMultipla);
			cmdParameter.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(cmdParameter);
		}

		/// <summary>
		/// Verifica runs before any parameter is built, so an over-long string throws and no
		/// command is returned. Id is inserted explicitly rather than generated, so the caller must
		/// set it, for instance from getMaxid.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{			
			Verifica();
			var cmd = new SqlCommand();
			AddParameters(cmd);

			// Column and value lists must stay in the same order. Every @name here must also be
			// one that AddParameters adds.
			cmd.CommandText	=
				"INSERT INTO DIFF_Schedulazione(" +
					"Id, " +
					"Login, " +
					"Password, " +
					"DataIni, " +
					"DataFine, " +
					"DittaBF, " +
					"OggettoBusiness, " +
					"ElencoTipiDoc," +
					"codIni," +
					"codFine ," +
					"assMultipla) VALUES (" +
					"@Id, " +
					"@Login, " +
					"@Password, " +
					"@DataIni, " +
					"@DataFine, " +
					"@DittaBF, " +
					"@OggettoBusiness, " +
					"@ElencoTipiDoc," +
					"@codIni," +
					"@codFine," +
					"@assMultipla)";

			return cmd;
		}

		/// <summary>
		/// Metodo standard di inserimento.
		/// </summary>
		public int Insert()
		{
			// Passes on TnetSql.ExecuteNonQuery's result. IsNew is not cleared afterwards.
			SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		public SqlCommand GetUpdateCommand()
		{
			// Same length checks as insert. The update then rewrites every column except Id from
			// the current field values.
			Verifica();

			var cmd = new SqlCommand();


			AddParameters(cmd);

			// Fields never loaded are written back as they stand. If no row has this Id, no row
			// changes.
			cmd.CommandText =
				"UPDATE DIFF_Schedulazione " +
				"   SET Login = @Login, " +
				"       Password = @Password, " +
				"       DataIni = @DataIni, " +
				"       DataFine = @DataFine, " +
				"       DittaBF = @DittaBF, " +
				"       OggettoBusiness = @OggettoBusiness, " +
				"       ElencoTipiDoc = @ElencoTipiDoc , " +
				"       codIni = @codIni ,"+ 
				"       codFine = @codFine ,"+ 
				"       assMultipla = @assMultipla WHERE Id = @Id";

			return cmd;
		}
		/// <summary>
		/// Metodo standard di aggiornamento.
		/// </summary>
		public int Update()
		{
			SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// Needs only the key, so it skips Verifica and AddParameters. T-SQL accepts DELETE without
		/// FROM.
		/// </summary>
		public  SqlCommand GetDeleteCommand() 
		{			
			var cmd = new SqlCommand();

			SqlParameter cmdParameter;
			if (_Id == null)
				cmdParameter = new SqlParameter("@Id", DBNull.Value);
			else
				cmdParameter = new SqlParameter("@Id", _Id);
			cmdParameter.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(cmdParameter);

			cmd.CommandText = "DELETE DIFF_Schedulazione WHERE Id = @Id";
			return cmd;
		} 
		public int Delete()
		{
			SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		} 

		/// <summary>
		/// Because Insert leaves IsNew true, a second Save on the same instance runs another INSERT
		/// unless the caller sets IsNew to false in between.
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Same IsNew choice as Save, but returns the command unexecuted. The caller supplies the
		/// connection and runs it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

		//Effettua un controllo formale sui valori dell'oggetto, sulla base della lunghezza dei campi, se la stringa supera la lunghezza del
		//campo viene restituito errore.
		private void Verifica()
		{

			// Only Login, Password, DittaBF, OggettoBusiness and ElencoTipiDoc are checked. A
			// Login of exactly 100 characters passes and 101 throws. Null values are skipped, and
			// codIni, codFine and assMultipla are not checked at all.
			if (_Login != null && _Login.Length > 100)
				throw new Exception("Campo Login: la lunghezza eccede i 100 caratteri consentiti");
			if (_Password != null && _Password.Length > 500)
				throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
			if (_DittaBF != null && _DittaBF.Length > 15)
				throw new Exception("Campo DittaBF: la lunghezza eccede i 15 caratteri consentiti");
			if (_OggettoBusiness != null && _OggettoBusiness.Length > 16)
				throw new Exception("Campo OggettoBusiness: la lunghezza eccede i 16 caratteri consentiti");
			if (_ElencoTipiDoc != null && _ElencoTipiDoc.Length > 1500)
				throw new Exception("Campo ElencoTipiDoc: la lunghezza eccede i 1500 caratteri consentiti");
		}

		/// <summary>
		/// Uses the same limits as Verifica, matched by exact, case-sensitive field name. Any other
		/// name, such as "login", "Id" or "codIni", returns -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo == "Login")
				return 100;
			if(campo == "Password")
				return 500;
			if(campo == "DittaBF")
				return 15;
			if(campo == "OggettoBusiness")
				return 16;
			if(campo == "ElencoTipiDoc")
				return 1500;
			return -1;
		}
		#endregion
		
		#region Columns Struct
        /// <summary>
        /// Column-name constants for building queries. GetByPk filters on Columns.Id. The CodIni
        /// and CodFine values differ in case from the codIni and codFine properties.
        /// </summary>
        public struct Columns
        {
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_IdColumn" />.
                /// </summary>
                        
                public const string Id = "Id";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_LoginColumn" />.
                /// </summary>
                        
                public const string Login = "Login";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_PasswordColumn" />.
                /// </summary>
                        
                public const string Password = "Password";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_DataIniColumn" />.
                /// </summary>
                        
                public const string DataIni = "DataIni";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_DataFineColumn" />.
                /// </summary>
                        
                public const string DataFine = "DataFine";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_DittaBFColumn" />.
                /// </summary>
                        
                public const string DittaBF = "DittaBF";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_OggettoBusinessColumn" />.
                /// </summary>
                        
                public const string OggettoBusiness = "OggettoBusiness";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_ElencoTipiDocColumn" />.
                /// </summary>
                        
                public const string ElencoTipiDoc = "ElencoTipiDoc";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_CodIniColumn" />.
                /// </summary>
                        
                public const string CodIni = "CodIni";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_CodFineColumn" />.
                /// </summary>
                        
                public const string CodFine = "CodFine";
                        
                        
                        
            
                /// <summary>
                /// Get della colonna <see cref = "DIFF_Schedulazione_AssMultiplaColumn" />.
                /// </summary>
                        
                public const string assMultipla = "assMultipla";
        }
		#endregion
		#region ColumnsFix Struct
        /// <summary>
        /// The names of the two string-formatted date properties, DataIni_Str and DataFine_Str,
        /// kept apart from the table column names in Columns.
        /// </summary>
        public struct ColumnsFix
        {
                
                /// <summary>
                /// Get della colonna <see cref = "DataIni_StrColumn" />.
                /// </summary>
                public const string DataIni_Str = "DataIni_Str";
            
                /// <summary>
                /// Get della colonna <see cref = "DataFine_StrColumn" />.
                /// </summary>
                public const string DataFine_Str = "DataFine_Str";
        }
		#endregion
    }
}
