/*
 * Maps rows of the opportun SQL Server table to objects and builds the SQL commands that write
 * them back. Each column has a nullable backing field and a property; the NN_ properties give
 * non-null views of the numeric and date columns, and the _Str properties give string views of the
 * dates. Reads go through GetByDataReader, which runs a command, turns each row into an object
 * with GetByReaderRow and marks it as not new. Writes go through AddParameters plus Insert, Update
 * or Delete command text, with Save choosing insert or update from IsNew. Verifica applies the
 * string length limits before insert and update, and GetLength reports the same limits by column
 * name.
 */
using System;

namespace DB 
{
	/// <summary>
	/// Holds one row's column values plus the IsNew flag. The static members query the table, and
	/// the instance members turn the current values into INSERT, UPDATE or DELETE commands.
	/// </summary>
	public class opportun : EntityGeneric
	{
		/// <summary>
		/// Every backing field starts null. The constructor then gives most of them defaults, but
		/// codditt, op_codoppo, op_codart, op_note, op_ultagg, op_opnome, op_libstr1, op_servdtua,
		/// op_clirdtua and op_datchiu stay null. AddParameters sends any null field to the database
		/// as DBNull.
		/// </summary>
		private string _codditt=null;
		private Nullable<int> _op_codoppo=null;
		private Nullable<int> _op_codlead=null;
		private string _op_oggetto=null;
		private string _op_codart=null;
		private string _op_status=null;
		private Nullable<int> _op_opinc=null;
		private string _op_note=null;
		private Nullable<short> _op_codperv=null;
		private Nullable<short> _op_codtopp=null;
		private Nullable<short> _op_codmsos=null;
		private Nullable<DateTime> _op_ultagg=null;
		private string _op_opnome=null;
		private Nullable<int> _op_conseg=null;
		private Nullable<short> _op_agente=null;
		private Nullable<short> _op_agente2=null;
		private string _op_libstr1=null;
		private Nullable<short> _op_libint1=null;
		private Nullable<short> _op_codcptr=null;
		private Nullable<int> _op_codpartn=null;
		private Nullable<DateTime> _op_datopp=null;
		private Nullable<DateTime> _op_servdtua=null;
		private string _op_servdeleted=null;
		private Nullable<int> _op_clircodoprov=null;
		private string _op_clirdeleted=null;
		private string _op_clirupdated=null;
		private Nullable<DateTime> _op_clirdtua=null;
		private Nullable<DateTime> _op_datchiu=null;
		private Nullable<short> _op_codcamp=null;
		private string _op_opnomeinc=null;

		/// <summary>
		/// codditt and op_codoppo together are the key matched by GetByPk and by the WHERE clauses
		/// of the UPDATE and DELETE commands.
		/// </summary>
		public string codditt
		{
			get { return _codditt; }
			set { _codditt = value; }
		}

		/// <summary>
		/// The constructor does not set this, so a new object inserted without assigning it sends
		/// DBNull for op_codoppo.
		/// </summary>
		public Nullable<int> op_codoppo
		{
			get { return _op_codoppo; }
			set { _op_codoppo = value; }
		}

		public Nullable<int> op_codlead
		{
			get { return _op_codlead; }
			set { _op_codlead = value; }
		}

		public string op_oggetto
		{
			get { return _op_oggetto; }
			set { _op_oggetto = value; }
		}

		public string op_codart
		{
			get { return _op_codart; }
			set { _op_codart = value; }
		}

		public string op_status
		{
			get { return _op_status; }
			set { _op_status = value; }
		}

		public Nullable<int> op_opinc
		{
			get { return _op_opinc; }
			set { _op_opinc = value; }
		}

		public string op_note
		{
			get { return _op_note; }
			set { _op_note = value; }
		}

		public Nullable<short> op_codperv
		{
			get { return _op_codperv; }
			set { _op_codperv = value; }
		}

		public Nullable<short> op_codtopp
		{
			get { return _op_codtopp; }
			set { _op_codtopp = value; }
		}

		public Nullable<short> op_codmsos
		{
			get { return _op_codmsos; }
			set { _op_codmsos = value; }
		}

		public Nullable<DateTime> op_ultagg
		{
			get { return _op_ultagg; }
			set { _op_ultagg = value; }
		}
		
		/// <summary>
		/// String view of op_ultagg. The getter formats through TnetConvert.ToDataString, and the
		/// setter stores whatever TnetConvert.ToDatetimeOrNull returns into the same field that
		/// op_ultagg exposes, so the two properties always read and write one value.
		/// </summary>
		public string op_ultagg_Str
		{
			get
			{
				return TnetConvert.ToDataString(_op_ultagg);
			}
			set
			{
				_op_ultagg = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public string op_opnome
		{
			get { return _op_opnome; }
			set { _op_opnome = value; }
		}

		public Nullable<int> op_conseg
		{
			get { return _op_conseg; }
			set { _op_conseg = value; }
		}

		public Nullable<short> op_agente
		{
			get { return _op_agente; }
			set { _op_agente = value; }
		}

		public Nullable<short> op_agente2
		{
			get { return _op_agente2; }
			set { _op_agente2 = value; }
		}

		public string op_libstr1
		{
			get { return _op_libstr1; }
			set { _op_libstr1 = value; }
		}

		public Nullable<short> op_libint1
		{
			get { return _op_libint1; }
			set { _op_libint1 = value; }
		}

		public Nullable<short> op_codcptr
		{
			get { return _op_codcptr; }
			set { _op_codcptr = value; }
		}

		public Nullable<int> op_codpartn
		{
			get { return _op_codpartn; }
			set { _op_codpartn = value; }
		}

		public Nullable<DateTime> op_datopp
		{
			get { return _op_datopp; }
			set { _op_datopp = value; }
		}
		
		/// <summary>
		/// Same string view as op_ultagg_Str, over op_datopp. Because the constructor gives
		/// op_datopp a value, this getter formats that default on a new object rather than a null.
		/// </summary>
		public string op_datopp_Str
		{
			get
			{
				return TnetConvert.ToDataString(_op_datopp);
			}
			set
			{
				_op_datopp = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public Nullable<DateTime> op_servdtua
		{
			get { return _op_servdtua; }
			set { _op_servdtua = value; }
		}
		
		/// <summary>
		/// String view over op_servdtua. The field stays null on a new object until set here or
		/// through op_servdtua.
		/// </summary>
		public string op_servdtua_Str
		{
			get
			{
				return TnetConvert.ToDataString(_op_servdtua);
			}
			set
			{
				_op_servdtua = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public string op_servdeleted
		{
			get { return _op_servdeleted; }
			set { _op_servdeleted = value; }
		}

		public Nullable<int> op_clircodoprov
		{
			get { return _op_clircodoprov; }
			set { _op_clircodoprov = value; }
		}

		public string op_clirdeleted
		{
			get { return _op_clirdeleted; }
			set { _op_clirdeleted = value; }
		}

		public string op_clirupdated
		{
			get { return _op_clirupdated; }
			set { _op_clirupdated = value; }
		}

		public Nullable<DateTime> op_clirdtua
		{
			get { return _op_clirdtua; }
			set { _op_clirdtua = value; }
		}
		
		/// <summary>
		/// String view over op_clirdtua, using the same TnetConvert pair as the other _Str
		/// properties.
		/// </summary>
		public string op_clirdtua_Str
		{
			get
			{
				return TnetConvert.ToDataString(_op_clirdtua);
			}
			set
			{
				_op_clirdtua = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public Nullable<DateTime> op_datchiu
		{
			get { return _op_datchiu; }
			set { _op_datchiu = value; }
		}
		
		public string op_datchiu_Str
		{
			get
			{
				return TnetConvert.ToDataString(_op_datchiu);
			}
			set
			{
				_op_datchiu = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public Nullable<short> op_codcamp
		{
			get { return _op_codcamp; }
			set { _op_codcamp = value; }
		}

		public string op_opnomeinc
		{
			get { return _op_opnomeinc; }
			set { _op_opnomeinc = value; }
		}


		/// <summary>
		/// The Nullable&lt;int&gt; is boxed and passed to Convert.ToInt32(object), which returns 0
		/// for null. A new object whose op_codoppo was never assigned therefore reads 0 here. The
		/// catch returns the same 0 if the conversion throws.
		/// </summary>
		public int NN_op_codoppo
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_codoppo);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Same pattern as NN_op_codoppo. After construction op_codlead is 0, so this returns 0
		/// both for the default and for an unset value.
		/// </summary>
		public int NN_op_codlead
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_codlead);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Returns op_opinc as an int, with 0 for null through Convert.ToInt32(object) and 0 on any
		/// conversion exception.
		/// </summary>
		public int NN_op_opinc
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_opinc);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// The Int16 variant: a boxed Nullable&lt;short&gt; goes through Convert.ToInt16(object),
		/// which gives 0 for null. The same applies to the other Int16 NN_ properties below.
		/// </summary>
		public Int16 NN_op_codperv
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_codperv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public Int16 NN_op_codtopp
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_codtopp);
				}
				catch
				{
					return 0;
				}
			}
		}

		public Int16 NN_op_codmsos
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_codmsos);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// A null op_ultagg boxes to null, and Convert.ToDateTime(object) maps null to
		/// DateTime.MinValue. So an unset value reads as DateTime.MinValue, and the value built in
		/// the catch is returned only if the conversion throws.
		/// </summary>
		public DateTime NN_op_ultagg
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_op_ultagg);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		/// <summary>
		/// Returns op_conseg as an int, 0 when null or when the conversion throws.
		/// </summary>
		public int NN_op_conseg
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_conseg);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Returns op_agente as Int16. The constructor default is 0, so new objects read 0.
		/// </summary>
		public Int16 NN_op_agente
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_agente);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Same as NN_op_agente, for op_agente2.
		/// </summary>
		public Int16 NN_op_agente2
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_agente2);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Returns op_libint1 as Int16, 0 when null.
		/// </summary>
		public Int16 NN_op_libint1
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_libint1);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Returns op_codcptr as Int16, 0 when null.
		/// </summary>
		public Int16 NN_op_codcptr
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_codcptr);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Returns op_codpartn as an int, 0 when null.
		/// </summary>
		public int NN_op_codpartn
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_codpartn);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// op_datopp gets a value in the constructor, so on a new object this returns that parsed
		/// default, not DateTime.MinValue. A null reaches here only if a caller assigned null
		/// explicitly.
		/// </summary>
		public DateTime NN_op_datopp
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_op_datopp);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		/// <summary>
		/// op_servdtua has no constructor default, so an unset value reads as DateTime.MinValue
		/// through Convert.ToDateTime(object).
		/// </summary>
		public DateTime NN_op_servdtua
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_op_servdtua);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		/// <summary>
		/// Returns op_clircodoprov as an int, 0 when null.
		/// </summary>
		public int NN_op_clircodoprov
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_clircodoprov);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Behaves like NN_op_servdtua: an unset op_clirdtua reads as DateTime.MinValue.
		/// </summary>
		public DateTime NN_op_clirdtua
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_op_clirdtua);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		/// <summary>
		/// Behaves like NN_op_servdtua: an unset op_datchiu reads as DateTime.MinValue.
		/// </summary>
		public DateTime NN_op_datchiu
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_op_datchiu);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		/// <summary>
		/// Returns op_codcamp as Int16, 0 when null.
		/// </summary>
		public Int16 NN_op_codcamp
		{
			get
			{
				try
				{
					return Convert.ToInt16(_op_codcamp);
				}
				catch
				{
					return 0;
				}
			}
		}


		/// <summary>
		/// The constructor sets this true and GetByReaderRow sets it false. In this class only Save
		/// and GetSaveCommand read it, to choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew = false;

		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		/// <summary>
		/// Builds a new object that Save would insert. It fills most non-key columns with defaults
		/// such as 0, a single space, "A" and "N", so those columns are not sent as DBNull.
		/// GetByReaderRow also starts from these defaults.
		/// </summary>
		public opportun()
		{
			_IsNew = true;
			_op_codlead = 0;
			_op_oggetto = " ";
			_op_status = "A";
			_op_opinc = 0;
			_op_codperv = 0;
			_op_codtopp = 0;
			_op_codmsos = 0;
			_op_conseg = 0;
			_op_agente = 0;
			_op_agente2 = 0;
			_op_libint1 = 0;
			_op_codcptr = 0;
			_op_codpartn = 0;
			// The date string is parsed with a fixed it-IT culture rather than the thread's
			// current culture, so the stored default does not depend on the machine's regional
			// settings.
			_op_datopp = Convert.ToDateTime("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
			_op_servdeleted = "N";
			_op_clircodoprov = 0;
			_op_clirdeleted = "N";
			_op_clirupdated = "N";
			_op_codcamp = 0;
			_op_opnomeinc = " ";
		}

        /// <summary>
        /// Reads all thirty columns by name from the reader's current row. The SqlDataReader
        /// indexer throws when a named column is absent, so the query must return every column. A
        /// DBNull column is skipped and leaves the constructor default in place. For example, a row
        /// with op_status NULL yields op_status "A", while a row with op_codart NULL yields null. A
        /// later Update then writes "A" back for that op_status.
        /// </summary>
        static private opportun GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			opportun answer= new opportun();
			if (rd["codditt"] != DBNull.Value)
				answer.codditt = Convert.ToString(rd["codditt"]);
			if (rd["op_codoppo"] != DBNull.Value)
				answer.op_codoppo = Convert.ToInt32(rd["op_codoppo"]);
			if (rd["op_codlead"] != DBNull.Value)
				answer.op_codlead = Convert.ToInt32(rd["op_codlead"]);
			if (rd["op_oggetto"] != DBNull.Value)
				answer.op_oggetto = Convert.ToString(rd["op_oggetto"]);
			if (rd["op_codart"] != DBNull.Value)
				answer.op_codart = Convert.ToString(rd["op_codart"]);
			if (rd["op_status"] != DBNull.Value)
				answer.op_status = Convert.ToString(rd["op_status"]);
			if (rd["op_opinc"] != DBNull.Value)
				answer.op_opinc = Convert.ToInt32(rd["op_opinc"]);
			if (rd["op_note"] != DBNull.Value)
				answer.op_note = Convert.ToString(rd["op_note"]);
			if (rd["op_codperv"] != DBNull.Value)
				answer.op_codperv = Convert.ToInt16(rd["op_codperv"]);
			if (rd["op_codtopp"] != DBNull.Value)
				answer.op_codtopp = Convert.ToInt16(rd["op_codtopp"]);
			if (rd["op_codmsos"] != DBNull.Value)
				answer.op_codmsos = Convert.ToInt16(rd["op_codmsos"]);
			if (rd["op_ultagg"] != DBNull.Value)
				answer.op_ultagg = Convert.ToDateTime(rd["op_ultagg"]);
			if (rd["op_opnome"] != DBNull.Value)
				answer.op_opnome = Convert.ToString(rd["op_opnome"]);
			if (rd["op_conseg"] != DBNull.Value)
				answer.op_conseg = Convert.ToInt32(rd["op_conseg"]);
			if (rd["op_agente"] != DBNull.Value)
				answer.op_agente = Convert.ToInt16(rd["op_agente"]);
			if (rd["op_agente2"] != DBNull.Value)
				answer.op_agente2 = Convert.ToInt16(rd["op_agente2"]);
			if (rd["op_libstr1"] != DBNull.Value)
				answer.op_libstr1 = Convert.ToString(rd["op_libstr1"]);
			if (rd["op_libint1"] != DBNull.Value)
				answer.op_libint1 = Convert.ToInt16(rd["op_libint1"]);
			if (rd["op_codcptr"] != DBNull.Value)
				answer.op_codcptr = Convert.ToInt16(rd["op_codcptr"]);
			if (rd["op_codpartn"] != DBNull.Value)
				answer.op_codpartn = Convert.ToInt32(rd["op_codpartn"]);
			if (rd["op_datopp"] != DBNull.Value)
				answer.op_datopp = Convert.ToDateTime(rd["op_datopp"]);
			if (rd["op_servdtua"] != DBNull.Value)
				answer.op_servdtua = Convert.ToDateTime(rd["op_servdtua"]);
			if (rd["op_servdeleted"] != DBNull.Value)
				answer.op_servdeleted = Convert.ToString(rd["op_servdeleted"]);
			if (rd["op_clircodoprov"] != DBNull.Value)
				answer.op_clircodoprov = Convert.ToInt32(rd["op_clircodoprov"]);
			if (rd["op_clirdeleted"] != DBNull.Value)
				answer.op_clirdeleted = Convert.ToString(rd["op_clirdeleted"]);
			if (rd["op_clirupdated"] != DBNull.Value)
				answer.op_clirupdated = Convert.ToString(rd["op_clirupdated"]);
			if (rd["op_clirdtua"] != DBNull.Value)
				answer.op_clirdtua = Convert.ToDateTime(rd["op_clirdtua"]);
			if (rd["op_datchiu"] != DBNull.Value)
				answer.op_datchiu = Convert.ToDateTime(rd["op_datchiu"]);
			if (rd["op_codcamp"] != DBNull.Value)
				answer.op_codcamp = Convert.ToInt16(rd["op_codcamp"]);
			if (rd["op_opnomeinc"] != DBNull.Value)
				answer.op_opnomeinc = Convert.ToString(rd["op_opnomeinc"]);
			// Set last, after every column is copied, so Save on a loaded object issues UPDATE
			// instead of INSERT.
			answer.IsNew = false;
			return answer;
		}

		/// <summary>
		/// A null ColsOrder is returned unchanged. Any other value must match
		/// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException is thrown
		/// before any SQL is built.
		/// </summary>
		private static string CheckColsOrder(string ColsOrder)
		{
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("ColsOrder non valido");
			return ColsOrder;
		}

		/// <summary>
		/// Runs an unfiltered SELECT * and converts every row through GetByDataReader, so the
		/// result holds one object per table row, each with IsNew false.
		/// </summary>
		static public opportun_Collection GetAllCollection()
		{
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM opportun "));

		}

		static public opportun_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The checked ColsOrder text is concatenated straight into the SQL, so the regular
			// expression test in CheckColsOrder is the only check applied to it.
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM opportun ORDER BY " + CheckColsOrder(ColsOrder) + " "));

		}


		/// <summary>
		/// Returns rows as a DataTable from TnetSql.ExecuteReader instead of objects, so
		/// GetByReaderRow, the constructor defaults and IsNew play no part here.
		/// </summary>
		static public System.Data.DataTable GetAllDatatable()
		{
			return  TnetSql.ExecuteReader("SELECT * FROM opportun");

		}

		/// <summary>
		/// DataTable counterpart of GetAllCollection_Ord, with the same CheckColsOrder test before
		/// concatenation.
		/// </summary>
		static public System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return  TnetSql.ExecuteReader("SELECT * FROM opportun ORDER BY " + CheckColsOrder(ColsOrder) + " ");

		}

		/// <summary>
		/// Runs cmd on a new connection built from TnetSql.ConnectionString and maps each row with
		/// GetByReaderRow. When the command returns no rows the collection is empty, not null.
		/// </summary>
		static public opportun_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			opportun_Collection answer = new opportun_Collection();
			System.Data.SqlClient.SqlConnection SqlConnection1 = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = null;
			// Replaces any connection already assigned to cmd, so callers only need to supply
			// command text and parameters.
			cmd.Connection = SqlConnection1;
			// Open is called before the try block, so an exception from Open reaches the caller as
			// thrown, without the rewrapping below.
			SqlConnection1.Open();
			bool isFirst = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					// Only the first row is checked for a totaleRigheQuery column, which lets
					// paged queries report a total row count alongside the page.
					if (isFirst)
					{
						isFirst = false;
						try
						{
							// The cast needs the value to be an int. If the column is missing or
							// has another type, the exception is swallowed and
							// TotaleRighePerPaginazione keeps the value the new collection started
							// with.
							answer.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{                            }
					}
					answer.Add(GetByReaderRow(rd));
				}
			}
			catch (System.Data.SqlClient.SqlException exc)
			{
				// Both handlers rethrow as a plain Exception with the same message and the
				// original as InnerException, so callers catching SqlException directly will not
				// match.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// Closes the reader before the connection. The null check covers the case where
				// ExecuteReader itself threw.
				if (rd != null && !rd.IsClosed)
					rd.Close();

				SqlConnection1.Close();
				SqlConnection1.Dispose();
			}
			return (answer);

		}

		/// <summary>
		/// Builds an opportun_Query with equality conditions on both key columns and returns the
		/// first object found, or null when nothing matches.
		/// </summary>
		static public opportun GetByPk(object par_codditt, object par_op_codoppo)
		{
			opportun_Query qry = new opportun_Query();
			qry.AddWhereUguale("codditt", par_codditt);
			qry.AddWhereUguale("op_codoppo", par_op_codoppo);
			opportun_Collection coll = qry.GetCollection();
			// If several rows match, only the first element of the collection is returned and the
			// rest are ignored.
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}


		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter cmd_param;
			if(_codditt ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@codditt", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@codditt", _codditt);
			// The SqlDbType is set explicitly after construction, so a parameter holding DBNull
			// still carries a column type.
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_codoppo==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codoppo", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codoppo", _op_codoppo);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			if(_op_codlead==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codlead", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codlead", _op_codlead);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			if(_op_oggetto ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_oggetto", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_oggetto", _op_oggetto);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_codart ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codart", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codart", _op_codart);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_status ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_status", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_status", _op_status);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_opinc==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_opinc", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_opinc", _op_opinc);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			if(_op_note ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_note", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_note", _op_note);
			// op_note is sent as Text and has no length check in Verifica, unlike the VarChar
			// columns.
			cmd_param.SqlDbType = System.Data.SqlDbType.Text;
			cmd.Parameters.Add(cmd_param);

			if(_op_codperv==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codperv", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codperv", _op_codperv);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_codtopp==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codtopp", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codtopp", _op_codtopp);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_codmsos==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codmsos", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codmsos", _op_codmsos);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_ultagg==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_ultagg", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_ultagg", _op_ultagg);
			cmd_param.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(cmd_param);

			if(_op_opnome ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_opnome", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_opnome", _op_opnome);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_conseg==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_conseg", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_conseg", _op_conseg);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			if(_op_agente==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_agente", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_agente", _op_agente);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_agente2==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_agente2", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_agente2", _op_agente2);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_libstr1 ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_libstr1", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_libstr1", _op_libstr1);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_libint1==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_libint1", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_libint1", _op_libint1);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_codcptr==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codcptr", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codcptr", _op_codcptr);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_codpartn==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codpartn", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codpartn", _op_codpartn);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			if(_op_datopp==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_datopp", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_datopp", _op_datopp);
			cmd_param.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(cmd_param);

			if(_op_servdtua==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_servdtua", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_servdtua", _op_servdtua);
			cmd_param.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(cmd_param);

			if(_op_servdeleted ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_servdeleted", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_servdeleted", _op_servdeleted);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_clircodoprov==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clircodoprov", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clircodoprov", _op_clircodoprov);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			if(_op_clirdeleted ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clirdeleted", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clirdeleted", _op_clirdeleted);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_clirupdated ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clirupdated", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clirupdated", _op_clirupdated);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_clirdtua==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clirdtua", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_clirdtua", _op_clirdtua);
			cmd_param.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(cmd_param);

			if(_op_datchiu==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_datchiu", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_datchiu", _op_datchiu);
			cmd_param.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(cmd_param);

			if(_op_codcamp==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codcamp", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codcamp", _op_codcamp);
			cmd_param.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(cmd_param);

			if(_op_opnomeinc ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_opnomeinc", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_opnomeinc", _op_opnomeinc);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);
		}

		/// <summary>
		/// Returns an INSERT command with parameters but no connection set. Verifica runs first, so
		/// an over-long string throws before any parameter is created.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			// Each column in the list pairs with the @ parameter of the same name added by
			// AddParameters.
			cmd.CommandText = "INSERT INTO opportun(codditt, op_codoppo, op_codlead, op_oggetto, op_codart, op_status, op_opinc, op_note, op_codperv, op_codtopp, op_codmsos, op_ultagg, op_opnome, op_conseg, op_agente, op_agente2, op_libstr1, op_libint1, op_codcptr, op_codpartn, op_datopp, op_servdtua, op_servdeleted, op_clircodoprov, op_clirdeleted, op_clirupdated, op_clirdtua, op_datchiu, op_codcamp, op_opnomeinc) VALUES (@codditt, @op_codoppo, @op_codlead, @op_oggetto, @op_codart, @op_status, @op_opinc, @op_note, @op_codperv, @op_codtopp, @op_codmsos, @op_ultagg, @op_opnome, @op_conseg, @op_agente, @op_agente2, @op_libstr1, @op_libint1, @op_codcptr, @op_codpartn, @op_datopp, @op_servdtua, @op_servdeleted, @op_clircodoprov, @op_clirdeleted, @op_clirupdated, @op_clirdtua, @op_datchiu, @op_codcamp, @op_opnomeinc)";
			return cmd;
		}
	
		/// <summary>
		/// Inserts a record into the opportun table.
		/// </summary>
		public int Insert()
		{
			// Returns whatever TnetSql.ExecuteNonQuery returns for the insert command.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Builds the UPDATE the same way as the insert: Verifica first, then the shared
		/// parameters.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			// The key columns appear only in the WHERE clause. If codditt or op_codoppo is changed
			// before Update, the command targets the row with the new key and leaves the old row
			// untouched.
			cmd.CommandText = "UPDATE opportun SET op_codlead = @op_codlead,op_oggetto = @op_oggetto,op_codart = @op_codart,op_status = @op_status,op_opinc = @op_opinc,op_note = @op_note,op_codperv = @op_codperv,op_codtopp = @op_codtopp,op_codmsos = @op_codmsos,op_ultagg = @op_ultagg,op_opnome = @op_opnome,op_conseg = @op_conseg,op_agente = @op_agente,op_agente2 = @op_agente2,op_libstr1 = @op_libstr1,op_libint1 = @op_libint1,op_codcptr = @op_codcptr,op_codpartn = @op_codpartn,op_datopp = @op_datopp,op_servdtua = @op_servdtua,op_servdeleted = @op_servdeleted,op_clircodoprov = @op_clircodoprov,op_clirdeleted = @op_clirdeleted,op_clirupdated = @op_clirupdated,op_clirdtua = @op_clirdtua,op_datchiu = @op_datchiu,op_codcamp = @op_codcamp,op_opnomeinc = @op_opnomeinc WHERE codditt = @codditt AND op_codoppo = @op_codoppo";
			return cmd;
			}
	
		/// <summary>
		/// Updates a record in the opportun table.
		/// </summary>
		public int Update()
		{
			// Returns TnetSql.ExecuteNonQuery's result. A result of zero, when no row has the key,
			// is not treated as an error here.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Only the two key parameters are added, and Verifica is not called, so other field values
		/// have no effect on the delete.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter cmd_param;
			if(_codditt ==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@codditt", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@codditt", _codditt);
			cmd_param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(cmd_param);

			if(_op_codoppo==null)
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codoppo", System.DBNull.Value);
			else
				cmd_param  = new System.Data.SqlClient.SqlParameter("@op_codoppo", _op_codoppo);
			cmd_param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(cmd_param);

			cmd.CommandText = "DELETE opportun WHERE codditt = @codditt AND op_codoppo = @op_codoppo";
			return cmd;
		}

		/// <summary>
		/// Deletes a record from the opportun table by its primary key.
		/// </summary>
		public int Delete()
		{
			// Returns TnetSql.ExecuteNonQuery's result for the delete command.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

        /// <summary>
        /// Chiama Insert oppure Update a seconda se la proprietà IsNew è true oppure false.
        /// </summary>
        public void Save()
        {
            // Neither branch changes IsNew, and Insert's return value is discarded. Calling Save
            // twice on a constructed object issues two INSERTs unless the caller sets IsNew to
            // false in between.
            if (IsNew)
                Insert();
            else
                Update();
        }

        /// <summary>
        /// Restituisce il comando SQL da chiamar per l'inserimento oppure l'aggiornamento a seconda dello stato della proprietà IsNew
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetSaveCommand()
        {
            // Chooses the same way as Save but returns the command unexecuted. Verifica still runs
            // now, so length errors surface when the command is built.
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

		/// <summary>
		/// Null or empty strings are skipped. Any string longer than its column limit throws, with
		/// the column name in the message. For example, op_status "AB" has length 2 &gt; 1 and
		/// throws, while op_status "" passes. Numeric, date and op_note values are not checked.
		/// </summary>
		private void Verifica()
		{
			if((!string.IsNullOrEmpty(_codditt)) && _codditt.Length > 12)
				throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_oggetto)) && _op_oggetto.Length > 255)
				throw new Exception("Campo op_oggetto: la lunghezza eccede i 255 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_codart)) && _op_codart.Length > 18)
				throw new Exception("Campo op_codart: la lunghezza eccede i 18 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_status)) && _op_status.Length > 1)
				throw new Exception("Campo op_status: la lunghezza eccede i 1 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_opnome)) && _op_opnome.Length > 20)
				throw new Exception("Campo op_opnome: la lunghezza eccede i 20 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_libstr1)) && _op_libstr1.Length > 20)
				throw new Exception("Campo op_libstr1: la lunghezza eccede i 20 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_servdeleted)) && _op_servdeleted.Length > 1)
				throw new Exception("Campo op_servdeleted: la lunghezza eccede i 1 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_clirdeleted)) && _op_clirdeleted.Length > 1)
				throw new Exception("Campo op_clirdeleted: la lunghezza eccede i 1 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_clirupdated)) && _op_clirupdated.Length > 1)
				throw new Exception("Campo op_clirupdated: la lunghezza eccede i 1 caratteri consentiti");
			if((!string.IsNullOrEmpty(_op_opnomeinc)) && _op_opnomeinc.Length > 20)
				throw new Exception("Campo op_opnomeinc: la lunghezza eccede i 20 caratteri consentiti");
		}

		/// <summary>
		/// Returns the same limits that Verifica applies, matched by exact, case-sensitive column
		/// name. For example, "op_codart" gives 18, while "OP_CODART" gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "codditt")
				return 12;
			if (campo == "op_oggetto")
				return 255;
			if (campo == "op_codart")
				return 18;
			if (campo == "op_status")
				return 1;
			if (campo == "op_opnome")
				return 20;
			if (campo == "op_libstr1")
				return 20;
			if (campo == "op_servdeleted")
				return 1;
			if (campo == "op_clirdeleted")
				return 1;
			if (campo == "op_clirupdated")
				return 1;
			if (campo == "op_opnomeinc")
				return 20;
			// Every other name, including the numeric, date and op_note columns, gets -1.
			return -1;
		}

		/// <summary>
		/// Constants equal to the table's column names, which are also the parameter names used in
		/// AddParameters without the @ prefix.
		/// </summary>
		public struct Columns
		{
			/// <summary>
			/// codditt and op_codoppo are the two key names used by GetByPk, GetUpdateCommand and
			/// GetDeleteCommand.
			/// </summary>
			public const string codditt = "codditt";
			public const string op_codoppo = "op_codoppo";
			public const string op_codlead = "op_codlead";
			public const string op_oggetto = "op_oggetto";
			public const string op_codart = "op_codart";
			public const string op_status = "op_status";
			public const string op_opinc = "op_opinc";
			public const string op_note = "op_note";
			public const string op_codperv = "op_codperv";
			public const string op_codtopp = "op_codtopp";
			public const string op_codmsos = "op_codmsos";
			public const string op_ultagg = "op_ultagg";
			public const string op_opnome = "op_opnome";
			public const string op_conseg = "op_conseg";
			public const string op_agente = "op_agente";
			public const string op_agente2 = "op_agente2";
			public const string op_libstr1 = "op_libstr1";
			public const string op_libint1 = "op_libint1";
			public const string op_codcptr = "op_codcptr";
			public const string op_codpartn = "op_codpartn";
			public const string op_datopp = "op_datopp";
			public const string op_servdtua = "op_servdtua";
			public const string op_servdeleted = "op_servdeleted";
			public const string op_clircodoprov = "op_clircodoprov";
			public const string op_clirdeleted = "op_clirdeleted";
			public const string op_clirupdated = "op_clirupdated";
			public const string op_clirdtua = "op_clirdtua";
			public const string op_datchiu = "op_datchiu";
			public const string op_codcamp = "op_codcamp";
			public const string op_opnomeinc = "op_opnomeinc";
		}

		/// <summary>
		/// Names of the string date properties ending in _Str. They are property names, not table
		/// columns, and none of them appear in the generated SQL.
		/// </summary>
		public struct ColumnsFix
		{
			public const string op_ultagg_Str = "op_ultagg_Str";
			public const string op_datopp_Str = "op_datopp_Str";
			public const string op_servdtua_Str = "op_servdtua_Str";
			public const string op_clirdtua_Str = "op_clirdtua_Str";
			public const string op_datchiu_Str = "op_datchiu_Str";
		}

		/// <summary>
		/// Restituisce un oggetto del tipo opportun in base alla pk
		/// </summary>
		static public opportun GetByPk(object par_codditt, object par_op_codoppo, string idDb)
		{
			// Same lookup as the two-argument GetByPk, except that the query runs through
			// GetCollection(idDb), so the database chosen by idDb is searched.
			opportun_Query qry = new opportun_Query();
			qry.AddWhereUguale("codditt", par_codditt);
			qry.AddWhereUguale("op_codoppo", par_op_codoppo);
			opportun_Collection coll = qry.GetCollection(idDb);
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}

		/// <summary>
		/// Restituisce una collection dello stesso tipo in base al DataReader
		/// </summary>
		static public opportun_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd, string idDb)
		{
			// Same row mapping, paging count and error rewrapping as the single-argument
			// GetByDataReader. Only the connection string differs.
			opportun_Collection answer = new opportun_Collection();
			// The connection string comes from TnetSql.GetScringaconnessioneDbAlternativo(idDb),
			// not from TnetSql.ConnectionString.
			System.Data.SqlClient.SqlConnection SqlConnection1 = new System.Data.SqlClient.SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
			System.Data.SqlClient.SqlDataReader rd = null;
			cmd.Connection = SqlConnection1;
			SqlConnection1.Open();
			bool isFirst = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					if (isFirst)
					{
						isFirst = false;
						try
						{
							// As in the other overload, a missing or non-int totaleRigheQuery
							// column is swallowed on the first row.
							answer.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{                            }
					}
					answer.Add(GetByReaderRow(rd));
				}
			}
			catch (System.Data.SqlClient.SqlException exc)
			{
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// The reader is closed before the connection, whether the loop ended normally or
				// threw.
				if (rd != null && !rd.IsClosed)
					rd.Close();

				SqlConnection1.Close();
				SqlConnection1.Dispose();
			}
			return (answer);
		}

	}
}
