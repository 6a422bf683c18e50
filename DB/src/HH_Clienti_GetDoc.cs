namespace DB
{
	/// <summary>
	/// Classe di validazione associata alla tabella/vista HH_Clienti_GetDoc
	/// </summary>
	public class HH_Clienti_GetDoc_Validation
	{
	}

	/// <summary>
	/// Classe di tipo Entity 
	/// </summary>
	public  class HH_Clienti_GetDoc : EntityGeneric
	{
		/// <summary>
		/// Rappresenta le colonne della tabella
		/// </summary>
		public struct Columns
		{
			public const string CodCliente = "CodCliente";
		}

	private int? _CodCliente;
	private bool _IsNew;

	 #region Construttori	
	/// <summary>
	/// Classe di tipo Entity
	/// </summary>
		public HH_Clienti_GetDoc()
		{
			_IsNew = true;
		}
	#endregion

	#region Metodi Privati
		private static HH_Clienti_GetDoc GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
	        var p_HH_Clienti_GetDoc = new HH_Clienti_GetDoc();
			if (rd["CodCliente"] != System.DBNull.Value) { p_HH_Clienti_GetDoc.CodCliente = System.Convert.ToInt32(rd["CodCliente"]); }
			p_HH_Clienti_GetDoc.IsNew = false;
			return p_HH_Clienti_GetDoc;
		}

		/// <summary>
		/// Ammette nell'ordinamento solo nomi di colonna, virgole e spazi
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
			{
				throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Serve per estrarre tutti i record
		/// </summary>
		public static HH_Clienti_GetDoc_Collection GetAllCollection()
		{ 
			return HH_Clienti_GetDoc.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM HH_Clienti_GetDoc "));
		}

		/// <summary>
		/// Serve per estrarre tutti i record ordinati
		/// </summary>
		public static HH_Clienti_GetDoc_Collection GetAllCollection_Ord(string ColsOrder)
		{ 
			return HH_Clienti_GetDoc.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM HH_Clienti_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Serve per estrarre tutti i record
		/// </summary>
		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM HH_Clienti_GetDoc");
		}

		/// <summary>
		/// Serve per estrarre tutti i record ordinati
		/// </summary>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM HH_Clienti_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		public static HH_Clienti_GetDoc_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd) {
			var dbCollection = new HH_Clienti_GetDoc_Collection();
			var dbConnection = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString); 
			System.Data.SqlClient.SqlDataReader dbReader = null;
			cmd.Connection = dbConnection;
			dbConnection.Open();
			bool firstrow = true;
			try {
				dbReader = cmd.ExecuteReader();
				while(dbReader.Read()) {
					if (firstrow) {
						firstrow = false;
						try { dbCollection.TotaleRighePerPaginazione = (int)dbReader["totaleRigheQuery"]; } catch {}
					}
					dbCollection.Add(GetByReaderRow(dbReader));
				}
			} catch(System.Data.SqlClient.SqlException e) {
				throw new System.Exception(e.Message, e);
			} catch(System.Exception ex) {
				throw new System.Exception(ex.Message, ex);
			} finally {
				if (dbReader != null && !dbReader.IsClosed) { dbReader.Close(); }
				dbConnection.Close();
				dbConnection.Dispose();
			}
			return dbCollection;			
		}

		public static HH_Clienti_GetDoc GetByPk(object par_CodCliente)
		{
			HH_Clienti_GetDoc_Query myQuery = new HH_Clienti_GetDoc_Query();
			myQuery.AddWhereUguale("CodCliente", par_CodCliente);
			System.Collections.Generic.List<HH_Clienti_GetDoc> dbCollection = myQuery.GetCollection();
			if (dbCollection.Count > 0) { return dbCollection[0]; }
			return null;
		}

		/// <summary>
		/// Estra oggetti di tipo SqlParameter per le query INSERT/UPDATE
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter p_CodCliente;
			if (_CodCliente == null) { p_CodCliente = new System.Data.SqlClient.SqlParameter("@CodCliente", System.DBNull.Value); } else { p_CodCliente = new System.Data.SqlClient.SqlParameter("@CodCliente", this.CodCliente); }
			p_CodCliente.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(p_CodCliente);
		}

		/// <summary>
		/// Ritorna un SqlCommand per INSERT
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			this.Verifica();
			var cmd = new System.Data.SqlClient.SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO HH_Clienti_GetDoc(CodCliente) " +
							 "VALUES (@CodCliente)";
			return cmd; 
		}

		/// <summary>
		/// Esegue INSERT
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// Ritorna un SqlCommand per UPDATE
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			var cmd = new System.Data.SqlClient.SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE HH_Clienti_GetDoc SET CodCliente = @CodCliente " +
							" WHERE CodCliente = @CodCliente";
			return cmd; 
		}

		/// <summary>
		/// Esegue UPDATE
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
		/// Ritorna un SqlCommand per DELETE
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			var cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter p_CodCliente;
			if (_CodCliente == null) { p_CodCliente = new System.Data.SqlClient.SqlParameter("@CodCliente", System.DBNull.Value); } else { p_CodCliente = new System.Data.SqlClient.SqlParameter("@CodCliente", this.CodCliente); }
			p_CodCliente.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(p_CodCliente);
			cmd.CommandText = "DELETE HH_Clienti_GetDoc WHERE CodCliente = @CodCliente";
			return cmd; 
		}

		/// <summary>
		/// Esegue DELETE
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Esegue l'operazione corretta in base alla proprieta'
		/// IsNew
		/// </summary>
		public void Save()
		{
			if (this.IsNew) { this.Insert(); }
			else { this.Update(); }
		}

		/// <summary>
		/// Ritorna il comando corretto in base alla proprieta'
		/// IsNew
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			if (this.IsNew) { return this.GetInsertCommand(); }
			return this.GetUpdateCommand();
		}

		/// <summary>
		/// Viene richiamato prima di effettuare
		/// INSERT o UPDATE
		/// Serve per validare l'oggetto
		/// </summary>
		private void Verifica()
		{
		}

		/// <summary>
		/// Ritorna la dimensione massima di un campo
		/// Se il campo non e' stringa allora torna -1
		/// </summary>
		public static int GetLength(string campo)
		{
			return -1;
		}
	#endregion

	 #region Proprieta'
		public int? CodCliente
		{
			get{ return _CodCliente; }
			set{ _CodCliente = value; }
		}
		/// <summary>
		/// Serve per i confronti, se il valore e' null torna 0, 
		/// utile per forms e confornti nelle DRL
		/// </summary>
		public int NN_CodCliente
		{
			get { try { return System.Convert.ToInt32(_CodCliente); } catch { return 0; } }
		}
		public bool IsNew
		{
			get{ return _IsNew; }
			set{ _IsNew = value; }
		}
	#endregion
	}

	/// <summary>
	/// Classe di tipo Collection 
	/// </summary>
	[System.Serializable]
	public  class HH_Clienti_GetDoc_Collection : System.Collections.Generic.List<HH_Clienti_GetDoc>
	{
	private int _totaleRighePerPaginazione;

	 #region Construttori	
	/// <summary>
	/// Classe di tipo Collection
	/// </summary>
		public HH_Clienti_GetDoc_Collection()
		{
		}
	#endregion

	#region Proprieta'
		public int TotaleRighePerPaginazione
		{
			get{ return _totaleRighePerPaginazione; }
			set{ _totaleRighePerPaginazione = value; }
		}
	#endregion
	}

	/// <summary>
	/// Classe di tipo Query
	/// </summary>
	public class HH_Clienti_GetDoc_Query : EntityQuery
	{
		public HH_Clienti_GetDoc_Query()
		{
			select = "SELECT * FROM (SELECT * FROM HH_Clienti_GetDoc) AS HH_Clienti_GetDoc";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM HH_Clienti_GetDoc) AS HH_Clienti_GetDoc";
			EntityQuery_ColumnSqlDbType p_ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			p_ColumnCollectionSqldbtype.Add("CodCliente", System.Data.SqlDbType.Int);
			this.ColumnCollectionSqldbtype = p_ColumnCollectionSqldbtype;
		}
		/// <summary>
		/// Ritorna una Collection
		/// </summary>
		public HH_Clienti_GetDoc_Collection GetCollection()
		{
			return HH_Clienti_GetDoc.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// Ritorna una Collection di dati paginati
		/// </summary>
		public HH_Clienti_GetDoc_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return HH_Clienti_GetDoc.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}		
	}
}
