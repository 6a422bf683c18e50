/*
 * Maps rows of the DIFF_log table to DIFF_log objects and back. Reads go one of two ways: through
 * GetByDataReader, which opens its own connection, runs a command and turns each row into an
 * object via GetByReaderRow, or through TnetSql helpers that return a DataTable. Filtered reads
 * build a DIFF_log_Query, which in turn calls GetByDataReader. Writes build parameterised INSERT,
 * UPDATE or DELETE commands from one shared parameter set, keyed on Id_Elab together with NRiga.
 * IsNew is true for a new object and false for one read from the database, and it decides between
 * insert and update in Save and GetSaveCommand.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	public class DIFF_log:EntityGeneric
	{
		#region Campi
		private int _Id_Elab;
		private int _NRiga;
		private DateTime _DataElab;
		private string _TipoElab;
		private string _Utente;
		private string _Esito;
		private string _Note;
		private int _CodCategoria;
		private string _DittaBusiness;
		#endregion
		#region Accessors
		public int Id_Elab { set { _Id_Elab=value; } get { return _Id_Elab; } }
		public int NRiga { set { _NRiga=value; } get { return _NRiga; } }
		public DateTime DataElab { set { _DataElab=value; } get { return _DataElab; } }
		public string TipoElab { set { _TipoElab=value; } get { return _TipoElab; } }
		public string Utente { set { _Utente=value; } get { return _Utente; } }
		public string Esito { set { _Esito=value; } get { return _Esito; } }
		public string Note { set { _Note=value; } get { return _Note; } }
		public int CodCategoria { set { _CodCategoria=value; } get { return _CodCategoria; } }
		public string DittaBusiness { set { _DittaBusiness=value; } get { return _DittaBusiness; } }
		/// <summary>
		/// Starts true in the constructor. Every reader in this class sets it to false, so Save on
		/// a loaded object issues an UPDATE rather than an INSERT.
		/// </summary>
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		public DIFF_log()
		{
			_IsNew=true;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// A column holding DBNull is skipped, so the field keeps its default: 0 for the ints,
		/// DateTime.MinValue for DataElab, null for the strings.
		/// </summary>
		private static DIFF_log GetByReaderRow(SqlDataReader rd)
		{
			DIFF_log resultObj= new DIFF_log();
			if(rd["Id_Elab"]!= DBNull.Value) resultObj.Id_Elab= Convert.ToInt32(rd["Id_Elab"]);
			if(rd["NRiga"]!= DBNull.Value) resultObj.NRiga= Convert.ToInt32(rd["NRiga"]);
			if(rd["DataElab"]!= DBNull.Value) resultObj.DataElab= Convert.ToDateTime(rd["DataElab"]);
			if(rd["TipoElab"]!= DBNull.Value) resultObj.TipoElab= Convert.ToString(rd["TipoElab"]);
			if(rd["Utente"]!= DBNull.Value) resultObj.Utente= Convert.ToString(rd["Utente"]);
			if(rd["Esito"]!= DBNull.Value) resultObj.Esito= Convert.ToString(rd["Esito"]);
			if(rd["Note"]!= DBNull.Value) resultObj.Note= Convert.ToString(rd["Note"]);
			if(rd["CodCategoria"]!= DBNull.Value) resultObj.CodCategoria= Convert.ToInt32(rd["CodCategoria"]);
			if(rd["DittaBusiness"]!= DBNull.Value) resultObj.DittaBusiness= Convert.ToString(rd["DittaBusiness"]);
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// Null or empty input is returned unchanged. Any other value must match the
		/// TnetSql.ORDINAMENTO_COLONNE pattern, ignoring case, or an ArgumentException is thrown.
		/// The check matters because callers concatenate the result directly into ORDER BY.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		public static DIFF_log_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM DIFF_log ");
			return GetByDataReader(cmd);
		}
		public static DIFF_log_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM DIFF_log ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM DIFF_log");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM DIFF_log ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Owns the connection: it opens one from TnetSql.ConnectionString and assigns it to
		/// cmd.Connection, replacing any connection already set. The finally block closes the
		/// reader, then closes and disposes the connection, on success and on error alike. The
		/// total row count is read once, from the first row's totaleRigheQuery column; if that
		/// column is missing or isn't an int, the empty catch leaves it at 0. An empty result gives
		/// an empty collection with a total of 0.
		/// </summary>
		public static DIFF_log_Collection GetByDataReader(SqlCommand cmd)
		{
			DIFF_log_Collection res=new DIFF_log_Collection();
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
				// SqlException and every other error are rethrown as a plain Exception that keeps
				// the same message, with the original as InnerException.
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
		#region Save
		/// <summary>
		/// All nine parameters go onto every command. The int and DateTime fields are boxed, so ??
		/// DBNull.Value can only replace null strings; an unset CodCategoria, for example, is sent
		/// as 0.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			cmd.Parameters.Add(new SqlParameter("@Id_Elab",SqlDbType.Int){Value=(object)_Id_Elab??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NRiga",SqlDbType.Int){Value=(object)_NRiga??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@DataElab",SqlDbType.DateTime){Value=(object)_DataElab??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@TipoElab",SqlDbType.VarChar){Value=(object)_TipoElab??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Utente",SqlDbType.VarChar){Value=(object)_Utente??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Esito",SqlDbType.VarChar){Value=(object)_Esito??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Note",SqlDbType.VarChar){Value=(object)_Note??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CodCategoria",SqlDbType.Int){Value=(object)_CodCategoria??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@DittaBusiness",SqlDbType.VarChar){Value=(object)_DittaBusiness??DBNull.Value});
		}
		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO DIFF_log(Id_Elab, NRiga, DataElab, TipoElab, Utente, Esito, Note, CodCategoria, DittaBusiness) VALUES (@Id_Elab, @NRiga, @DataElab, @TipoElab, @Utente, @Esito, @Note, @CodCategoria, @DittaBusiness)";
			return cmd;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		public SqlCommand GetUpdateCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			// Id_Elab and NRiga together select the row and are never changed by the update.
			cmd.CommandText="UPDATE DIFF_log SET DataElab = @DataElab, TipoElab = @TipoElab, Utente = @Utente, Esito = @Esito, Note = @Note, CodCategoria = @CodCategoria, DittaBusiness = @DittaBusiness WHERE Id_Elab = @Id_Elab AND NRiga = @NRiga";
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
			// Only the two key parameters are used here, although AddParameters adds all nine.
			cmd.CommandText="DELETE DIFF_log WHERE Id_Elab = @Id_Elab AND NRiga = @NRiga";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// The affected-row count returned by Insert or Update is discarded.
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
		/// Builds the command without running it; execution and the connection are left to the
		/// caller.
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
		/// Chains to this(), so an object built this way also has IsNew true.
		/// </summary>
		public DIFF_log(int Id_Elab, int NRiga, DateTime DataElab, string TipoElab, string Utente, string Esito, string Note, int CodCategoria, string DittaBusiness)
			: this()
		{
			_Id_Elab = Id_Elab; _NRiga = NRiga; _DataElab = DataElab; _TipoElab = TipoElab; _Utente = Utente;
			_Esito = Esito; _Note = Note; _CodCategoria = CodCategoria; _DittaBusiness = DittaBusiness;
		}
		/// <summary>
		/// The next Id_Elab is MAX(Id_Elab)+1 over the whole table, not per DittaBusiness. A max of
		/// 41 gives 42; an empty table, where MAX returns NULL, gives 1.
		/// </summary>
		public static int GetProgressivoDIFF_log()
		{
			object max = TnetSql.ExecuteScalar("SELECT MAX(Id_Elab) FROM DIFF_log");
			return (max == null || max == DBNull.Value ? 0 : Convert.ToInt32(max)) + 1;
		}
		/// <summary>
		/// Returns every line of one elaboration for one DittaBusiness, ordered by NRiga, as a
		/// collection that is empty when nothing matches.
		/// </summary>
		public static DIFF_log_Collection GetByPk(object par_Id_Elab, object par_DittaBusiness)
		{
			DIFF_log_Query q = new DIFF_log_Query();
			q.AddWhereUguale("Id_Elab", par_Id_Elab);
			q.AddWhereUguale("DittaBusiness", par_DittaBusiness);
			q.AddOrderBy("NRiga");
			return q.GetCollection();
		}
		/// <summary>
		/// Same filters as GetByPk plus Esito through AddWhereLike. Whether wildcards are added to
		/// the value is decided by the base query.
		/// </summary>
		public static DIFF_log_Collection GetByEsito(object par_Id_Elab, object par_DittaBusiness, object par_Esito)
		{
			DIFF_log_Query q = new DIFF_log_Query();
			q.AddWhereUguale("Id_Elab", par_Id_Elab);
			q.AddWhereUguale("DittaBusiness", par_DittaBusiness);
			q.AddWhereLike("Esito", par_Esito);
			q.AddOrderBy("NRiga");
			return q.GetCollection();
		}
		/// Elaborazioni distinte (Id_Elab, DataElab) della ditta business
		public static DIFF_log_Collection GetByDataElabDistinct(object par_DittaBusiness)
		{
			SqlCommand cmd = new SqlCommand("SELECT DISTINCT Id_Elab, DataElab FROM DIFF_log WHERE DittaBusiness = @DittaBusiness ORDER BY Id_Elab DESC");
			cmd.Parameters.Add(new SqlParameter("@DittaBusiness", SqlDbType.VarChar) { Value = par_DittaBusiness ?? DBNull.Value });
			DIFF_log_Collection res = new DIFF_log_Collection();
			// Each object carries only Id_Elab and DataElab; its DittaBusiness is copied from the
			// argument and its other fields keep their defaults. DISTINCT works on the pair, so
			// one Id_Elab with two different DataElab values yields two entries.
			foreach (DataRow dr in TnetSql.ExecuteReader(cmd).Rows)
			{
				DIFF_log obj = new DIFF_log();
				obj.Id_Elab = Convert.ToInt32(dr["Id_Elab"]);
				obj.DataElab = Convert.ToDateTime(dr["DataElab"]);
				obj.DittaBusiness = Convert.ToString(par_DittaBusiness);
				obj.IsNew = false;
				res.Add(obj);
			}
			return res;
		}
		#endregion
	}
}
