/*
 * Loads rows of the FE_FileFirmati table for a given category and document id.
 * GetListaByIdCatIdDoc passes both ids to AddWhereUguale on an FE_FileFirmati_Query. That query's
 * GetCollection hands the built command back to GetByDataReader, which runs it on a fresh
 * connection. Each row then becomes an object through GetByReaderRow, which marks it as not new.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace DB
{
	public class FE_FileFirmati:EntityGeneric
	{
		#region Campi
		private System.Nullable<int> _IdCategoria;
		private System.Nullable<int> _IdDocumento;
		private string _NomeFile;
		#endregion
		#region Accessors
		public System.Nullable<int> IdCategoria { set { _IdCategoria=value; } get { return _IdCategoria; } }
		public System.Nullable<int> IdDocumento { set { _IdDocumento=value; } get { return _IdDocumento; } }
		public string NomeFile { set { _NomeFile=value; } get { return _NomeFile; } }
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		public FE_FileFirmati()
		{
			_IsNew=true;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// A NULL column leaves its property null. A listed column missing from the result set
		/// makes the reader indexer throw.
		/// </summary>
		private static FE_FileFirmati GetByReaderRow(SqlDataReader rd)
		{
			FE_FileFirmati resultObj= new FE_FileFirmati();
			if(rd["IdCategoria"]!= DBNull.Value) resultObj.IdCategoria= Convert.ToInt32(rd["IdCategoria"]);
			if(rd["IdDocumento"]!= DBNull.Value) resultObj.IdDocumento= Convert.ToInt32(rd["IdDocumento"]);
			if(rd["NomeFile"]!= DBNull.Value) resultObj.NomeFile= Convert.ToString(rd["NomeFile"]);
			resultObj.IsNew=false;
			return resultObj;
		}
		public static FE_FileFirmati_Collection GetByDataReader(SqlCommand cmd)
		{
			FE_FileFirmati_Collection res=new FE_FileFirmati_Collection();
			// The command's own Connection is replaced by this new one, which finally closes and
			// disposes. Only SqlException is rewrapped, with the original kept as InnerException.
			SqlConnection cn= new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			cmd.Connection=cn;
			cn.Open();
			try
			{
				rd=cmd.ExecuteReader();
				while(rd.Read())
				{
					res.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException Exn)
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
		#region Metodi
		public static FE_FileFirmati_Collection GetListaByIdCatIdDoc(System.Nullable<int> par_IdCategoria, System.Nullable<int> par_IdDocumento)
		{
			FE_FileFirmati_Query q = new FE_FileFirmati_Query();
			q.AddWhereUguale("IdCategoria", par_IdCategoria);
			q.AddWhereUguale("IdDocumento", par_IdDocumento);
			return q.GetCollection();
		}
		#endregion
	}
}
