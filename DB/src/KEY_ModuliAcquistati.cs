/*
 * Maps rows of the KEY_ModuliAcquistati table to objects and back; each object holds one row keyed
 * by the pair Id and NomeModulo, plus a UtentiAcquistati count. Reads go through static methods
 * that build a SELECT, optionally with a checked ORDER BY text, or through the query class. Every
 * collection read ends in GetByDataReader, which turns each reader row into an object via
 * GetByReaderRow. Writes build parameterized commands from the object's fields. The IsNew flag,
 * true for constructed objects and false for loaded ones, picks INSERT or UPDATE in Save and
 * GetSaveCommand.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using Utility;
namespace DB
{
	public class KEY_ModuliAcquistati:EntityGeneric
	{
		/// <summary>
		/// Column names as constants; GetByReaderRow and the parameter code spell the same names as
		/// literals, so a rename has to be made in both places.
		/// </summary>
		public struct Columns
		{
			public const string Id="Id";
			public const string NomeModulo="NomeModulo";
			public const string UtentiAcquistati="UtentiAcquistati";
		}
		#region Campi
		private System.Nullable<int> _Id; 
		private string _NomeModulo; 
		private System.Nullable<int> _UtentiAcquistati; 
		#endregion
		#region Accessors
		public System.Nullable <int> Id
		{
			set
			{
				_Id=value;
			}
			get
			{
				return _Id;
			}
		}
		public string NomeModulo
		{
			set
			{
				_NomeModulo=value;
			}
			get
			{
				return _NomeModulo;
			}
		}
		public System.Nullable <int> UtentiAcquistati
		{
			set
			{
				_UtentiAcquistati=value;
			}
			get
			{
				return _UtentiAcquistati;
			}
		}
		/// <summary>
		/// Non-null view of Id: Convert.ToInt32 on a null boxed nullable gives 0, so an unset Id
		/// reads as 0, and a conversion failure also yields 0.
		/// </summary>
		public int NN_Id
		{
			get
			{
				try{return Convert.ToInt32(_Id);}catch{return 0;}
			}
		}
		/// <summary>
		/// Same as NN_Id for UtentiAcquistati: null becomes 0.
		/// </summary>
		public int NN_UtentiAcquistati
		{
			get
			{
				try{return Convert.ToInt32(_UtentiAcquistati);}catch{return 0;}
			}
		}
		/// <summary>
		/// True until the object is filled from a reader row; Save and GetSaveCommand use it to
		/// choose INSERT over UPDATE.
		/// </summary>
		private bool _IsNew;
		public bool IsNew
		{
			set {_IsNew=value;}
			get {return _IsNew;}
		}
		#endregion		
		#region INIT
		/// <summary>
		/// New objects start unsaved and with UtentiAcquistati 0 rather than null, so an insert
		/// that never sets it writes 0.
		/// </summary>
		public KEY_ModuliAcquistati()
		{
			_IsNew=true;
			_UtentiAcquistati=0;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// Builds one object from the reader's current row. A DBNull column leaves the field at its
		/// constructor value, so a NULL UtentiAcquistati comes back as 0, not null. Setting IsNew
		/// false makes a later Save issue UPDATE.
		/// </summary>
		private static KEY_ModuliAcquistati GetByReaderRow(SqlDataReader rd)
		{
			KEY_ModuliAcquistati resultObj= new KEY_ModuliAcquistati();
			if(rd["Id"]!= DBNull.Value)
			{
				resultObj.Id= Convert.ToInt32(rd["Id"]);
			}
			
			if(rd["NomeModulo"]!= DBNull.Value)
			{
				resultObj.NomeModulo= Convert.ToString(rd["NomeModulo"]);
			}
			
			if(rd["UtentiAcquistati"]!= DBNull.Value)
			{
				resultObj.UtentiAcquistati= Convert.ToInt32(rd["UtentiAcquistati"]);
			}
			
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// Checks text that is concatenated into ORDER BY: null or empty passes unchanged,
		/// otherwise only letters, digits, underscore, brackets, dots, commas and whitespace are
		/// accepted, e.g. "NomeModulo DESC, Id" passes while "Id;" throws ArgumentException.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,@"^[A-Za-z0-9_\[\]\.,\s]+$"))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		public static KEY_ModuliAcquistati_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM KEY_ModuliAcquistati ");
			return GetByDataReader(cmd);
		}
		public static KEY_ModuliAcquistati_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM KEY_ModuliAcquistati ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM KEY_ModuliAcquistati");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM KEY_ModuliAcquistati ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Opens its own connection from TnetSql.ConnectionString, attaches it to the caller's
		/// command and reads every row into the collection. The first row is also probed for a
		/// totaleRigheQuery column; when it is absent or not an int the error is swallowed and
		/// TotaleRighePerPaginazione stays 0. A failure while reading is rethrown as a plain
		/// Exception wrapping the original, and the finally block closes the reader and disposes
		/// the connection once the connection has opened.
		/// </summary>
		public static KEY_ModuliAcquistati_Collection GetByDataReader(SqlCommand cmd)
		{
			KEY_ModuliAcquistati_Collection res=new KEY_ModuliAcquistati_Collection();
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
		/// Looks up the row matching both key parts through the query class's equality filters;
		/// returns the first match, or null when none exists.
		/// </summary>
		public static KEY_ModuliAcquistati GetByPk(object par_Id,object par_NomeModulo)
		{
			KEY_ModuliAcquistati_Query q= new KEY_ModuliAcquistati_Query();
			q.AddWhereUguale("Id",par_Id);
			q.AddWhereUguale("NomeModulo",par_NomeModulo);
			KEY_ModuliAcquistati_Collection tmpColl=q.GetCollection();
			if(tmpColl.Count > 0){return (tmpColl)[0];}else{return null;}
		}
		#endregion
		#region Save
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parId;
			if(_Id.HasValue==false)
			{
				parId= new SqlParameter("@Id",System.DBNull.Value);
			}
			else
			{
				parId= new SqlParameter("@Id",_Id);
			}
			parId.SqlDbType=SqlDbType.Int;
			cmd.Parameters.Add(parId);
			SqlParameter parNomeModulo;
			if(_NomeModulo == null)
			{
				parNomeModulo= new SqlParameter("@NomeModulo",System.DBNull.Value);
			}
			else
			{
				parNomeModulo= new SqlParameter("@NomeModulo",_NomeModulo);
			}
			parNomeModulo.SqlDbType=SqlDbType.VarChar;
			cmd.Parameters.Add(parNomeModulo);
			SqlParameter parUtentiAcquistati;
			if(_UtentiAcquistati.HasValue==false)
			{
				parUtentiAcquistati= new SqlParameter("@UtentiAcquistati",System.DBNull.Value);
			}
			else
			{
				parUtentiAcquistati= new SqlParameter("@UtentiAcquistati",_UtentiAcquistati);
			}
			parUtentiAcquistati.SqlDbType=SqlDbType.Int;
			cmd.Parameters.Add(parUtentiAcquistati);
		}
		/// <summary>
		/// Verifica runs first, so an over-long NomeModulo throws before any command exists.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO KEY_ModuliAcquistati(Id, NomeModulo, UtentiAcquistati) VALUES (@Id, @NomeModulo, @UtentiAcquistati)";
			return cmd;
		}
		public int Insert()
		{
			SqlCommand cmd=GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			// Only UtentiAcquistati is written; Id and NomeModulo act as the key, so changing
			// either on a loaded object makes the update target a different row, or none.
			cmd.CommandText="UPDATE KEY_ModuliAcquistati SET UtentiAcquistati = @UtentiAcquistati WHERE Id = @Id AND NomeModulo = @NomeModulo";
			return cmd;
		}
		public int Update()
		{
			SqlCommand cmd=GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		/// <summary>
		/// Builds the delete from the key pair alone, without Verifica; a null key part is sent as
		/// DBNull.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd=new SqlCommand();
			SqlParameter parId;
			if(_Id.HasValue==false)
			{
				parId= new SqlParameter("@Id",System.DBNull.Value);
			}
			else
			{
				parId= new SqlParameter("@Id",_Id);
			}
			parId.SqlDbType=SqlDbType.Int;
			cmd.Parameters.Add(parId);
			SqlParameter parNomeModulo;
			if(_NomeModulo == null)
			{
				parNomeModulo= new SqlParameter("@NomeModulo",System.DBNull.Value);
			}
			else
			{
				parNomeModulo= new SqlParameter("@NomeModulo",_NomeModulo);
			}
			parNomeModulo.SqlDbType=SqlDbType.VarChar;
			cmd.Parameters.Add(parNomeModulo);
			cmd.CommandText="DELETE KEY_ModuliAcquistati WHERE Id = @Id AND NomeModulo = @NomeModulo";
			return cmd;
		}
		public int Delete()
		{
			SqlCommand cmd=GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		/// <summary>
		/// The affected-row count is discarded, and IsNew keeps its value after the call, so a
		/// repeated Save repeats the same kind of statement.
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
		/// Same choice as Save, but returns the command unexecuted and without a connection, so the
		/// caller must attach one and run it.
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
 
		#region Verifica lunghezze
		/// <summary>
		/// Rejects a NomeModulo longer than 8 characters: 9 characters throws, while null and
		/// lengths up to 8 pass.
		/// </summary>
		private void Verifica()
		{
			if(NomeModulo!=null)
			{
				if(NomeModulo.Length > 8)
				{
					throw new Exception("Campo NomeModulo: la lunghezza eccede i 8 caratteri consentiti");
				}
			}
		}
		#endregion
	}
	#region KEY_ModuliAcquistati_Collection : List
	/// <summary>
	/// List of rows that also carries TotaleRighePerPaginazione, set by GetByDataReader from the
	/// first row's totaleRigheQuery column and otherwise 0.
	/// </summary>
	[Serializable()]	public class KEY_ModuliAcquistati_Collection : System.Collections.Generic.List<KEY_ModuliAcquistati>
	{
		private int _totaleRighePerPaginazione;
		public KEY_ModuliAcquistati_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
	#endregion
	/// Classe QUERY con metodi condivisi.
	public class KEY_ModuliAcquistati_Query:EntityQuery
	{
		/// <summary>
		/// Sets the SELECT texts the inherited query builder starts from, wrapping the table in a
		/// derived table aliased with the table name, and registers each column's SqlDbType.
		/// </summary>
		public KEY_ModuliAcquistati_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM KEY_ModuliAcquistati) AS KEY_ModuliAcquistati";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM KEY_ModuliAcquistati) AS KEY_ModuliAcquistati";
			#region ColumnSqlDbType
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("Id",SqlDbType.Int);
			c.Add("NomeModulo",SqlDbType.VarChar);
			c.Add("UtentiAcquistati",SqlDbType.Int);
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		/// <summary>
		/// Both methods hand the command built by the base class to
		/// KEY_ModuliAcquistati.GetByDataReader, which opens and closes its own connection.
		/// </summary>
		public KEY_ModuliAcquistati_Collection GetCollection()
		{
			return KEY_ModuliAcquistati.GetByDataReader(GetSqlCommand());
		}
		public KEY_ModuliAcquistati_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return KEY_ModuliAcquistati.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
