/*
 * Maps rows of the AS_RicevutePacchetti table to objects and back through SqlClient. Every read
 * ends in GetByDataReader, which runs a command on a connection it opens itself and builds one
 * object per row with GetByReaderRow; the query class, GetByPk, GetByCodicelotto and the GetAll
 * methods all go through it or through TnetSql. Writes go the other way: Verifica checks string
 * lengths, AddParameters binds every field, and Insert, Update or Delete run the command through
 * TnetSql. The IsNew flag, true on construction and false on rows read back, decides whether Save
 * inserts or updates.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	public class AS_RicevutePacchetti : EntityGeneric
	{
		/// <summary>
		/// Column names as they appear in the table, usable in place of string literals when
		/// building filters or orderings.
		/// </summary>
		public struct Columns
		{
			public const string Id_Ricevuta = "Id_Ricevuta";
			public const string TipoRicevuta = "TipoRicevuta";
			public const string Codicelotto = "Codicelotto";
			public const string CodiceDitta = "CodiceDitta";
			public const string TipoDocumento = "TipoDocumento";
			public const string ClasseRaggruppamento = "ClasseRaggruppamento";
			public const string Esito = "Esito";
			public const string DataCreazione = "DataCreazione";
			public const string CodiceAnagraficaDittaImprontaInf = "CodiceAnagraficaDittaImprontaInf";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string FileXml = "FileXml";
			public const string IdCampo = "IdCampo";
		}

		/// <summary>
		/// Name of the text form of the creation date, which has no column of its own.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataCreazione_Str = "DataCreazione_Str";
		}

		/// <summary>
		/// Every column is held as nullable here; null stands for DBNull both when rows are read
		/// and when parameters are bound.
		/// </summary>
		private int? _Id_Ricevuta;
		private string _TipoRicevuta;
		private int? _Codicelotto;
		private string _CodiceDitta;
		private int? _TipoDocumento;
		private string _ClasseRaggruppamento;
		private string _Esito;
		private DateTime? _DataCreazione;
		private string _CodiceAnagraficaDittaImprontaInf;
		private int? _CodiceCategoria;
		private string _FileXml;
		private int? _IdCampo;

		public int? Id_Ricevuta
		{
			get { return _Id_Ricevuta; }
			set {_Id_Ricevuta = value;}
		}
		public string TipoRicevuta
		{
			get { return _TipoRicevuta; }
			set {_TipoRicevuta = value;}
		}
		public int? Codicelotto
		{
			get { return _Codicelotto; }
			set {_Codicelotto = value;}
		}
		public string CodiceDitta
		{
			get { return _CodiceDitta; }
			set {_CodiceDitta = value;}
		}
		public int? TipoDocumento
		{
			get { return _TipoDocumento; }
			set {_TipoDocumento = value;}
		}
		public string ClasseRaggruppamento
		{
			get { return _ClasseRaggruppamento; }
			set {_ClasseRaggruppamento = value;}
		}
		public string Esito
		{
			get { return _Esito; }
			set {_Esito = value;}
		}
		public DateTime? DataCreazione
		{
			get { return _DataCreazione; }
			set {_DataCreazione = value;}
		}
		/// <summary>
		/// Text view of DataCreazione; both directions go through TnetConvert, and the setter
		/// writes the same field, so the two properties always reflect one value.
		/// </summary>
		public string DataCreazione_Str
		{
			get { return TnetConvert.ToDataString(_DataCreazione); }
			set { _DataCreazione = TnetConvert.ToDatetimeOrNull(value); }
		}
		public string CodiceAnagraficaDittaImprontaInf
		{
			get { return _CodiceAnagraficaDittaImprontaInf; }
			set {_CodiceAnagraficaDittaImprontaInf = value;}
		}
		public int? CodiceCategoria
		{
			get { return _CodiceCategoria; }
			set {_CodiceCategoria = value;}
		}
		public string FileXml
		{
			get { return _FileXml; }
			set {_FileXml = value;}
		}
		public int? IdCampo
		{
			get { return _IdCampo; }
			set {_IdCampo = value;}
		}

		/// <summary>
		/// A null value boxes to a null object, which Convert.ToInt32 turns into 0, so each NN_
		/// integer property gives 0 instead of null; the catch returns 0 only if the conversion
		/// itself throws.
		/// </summary>
		public int NN_Id_Ricevuta
		{
			get 
            {
                try
                {
                    return Convert.ToInt32(_Id_Ricevuta);
                }
                catch
                {
                    return 0;
                }
            }
		}
        public int NN_Codicelotto
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Codicelotto);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public int NN_TipoDocumento
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_TipoDocumento);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// A null value reaches Convert.ToDateTime as a null object and comes back as
        /// DateTime.MinValue; the 1900-01-01 fallback applies only when the conversion throws.
        /// </summary>
        public DateTime NN_DataCreazione
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_DataCreazione);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }
        public int NN_CodiceCategoria
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodiceCategoria);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public int NN_IdCampo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_IdCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }

		/// <summary>
		/// True from the constructor until GetByReaderRow sets it false; Save and GetSaveCommand
		/// branch on it, so an object built by hand for an existing row needs IsNew set to false to
		/// produce an UPDATE.
		/// </summary>
		private bool _IsNew;
		public bool IsNew
		{
			get {return _IsNew;}
			set {_IsNew = value;}
		}
		public AS_RicevutePacchetti()
		{
			_IsNew = true;
		}
		/// <summary>
		/// Expects all twelve columns in the reader, since the indexer throws when a name is
		/// missing, so any SELECT feeding this must return every column. DBNull leaves the property
		/// null: a row with Esito NULL and Codicelotto 12 gives Esito null and Codicelotto 12.
		/// </summary>
		private static AS_RicevutePacchetti GetByReaderRow(SqlDataReader rd)
		{
			AS_RicevutePacchetti o = new AS_RicevutePacchetti();
			if (rd["Id_Ricevuta"] != DBNull.Value)
			{
				o.Id_Ricevuta = Convert.ToInt32(rd["Id_Ricevuta"]);
			}
			if (rd["TipoRicevuta"] != DBNull.Value)
			{
				o.TipoRicevuta = Convert.ToString(rd["TipoRicevuta"]);
			}
			if (rd["Codicelotto"] != DBNull.Value)
			{
				o.Codicelotto = Convert.ToInt32(rd["Codicelotto"]);
			}
			if (rd["CodiceDitta"] != DBNull.Value)
			{
				o.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
			if (rd["TipoDocumento"] != DBNull.Value)
			{
				o.TipoDocumento = Convert.ToInt32(rd["TipoDocumento"]);
			}
			if (rd["ClasseRaggruppamento"] != DBNull.Value)
			{
				o.ClasseRaggruppamento = Convert.ToString(rd["ClasseRaggruppamento"]);
			}
			if (rd["Esito"] != DBNull.Value)
			{
				o.Esito = Convert.ToString(rd["Esito"]);
			}
			if (rd["DataCreazione"] != DBNull.Value)
			{
				o.DataCreazione = Convert.ToDateTime(rd["DataCreazione"]);
			}
			if (rd["CodiceAnagraficaDittaImprontaInf"] != DBNull.Value)
			{
				o.CodiceAnagraficaDittaImprontaInf = Convert.ToString(rd["CodiceAnagraficaDittaImprontaInf"]);
			}
			if (rd["CodiceCategoria"] != DBNull.Value)
			{
				o.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			}
			if (rd["FileXml"] != DBNull.Value)
			{
				o.FileXml = Convert.ToString(rd["FileXml"]);
			}
			if (rd["IdCampo"] != DBNull.Value)
			{
				o.IdCampo = Convert.ToInt32(rd["IdCampo"]);
			}
			// Marks the object as stored so a later Save issues an UPDATE keyed on Id_Ricevuta.
			o.IsNew = false;
			return o;
		}
		/// <summary>
		/// The order text is spliced into the SQL instead of being bound as a parameter, so a
		/// non-null value must match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, case-insensitively, or an
		/// ArgumentException is thrown; null is returned unchanged.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}
		public static AS_RicevutePacchetti_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM AS_RicevutePacchetti ");
			return GetByDataReader(cmd);
		}
		public static AS_RicevutePacchetti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM AS_RicevutePacchetti " +
							"ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_RicevutePacchetti");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_RicevutePacchetti " +
							"ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		/// <summary>
		/// The command arrives without a connection and gets one here, opened from
		/// TnetSql.ConnectionString and closed before returning. The result is a new collection,
		/// empty when no row matches, never null.
		/// </summary>
		public static AS_RicevutePacchetti_Collection GetByDataReader(SqlCommand cmd)
		{
			 AS_RicevutePacchetti_Collection c = new  AS_RicevutePacchetti_Collection();
			SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = con;
			con.Open();
			bool primo = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Only the first row is probed for totaleRigheQuery, a total-count column a
					// paged query can add; when the column is absent or not an int the empty catch
					// leaves TotaleRighePerPaginazione at 0.
					if (primo) 
					{ primo = false;
						try { c.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch {}
					}
					c.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlEx)
			{
				// SqlException and any other error are rethrown as plain Exception with the same
				// message, keeping the original as InnerException.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Runs on success and failure alike, so the reader and the connection are released
				// even when reading throws.
				if (rd != null && !rd.IsClosed) { rd.Close(); }
				con.Close();
				con.Dispose();
			}
			return c;
		}
		/// <summary>
		/// Returns the first matching row or null when there is none; the key is passed to the
		/// query as the object received.
		/// </summary>
		public static AS_RicevutePacchetti  GetByPk(object par_Id_Ricevuta)
		{
			AS_RicevutePacchetti_Query q = new AS_RicevutePacchetti_Query();
			q.AddWhereUguale("Id_Ricevuta", par_Id_Ricevuta);
			AS_RicevutePacchetti_Collection coll = q.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}
		/// <summary>
		/// Binds all twelve fields with fixed SqlDbType values, mapping null to DBNull.Value;
		/// INSERT and UPDATE both use the full set. NVarChar parameters get no Size, so their
		/// length comes from the value.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter par_Id_Ricevuta;
			if ( ! _Id_Ricevuta.HasValue )
			{
				par_Id_Ricevuta = new SqlParameter("@Id_Ricevuta", DBNull.Value);
			}
			else
			{
				par_Id_Ricevuta = new SqlParameter("@Id_Ricevuta", _Id_Ricevuta);
			}
			par_Id_Ricevuta.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_Id_Ricevuta);
			SqlParameter par_TipoRicevuta;
			if ( _TipoRicevuta == null )
			{
				par_TipoRicevuta = new SqlParameter("@TipoRicevuta", DBNull.Value);
			}
			else
			{
				par_TipoRicevuta = new SqlParameter("@TipoRicevuta", _TipoRicevuta);
			}
			par_TipoRicevuta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_TipoRicevuta);
			SqlParameter par_Codicelotto;
			if ( ! _Codicelotto.HasValue )
			{
				par_Codicelotto = new SqlParameter("@Codicelotto", DBNull.Value);
			}
			else
			{
				par_Codicelotto = new SqlParameter("@Codicelotto", _Codicelotto);
			}
			par_Codicelotto.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_Codicelotto);
			SqlParameter par_CodiceDitta;
			if ( _CodiceDitta == null )
			{
				par_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
			}
			else
			{
				par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
			}
			par_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_CodiceDitta);
			SqlParameter par_TipoDocumento;
			if ( ! _TipoDocumento.HasValue )
			{
				par_TipoDocumento = new SqlParameter("@TipoDocumento", DBNull.Value);
			}
			else
			{
				par_TipoDocumento = new SqlParameter("@TipoDocumento", _TipoDocumento);
			}
			par_TipoDocumento.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_TipoDocumento);
			SqlParameter par_ClasseRaggruppamento;
			if ( _ClasseRaggruppamento == null )
			{
				par_ClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento", DBNull.Value);
			}
			else
			{
				par_ClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento", _ClasseRaggruppamento);
			}
			par_ClasseRaggruppamento.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_ClasseRaggruppamento);
			SqlParameter par_Esito;
			if ( _Esito == null )
			{
				par_Esito = new SqlParameter("@Esito", DBNull.Value);
			}
			else
			{
				par_Esito = new SqlParameter("@Esito", _Esito);
			}
			par_Esito.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Esito);
			SqlParameter par_DataCreazione;
			if ( ! _DataCreazione.HasValue )
			{
				par_DataCreazione = new SqlParameter("@DataCreazione", DBNull.Value);
			}
			else
			{
				par_DataCreazione = new SqlParameter("@DataCreazione", _DataCreazione);
			}
			par_DataCreazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par_DataCreazione);
			SqlParameter par_CodiceAnagraficaDittaImprontaInf;
			if ( _CodiceAnagraficaDittaImprontaInf == null )
			{
				par_CodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", DBNull.Value);
			}
			else
			{
				par_CodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", _CodiceAnagraficaDittaImprontaInf);
			}
			par_CodiceAnagraficaDittaImprontaInf.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_CodiceAnagraficaDittaImprontaInf);
			SqlParameter par_CodiceCategoria;
			if ( ! _CodiceCategoria.HasValue )
			{
				par_CodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
			}
			else
			{
				par_CodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			par_CodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_CodiceCategoria);
			SqlParameter par_FileXml;
			if ( _FileXml == null )
			{
				par_FileXml = new SqlParameter("@FileXml", DBNull.Value);
			}
			else
			{
				par_FileXml = new SqlParameter("@FileXml", _FileXml);
			}
			par_FileXml.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_FileXml);
			SqlParameter par_IdCampo;
			if ( ! _IdCampo.HasValue )
			{
				par_IdCampo = new SqlParameter("@IdCampo", DBNull.Value);
			}
			else
			{
				par_IdCampo = new SqlParameter("@IdCampo", _IdCampo);
			}
			par_IdCampo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_IdCampo);
		}
		public SqlCommand GetInsertCommand()
		{
			// Length limits are checked before any command is built, so an oversized string throws
			// here and nothing reaches the database.
			Verifica();
			SqlCommand sqlCmd = new SqlCommand();
			AddParameters(sqlCmd);
			// Id_Ricevuta is inserted from the object, so the caller supplies the key;
			// GetMaxCodice gives the current largest value.
			sqlCmd.CommandText = "INSERT INTO AS_RicevutePacchetti(Id_Ricevuta, TipoRicevuta, Codicelotto, CodiceDitta, TipoDocumento, ClasseRaggruppamento, Esito, DataCreazione, CodiceAnagraficaDittaImprontaInf, CodiceCategoria, FileXml, IdCampo) VALUES (@Id_Ricevuta, @TipoRicevuta, @Codicelotto, @CodiceDitta, @TipoDocumento, @ClasseRaggruppamento, @Esito, @DataCreazione, @CodiceAnagraficaDittaImprontaInf, @CodiceCategoria, @FileXml, @IdCampo)";
			return sqlCmd;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand sqlCmd = new SqlCommand();
			AddParameters(sqlCmd);
			// Id_Ricevuta appears only in the WHERE clause, so Update selects the row by key and
			// never changes the key itself.
			sqlCmd.CommandText = "UPDATE AS_RicevutePacchetti SET TipoRicevuta = @TipoRicevuta" + ",Codicelotto = @Codicelotto" + ",CodiceDitta = @CodiceDitta" + ",TipoDocumento = @TipoDocumento" + ",ClasseRaggruppamento = @ClasseRaggruppamento" + ",Esito = @Esito" + ",DataCreazione = @DataCreazione" + ",CodiceAnagraficaDittaImprontaInf = @CodiceAnagraficaDittaImprontaInf" + ",CodiceCategoria = @CodiceCategoria" + ",FileXml = @FileXml" + ",IdCampo = @IdCampo" + " WHERE Id_Ricevuta = @Id_Ricevuta";
			return sqlCmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		/// <summary>
		/// Binds only the key and skips Verifica, since no other field is sent.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand sqlCmd = new SqlCommand();
			SqlParameter par_Id_Ricevuta;
			if ( ! _Id_Ricevuta.HasValue )
			{
				par_Id_Ricevuta = new SqlParameter("@Id_Ricevuta", DBNull.Value);
			}
			else
			{
				par_Id_Ricevuta = new SqlParameter("@Id_Ricevuta", _Id_Ricevuta);
			}
			par_Id_Ricevuta.SqlDbType = SqlDbType.Int;
			sqlCmd.Parameters.Add(par_Id_Ricevuta);
			sqlCmd.CommandText = "DELETE AS_RicevutePacchetti WHERE Id_Ricevuta = @Id_Ricevuta";
			return sqlCmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Runs Insert or Update according to IsNew and discards their results; IsNew is left
		/// unchanged afterwards.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				 Insert();
				 }
			else
			{
				 Update();
				 }
		}
		/// <summary>
		/// Same choice as Save, but returns the command without running it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			 }
			else
			{
				return GetUpdateCommand();
			 }
		}
		/// <summary>
		/// Null and empty strings pass, and FileXml is not checked. Example: a 16-character
		/// CodiceDitta throws, a 15-character one passes.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_TipoRicevuta) && _TipoRicevuta.Length >50)
				throw new Exception("Campo TipoRicevuta: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length >15)
				throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ClasseRaggruppamento) && _ClasseRaggruppamento.Length >15)
				throw new Exception("Campo ClasseRaggruppamento: la lunghezza eccede i 15 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Esito) && _Esito.Length >100)
				throw new Exception("Campo Esito: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CodiceAnagraficaDittaImprontaInf) && _CodiceAnagraficaDittaImprontaInf.Length >20)
				throw new Exception("Campo CodiceAnagraficaDittaImprontaInf: la lunghezza eccede i 20 caratteri consentiti");
		}
		/// <summary>
		/// Same limits as Verifica, looked up by exact, case-sensitive column name; FileXml gives
		/// 0, having no checked limit, and any other name, including the non-string columns, gives
		/// -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if ( campo == "TipoRicevuta" )
				return 50;
			if ( campo == "CodiceDitta" )
				return 15;
			if ( campo == "ClasseRaggruppamento" )
				return 15;
			if ( campo == "Esito" )
				return 100;
			if ( campo == "CodiceAnagraficaDittaImprontaInf" )
				return 20;
			if ( campo == "FileXml" )
				return 0;
			return -1;
		}
		/// <summary>
		/// isnull turns the MAX of an empty table into 0. Example: keys 3 and 7 give 7, no rows
		/// give 0. If the value cannot be parsed, tmpMax stays 0.
		/// </summary>
		public static int GetMaxCodice()
		{
			DataTable dt = TnetSql.ExecuteReader("SELECT isnull (max(Id_Ricevuta),0) AS massimo FROM  [AS_RicevutePacchetti] ");
			int tmpMax = 0;
			if ( dt != null && dt.Rows.Count > 0 )
			{
				Int32.TryParse(dt.Rows[0]["massimo"].ToString(), out tmpMax);
			}
			return tmpMax;
		}
		/// <summary>
		/// Returns every row with that Codicelotto as a possibly empty collection.
		/// </summary>
		public static AS_RicevutePacchetti_Collection GetByCodicelotto(object par_Codicelotto)
		{
			AS_RicevutePacchetti_Query q = new AS_RicevutePacchetti_Query();
			q.AddWhereUguale("Codicelotto", par_Codicelotto);
			return q.GetCollection();
		}
	}

#region AS_RicevutePacchetti_Collection : List
	/// <summary>
	/// List of entities plus the total row count that GetByDataReader reads from the first row.
	/// </summary>
	[Serializable()]
	public class AS_RicevutePacchetti_Collection : List<AS_RicevutePacchetti>
	{
		public AS_RicevutePacchetti_Collection() : base()
		{
		}
		/// <summary>
		/// Stays 0 unless the query returned a totaleRigheQuery column.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set {_totaleRighePerPaginazione = value;}
		}
	}
#endregion
#region AS_RicevutePacchetti_Query : EntityQuery
	public class AS_RicevutePacchetti_Query : EntityQuery
	{
		public AS_RicevutePacchetti_Query() : base()
		{
			// Wraps the table in a derived table aliased with the table's own name, so text
			// appended to this select can refer to columns by their plain names.
			select = "SELECT * FROM (SELECT * FROM AS_RicevutePacchetti) AS AS_RicevutePacchetti";
			// Same wrapping, but TOP 1 sits in the inner SELECT, so anything appended outside it
			// applies to that single row.
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_RicevutePacchetti) AS AS_RicevutePacchetti";
			// Column types match those bound in AddParameters and are stored in
			// ColumnCollectionSqldbtype for the base query.
			EntityQuery_ColumnSqlDbType t = new EntityQuery_ColumnSqlDbType();
			t.Add("Id_Ricevuta", SqlDbType.Int);
			t.Add("TipoRicevuta", SqlDbType.NVarChar);
			t.Add("Codicelotto", SqlDbType.Int);
			t.Add("CodiceDitta", SqlDbType.NVarChar);
			t.Add("TipoDocumento", SqlDbType.Int);
			t.Add("ClasseRaggruppamento", SqlDbType.NVarChar);
			t.Add("Esito", SqlDbType.NVarChar);
			t.Add("DataCreazione", SqlDbType.DateTime);
			t.Add("CodiceAnagraficaDittaImprontaInf", SqlDbType.NVarChar);
			t.Add("CodiceCategoria", SqlDbType.Int);
			t.Add("FileXml", SqlDbType.NVarChar);
			t.Add("IdCampo", SqlDbType.Int);
			this.ColumnCollectionSqldbtype = t;
		}
		
		public AS_RicevutePacchetti_Collection GetCollection()
		{
			return ( AS_RicevutePacchetti.GetByDataReader(GetSqlCommand()));
		}
		/// <summary>
		/// numPagina may be null; all three arguments go straight to GetSqlCommandPaged. Rows come
		/// back through GetByDataReader, which reads totaleRigheQuery from the first row when the
		/// paged command returns it.
		/// </summary>
		public AS_RicevutePacchetti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return ( AS_RicevutePacchetti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia)));
		}
	}
#endregion

} // fine namespace
