/*
 * Maps rows of the AS_Solrilin_Parametri table to objects and back. On the read side,
 * GetByDataReader runs a command and turns each row into an object through GetByReaderRow;
 * GetAllCollection, GetByPk and the query class's collection methods all end up there. On the
 * write side, instance methods bind every field as a typed parameter and build INSERT, UPDATE or
 * DELETE commands. IsNew is true for objects built by the constructor and false for objects read
 * from the database, and Save uses it to choose between insert and update. Insert and update run
 * Verifica before any SQL is built.
 */
using System.Data.SqlClient;
namespace DB {
	
public class AS_Solrilin_Parametri : EntityGeneric {

	// Fields		
	private int? _Id;
	/// <summary>
	/// Defaults to "N" in the constructor, and Verifica rejects any value longer than one
	/// character.
	/// </summary>
	private string _XmlDiTest;
	private string _ZCode;
	private string _Username;
	private string _Password;
	private string _DominioHttp;
	private string _PageHttp;
	/// <summary>
	/// The int? fields can hold a database NULL; AddParameters sends DBNull for them when they have
	/// no value.
	/// </summary>
	private int? _PortaHttp;
	private int? _DimensioneMaxPdfSolrilin;
	private int? _LimitePagDocumentiGrandi;
	private string _WorkProcessId;
	private string _WorkProcessIdDocGrandi;

	// Parameters/fields
	public int? Id {
		get { return _Id; }
		set { _Id = value; }
	}

	public string XmlDiTest {
		get { return _XmlDiTest; }
		set { _XmlDiTest = value; }
	}

	public string ZCode {
		get { return _ZCode; }
		set { _ZCode = value; }
	}

	public string Username {
		get { return _Username; }
		set { _Username = value; }
	}

	public string Password {
		get { return _Password; }
		set { _Password = value; }
	}

	public string DominioHttp {
		get { return _DominioHttp; }
		set { _DominioHttp = value; }
	}

	public string PageHttp {
		get { return _PageHttp; }
		set { _PageHttp = value; }
	}

	public int? PortaHttp {
		get { return _PortaHttp; }
		set { _PortaHttp = value; }
	}

	public int? DimensioneMaxPdfSolrilin {
		get { return _DimensioneMaxPdfSolrilin; }
		set { _DimensioneMaxPdfSolrilin = value; }
	}

	public int? LimitePagDocumentiGrandi {
		get { return _LimitePagDocumentiGrandi; }
		set { _LimitePagDocumentiGrandi = value; }
	}

	public string WorkProcessId {
		get { return _WorkProcessId; }
		set { _WorkProcessId = value; }
	}

	public string WorkProcessIdDocGrandi {
		get { return _WorkProcessIdDocGrandi; }
		set { _WorkProcessIdDocGrandi = value; }
	}
	// Not nullable properties
	public int NN_Id {
		// A null _Id boxes to null, which Convert.ToInt32 turns into 0, so a caller gets 0 rather
		// than an exception when no Id is set. The other NN_ properties below work the same way.
		get {			
			try {
			 return System.Convert.ToInt32(_Id);
			} catch {
				return 0;
			}
		}
	}

	public int NN_PortaHttp {
		get {			
			try {
			 return System.Convert.ToInt32(_PortaHttp);
			} catch {
				return 0;
			}
		}
	}

	public int NN_DimensioneMaxPdfSolrilin {
		get {			
			try {
			 return System.Convert.ToInt32(_DimensioneMaxPdfSolrilin);
			} catch {
				return 0;
			}
		}
	}

	public int NN_LimitePagDocumentiGrandi {
		get {			
			try {
			 return System.Convert.ToInt32(_LimitePagDocumentiGrandi);
			} catch {
				return 0;
			}
		}
	}

	// Other
	private bool _IsNew;
	/// <summary>
	/// Decides whether Save and GetSaveCommand insert or update. It is not updated by Insert, so
	/// after an insert the object still reports true until the caller sets it to false.
	/// </summary>
	public bool IsNew {
		get { return _IsNew; }
		set { _IsNew = value; }
	}

	/// <summary>
	/// _Id is left null. A new object starts with PortaHttp 0, DimensioneMaxPdfSolrilin 10 and
	/// LimitePagDocumentiGrandi 700, and Save would insert it.
	/// </summary>
	public AS_Solrilin_Parametri() {
		_IsNew = true;



		_XmlDiTest = "N";
		_ZCode = "";
		_Username = "";
		_Password = "";
		_DominioHttp = "";
		_PageHttp = "";
		_PortaHttp = 0;
		_DimensioneMaxPdfSolrilin = 10;
		_LimitePagDocumentiGrandi = 700;
		_WorkProcessId = "";
		_WorkProcessIdDocGrandi = "";
	}

	// Metodi di creazione dell'oggetto
	private static AS_Solrilin_Parametri GetByReaderRow(System.Data.SqlClient.SqlDataReader rd) {

		// Starts from the constructor defaults and overwrites only the columns that are not NULL,
		// so a NULL LimitePagDocumentiGrandi reads back as 700, not null. SqlDataReader throws if
		// a named column is missing, so the command must return all twelve columns.
		AS_Solrilin_Parametri tmp = new AS_Solrilin_Parametri();
		if (rd["Id"] != System.DBNull.Value) {
			tmp.Id = System.Convert.ToInt32(rd["Id"]);
		}
		if (rd["XmlDiTest"] != System.DBNull.Value) {
			tmp.XmlDiTest = System.Convert.ToString(rd["XmlDiTest"]);
		}
		if (rd["ZCode"] != System.DBNull.Value) {
			tmp.ZCode = System.Convert.ToString(rd["ZCode"]);
		}
		if (rd["Username"] != System.DBNull.Value) {
			tmp.Username = System.Convert.ToString(rd["Username"]);
		}
		if (rd["Password"] != System.DBNull.Value) {
			tmp.Password = System.Convert.ToString(rd["Password"]);
		}
		if (rd["DominioHttp"] != System.DBNull.Value) {
			tmp.DominioHttp = System.Convert.ToString(rd["DominioHttp"]);
		}
		if (rd["PageHttp"] != System.DBNull.Value) {
			tmp.PageHttp = System.Convert.ToString(rd["PageHttp"]);
		}
		if (rd["PortaHttp"] != System.DBNull.Value) {
			tmp.PortaHttp = System.Convert.ToInt32(rd["PortaHttp"]);
		}
		if (rd["DimensioneMaxPdfSolrilin"] != System.DBNull.Value) {
			tmp.DimensioneMaxPdfSolrilin = System.Convert.ToInt32(rd["DimensioneMaxPdfSolrilin"]);
		}
		if (rd["LimitePagDocumentiGrandi"] != System.DBNull.Value) {
			tmp.LimitePagDocumentiGrandi = System.Convert.ToInt32(rd["LimitePagDocumentiGrandi"]);
		}
		if (rd["WorkProcessId"] != System.DBNull.Value) {
			tmp.WorkProcessId = System.Convert.ToString(rd["WorkProcessId"]);
		}
		if (rd["WorkProcessIdDocGrandi"] != System.DBNull.Value) {
			tmp.WorkProcessIdDocGrandi = System.Convert.ToString(rd["WorkProcessIdDocGrandi"]);
		}
		// Marks the object as coming from the database, so Save on it issues an UPDATE keyed on
		// Id.
		tmp.IsNew = false;
		return tmp;
	}

	// Carica l'intera tabella
	public static AS_Solrilin_Parametri_Collection GetAllCollection() {
		return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_Solrilin_Parametri "));
	}
	public static AS_Solrilin_Parametri_Collection GetAllCollection_Ord(string ColsOrder) {
		// ColsOrder is concatenated into the SQL text, so it goes through CheckOrder before it
		// reaches the command.
		return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_Solrilin_Parametri ORDER BY " + CheckOrder(ColsOrder) + " "));
	}
	public static System.Data.DataTable GetAllDatatable() {
		// Returns the raw rows as a DataTable through TnetSql instead of building entity objects.
		return TnetSql.ExecuteReader("SELECT * FROM AS_Solrilin_Parametri");
	}
	public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder) {
		return TnetSql.ExecuteReader("SELECT * FROM AS_Solrilin_Parametri ORDER BY " + CheckOrder(ColsOrder) + " ");
	}

	// Ammette solo nomi di colonna, virgole, spazi e parentesi quadre nell'ordinamento
	private static string CheckOrder(string ColsOrder) {
		// A null ColsOrder is returned unchecked. Any other value must match
		// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException is thrown
		// before any SQL runs.
		if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase)) {
			throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
		}
		return ColsOrder;
	}

	public static AS_Solrilin_Parametri_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd) {

		AS_Solrilin_Parametri_Collection coll = new AS_Solrilin_Parametri_Collection();
		System.Data.SqlClient.SqlConnection cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
		System.Data.SqlClient.SqlDataReader rd = null;

		// Replaces any connection already set on cmd with a new one built from
		// TnetSql.ConnectionString. The method owns that connection and disposes of it before
		// returning.
		cmd.Connection = cn;
		cn.Open();
		bool FirstRow = true;
		try {
			rd = cmd.ExecuteReader();
			while (rd.Read()) {
				// The row total is read only once, from the first row.
				if (FirstRow) {
					FirstRow = false;

					//Recupero il totale delle righe del dataReader
					try{
					    // The cast works only if totaleRigheQuery exists and holds an int. If the
					    // column is missing or has another type, the exception is swallowed and
					    // TotaleRighePerPaginazione stays 0.
					    coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
					}catch{}
				}
				coll.Add(GetByReaderRow(rd));
			}
		} catch (SqlException sex) {
			// Both branches rewrap the exception in a plain System.Exception with the same
			// message. Callers that need the SqlException must look at InnerException.
			throw new System.Exception(sex.Message, sex);
		} catch (System.Exception ex) {
			throw new System.Exception(ex.Message, ex);
		} finally {
			// Runs on every exit from the try, closing the reader before the connection.
			if (rd != null && !rd.IsClosed) rd.Close();
			cn.Close();
			cn.Dispose();
		}
		// A query with no rows gives an empty collection, not null.
		return coll;
	}

	/// <summary>
	/// Builds an equality condition on Id through the query class. It returns the first matching
	/// row, or null when none matches.
	/// </summary>
	public static AS_Solrilin_Parametri GetByPk(object par_Id) {

		// Where condition
		AS_Solrilin_Parametri_Query Query = new AS_Solrilin_Parametri_Query();
		Query.AddWhereUguale("Id", par_Id);

		// Execute command
		AS_Solrilin_Parametri_Collection coll = Query.GetCollection();
		if (coll.Count > 0) {
			return coll[0];
		} else {
			return null;
		}


	}

	/// <summary>
	/// Adds all twelve parameters with fixed SQL types every time, using DBNull for null fields.
	/// Insert and update share this set, so their SQL must keep using these exact parameter names.
	/// </summary>
	private void AddParameters(System.Data.SqlClient.SqlCommand cmd) {

		System.Data.SqlClient.SqlParameter myParam;
		if ((!(_Id.HasValue))) {
			myParam = new SqlParameter("@Id", System.DBNull.Value);
		} else {
			myParam = new SqlParameter("@Id", _Id);
		}
		myParam.SqlDbType = System.Data.SqlDbType.Int;
		cmd.Parameters.Add(myParam);

		System.Data.SqlClient.SqlParameter myParam2;
		if ((_XmlDiTest == null)) {
			myParam2 = new SqlParameter("@XmlDiTest", System.DBNull.Value);
		} else {
			myParam2 = new SqlParameter("@XmlDiTest", _XmlDiTest);
		}
		myParam2.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam2);

		System.Data.SqlClient.SqlParameter myParam3;
		if ((_ZCode == null)) {
			myParam3 = new SqlParameter("@ZCode", System.DBNull.Value);
		} else {
			myParam3 = new SqlParameter("@ZCode", _ZCode);
		}
		myParam3.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam3);

		System.Data.SqlClient.SqlParameter myParam4;
		if ((_Username == null)) {
			myParam4 = new SqlParameter("@Username", System.DBNull.Value);
		} else {
			myParam4 = new SqlParameter("@Username", _Username);
		}
		myParam4.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam4);

		System.Data.SqlClient.SqlParameter myParam5;
		if ((_Password == null)) {
			myParam5 = new SqlParameter("@Password", System.DBNull.Value);
		} else {
			myParam5 = new SqlParameter("@Password", _Password);
		}
		myParam5.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam5);

		System.Data.SqlClient.SqlParameter myParam6;
		if ((_DominioHttp == null)) {
			myParam6 = new SqlParameter("@DominioHttp", System.DBNull.Value);
		} else {
			myParam6 = new SqlParameter("@DominioHttp", _DominioHttp);
		}
		myParam6.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam6);

		System.Data.SqlClient.SqlParameter myParam7;
		if ((_PageHttp == null)) {
			myParam7 = new SqlParameter("@PageHttp", System.DBNull.Value);
		} else {
			myParam7 = new SqlParameter("@PageHttp", _PageHttp);
		}
		myParam7.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam7);

		System.Data.SqlClient.SqlParameter myParam8;
		if ((!(_PortaHttp.HasValue))) {
			myParam8 = new SqlParameter("@PortaHttp", System.DBNull.Value);
		} else {
			myParam8 = new SqlParameter("@PortaHttp", _PortaHttp);
		}
		myParam8.SqlDbType = System.Data.SqlDbType.Int;
		cmd.Parameters.Add(myParam8);

		System.Data.SqlClient.SqlParameter myParam9;
		if ((!(_DimensioneMaxPdfSolrilin.HasValue))) {
			myParam9 = new SqlParameter("@DimensioneMaxPdfSolrilin", System.DBNull.Value);
		} else {
			myParam9 = new SqlParameter("@DimensioneMaxPdfSolrilin", _DimensioneMaxPdfSolrilin);
		}
		myParam9.SqlDbType = System.Data.SqlDbType.Int;
		cmd.Parameters.Add(myParam9);

		System.Data.SqlClient.SqlParameter myParam10;
		if ((!(_LimitePagDocumentiGrandi.HasValue))) {
			myParam10 = new SqlParameter("@LimitePagDocumentiGrandi", System.DBNull.Value);
		} else {
			myParam10 = new SqlParameter("@LimitePagDocumentiGrandi", _LimitePagDocumentiGrandi);
		}
		myParam10.SqlDbType = System.Data.SqlDbType.Int;
		cmd.Parameters.Add(myParam10);

		System.Data.SqlClient.SqlParameter myParam11;
		if ((_WorkProcessId == null)) {
			myParam11 = new SqlParameter("@WorkProcessId", System.DBNull.Value);
		} else {
			myParam11 = new SqlParameter("@WorkProcessId", _WorkProcessId);
		}
		myParam11.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam11);

		System.Data.SqlClient.SqlParameter myParam12;
		if ((_WorkProcessIdDocGrandi == null)) {
			myParam12 = new SqlParameter("@WorkProcessIdDocGrandi", System.DBNull.Value);
		} else {
			myParam12 = new SqlParameter("@WorkProcessIdDocGrandi", _WorkProcessIdDocGrandi);
		}
		myParam12.SqlDbType = System.Data.SqlDbType.VarChar;
		cmd.Parameters.Add(myParam12);
	}

	// Get insert command
	public System.Data.SqlClient.SqlCommand GetInsertCommand() {
		// Runs the length checks first, so an oversize value throws before a command is built or
		// anything reaches the database.
		Verifica();

		System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
		AddParameters(cmd);
 		// Id is written from _Id and is not generated here, so the caller chooses it.
 		cmd.CommandText = "INSERT INTO AS_Solrilin_Parametri(Id, XmlDiTest, ZCode, Username, Password, DominioHttp, PageHttp, PortaHttp, DimensioneMaxPdfSolrilin, LimitePagDocumentiGrandi, WorkProcessId, WorkProcessIdDocGrandi) VALUES (@Id, @XmlDiTest, @ZCode, @Username, @Password, @DominioHttp, @PageHttp, @PortaHttp, @DimensioneMaxPdfSolrilin, @LimitePagDocumentiGrandi, @WorkProcessId, @WorkProcessIdDocGrandi)";
		return cmd;
	}

	// Insert new row
	public int Insert() {
		// Returns whatever TnetSql.ExecuteNonQuery returns for the command.
		return TnetSql.ExecuteNonQuery(GetInsertCommand());
	}

	// Get update command
	public System.Data.SqlClient.SqlCommand GetUpdateCommand() {
		Verifica();
		System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
		AddParameters(cmd);

		// Id appears only in the WHERE clause, so an update never changes the key. If no row has
		// that Id, nothing is changed.
		cmd.CommandText = "UPDATE AS_Solrilin_Parametri SET XmlDiTest = @XmlDiTest,ZCode = @ZCode,Username = @Username,Password = @Password,DominioHttp = @DominioHttp,PageHttp = @PageHttp,PortaHttp = @PortaHttp,DimensioneMaxPdfSolrilin = @DimensioneMaxPdfSolrilin,LimitePagDocumentiGrandi = @LimitePagDocumentiGrandi,WorkProcessId = @WorkProcessId,WorkProcessIdDocGrandi = @WorkProcessIdDocGrandi WHERE Id = @Id";
		return cmd;
	}
	// Update the row
	public int Update() {
		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
	}

	// Get delete command
	public System.Data.SqlClient.SqlCommand GetDeleteCommand() {

		// Binds only @Id and skips Verifica. If _Id is null the condition compares with NULL,
		// which matches no rows under SQL Server's default ANSI_NULLS setting.
		System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

		System.Data.SqlClient.SqlParameter myParam;
		if ((!(_Id.HasValue))) {
			myParam = new SqlParameter("@Id", System.DBNull.Value);
		} else {
			myParam = new SqlParameter("@Id", _Id);
		}
		myParam.SqlDbType = System.Data.SqlDbType.Int;
		cmd.Parameters.Add(myParam);


		cmd.CommandText = "DELETE AS_Solrilin_Parametri WHERE Id = @Id";
		return cmd;
	}

	// Delete row
	public int Delete() {
		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
	}

	// Save (Insert or Update)
	public void Save() {
		if (IsNew) {
			this.Insert();
		} else {
			this.Update();
		}
	}
	/// <summary>
	/// Makes the same IsNew choice as Save but returns the command without running it.
	/// </summary>
	public System.Data.SqlClient.SqlCommand GetSaveCommand() {
		if (IsNew) {
			return GetInsertCommand();
		} else {
			return GetUpdateCommand();
		}
	}

	// Column names of the entity
	public struct Columns {


		/// <summary>
		/// The constants match the column names used in the SQL text, in GetByReaderRow and in the
		/// query class's type map.
		/// </summary>
		public const string Id = "Id";
		public const string XmlDiTest = "XmlDiTest";
		public const string ZCode = "ZCode";
		public const string Username = "Username";
		public const string Password = "Password";
		public const string DominioHttp = "DominioHttp";
		public const string PageHttp = "PageHttp";
		public const string PortaHttp = "PortaHttp";
		public const string DimensioneMaxPdfSolrilin = "DimensioneMaxPdfSolrilin";
		public const string LimitePagDocumentiGrandi = "LimitePagDocumentiGrandi";
		public const string WorkProcessId = "WorkProcessId";
		public const string WorkProcessIdDocGrandi = "WorkProcessIdDocGrandi";
	}


	/// <summary>
	/// Only maximum lengths are checked, and null or empty strings pass. For example, an
	/// 11-character ZCode or a 10-character WorkProcessId throws. The integer fields are not
	/// checked.
	/// </summary>
	private void Verifica(){
		if ((!string.IsNullOrEmpty(_XmlDiTest ) && _XmlDiTest.Length > 1)) {
			throw new System.Exception("Campo XmlDiTest: la lunghezza eccede i 1 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_ZCode ) && _ZCode.Length > 10)) {
			throw new System.Exception("Campo ZCode: la lunghezza eccede i 10 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_Username ) && _Username.Length > 50)) {
			throw new System.Exception("Campo Username: la lunghezza eccede i 50 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_Password ) && _Password.Length > 50)) {
			throw new System.Exception("Campo Password: la lunghezza eccede i 50 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_DominioHttp ) && _DominioHttp.Length > 255)) {
			throw new System.Exception("Campo DominioHttp: la lunghezza eccede i 255 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_PageHttp ) && _PageHttp.Length > 255)) {
			throw new System.Exception("Campo PageHttp: la lunghezza eccede i 255 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_WorkProcessId ) && _WorkProcessId.Length > 9)) {
			throw new System.Exception("Campo WorkProcessId: la lunghezza eccede i 9 caratteri consentiti");
		}
		if ((!string.IsNullOrEmpty(_WorkProcessIdDocGrandi ) && _WorkProcessIdDocGrandi.Length > 9)) {
			throw new System.Exception("Campo WorkProcessIdDocGrandi: la lunghezza eccede i 9 caratteri consentiti");
		}
	}


}   // End of class AS_Solrilin_Parametri

} // End of namespace
