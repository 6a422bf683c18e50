using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Represents the table 'WF_Mod_Corpo_Categorie'.
	/// </summary>
	public class WF_Mod_Corpo_Categorie : EntityGeneric
	{
		#region Member Variables

        private string _wmg_flgObblig;
        private int? _wmg_codiceTp;
        private int? _wmg_codiceWmc;
		private bool _IsNew;
		#endregion
		
		#region Public Properties

		public string wmg_flgObblig
        {
			get { return _wmg_flgObblig; }
			set
			{
				_wmg_flgObblig = value;
			}
		}

		public int? wmg_codiceTp
        {
			get { return _wmg_codiceTp; }
			set
			{
				_wmg_codiceTp = value;
			}
		}
		
		public int? wmg_codiceWmc
        {
			get { return _wmg_codiceWmc; }
			set
			{
				_wmg_codiceWmc = value;
			}
		}
		
		/// <summary>
		/// Restituisce il valore della colonna wmg_codiceTp com intero no null anzi che null (serve quando la colonna non è una chiave).
		/// </summary>
		public int NN_wmg_codiceTp
		{
			get
			{
				try{ return Convert.ToInt32(_wmg_codiceTp); }
				catch { return 0; }
			}
		}

		/// <summary>
		/// Restituisce il valore della colonna wmg_codiceWmc com intero no null anzi che null (serve quando la colonna non è una chiave).
		/// </summary>
		public int NN_wmg_codiceWmc
		{
			get
			{
				try{ return Convert.ToInt32(_wmg_codiceWmc); }
				catch { return 0; }
			}
		}

		/// <summary>
        /// Determines whether this instance is new.
		/// When a new row is added, IsNew correctly gets set.
		/// But whenever a row is loaded from data, we just set
		/// the IsNew property here.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion // End of Public Properties
		
		#region Constructors
		/// <summary>
        /// Initializes a new instance of the <see cref="WF_Mod_Corpo_Categorie"/> class.
		/// </summary>
		public WF_Mod_Corpo_Categorie()
		{
			this._IsNew = true;
			this._wmg_flgObblig = "0";
		}
		#endregion
		
		#region GetByReaderRow 
		 /// <summary>
        /// Gets the by reader row.
        /// </summary>
        /// <param name="rd">The rd.</param>
		private static WF_Mod_Corpo_Categorie GetByReaderRow(SqlDataReader rd)
		{
			WF_Mod_Corpo_Categorie ret = new WF_Mod_Corpo_Categorie();
            if (rd["wmg_flgObblig"] != System.DBNull.Value) ret.wmg_flgObblig = Convert.ToString(rd["wmg_flgObblig"]);
			if (rd["wmg_codiceTp"] != System.DBNull.Value) ret.wmg_codiceTp = Convert.ToInt32(rd["wmg_codiceTp"]);
			if (rd["wmg_codiceWmc"] != System.DBNull.Value) ret.wmg_codiceWmc = Convert.ToInt32(rd["wmg_codiceWmc"]);
			ret.IsNew = false;
			return ret;
		}
		#endregion
		
		#region GetAll
		/// <summary>
        /// Gets all records from the 'WF_Mod_Corpo_Categorie' table.
		/// </summary>
		/// <returns>List of 
        /// <see cref="WF_Mod_Corpo_Categorie_Collection"/></returns> 
		public static WF_Mod_Corpo_Categorie_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Corpo_Categorie "));
		}
		

		/// <summary>
        /// Gets all collection_ ord.
		/// </summary>
        /// <param name="ColsOrder">The cols order.</param>
		public static WF_Mod_Corpo_Categorie_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Corpo_Categorie " + "ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}
		
		/// <summary>
		/// Gets all datatable.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Corpo_Categorie");
		}

		/// <summary>
        /// Gets all datatable_ ord.
		/// </summary>
        /// <param name="ColsOrder">The cols order.</param>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Corpo_Categorie " + "ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Gets all elements from the WF_Mod_Corpo_Categorie table.  A SqlCommand must be passed in.
		/// </summary>
		/// <param name="cmd">cmd</param>
		/// <returns> A "WF_Mod_Corpo_Categorie_Collection" object filled with the data</returns>
		public static WF_Mod_Corpo_Categorie_Collection GetByDataReader(SqlCommand cmd)
		{
			WF_Mod_Corpo_Categorie_Collection ret = new WF_Mod_Corpo_Categorie_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
			conn.Open();
			bool prima = true;
            try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (prima)
					{
						prima = false;
						try { ret.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
						catch { }
					}
					ret.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && rd.IsClosed == false) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return ret;
		}

		/// <summary>
		/// Ammette nell'ordinamento solo nomi di colonna, separatori e parole chiave ASC/DESC.
		/// </summary>
		/// <param name="ColsOrder">The cols order.</param>
		private static string CheckColsOrder(string ColsOrder)
		{
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}
		#endregion
		
		#region GetByPK 

        /// <summary>
        /// Gets the by pk.
        /// </summary>
        /// <param name="par_wmg_codiceTp">The par_wmg_codice tp.</param>
        /// <param name="par_wmg_codiceWmc">The par_wmg_codice WMC.</param>
        public static WF_Mod_Corpo_Categorie GetByPk(object par_wmg_codiceTp, object par_wmg_codiceWmc)
		{
			WF_Mod_Corpo_Categorie_Query q = new WF_Mod_Corpo_Categorie_Query();
			q.AddWhereUguale("wmg_codiceTp", par_wmg_codiceTp);
			q.AddWhereUguale("wmg_codiceWmc", par_wmg_codiceWmc);
			WF_Mod_Corpo_Categorie_Collection coll = q.GetCollection();
			if (coll.Count > 0) return coll[0]; else return null;
		}
		#endregion
		
		#region Insert
		/// <summary>
		/// Adds the parameters of this instance to the command.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
            SqlParameter paramWmgFlgObblig;
	        if (wmg_flgObblig == null)
	        {
	            paramWmgFlgObblig = new SqlParameter("@wmg_flgObblig", System.DBNull.Value);
	        }
	        else
	        {
	            paramWmgFlgObblig = new SqlParameter("@wmg_flgObblig", wmg_flgObblig);
	        }
	        paramWmgFlgObblig.SqlDbType = System.Data.SqlDbType.VarChar;
	        cmd.Parameters.Add(paramWmgFlgObblig);
            SqlParameter paramWmgCodiceTp;
            if (wmg_codiceTp == null)
            {
                paramWmgCodiceTp = new SqlParameter("@wmg_codiceTp", System.DBNull.Value);
            }
            else
            {
                paramWmgCodiceTp = new SqlParameter("@wmg_codiceTp", wmg_codiceTp);
            }
            paramWmgCodiceTp.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmgCodiceTp);
            SqlParameter paramWmgCodiceWmc;
            if (wmg_codiceWmc == null)
            {
                paramWmgCodiceWmc = new SqlParameter("@wmg_codiceWmc", System.DBNull.Value);
            }
            else
            {
                paramWmgCodiceWmc = new SqlParameter("@wmg_codiceWmc", wmg_codiceWmc);
            }
            paramWmgCodiceWmc.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmgCodiceWmc);
        }

        /// <summary>
        /// Gets the insert command.
        /// </summary>
        public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = @"INSERT INTO WF_Mod_Corpo_Categorie(
	wmg_flgObblig, 
    wmg_codiceTp, 
    wmg_codiceWmc
) 
VALUES (
	@wmg_flgObblig, 
    @wmg_codiceTp,
    @wmg_codiceWmc
)";
			return cmd;
		}
		
		/// <summary>
		/// Inserts this instance.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}
		#endregion
		
		#region Update
		/// <summary>
        /// Gets the update command.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE WF_Mod_Corpo_Categorie SET wmg_flgObblig = @wmg_flgObblig WHERE wmg_codiceTp = @wmg_codiceTp AND wmg_codiceWmc = @wmg_codiceWmc";
			return cmd;
		}
		
		/// <summary>
		/// Updates this instance.
		/// </summary>
		/// <returns>the count of affected records</returns> 
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}
		#endregion
		
		#region Delete
		
		/// <summary>
        /// Gets the delete command.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramWmgCodiceTp;
            if (wmg_codiceTp == null)
            {
                paramWmgCodiceTp = new SqlParameter("@wmg_codiceTp", System.DBNull.Value);
            }
            else
            {
                paramWmgCodiceTp = new SqlParameter("@wmg_codiceTp", wmg_codiceTp);
            }
            paramWmgCodiceTp.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmgCodiceTp);
            SqlParameter paramWmgCodiceWmc;
            if (wmg_codiceWmc == null)
            {
                paramWmgCodiceWmc = new SqlParameter("@wmg_codiceWmc", System.DBNull.Value);
            }
            else
            {
                paramWmgCodiceWmc = new SqlParameter("@wmg_codiceWmc", wmg_codiceWmc);
            }
            paramWmgCodiceWmc.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmgCodiceWmc);
            cmd.CommandText = "DELETE WF_Mod_Corpo_Categorie WHERE wmg_codiceTp = @wmg_codiceTp AND wmg_codiceWmc = @wmg_codiceWmc";
            return cmd;
		}

		/// <summary>
		/// Deletes this instance.
		/// </summary>
		/// <returns>the count of affected records</returns> 
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}
		#endregion

		#region Save
		
		/// <summary>
        /// Saves this instance.
		/// </summary>
		public void Save()
		{
			if (this.IsNew)
			{
				this.Insert();
				return;
			}
			this.Update();
		}
		
		/// <summary>
        /// Gets the save command.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew)
			{
				return this.GetInsertCommand();
			}
			return this.GetUpdateCommand();
		}
		#endregion
		
		#region Verifica 

		/// <summary>
        /// Verifica.
		/// </summary>
		private void Verifica()
		{
            if (!string.IsNullOrEmpty(_wmg_flgObblig) && _wmg_flgObblig.Length > 1)
            {
                throw new Exception("Campo wmg_flgObblig: la lunghezza eccede i 1 caratteri consentiti");
            }
        }
		#endregion
		
		#region GetLength 
		
		/// <summary>
		/// Restituisce il valore della proprietà Length per il campo specificato.
		/// </summary>
		/// <param name="campo">campo</param>
		public static int GetLength(string campo)
		{
            if (campo == "wmg_flgObblig")
            {
                return 1;
            }
            return -1;
        }
		#endregion
		#region Struct

		/// <summary>
		/// Columns for the table
		/// </summary>
		public struct Columns
		{
			
			public const string wmg_flgObblig = "wmg_flgObblig";
			public const string wmg_codiceTp = "wmg_codiceTp";
			public const string wmg_codiceWmc = "wmg_codiceWmc";
		}
		#endregion
		#region GetByPk

        /// <summary>
        /// Gets the by pk.
        /// </summary>
        /// <param name="par_Codicewmc">The par_codicewmc.</param>
        public static WF_Mod_Corpo_Categorie_Collection GetByPk(object par_Codicewmc)
        {
            WF_Mod_Corpo_Categorie_Query q = new WF_Mod_Corpo_Categorie_Query();
            q.AddWhereUguale("wmg_codiceWmc", par_Codicewmc);
            WF_Mod_Corpo_Categorie_Collection coll = q.GetCollection();
            if (coll.Count > 0) return coll; else return null;
        }
		#endregion
		
		
        #region GetDeleteCommandByTesta

        /// <summary>
        /// Gets the delete command by testa.
        /// </summary>
        /// <param name="parCodiceTask">The par codice task.</param>
        public static SqlCommand GetDeleteCommandByTesta(object parCodiceTask)
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter paramWmgCodiceWmc;
            if (parCodiceTask == null)
            {
                paramWmgCodiceWmc = new SqlParameter("@wmg_codiceWmc", System.DBNull.Value);
            }
            else
            {
                paramWmgCodiceWmc = new SqlParameter("@wmg_codiceWmc", parCodiceTask);
            }
            paramWmgCodiceWmc.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmgCodiceWmc);

            cmd.CommandText = "DELETE WF_Mod_Corpo_Categorie WHERE wmg_codiceWmc = @wmg_codiceWmc";
            return cmd;
        }
        #endregion



	} // End of class
}
