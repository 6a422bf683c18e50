/*
 * Maps Outlook_Mappatura_Dettaglio rows to objects; each row links a field number of a category
 * and email type to a CampoOutlook value. Each object builds its own parameterised insert, update
 * and delete commands. The static readers open a connection, copy each row through GetByReaderRow,
 * and can record a paging total from the first row. GetCampiCategoriaOutlookDettagli lists the
 * category's fields from StrutturaProspettive together with any mapped CampoOutlook. Salva
 * replaces every mapping for a category and type in one transaction and also sets the default on
 * the matching Outlook_Mappatura_Testata row.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	public class Outlook_Mappatura_Dettaglio:EntityGeneric
	{
		#region Campi
		private System.Nullable<int> _Codicecategoria;
		private string _TipoEmail;
		private System.Nullable<int> _NumCampo;
		private string _CampoOutlook;
		#endregion
		#region Accessors
		public System.Nullable<int> Codicecategoria { set { _Codicecategoria=value; } get { return _Codicecategoria; } }
		public string TipoEmail { set { _TipoEmail=value; } get { return _TipoEmail; } }
		public System.Nullable<int> NumCampo { set { _NumCampo=value; } get { return _NumCampo; } }
		public string CampoOutlook { set { _CampoOutlook=value; } get { return _CampoOutlook; } }
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		/// <summary>
		/// A new object starts with IsNew true, so Save inserts it; GetByReaderRow sets it to
		/// false.
		/// </summary>
		public Outlook_Mappatura_Dettaglio()
		{
			_IsNew=true;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// A DBNull column leaves its property null. All four columns must be present in the
		/// result, or the indexer throws.
		/// </summary>
		private static Outlook_Mappatura_Dettaglio GetByReaderRow(SqlDataReader rd)
		{
			Outlook_Mappatura_Dettaglio resultObj= new Outlook_Mappatura_Dettaglio();
			if(rd["Codicecategoria"]!= DBNull.Value) resultObj.Codicecategoria= Convert.ToInt32(rd["Codicecategoria"]);
			if(rd["TipoEmail"]!= DBNull.Value) resultObj.TipoEmail= Convert.ToString(rd["TipoEmail"]);
			if(rd["NumCampo"]!= DBNull.Value) resultObj.NumCampo= Convert.ToInt32(rd["NumCampo"]);
			if(rd["CampoOutlook"]!= DBNull.Value) resultObj.CampoOutlook= Convert.ToString(rd["CampoOutlook"]);
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// A null or empty ColsOrder is returned without a check. Any other value must match the
		/// TnetSql.ORDINAMENTO_COLONNE pattern, ignoring case, or an ArgumentException is thrown.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		public static Outlook_Mappatura_Dettaglio_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM Outlook_Mappatura_Dettaglio ");
			return GetByDataReader(cmd);
		}
		public static Outlook_Mappatura_Dettaglio_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is concatenated into the SQL text only after VerificaOrdinamento has
			// accepted it.
			SqlCommand cmd= new SqlCommand("SELECT * FROM Outlook_Mappatura_Dettaglio ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Outlook_Mappatura_Dettaglio");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Outlook_Mappatura_Dettaglio ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Replaces cmd.Connection with its own connection, which is closed and disposed in
		/// finally. Only the first row is checked for an int totaleRigheQuery; if it is missing,
		/// the total stays 0.
		/// </summary>
		public static Outlook_Mappatura_Dettaglio_Collection GetByDataReader(SqlCommand cmd)
		{
			Outlook_Mappatura_Dettaglio_Collection res=new Outlook_Mappatura_Dettaglio_Collection();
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
				// Both handlers throw a plain Exception that wraps the original as InnerException,
				// so callers do not see a SqlException directly.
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
		/// The conditions use literal column names; returns the first match, or null when no row
		/// matches.
		/// </summary>
		public static Outlook_Mappatura_Dettaglio GetByPk(object par_Codicecategoria,object par_TipoEmail,object par_NumCampo)
		{
			Outlook_Mappatura_Dettaglio_Query q= new Outlook_Mappatura_Dettaglio_Query();
			q.AddWhereUguale("Codicecategoria",par_Codicecategoria);
			q.AddWhereUguale("TipoEmail",par_TipoEmail);
			q.AddWhereUguale("NumCampo",par_NumCampo);
			Outlook_Mappatura_Dettaglio_Collection tmpColl=q.GetCollection();
			if(tmpColl.Count > 0){return (tmpColl)[0];}else{return null;}
		}
		#endregion
		#region Save
		/// <summary>
		/// Every command gets all four parameters, even when its SQL uses fewer of them; a null
		/// field is sent as DBNull.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			cmd.Parameters.Add(new SqlParameter("@Codicecategoria",SqlDbType.Int){Value=(object)_Codicecategoria??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@TipoEmail",SqlDbType.VarChar){Value=(object)_TipoEmail??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NumCampo",SqlDbType.Int){Value=(object)_NumCampo??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CampoOutlook",SqlDbType.VarChar){Value=(object)_CampoOutlook??DBNull.Value});
		}
		/// <summary>
		/// No length or field check runs before the insert.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO Outlook_Mappatura_Dettaglio(Codicecategoria, TipoEmail, NumCampo, CampoOutlook) VALUES (@Codicecategoria, @TipoEmail, @NumCampo, @CampoOutlook)";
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
			// Only CampoOutlook changes; the three key fields find the row.
			cmd.CommandText="UPDATE Outlook_Mappatura_Dettaglio SET CampoOutlook = @CampoOutlook WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail AND NumCampo = @NumCampo";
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
			cmd.CommandText="DELETE Outlook_Mappatura_Dettaglio WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail AND NumCampo = @NumCampo";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// The row counts returned by Insert or Update are discarded.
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
		/// <summary>
		/// Set only by GetCampiCategoriaOutlookDettagli; not written by any command here.
		/// </summary>
		public string nomeCampoCategoria { get; set; }
		public int numCampoCategoria { get; set; }
		/// Campi della categoria con la mappatura Outlook del tipo (se presente)
		public static Outlook_Mappatura_Dettaglio_Collection GetCampiCategoriaOutlookDettagli(object par_Codicecategoria, object par_TipoEmail)
		{
			// The LEFT JOIN keeps every field of the category from StrutturaProspettive, in
			// Posizione order, and CampoOutlook is NULL where this type has no mapping. The
			// TipoEmail condition sits in the ON clause, not the WHERE clause, so fields without a
			// mapping are not filtered out.
			SqlCommand cmd = new SqlCommand("SELECT StrutturaProspettive.NumCampo AS numCampoCategoria, StrutturaProspettive.Nome AS nomeCampoCategoria, Outlook_Mappatura_Dettaglio.CampoOutlook " +
				"FROM StrutturaProspettive LEFT OUTER JOIN Outlook_Mappatura_Dettaglio ON Outlook_Mappatura_Dettaglio.Codicecategoria = StrutturaProspettive.CodScheda " +
				"AND Outlook_Mappatura_Dettaglio.NumCampo = StrutturaProspettive.NumCampo AND Outlook_Mappatura_Dettaglio.TipoEmail = @TipoEmail " +
				"WHERE StrutturaProspettive.CodScheda = @Codicecategoria ORDER BY StrutturaProspettive.Posizione");
			cmd.Parameters.Add(new SqlParameter("@Codicecategoria", SqlDbType.Int) { Value = par_Codicecategoria ?? DBNull.Value });
			cmd.Parameters.Add(new SqlParameter("@TipoEmail", SqlDbType.VarChar) { Value = par_TipoEmail ?? DBNull.Value });
			Outlook_Mappatura_Dettaglio_Collection res = new Outlook_Mappatura_Dettaglio_Collection();
			foreach (DataRow dr in TnetSql.ExecuteReader(cmd).Rows)
			{
				Outlook_Mappatura_Dettaglio obj = new Outlook_Mappatura_Dettaglio();
				// The key values come from the arguments, not from the row, so every object
				// carries the requested category and type; a null category becomes 0. NumCampo
				// copies the field number so the object can be inserted directly as a mapping.
				obj.Codicecategoria = Convert.ToInt32(par_Codicecategoria);
				obj.TipoEmail = Convert.ToString(par_TipoEmail);
				obj.numCampoCategoria = Convert.ToInt32(dr["numCampoCategoria"]);
				obj.NumCampo = obj.numCampoCategoria;
				obj.nomeCampoCategoria = Convert.ToString(dr["nomeCampoCategoria"]);
				// CampoOutlook stays null for fields that have no mapping.
				if (dr["CampoOutlook"] != DBNull.Value) obj.CampoOutlook = Convert.ToString(dr["CampoOutlook"]);
				res.Add(obj);
			}
			return res;
		}
		/// Sostituisce la mappatura dei campi della categoria per il tipo e imposta il default della testata
		public static void Salva(Outlook_Mappatura_Dettaglio_Collection coll, int codice, string Tipo, string sDefault)
		{
			// The transaction runs in this order: delete every mapping for codice and Tipo, update
			// the testata default, then insert each item of coll with the item's own key values. A
			// null coll throws in the foreach before anything is executed.
			TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();
			SqlCommand cmd = new SqlCommand("DELETE Outlook_Mappatura_Dettaglio WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail");
			cmd.Parameters.Add(new SqlParameter("@Codicecategoria", SqlDbType.Int) { Value = codice });
			cmd.Parameters.Add(new SqlParameter("@TipoEmail", SqlDbType.VarChar) { Value = (object)Tipo ?? DBNull.Value });
			cmds.AddCommand(cmd);
			// If no Outlook_Mappatura_Testata row matches the category and type, this update
			// affects no row.
			cmd = new SqlCommand("UPDATE Outlook_Mappatura_Testata SET DefaultArchiviazioneManuale = @Default WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail");
			cmd.Parameters.Add(new SqlParameter("@Default", SqlDbType.VarChar) { Value = (object)sDefault ?? DBNull.Value });
			cmd.Parameters.Add(new SqlParameter("@Codicecategoria", SqlDbType.Int) { Value = codice });
			cmd.Parameters.Add(new SqlParameter("@TipoEmail", SqlDbType.VarChar) { Value = (object)Tipo ?? DBNull.Value });
			cmds.AddCommand(cmd);
			foreach (Outlook_Mappatura_Dettaglio obj in coll)
			{
				cmds.AddCommand(obj.GetInsertCommand());
			}
			TnetSql.ExecuteTransaction(cmds);
		}
		#endregion
	}
}
