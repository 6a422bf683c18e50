using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Represents the table 'WF_Mod_Testa'.
	/// </summary>
	public class WF_Mod_Testa : EntityGeneric
	{
		#region Member Variables

        private int? _wmt_Codice;
        private string _wmt_Descrizione;
        private string _wmt_flgBloccoFascCat;
        private string _wmt_flgBloccoDoc;
        private string _wmt_flgAbiliAttPers;
        private bool _IsNew;
		#endregion
		
		#region Public Properties

        public int? wmt_Codice
        {
			get { return _wmt_Codice; }
			set
			{
				_wmt_Codice = value;
			}
		}

        public string wmt_Descrizione
        {
			get { return _wmt_Descrizione; }
			set
			{
				_wmt_Descrizione = value;
			}
		}

        public string wmt_flgBloccoFascCat
        {
			get { return _wmt_flgBloccoFascCat; }
			set
			{
				_wmt_flgBloccoFascCat = value;
			}
		}

        public string wmt_flgBloccoDoc
        {
            get { return _wmt_flgBloccoDoc; }
			set
			{
                _wmt_flgBloccoDoc = value;
            }
        }

        public string wmt_flgAbiliAttPers
        {
            get { return _wmt_flgAbiliAttPers; }
			set
			{
                _wmt_flgAbiliAttPers = value;
			}
		}

        /// <summary>
        /// Restituisce il valore della colonna wmt_Codice com intero no null anzi che null (serve quando la colonna non è una chiave).
        /// </summary>
        public int NN_wmt_Codice
        {
            get
            {
                try { return Convert.ToInt32(_wmt_Codice); }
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
        /// Initializes a new instance of the <see cref="WF_Mod_Testa"/> class.
		/// </summary>
		public WF_Mod_Testa()
		{
			this._IsNew = true;
            this._wmt_Descrizione = " ";
            this._wmt_flgBloccoFascCat = "N";
            this._wmt_flgBloccoDoc = "N";
            this._wmt_flgAbiliAttPers = "N";
		}
		#endregion
		
		#region GetByReaderRow 
		 /// <summary>
        /// Gets the by reader row.
        /// </summary>
        /// <param name="rd">The rd.</param>
		private static WF_Mod_Testa GetByReaderRow(SqlDataReader rd)
		{
			WF_Mod_Testa ret = new WF_Mod_Testa();
            if (rd["wmt_Codice"] != System.DBNull.Value) ret.wmt_Codice = Convert.ToInt32(rd["wmt_Codice"]);
            if (rd["wmt_Descrizione"] != System.DBNull.Value) ret.wmt_Descrizione = Convert.ToString(rd["wmt_Descrizione"]);
            if (rd["wmt_flgBloccoFascCat"] != System.DBNull.Value) ret.wmt_flgBloccoFascCat = Convert.ToString(rd["wmt_flgBloccoFascCat"]);
            if (rd["wmt_flgBloccoDoc"] != System.DBNull.Value) ret.wmt_flgBloccoDoc = Convert.ToString(rd["wmt_flgBloccoDoc"]);
            if (rd["wmt_flgAbiliAttPers"] != System.DBNull.Value) ret.wmt_flgAbiliAttPers = Convert.ToString(rd["wmt_flgAbiliAttPers"]);
			ret.IsNew = false;
			return ret;
		}
		#endregion
		
		#region GetAll
		/// <summary>
        /// Gets all records from the 'WF_Mod_Testa' table.
		/// </summary>
		/// <returns>List of 
        /// <see cref="WF_Mod_Testa_Collection"/></returns> 
		public static WF_Mod_Testa_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Testa "));
		}
		

		/// <summary>
        /// Gets all collection_ ord.
		/// </summary>
        /// <param name="ColsOrder">The cols order.</param>
		public static WF_Mod_Testa_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Testa " + "    ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}
		
		/// <summary>
		/// Gets all datatable.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Testa");
		}

		/// <summary>
        /// Gets all datatable_ ord.
		/// </summary>
        /// <param name="ColsOrder">The cols order.</param>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Testa " + "ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Gets all elements from the WF_Mod_Testa table.  A SqlCommand must be passed in.
		/// </summary>
		/// <param name="cmd">cmd</param>
		/// <returns> A "WF_Mod_Testa_Collection" object filled with the data</returns>
		public static WF_Mod_Testa_Collection GetByDataReader(SqlCommand cmd)
		{
			WF_Mod_Testa_Collection ret = new WF_Mod_Testa_Collection();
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
        /// <param name="par_wmt_Codice">The par_wmt_Codice.</param>
        public static WF_Mod_Testa GetByPk(object par_wmt_Codice)
		{
			WF_Mod_Testa_Query q = new WF_Mod_Testa_Query();
            q.AddWhereUguale("wmt_Codice", par_wmt_Codice);
			WF_Mod_Testa_Collection coll = q.GetCollection();
			if (coll.Count > 0) return coll[0]; else return null;
		}
		#endregion
		
		#region Insert
		/// <summary>
		/// Adds the parameters of this instance to the command.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
            SqlParameter paramWmtCodice;
            if (wmt_Codice == null)
            {
                paramWmtCodice = new SqlParameter("@wmt_Codice", System.DBNull.Value);
            }
            else
            {
                paramWmtCodice = new SqlParameter("@wmt_Codice", wmt_Codice);
            }
            paramWmtCodice.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmtCodice);
            SqlParameter paramWmtDescrizione;
            if (wmt_Descrizione == null)
            {
                paramWmtDescrizione = new SqlParameter("@wmt_Descrizione", System.DBNull.Value);
            }
            else
            {
                paramWmtDescrizione = new SqlParameter("@wmt_Descrizione", wmt_Descrizione);
            }
            paramWmtDescrizione.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramWmtDescrizione);
            SqlParameter paramWmtFlgBloccoFascCat;
            if (wmt_flgBloccoFascCat == null)
            {
                paramWmtFlgBloccoFascCat = new SqlParameter("@wmt_flgBloccoFascCat", System.DBNull.Value);
            }
            else
            {
                paramWmtFlgBloccoFascCat = new SqlParameter("@wmt_flgBloccoFascCat", wmt_flgBloccoFascCat);
            }
            paramWmtFlgBloccoFascCat.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramWmtFlgBloccoFascCat);
            SqlParameter paramWmtFlgBloccoDoc;
            if (wmt_flgBloccoDoc == null)
            {
                paramWmtFlgBloccoDoc = new SqlParameter("@wmt_flgBloccoDoc", System.DBNull.Value);
            }
            else
            {
                paramWmtFlgBloccoDoc = new SqlParameter("@wmt_flgBloccoDoc", wmt_flgBloccoDoc);
            }
            paramWmtFlgBloccoDoc.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramWmtFlgBloccoDoc);
            SqlParameter paramWmtFlgAbiliAttPers;
            if (wmt_flgAbiliAttPers == null)
            {
                paramWmtFlgAbiliAttPers = new SqlParameter("@wmt_flgAbiliAttPers", System.DBNull.Value);
            }
            else
            {
                paramWmtFlgAbiliAttPers = new SqlParameter("@wmt_flgAbiliAttPers", wmt_flgAbiliAttPers);
            }
            paramWmtFlgAbiliAttPers.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramWmtFlgAbiliAttPers);
        }

        /// <summary>
        /// Gets the insert command.
        /// </summary>
        public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
            cmd.CommandText = @"INSERT INTO WF_Mod_Testa(
	wmt_Codice, 
    wmt_Descrizione, 
    wmt_flgBloccoFascCat, 
    wmt_flgBloccoDoc, 
    wmt_flgAbiliAttPers
) 
VALUES (
	@wmt_Codice, 
    @wmt_Descrizione,
    @wmt_flgBloccoFascCat, 
    @wmt_flgBloccoDoc,
    @wmt_flgAbiliAttPers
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
            cmd.CommandText = "UPDATE WF_Mod_Testa SET wmt_Descrizione = @wmt_Descrizione,wmt_flgBloccoFascCat = @wmt_flgBloccoFascCat,wmt_flgBloccoDoc = @wmt_flgBloccoDoc,wmt_flgAbiliAttPers = @wmt_flgAbiliAttPers WHERE wmt_Codice = @wmt_Codice";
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
            SqlParameter paramWmtCodice;
            if (wmt_Codice == null)
            {
                paramWmtCodice = new SqlParameter("@wmt_Codice", System.DBNull.Value);
            }
            else
            {
                paramWmtCodice = new SqlParameter("@wmt_Codice", wmt_Codice);
            }
            paramWmtCodice.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramWmtCodice);
            cmd.CommandText = "DELETE WF_Mod_Testa WHERE wmt_Codice = @wmt_Codice";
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
				this.IsNew = false;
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
            if (!string.IsNullOrEmpty(_wmt_Descrizione) && _wmt_Descrizione.Length > 50)
            {
                throw new Exception("Campo wmt_Descrizione: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_wmt_flgBloccoFascCat) && _wmt_flgBloccoFascCat.Length > 1)
            {
                throw new Exception("Campo wmt_flgBloccoFascCat: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_wmt_flgBloccoDoc) && _wmt_flgBloccoDoc.Length > 1)
            {
                throw new Exception("Campo wmt_flgBloccoDoc: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_wmt_flgAbiliAttPers) && _wmt_flgAbiliAttPers.Length > 1)
            {
                throw new Exception("Campo wmt_flgAbiliAttPers: la lunghezza eccede i 1 caratteri consentiti");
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
            if (campo == "wmt_Descrizione")
            {
                return 50;
            }
            if (campo == "wmt_flgBloccoFascCat")
            {
                return 1;
            }
            if (campo == "wmt_flgBloccoDoc")
            {
                return 1;
            }
            if (campo == "wmt_flgAbiliAttPers")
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
			
			public const string wmt_Codice = "wmt_Codice";
			public const string wmt_Descrizione = "wmt_Descrizione";
			public const string wmt_flgBloccoFascCat = "wmt_flgBloccoFascCat";
			public const string wmt_flgBloccoDoc = "wmt_flgBloccoDoc";
			public const string wmt_flgAbiliAttPers = "wmt_flgAbiliAttPers";
		}


		/// <summary>
        /// Gets all valid collection_ ord.
		/// </summary>
        /// <param name="ColsOrder">The cols order.</param>
		public static WF_Mod_Testa_Collection GetAllValidiCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Testa " + "  where wmt_Codice>=1   ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}
		#endregion	
		
		#region GetMax
		/// <summary>
		/// Gets the max.
		/// </summary>
		public static int GetMax()
		{
			return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT " + "  isnull(max( wmt_Codice ),0) AS massimo FROM  WF_Mod_Testa Where wmt_codice > 0 ").Rows[0].Field<int>(0).ToString());
		}
		#endregion

        #region GetAllCollection_Ord_Pers
        /// <summary>
        /// Gets the all collection_ ord_ pers.
        /// </summary>
        /// <param name="ColsOrder">The cols order.</param>
        public static WF_Mod_Testa_Collection GetAllCollection_Ord_Pers(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Testa Where wmt_codice > 0 " + "ORDER BY " + CheckColsOrder(ColsOrder) + " "));
        }
        #endregion

    } // End of class
}
