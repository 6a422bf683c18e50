namespace DB
{
	/// <summary>
	/// Classe di validazione associata alla tabella/vista HH_Parametri_Weltario
	/// </summary>
	public class HH_Parametri_Weltario_Validation
	{
	}

	/// <summary>
	/// Classe di tipo Entity 
	/// </summary>
	public  class HH_Parametri_Weltario : EntityGeneric
	{
		/// <summary>
		/// Rappresenta le colonne della tabella
		/// </summary>
		public struct Columns
		{
			public const string Id = "Id";
			public const string CodCategoriaSchedeMatricola = "CodCategoriaSchedeMatricola";
			public const string NomeCampoBarcodeSchedeMatr = "NomeCampoBarcodeSchedeMatr";
		}

	private int? _Id;
	private int? _CodCategoriaSchedeMatricola;
	private string _NomeCampoBarcodeSchedeMatr;
	private bool _IsNew;

	 #region Construttori	
	/// <summary>
	/// Classe di tipo Entity
	/// </summary>
		public HH_Parametri_Weltario()
		{
			_IsNew = true;
			this._CodCategoriaSchedeMatricola = System.Convert.ToInt32(0);
			this._NomeCampoBarcodeSchedeMatr = "";
		}
	#endregion

	#region Metodi Privati
		private static HH_Parametri_Weltario GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
	        var p_HH_Parametri_Weltario = new HH_Parametri_Weltario();
			// Rows
			if (rd["Id"] != System.DBNull.Value) { p_HH_Parametri_Weltario.Id = System.Convert.ToInt32(rd["Id"]); }
			if (rd["CodCategoriaSchedeMatricola"] != System.DBNull.Value) { p_HH_Parametri_Weltario.CodCategoriaSchedeMatricola = System.Convert.ToInt32(rd["CodCategoriaSchedeMatricola"]); }
			if (rd["NomeCampoBarcodeSchedeMatr"] != System.DBNull.Value) { p_HH_Parametri_Weltario.NomeCampoBarcodeSchedeMatr = System.Convert.ToString(rd["NomeCampoBarcodeSchedeMatr"]); }
			p_HH_Parametri_Weltario.IsNew = false;
			return p_HH_Parametri_Weltario;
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
		public static HH_Parametri_Weltario_Collection GetAllCollection()
		{ 
			return HH_Parametri_Weltario.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM HH_Parametri_Weltario "));
		}

		/// <summary>
		/// Serve per estrarre tutti i record ordinati
		/// </summary>
		public static HH_Parametri_Weltario_Collection GetAllCollection_Ord(string ColsOrder)
		{ 
			return HH_Parametri_Weltario.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM HH_Parametri_Weltario ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Serve per estrarre tutti i record
		/// </summary>
		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_Weltario");
		}

		/// <summary>
		/// Serve per estrarre tutti i record ordinati
		/// </summary>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_Weltario ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		public static HH_Parametri_Weltario_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd) {
			var dbCollection = new HH_Parametri_Weltario_Collection();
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

		public static HH_Parametri_Weltario GetByPk(object par_Id)
		{
			HH_Parametri_Weltario_Query myQuery = new HH_Parametri_Weltario_Query();
			myQuery.AddWhereUguale("Id", par_Id);
			System.Collections.Generic.List<HH_Parametri_Weltario> dbCollection = myQuery.GetCollection();
			if (dbCollection.Count > 0) { return dbCollection[0]; }
			return null;
		}

		/// <summary>
		/// Estra oggetti di tipo SqlParameter per le query INSERT/UPDATE
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter p_Id;
			if (_Id == null) { p_Id = new System.Data.SqlClient.SqlParameter("@Id", System.DBNull.Value); } else { p_Id = new System.Data.SqlClient.SqlParameter("@Id", this.Id); }
			p_Id.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(p_Id);
			System.Data.SqlClient.SqlParameter p_CodCategoriaSchedeMatricola;
			if (_CodCategoriaSchedeMatricola == null) { p_CodCategoriaSchedeMatricola = new System.Data.SqlClient.SqlParameter("@CodCategoriaSchedeMatricola", System.DBNull.Value); } else { p_CodCategoriaSchedeMatricola = new System.Data.SqlClient.SqlParameter("@CodCategoriaSchedeMatricola", this.CodCategoriaSchedeMatricola); }
			p_CodCategoriaSchedeMatricola.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(p_CodCategoriaSchedeMatricola);
			System.Data.SqlClient.SqlParameter p_NomeCampoBarcodeSchedeMatr;
			if (_NomeCampoBarcodeSchedeMatr == null) { p_NomeCampoBarcodeSchedeMatr = new System.Data.SqlClient.SqlParameter("@NomeCampoBarcodeSchedeMatr", System.DBNull.Value); } else { p_NomeCampoBarcodeSchedeMatr = new System.Data.SqlClient.SqlParameter("@NomeCampoBarcodeSchedeMatr", this.NomeCampoBarcodeSchedeMatr); }
			p_NomeCampoBarcodeSchedeMatr.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(p_NomeCampoBarcodeSchedeMatr);
		}

		/// <summary>
		/// Ritorna un SqlCommand per INSERT
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			this.Verifica(); //lancia eccezione		
			var cmd = new System.Data.SqlClient.SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO HH_Parametri_Weltario(Id, CodCategoriaSchedeMatricola, NomeCampoBarcodeSchedeMatr) " +
							 "VALUES (@Id, @CodCategoriaSchedeMatricola, @NomeCampoBarcodeSchedeMatr)";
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
			this.Verifica(); //lancia eccezione
			var cmd = new System.Data.SqlClient.SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE HH_Parametri_Weltario SET " +
							"CodCategoriaSchedeMatricola = @CodCategoriaSchedeMatricola," +
							"NomeCampoBarcodeSchedeMatr = @NomeCampoBarcodeSchedeMatr" +
							 " WHERE Id = @Id";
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
			System.Data.SqlClient.SqlParameter p_Id;
			if (_Id == null) { p_Id = new System.Data.SqlClient.SqlParameter("@Id", System.DBNull.Value); } else { p_Id = new System.Data.SqlClient.SqlParameter("@Id", this.Id); }
			p_Id.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(p_Id);
			cmd.CommandText = "DELETE HH_Parametri_Weltario WHERE Id = @Id";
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
			if (!string.IsNullOrEmpty(_NomeCampoBarcodeSchedeMatr))
			{
				if (_NomeCampoBarcodeSchedeMatr.Length > 400)	{ throw new System.Exception("Campo NomeCampoBarcodeSchedeMatr: la lunghezza eccede i 400 caratteri consentiti"); }
			}
		}

		/// <summary>
		/// Ritorna la dimensione massima di un campo
		/// Se il campo non e' stringa allora torna -1
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "NomeCampoBarcodeSchedeMatr") { return 400; }
			return -1;
		}
	#endregion

	 #region Proprieta'
		public int? Id
		{
			get{ return _Id; }
			set{ _Id = value; }
		}
		public int? CodCategoriaSchedeMatricola
		{
			get{ return _CodCategoriaSchedeMatricola; }
			set{ _CodCategoriaSchedeMatricola = value; }
		}
		public string NomeCampoBarcodeSchedeMatr
		{
			get{ return _NomeCampoBarcodeSchedeMatr; }
			set{ _NomeCampoBarcodeSchedeMatr = value; }
		}
		/// <summary>
		/// Serve per i confronti, se il valore e' null torna 0, 
		/// utile per forms e confornti nelle DRL
		/// </summary>
		public int NN_Id
		{
			get { try { return System.Convert.ToInt32(_Id); } catch { return 0; } }
		}
		public int NN_CodCategoriaSchedeMatricola
		{
			get { try { return System.Convert.ToInt32(_CodCategoriaSchedeMatricola); } catch { return 0; } }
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
	public  class HH_Parametri_Weltario_Collection : System.Collections.Generic.List<HH_Parametri_Weltario>
	{
	private int _totaleRighePerPaginazione;

	 #region Construttori	
	/// <summary>
	/// Classe di tipo Collection
	/// </summary>
		public HH_Parametri_Weltario_Collection()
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
	public class HH_Parametri_Weltario_Query : EntityQuery
	{
		public HH_Parametri_Weltario_Query()
		{
			select = "SELECT * FROM (SELECT * FROM HH_Parametri_Weltario) AS HH_Parametri_Weltario";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM HH_Parametri_Weltario) AS HH_Parametri_Weltario";
			EntityQuery_ColumnSqlDbType p_ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			p_ColumnCollectionSqldbtype.Add("Id", System.Data.SqlDbType.Int);
			p_ColumnCollectionSqldbtype.Add("CodCategoriaSchedeMatricola", System.Data.SqlDbType.Int);
			p_ColumnCollectionSqldbtype.Add("NomeCampoBarcodeSchedeMatr", System.Data.SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = p_ColumnCollectionSqldbtype;
		}
		/// <summary>
		/// Ritorna una Collection
		/// </summary>
		public HH_Parametri_Weltario_Collection GetCollection()
		{
			return HH_Parametri_Weltario.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// Ritorna una Collection di dati paginati
		/// </summary>
		public HH_Parametri_Weltario_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return HH_Parametri_Weltario.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}		
	}
}
