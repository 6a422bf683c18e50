using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text.RegularExpressions;

namespace DB {
	/// <summary>
	/// Summary description for MultiFile_ViewCampiTabBase
	/// </summary>
	public class MultiFile_ViewCampiTabBase: EntityGeneric
	{
		
		#region Private Properties
		
		private System.Nullable<int> _CodiceCategoria;
		private System.Nullable<int> _CodiceTabBase;
		private System.Nullable<int> _CodCampo;
		private bool _IsNew;
		
		
		#endregion

		#region Public Properties

		public System.Nullable<int> CodiceCategoria
		{
			get { return _CodiceCategoria; }
			set { _CodiceCategoria = value;}
		}
		public System.Nullable<int> CodiceTabBase
		{
			get { return _CodiceTabBase; }
			set { _CodiceTabBase = value;}
		}
		public System.Nullable<int> CodCampo
		{
			get { return _CodCampo; }
			set { _CodCampo = value;}
		}


		public int NN_CodiceCategoria
		{
			get
			{
				try{
					return Convert.ToInt32(_CodiceCategoria);
				}catch{
					return 0;
				}
			}
		}
		
		public int NN_CodiceTabBase
		{
			get
			{
				try{
					return Convert.ToInt32(_CodiceTabBase);
				}catch{
					return 0;
				}
			}
		}
		
		public int NN_CodCampo
		{
			get
			{
				try{
					return Convert.ToInt32(_CodCampo);
				}catch{
					return 0;
				}
			}
		}
	
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value;}
		}
		#endregion

		#region Constructors
		public MultiFile_ViewCampiTabBase()
		{
			_IsNew=true;
		}
		#endregion

		#region Get Records

		/// <summary>
		/// Loads all data from a filled SqlDataReader Row.
		/// </summary>
		private static MultiFile_ViewCampiTabBase GetByReaderRow(SqlDataReader rd)
		{
			MultiFile_ViewCampiTabBase row = new MultiFile_ViewCampiTabBase();

			if (rd["CodiceCategoria"] != DBNull.Value){
				row.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);}

			if (rd["CodiceTabBase"] != DBNull.Value){
				row.CodiceTabBase = Convert.ToInt32(rd["CodiceTabBase"]);}

			if (rd["CodCampo"] != DBNull.Value){
				row.CodCampo = Convert.ToInt32(rd["CodCampo"]);}

            row.IsNew = false;
			return row;
		}
		
		/// <summary>
		/// Returns a Collection with all records.
		/// </summary>
		public static MultiFile_ViewCampiTabBase_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM MultiFile_ViewCampiTabBase ");
			return GetByDataReader(cmd);
		}
        
        /// <summary>
		/// Returns a Collection with all records ORDERED BY ....
		/// </summary>
		public static MultiFile_ViewCampiTabBase_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM MultiFile_ViewCampiTabBase ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}

        /// <summary>
        /// Returns a DataTable with all records.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM MultiFile_ViewCampiTabBase");
        }
        /// <summary>
        /// Returns a DataTable with all records ordered by...
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM MultiFile_ViewCampiTabBase ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
		/// <summary>
		/// Returns a Collection of MultiFile_ViewCampiTabBase with the rows of a DataReader of the Type MultiFile_ViewCampiTabBase.
		/// </summary>
		public static MultiFile_ViewCampiTabBase_Collection GetByDataReader(SqlCommand cmd)
		{
			MultiFile_ViewCampiTabBase_Collection coll = new MultiFile_ViewCampiTabBase_Collection();
			SqlConnection conn= new SqlConnection( TnetSql.ConnectionString );			
		    SqlDataReader rd= null;
			cmd.Connection=conn;
			conn.Open();			
			bool first=true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if(first)
					{
						first=false;
						try{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException ee)
			{
				throw new Exception(ee.Message,ee);
			}
			catch(Exception a)
			{
				throw new Exception(a.Message,a);
			}
			finally
			{
				if(rd != null && !rd.IsClosed){
					rd.Close();
				}			
				conn.Close();
				conn.Dispose();
			}			
			return coll;
		}

		
		/// <summary>
		/// Returns a filled MultiFile_ViewCampiTabBase with informations of the row with primary key(s) par_CodiceCategoria, par_CodiceTabBase, par_CodCampo.
		/// </summary>
		public static MultiFile_ViewCampiTabBase GetByPk(object par_CodiceCategoria, object par_CodiceTabBase, object par_CodCampo)
		{
			
			MultiFile_ViewCampiTabBase_Query qry= new MultiFile_ViewCampiTabBase_Query();

			qry.AddWhereUguale("CodiceCategoria",par_CodiceCategoria);
			qry.AddWhereUguale("CodiceTabBase",par_CodiceTabBase);
			qry.AddWhereUguale("CodCampo",par_CodCampo);
			
			MultiFile_ViewCampiTabBase_Collection coll= qry.GetCollection();
			if(coll.Count>0){
				return coll[0];
			} else {
				return null;
			}
		}
		#endregion

		#region data save methods
		/// <summary>
		/// Adds the parameters to an sql command .
		/// </summary>
		private void AddParameters(SqlCommand cmd){

			SqlParameter prmCodiceCategoria;
			if (!_CodiceCategoria.HasValue){
				prmCodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
			}else{
				prmCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			prmCodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodiceCategoria);

			SqlParameter prmCodiceTabBase;
			if (!_CodiceTabBase.HasValue){
				prmCodiceTabBase = new SqlParameter("@CodiceTabBase", DBNull.Value);
			}else{
				prmCodiceTabBase = new SqlParameter("@CodiceTabBase", _CodiceTabBase);
			}
			prmCodiceTabBase.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodiceTabBase);

			SqlParameter prmCodCampo;
			if (!_CodCampo.HasValue){
				prmCodCampo = new SqlParameter("@CodCampo", DBNull.Value);
			}else{
				prmCodCampo = new SqlParameter("@CodCampo", _CodCampo);
			}
			prmCodCampo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodCampo);
		}

		/// <summary>
		/// Gets the insert command.
		/// </summary>
		public SqlCommand GetInsertCommand(){
		
			Verifica();
		
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			
			cmd.CommandText =  "INSERT INTO MultiFile_ViewCampiTabBase(" + 
			"CodiceCategoria, " +
			"CodiceTabBase, " +
			"CodCampo) VALUES (" +
			"@CodiceCategoria, " +
			"@CodiceTabBase, " +
			"@CodCampo)";
			return cmd;		
		}
		/// <summary>
		/// Inserts a record.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Gets the update command.
		/// </summary>
		public SqlCommand GetUpdateCommand(){
		
			Verifica();
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			
			cmd.CommandText="UPDATE MultiFile_ViewCampiTabBase SET " +
			  "CodCampo = @CodCampo " +
			 "WHERE CodiceCategoria = @CodiceCategoria " +
			"AND CodiceTabBase = @CodiceTabBase " +
			"AND CodCampo = @CodCampo"
;
			return cmd;
		}
		/// <summary>
		/// Updates a record.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());			
		}
		
		/// <summary>
		/// Gets the Delete command.
		/// </summary>
		public SqlCommand GetDeleteCommand(){

			SqlCommand cmd = new SqlCommand();
			
			SqlParameter prmCodiceCategoria;
			if (!_CodiceCategoria.HasValue){
				prmCodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
			}else{
				prmCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			prmCodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodiceCategoria);

			SqlParameter prmCodiceTabBase;
			if (!_CodiceTabBase.HasValue){
				prmCodiceTabBase = new SqlParameter("@CodiceTabBase", DBNull.Value);
			}else{
				prmCodiceTabBase = new SqlParameter("@CodiceTabBase", _CodiceTabBase);
			}
			prmCodiceTabBase.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodiceTabBase);

			SqlParameter prmCodCampo;
			if (!_CodCampo.HasValue){
				prmCodCampo = new SqlParameter("@CodCampo", DBNull.Value);
			}else{
				prmCodCampo = new SqlParameter("@CodCampo", _CodCampo);
			}
			prmCodCampo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodCampo);


			cmd.CommandText="DELETE MultiFile_ViewCampiTabBase"  +
			" WHERE CodiceCategoria = @CodiceCategoria" +
			" AND CodiceTabBase = @CodiceTabBase" +
			" AND CodCampo = @CodCampo";
			
			return cmd;
		} 
		/// <summary>
		/// Deletes a record.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
        /// <summary>
        /// Saves a record. Performs an Update if the record is present in the database , an Insert if the record isn't present.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
            }
            else
            {
                Update();
            }
        }
		/// <summary>
		/// Gets the save command.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}

		#endregion

		#region misc
		/// <summary>
		/// Private method , verifies not null constraints , and throws an exception if something is wrong.
		/// </summary>
		private void Verifica(){
			
		}

		/// <summary>
		/// Verifies that an ORDER BY list holds only column names, and throws an exception if something is wrong.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder){
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase)){
				throw new ArgumentException("Invalid order columns.", "ColsOrder");
			}
			return ColsOrder;
		}
		
		/// <summary>
		/// Returns the max length for a field , returns -1 if not defined .
		/// </summary>
		public static int GetLength(string campo){
            return -1;
		}
        /// <summary>
        /// Restituisce l'elenco dei campi visibili per categoria/tabella
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_CodiceTabBase"></param>
        public static List<string> GetElencoCampiVisibili(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            string SQL = @" SELECT     RTRIM ( LTRIM (LOWER(CampiTabella.Nome))) FROM         CampiTabella INNER JOIN  MultiFile_ViewCampiTabBase ON CampiTabella.CodTabella = MultiFile_ViewCampiTabBase.CodiceTabBase  AND CampiTabella.CodCampo = MultiFile_ViewCampiTabBase.CodCampo  WHERE     (MultiFile_ViewCampiTabBase.CodiceCategoria = @CodiceCategoria)  AND (MultiFile_ViewCampiTabBase.CodiceTabBase = @CodiceTabBase)";

            SqlCommand cmd = new SqlCommand();
            SqlParameter prm = new SqlParameter("@CodiceCategoria", par_CodiceCategoria);
            prm.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm);
            prm = new SqlParameter("@CodiceTabBase", par_CodiceTabBase);
            prm.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm);
            cmd.CommandText = SQL;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                return (from x in dt.AsEnumerable() select x[0].ToString()).ToList();
            }

            return null;
        }
        /// <summary>
        /// Restituisce i campi di una tabella con info di selezionato o meno per una tab
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_CodiceTabBase"></param>
        /// <returns></returns>
        public static DataTable GetDatatableCampiTabBase(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = @"
SELECT C.CodTabella, C.CodCampo, C.Nome, 
    CASE WHEN M.CodiceTabBase IS NULL THEN 0 ELSE 1 END AS Selezionato
FROM CampiTabella C LEFT JOIN MultiFile_ViewCampiTabBase M 
    ON C.CodTabella=M.CodiceTabBase AND C.CodCampo=M.CodCampo AND M.CodiceCategoria=@CodiceCategoria
WHERE C.CodTabella=@CodTabella";

            SqlParameter prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
            prm.Value = par_CodiceCategoria;
            cmd.Parameters.Add(prm);
            prm = new SqlParameter("CodTabella", SqlDbType.Int);
            prm.Value = par_CodiceTabBase;
            cmd.Parameters.Add(prm);

            return TnetSql.ExecuteReader(cmd);
        }
        /// <summary>
        /// Cancella i campi visibili per tab
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_CodiceTabBase"></param>
        public static bool CancellaCampiTabBase(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = @"
DELETE MultiFile_ViewCampiTabBase 
WHERE CodiceCategoria=@CodiceCategoria
    AND CodiceTabBase=@CodiceTabBase";

            SqlParameter prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
            prm.Value = par_CodiceCategoria;
            cmd.Parameters.Add(prm);
            prm = new SqlParameter("CodiceTabBase", SqlDbType.Int);
            prm.Value = par_CodiceTabBase;
            cmd.Parameters.Add(prm);
            TnetSql.ExecuteNonQuery(cmd);

            return true;
        }

        #endregion

        #region MyRegion
        /// <summary>	
		/// Summary description for MultiFile_ViewCampiTabBase Columns
		/// </summary>
		public struct Columns
		{
					
			/// <summary>
			/// Sql table column: CodiceCategoria
			/// </summary>
			public const string CodiceCategoria = "CodiceCategoria";
			
			/// <summary>
			/// Sql table column: CodiceTabBase
			/// </summary>
			public const string CodiceTabBase = "CodiceTabBase";
			
			/// <summary>
			/// Sql table column: CodCampo
			/// </summary>
			public const string CodCampo = "CodCampo";
			}
		#endregion
	}
}
