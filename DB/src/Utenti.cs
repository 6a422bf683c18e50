/*
 * Maps the Utenti table, keyed by Login, to objects and back. GetByDataReader turns rows into
 * instances through GetByReaderRow, and AddParameters builds one typed parameter per column for
 * the insert, update and delete commands. IsNew picks INSERT or UPDATE in Save and GetSaveCommand.
 * Further members list users by group, count web-enabled users, and load only Login and Password
 * for password rewrites. DeleteAll removes a user together with its group memberships by handing
 * both deletes to TnetSql.ExecuteTransaction as one batch.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	public class Utenti:EntityGeneric
	{
		#region Campi
		/// <summary>
		/// One field per column. Login is the key used in the WHERE clauses of update, delete and
		/// GetByPk.
		/// </summary>
		private string _Login;
		private string _Password;
		private string _CartellaSorgente;
		private string _CartellaScollegati;
		private string _CartellaReindicizzati;
		private string _CartellaModificati;
		private string _AttivoWeb;
		private string _Barcode_CartellaBase;
		private string _Barcode_CartellaInputSpezzamento;
		private string _Barcode_CartellaInputArchDiretta;
		private string _CartellaEstratti;
		private string _UtenteWindowOutlookAddin;
		private string _idDittaOutlookAddin;
		private string _note;
		private string _email;
		private System.Nullable<int> _Converita;
		private System.Nullable<DateTime> _DataModificaPassword;
		private System.Nullable<DateTime> _DataUltimoLogin;
		private string _Disattivo;
		private string _ObbligoCambioPwd;
		#endregion
		#region Accessors
		public string Login { set { _Login=value; } get { return _Login; } }
		public string Password { set { _Password=value; } get { return _Password; } }
		public string CartellaSorgente { set { _CartellaSorgente=value; } get { return _CartellaSorgente; } }
		public string CartellaScollegati { set { _CartellaScollegati=value; } get { return _CartellaScollegati; } }
		public string CartellaReindicizzati { set { _CartellaReindicizzati=value; } get { return _CartellaReindicizzati; } }
		public string CartellaModificati { set { _CartellaModificati=value; } get { return _CartellaModificati; } }
		public string AttivoWeb { set { _AttivoWeb=value; } get { return _AttivoWeb; } }
		public string Barcode_CartellaBase { set { _Barcode_CartellaBase=value; } get { return _Barcode_CartellaBase; } }
		public string Barcode_CartellaInputSpezzamento { set { _Barcode_CartellaInputSpezzamento=value; } get { return _Barcode_CartellaInputSpezzamento; } }
		public string Barcode_CartellaInputArchDiretta { set { _Barcode_CartellaInputArchDiretta=value; } get { return _Barcode_CartellaInputArchDiretta; } }
		public string CartellaEstratti { set { _CartellaEstratti=value; } get { return _CartellaEstratti; } }
		public string UtenteWindowOutlookAddin { set { _UtenteWindowOutlookAddin=value; } get { return _UtenteWindowOutlookAddin; } }
		public string idDittaOutlookAddin { set { _idDittaOutlookAddin=value; } get { return _idDittaOutlookAddin; } }
		public string note { set { _note=value; } get { return _note; } }
		public string email { set { _email=value; } get { return _email; } }
		public System.Nullable<int> Converita { set { _Converita=value; } get { return _Converita; } }
		public System.Nullable<DateTime> DataModificaPassword { set { _DataModificaPassword=value; } get { return _DataModificaPassword; } }
		public System.Nullable<DateTime> DataUltimoLogin { set { _DataUltimoLogin=value; } get { return _DataUltimoLogin; } }
		public string Disattivo { set { _Disattivo=value; } get { return _Disattivo; } }
		public string ObbligoCambioPwd { set { _ObbligoCambioPwd=value; } get { return _ObbligoCambioPwd; } }
		/// <summary>
		/// Has no initializer; the constructor sets it true, and GetByReaderRow and
		/// GetUtentiAggiornamento set it false.
		/// </summary>
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		/// <summary>
		/// Only Disattivo gets a default ("N"). Every other field starts null and is sent as DBNull
		/// if saved unchanged.
		/// </summary>
		public Utenti()
		{
			_IsNew=true;
			_Disattivo="N";
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// Reads all twenty columns by name, so the command must return each of them. A DBNull
		/// column leaves the field at its constructor value: null, except Disattivo, which stays
		/// "N".
		/// </summary>
		private static Utenti GetByReaderRow(SqlDataReader rd)
		{
			Utenti resultObj= new Utenti();
			if(rd["Login"]!= DBNull.Value) resultObj.Login= Convert.ToString(rd["Login"]);
			if(rd["Password"]!= DBNull.Value) resultObj.Password= Convert.ToString(rd["Password"]);
			if(rd["CartellaSorgente"]!= DBNull.Value) resultObj.CartellaSorgente= Convert.ToString(rd["CartellaSorgente"]);
			if(rd["CartellaScollegati"]!= DBNull.Value) resultObj.CartellaScollegati= Convert.ToString(rd["CartellaScollegati"]);
			if(rd["CartellaReindicizzati"]!= DBNull.Value) resultObj.CartellaReindicizzati= Convert.ToString(rd["CartellaReindicizzati"]);
			if(rd["CartellaModificati"]!= DBNull.Value) resultObj.CartellaModificati= Convert.ToString(rd["CartellaModificati"]);
			if(rd["AttivoWeb"]!= DBNull.Value) resultObj.AttivoWeb= Convert.ToString(rd["AttivoWeb"]);
			if(rd["Barcode_CartellaBase"]!= DBNull.Value) resultObj.Barcode_CartellaBase= Convert.ToString(rd["Barcode_CartellaBase"]);
			if(rd["Barcode_CartellaInputSpezzamento"]!= DBNull.Value) resultObj.Barcode_CartellaInputSpezzamento= Convert.ToString(rd["Barcode_CartellaInputSpezzamento"]);
			if(rd["Barcode_CartellaInputArchDiretta"]!= DBNull.Value) resultObj.Barcode_CartellaInputArchDiretta= Convert.ToString(rd["Barcode_CartellaInputArchDiretta"]);
			if(rd["CartellaEstratti"]!= DBNull.Value) resultObj.CartellaEstratti= Convert.ToString(rd["CartellaEstratti"]);
			if(rd["UtenteWindowOutlookAddin"]!= DBNull.Value) resultObj.UtenteWindowOutlookAddin= Convert.ToString(rd["UtenteWindowOutlookAddin"]);
			if(rd["idDittaOutlookAddin"]!= DBNull.Value) resultObj.idDittaOutlookAddin= Convert.ToString(rd["idDittaOutlookAddin"]);
			if(rd["note"]!= DBNull.Value) resultObj.note= Convert.ToString(rd["note"]);
			if(rd["email"]!= DBNull.Value) resultObj.email= Convert.ToString(rd["email"]);
			if(rd["Converita"]!= DBNull.Value) resultObj.Converita= Convert.ToInt32(rd["Converita"]);
			if(rd["DataModificaPassword"]!= DBNull.Value) resultObj.DataModificaPassword= Convert.ToDateTime(rd["DataModificaPassword"]);
			if(rd["DataUltimoLogin"]!= DBNull.Value) resultObj.DataUltimoLogin= Convert.ToDateTime(rd["DataUltimoLogin"]);
			if(rd["Disattivo"]!= DBNull.Value) resultObj.Disattivo= Convert.ToString(rd["Disattivo"]);
			if(rd["ObbligoCambioPwd"]!= DBNull.Value) resultObj.ObbligoCambioPwd= Convert.ToString(rd["ObbligoCambioPwd"]);
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// Returns its argument so the check can be inlined into the ORDER BY text. It throws
		/// ArgumentException when a non-empty value fails the ORDINAMENTO_COLONNE pattern, compared
		/// case-insensitively; null or empty passes through.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		public static Utenti_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM Utenti ");
			return GetByDataReader(cmd);
		}
		public static Utenti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM Utenti ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Utenti");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Utenti ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Opens a new connection before the try block and probes only the first row for an
		/// optional int column totaleRigheQuery used for paging. Errors while reading are rethrown
		/// wrapped with the same message, and the reader and connection are closed in finally.
		/// </summary>
		public static Utenti_Collection GetByDataReader(SqlCommand cmd)
		{
			Utenti_Collection res=new Utenti_Collection();
			SqlConnection cn= new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			cmd.Connection=cn;
			cn.Open();
			bool PrimaVolta=true;
			try
			{
				rd=cmd.ExecuteReader();
				while(rd.Read())
				{
					if(PrimaVolta)
					{
						PrimaVolta=false;
						try{res.TotaleRighePerPaginazione=(int)rd["totaleRigheQuery"];}
						catch{}
					}
					res.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException Exn)
			{
				throw new Exception(Exn.Message,Exn);
			}
			catch(Exception Exn)
			{
				throw new Exception(Exn.Message,Exn);
			}
			finally
			{
				if(rd!=null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return res;
		}
		#endregion
		#region Get_By_Pk
		/// <summary>
		/// Returns the first row whose Login equals the argument, or null.
		/// </summary>
		public static Utenti GetByPk(object par_Login)
		{
			Utenti_Query q= new Utenti_Query();
			q.AddWhereUguale("Login",par_Login);
			Utenti_Collection tmpColl=q.GetCollection();
			if(tmpColl.Count > 0){return (tmpColl)[0];}else{return null;}
		}
		#endregion
		#region Save
		/// <summary>
		/// Each parameter gets an explicit SqlDbType and holds the field or DBNull. The cast to
		/// object lets an empty Nullable&lt;int&gt; or Nullable&lt;DateTime&gt; box to null, so the
		/// ?? operator can swap in DBNull.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			cmd.Parameters.Add(new SqlParameter("@Login",SqlDbType.NVarChar){Value=(object)_Login??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Password",SqlDbType.NVarChar){Value=(object)_Password??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaSorgente",SqlDbType.NVarChar){Value=(object)_CartellaSorgente??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaScollegati",SqlDbType.NVarChar){Value=(object)_CartellaScollegati??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaReindicizzati",SqlDbType.NVarChar){Value=(object)_CartellaReindicizzati??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaModificati",SqlDbType.NVarChar){Value=(object)_CartellaModificati??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AttivoWeb",SqlDbType.NVarChar){Value=(object)_AttivoWeb??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Barcode_CartellaBase",SqlDbType.NVarChar){Value=(object)_Barcode_CartellaBase??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Barcode_CartellaInputSpezzamento",SqlDbType.NVarChar){Value=(object)_Barcode_CartellaInputSpezzamento??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Barcode_CartellaInputArchDiretta",SqlDbType.NVarChar){Value=(object)_Barcode_CartellaInputArchDiretta??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaEstratti",SqlDbType.NVarChar){Value=(object)_CartellaEstratti??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@UtenteWindowOutlookAddin",SqlDbType.NVarChar){Value=(object)_UtenteWindowOutlookAddin??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@idDittaOutlookAddin",SqlDbType.NVarChar){Value=(object)_idDittaOutlookAddin??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@note",SqlDbType.NVarChar){Value=(object)_note??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@email",SqlDbType.NVarChar){Value=(object)_email??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Converita",SqlDbType.Int){Value=(object)_Converita??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@DataModificaPassword",SqlDbType.DateTime){Value=(object)_DataModificaPassword??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@DataUltimoLogin",SqlDbType.DateTime){Value=(object)_DataUltimoLogin??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Disattivo",SqlDbType.NVarChar){Value=(object)_Disattivo??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ObbligoCambioPwd",SqlDbType.NVarChar){Value=(object)_ObbligoCambioPwd??DBNull.Value});
		}
		/// <summary>
		/// Inserts all twenty columns, Login included as the key; no length check runs before the
		/// command is built.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO Utenti(Login, Password, CartellaSorgente, CartellaScollegati, CartellaReindicizzati, CartellaModificati, AttivoWeb, Barcode_CartellaBase, Barcode_CartellaInputSpezzamento, Barcode_CartellaInputArchDiretta, CartellaEstratti, UtenteWindowOutlookAddin, idDittaOutlookAddin, note, email, Converita, DataModificaPassword, DataUltimoLogin, Disattivo, ObbligoCambioPwd) VALUES (@Login, @Password, @CartellaSorgente, @CartellaScollegati, @CartellaReindicizzati, @CartellaModificati, @AttivoWeb, @Barcode_CartellaBase, @Barcode_CartellaInputSpezzamento, @Barcode_CartellaInputArchDiretta, @CartellaEstratti, @UtenteWindowOutlookAddin, @idDittaOutlookAddin, @note, @email, @Converita, @DataModificaPassword, @DataUltimoLogin, @Disattivo, @ObbligoCambioPwd)";
			return cmd;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Login appears only in the WHERE clause, so a login can't be renamed through Update.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="UPDATE Utenti SET Password = @Password, CartellaSorgente = @CartellaSorgente, CartellaScollegati = @CartellaScollegati, CartellaReindicizzati = @CartellaReindicizzati, CartellaModificati = @CartellaModificati, AttivoWeb = @AttivoWeb, Barcode_CartellaBase = @Barcode_CartellaBase, Barcode_CartellaInputSpezzamento = @Barcode_CartellaInputSpezzamento, Barcode_CartellaInputArchDiretta = @Barcode_CartellaInputArchDiretta, CartellaEstratti = @CartellaEstratti, UtenteWindowOutlookAddin = @UtenteWindowOutlookAddin, idDittaOutlookAddin = @idDittaOutlookAddin, note = @note, email = @email, Converita = @Converita, DataModificaPassword = @DataModificaPassword, DataUltimoLogin = @DataUltimoLogin, Disattivo = @Disattivo, ObbligoCambioPwd = @ObbligoCambioPwd WHERE Login = @Login";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="DELETE Utenti WHERE Login = @Login";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Chooses INSERT for an instance flagged new and UPDATE by Login otherwise; the row counts
		/// returned are discarded.
		/// </summary>
		public void Save()
		{
			if(IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}
		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
		#endregion
		#region Metodi
		public static Utenti_Collection GetUtentiByGruppo(string codGruppo)
		{
			SqlCommand cmd = new SqlCommand("SELECT Utenti.* FROM Utenti INNER JOIN Gruppi_AssociazioneUtenti ON Gruppi_AssociazioneUtenti.Utente = Utenti.Login WHERE Gruppi_AssociazioneUtenti.CodGruppo = @CodGruppo");
			cmd.Parameters.Add(new SqlParameter("@CodGruppo", (object)codGruppo ?? DBNull.Value));
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// Counts users whose AttivoWeb is 'S' and converts the ExecuteScalar result to int.
		/// </summary>
		public static int GetNumUtentiWeb()
		{
			return Convert.ToInt32(TnetSql.ExecuteScalar("SELECT COUNT(*) FROM Utenti WHERE AttivoWeb = 'S'"));
		}
		/// <summary>
		/// Loads only Login and Password into instances flagged not new; other fields stay null,
		/// and Disattivo stays "N". Running Update or Save on these instances would write those
		/// values over the row, whereas GetUpdateCommandAggiornaPwd touches the password alone. A
		/// NULL Password becomes an empty string through DBNull.ToString.
		/// </summary>
		public static Utenti_Collection GetUtentiAggiornamento()
		{
			Utenti_Collection Coll = new Utenti_Collection();
			DataTable dtb = TnetSql.ExecuteReader("select Login, Password from Utenti");
			if (dtb != null)
			{
				foreach (DataRow dr in dtb.Rows)
				{
					Utenti Istanza = new Utenti();
					Istanza.Login = dr["Login"].ToString();
					Istanza.Password = dr["Password"].ToString();
					Istanza.IsNew = false;
					Coll.Add(Istanza);
				}
			}
			return Coll;
		}
		/// <summary>
		/// Rewrites only Password for the row with this Login, without the rest of AddParameters.
		/// </summary>
		public SqlCommand GetUpdateCommandAggiornaPwd()
		{
			SqlCommand cmd = new SqlCommand("UPDATE Utenti SET Password = @Password WHERE Login = @Login");
			cmd.Parameters.Add(new SqlParameter("@Login", SqlDbType.NVarChar) { Value = (object)_Login ?? DBNull.Value });
			cmd.Parameters.Add(new SqlParameter("@Password", SqlDbType.NVarChar) { Value = (object)_Password ?? DBNull.Value });
			return cmd;
		}
		/// <summary>
		/// Queues the membership delete before the user delete, so no Gruppi_AssociazioneUtenti row
		/// is left pointing at the removed Login, then hands both to TnetSql.ExecuteTransaction.
		/// Returns the command collection's Count after the two AddCommand calls, not a number of
		/// deleted rows.
		/// </summary>
		public int DeleteAll()
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			SqlCommand cmd = new SqlCommand("DELETE Gruppi_AssociazioneUtenti WHERE Utente = @Login");
			cmd.Parameters.Add(new SqlParameter("@Login", SqlDbType.VarChar) { Value = (object)_Login ?? DBNull.Value });
			coll.AddCommand(cmd);
			coll.AddCommand(GetDeleteCommand());
			TnetSql.ExecuteTransaction(coll);
			return coll.Count;
		}
		#endregion
	}
}
