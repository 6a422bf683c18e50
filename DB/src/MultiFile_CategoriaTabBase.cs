using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text.RegularExpressions;

namespace DB {
	/// <summary>
	/// Summary description for MultiFile_CategoriaTabBase
	/// </summary>
	public class MultiFile_CategoriaTabBase: EntityGeneric
	{
		
		#region Private Properties
		
		private System.Nullable<int> _CodiceCategoria;
		private System.Nullable<int> _CodiceTabBase;
		private System.Nullable<int> _ordine;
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
		public System.Nullable<int> ordine
		{
			get { return _ordine; }
			set { _ordine = value;}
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
		
		public int NN_ordine
		{
			get
			{
				try{
					return Convert.ToInt32(_ordine);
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
		public MultiFile_CategoriaTabBase()
		{
			_IsNew=true;
			_ordine=0;
			
		}
		#endregion

		#region Get Records

		/// <summary>
		/// Loads all data from a filled SqlDataReader Row.
		/// </summary>
		private static MultiFile_CategoriaTabBase GetByReaderRow(SqlDataReader rd)
		{
			MultiFile_CategoriaTabBase row = new MultiFile_CategoriaTabBase();

			if (rd["CodiceCategoria"] != DBNull.Value){
				row.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);}

			if (rd["CodiceTabBase"] != DBNull.Value){
				row.CodiceTabBase = Convert.ToInt32(rd["CodiceTabBase"]);}

			if (rd["ordine"] != DBNull.Value){
				row.ordine = Convert.ToInt32(rd["ordine"]);}

            row.IsNew = false;
			return row;
		}
		
		/// <summary>
		/// Returns a Collection with all records.
		/// </summary>
		public static MultiFile_CategoriaTabBase_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM MultiFile_CategoriaTabBase ");
			return GetByDataReader(cmd);
		}
        
        /// <summary>
		/// Returns a Collection with all records ORDERED BY ....
		/// </summary>
		public static MultiFile_CategoriaTabBase_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM MultiFile_CategoriaTabBase ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}

        /// <summary>
        /// Returns a DataTable with all records.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM MultiFile_CategoriaTabBase");
        }
        /// <summary>
        /// Returns a DataTable with all records ordered by...
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM MultiFile_CategoriaTabBase ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
		/// <summary>
		/// Returns a Collection of MultiFile_CategoriaTabBase with the rows of a DataReader of the Type MultiFile_CategoriaTabBase.
		/// </summary>
		public static MultiFile_CategoriaTabBase_Collection GetByDataReader(SqlCommand cmd)
		{
			MultiFile_CategoriaTabBase_Collection coll = new MultiFile_CategoriaTabBase_Collection();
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
		/// Returns a filled MultiFile_CategoriaTabBase with informations of the row with primary key(s) par_CodiceCategoria, par_CodiceTabBase.
		/// </summary>
		public static MultiFile_CategoriaTabBase GetByPk(object par_CodiceCategoria, object par_CodiceTabBase)
		{
			
			MultiFile_CategoriaTabBase_Query qry= new MultiFile_CategoriaTabBase_Query();

			qry.AddWhereUguale("CodiceCategoria",par_CodiceCategoria);
			qry.AddWhereUguale("CodiceTabBase",par_CodiceTabBase);
			
			MultiFile_CategoriaTabBase_Collection coll= qry.GetCollection();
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

			SqlParameter prmordine;
			if (!_ordine.HasValue){
				prmordine = new SqlParameter("@ordine", DBNull.Value);
			}else{
				prmordine = new SqlParameter("@ordine", _ordine);
			}
			prmordine.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmordine);
		}

		/// <summary>
		/// Gets the insert command.
		/// </summary>
		public SqlCommand GetInsertCommand(){
		
			Verifica();
		
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			
			cmd.CommandText =  "INSERT INTO MultiFile_CategoriaTabBase(" + 
			"CodiceCategoria, " +
			"CodiceTabBase, " +
			"ordine) VALUES (" +
			"@CodiceCategoria, " +
			"@CodiceTabBase, " +
			"@ordine)";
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
			
			cmd.CommandText="UPDATE MultiFile_CategoriaTabBase SET " +
			"ordine = @ordine " +
			 "WHERE CodiceCategoria = @CodiceCategoria " +
			"AND CodiceTabBase = @CodiceTabBase"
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


			cmd.CommandText="DELETE MultiFile_CategoriaTabBase"  +
			" WHERE CodiceCategoria = @CodiceCategoria" +
			" AND CodiceTabBase = @CodiceTabBase";
			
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
        /// Ritorna l'elenco delle tabelle associate a una categoria
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <returns></returns>
        public static System.Collections.Generic.List<object> GetTabelleAssociateByCodCategoria(int par_CodiceCategoria)
        {
            MultiFile_CategoriaTabBase_Query qry = new MultiFile_CategoriaTabBase_Query();
            qry.AddWhereUguale(Columns.CodiceCategoria, par_CodiceCategoria);
            qry.AddOrderBy(Columns.ordine);

            List<object> rt = new List<object>();

            MultiFile_CategoriaTabBase_Collection cc = qry.GetCollection();
            if (cc.Count > 0)
            {
                rt = (from row in cc.AsEnumerable()
                      select (object)row.CodiceTabBase).ToList();
            }

            return rt;
        }
                
        /// <summary>
        /// restituisce l'elenco delle tabelle associate, joinate alla tabella Tabelle, per ottenere la descrizione
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        public static DataTable GetDatatableJoinTabBase(int par_CodiceCategoria)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = @"
SELECT M.*, T.Descrizione AS xx_descrizione 
FROM MultiFile_CategoriaTabBase M JOIN Tabelle T 
    ON M.CodiceTabBase=T.Codice
WHERE M.CodiceCategoria=@CodiceCategoria
ORDER BY M.ordine";

            SqlParameter prm = new SqlParameter("CodiceCategoria",SqlDbType.Int);
            prm.Value=par_CodiceCategoria;
            cmd.Parameters.Add(prm);            
            return TnetSql.ExecuteReader(cmd);
        }
        /// <summary>
        /// Ritorna il successivo ordine per una categoria
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <returns></returns>
        public static int OrdineMax(int par_CodiceCategoria)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = @"
SELECT IsNull(MAX(ordine),0) + 1 AS nextOrdine 
FROM MultiFile_CategoriaTabBase
WHERE CodiceCategoria=@CodiceCategoria";

            SqlParameter prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
            prm.Value=par_CodiceCategoria;
            cmd.Parameters.Add(prm);

            return Convert.ToInt32(TnetSql.ExecuteReader(cmd).Rows[0][0]);
        }

        /// <summary>
        /// Sposta in su/giù nelle scelte una tabella
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <param name="par_TabBase"></param>
        /// <param name="bMoveUp"></param>
        public static bool SwapPosition(int par_CodiceCategoria, int par_TabBase, bool bMoveUp)
        {
            // recupero posizione attuale
            SqlCommand cmd = new SqlCommand();            
            cmd.CommandText = @"
SELECT ordine
FROM MultiFile_CategoriaTabBase
WHERE CodiceCategoria=@CodiceCategoria
    AND CodiceTabBase=@CodiceTabBase";

            SqlParameter prm = null;
            prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
            prm.Value=par_CodiceCategoria;
            cmd.Parameters.Add(prm);
            prm = new SqlParameter("CodiceTabBase",SqlDbType.Int);
            prm.Value= par_TabBase;
            cmd.Parameters.Add(prm);

            int MyPos = 0;
            MyPos = Convert.ToInt32(TnetSql.ExecuteReader(cmd).Rows[0][0]);

            // cerco la posizione dell'elemento precedente/successivo
            cmd = new SqlCommand();
            if (bMoveUp){
                cmd.CommandText = @"
SELECT CodiceTabBase, ordine
FROM MultiFile_CategoriaTabBase
WHERE CodiceCategoria=@CodiceCategoria
    AND CodiceTabBase<>@CodiceTabBase
    AND ordine<@ordine
ORDER BY ordine DESC";
            }
            else
            {
                cmd.CommandText = @"
SELECT CodiceTabBase, ordine
FROM MultiFile_CategoriaTabBase
WHERE CodiceCategoria=@CodiceCategoria
    AND CodiceTabBase<>@CodiceTabBase
    AND ordine>@ordine
ORDER BY ordine ASC";
            }

            prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
            prm.Value = par_CodiceCategoria;
            cmd.Parameters.Add(prm);
            prm = new SqlParameter("CodiceTabBase", SqlDbType.Int);
            prm.Value = par_TabBase;
            cmd.Parameters.Add(prm);
            prm = new SqlParameter("ordine", SqlDbType.Int);
            prm.Value = MyPos;
            cmd.Parameters.Add(prm);

            // se ho trovato un elemento aggiorno la sua posizione
            DataTable dtSwap = TnetSql.ExecuteReader(cmd);
            if (dtSwap != null && dtSwap.Rows.Count > 0)
            {
                // aggiorno la posizione della tabella corrente
                cmd = new SqlCommand();
                cmd.CommandText = @"
UPDATE MultiFile_CategoriaTabBase
SET ordine = @ordine
WHERE CodiceCategoria=@CodiceCategoria
    AND CodiceTabBase=@CodiceTabBase";

                prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
                prm.Value = par_CodiceCategoria;
                cmd.Parameters.Add(prm);
                prm = new SqlParameter("CodiceTabBase", SqlDbType.Int);
                prm.Value = par_TabBase;
                cmd.Parameters.Add(prm);
                prm = new SqlParameter("ordine", SqlDbType.Int);
                prm.Value = Convert.ToInt32(dtSwap.Rows[0]["ordine"]);
                cmd.Parameters.Add(prm);
                TnetSql.ExecuteNonQuery(cmd);

                // aggiorno la posizione della tabella scambiata
                cmd = new SqlCommand();
                cmd.CommandText = @"
UPDATE MultiFile_CategoriaTabBase
SET ordine = @ordine
WHERE CodiceCategoria=@CodiceCategoria
    AND CodiceTabBase=@CodiceTabBase";

                prm = new SqlParameter("CodiceCategoria", SqlDbType.Int);
                prm.Value = par_CodiceCategoria;
                cmd.Parameters.Add(prm);
                prm = new SqlParameter("CodiceTabBase", SqlDbType.Int);
                prm.Value = Convert.ToInt32(dtSwap.Rows[0]["CodiceTabBase"]);
                cmd.Parameters.Add(prm);
                prm = new SqlParameter("ordine", SqlDbType.Int);
                prm.Value = MyPos;
                cmd.Parameters.Add(prm);
                TnetSql.ExecuteNonQuery(cmd);

            }

            return true;
        }
        
        #endregion

        #region MyRegion
        /// <summary>	
		/// Summary description for MultiFile_CategoriaTabBase Columns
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
			/// Sql table column: ordine
			/// </summary>
			public const string ordine = "ordine";
			}
		#endregion

	}
}
