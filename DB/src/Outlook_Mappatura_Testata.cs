/*
 * Maps rows of the Outlook_Mappatura_Testata table, keyed by Codicecategoria and TipoEmail, to
 * entity objects and back. Collection reads, whether built from raw SQL or through
 * Outlook_Mappatura_Testata_Query, end in GetByDataReader. That method opens its own connection
 * and builds each object with GetByReaderRow. Writes bind the three fields through AddParameters,
 * and Save chooses INSERT or UPDATE from IsNew. DeleteAll removes the matching
 * Outlook_Mappatura_Dettaglio rows and then the header row in a single transaction.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	public class Outlook_Mappatura_Testata:EntityGeneric
	{
		#region Campi
		private System.Nullable<int> _Codicecategoria;
		private string _TipoEmail;
		private string _DefaultArchiviazioneManuale;
		#endregion
		#region Accessors
		public System.Nullable<int> Codicecategoria { set { _Codicecategoria=value; } get { return _Codicecategoria; } }
		public string TipoEmail { set { _TipoEmail=value; } get { return _TipoEmail; } }
		public string DefaultArchiviazioneManuale { set { _DefaultArchiviazioneManuale=value; } get { return _DefaultArchiviazioneManuale; } }
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		public Outlook_Mappatura_Testata()
		{
			_IsNew=true;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// A NULL column leaves its property null. IsNew is cleared so that a later Save on the
		/// loaded object runs UPDATE instead of INSERT.
		/// </summary>
		private static Outlook_Mappatura_Testata GetByReaderRow(SqlDataReader rd)
		{
			Outlook_Mappatura_Testata resultObj= new Outlook_Mappatura_Testata();
			if(rd["Codicecategoria"]!= DBNull.Value) resultObj.Codicecategoria= Convert.ToInt32(rd["Codicecategoria"]);
			if(rd["TipoEmail"]!= DBNull.Value) resultObj.TipoEmail= Convert.ToString(rd["TipoEmail"]);
			if(rd["DefaultArchiviazioneManuale"]!= DBNull.Value) resultObj.DefaultArchiviazioneManuale= Convert.ToString(rd["DefaultArchiviazioneManuale"]);
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// A null or empty ColsOrder skips the check and is returned unchanged. Any other text must
		/// match TnetSql.ORDINAMENTO_COLONNE, ignoring case, or an ArgumentException is thrown
		/// before the text is concatenated after ORDER BY.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		public static Outlook_Mappatura_Testata_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM Outlook_Mappatura_Testata ");
			return GetByDataReader(cmd);
		}
		public static Outlook_Mappatura_Testata_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM Outlook_Mappatura_Testata ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Outlook_Mappatura_Testata");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Outlook_Mappatura_Testata ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Creates the connection from TnetSql.ConnectionString, attaches it to cmd and opens it.
		/// The finally block closes the reader and disposes the connection. An empty result gives
		/// an empty collection with a total of 0.
		/// </summary>
		public static Outlook_Mappatura_Testata_Collection GetByDataReader(SqlCommand cmd)
		{
			Outlook_Mappatura_Testata_Collection res=new Outlook_Mappatura_Testata_Collection();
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
					// Only the first row is checked for a totaleRigheQuery column. If the column
					// is missing or its value is not an int, the empty catch leaves the total at
					// 0.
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
				// Both catch blocks rethrow a plain Exception with the original as InnerException,
				// so callers never catch a SqlException here directly.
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
		/// Returns the first row matching both key parts, or null when no row matches.
		/// </summary>
		public static Outlook_Mappatura_Testata GetByPk(object par_Codicecategoria,object par_TipoEmail)
		{
			Outlook_Mappatura_Testata_Query q= new Outlook_Mappatura_Testata_Query();
			q.AddWhereUguale("Codicecategoria",par_Codicecategoria);
			q.AddWhereUguale("TipoEmail",par_TipoEmail);
			Outlook_Mappatura_Testata_Collection tmpColl=q.GetCollection();
			if(tmpColl.Count > 0){return (tmpColl)[0];}else{return null;}
		}
		#endregion
		#region Save
		/// <summary>
		/// Boxing a Nullable with no value gives null, so ?? sends DBNull.Value and the column
		/// receives NULL. All three parameters are added even when the statement uses fewer of
		/// them.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			cmd.Parameters.Add(new SqlParameter("@Codicecategoria",SqlDbType.Int){Value=(object)_Codicecategoria??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@TipoEmail",SqlDbType.VarChar){Value=(object)_TipoEmail??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@DefaultArchiviazioneManuale",SqlDbType.VarChar){Value=(object)_DefaultArchiviazioneManuale??DBNull.Value});
		}
		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO Outlook_Mappatura_Testata(Codicecategoria, TipoEmail, DefaultArchiviazioneManuale) VALUES (@Codicecategoria, @TipoEmail, @DefaultArchiviazioneManuale)";
			return cmd;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Only DefaultArchiviazioneManuale is written. The key fields select the row, so changing
		/// Codicecategoria or TipoEmail makes Update target a different row.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="UPDATE Outlook_Mappatura_Testata SET DefaultArchiviazioneManuale = @DefaultArchiviazioneManuale WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail";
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
			cmd.CommandText="DELETE Outlook_Mappatura_Testata WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// IsNew is not changed here, so calling Save twice on the same new object sends the INSERT
		/// twice.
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
		public static Outlook_Mappatura_Testata_Collection GetByCategoria(object par_Codicecategoria)
		{
			Outlook_Mappatura_Testata_Query q = new Outlook_Mappatura_Testata_Query();
			q.AddWhereUguale("Codicecategoria", par_Codicecategoria);
			return q.GetCollection();
		}
		public static Outlook_Mappatura_Testata_Collection GetDefaultByTipo(object par_TipoEmail)
		{
			Outlook_Mappatura_Testata_Query q = new Outlook_Mappatura_Testata_Query();
			q.AddWhereUguale("TipoEmail", par_TipoEmail);
			q.AddWhereUguale("DefaultArchiviazioneManuale", "S");
			return q.GetCollection();
		}
		/// <summary>
		/// The detail DELETE is queued before the header DELETE, and both use this object's key.
		/// TnetSql.ExecuteTransaction then runs them together.
		/// </summary>
		public int DeleteAll()
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			SqlCommand cmd = new SqlCommand("DELETE Outlook_Mappatura_Dettaglio WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail");
			AddParameters(cmd);
			coll.AddCommand(cmd);
			coll.AddCommand(GetDeleteCommand());
			TnetSql.ExecuteTransaction(coll);
			// Returns the command collection's Count, not a row count reported by the database.
			return coll.Count;
		}
		#endregion
	}
}
