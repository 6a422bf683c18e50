/*
 * Maps rows of the Acquisizione_ValoriDefault table, keyed by CodiceProfilo and Utente, to objects
 * and back. Reads build a SqlCommand and hand it to GetByDataReader, which opens its own
 * connection, turns each row into an object through GetByReaderRow and marks it as not new.
 * GetByPk filters through Acquisizione_ValoriDefault_Query before taking the same path. Writes go
 * through AddParameters, which binds every field, and Verifica checks string lengths before insert
 * or update commands are built. Save chooses Insert or Update from IsNew, and the collection type
 * also carries a row total read from the first result row.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Microsoft.VisualBasic;

using Utility;

namespace DB
{
	public class Acquisizione_ValoriDefault : EntityGeneric
	{
		#region public columns costant
		/// <summary>
		/// Column names of the table for callers that build filters or orderings; the reader and
		/// command code in this class spells the same names as literals, so a renamed column needs
		/// both changed.
		/// </summary>
		public struct Columns
		{
			public const string CodiceProfilo = "CodiceProfilo";
			public const string Utente = "Utente";
			public const string TipoAcquisizione = "TipoAcquisizione";
			public const string Alimentazione = "Alimentazione";
			public const string TipoImmagine = "TipoImmagine";
			public const string Luminosita = "Luminosita";
			public const string Contrasto = "Contrasto";
			public const string Risoluzione = "Risoluzione";
			public const string FormatoPagina = "FormatoPagina";
			public const string Deskew = "Deskew";
			public const string Duplex = "Duplex";
			public const string EliminaPagineBianche = "EliminaPagineBianche";
		}
		#endregion
		
		#region private fields
		private Int16? _CodiceProfilo;
		private String _Utente;
		private Int16? _TipoAcquisizione;
		private Int16? _Alimentazione;
		private Int16? _TipoImmagine;
		private Int32? _Luminosita;
		private Int32? _Contrasto;
		private Int16? _Risoluzione;
		private String _FormatoPagina;
		private String _Deskew;
		private String _Duplex;
		private String _EliminaPagineBianche;
		
		/// <summary>
		/// True for objects made by the constructor and false for those built by GetByReaderRow;
		/// Save and GetSaveCommand branch on it, and nothing in this class sets it back after an
		/// insert.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region public properties
		
		
		public Int16? CodiceProfilo
		{ 
		 	set { _CodiceProfilo = value;}
		 	get { return _CodiceProfilo; }
		}
		
		
		public String Utente
		{ 
		 	set { _Utente = value;}
		 	get { return _Utente; }
		}
		
		
		public Int16? TipoAcquisizione
		{ 
		 	set { _TipoAcquisizione = value;}
		 	get { return _TipoAcquisizione; }
		}
		
		
		public Int16? Alimentazione
		{ 
		 	set { _Alimentazione = value;}
		 	get { return _Alimentazione; }
		}
		
		
		public Int16? TipoImmagine
		{ 
		 	set { _TipoImmagine = value;}
		 	get { return _TipoImmagine; }
		}
		
		
		public Int32? Luminosita
		{ 
		 	set { _Luminosita = value;}
		 	get { return _Luminosita; }
		}
		
		
		public Int32? Contrasto
		{ 
		 	set { _Contrasto = value;}
		 	get { return _Contrasto; }
		}
		
		
		public Int16? Risoluzione
		{ 
		 	set { _Risoluzione = value;}
		 	get { return _Risoluzione; }
		}
		
		
		public String FormatoPagina
		{ 
		 	set { _FormatoPagina = value;}
		 	get { return _FormatoPagina; }
		}
		
		
		public String Deskew
		{ 
		 	set { _Deskew = value;}
		 	get { return _Deskew; }
		}
		
		
		public String Duplex
		{ 
		 	set { _Duplex = value;}
		 	get { return _Duplex; }
		}
		
		
		public String EliminaPagineBianche
		{ 
		 	set { _EliminaPagineBianche = value;}
		 	get { return _EliminaPagineBianche; }
		}
		
		
		/// <summary>
		/// If the Int16? CodiceProfilo property has value it will be returned, otherwise zero
		/// </summary>
		public Int16 NN_CodiceProfilo {
			// The nullable is boxed for Convert.ToInt16(object), which returns 0 for null, so a
			// missing value gives 0 without reaching the catch.
			get {
				try {
					return Convert.ToInt16(_CodiceProfilo);
				} catch {
					return 0;
				}
			}
		}
		
		
		/// <summary>
		/// If the Int16? TipoAcquisizione property has value it will be returned, otherwise zero
		/// </summary>
		public Int16 NN_TipoAcquisizione {
			get {
				try {
					return Convert.ToInt16(_TipoAcquisizione);
				} catch {
					return 0;
				}
			}
		}
		
		
		/// <summary>
		/// If the Int16? Alimentazione property has value it will be returned, otherwise zero
		/// </summary>
		public Int16 NN_Alimentazione {
			get {
				try {
					return Convert.ToInt16(_Alimentazione);
				} catch {
					return 0;
				}
			}
		}
		
		
		/// <summary>
		/// If the Int16? TipoImmagine property has value it will be returned, otherwise zero
		/// </summary>
		public Int16 NN_TipoImmagine {
			get {
				try {
					return Convert.ToInt16(_TipoImmagine);
				} catch {
					return 0;
				}
			}
		}
		
		
		/// <summary>
		/// If the Int32? Luminosita property has value it will be returned, otherwise zero
		/// </summary>
		public Int32 NN_Luminosita {
			// Same null-to-zero path as above, through Convert.ToInt32(object).
			get {
				try {
					return Convert.ToInt32(_Luminosita);
				} catch {
					return 0;
				}
			}
		}
		
		
		/// <summary>
		/// If the Int32? Contrasto property has value it will be returned, otherwise zero
		/// </summary>
		public Int32 NN_Contrasto {
			get {
				try {
					return Convert.ToInt32(_Contrasto);
				} catch {
					return 0;
				}
			}
		}
		
		
		/// <summary>
		/// If the Int16? Risoluzione property has value it will be returned, otherwise zero
		/// </summary>
		public Int16 NN_Risoluzione {
			get {
				try {
					return Convert.ToInt16(_Risoluzione);
				} catch {
					return 0;
				}
			}
		}
		
		
		public bool IsNew
		{
			get { return _IsNew;}
			set { _IsNew = value;}	
		}
		#endregion
		
		#region costruttori
		/// <summary>
		/// Starting values for a new record: CodiceProfilo and Utente stay null, the three codes
		/// and the two Int32 levels start at 0, Risoluzione at 200, FormatoPagina at A4, and the
		/// three one-character flags at S, N and S.
		/// </summary>
		public Acquisizione_ValoriDefault()
		{
			_IsNew = true;
		
			_TipoAcquisizione = (short) 0;
			_Alimentazione = (short) 0;
			_TipoImmagine = (short) 0;
			_Luminosita = 0;
			_Contrasto = 0;
			_Risoluzione = (short) 200;
			_FormatoPagina = "A4";
			_Deskew = "S";
			_Duplex = "N";
			_EliminaPagineBianche = "S";
			
		}
		#endregion
		
		#region static methods, create objec by resultset
		/// <summary>
		/// Builds an object from the reader's current row. It starts from the constructor defaults
		/// and copies only non-null columns, so a NULL Risoluzione comes back as 200 and a NULL
		/// Duplex as N rather than null. Every listed column must be present in the result, since
		/// indexing a missing name throws.
		/// </summary>
		private static Acquisizione_ValoriDefault GetByReaderRow(SqlDataReader rd)
		{
			Acquisizione_ValoriDefault objAcquisizione_ValoriDefault = new Acquisizione_ValoriDefault();
			
			// The DBNull test has to come before each conversion, because Convert.ToInt16 and
			// Convert.ToInt32 throw on DBNull.
			if (rd["CodiceProfilo"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.CodiceProfilo = Convert.ToInt16(rd["CodiceProfilo"]);
			}
			
			if (rd["Utente"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Utente = Convert.ToString(rd["Utente"]);
			}
			
			if (rd["TipoAcquisizione"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.TipoAcquisizione = Convert.ToInt16(rd["TipoAcquisizione"]);
			}
			
			if (rd["Alimentazione"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Alimentazione = Convert.ToInt16(rd["Alimentazione"]);
			}
			
			if (rd["TipoImmagine"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.TipoImmagine = Convert.ToInt16(rd["TipoImmagine"]);
			}
			
			if (rd["Luminosita"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Luminosita = Convert.ToInt32(rd["Luminosita"]);
			}
			
			if (rd["Contrasto"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Contrasto = Convert.ToInt32(rd["Contrasto"]);
			}
			
			if (rd["Risoluzione"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Risoluzione = Convert.ToInt16(rd["Risoluzione"]);
			}
			
			if (rd["FormatoPagina"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.FormatoPagina = Convert.ToString(rd["FormatoPagina"]);
			}
			
			if (rd["Deskew"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Deskew = Convert.ToString(rd["Deskew"]);
			}
			
			if (rd["Duplex"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.Duplex = Convert.ToString(rd["Duplex"]);
			}
			
			if (rd["EliminaPagineBianche"] != System.DBNull.Value) {
				objAcquisizione_ValoriDefault.EliminaPagineBianche = Convert.ToString(rd["EliminaPagineBianche"]);
			}
			
			// Marks the object as loaded, so Save issues an UPDATE keyed on CodiceProfilo and
			// Utente.
			objAcquisizione_ValoriDefault.IsNew = false;
			return objAcquisizione_ValoriDefault;
			
		}
		#endregion
		
		#region GetAll
		/// <summary>
		/// Loads every row with no order; SELECT * supplies all the columns GetByReaderRow reads.
		/// </summary>
		public static Acquisizione_ValoriDefault_Collection GetAllCollection()
		{  
			string commandText = "SELECT * FROM Acquisizione_ValoriDefault ";
			SqlCommand cmd = new SqlCommand(commandText);
			
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		/// ColsOrder goes into the ORDER BY text only after CheckOrder has matched it.
		/// </summary>
		public static Acquisizione_ValoriDefault_Collection GetAllCollection_Ord(string ColsOrder)
		{  
			string commandText = "SELECT * FROM Acquisizione_ValoriDefault ";
			commandText += "ORDER BY " + CheckOrder(ColsOrder) +" ";
			SqlCommand cmd = new SqlCommand(commandText);
			
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		/// Returns the raw table through TnetSql.ExecuteReader instead of typed objects, so
		/// constructor defaults are not applied to NULL cells.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
		
			string commandText = "SELECT * FROM Acquisizione_ValoriDefault";
			return TnetSql.ExecuteReader(commandText);
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
		
			string commandText = "SELECT * FROM Acquisizione_ValoriDefault ";
			commandText += "ORDER BY " + CheckOrder(ColsOrder) +" ";
			return TnetSql.ExecuteReader(commandText);
		}
		
		/// <summary>
		/// Accepts only a list of column names, each optionally followed by ASC or DESC
		/// </summary>
		private static string CheckOrder(string ColsOrder)
		{
			// Null or empty text is returned unchanged, without a pattern check.
			if (string.IsNullOrEmpty(ColsOrder)) {
				return ColsOrder;
			}
			// Each item is a run of letters, digits, underscores, dots or brackets, optionally
			// followed by ASC or DESC in any case. "Utente desc, [CodiceProfilo]" passes, while
			// "LEN(Utente)" throws because of the parentheses.
			if (!Regex.IsMatch(ColsOrder, @"^\s*[\w\[\]\.]+(\s+(ASC|DESC))?\s*(,\s*[\w\[\]\.]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase)) {
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}
		#endregion
		
		#region GetCollection
		/// <summary>
		/// Runs any SELECT whose result has the entity's columns, giving the command a new
		/// connection built from TnetSql.ConnectionString; the caller's command stays attached to
		/// that connection after it is closed.
		/// </summary>
		public static Acquisizione_ValoriDefault_Collection GetByDataReader(SqlCommand cmd)
		{
			var objAcquisizione_ValoriDefault_Collection = new Acquisizione_ValoriDefault_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			var first_Row = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read()) {
					
					//salvo il totale delle righe della query solo la prima volta
					if (first_Row)
					{
						first_Row = false;
						//se la query ritorna la colonnaaggiuntiva con il totale delle righe, la salvo
						//serve poi per la gestione della paginazione
						try
						{
							// The unboxing cast needs an SQL int. A missing column or another type
							// such as bigint throws, the empty catch swallows it, and the total
							// stays 0; with no rows at all it also stays 0.
							objAcquisizione_ValoriDefault_Collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
							
						}
					}
					objAcquisizione_ValoriDefault_Collection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlEx)
			{
				// Both handlers rethrow a plain Exception with the same message and the original
				// as InnerException, so callers reach the SqlException only through
				// InnerException.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Closes the reader before the connection, on success and on failure; the reader
				// is still null if ExecuteReader threw.
				if (rd != null && !(rd.IsClosed)) {
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return objAcquisizione_ValoriDefault_Collection;
		}
		#endregion
		
		#region GetObjectByPk
		/// <summary>
		/// Builds the filter through Acquisizione_ValoriDefault_Query on the two key columns, then
		/// returns the first object found, or null when none matches.
		/// </summary>
		public static Acquisizione_ValoriDefault GetByPk(object par_CodiceProfilo, object par_Utente)
		{
			Acquisizione_ValoriDefault_Query Query = new Acquisizione_ValoriDefault_Query();
			Query.AddWhereUguale("CodiceProfilo", par_CodiceProfilo);
			Query.AddWhereUguale("Utente", par_Utente);
			var lis = Query.GetCollection();
			
			if (lis.Count > 0) {
				return lis[0];
			}
			
			return null;
		}
		#endregion
		
				
		#region command insert, update, delete
		
		/// <summary>
		/// Adds all parameters of the current object to SqlCommand
		/// </summary>
		/// <param name="cmd">SqlCommand that needs Parameters</param>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter sqlParam;
			
			// Every field is bound every time, in the same order, with DBNull for a null value, so
			// both the insert and the update text can use all twelve names; SmallInt, Int and
			// VarChar follow the property types.
			if (_CodiceProfilo.HasValue) {
				sqlParam = new SqlParameter("@CodiceProfilo", _CodiceProfilo);
			} else {
				sqlParam = new SqlParameter("@CodiceProfilo", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlParam);
			
			if (_Utente == null) {
				sqlParam = new SqlParameter("@Utente", DBNull.Value);
			} else {
				sqlParam = new SqlParameter("@Utente", _Utente);
			}
			sqlParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParam);
			
			if (_TipoAcquisizione.HasValue) {
				sqlParam = new SqlParameter("@TipoAcquisizione", _TipoAcquisizione);
			} else {
				sqlParam = new SqlParameter("@TipoAcquisizione", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlParam);
			
			if (_Alimentazione.HasValue) {
				sqlParam = new SqlParameter("@Alimentazione", _Alimentazione);
			} else {
				sqlParam = new SqlParameter("@Alimentazione", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlParam);
			
			if (_TipoImmagine.HasValue) {
				sqlParam = new SqlParameter("@TipoImmagine", _TipoImmagine);
			} else {
				sqlParam = new SqlParameter("@TipoImmagine", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlParam);
			
			if (_Luminosita.HasValue) {
				sqlParam = new SqlParameter("@Luminosita", _Luminosita);
			} else {
				sqlParam = new SqlParameter("@Luminosita", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlParam);
			
			if (_Contrasto.HasValue) {
				sqlParam = new SqlParameter("@Contrasto", _Contrasto);
			} else {
				sqlParam = new SqlParameter("@Contrasto", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlParam);
			
			if (_Risoluzione.HasValue) {
				sqlParam = new SqlParameter("@Risoluzione", _Risoluzione);
			} else {
				sqlParam = new SqlParameter("@Risoluzione", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlParam);
			
			if (_FormatoPagina == null) {
				sqlParam = new SqlParameter("@FormatoPagina", DBNull.Value);
			} else {
				sqlParam = new SqlParameter("@FormatoPagina", _FormatoPagina);
			}
			sqlParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParam);
			
			if (_Deskew == null) {
				sqlParam = new SqlParameter("@Deskew", DBNull.Value);
			} else {
				sqlParam = new SqlParameter("@Deskew", _Deskew);
			}
			sqlParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParam);
			
			if (_Duplex == null) {
				sqlParam = new SqlParameter("@Duplex", DBNull.Value);
			} else {
				sqlParam = new SqlParameter("@Duplex", _Duplex);
			}
			sqlParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParam);
			
			if (_EliminaPagineBianche == null) {
				sqlParam = new SqlParameter("@EliminaPagineBianche", DBNull.Value);
			} else {
				sqlParam = new SqlParameter("@EliminaPagineBianche", _EliminaPagineBianche);
			}
			sqlParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParam);

		}
			
		/// <summary>
		/// Create an SqlCommand for insert
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// Length checks run before any parameter is bound, so a field over its limit throws
			// before a command exists.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Column and parameter lists are in the same order; CodiceProfilo and Utente are
			// inserted as given, or as DBNull if unset.
			cmd.CommandText = "INSERT INTO Acquisizione_ValoriDefault(CodiceProfilo, Utente, TipoAcquisizione, Alimentazione, TipoImmagine, Luminosita, Contrasto, Risoluzione, FormatoPagina, Deskew, Duplex, EliminaPagineBianche) VALUES (@CodiceProfilo, @Utente, @TipoAcquisizione, @Alimentazione, @TipoImmagine, @Luminosita, @Contrasto, @Risoluzione, @FormatoPagina, @Deskew, @Duplex, @EliminaPagineBianche)";
			return cmd;
		}
		
		/// <summary>
		/// Insert the current object
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		/// <summary>
		/// Create an SqlCommand for the update
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			var cmd = new SqlCommand();
			AddParameters(cmd);
			// The key parameters appear only in WHERE, so Update cannot change CodiceProfilo or
			// Utente. Altering either on a loaded object makes the command target the row with the
			// new key, or none.
			cmd.CommandText = "UPDATE Acquisizione_ValoriDefault SET TipoAcquisizione = @TipoAcquisizione,Alimentazione = @Alimentazione,TipoImmagine = @TipoImmagine,Luminosita = @Luminosita,Contrasto = @Contrasto,Risoluzione = @Risoluzione,FormatoPagina = @FormatoPagina,Deskew = @Deskew,Duplex = @Duplex,EliminaPagineBianche = @EliminaPagineBianche WHERE CodiceProfilo = @CodiceProfilo AND Utente = @Utente";
			return cmd;
		}
		
		/// <summary>
		/// Update the current object
		/// </summary>	
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		/// <summary>
		/// Binds only the two key parameters and skips Verifica. A null key is sent as DBNull, and
		/// under the default ANSI_NULLS setting a comparison with NULL is never true, so such a
		/// command matches no row.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter sqlParam;
			
			if (_CodiceProfilo.HasValue) {
				sqlParam = new SqlParameter("@CodiceProfilo", _CodiceProfilo);
			} else {
				sqlParam = new SqlParameter("@CodiceProfilo", DBNull.Value);
			}
			sqlParam.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlParam);
			
			if (_Utente == null) {
				sqlParam = new SqlParameter("@Utente", DBNull.Value);
			} else {
				sqlParam = new SqlParameter("@Utente", _Utente);
			}
			sqlParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParam);
			
			cmd.CommandText = "DELETE Acquisizione_ValoriDefault WHERE CodiceProfilo = @CodiceProfilo AND Utente = @Utente";
			return cmd;
			
		}
		
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		#region save
		/// <summary>
		/// The count from Insert or Update is discarded and IsNew is not changed, so a second Save
		/// on the same new object runs another INSERT.
		/// </summary>
		public void Save()
		{
			if (IsNew) {
				Insert();
			} else {
				Update();
			}
		}
		
		/// <summary>
		/// Builds the command Save would run, with the same IsNew choice and the same Verifica
		/// checks, without executing it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew) {
				return GetInsertCommand();
			} else {
				return GetUpdateCommand();
			}
		}
		#endregion
		#endregion
		
		#region verifiche prima di update e insert
		/// <summary>
		/// Limits are 50 characters for Utente, 30 for FormatoPagina and 1 for each flag. Null or
		/// empty strings pass and numeric fields are not checked, while a Duplex of "NO" throws
		/// here.
		/// </summary>
		private void Verifica()
		{
			if ((!string.IsNullOrEmpty(_Utente) && _Utente.Length > 50))
			{
				throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
			}
			if ((!string.IsNullOrEmpty(_FormatoPagina) && _FormatoPagina.Length > 30))
			{
				throw new Exception("Campo FormatoPagina: la lunghezza eccede i 30 caratteri consentiti");
			}
			if ((!string.IsNullOrEmpty(_Deskew) && _Deskew.Length > 1))
			{
				throw new Exception("Campo Deskew: la lunghezza eccede i 1 caratteri consentiti");
			}
			if ((!string.IsNullOrEmpty(_Duplex) && _Duplex.Length > 1))
			{
				throw new Exception("Campo Duplex: la lunghezza eccede i 1 caratteri consentiti");
			}
			if ((!string.IsNullOrEmpty(_EliminaPagineBianche) && _EliminaPagineBianche.Length > 1))
			{
				throw new Exception("Campo EliminaPagineBianche: la lunghezza eccede i 1 caratteri consentiti");
			}
		}
		#endregion
	}
	#region Acquisizione_ValoriDefault_Collection
	/// <summary>
	/// A List of loaded objects that also carries TotaleRighePerPaginazione, set by GetByDataReader
	/// from the first row's totaleRigheQuery column and left at 0 otherwise.
	/// </summary>
	[Serializable()]
	public class Acquisizione_ValoriDefault_Collection : List<Acquisizione_ValoriDefault>
	{
	
		private int _totaleRighePerPaginazione;
		
		public Acquisizione_ValoriDefault_Collection()
		{
			
		}
		
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		
	}
	#endregion
}
