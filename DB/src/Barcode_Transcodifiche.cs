using System;
using System.Data.SqlClient;
using System.Data;


namespace DB
{
	/// <summary>
	/// Definition of Entity Barcode_Transcodifiche
	/// </summary>
	public class Barcode_Transcodifiche : EntityGeneric
	{
		#region [ Private variables ]
		private Int32? _Id;
		private String _Tipo;
		private String _StringaDaSostituire;
		private String _StringaSostitutiva;
		private bool _IsNew;
		#endregion
	
		#region [ Default constructor ]
		/// <summary>
		/// Create new instance
		/// </summary>
		public Barcode_Transcodifiche()
		{
			_IsNew = true;
			_Tipo = "";
			_StringaDaSostituire = "";
			_StringaSostitutiva = "";
		}
		#endregion
		
		#region [ Public properties ]
		public Int32? 	 Id { get { return _Id; } set { _Id = value; } }
		public String 	 Tipo { get { return _Tipo; } set { _Tipo = value; } }
		public String 	 StringaDaSostituire { get { return _StringaDaSostituire; } set { _StringaDaSostituire = value; } }
		public String 	 StringaSostitutiva { get { return _StringaSostitutiva; } set { _StringaSostitutiva = value; } }
		
		#region NN
		public int NN_Id { get{try{return Convert.ToInt32(_Id);}catch{return 0;}} }
		#endregion
		#endregion

		#region [ State methods ]
		/// <summary>
		/// Is new instance. False if instance has been populated from db
		/// </summary>
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#endregion

		#region [ Public static methods ]
		/// <summary>
		/// Get an entity filling it from a sqlDataReader
		/// </summary>
		/// <param name="rd">sqlDataReader</param>
		/// <returns>the instance</returns>
		private static Barcode_Transcodifiche GetByReaderRow(SqlDataReader rd)
		{
			var el = new Barcode_Transcodifiche();
			if (rd["Id"] != DBNull.Value) el.Id = Convert.ToInt32(rd["Id"]);
			if (rd["Tipo"] != DBNull.Value) el.Tipo = Convert.ToString(rd["Tipo"]);
			if (rd["StringaDaSostituire"] != DBNull.Value) el.StringaDaSostituire = Convert.ToString(rd["StringaDaSostituire"]);
			if (rd["StringaSostitutiva"] != DBNull.Value) el.StringaSostitutiva = Convert.ToString(rd["StringaSostitutiva"]);
			el.IsNew = false;
			return el;
		}
		
		/// <summary>
		/// Get all entities
		/// </summary>
		/// <returns>Barcode_TranscodificheCollection</returns>
		public static Barcode_Transcodifiche_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Transcodifiche "));
		}
		
		/// <summary>
		/// Get all entities and order by columns
		/// </summary>
		/// <param name="ColsOrder">string with list of columns for order by</param>
		/// <returns>Barcode_TranscodificheCollection</returns>
		public static Barcode_Transcodifiche_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Transcodifiche ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Get all entities
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Barcode_Transcodifiche");
		}
		
		/// <summary>
		/// Get all entities and order by columns
		/// </summary>
		/// <param name="ColsOrder">string with list of columns for order by</param>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Barcode_Transcodifiche ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		
		/// <summary>
		/// Get a collection filling it from a sqlCommand
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		/// <returns>the collection</returns>
		public static Barcode_Transcodifiche_Collection GetByDataReader(SqlCommand cmd)
		{
			Barcode_Transcodifiche_Collection table = new Barcode_Transcodifiche_Collection(); 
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
		/// <param name="par_Id">column value</param>
				/// <returns>the instance</returns>
		
		public static Barcode_Transcodifiche GetByPk(object par_Id)
		{
			Barcode_Transcodifiche_Query qry = new Barcode_Transcodifiche_Query();
			qry.AddWhereUguale(Barcode_Transcodifiche.Columns.Id, par_Id);
			Barcode_Transcodifiche_Collection result = qry.GetCollection();
			if (result.Count > 0)
				return result[0];
			else
				return null;
		}
		#endregion
		
		
		#region GetByIndex_
		
		/// <summary>
		/// Get the entities matching the "Barcode_Transcodifiche_idx1" index column values
		/// </summary>
		/// <param name="par_Tipo">column value</param>
		/// <returns>the collection</returns>
		public static Barcode_Transcodifiche_Collection GetByTipo(String par_Tipo)
		{
			Barcode_Transcodifiche_Query qry = new Barcode_Transcodifiche_Query();
			qry.AddWhereUguale(Barcode_Transcodifiche.Columns.Tipo, par_Tipo);
			Barcode_Transcodifiche_Collection result = qry.GetCollection();
			if (result.Count > 0)
				return result;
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
			
			#region Id
			SqlParameter _paramId;
			if(_Id.HasValue)
				_paramId = new SqlParameter("@Id", _Id);
			else
				_paramId = new SqlParameter("@Id", DBNull.Value);
			_paramId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_paramId);
			#endregion
			
			#region Tipo
			SqlParameter _paramTipo;
			if(_Tipo!=null)
				_paramTipo = new SqlParameter("@Tipo", _Tipo);
			else
				_paramTipo = new SqlParameter("@Tipo", DBNull.Value);
			_paramTipo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_paramTipo);
			#endregion
			
			#region StringaDaSostituire
			SqlParameter _paramStringaDaSostituire;
			if(_StringaDaSostituire!=null)
				_paramStringaDaSostituire = new SqlParameter("@StringaDaSostituire", _StringaDaSostituire);
			else
				_paramStringaDaSostituire = new SqlParameter("@StringaDaSostituire", DBNull.Value);
			_paramStringaDaSostituire.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_paramStringaDaSostituire);
			#endregion
			
			#region StringaSostitutiva
			SqlParameter _paramStringaSostitutiva;
			if(_StringaSostitutiva!=null)
				_paramStringaSostitutiva = new SqlParameter("@StringaSostitutiva", _StringaSostitutiva);
			else
				_paramStringaSostitutiva = new SqlParameter("@StringaSostitutiva", DBNull.Value);
			_paramStringaSostitutiva.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_paramStringaSostitutiva);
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
			cmd.CommandText = "INSERT INTO Barcode_Transcodifiche(Tipo, StringaDaSostituire, StringaSostitutiva) VALUES (@Tipo, @StringaDaSostituire, @StringaSostitutiva) SELECT @@IDENTITY ";
			return cmd;
		}
		
		/// <summary>
		/// Executes sql command and returns the new identity value.
		/// </summary>
		/// <returns></returns>
		public int Insert()
		{				
			return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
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
			cmd.CommandText = "UPDATE Barcode_Transcodifiche SET " 
				+ "Tipo = @Tipo," 
				+ "StringaDaSostituire = @StringaDaSostituire," 
				+ "StringaSostitutiva = @StringaSostitutiva " 
				+ "WHERE Id = @Id";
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
			SqlParameter _paramId;
			if(_Id.HasValue)
				_paramId = new SqlParameter("@Id", _Id);
			else
				_paramId = new SqlParameter("@Id", DBNull.Value);
			_paramId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_paramId);
			cmd.CommandText = "DELETE Barcode_Transcodifiche WHERE Id = @Id";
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
			if (IsNew) { _Id = Insert(); _IsNew = false; } else Update();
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
			if(!string.IsNullOrEmpty(_Tipo) && _Tipo.Length>1)
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(_StringaDaSostituire) && _StringaDaSostituire.Length>10)
				throw new Exception("Campo StringaDaSostituire: la lunghezza eccede i 10 caratteri consentiti");
			if(!string.IsNullOrEmpty(_StringaSostitutiva) && _StringaSostitutiva.Length>10)
				throw new Exception("Campo StringaSostitutiva: la lunghezza eccede i 10 caratteri consentiti");
		}
		
		public static int GetLength(string campo){
			if(campo=="Tipo") return 1;
			if(campo=="StringaDaSostituire") return 10;
			if(campo=="StringaSostitutiva") return 10;
			return -1; //se -1 non c'è limite di lunghezza
		}
		#endregion
		
		#region [ Columns ]
		/// <summary>
		/// Columns struct
		/// </summary>
		public struct Columns
		{		
			public const string Id = "Id";
			public const string Tipo = "Tipo";
			public const string StringaDaSostituire = "StringaDaSostituire";
			public const string StringaSostitutiva = "StringaSostitutiva";
		}
		#endregion
	}
}
