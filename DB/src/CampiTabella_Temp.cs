/*
 * Maps rows of the CampiTabella_Temp table, keyed by instid, CodTabellaTemp and CodCampo together,
 * to objects and back. Reads pass a SqlCommand to GetByDataReader, which opens its own connection,
 * converts each row through GetByReaderRow and records a row total from the first row. GetByPk
 * reaches the same path through CampiTabella_Temp_Query, and orderings pass VerificaOrdinamento
 * first. Writes share AddParameters, which binds every field, and Verifica, which checks string
 * lengths before insert and update commands are built. Save picks Insert or Update from IsNew.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	#region CampiTabella_Temp Class

	public class CampiTabella_Temp : EntityGeneric
	{
		/// <summary>
		/// Column-name constants. GetByPk uses them for its filter, while the reader and command
		/// code spell the same names as literals, so a renamed column needs both changed.
		/// </summary>
		public struct Columns
		{
			public const string instid = "instid";
			public const string CodTabellaTemp = "CodTabellaTemp";
			public const string CodCampo = "CodCampo";
			public const string Nome = "Nome";
			public const string Tipo = "Tipo";
			public const string Lunghezza = "Lunghezza";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string ValDefault = "ValDefault";
			public const string Univoco = "Univoco";
			public const string Obbligatorio = "Obbligatorio";
			public const string Visibile = "Visibile";
			public const string Posizione = "Posizione";
			public const string Autoincrementante = "Autoincrementante";
		}

		#region Class Data Variables
		/// <summary>
		/// The three key fields start as null and stay so until set or loaded; AddParameters then
		/// sends them as DBNull.
		/// </summary>
		private Nullable<int> _instid;
		private Nullable<int> _CodTabellaTemp;
		private Nullable<int> _CodCampo;
		private string _Nome;
		private string _Tipo;
		private Nullable<Int16> _Lunghezza;
		private string _ChiavePrimaria;
		private string _ValDefault;
		private string _Univoco;
		private string _Obbligatorio;
		private string _Visibile;
		private Nullable<int> _Posizione;
		private string _Autoincrementante;
		#endregion

		#region Public Properties
		public Nullable<int> instid
		{
			get { return _instid; }
			set { _instid = value; }
		}
		public Nullable<int> CodTabellaTemp
		{
			get { return _CodTabellaTemp; }
			set { _CodTabellaTemp = value; }
		}
		public Nullable<int> CodCampo
		{
			get { return _CodCampo; }
			set { _CodCampo = value; }
		}
		public string Nome
		{
			get { return _Nome; }
			set { _Nome = value; }
		}
		public string Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}
		public Nullable<Int16> Lunghezza
		{
			get { return _Lunghezza; }
			set { _Lunghezza = value; }
		}
		public string ChiavePrimaria
		{
			get { return _ChiavePrimaria; }
			set { _ChiavePrimaria = value; }
		}
		public string ValDefault
		{
			get { return _ValDefault; }
			set { _ValDefault = value; }
		}
		public string Univoco
		{
			get { return _Univoco; }
			set { _Univoco = value; }
		}
		public string Obbligatorio
		{
			get { return _Obbligatorio; }
			set { _Obbligatorio = value; }
		}
		public string Visibile
		{
			get { return _Visibile; }
			set { _Visibile = value; }
		}
		public Nullable<int> Posizione
		{
			get { return _Posizione; }
			set { _Posizione = value; }
		}
		public string Autoincrementante
		{
			get { return _Autoincrementante; }
			set { _Autoincrementante = value; }


		}

		// Not Nullable properties
		public int NN_instid
		{
			// Convert.ToInt32(object) returns 0 for a null nullable, so a missing value yields 0
			// without reaching the catch; the other NN_ getters below follow the same path.
			get
			{
	            try
	            {
		            return Convert.ToInt32(_instid);
	            }
	            catch (Exception ex)
	            {
		            return 0;
	            }
			}
		}
		public int NN_CodTabellaTemp
		{
			get
			{
	            try
	            {
		            return Convert.ToInt32(_CodTabellaTemp);
	            }
	            catch (Exception ex)
	            {
		            return 0;
	            }
			}
		}
		public int NN_CodCampo
		{
			get
			{
	            try
	            {
		            return Convert.ToInt32(_CodCampo);
	            }
	            catch (Exception ex)
	            {
		            return 0;
	            }
			}
		}
		public Int16 NN_Lunghezza
		{
			get
			{
	            try
	            {
		            return Convert.ToInt16(_Lunghezza);
	            }
	            catch (Exception ex)
	            {
		            return 0;
	            }
			}
		}
		public int NN_Posizione
		{
			get
			{
	            try
	            {
		            return Convert.ToInt32(_Posizione);
	            }
	            catch (Exception ex)
	            {
		            return 0;
	            }
			}
		}

		/// <summary>
		/// Set true by the constructor and false by GetByReaderRow; Save and GetSaveCommand branch
		/// on it, and neither Insert nor Update changes it.
		/// </summary>
		private bool _IsNew;
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		/// <summary>
		/// Defaults for a new record: empty Nome and ValDefault, Tipo A, Lunghezza and Posizione 0,
		/// Visibile S and the other four flags N. The three key fields are left null.
		/// </summary>
		public CampiTabella_Temp()
		{
			_IsNew = true;
			_Nome = "";
			_Tipo = "A";
			_Lunghezza = 0;
			_ChiavePrimaria = "N";
			_ValDefault = "";
			_Univoco = "N";
			_Obbligatorio = "N";
			_Visibile = "S";
			_Posizione = 0;
			_Autoincrementante = "N";
		}

		/// <summary>
		/// Dato un oggetto SqlDataReader valorizzato, costruisce un oggetto CampiTabella_Temp
		/// </summary>
		private static CampiTabella_Temp GetByReaderRow(SqlDataReader rd)
		{
			// Starts from the constructor defaults and overwrites only non-null columns, so a NULL
			// Tipo reads back as A and a NULL Lunghezza as 0, not null. Every listed column must
			// exist in the result, since indexing an absent name throws.
			CampiTabella_Temp obj = new CampiTabella_Temp();
			// The DBNull test has to precede each conversion, because Convert.ToInt32 and
			// Convert.ToInt16 throw on DBNull.
			if (!(rd["instid"] == System.DBNull.Value))
			{
				obj.instid = Convert.ToInt32(rd["instid"]);
			}
			if (!(rd["CodTabellaTemp"] == System.DBNull.Value))
			{
				obj.CodTabellaTemp = Convert.ToInt32(rd["CodTabellaTemp"]);
			}
			if (!(rd["CodCampo"] == System.DBNull.Value))
			{
				obj.CodCampo = Convert.ToInt32(rd["CodCampo"]);
			}
			if (!(rd["Nome"] == System.DBNull.Value))
			{
				obj.Nome = Convert.ToString(rd["Nome"]);
			}
			if (!(rd["Tipo"] == System.DBNull.Value))
			{
				obj.Tipo = Convert.ToString(rd["Tipo"]);
			}
			if (!(rd["Lunghezza"] == System.DBNull.Value))
			{
				obj.Lunghezza = Convert.ToInt16(rd["Lunghezza"]);
			}
			if (!(rd["ChiavePrimaria"] == System.DBNull.Value))
			{
				obj.ChiavePrimaria = Convert.ToString(rd["ChiavePrimaria"]);
			}
			if (!(rd["ValDefault"] == System.DBNull.Value))
			{
				obj.ValDefault = Convert.ToString(rd["ValDefault"]);
			}
			if (!(rd["Univoco"] == System.DBNull.Value))
			{
				obj.Univoco = Convert.ToString(rd["Univoco"]);
			}
			if (!(rd["Obbligatorio"] == System.DBNull.Value))
			{
				obj.Obbligatorio = Convert.ToString(rd["Obbligatorio"]);
			}
			if (!(rd["Visibile"] == System.DBNull.Value))
			{
				obj.Visibile = Convert.ToString(rd["Visibile"]);
			}
			if (!(rd["Posizione"] == System.DBNull.Value))
			{
				obj.Posizione = Convert.ToInt32(rd["Posizione"]);
			}
			if (!(rd["Autoincrementante"] == System.DBNull.Value))
			{
				obj.Autoincrementante = Convert.ToString(rd["Autoincrementante"]);
			}


			// Loaded objects are marked not new, so Save runs an UPDATE keyed on the three key
			// columns.
			obj.IsNew = false;

			return obj;
		}

		/// <summary>
		/// Restituisce una Collection con tutti gli oggetti CampiTabella_Temp
		/// </summary>
		public static CampiTabella_Temp_Collection GetAllCollection()
		{
			// SELECT * with no ORDER BY, so row order is whatever the server returns.
			return GetByDataReader(new SqlCommand("SELECT * FROM CampiTabella_Temp "));
		}
		public static CampiTabella_Temp_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder reaches the SQL only after VerificaOrdinamento has accepted it.
			return GetByDataReader(new SqlCommand("SELECT * FROM CampiTabella_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		/// <summary>
		/// Restituisce un DataTable con tutti i record di CampiTabella_Temp
		/// </summary>
		public static System.Data.DataTable GetAllDatatable()
		{
			// Returns raw rows through TnetSql.ExecuteReader; NULL cells stay as they are instead
			// of taking constructor defaults.
			System.Data.DataTable dt = TnetSql.ExecuteReader("SELECT * FROM CampiTabella_Temp");
			return dt;
		}
		/// <summary>
		/// Same ordering check as GetAllCollection_Ord, but the rows come back as a DataTable.
		/// </summary>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			System.Data.DataTable dt = TnetSql.ExecuteReader("SELECT * FROM CampiTabella_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return dt;
		}
		/// <summary>
		/// Accetta solo nomi di colonna, virgole, spazi e parentesi quadre nell'ordinamento
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null ColsOrder skips the check. Any other value must match
			// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or a plain Exception is thrown
			// rather than the ArgumentException used by Acquisizione_ValoriDefault.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new Exception("Ordinamento non valido");
			return ColsOrder;
		}
		/// <summary>
		/// Carica una collection di CampiTabella_Temp usando il SqlCommand passato in input
		/// </summary>
		public static CampiTabella_Temp_Collection GetByDataReader(SqlCommand cmd)
		{
			CampiTabella_Temp_Collection coll = new CampiTabella_Temp_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			// The command is given a new connection from TnetSql.ConnectionString, opened before
			// the try and closed and disposed in finally once reading ends.
			cmd.Connection = conn;
			conn.Open();

			// Guards the probe for totaleRigheQuery so that it happens on the first row only.
			bool _ChkTotRighe = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (_ChkTotRighe)
					{
						_ChkTotRighe = false;
						try
						{
							// The (int) unboxing needs an SQL int column. If the column is missing
							// or of another type, the exception is swallowed and
							// TotaleRighePerPaginazione stays 0, as it does when no row is read.
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
				// Returning inside try still runs finally, so the reader and connection are closed
				// before the caller gets the collection.
				return coll;
			}
			catch (SqlException exc)
			{
				// Both handlers wrap the error in a plain Exception with the same message and the
				// original as InnerException, so a SqlException is reachable only through
				// InnerException.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// The reader is null if ExecuteReader threw, hence the null test before Close.
				if (rd != null && rd.IsClosed == false)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
		}

		/// <summary>
		// Carica un oggetto CampiTabella_Temp usando la primary key
		/// </summary>
		public static CampiTabella_Temp GetByPk(object par_instid, object par_CodTabellaTemp, object par_CodCampo)
		{

			// Adds one equality filter per key column through CampiTabella_Temp_Query; the first
			// object found is returned, otherwise null.
			CampiTabella_Temp_Query qry = new CampiTabella_Temp_Query();
			qry.AddWhereUguale(CampiTabella_Temp.Columns.instid, par_instid);
			qry.AddWhereUguale(CampiTabella_Temp.Columns.CodTabellaTemp, par_CodTabellaTemp);
			qry.AddWhereUguale(CampiTabella_Temp.Columns.CodCampo, par_CodCampo);
			CampiTabella_Temp_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			else
			{
				return null;
			}
		}

        /// <summary>
        /// Binds all thirteen fields in table order, each with an explicit SqlDbType and DBNull for
        /// null values. Both the insert and the update text use all thirteen names, so none may be
        /// dropped here.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
	        SqlParameter par_instid;
            // For a Nullable<int>, comparing with null is the same as testing HasValue, and the
            // non-null branch boxes the underlying int as the parameter value.
            if (_instid == null)
            {
	            par_instid = new SqlParameter("@instid", System.Data.SqlDbType.Int);
	            par_instid.Value = System.DBNull.Value;
	        }
			else
			{
	            par_instid = new SqlParameter("@instid", System.Data.SqlDbType.Int);
	            par_instid.Value = _instid;
			}
            cmd.Parameters.Add(par_instid);
	        SqlParameter par_CodTabellaTemp;
            if (_CodTabellaTemp == null)
            {
	            par_CodTabellaTemp = new SqlParameter("@CodTabellaTemp", System.Data.SqlDbType.Int);
	            par_CodTabellaTemp.Value = System.DBNull.Value;
	        }
			else
			{
	            par_CodTabellaTemp = new SqlParameter("@CodTabellaTemp", System.Data.SqlDbType.Int);
	            par_CodTabellaTemp.Value = _CodTabellaTemp;
			}
            cmd.Parameters.Add(par_CodTabellaTemp);
	        SqlParameter par_CodCampo;
            if (_CodCampo == null)
            {
	            par_CodCampo = new SqlParameter("@CodCampo", System.Data.SqlDbType.Int);
	            par_CodCampo.Value = System.DBNull.Value;
	        }
			else
			{
	            par_CodCampo = new SqlParameter("@CodCampo", System.Data.SqlDbType.Int);
	            par_CodCampo.Value = _CodCampo;
			}
            cmd.Parameters.Add(par_CodCampo);
	        SqlParameter par_Nome;
            if (_Nome == null)
            {
	            // VarChar parameters are created without a size, so the provider takes it from the
	            // value's length; Verifica is what holds the length limits.
	            par_Nome = new SqlParameter("@Nome", System.Data.SqlDbType.VarChar);
	            par_Nome.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Nome = new SqlParameter("@Nome", System.Data.SqlDbType.VarChar);
	            par_Nome.Value = _Nome;
			}
            cmd.Parameters.Add(par_Nome);
	        SqlParameter par_Tipo;
            if (_Tipo == null)
            {
	            par_Tipo = new SqlParameter("@Tipo", System.Data.SqlDbType.VarChar);
	            par_Tipo.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Tipo = new SqlParameter("@Tipo", System.Data.SqlDbType.VarChar);
	            par_Tipo.Value = _Tipo;
			}
            cmd.Parameters.Add(par_Tipo);
	        SqlParameter par_Lunghezza;
            if (_Lunghezza == null)
            {
	            par_Lunghezza = new SqlParameter("@Lunghezza", System.Data.SqlDbType.SmallInt);
	            par_Lunghezza.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Lunghezza = new SqlParameter("@Lunghezza", System.Data.SqlDbType.SmallInt);
	            par_Lunghezza.Value = _Lunghezza;
			}
            cmd.Parameters.Add(par_Lunghezza);
	        SqlParameter par_ChiavePrimaria;
            if (_ChiavePrimaria == null)
            {
	            par_ChiavePrimaria = new SqlParameter("@ChiavePrimaria", System.Data.SqlDbType.VarChar);
	            par_ChiavePrimaria.Value = System.DBNull.Value;
	        }
			else
			{
	            par_ChiavePrimaria = new SqlParameter("@ChiavePrimaria", System.Data.SqlDbType.VarChar);
	            par_ChiavePrimaria.Value = _ChiavePrimaria;
			}
            cmd.Parameters.Add(par_ChiavePrimaria);
	        SqlParameter par_ValDefault;
            if (_ValDefault == null)
            {
	            par_ValDefault = new SqlParameter("@ValDefault", System.Data.SqlDbType.VarChar);
	            par_ValDefault.Value = System.DBNull.Value;
	        }
			else
			{
	            par_ValDefault = new SqlParameter("@ValDefault", System.Data.SqlDbType.VarChar);
	            par_ValDefault.Value = _ValDefault;
			}
            cmd.Parameters.Add(par_ValDefault);
	        SqlParameter par_Univoco;
            if (_Univoco == null)
            {
	            par_Univoco = new SqlParameter("@Univoco", System.Data.SqlDbType.VarChar);
	            par_Univoco.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Univoco = new SqlParameter("@Univoco", System.Data.SqlDbType.VarChar);
	            par_Univoco.Value = _Univoco;
			}
            cmd.Parameters.Add(par_Univoco);
	        SqlParameter par_Obbligatorio;
            if (_Obbligatorio == null)
            {
	            par_Obbligatorio = new SqlParameter("@Obbligatorio", System.Data.SqlDbType.VarChar);
	            par_Obbligatorio.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Obbligatorio = new SqlParameter("@Obbligatorio", System.Data.SqlDbType.VarChar);
	            par_Obbligatorio.Value = _Obbligatorio;
			}
            cmd.Parameters.Add(par_Obbligatorio);
	        SqlParameter par_Visibile;
            if (_Visibile == null)
            {
	            par_Visibile = new SqlParameter("@Visibile", System.Data.SqlDbType.VarChar);
	            par_Visibile.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Visibile = new SqlParameter("@Visibile", System.Data.SqlDbType.VarChar);
	            par_Visibile.Value = _Visibile;
			}
            cmd.Parameters.Add(par_Visibile);
	        SqlParameter par_Posizione;
            if (_Posizione == null)
            {
	            par_Posizione = new SqlParameter("@Posizione", System.Data.SqlDbType.Int);
	            par_Posizione.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Posizione = new SqlParameter("@Posizione", System.Data.SqlDbType.Int);
	            par_Posizione.Value = _Posizione;
			}
            cmd.Parameters.Add(par_Posizione);
	        SqlParameter par_Autoincrementante;
            if (_Autoincrementante == null)
            {
	            par_Autoincrementante = new SqlParameter("@Autoincrementante", System.Data.SqlDbType.VarChar);
	            par_Autoincrementante.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Autoincrementante = new SqlParameter("@Autoincrementante", System.Data.SqlDbType.VarChar);
	            par_Autoincrementante.Value = _Autoincrementante;
			}
            cmd.Parameters.Add(par_Autoincrementante);

        }


        /// <summary>
        /// Verifica runs first, so an over-long string throws before any parameter is bound; the
        /// key values are inserted as given, or as DBNull if unset.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Column and parameter lists are written in the same order, thirteen each.
            cmd.CommandText = "INSERT INTO CampiTabella_Temp(instid, CodTabellaTemp, CodCampo, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Posizione, Autoincrementante) VALUES (@instid, @CodTabellaTemp, @CodCampo, @Nome, @Tipo, @Lunghezza, @ChiavePrimaria, @ValDefault, @Univoco, @Obbligatorio, @Visibile, @Posizione, @Autoincrementante)";
			return cmd; 
        }


        /// <summary>
        /// Executes the insert command through TnetSql.ExecuteNonQuery and passes back its return
        /// value.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // The key columns appear only in WHERE, so an update never changes instid,
            // CodTabellaTemp or CodCampo. Changing them on a loaded object makes the command
            // address a different row, or none.
            cmd.CommandText = "UPDATE CampiTabella_Temp SET Nome = @Nome,Tipo = @Tipo,Lunghezza = @Lunghezza,ChiavePrimaria = @ChiavePrimaria,ValDefault = @ValDefault,Univoco = @Univoco,Obbligatorio = @Obbligatorio,Visibile = @Visibile,Posizione = @Posizione,Autoincrementante = @Autoincrementante WHERE instid = @instid AND CodTabellaTemp = @CodTabellaTemp AND CodCampo = @CodCampo";
			return cmd; 
        }


        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Binds only the three key parameters and skips Verifica. A null key is sent as DBNull,
        /// and under the default ANSI_NULLS setting a comparison with NULL is never true, so such a
        /// command matches no row.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
	        SqlParameter par_instid;
            if (_instid == null)
            {
	            par_instid = new SqlParameter("@instid", System.Data.SqlDbType.Int);
	            par_instid.Value = System.DBNull.Value;
	        }
			else
			{
	            par_instid = new SqlParameter("@instid", System.Data.SqlDbType.Int);
	            par_instid.Value = _instid;
			}
            cmd.Parameters.Add(par_instid);
	        SqlParameter par_CodTabellaTemp;
            if (_CodTabellaTemp == null)
            {
	            par_CodTabellaTemp = new SqlParameter("@CodTabellaTemp", System.Data.SqlDbType.Int);
	            par_CodTabellaTemp.Value = System.DBNull.Value;
	        }
			else
			{
	            par_CodTabellaTemp = new SqlParameter("@CodTabellaTemp", System.Data.SqlDbType.Int);
	            par_CodTabellaTemp.Value = _CodTabellaTemp;
			}
            cmd.Parameters.Add(par_CodTabellaTemp);
	        SqlParameter par_CodCampo;
            if (_CodCampo == null)
            {
	            par_CodCampo = new SqlParameter("@CodCampo", System.Data.SqlDbType.Int);
	            par_CodCampo.Value = System.DBNull.Value;
	        }
			else
			{
	            par_CodCampo = new SqlParameter("@CodCampo", System.Data.SqlDbType.Int);
	            par_CodCampo.Value = _CodCampo;
			}
            cmd.Parameters.Add(par_CodCampo);
            cmd.CommandText = "DELETE CampiTabella_Temp WHERE instid = @instid AND CodTabellaTemp = @CodTabellaTemp AND CodCampo = @CodCampo";
			return cmd; 
        }

        /// <summary>
        /// Runs GetDeleteCommand through TnetSql.ExecuteNonQuery and returns its result.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

       

        /// <summary>
        /// The Insert or Update return value is ignored and IsNew is left unchanged, so calling
        /// Save twice on a new object sends two INSERTs.
        /// </summary>
        public void Save()
        {
            if (IsNew == true)
            {
                Insert();
            }
            else
            {
                Update();
            }
        }

        /// <summary>
        /// Returns the command Save would execute, with the same IsNew choice and Verifica checks,
        /// without running it.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew == true)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

		/// <summary>
		/// Limits are 100 characters for Nome, 4000 for ValDefault, and 1 for Tipo and each of the
		/// five one-character flags. Null or empty strings pass and numeric fields are never
		/// checked, while a Tipo of "AB" throws here.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Nome) && _Nome.Length > 100)
				throw new Exception("Campo Nome: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1)
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ChiavePrimaria) && _ChiavePrimaria.Length > 1)
				throw new Exception("Campo ChiavePrimaria: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ValDefault) && _ValDefault.Length > 4000)
				throw new Exception("Campo ValDefault: la lunghezza eccede i 4000 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Univoco) && _Univoco.Length > 1)
				throw new Exception("Campo Univoco: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Obbligatorio) && _Obbligatorio.Length > 1)
				throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Visibile) && _Visibile.Length > 1)
				throw new Exception("Campo Visibile: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Autoincrementante) && _Autoincrementante.Length > 1)
				throw new Exception("Campo Autoincrementante: la lunghezza eccede i 1 caratteri consentiti");

		}
	}
	#endregion
}
