/*
 * Maps rows of the KEY_DatiLicenza table to objects and writes them back with SQL commands run
 * through TnetSql. Reads flow through GetByDataReader, which opens its own connection and builds
 * each object with GetByReaderRow, setting IsNew to false; GetByPk reaches it through
 * KEY_DatiLicenza_Query. Writes bind every property with AddParameters after Verifica has checked
 * string lengths against the same limits GetLength reports. Ordering text is matched against a
 * local regex before being concatenated into ORDER BY, and Save chooses INSERT or UPDATE from
 * IsNew.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.Common;
using System.Text.RegularExpressions;

namespace DB
{ 
	/// <summary>Implementa i metodi e le proprietà per accedere alla tabella KEY_DatiLicenza nel database sottoforma di oggetto anzichè di dataset</summary>
	/// <remarks>Eredita da EntityGeneric e utilizza TnetSql per le connessioni SQL</remarks>
	public class KEY_DatiLicenza : EntityGeneric
	{
		#region "members"
		//conterrà i valori dell'entità
		private int? _Id;
		/// <summary>
		/// These string fields are preset to empty strings by the constructor, except _Codice,
		/// which starts out null.
		/// </summary>
		private string _RagSocCliente;
		private string _RagSocRivenditore;
		private string _PartIvaCliente;
		private string _PartIvaRivenditore;
		private string _ComuneCliente;
		private string _ComuneRivenditore;
		private string _ProvCliente;
		private string _ProvRivenditore;
		private string _VersioneProgramma;
		private string _DataScadenza;
		private string _CodiceControllo;
		private string _Codice;
		
		/// <summary>
		/// True from the constructor and false after GetByReaderRow; Save and GetSaveCommand branch
		/// on it.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// Accepts one or more comma-separated items, each made of word characters, square brackets
		/// or dots and optionally followed by ASC or DESC, with spaces allowed around them;
		/// IgnoreCase lets asc or Desc pass. For example "Id DESC, [Codice]" matches, while "Id)"
		/// and "Id DESC DESC" do not. The regex is built once and shared by all calls.
		/// </summary>
		private static readonly Regex _ordinamentoValido = new Regex(@"^\s*[\w\[\]\.]+(\s+(ASC|DESC))?\s*(,\s*[\w\[\]\.]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase);
		#endregion
		
		#region "properties"
		
		/// <summary>
		/// Id selects the row in the WHERE of UPDATE and DELETE and in GetByPk; it is nullable and
		/// binds as DBNull while unset.
		/// </summary>
		public int? Id
		{
			get { return _Id; }
			set { _Id = value; }
		}


		/// <summary>
		/// The string properties do no checks on set; lengths are enforced only later by Verifica,
		/// when an INSERT or UPDATE command is built.
		/// </summary>
		public string RagSocCliente
		{
			get { return _RagSocCliente; }
			set { _RagSocCliente = value; }
		}


		public string RagSocRivenditore
		{
			get { return _RagSocRivenditore; }
			set { _RagSocRivenditore = value; }
		}


		public string PartIvaCliente
		{
			get { return _PartIvaCliente; }
			set { _PartIvaCliente = value; }
		}


		public string PartIvaRivenditore
		{
			get { return _PartIvaRivenditore; }
			set { _PartIvaRivenditore = value; }
		}


		public string ComuneCliente
		{
			get { return _ComuneCliente; }
			set { _ComuneCliente = value; }
		}


		public string ComuneRivenditore
		{
			get { return _ComuneRivenditore; }
			set { _ComuneRivenditore = value; }
		}


		public string ProvCliente
		{
			get { return _ProvCliente; }
			set { _ProvCliente = value; }
		}


		public string ProvRivenditore
		{
			get { return _ProvRivenditore; }
			set { _ProvRivenditore = value; }
		}


		public string VersioneProgramma
		{
			get { return _VersioneProgramma; }
			set { _VersioneProgramma = value; }
		}


		/// <summary>
		/// Held as text rather than a date, and limited to 10 characters by Verifica.
		/// </summary>
		public string DataScadenza
		{
			get { return _DataScadenza; }
			set { _DataScadenza = value; }
		}


		public string CodiceControllo
		{
			get { return _CodiceControllo; }
			set { _CodiceControllo = value; }
		}


		/// <summary>
		/// Has the widest limit, 500 characters, and is the only string property not preset to
		/// empty by the constructor.
		/// </summary>
		public string Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}

		
		/// <summary>
		/// Returns Id as an int, with a null Id giving 0 because Convert.ToInt32 of a null object
		/// returns 0; for example Id 42 gives 42.
		/// </summary>
		public Int32 NN_Id
        {
            get
            {
                try
                {
                    return Convert.ToInt32(Id);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

		#endregion

		#region "metodi"
		
		/// <summary>
		/// Presets the string fields to empty strings, so unset values bind as an empty string
		/// rather than DBNull; Id and Codice stay null.
		/// </summary>
		public KEY_DatiLicenza() : base()
		{
			_IsNew = true;
			
			_RagSocCliente = "";
			_RagSocRivenditore = "";
			_PartIvaCliente = "";
			_PartIvaRivenditore = "";
			_ComuneCliente = "";
			_ComuneRivenditore = "";
			_ProvCliente = "";
			_ProvRivenditore = "";
			_VersioneProgramma = "";
			_DataScadenza = "";
			_CodiceControllo = "";
		}

		//metodo privato che crea un'entità con gli elementi del reader
		private static KEY_DatiLicenza GetByReaderRow(SqlDataReader rd)
		{
			// Starting from a new object keeps the constructor defaults for DBNull columns, so a
			// NULL text column reads back as an empty string, except Codice, which stays null.
			KEY_DatiLicenza obj = new KEY_DatiLicenza();
				
			        // Each column is read by name, so a result set lacking any of these thirteen
			        // columns makes the indexer throw.
			        if (rd["Id"] != DBNull.Value)
                    {
                            obj.Id = Convert.ToInt32(rd["Id"]);
                    }

               
			        if (rd["RagSocCliente"] != DBNull.Value)
                    {
                            obj.RagSocCliente = Convert.ToString(rd["RagSocCliente"]);
                    }


               
			        if (rd["RagSocRivenditore"] != DBNull.Value)
                    {
                            obj.RagSocRivenditore = Convert.ToString(rd["RagSocRivenditore"]);
                    }


               
			        if (rd["PartIvaCliente"] != DBNull.Value)
                    {
                            obj.PartIvaCliente = Convert.ToString(rd["PartIvaCliente"]);
                    }


               
			        if (rd["PartIvaRivenditore"] != DBNull.Value)
                    {
                            obj.PartIvaRivenditore = Convert.ToString(rd["PartIvaRivenditore"]);
                    }


               
			        if (rd["ComuneCliente"] != DBNull.Value)
                    {
                            obj.ComuneCliente = Convert.ToString(rd["ComuneCliente"]);
                    }


               
			        if (rd["ComuneRivenditore"] != DBNull.Value)
                    {
                            obj.ComuneRivenditore = Convert.ToString(rd["ComuneRivenditore"]);
                    }


               
			        if (rd["ProvCliente"] != DBNull.Value)
                    {
                            obj.ProvCliente = Convert.ToString(rd["ProvCliente"]);
                    }


               
			        if (rd["ProvRivenditore"] != DBNull.Value)
                    {
                            obj.ProvRivenditore = Convert.ToString(rd["ProvRivenditore"]);
                    }


               
			        if (rd["VersioneProgramma"] != DBNull.Value)
                    {
                            obj.VersioneProgramma = Convert.ToString(rd["VersioneProgramma"]);
                    }


               
			        if (rd["DataScadenza"] != DBNull.Value)
                    {
                            obj.DataScadenza = Convert.ToString(rd["DataScadenza"]);
                    }


               
			        if (rd["CodiceControllo"] != DBNull.Value)
                    {
                            obj.CodiceControllo = Convert.ToString(rd["CodiceControllo"]);
                    }


               
			        if (rd["Codice"] != DBNull.Value)
                    {
                            obj.Codice = Convert.ToString(rd["Codice"]);
                    }

               

			// Set through the field to mark the object as an existing row, so Save will run an
			// UPDATE for it.
			obj._IsNew = false;
			return obj;        
		}

		//verifica che l'ordinamento contenga solo nomi di colonna con ASC o DESC
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Null or empty ColsOrder is returned without checking; any other value must match
			// _ordinamentoValido, or ArgumentException is thrown before the text reaches the SQL
			// string.
			if (!String.IsNullOrEmpty(ColsOrder) && !_ordinamentoValido.IsMatch(ColsOrder))
			{
				throw new ArgumentException("Ordinamento non valido");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Loads every row of the table as objects through GetByDataReader.
		/// </summary>
		public static KEY_DatiLicenza_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM KEY_DatiLicenza "));      
		}
		/// <summary>
		/// The ORDER BY text comes from ColsOrder after VerificaOrdinamento, for example
		/// "ProvCliente, RagSocCliente DESC".
		/// </summary>
		public static KEY_DatiLicenza_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM KEY_DatiLicenza ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));      
		}
		/// <summary>
		/// The DataTable variants go through TnetSql.ExecuteReader and skip GetByReaderRow, so the
		/// constructor's empty-string defaults are not applied to their rows.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM KEY_DatiLicenza");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM KEY_DatiLicenza ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		/// <summary>
		/// Assigns cmd a new connection, replacing any it had, opens it and closes and disposes it
		/// in finally. Rows become objects in read order, and exceptions raised inside the try are
		/// rethrown as a plain Exception keeping the message and the inner exception. No rows gives
		/// an empty collection with TotaleRighePerPaginazione at 0.
		/// </summary>
		public static KEY_DatiLicenza_Collection GetByDataReader(SqlCommand cmd)
		{
			KEY_DatiLicenza_Collection obj = new KEY_DatiLicenza_Collection();
			
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;  
			cn.Open();
			// The total row count is taken once, from the first row's totaleRigheQuery column; a
			// missing column, DBNull or a non-Int32 value makes the unboxing cast throw, which the
			// empty catch ignores, leaving 0.
			bool primaRiga = true;          
			try
			{
                rd = cmd.ExecuteReader();
				while (rd.Read())
				{				
					if (primaRiga == true)
					{
						primaRiga = false;
						try
						{
							obj.TotaleRighePerPaginazione = (Int32)(rd["totaleRigheQuery"]);
						}
						catch
						{
						}
					}					
					obj.Add(GetByReaderRow(rd));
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
				// rd stays null when ExecuteReader itself threw, so it is checked before closing.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();
				cn.Dispose();
			}
			return obj; 
		}
      	//Metodo statico per l'ottenimento di un'Entità dal codice giusto
		public static KEY_DatiLicenza GetByPk(object par_Id)
		{
			// Adds a condition on the Id column to the query and returns the first object, or null
			// when nothing comes back.
			KEY_DatiLicenza_Query q = new KEY_DatiLicenza_Query();
			q.AddWhereUguale("Id", par_Id);
			KEY_DatiLicenza_Collection _coll = q.GetCollection();
			if (_coll.Count > 0)
			{
				return _coll[0];
			}
            return null;
		}
		
		/// <summary>
		/// Binds all thirteen fields, Id as Int and the rest as NVarChar, with null becoming
		/// DBNull; because of the constructor defaults, only Id and Codice bind as DBNull on an
		/// object whose properties were never set. One variable is reused for each parameter in
		/// turn.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter SqlParameter;
            if (this.Id == null)
            {
                SqlParameter = new SqlParameter("@Id", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@Id", this.Id);
            }
			// Setting SqlDbType after construction overrides the type the value-based SqlParameter
			// constructor infers.
			SqlParameter.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(SqlParameter);
			if (this.RagSocCliente == null)
            {
                SqlParameter = new SqlParameter("@RagSocCliente", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@RagSocCliente", this.RagSocCliente);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.RagSocRivenditore == null)
            {
                SqlParameter = new SqlParameter("@RagSocRivenditore", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@RagSocRivenditore", this.RagSocRivenditore);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.PartIvaCliente == null)
            {
                SqlParameter = new SqlParameter("@PartIvaCliente", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@PartIvaCliente", this.PartIvaCliente);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.PartIvaRivenditore == null)
            {
                SqlParameter = new SqlParameter("@PartIvaRivenditore", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@PartIvaRivenditore", this.PartIvaRivenditore);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.ComuneCliente == null)
            {
                SqlParameter = new SqlParameter("@ComuneCliente", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@ComuneCliente", this.ComuneCliente);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.ComuneRivenditore == null)
            {
                SqlParameter = new SqlParameter("@ComuneRivenditore", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@ComuneRivenditore", this.ComuneRivenditore);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.ProvCliente == null)
            {
                SqlParameter = new SqlParameter("@ProvCliente", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@ProvCliente", this.ProvCliente);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.ProvRivenditore == null)
            {
                SqlParameter = new SqlParameter("@ProvRivenditore", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@ProvRivenditore", this.ProvRivenditore);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.VersioneProgramma == null)
            {
                SqlParameter = new SqlParameter("@VersioneProgramma", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@VersioneProgramma", this.VersioneProgramma);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.DataScadenza == null)
            {
                SqlParameter = new SqlParameter("@DataScadenza", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@DataScadenza", this.DataScadenza);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.CodiceControllo == null)
            {
                SqlParameter = new SqlParameter("@CodiceControllo", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@CodiceControllo", this.CodiceControllo);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			if (this.Codice == null)
            {
                SqlParameter = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@Codice", this.Codice);
            }
			SqlParameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(SqlParameter);
			
		}

		/// <summary>
		/// Verifica runs before any parameter is added, so an over-long field throws before a
		/// command exists; Id is inserted from the object, not produced by this code.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			SqlCommand SqlCommand = new SqlCommand();
			AddParameters(SqlCommand);
			SqlCommand.CommandText = "INSERT INTO KEY_DatiLicenza(Id, RagSocCliente, RagSocRivenditore, PartIvaCliente, PartIvaRivenditore, ComuneCliente, ComuneRivenditore, ProvCliente, ProvRivenditore, VersioneProgramma, DataScadenza, CodiceControllo, Codice) VALUES (@Id, @RagSocCliente, @RagSocRivenditore, @PartIvaCliente, @PartIvaRivenditore, @ComuneCliente, @ComuneRivenditore, @ProvCliente, @ProvRivenditore, @VersioneProgramma, @DataScadenza, @CodiceControllo, @Codice)";			
			return SqlCommand;
		}


		/// <summary>
		/// Executes the INSERT through TnetSql.ExecuteNonQuery and returns its integer result.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Updates every column except Id, which selects the row in WHERE; Verifica runs first, as
		/// for INSERT.
		/// </summary>
		public SqlCommand GetUpdateCommand() 
		{
			this.Verifica();

			SqlCommand SqlCommand = new SqlCommand();
			AddParameters(SqlCommand);
			SqlCommand.CommandText = "UPDATE KEY_DatiLicenza SET RagSocCliente = @RagSocCliente,RagSocRivenditore = @RagSocRivenditore,PartIvaCliente = @PartIvaCliente,PartIvaRivenditore = @PartIvaRivenditore,ComuneCliente = @ComuneCliente,ComuneRivenditore = @ComuneRivenditore,ProvCliente = @ProvCliente,ProvRivenditore = @ProvRivenditore,VersioneProgramma = @VersioneProgramma,DataScadenza = @DataScadenza,CodiceControllo = @CodiceControllo,Codice = @Codice WHERE Id = @Id";			
			return SqlCommand;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand SqlCommand = new SqlCommand();
            SqlParameter SqlParameter;
            if (this.Id == null)
            {
                SqlParameter = new SqlParameter("@Id", DBNull.Value);
            }
            else
            {
                SqlParameter = new SqlParameter("@Id", this.Id);
            }
			SqlParameter.SqlDbType = SqlDbType.Int;
			SqlCommand.Parameters.Add(SqlParameter);
			SqlCommand.CommandText = "DELETE KEY_DatiLicenza WHERE Id = @Id"; 
			return SqlCommand;
		}


		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		
		/// <summary>
		/// IsNew decides between Insert and Update and is left unchanged afterwards.
		/// </summary>
		public void Save()
		{
			if (this.IsNew) 
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}    
		}

		/// <summary>
		/// Returns the command Save would run, unexecuted and without a connection; building it
		/// still runs Verifica.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew) 
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}    
		}
		/// <summary>
		/// Checks fields in a fixed order and throws a plain Exception for the first one over its
		/// limit, while null and empty strings pass. For example a 12-character PartIvaCliente
		/// throws and 11 characters pass, and a 3-character ProvCliente throws before
		/// VersioneProgramma and later fields are checked.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(this.RagSocCliente) && this.RagSocCliente.Length > 200)
            {
                throw new Exception("Campo RagSocCliente: la lunghezza eccede i 200 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.RagSocRivenditore) && this.RagSocRivenditore.Length > 200)
            {
                throw new Exception("Campo RagSocRivenditore: la lunghezza eccede i 200 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.PartIvaCliente) && this.PartIvaCliente.Length > 11)
            {
                throw new Exception("Campo PartIvaCliente: la lunghezza eccede i 11 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.PartIvaRivenditore) && this.PartIvaRivenditore.Length > 11)
            {
                throw new Exception("Campo PartIvaRivenditore: la lunghezza eccede i 11 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.ComuneCliente) && this.ComuneCliente.Length > 50)
            {
                throw new Exception("Campo ComuneCliente: la lunghezza eccede i 50 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.ComuneRivenditore) && this.ComuneRivenditore.Length > 50)
            {
                throw new Exception("Campo ComuneRivenditore: la lunghezza eccede i 50 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.ProvCliente) && this.ProvCliente.Length > 2)
            {
                throw new Exception("Campo ProvCliente: la lunghezza eccede i 2 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.ProvRivenditore) && this.ProvRivenditore.Length > 2)
            {
                throw new Exception("Campo ProvRivenditore: la lunghezza eccede i 2 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.VersioneProgramma) && this.VersioneProgramma.Length > 16)
            {
                throw new Exception("Campo VersioneProgramma: la lunghezza eccede i 16 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.DataScadenza) && this.DataScadenza.Length > 10)
            {
                throw new Exception("Campo DataScadenza: la lunghezza eccede i 10 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.CodiceControllo) && this.CodiceControllo.Length > 64)
            {
                throw new Exception("Campo CodiceControllo: la lunghezza eccede i 64 caratteri consentiti");
            }
			if (!String.IsNullOrEmpty(this.Codice) && this.Codice.Length > 500)
            {
                throw new Exception("Campo Codice: la lunghezza eccede i 500 caratteri consentiti");
            }
			
		}

        /// <summary>
        /// Returns the same limits Verifica enforces, or -1 for Id and any other name; matching is
        /// case-sensitive, so "codice" gives -1 while "Codice" gives 500.
        /// </summary>
        public static int GetLength(string campo)
        {
            switch (campo)
			{	
            
					case "RagSocCliente":
						return 200;
            
            
					case "RagSocRivenditore":
						return 200;
            
            
					case "PartIvaCliente":
						return 11;
            
            
					case "PartIvaRivenditore":
						return 11;
            
            
					case "ComuneCliente":
						return 50;
            
            
					case "ComuneRivenditore":
						return 50;
            
            
					case "ProvCliente":
						return 2;
            
            
					case "ProvRivenditore":
						return 2;
            
            
					case "VersioneProgramma":
						return 16;
            
            
					case "DataScadenza":
						return 10;
            
            
					case "CodiceControllo":
						return 64;
            
            
					case "Codice":
						return 500;
            
            
            }
            return -1;  		
        }
		
	
		/// <summary> Struct Columns - utilizza i nomi delle colonne in maniera FortementeTipizzata (typesafe) </summary>
		public struct Columns
		{
			/// <summary>
			/// Each value equals the column name used in the SQL text and in GetByReaderRow, so
			/// renaming a column means changing it here as well.
			/// </summary>
			public const string Id = "Id";		
			public const string RagSocCliente = "RagSocCliente";		
			public const string RagSocRivenditore = "RagSocRivenditore";		
			public const string PartIvaCliente = "PartIvaCliente";		
			public const string PartIvaRivenditore = "PartIvaRivenditore";		
			public const string ComuneCliente = "ComuneCliente";		
			public const string ComuneRivenditore = "ComuneRivenditore";		
			public const string ProvCliente = "ProvCliente";		
			public const string ProvRivenditore = "ProvRivenditore";		
			public const string VersioneProgramma = "VersioneProgramma";		
			public const string DataScadenza = "DataScadenza";		
			public const string CodiceControllo = "CodiceControllo";		
			public const string Codice = "Codice";		
			
		}

		#endregion
	}
}
