/*
 * Maps rows of the FE_Stati table to FE_Stati objects and back. Reads go through GetByDataReader,
 * which opens its own connection, runs the given SELECT and turns each row into an entity with
 * GetByReaderRow. The query helpers build that SELECT through FE_Stati_Query instead. Writes share
 * AddParameters, and Verifica length-checks every text field before any INSERT or UPDATE is built.
 * The IsNew flag is true for constructed objects and false for loaded ones, and it decides whether
 * Save inserts or updates. Caller-supplied sort text never reaches SQL directly: ValidaOrdinamento
 * rebuilds it from the Columns allow-list.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB {
	/// <summary>
	/// Questa classe mappa la tabella FE_Stati
	/// </summary>
	public class FE_Stati : EntityGeneric {



		////////////////////////////////////////
		// Entity properties	 
		////////////////////////////////////////

		string _codice;
		/// <summary>
		/// Mappa il campo FE_Stati.codice.
		/// </summary>
		public string codice {
			get { return _codice; }
			set { _codice = value; }
		}
		string _descr;
		/// <summary>
		/// Mappa il campo FE_Stati.descr.
		/// </summary>
		public string descr {
			get { return _descr; }
			set { _descr = value; }
		}
		/// <summary>
		/// Nullable so that a NULL column stays distinct from 0; NN_order gives the 0-defaulted
		/// view.
		/// </summary>
		Nullable<int> _order;
		/// <summary>
		/// Mappa il campo FE_Stati.order.
		/// </summary>
		public Nullable<int> order {
			get { return _order; }
			set { _order = value; }
		}
		/// <summary>
		/// IsSdi, IsPa, FeRigenerabile, StatoSdi and IsCancellabileDocEasy are one-character flags
		/// per Verifica, and the query helpers below filter them on the literal "S".
		/// </summary>
		string _IsSdi;
		/// <summary>
		/// Mappa il campo FE_Stati.IsSdi.
		/// </summary>
		public string IsSdi {
			get { return _IsSdi; }
			set { _IsSdi = value; }
		}
		string _IsPa;
		/// <summary>
		/// Mappa il campo FE_Stati.IsPa.
		/// </summary>
		public string IsPa {
			get { return _IsPa; }
			set { _IsPa = value; }
		}
		string _CodiceSdi;
		/// <summary>
		/// Mappa il campo FE_Stati.CodiceSdi.
		/// </summary>
		public string CodiceSdi {
			get { return _CodiceSdi; }
			set { _CodiceSdi = value; }
		}
		string _CodicePA;
		/// <summary>
		/// Mappa il campo FE_Stati.CodicePA.
		/// </summary>
		public string CodicePA {
			get { return _CodicePA; }
			set { _CodicePA = value; }
		}
		string _FeRigenerabile;
		/// <summary>
		/// Mappa il campo FE_Stati.FeRigenerabile.
		/// </summary>
		public string FeRigenerabile {
			get { return _FeRigenerabile; }
			set { _FeRigenerabile = value; }
		}
		/// <summary>
		/// Starts as "N" from the constructor rather than null.
		/// </summary>
		string _StatoSdi;
		/// <summary>
		/// Mappa il campo FE_Stati.StatoSdi.
		/// </summary>
		public string StatoSdi {
			get { return _StatoSdi; }
			set { _StatoSdi = value; }
		}
		string _StatodocEasy;
		/// <summary>
		/// Mappa il campo FE_Stati.StatodocEasy.
		/// </summary>
		public string StatodocEasy {
			get { return _StatodocEasy; }
			set { _StatodocEasy = value; }
		}
		string _IsCancellabileDocEasy;
		/// <summary>
		/// Mappa il campo FE_Stati.IsCancellabileDocEasy.
		/// </summary>
		public string IsCancellabileDocEasy {
			get { return _IsCancellabileDocEasy; }
			set { _IsCancellabileDocEasy = value; }
		}
		/// <summary>
		/// Restituisce il valore del campo order se non è nullo
		/// altrimenti restituisce 0
		/// </summary>	 
		public int NN_order {
			get {
		
				// An empty Nullable<int> boxes to null, and Convert.ToInt32 maps null to 0, so
				// order null gives 0 and order 7 gives 7; the catch also turns any other
				// conversion failure into 0.
				try {
					return Convert.ToInt32(_order);
				} catch {
					return 0;
				}
			}
		}
		////////////////////////////////////////
		// Entity plumbing	 	
		////////////////////////////////////////

		bool _IsNew;

		/// <summary>
		/// Determina se l'oggetto è new (non ancora inserito nel db) o se già presente nel db
		/// </summary>
		public bool IsNew {
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		/// <summary>
		/// Costruttore pubblico di default, imposta StatoSdi a "N" e lascia a null le altre colonne.
		/// </summary>
		public FE_Stati () {
			// New objects start as IsNew so that Save inserts them; GetByReaderRow clears the flag
			// for loaded rows.
			_IsNew = true;
			// Because the reader only overwrites non-NULL columns, a row whose StatoSdi is NULL
			// still loads with "N", not null.
			_StatoSdi = "N";
		}

		/// <summary>
		/// Costruisce un oggetto a partire dall’ISqlDataReader.
		/// </summary>
		private static FE_Stati GetByReaderRow(SqlDataReader rd) {
			FE_Stati myEntity = new FE_Stati();
			// Every one of the eleven columns is read by name, so the SELECT must return all of
			// them; the SqlDataReader name indexer throws for a missing column. A DBNull value
			// leaves the constructor default in place.
			if (rd["codice"] != DBNull.Value) {
				myEntity.codice = Convert.ToString(rd["codice"]);
			}
			if (rd["descr"] != DBNull.Value) {
				myEntity.descr = Convert.ToString(rd["descr"]);
			}
			if (rd["order"] != DBNull.Value) {
				myEntity.order = Convert.ToInt32(rd["order"]);
			}
			if (rd["IsSdi"] != DBNull.Value) {
				myEntity.IsSdi = Convert.ToString(rd["IsSdi"]);
			}
			if (rd["IsPa"] != DBNull.Value) {
				myEntity.IsPa = Convert.ToString(rd["IsPa"]);
			}
			if (rd["CodiceSdi"] != DBNull.Value) {
				myEntity.CodiceSdi = Convert.ToString(rd["CodiceSdi"]);
			}
			if (rd["CodicePA"] != DBNull.Value) {
				myEntity.CodicePA = Convert.ToString(rd["CodicePA"]);
			}
			if (rd["FeRigenerabile"] != DBNull.Value) {
				myEntity.FeRigenerabile = Convert.ToString(rd["FeRigenerabile"]);
			}
			if (rd["StatoSdi"] != DBNull.Value) {
				myEntity.StatoSdi = Convert.ToString(rd["StatoSdi"]);
			}
			if (rd["StatodocEasy"] != DBNull.Value) {
				myEntity.StatodocEasy = Convert.ToString(rd["StatodocEasy"]);
			}
			if (rd["IsCancellabileDocEasy"] != DBNull.Value) {
				myEntity.IsCancellabileDocEasy = Convert.ToString(rd["IsCancellabileDocEasy"]);
			}
			// Marks the object as already stored so that Save and GetSaveCommand take the UPDATE
			// path.
			myEntity.IsNew = false;
			return myEntity;
		}

		/// <summary>
		/// Restituisce tutti gli oggetti FE_Stati_Collection senza filtri.
		/// </summary>
		public static FE_Stati_Collection GetAllCollection() {
			
			// No ORDER BY, so row order is whatever the server returns.
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Stati "));
		}
		
		/// <summary>
		/// Restituisce tutti gli oggetti FE_Stati_Collection senza filtri.
		/// Parametri di tipo stringa: ColsOrder.
		/// </summary>
		public static FE_Stati_Collection GetAllCollection_Ord(string ColsOrder) {
			
			// Invalid sort text makes ValidaOrdinamento throw ArgumentException before any query
			// is sent.
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Stati ORDER BY " + ValidaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Restituisce la Datatable di tutti gli oggetti FE_Stati senza filtri.
		/// </summary>
		public static DataTable GetAllDatatable() {
			
			return TnetSql.ExecuteReader("SELECT * FROM FE_Stati" );
		}
		
		/// <summary>
		/// Restituisce la Datatable di tutti gli oggetti FE_Stati senza filtri.
		/// Parametri di tipo stringa: ColsOrder.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder) {
			
			// Same rebuilt ORDER BY clause as GetAllCollection_Ord, but the result comes back as a
			// DataTable from TnetSql.
			return TnetSql.ExecuteReader("SELECT * FROM FE_Stati ORDER BY " + ValidaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Controlla che l'ordinamento contenga solo colonne della tabella con ASC/DESC facoltativo.
		/// </summary>
		private static string ValidaOrdinamento(string ColsOrder) {
			// Null or empty sort text is rejected rather than producing a bare ORDER BY.
			if (String.IsNullOrEmpty(ColsOrder)) {
				throw new ArgumentException("Ordinamento non valido");
			}
			string[] colonne = { Columns.codice, Columns.descr, Columns.order, Columns.IsSdi, Columns.IsPa, Columns.CodiceSdi, Columns.CodicePA, Columns.FeRigenerabile, Columns.StatoSdi, Columns.StatodocEasy, Columns.IsCancellabileDocEasy };
			List<string> parti = new List<string>();
			// Each comma-separated piece is one column plus an optional direction. For example,
			// "descr desc, [order]" becomes "[descr] DESC, [order]".
			foreach (string col in ColsOrder.Split(',')) {
				string[] tokens = col.Trim().Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
				// A trailing or doubled comma ("descr,") gives an empty piece with zero tokens,
				// and a piece like "descr asc x" has three; both throw.
				if (tokens.Length == 0 || tokens.Length > 2) {
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				}
				// Brackets are stripped so that "[order]" and "order" both match the allow-list.
				string nome = tokens[0].Trim('[', ']');
				string trovato = null;
				foreach (string c in colonne) {
					// The match ignores case, and trovato takes the canonical spelling from
					// Columns, so "DESCR" is emitted as "[descr]".
					if (String.Equals(c, nome, StringComparison.OrdinalIgnoreCase)) {
						trovato = c;
					}
				}
				if (trovato == null) {
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				}
				string verso = "";
				if (tokens.Length == 2) {
					string dir = tokens[1].ToUpperInvariant();
					// Only ASC or DESC, in any case, are accepted as a second token, and they are
					// emitted upper-cased.
					if (dir != "ASC" && dir != "DESC") {
						throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
					}
					verso = " " + dir;
				}
				// Every name is re-bracketed because order is a reserved word. The output is
				// assembled only from allow-list names and the two direction keywords.
				parti.Add("[" + trovato + "]" + verso);
			}
			return String.Join(", ", parti);
		}

		/// <summary>
		/// Restituisce la Collection di oggetti FE_Stati, in base al comando SELECT passato. 
		/// </summary>
		public static FE_Stati_Collection GetByDataReader(SqlCommand cmd) {
			// Each call opens a fresh connection from TnetSql.ConnectionString and replaces any
			// connection already set on cmd.
			FE_Stati_Collection myCollection = new FE_Stati_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rdr = null;
			cmd.Connection = conn;
			// Open runs before the try, so a failure to connect surfaces as the original exception
			// rather than the wrapped one below.
			conn.Open();
			bool memorizzaTotaleRighe = true;
			try {
				rdr = cmd.ExecuteReader();
				while (rdr.Read()) {
					// Only the first row is probed for a totaleRigheQuery column. If it is absent
					// or not an int, the empty catch leaves TotaleRighePerPaginazione at whatever
					// the new collection holds.
					if (memorizzaTotaleRighe) {
						memorizzaTotaleRighe = false;
						try {
							myCollection.TotaleRighePerPaginazione = (int)rdr["totaleRigheQuery"]; 
						} catch {}
					}
					myCollection.Add(GetByReaderRow(rdr));
				}
			} catch (SqlException e) {
				// Both handlers rethrow a plain Exception with the same message, keeping the
				// original as InnerException; callers cannot catch SqlException directly.
				throw new Exception(e.Message, e);
			} catch (Exception e) {
				throw new Exception(e.Message, e);
			} finally 	{
				// The reader and connection are closed on success and on failure alike; an empty
				// result simply returns an empty collection.
				if (rdr != null && !rdr.IsClosed)
					rdr.Close();
				conn.Close();
				conn.Dispose();
			}
			return myCollection;
		}

		/// <summary>
		/// Restituisce l’oggetto FE_Stati in base alla primary key esterna.
		/// </summary>
		public static FE_Stati GetByPk(Object par_codice ) {  
			FE_Stati_Query myQuery = new FE_Stati_Query();
            
                  // An equality filter on codice. When no row matches, null is returned rather
                  // than an exception.
                  myQuery.AddWhereUguale("codice", par_codice);
                  
			FE_Stati_Collection tmpColl = myQuery.GetCollection();
			if (tmpColl.Count > 0) {
				return tmpColl[0];
			}
			return null;
		}

		private void AddParameters(SqlCommand cmd) {
			SqlParameter parameter;
			if (_codice == null) {
				parameter = new SqlParameter("@codice", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@codice", _codice);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_descr == null) {
				parameter = new SqlParameter("@descr", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@descr", _descr);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_order == null) {
				parameter = new SqlParameter("@order", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@order", _order);
			}
			parameter.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parameter);
			if (_IsSdi == null) {
				parameter = new SqlParameter("@IsSdi", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@IsSdi", _IsSdi);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_IsPa == null) {
				parameter = new SqlParameter("@IsPa", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@IsPa", _IsPa);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_CodiceSdi == null) {
				parameter = new SqlParameter("@CodiceSdi", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@CodiceSdi", _CodiceSdi);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_CodicePA == null) {
				parameter = new SqlParameter("@CodicePA", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@CodicePA", _CodicePA);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_FeRigenerabile == null) {
				parameter = new SqlParameter("@FeRigenerabile", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@FeRigenerabile", _FeRigenerabile);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_StatoSdi == null) {
				parameter = new SqlParameter("@StatoSdi", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@StatoSdi", _StatoSdi);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_StatodocEasy == null) {
				parameter = new SqlParameter("@StatodocEasy", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@StatodocEasy", _StatodocEasy);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);
			if (_IsCancellabileDocEasy == null) {
				parameter = new SqlParameter("@IsCancellabileDocEasy", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@IsCancellabileDocEasy", _IsCancellabileDocEasy);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);

		}

		public SqlCommand GetInsertCommand() {
			// Validation runs before the command is built, so an oversize field throws before any
			// SQL is prepared.
			Verifica();
			SqlCommand cmd = new SqlCommand ();
			AddParameters(cmd);
			// [order] is bracketed because order is a reserved word in SQL.
			cmd.CommandText = "INSERT INTO FE_Stati(codice, descr, [order], IsSdi, IsPa, CodiceSdi, CodicePA, FeRigenerabile, StatoSdi, StatodocEasy, IsCancellabileDocEasy) VALUES (@codice, @descr, @order, @IsSdi, @IsPa, @CodiceSdi, @CodicePA, @FeRigenerabile, @StatoSdi, @StatodocEasy, @IsCancellabileDocEasy)";
			return cmd;		
		}
		
		public int Insert() {
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		public SqlCommand GetUpdateCommand() {
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// codice is not in SET and only selects the row, so changing codice on a loaded object
			// makes Update target the row with the new code, not the old one.
			cmd.CommandText = "UPDATE FE_Stati SET descr = @descr,[order] = @order,IsSdi = @IsSdi,IsPa = @IsPa,CodiceSdi = @CodiceSdi,CodicePA = @CodicePA,FeRigenerabile = @FeRigenerabile,StatoSdi = @StatoSdi,StatodocEasy = @StatodocEasy,IsCancellabileDocEasy = @IsCancellabileDocEasy WHERE codice = @codice";
			return cmd;
		}
		
		public int Update() {
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		public SqlCommand GetDeleteCommand() {
			SqlCommand cmd = new SqlCommand();
			SqlParameter parameter;
			if (_codice== null) {
				parameter = new SqlParameter("@codice", DBNull.Value);
			}  else {
				parameter = new SqlParameter("@codice", _codice);
			}
			parameter.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parameter);

			cmd.CommandText = "DELETE FE_Stati WHERE codice = @codice";
			return cmd;
		}
		
		public int Delete() {
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		/// <summary>
		/// IsNew is not changed here, so a second Save on the same newly constructed object issues
		/// another INSERT.
		/// </summary>
		public void Save() {
			if (IsNew) {
				Insert();
			} else {
				Update();
			} 
		}
		
		/// <summary>
		/// Makes the same insert-or-update choice as Save, but returns the command without
		/// executing it.
		/// </summary>
		public SqlCommand GetSaveCommand() {
			if (IsNew) {
				return GetInsertCommand();
			} else {
				return GetUpdateCommand();
			} 		
		}
		
		
		/// <summary>
		/// Struttura di nomi di colonne, utile per riferirsi ad esse in modo mnemonico.
		/// </summary>
		public struct Columns {
			/// <summary>
			/// Besides naming columns, these constants form the allow-list that ValidaOrdinamento
			/// checks sort text against.
			/// </summary>
			public const string codice = "codice";
			public const string descr = "descr";
			public const string order = "order";
			public const string IsSdi = "IsSdi";
			public const string IsPa = "IsPa";
			public const string CodiceSdi = "CodiceSdi";
			public const string CodicePA = "CodicePA";
			public const string FeRigenerabile = "FeRigenerabile";
			public const string StatoSdi = "StatoSdi";
			public const string StatodocEasy = "StatodocEasy";
			public const string IsCancellabileDocEasy = "IsCancellabileDocEasy";
		}
		///<summary>
		///Effettua la validazione del campo della entity, controllandone la lunghezza.
		///</summary>
		private void Verifica() {
			// Null or empty strings skip every check, and order has no check. The limits match
			// those returned by GetLength.
			if (!String.IsNullOrEmpty(_codice) && _codice.Length > 5) {
			 throw new Exception("Campo codice: la lunghezza eccede i 5 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_descr) && _descr.Length > 100) {
			 throw new Exception("Campo descr: la lunghezza eccede i 100 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_IsSdi) && _IsSdi.Length > 1) {
			 throw new Exception("Campo IsSdi: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_IsPa) && _IsPa.Length > 1) {
			 throw new Exception("Campo IsPa: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_CodiceSdi) && _CodiceSdi.Length > 5) {
			 throw new Exception("Campo CodiceSdi: la lunghezza eccede i 5 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_CodicePA) && _CodicePA.Length > 5) {
			 throw new Exception("Campo CodicePA: la lunghezza eccede i 5 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_FeRigenerabile) && _FeRigenerabile.Length > 1) {
			 throw new Exception("Campo FeRigenerabile: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_StatoSdi) && _StatoSdi.Length > 1) {
			 throw new Exception("Campo StatoSdi: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_StatodocEasy) && _StatodocEasy.Length > 50) {
			 throw new Exception("Campo StatodocEasy: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_IsCancellabileDocEasy) && _IsCancellabileDocEasy.Length > 1) {
			 throw new Exception("Campo IsCancellabileDocEasy: la lunghezza eccede i 1 caratteri consentiti");
			}
		}
		///<summary>
		///Restituisce la lunghezza nr. caratteri di un campo della entity.
		///Passare come argomento il valore di FE_Stati.Columns.
		///</summary>
		public static int GetLength(string campo) {
			// The comparison is exact and case-sensitive. "order" (an int column), any other
			// unknown name and null all return -1.
			if (campo == "codice") {
			  return 5;
			}
			if (campo == "descr") {
			  return 100;
			}
			if (campo == "IsSdi") {
			  return 1;
			}
			if (campo == "IsPa") {
			  return 1;
			}
			if (campo == "CodiceSdi") {
			  return 5;
			}
			if (campo == "CodicePA") {
			  return 5;
			}
			if (campo == "FeRigenerabile") {
			  return 1;
			}
			if (campo == "StatoSdi") {
			  return 1;
			}
			if (campo == "StatodocEasy") {
			  return 50;
			}
			if (campo == "IsCancellabileDocEasy") {
			  return 1;
			}
			return -1;
		}
		
		
		/// <summary>
		/// Restituisce il primo oggetto FE_Stati il cui campo StatodocEasy contiene il valore passato.
		/// </summary>
		public static FE_Stati GetByPkDocEasy(Object par_StatodocEasy ) {  
			FE_Stati_Query myQuery = new FE_Stati_Query();
            
                  // The value is wrapped in % on both sides, so "Inv" becomes "%Inv%" and matches
                  // any StatodocEasy containing it. A null argument becomes "%%", which matches
                  // every non-NULL value. Only the first of possibly several matches is returned.
                  myQuery.AddWhereLike("StatodocEasy", "%" + par_StatodocEasy + "%") ;
                  
			FE_Stati_Collection tmpColl = myQuery.GetCollection();
			if (tmpColl.Count > 0) {
				return tmpColl[0];
			}
			return null;
		}
		
		/// <summary>
		/// Restituisce la Collection di oggetti FE_Stati con FeRigenerabile = 'S'.
		/// </summary>
		public static FE_Stati_Collection GetCollectionIsStatoRigenerabile() {  
			FE_Stati_Query myQuery = new FE_Stati_Query();
            
                  // Exact match on the literal "S"; rows holding "s", "N" or NULL are excluded.
                  myQuery.AddWhereUguale("FeRigenerabile", "S") ;
                  
			return myQuery.GetCollection();
		}
		
		/// <summary>
		/// Restituisce la Collection di oggetti FE_Stati con IsSdi = 'S'.
		/// </summary>
		public static FE_Stati_Collection GetCollectionIsSDI() {  
			FE_Stati_Query myQuery = new FE_Stati_Query();
            
                  myQuery.AddWhereUguale("IsSdi", "S") ;
                  
			return myQuery.GetCollection();
		}
		
		/// <summary>
		/// Restituisce la Collection di oggetti FE_Stati con IsPa = 'S'.
		/// </summary>
		public static FE_Stati_Collection GetCollectionIsPA() {  
			FE_Stati_Query myQuery = new FE_Stati_Query();
            
                  myQuery.AddWhereUguale("IsPa", "S") ;
                  
			return myQuery.GetCollection();
		}


        public static DataTable GetAllCollectionDataTable()
        {

            // Unlike GetAllDatatable, rows come back sorted by the numeric [order] column.
            string sql = @"
SELECT *
FROM FE_Stati
ORDER BY [order]";

            return TnetSql.ExecuteReader(sql);
        }
    }
}
