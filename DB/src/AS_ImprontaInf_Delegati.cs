/*
 * Maps rows of the AS_ImprontaInf_Delegati table to objects and writes them back. Reads go through
 * GetByDataReader, which opens its own connection, runs the given SqlCommand and turns each row
 * into an object with GetByReaderRow. GetByPk, the GetAll collection methods and the lookup of
 * delegates by company code all end there. Writes build commands whose parameters come from
 * AddParameters, after Verifica has checked string lengths, and the IsNew flag makes Save choose
 * between insert and update. Ordering strings are checked against the Columns names before they
 * are joined into SQL text.
 */
using System;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Classe per effettuare validazioni su AS_ImprontaInf_Delegati
	/// </summary>
	public class AS_ImprontaInf_Delegati_Validation
	{

	}	
	
	/// <summary>
	/// Classe Entity: AS_ImprontaInf_Delegati
	/// </summary>
	public class AS_ImprontaInf_Delegati : EntityGeneric
	{
		/// <summary>
		/// Gestione campi tabella: AS_ImprontaInf_Delegati
		/// </summary>

		// Id:int
		private System.Nullable<int> _Id;

		// DescrSintetica:varchar
		private string _DescrSintetica;

		// CodFiscale:varchar
		private string _CodFiscale;

		// TipoSoggetto:varchar
		private string _TipoSoggetto;

		// Cognome:varchar
		private string _Cognome;

		// Nome:varchar
		private string _Nome;

		// Sesso:varchar
		private string _Sesso;

		// ComuneStatoNascita:varchar
		private string _ComuneStatoNascita;

		// Provincia:varchar
		private string _Provincia;

		// DataNascita:datetime
		private System.Nullable<System.DateTime> _DataNascita;

		// Denominazione:varchar
		private string _Denominazione;

		// DomFisc_ComuneStato:varchar
		private string _DomFisc_ComuneStato;

		// DomFisc_Provincia:varchar
		private string _DomFisc_Provincia;

		// DomFisc_FrazVia:varchar
		private string _DomFisc_FrazVia;

		// DomFisc_NumCivico:varchar
		private string _DomFisc_NumCivico;

		// DomFisc_Cap:varchar
		private string _DomFisc_Cap;

		// Variabile di stato
		private bool _IsNew;

		/// <summary>
		/// Null until the row is inserted or read. Save stores the identity returned by Insert
		/// here, and Update and Delete find their row by this value.
		/// </summary>
		public System.Nullable<int> Id
		{
			get {return _Id;} 
			set {_Id = value;} 
		}

		public string DescrSintetica
		{
			get { return _DescrSintetica; }
			set { _DescrSintetica = value; } 
		}

		public string CodFiscale
		{
			get { return _CodFiscale; }
			set { _CodFiscale = value; } 
		}

		public string TipoSoggetto
		{
			get { return _TipoSoggetto; }
			set { _TipoSoggetto = value; } 
		}

		public string Cognome
		{
			get { return _Cognome; }
			set { _Cognome = value; } 
		}

		public string Nome
		{
			get { return _Nome; }
			set { _Nome = value; } 
		}

		public string Sesso
		{
			get { return _Sesso; }
			set { _Sesso = value; } 
		}

		public string ComuneStatoNascita
		{
			get { return _ComuneStatoNascita; }
			set { _ComuneStatoNascita = value; } 
		}

		public string Provincia
		{
			get { return _Provincia; }
			set { _Provincia = value; } 
		}

		/// <summary>
		/// The constructor sets this to 1 January 1900 rather than null, so a new object sends that
		/// date unless it is changed.
		/// </summary>
		public System.Nullable<System.DateTime> DataNascita
		{
			get {return _DataNascita;} 
			set {_DataNascita = value;} 
		}

		/// <summary>
		/// Text view of the same _DataNascita field. Reading formats it through TnetConvert, and
		/// writing converts the text and stores the result in that field, so this property and
		/// DataNascita always show one value.
		/// </summary>
		public string DataNascita_Str
		{
			get {	return TnetConvert.ToDataString(_DataNascita); }
			set {_DataNascita = TnetConvert.ToDatetimeOrNull(value);} 
		}

		public string Denominazione
		{
			get { return _Denominazione; }
			set { _Denominazione = value; } 
		}

		public string DomFisc_ComuneStato
		{
			get { return _DomFisc_ComuneStato; }
			set { _DomFisc_ComuneStato = value; } 
		}

		public string DomFisc_Provincia
		{
			get { return _DomFisc_Provincia; }
			set { _DomFisc_Provincia = value; } 
		}

		public string DomFisc_FrazVia
		{
			get { return _DomFisc_FrazVia; }
			set { _DomFisc_FrazVia = value; } 
		}

		public string DomFisc_NumCivico
		{
			get { return _DomFisc_NumCivico; }
			set { _DomFisc_NumCivico = value; } 
		}

		public string DomFisc_Cap
		{
			get { return _DomFisc_Cap; }
			set { _DomFisc_Cap = value; } 
		}
		
		/// <summary>
        /// Restituisce il valore intero del campo Id. Se il campo è null viene ritornato zero.
        /// </summary>
		public int NN_Id
		{
			// Convert.ToInt32 receives the nullable as an object. A null Id arrives as a null
			// object, which Convert turns into 0 without throwing.
			get 
			{ 
				try 
				{ 
					return Convert.ToInt32(_Id);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
        /// Restituisce il valore del campo DataNascita. Se la conversione non riesce viene ritornato 01/01/1900.
        /// </summary>
		public DateTime NN_DataNascita
		{
			// A null date reaches Convert.ToDateTime as a null object, which yields
			// DateTime.MinValue instead of throwing. The 1900 value is returned only when the
			// conversion itself throws.
			get 
			{ 
				try 
				{ 
					return Convert.ToDateTime(_DataNascita);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}
		/// <summary>
        /// Restituisce true se il record è di tipo nuovo
        /// </summary>
		public bool IsNew
		{
			// True from the constructor, and false once GetByReaderRow loads the object or Save
			// inserts it. Save and GetSaveCommand branch on this flag, so setting it by hand
			// changes which SQL statement runs.
			get { return _IsNew; }
			set { _IsNew = value; } 
		}

		/// <summary>
        /// Costruttore
        /// </summary>
		public AS_ImprontaInf_Delegati()
		{
			// Every object built here starts as new, so its first Save inserts.
			this._IsNew = true;
			
			this._DescrSintetica = "";
			

			this._CodFiscale = "";
			

			// The defaults "F" and "M" are one character each, which fits the 1-character limits
			// that Verifica enforces for TipoSoggetto and Sesso.
			this._TipoSoggetto = "F";
			

			this._Cognome = "";
			

			this._Nome = "";
			

			this._Sesso = "M";
			

			this._ComuneStatoNascita = "";
			

			this._Provincia = "";
			

			// Parsed with the it-IT culture, which reads day before month. "01/01/1900" is 1
			// January 1900 in either order.
			this._DataNascita = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT",false));
			

			this._Denominazione = "";
			

			this._DomFisc_ComuneStato = "";
			

			this._DomFisc_Provincia = "";
			

			this._DomFisc_FrazVia = "";
			

			this._DomFisc_NumCivico = "";
			

			this._DomFisc_Cap = "";
			
		}
		// *********************************************
		// Popolamento oggetto
		// *********************************************
		/// <summary>
		/// Popola l'oggetto con i valori forniti da una riga del DataReader sul Db
		/// </summary>
		/// <param name="rd"> DataReader di riga sul DB da cui leggere i campi </param>
		/// <returns>AS_ImprontaInf_Delegati</returns>
		private static AS_ImprontaInf_Delegati GetByReaderRow(SqlDataReader rd)
		{
			// Starts from the constructor defaults, so a column that is NULL in the database
			// leaves its default in place. For example, a NULL Sesso reads back as "M" and a NULL
			// DataNascita as 1 January 1900; only Id stays null.
			AS_ImprontaInf_Delegati o = new AS_ImprontaInf_Delegati();

			
				// Looking up a column by name throws if the column is absent, so the command must
				// return every column of the table. GetByDataReader then rethrows that error as a
				// plain Exception.
				if ( rd["Id"] != System.DBNull.Value )
				{
					o.Id = Convert.ToInt32(rd["Id"]);
				}

				if ( rd["DescrSintetica"] != System.DBNull.Value )
				{
					o.DescrSintetica = Convert.ToString(rd["DescrSintetica"]);
				}

				if ( rd["CodFiscale"] != System.DBNull.Value )
				{
					o.CodFiscale = Convert.ToString(rd["CodFiscale"]);
				}

				if ( rd["TipoSoggetto"] != System.DBNull.Value )
				{
					o.TipoSoggetto = Convert.ToString(rd["TipoSoggetto"]);
				}

				if ( rd["Cognome"] != System.DBNull.Value )
				{
					o.Cognome = Convert.ToString(rd["Cognome"]);
				}

				if ( rd["Nome"] != System.DBNull.Value )
				{
					o.Nome = Convert.ToString(rd["Nome"]);
				}

				if ( rd["Sesso"] != System.DBNull.Value )
				{
					o.Sesso = Convert.ToString(rd["Sesso"]);
				}

				if ( rd["ComuneStatoNascita"] != System.DBNull.Value )
				{
					o.ComuneStatoNascita = Convert.ToString(rd["ComuneStatoNascita"]);
				}

				if ( rd["Provincia"] != System.DBNull.Value )
				{
					o.Provincia = Convert.ToString(rd["Provincia"]);
				}

				if ( rd["DataNascita"] != System.DBNull.Value )
				{
					o.DataNascita = Convert.ToDateTime(rd["DataNascita"]);
				}

				if ( rd["Denominazione"] != System.DBNull.Value )
				{
					o.Denominazione = Convert.ToString(rd["Denominazione"]);
				}

				if ( rd["DomFisc_ComuneStato"] != System.DBNull.Value )
				{
					o.DomFisc_ComuneStato = Convert.ToString(rd["DomFisc_ComuneStato"]);
				}

				if ( rd["DomFisc_Provincia"] != System.DBNull.Value )
				{
					o.DomFisc_Provincia = Convert.ToString(rd["DomFisc_Provincia"]);
				}

				if ( rd["DomFisc_FrazVia"] != System.DBNull.Value )
				{
					o.DomFisc_FrazVia = Convert.ToString(rd["DomFisc_FrazVia"]);
				}

				if ( rd["DomFisc_NumCivico"] != System.DBNull.Value )
				{
					o.DomFisc_NumCivico = Convert.ToString(rd["DomFisc_NumCivico"]);
				}

				if ( rd["DomFisc_Cap"] != System.DBNull.Value )
				{
					o.DomFisc_Cap = Convert.ToString(rd["DomFisc_Cap"]);
				}

			
			
			// Marks the object as already stored, so a later Save runs UPDATE on its Id.
			o.IsNew = false;

			return o;
		}
		
		// *********************************************
		// Restituzione collection
		// *********************************************
		/// <summary>
		/// Restituisce la collection di tutti gli elementi
		/// </summary>
		public static AS_ImprontaInf_Delegati_Collection GetAllCollection()
		{
			// An empty table gives an empty collection, not null.
			return GetByDataReader(new SqlCommand("SELECT * FROM " + "AS_ImprontaInf_Delegati" + " "));
		}
		/// <summary>
		/// Restituisce la collection di tutti gli elementi ordinati per campi specificati
		/// </summary>
		public static AS_ImprontaInf_Delegati_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is joined into the SQL text as given, so it is checked first. A bad value
			// throws ArgumentException before any connection is opened.
			VerificaOrdinamento(ColsOrder);
			return GetByDataReader(new SqlCommand("SELECT * FROM " + "AS_ImprontaInf_Delegati" + " " + "ORDER BY " + ColsOrder + " "));
		}
		/// <summary>
		/// Restituisce datatable di tutti gli elementi
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			// Runs through TnetSql instead of GetByDataReader, so the rows come back as a
			// DataTable and no entity objects are built.
			return TnetSql.ExecuteReader("SELECT * FROM " + "AS_ImprontaInf_Delegati");
		}
		/// <summary>
		/// Restituisce datatable di tutti gli elementi ordinati per campi specificati
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Same check as in GetAllCollection_Ord before the text is joined into the query.
			VerificaOrdinamento(ColsOrder);
			return TnetSql.ExecuteReader("SELECT * FROM " + "AS_ImprontaInf_Delegati" + " " + "ORDER BY " + ColsOrder + " ");
		}
		/// <summary>
		/// Verifica che l'ordinamento contenga solo colonne della tabella, seguite eventualmente da ASC o DESC
		/// </summary>
		private static void VerificaOrdinamento(string ColsOrder)
		{
			// The whitelist is built from Columns. A new table column must be added here as well
			// before it can be used for sorting.
			string[] _colonne = new string[] { Columns.Id, Columns.DescrSintetica, Columns.CodFiscale, Columns.TipoSoggetto, Columns.Cognome, Columns.Nome, Columns.Sesso, Columns.ComuneStatoNascita, Columns.Provincia, Columns.DataNascita, Columns.Denominazione, Columns.DomFisc_ComuneStato, Columns.DomFisc_Provincia, Columns.DomFisc_FrazVia, Columns.DomFisc_NumCivico, Columns.DomFisc_Cap };
			// Null becomes an empty string, and splitting that yields one empty part with no
			// tokens, which throws. A null or empty ordering is therefore rejected, and so is a
			// trailing comma such as "Nome,".
			foreach (string _parte in (ColsOrder ?? "").Split(','))
			{
				string[] _token = _parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				// Each comma-separated part must be a column name, optionally followed by one
				// direction word. "Cognome DESC, Nome" passes as ["Cognome","DESC"] and ["Nome"].
				// "Nome DESC NULLS" has three tokens and fails.
				bool _valido = _token.Length >= 1 && _token.Length <= 2;
				if (_valido)
				{
					// Brackets are stripped and the comparison ignores case, so "[cognome]"
					// matches Cognome.
					string _nome = _token[0].Trim('[', ']');
					_valido = Array.Exists(_colonne, c => string.Equals(c, _nome, StringComparison.OrdinalIgnoreCase));
				}
				if (_valido && _token.Length == 2)
				{
					// The second token is accepted only if it is ASC or DESC, in any letter case.
					_valido = string.Equals(_token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(_token[1], "DESC", StringComparison.OrdinalIgnoreCase);
				}
				if (!_valido)
				{
					// The message carries the whole ordering string, not just the part that
					// failed.
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				}
			}
		}
		/// <summary>
		/// Restituisce collection a partire dal risultato di una query SqlCommand
		/// </summary>
		public static AS_ImprontaInf_Delegati_Collection GetByDataReader(SqlCommand cmd)
		{
			// Each call opens and closes its own connection. The command's Connection property is
			// overwritten, so any connection the caller set is replaced.
			AS_ImprontaInf_Delegati_Collection _coll = new AS_ImprontaInf_Delegati_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			
			bool _first = true;
			
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (_first) 
					{
						_first = false;
						try
						{
							// Only the first row is checked for a totaleRigheQuery column, which
							// paged queries supply. For plain queries this lookup throws, the
							// error is swallowed and TotaleRighePerPaginazione stays 0. It is also
							// 0 when there are no rows.
							_coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{}
					}
		       		// Rows are added in the order the reader returns them, so any ORDER BY in the
		       		// command is kept.
		       		_coll.Add(GetByReaderRow(rd));
					
				}
			}
			catch (System.Data.SqlClient.SqlException sqlexc)
			{
				// Both catch blocks rethrow as a plain Exception, keeping the same message and the
				// original error as InnerException. Callers therefore see System.Exception rather
				// than SqlException.
				throw new System.Exception(sqlexc.Message, sqlexc);
			}
			catch (Exception prgexc)
			{
				throw new System.Exception(prgexc.Message, prgexc);
			}
			finally
			{
				// Runs on both success and failure. The reader is closed before the connection is
				// closed and disposed.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return _coll;
		}
		
		// *********************************************
		// GetByPk
		// *********************************************
		/// <summary>
		/// Restituisce l'oggetto AS_ImprontaInf_Delegati sulla base della chiave primaria
		/// </summary>
		public static AS_ImprontaInf_Delegati GetByPk(Object par_Id)
		{
		
		    // Filters on the Id column through the query class and reuses its GetCollection, which
		    // ends in GetByDataReader.
		    AS_ImprontaInf_Delegati_Query _q = new AS_ImprontaInf_Delegati_Query();
		
		    _q.AddWhereUguale("Id", par_Id);

			AS_ImprontaInf_Delegati_Collection _coll = _q.GetCollection();
			// No match gives null, so callers must check the result. If several rows match, the
			// first one returned is used.
			if (_coll.Count > 0)
			{
			    return _coll[0];
			}
			else
			{				
				return null;
			}
		}		
		
		// *********************************************
		// Aggiunta parametri
		// *********************************************
		/// <summary>
		/// Aggiunge parametri all'oggetto SqlCommand
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			// Every column becomes a parameter, including @Id. The insert and update texts refer
			// to these names, so renaming a parameter here means renaming it in both texts.
			SqlParameter _Parameter;

			// Parametro: Id, Tipo:int ***************
			
			if(_Id == null)
			{
				
				// A null field is sent as DBNull. The SqlDbType set after each branch keeps the
				// parameter typed even when its value is DBNull.
				_Parameter = new SqlParameter("@Id", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Id", _Id);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DescrSintetica, Tipo:varchar ***************
			
			if(_DescrSintetica == null)
			{
				
				_Parameter = new SqlParameter("@DescrSintetica", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@DescrSintetica", _DescrSintetica);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: CodFiscale, Tipo:varchar ***************
			
			if(_CodFiscale == null)
			{
				
				_Parameter = new SqlParameter("@CodFiscale", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@CodFiscale", _CodFiscale);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: TipoSoggetto, Tipo:varchar ***************
			
			if(_TipoSoggetto == null)
			{
				
				_Parameter = new SqlParameter("@TipoSoggetto", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@TipoSoggetto", _TipoSoggetto);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: Cognome, Tipo:varchar ***************
			
			if(_Cognome == null)
			{
				
				_Parameter = new SqlParameter("@Cognome", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Cognome", _Cognome);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: Nome, Tipo:varchar ***************
			
			if(_Nome == null)
			{
				
				_Parameter = new SqlParameter("@Nome", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Nome", _Nome);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: Sesso, Tipo:varchar ***************
			
			if(_Sesso == null)
			{
				
				_Parameter = new SqlParameter("@Sesso", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Sesso", _Sesso);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: ComuneStatoNascita, Tipo:varchar ***************
			
			if(_ComuneStatoNascita == null)
			{
				
				_Parameter = new SqlParameter("@ComuneStatoNascita", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@ComuneStatoNascita", _ComuneStatoNascita);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: Provincia, Tipo:varchar ***************
			
			if(_Provincia == null)
			{
				
				_Parameter = new SqlParameter("@Provincia", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Provincia", _Provincia);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DataNascita, Tipo:datetime ***************
						
			if(_DataNascita == null)
			{
				
				_Parameter = new SqlParameter("@DataNascita", System.DBNull.Value);	
			}
			else
			{
				
				// In this branch the nullable holds a value, so the DateTime itself is sent.
				_Parameter = new SqlParameter("@DataNascita", _DataNascita);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: Denominazione, Tipo:varchar ***************
			
			if(_Denominazione == null)
			{
				
				_Parameter = new SqlParameter("@Denominazione", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Denominazione", _Denominazione);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DomFisc_ComuneStato, Tipo:varchar ***************
			
			if(_DomFisc_ComuneStato == null)
			{
				
				_Parameter = new SqlParameter("@DomFisc_ComuneStato", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@DomFisc_ComuneStato", _DomFisc_ComuneStato);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DomFisc_Provincia, Tipo:varchar ***************
			
			if(_DomFisc_Provincia == null)
			{
				
				_Parameter = new SqlParameter("@DomFisc_Provincia", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@DomFisc_Provincia", _DomFisc_Provincia);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DomFisc_FrazVia, Tipo:varchar ***************
			
			if(_DomFisc_FrazVia == null)
			{
				
				_Parameter = new SqlParameter("@DomFisc_FrazVia", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@DomFisc_FrazVia", _DomFisc_FrazVia);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DomFisc_NumCivico, Tipo:varchar ***************
			
			if(_DomFisc_NumCivico == null)
			{
				
				_Parameter = new SqlParameter("@DomFisc_NumCivico", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@DomFisc_NumCivico", _DomFisc_NumCivico);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
			// Parametro: DomFisc_Cap, Tipo:varchar ***************
			
			if(_DomFisc_Cap == null)
			{
				
				_Parameter = new SqlParameter("@DomFisc_Cap", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@DomFisc_Cap", _DomFisc_Cap);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_Parameter);
			
        }
		
		// *********************************************
		// GetInsertCommand
		// *********************************************
		
		public SqlCommand GetInsertCommand()
		{
			// Length checks run before any parameter is built, so a field that is too long throws
			// before the database is touched.
			Verifica();

			SqlCommand _cmd = new SqlCommand();
			
			this.AddParameters(_cmd);
    		// Id is left out of the column list because the database assigns it. SELECT @@IDENTITY
    		// then returns the last identity value created in the session, which Insert reads as a
    		// scalar.
    		_cmd.CommandText = "INSERT INTO AS_ImprontaInf_Delegati(DescrSintetica, CodFiscale, TipoSoggetto, Cognome, Nome, Sesso, ComuneStatoNascita, Provincia, DataNascita, Denominazione, DomFisc_ComuneStato, DomFisc_Provincia, DomFisc_FrazVia, DomFisc_NumCivico, DomFisc_Cap) VALUES (@DescrSintetica, @CodFiscale, @TipoSoggetto, @Cognome, @Nome, @Sesso, @ComuneStatoNascita, @Provincia, @DataNascita, @Denominazione, @DomFisc_ComuneStato, @DomFisc_Provincia, @DomFisc_FrazVia, @DomFisc_NumCivico, @DomFisc_Cap) SELECT @@IDENTITY ";
			return _cmd;
		}

		/// <summary>
		/// Inserisce il record corrente nella tabella AS_ImprontaInf_Delegati e restituisce il valore Int
        /// corrispondente alla PK identity generata dal database.
        /// </summary>
		public int Insert()
		{
			// The scalar is converted through its text form into an int, which becomes the new Id
			// in Save.
			return Convert.ToInt32(TnetSql.ExecuteScalar(this.GetInsertCommand()).ToString());
		}

		/// <summary>
        /// Genera il comando di update
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			// Update uses the same length rules as insert, so it cannot write values that an
			// insert would refuse.
			Verifica();

			SqlCommand _cmd = new SqlCommand();
			this.AddParameters(_cmd);
    		// Every non-key column is rewritten from the current fields, so saving a loaded object
    		// writes back all of its values. When Id is null, the condition matches no row under
    		// SQL Server's default ANSI_NULLS behaviour.
    		_cmd.CommandText = "UPDATE AS_ImprontaInf_Delegati SET DescrSintetica = @DescrSintetica,CodFiscale = @CodFiscale,TipoSoggetto = @TipoSoggetto,Cognome = @Cognome,Nome = @Nome,Sesso = @Sesso,ComuneStatoNascita = @ComuneStatoNascita,Provincia = @Provincia,DataNascita = @DataNascita,Denominazione = @Denominazione,DomFisc_ComuneStato = @DomFisc_ComuneStato,DomFisc_Provincia = @DomFisc_Provincia,DomFisc_FrazVia = @DomFisc_FrazVia,DomFisc_NumCivico = @DomFisc_NumCivico,DomFisc_Cap = @DomFisc_Cap WHERE Id = @Id";
			return _cmd;
		}
		/// <summary>
        /// Update sul database
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
        /// Restituisce il comando di cancellazione
        /// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand _cmd = new SqlCommand();
			SqlParameter _Parameter;
			// Null is handled as in AddParameters. With a null Id, the condition Id = NULL matches
			// no row, so nothing is deleted.
			if(_Id == null)
			{
				
				_Parameter = new SqlParameter("@Id", System.DBNull.Value);	
			}
			else
			{
				
				_Parameter = new SqlParameter("@Id", _Id);	
			}
			_Parameter.SqlDbType = System.Data.SqlDbType.Int;
			_cmd.Parameters.Add(_Parameter);
			// Only the key is sent; the other fields play no part in the delete.
			_cmd.CommandText = "DELETE AS_ImprontaInf_Delegati WHERE Id = @Id";
			return _cmd;
		}
		/// <summary>
        /// Cancella il record corrente nel database
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}
		/// <summary>
		/// Se IsNew == true allora effettua l'Insert dell'oggetto nel database, altrimenti l'Update
		/// </summary>
		public void Save()
		{
			// A new object is inserted, then its generated Id is stored and the flag is cleared.
			// Calling Save twice therefore inserts once and then updates.
			if (this.IsNew)
			{
				this.Id = this.Insert();
				this.IsNew = false;
			}
			else
			{
				this.Update();
			}
		}
		/// <summary>
		/// Ritorna SaveCommand - InsertCommand se IsNew == true, altrimenti UpdateCommand
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Only builds the command. Unlike Save, it neither runs the command nor updates Id or
			// IsNew, so a caller who runs an insert command must set both to avoid inserting
			// again.
			if (this.IsNew)
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}
		}

		// *************************
		// Verifica
		// *************************
		/// <summary>
		/// Verifica il rispetto dei vincoli di lunghezza database. Solleva un'eccezione se un dato eccede la lunghezza consentita.
		/// </summary>
		private void Verifica()
		{
			
			
			// Null and empty strings are skipped. Checks run in column order and stop at the first
			// field that is too long: a 17-character CodFiscale, for example, throws with the
			// CodFiscale message.
			if (!string.IsNullOrEmpty(this._DescrSintetica))
			{
				if (this._DescrSintetica.Length > 100)
				{
					throw new Exception("Campo DescrSintetica: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._CodFiscale))
			{
				if (this._CodFiscale.Length > 16)
				{
					throw new Exception("Campo CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
				}
			}
			
			// Only the string columns have limits here; Id and DataNascita are not checked.
			if (!string.IsNullOrEmpty(this._TipoSoggetto))
			{
				if (this._TipoSoggetto.Length > 1)
				{
					throw new Exception("Campo TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._Cognome))
			{
				if (this._Cognome.Length > 60)
				{
					throw new Exception("Campo Cognome: la lunghezza eccede i 60 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._Nome))
			{
				if (this._Nome.Length > 60)
				{
					throw new Exception("Campo Nome: la lunghezza eccede i 60 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._Sesso))
			{
				if (this._Sesso.Length > 1)
				{
					throw new Exception("Campo Sesso: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._ComuneStatoNascita))
			{
				if (this._ComuneStatoNascita.Length > 40)
				{
					throw new Exception("Campo ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._Provincia))
			{
				if (this._Provincia.Length > 2)
				{
					throw new Exception("Campo Provincia: la lunghezza eccede i 2 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._Denominazione))
			{
				if (this._Denominazione.Length > 60)
				{
					throw new Exception("Campo Denominazione: la lunghezza eccede i 60 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._DomFisc_ComuneStato))
			{
				if (this._DomFisc_ComuneStato.Length > 40)
				{
					throw new Exception("Campo DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._DomFisc_Provincia))
			{
				if (this._DomFisc_Provincia.Length > 2)
				{
					throw new Exception("Campo DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._DomFisc_FrazVia))
			{
				if (this._DomFisc_FrazVia.Length > 35)
				{
					throw new Exception("Campo DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._DomFisc_NumCivico))
			{
				if (this._DomFisc_NumCivico.Length > 6)
				{
					throw new Exception("Campo DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
				}
			}
			
			if (!string.IsNullOrEmpty(this._DomFisc_Cap))
			{
				if (this._DomFisc_Cap.Length > 5)
				{
					throw new Exception("Campo DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");
				}
			}
			
			
		}
		
		/// <summary>
		/// Restituisce dimensione massima campoper il campo indicato come parametro
		/// </summary>
		public static int GetLength(string campo)
		{
			
			
			// Uses the same limits as Verifica. The name comparison is exact and case-sensitive,
			// and any other name, including Id and DataNascita, returns -1.
			if(campo == "DescrSintetica")
			{
				return 100;
			}	
			
			if(campo == "CodFiscale")
			{
				return 16;
			}	
			
			if(campo == "TipoSoggetto")
			{
				return 1;
			}	
			
			if(campo == "Cognome")
			{
				return 60;
			}	
			
			if(campo == "Nome")
			{
				return 60;
			}	
			
			if(campo == "Sesso")
			{
				return 1;
			}	
			
			if(campo == "ComuneStatoNascita")
			{
				return 40;
			}	
			
			if(campo == "Provincia")
			{
				return 2;
			}	
			
			if(campo == "Denominazione")
			{
				return 60;
			}	
			
			if(campo == "DomFisc_ComuneStato")
			{
				return 40;
			}	
			
			if(campo == "DomFisc_Provincia")
			{
				return 2;
			}	
			
			if(campo == "DomFisc_FrazVia")
			{
				return 35;
			}	
			
			if(campo == "DomFisc_NumCivico")
			{
				return 6;
			}	
			
			if(campo == "DomFisc_Cap")
			{
				return 5;
			}	
			return -1;
		}
		
		/// <summary>
		/// Struttura contenente i nomi di ogni colonna di AS_ImprontaInf_Delegati
		/// </summary>
		public struct Columns
		{
			/// <summary>
			/// These constants feed the ordering whitelist in VerificaOrdinamento, so each must
			/// match a real column name.
			/// </summary>
			public const string Id = "Id";

			public const string DescrSintetica = "DescrSintetica";

			public const string CodFiscale = "CodFiscale";

			public const string TipoSoggetto = "TipoSoggetto";

			public const string Cognome = "Cognome";

			public const string Nome = "Nome";

			public const string Sesso = "Sesso";

			public const string ComuneStatoNascita = "ComuneStatoNascita";

			public const string Provincia = "Provincia";

			public const string DataNascita = "DataNascita";

			public const string Denominazione = "Denominazione";

			public const string DomFisc_ComuneStato = "DomFisc_ComuneStato";

			public const string DomFisc_Provincia = "DomFisc_Provincia";

			public const string DomFisc_FrazVia = "DomFisc_FrazVia";

			public const string DomFisc_NumCivico = "DomFisc_NumCivico";

			public const string DomFisc_Cap = "DomFisc_Cap";

		}
		
		/// <summary>
		/// Struttura contenente i nomi dei campi fix
		/// </summary>
		public struct ColumnsFix
		{

			/// <summary>
			/// A property name, not a table column. It is absent from Columns and so cannot be used
			/// for ordering.
			/// </summary>
			public const string DataNascita_Str = "DataNascita_Str";

		}
		//***************************
		// GetMax
		//***************************
		/// <summary>
        /// Restituisce il valore massimo di Id
		/// </summary>
        public static int GetMax()
        {
           // isnull turns the empty-table case into 0, so Rows[0] always exists. Field<int> needs
           // the maximum to be an int, which matches the int type of Id.
           return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max(id),0) AS massimo FROM  AS_ImprontaInf_Delegati ").Rows[0].Field<int>(0).ToString());
        }

		//***********************************
		// procedure native
		//***********************************
		/// <summary>
		/// Restituisce la lista dei delegati per Ditta Impronta Informatica
		/// </summary>
		public static AS_ImprontaInf_Delegati_Collection GetDelegatiByCodDittaImprInf(string codiceDittaImprInf)
        {
			// Joins through the link table AS_ImprontaInf_DitteDelegati on IdDelegato, so a
			// delegate appears once for each matching link row. Only columns of
			// AS_ImprontaInf_Delegati are selected, which matches what GetByReaderRow reads.
			SqlCommand _cmd = new SqlCommand("SELECT AS_ImprontaInf_Delegati.*\r\nFROM AS_ImprontaInf_DitteDelegati AS DI INNER JOIN AS_ImprontaInf_Delegati \r\n    ON DI.IdDelegato = AS_ImprontaInf_Delegati.Id\r\nWHERE DI.CodiceAnagrafeDittaImprInf = @codiceDittaImprInf");
				SqlParameter _Parameter;
			
			// @codiceDittaImprInf: Codice Anagrafe
			_Parameter = new SqlParameter("@codiceDittaImprInf",codiceDittaImprInf);
			_Parameter.SqlDbType = System.Data.SqlDbType.VarChar;
			_cmd.Parameters.Add(_Parameter);
            
            		
			// The join does not select totaleRigheQuery, so TotaleRighePerPaginazione on the
			// result stays 0.
			AS_ImprontaInf_Delegati_Collection _coll = GetByDataReader(_cmd);
			// A company with no linked delegates gives null rather than an empty collection,
			// unlike GetAllCollection, so callers must check for null.
			if (_coll.Count > 0)
			{
			    return _coll;
			}
			else
			{
			    return null;
			}
        }
	}
}
