using System;
using System.Data.SqlClient;
using System.Data;


using DB;
namespace DB
{
	/// <summary>
	/// Definition of Entity BUS_CampiBusiness_Temp
	/// </summary>
	public class BUS_CampiBusiness_Temp : EntityGeneric
	{
		#region [ Private variables ]
		private Int32? _instid;
		private String _NomeCampo;
		private String _Descrizione;
		private bool _IsNew;
		#endregion
	
	
		#region [ Public properties ]
		public Int32? 	 instid { get { return _instid; } set { _instid = value; } }
		public String 	 NomeCampo { get { return _NomeCampo; } set { _NomeCampo = value; } }
		public String 	 Descrizione { get { return _Descrizione; } set { _Descrizione = value; } }
		
		#region NN
		public int NN_instid { get{try{return Convert.ToInt32(_instid);}catch{return 0;}} }
		#endregion
		#endregion

		#region [ State methods ]
		/// <summary>
		/// Is new instance. False if instance has been populated from db
		/// </summary>
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#endregion
	
		#region [ Default constructor ]
		/// <summary>
		/// Create new instance
		/// </summary>
		public BUS_CampiBusiness_Temp()
		{
			_IsNew = true;
			_Descrizione = "";
		}
		#endregion

		#region [ Public static methods ]
		/// <summary>
		/// Get an entity filling it from a sqlDataReader
		/// </summary>
		/// <param name="rd">sqlDataReader</param>
		/// <returns>the instance</returns>
		private static BUS_CampiBusiness_Temp GetByReaderRow(SqlDataReader rd)
		{
			var el = new BUS_CampiBusiness_Temp();
			if (rd["instid"] != DBNull.Value) el.instid = Convert.ToInt32(rd["instid"]);
			if (rd["NomeCampo"] != DBNull.Value) el.NomeCampo = Convert.ToString(rd["NomeCampo"]);
			if (rd["Descrizione"] != DBNull.Value) el.Descrizione = Convert.ToString(rd["Descrizione"]);
			el.IsNew = false;
			return el;
		}
		
		/// <summary>
		/// Get all entities
		/// </summary>
		/// <returns>BUS_CampiBusiness_TempCollection</returns>
		public static BUS_CampiBusiness_Temp_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CampiBusiness_Temp "));
		}
		
		/// <summary>
		/// Get all entities and order by columns
		/// </summary>
		/// <param name="ColsOrder">string with list of columns for order by</param>
		/// <returns>BUS_CampiBusiness_TempCollection</returns>
		public static BUS_CampiBusiness_Temp_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CampiBusiness_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Get all entities
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CampiBusiness_Temp");
		}
		
		/// <summary>
		/// Get all entities and order by columns
		/// </summary>
		/// <param name="ColsOrder">string with list of columns for order by</param>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CampiBusiness_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		
		/// <summary>
		/// Get a collection filling it from a sqlCommand
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		/// <returns>the collection</returns>
		public static BUS_CampiBusiness_Temp_Collection GetByDataReader(SqlCommand cmd)
		{
			BUS_CampiBusiness_Temp_Collection table = new BUS_CampiBusiness_Temp_Collection(); 
			SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = con;
			con.Open();
			bool first=true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (first){
						first = false;
						try{
							table.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];;
						}catch{}
					}
					table.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlExc)
			{
				throw new Exception(sqlExc.Message, sqlExc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				if (rd != null && rd.IsClosed == false) rd.Close();
				con.Close();
				con.Dispose();
			}
			return table;
		}
		
		#region GetByPK_
		/// <summary>
		/// Get an instance of Entity filling it from its PrimaryKey column values
		/// </summary>
		/// <param name="par_instid">column value</param>
		/// <param name="par_NomeCampo">column value</param>
				/// <returns>the instance</returns>
		
		public static BUS_CampiBusiness_Temp GetByPk(object par_instid, object par_NomeCampo)
		{
			BUS_CampiBusiness_Temp_Query qry = new BUS_CampiBusiness_Temp_Query();
			qry.AddWhereUguale(BUS_CampiBusiness_Temp.Columns.instid, par_instid);
			qry.AddWhereUguale(BUS_CampiBusiness_Temp.Columns.NomeCampo, par_NomeCampo);
			BUS_CampiBusiness_Temp_Collection result = qry.GetCollection();
			if (result.Count > 0)
				return result[0];
			else
				return null;
		}
		#endregion
		
		
		#endregion

		#region [ private method ]
		/// <summary>
		/// Fill parameters
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		private void AddParameters(SqlCommand cmd){
			
			#region instid
			SqlParameter _paraminstid;
			if(_instid.HasValue)
				_paraminstid = new SqlParameter("@instid", _instid);
			else
				_paraminstid = new SqlParameter("@instid", DBNull.Value);
			_paraminstid.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_paraminstid);
			#endregion
			
			#region NomeCampo
			SqlParameter _paramNomeCampo;
			if(_NomeCampo!=null)
				_paramNomeCampo = new SqlParameter("@NomeCampo", _NomeCampo);
			else
				_paramNomeCampo = new SqlParameter("@NomeCampo", DBNull.Value);
			_paramNomeCampo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_paramNomeCampo);
			#endregion
			
			#region Descrizione
			SqlParameter _paramDescrizione;
			if(_Descrizione!=null)
				_paramDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			else
				_paramDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			_paramDescrizione.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_paramDescrizione);
			#endregion
			
		}

		/// <summary>
		/// Accetta solo nomi di colonna, virgole, spazi e parentesi quadre nell'ordinamento
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder){
			if(ColsOrder!=null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}
		#endregion

		#region [ Insert methods ]
		/// <summary>
		/// Create SqlCommand for Insert
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BUS_CampiBusiness_Temp(instid, NomeCampo, Descrizione) " + 
				"VALUES (@instid, @NomeCampo, @Descrizione)";
			return cmd;
		}
		
		/// <summary>
		/// Executes sql command
		/// </summary>
		/// <returns></returns>
		public int Insert()
		{				
			return 	TnetSql.ExecuteNonQuery(GetInsertCommand());	
		}
		#endregion
		
		#region [ Update methods ]
		/// <summary>
		/// Create SqlCommand for Update
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE BUS_CampiBusiness_Temp SET " 
				+ "Descrizione = @Descrizione " 
				+ "WHERE instid = @instid AND NomeCampo = @NomeCampo";
			return cmd;
		}
		
		/// <summary>
		/// Executes sql command
		/// </summary>
		/// <returns></returns>
		public int Update()
		{				
			return 	TnetSql.ExecuteNonQuery(GetUpdateCommand());	
		}
		#endregion
		
		#region [ Delete methods ]
		/// <summary>
		/// Create SqlCommand for Delete
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter _paraminstid;
			if(_instid.HasValue)
				_paraminstid = new SqlParameter("@instid", _instid);
			else
				_paraminstid = new SqlParameter("@instid", DBNull.Value);
			_paraminstid.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_paraminstid);
			SqlParameter _paramNomeCampo;
			if(_NomeCampo!=null)
				_paramNomeCampo = new SqlParameter("@NomeCampo", _NomeCampo);
			else
				_paramNomeCampo = new SqlParameter("@NomeCampo", DBNull.Value);
			_paramNomeCampo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_paramNomeCampo);
			cmd.CommandText = "DELETE BUS_CampiBusiness_Temp WHERE instid = @instid AND NomeCampo = @NomeCampo";
			return cmd;
		}
		
		/// <summary>
		/// Executes sql command
		/// </summary>
		/// <returns></returns>
		public int Delete()
		{				
			return 	TnetSql.ExecuteNonQuery(GetDeleteCommand());	
		}
		#endregion

		#region [ Save method ]
		/// <summary>
		/// Executes sql command of Update or Insert according to instance state
		/// </summary>
		public void Save()
		{
			if (IsNew) Insert(); else Update();
		}

		/// <summary>
		/// Returns insert or update command according to instance state
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew) return GetInsertCommand(); else return GetUpdateCommand();
		}
		#endregion

		#region [ Validation methods & Length consts ]
		/// <summary>
		/// Verifica congruenza dei valori proprietà
		/// </summary>
		private void Verifica(){
			if(!string.IsNullOrEmpty(_NomeCampo) && _NomeCampo.Length>100)
				throw new Exception("Campo NomeCampo: la lunghezza eccede i 100 caratteri consentiti");
			if(!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length>200)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 200 caratteri consentiti");
		}
		#endregion
		
		#region [ Columns ]
		/// <summary>
		/// Columns struct
		/// </summary>
		public struct Columns
		{		
			public const string instid = "instid";
			public const string NomeCampo = "NomeCampo";
			public const string Descrizione = "Descrizione";
		}
		#endregion
	}
}
