/*
 * Maps rows of the GDPR_Parametri table to objects and writes them back through SQL commands.
 * Reads go through GetByDataReader, which opens its own connection, builds one object per row with
 * GetByReaderRow and marks each as not new; GetByPk and GetFirst reach it through
 * GDPR_Parametri_Query. Writes share AddParameters, which binds every field, null as DBNull, for
 * the INSERT, UPDATE and DELETE text, and Save chooses INSERT or UPDATE from IsNew. Ordering
 * strings are checked against a TnetSql pattern before being concatenated into ORDER BY.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	public class GDPR_Parametri:EntityGeneric
	{
		#region Campi
		/// <summary>
		/// Nullable fields mirror the table columns: a null is bound as DBNull by AddParameters,
		/// and a DBNull column leaves the property null in GetByReaderRow.
		/// </summary>
		private System.Nullable<int> _ID;
		private string _ModuloGDPR;
		private string _PasswordStrong;
		private System.Nullable<int> _LunghezzaMinimaPassword;
		private System.Nullable<int> _GiorniScadenzaPassword;
		private System.Nullable<int> _NumeroPasswordUsate;
		private string _SchedulazioniCriptate;
		private System.Nullable<int> _TipologiaLogAccessi;
		private string _PathCestinoCondiviso;
		private System.Nullable<int> _GiorniMaxNoLogin;
		#endregion
		#region Accessors
		public System.Nullable<int> ID { set { _ID=value; } get { return _ID; } }
		public string ModuloGDPR { set { _ModuloGDPR=value; } get { return _ModuloGDPR; } }
		public string PasswordStrong { set { _PasswordStrong=value; } get { return _PasswordStrong; } }
		public System.Nullable<int> LunghezzaMinimaPassword { set { _LunghezzaMinimaPassword=value; } get { return _LunghezzaMinimaPassword; } }
		public System.Nullable<int> GiorniScadenzaPassword { set { _GiorniScadenzaPassword=value; } get { return _GiorniScadenzaPassword; } }
		public System.Nullable<int> NumeroPasswordUsate { set { _NumeroPasswordUsate=value; } get { return _NumeroPasswordUsate; } }
		public string SchedulazioniCriptate { set { _SchedulazioniCriptate=value; } get { return _SchedulazioniCriptate; } }
		public System.Nullable<int> TipologiaLogAccessi { set { _TipologiaLogAccessi=value; } get { return _TipologiaLogAccessi; } }
		public string PathCestinoCondiviso { set { _PathCestinoCondiviso=value; } get { return _PathCestinoCondiviso; } }
		public System.Nullable<int> GiorniMaxNoLogin { set { _GiorniMaxNoLogin=value; } get { return _GiorniMaxNoLogin; } }
		/// <summary>
		/// True from the constructor and false once an object is loaded by GetByReaderRow; Save and
		/// GetSaveCommand use it to pick INSERT or UPDATE.
		/// </summary>
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		public GDPR_Parametri()
		{
			_IsNew=true;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// Copies one reader row into a new object, skipping DBNull columns so those properties
		/// stay null; every listed column must be in the result set, because indexing a missing
		/// name throws. IsNew is set to false because the row already exists.
		/// </summary>
		private static GDPR_Parametri GetByReaderRow(SqlDataReader rd)
		{
			GDPR_Parametri resultObj= new GDPR_Parametri();
			if(rd["ID"]!= DBNull.Value) resultObj.ID= Convert.ToInt32(rd["ID"]);
			if(rd["ModuloGDPR"]!= DBNull.Value) resultObj.ModuloGDPR= Convert.ToString(rd["ModuloGDPR"]);
			if(rd["PasswordStrong"]!= DBNull.Value) resultObj.PasswordStrong= Convert.ToString(rd["PasswordStrong"]);
			if(rd["LunghezzaMinimaPassword"]!= DBNull.Value) resultObj.LunghezzaMinimaPassword= Convert.ToInt32(rd["LunghezzaMinimaPassword"]);
			if(rd["GiorniScadenzaPassword"]!= DBNull.Value) resultObj.GiorniScadenzaPassword= Convert.ToInt32(rd["GiorniScadenzaPassword"]);
			if(rd["NumeroPasswordUsate"]!= DBNull.Value) resultObj.NumeroPasswordUsate= Convert.ToInt32(rd["NumeroPasswordUsate"]);
			if(rd["SchedulazioniCriptate"]!= DBNull.Value) resultObj.SchedulazioniCriptate= Convert.ToString(rd["SchedulazioniCriptate"]);
			if(rd["TipologiaLogAccessi"]!= DBNull.Value) resultObj.TipologiaLogAccessi= Convert.ToInt32(rd["TipologiaLogAccessi"]);
			if(rd["PathCestinoCondiviso"]!= DBNull.Value) resultObj.PathCestinoCondiviso= Convert.ToString(rd["PathCestinoCondiviso"]);
			if(rd["GiorniMaxNoLogin"]!= DBNull.Value) resultObj.GiorniMaxNoLogin= Convert.ToInt32(rd["GiorniMaxNoLogin"]);
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// Returns ColsOrder unchanged if it is null, empty or matches TnetSql.ORDINAMENTO_COLONNE
		/// ignoring case, otherwise throws ArgumentException; the result is concatenated directly
		/// into SQL text, so each ORDER BY path in this class passes through it.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		public static GDPR_Parametri_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM GDPR_Parametri ");
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// Same rows as GetAllCollection, with the ORDER BY clause taken from ColsOrder after
		/// VerificaOrdinamento.
		/// </summary>
		public static GDPR_Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM GDPR_Parametri ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// Returns the whole table as a DataTable through TnetSql.ExecuteReader, without building
		/// GDPR_Parametri objects.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM GDPR_Parametri");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM GDPR_Parametri ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Runs cmd on a new connection it assigns and opens itself, adding one object per row in
		/// read order, and closes and disposes the connection in finally. Exceptions raised inside
		/// the try are rethrown as a plain Exception with the same message and the original as
		/// InnerException. No rows gives an empty collection with TotaleRighePerPaginazione left at
		/// 0.
		/// </summary>
		public static GDPR_Parametri_Collection GetByDataReader(SqlCommand cmd)
		{
			GDPR_Parametri_Collection res=new GDPR_Parametri_Collection();
			SqlConnection cn= new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			cmd.Connection=cn;
			cn.Open();
			// The total row count is read once, from the first row's totaleRigheQuery column; if
			// that column is missing, DBNull or not an int, the cast throws and the empty catch
			// leaves the count at 0.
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
				// rd is still null when ExecuteReader itself threw, hence the check before
				// closing.
				if(rd!=null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return res;
		}
		#endregion
		#region Get_By_Pk
		/// <summary>
		/// Adds a condition on the ID column to a GDPR_Parametri_Query and returns the first object
		/// it yields, or null when none comes back.
		/// </summary>
		public static GDPR_Parametri GetByPk(object par_ID)
		{
			GDPR_Parametri_Query q= new GDPR_Parametri_Query();
			q.AddWhereUguale("ID",par_ID);
			GDPR_Parametri_Collection tmpColl=q.GetCollection();
			if(tmpColl.Count > 0){return (tmpColl)[0];}else{return null;}
		}
		#endregion
		#region Save
		private void AddParameters(SqlCommand cmd)
		{
			cmd.Parameters.Add(new SqlParameter("@ID",SqlDbType.Int){Value=(object)_ID??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ModuloGDPR",SqlDbType.VarChar){Value=(object)_ModuloGDPR??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@PasswordStrong",SqlDbType.VarChar){Value=(object)_PasswordStrong??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@LunghezzaMinimaPassword",SqlDbType.Int){Value=(object)_LunghezzaMinimaPassword??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@GiorniScadenzaPassword",SqlDbType.Int){Value=(object)_GiorniScadenzaPassword??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NumeroPasswordUsate",SqlDbType.Int){Value=(object)_NumeroPasswordUsate??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SchedulazioniCriptate",SqlDbType.VarChar){Value=(object)_SchedulazioniCriptate??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@TipologiaLogAccessi",SqlDbType.Int){Value=(object)_TipologiaLogAccessi??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@PathCestinoCondiviso",SqlDbType.VarChar){Value=(object)_PathCestinoCondiviso??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@GiorniMaxNoLogin",SqlDbType.Int){Value=(object)_GiorniMaxNoLogin??DBNull.Value});
		}
		/// <summary>
		/// The INSERT lists ID among its columns, so the key value comes from the object; the
		/// returned command has no connection set.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO GDPR_Parametri(ID, ModuloGDPR, PasswordStrong, LunghezzaMinimaPassword, GiorniScadenzaPassword, NumeroPasswordUsate, SchedulazioniCriptate, TipologiaLogAccessi, PathCestinoCondiviso, GiorniMaxNoLogin) VALUES (@ID, @ModuloGDPR, @PasswordStrong, @LunghezzaMinimaPassword, @GiorniScadenzaPassword, @NumeroPasswordUsate, @SchedulazioniCriptate, @TipologiaLogAccessi, @PathCestinoCondiviso, @GiorniMaxNoLogin)";
			return cmd;
		}
		/// <summary>
		/// Executes the INSERT through TnetSql.ExecuteNonQuery and returns its integer result.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// ID is left out of SET and appears only in WHERE, so the row changed is the one whose ID
		/// equals this object's _ID.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="UPDATE GDPR_Parametri SET ModuloGDPR = @ModuloGDPR, PasswordStrong = @PasswordStrong, LunghezzaMinimaPassword = @LunghezzaMinimaPassword, GiorniScadenzaPassword = @GiorniScadenzaPassword, NumeroPasswordUsate = @NumeroPasswordUsate, SchedulazioniCriptate = @SchedulazioniCriptate, TipologiaLogAccessi = @TipologiaLogAccessi, PathCestinoCondiviso = @PathCestinoCondiviso, GiorniMaxNoLogin = @GiorniMaxNoLogin WHERE ID = @ID";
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
			cmd.CommandText="DELETE GDPR_Parametri WHERE ID = @ID";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Chooses Insert when IsNew is true, otherwise Update; IsNew is left unchanged by this
		/// method.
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
		/// <summary>
		/// Returns the command Save would run, without executing it or setting a connection.
		/// </summary>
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
		/// <summary>
		/// Runs a query with no conditions added and returns the first object, or null when the
		/// table is empty.
		/// </summary>
		public static GDPR_Parametri GetFirst()
		{
			GDPR_Parametri_Collection coll = new GDPR_Parametri_Query().GetCollection();
			return coll.Count > 0 ? coll[0] : null;
		}
		/// <summary>
		/// MAX(ID) yields NULL on an empty table, which is returned as 0; for example, IDs 3 and 7
		/// give 7.
		/// </summary>
		public static int GetMax()
		{
			object max = TnetSql.ExecuteScalar("SELECT MAX(ID) FROM GDPR_Parametri");
			return max == null || max == DBNull.Value ? 0 : Convert.ToInt32(max);
		}
		#endregion
	}
}
