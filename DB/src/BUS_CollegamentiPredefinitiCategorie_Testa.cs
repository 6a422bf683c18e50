using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
	///<summary>
	///Classe per la gestione della tabella BUS_CollegamentiPredefinitiCategorie_Testa<br/>
	///Generata il 19/12/2012 12.35.57
	///</summary>
	public class BUS_CollegamentiPredefinitiCategorie_Testa: EntityGeneric 
	{
		private String _CodOggetto;
		private Nullable<int> _ProgressivoTipo;
		private Nullable<int> _CodCategoria;
		private String _TipologiaOggetto;
		private String _ArchiviazioneAutomatica;
		private String _Serie;
		private String _FascicoloAutomatico;
		private String _TabellaGestionale;
		private String _ArchiviazioneConBarcode;
		private String _Registro;
		private Boolean _IsNew;

		private static readonly String[] _colonneOrdinabili = new String[]
		{
			Columns.CodOggetto,
			Columns.ProgressivoTipo,
			Columns.CodCategoria,
			Columns.TipologiaOggetto,
			Columns.ArchiviazioneAutomatica,
			Columns.Serie,
			Columns.FascicoloAutomatico,
			Columns.TabellaGestionale,
			Columns.ArchiviazioneConBarcode,
			Columns.Registro
		};
	
		// il seguente struct serve per referenziare le colonne nelle query
		public struct Columns
		{        
			public const String CodOggetto = "CodOggetto";
			public const String ProgressivoTipo = "ProgressivoTipo";
			public const String CodCategoria = "CodCategoria";
			public const String TipologiaOggetto = "TipologiaOggetto";
			public const String ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
			public const String Serie = "Serie";
			public const String FascicoloAutomatico = "FascicoloAutomatico";
			public const String TabellaGestionale = "TabellaGestionale";
			public const String ArchiviazioneConBarcode = "ArchiviazioneConBarcode";
			public const String Registro = "Registro";
		}
		#region Proprieta

		public String CodOggetto
		{
			get {return _CodOggetto;}
			set {_CodOggetto = value;}
		}
		
		public Nullable<int> ProgressivoTipo
		{
			get {return _ProgressivoTipo;}
			set {_ProgressivoTipo = value;}
		}
		
		public Nullable<int> CodCategoria
		{
			get {return _CodCategoria;}
			set {_CodCategoria = value;}
		}
		
		public String TipologiaOggetto
		{
			get {return _TipologiaOggetto;}
			set {_TipologiaOggetto = value;}
		}
		
		public String ArchiviazioneAutomatica
		{
			get {return _ArchiviazioneAutomatica;}
			set {_ArchiviazioneAutomatica = value;}
		}

		public String Serie
		{
			get {return _Serie;}
			set {_Serie = value;}
		}

		public String FascicoloAutomatico
		{
			get {return _FascicoloAutomatico;}
			set {_FascicoloAutomatico = value;}
		}

		public String TabellaGestionale
		{
			get {return _TabellaGestionale;}
			set {_TabellaGestionale = value;}
		}
		
		public String ArchiviazioneConBarcode
		{
			get {return _ArchiviazioneConBarcode;}
			set {_ArchiviazioneConBarcode = value;}
		}

		public String Registro
		{
			get {return _Registro;}
			set {_Registro = value;}
		}

		/// <summary>
		/// Ritorna il valore di ProgressivoTipo, convertito in int. Se il campo della tabella è null, il ritorno è 0.
		/// </summary>
		public int NN_ProgressivoTipo
		{
			get
			{
				int valore;
				 try 
				{
					valore = Convert.ToInt32(_ProgressivoTipo);
				}
				catch
				{
					valore = 0;
				}
				return valore;
			}
		}

		/// <summary>
		/// Ritorna il valore di CodCategoria, convertito in int. Se il campo della tabella è null, il ritorno è 0.
		/// </summary>
		public int NN_CodCategoria
		{
			get
			{
				int valore;
				 try 
				{
					valore = Convert.ToInt32(_CodCategoria);
				}
				catch
				{
					valore = 0;
				}
				return valore;
			}
		}

		public Boolean IsNew
		{
			get {return _IsNew;}
			set {_IsNew = value;}
		}
		#endregion

		public BUS_CollegamentiPredefinitiCategorie_Testa()
		{
			_IsNew = true;
			
				_TipologiaOggetto = "";
				_ArchiviazioneAutomatica = "N";
				
				_FascicoloAutomatico = "N";
				_TabellaGestionale = "";
				_ArchiviazioneConBarcode = "N";
		}
		
		/// <summary>
		/// Ritorna una nuova BUS_CollegamentiPredefinitiCategorie_Testa popolandola con i dati attualmente nel reader.
		/// Questa funzione viene invocata in tutti i casi in cui è necessario ottenere una BUS_CollegamentiPredefinitiCategorie_Testa.
		/// Per questo motivo quando si aggiunge un campo alla tabella si deve modificare questa funzione così che lo valorizzi.
		/// </summary>
		/// <param name="rd">SqlDataReader dal quale prendere i dati.</param>
		/// <returns>Un nuovo oggetto BUS_CollegamentiPredefinitiCategorie_Testa</returns>
		private static BUS_CollegamentiPredefinitiCategorie_Testa GetByReaderRow(SqlDataReader rd)
		{
			BUS_CollegamentiPredefinitiCategorie_Testa d = new BUS_CollegamentiPredefinitiCategorie_Testa();
			
			if (rd["CodOggetto"] != DBNull.Value)
			{		
				d.CodOggetto = Convert.ToString(rd["CodOggetto"]);
			}
			
			if (rd["ProgressivoTipo"] != DBNull.Value)
			{		
				d.ProgressivoTipo = Convert.ToInt32(rd["ProgressivoTipo"]);
			}
			
			if (rd["CodCategoria"] != DBNull.Value)
			{		
				d.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
			}
			
			if (rd["TipologiaOggetto"] != DBNull.Value)
			{		
				d.TipologiaOggetto = Convert.ToString(rd["TipologiaOggetto"]);
			}
			
			if (rd["ArchiviazioneAutomatica"] != DBNull.Value)
			{		
				d.ArchiviazioneAutomatica = Convert.ToString(rd["ArchiviazioneAutomatica"]);
			}
			
			if (rd["Serie"] != DBNull.Value)
			{		
				d.Serie = Convert.ToString(rd["Serie"]);
			}
			
			if (rd["FascicoloAutomatico"] != DBNull.Value)
			{		
				d.FascicoloAutomatico = Convert.ToString(rd["FascicoloAutomatico"]);
			}
			
			if (rd["TabellaGestionale"] != DBNull.Value)
			{		
				d.TabellaGestionale = Convert.ToString(rd["TabellaGestionale"]);
			}
			
			if (rd["ArchiviazioneConBarcode"] != DBNull.Value)
			{		
				d.ArchiviazioneConBarcode = Convert.ToString(rd["ArchiviazioneConBarcode"]);
			}
			
			if (rd["Registro"] != DBNull.Value)
			{		
				d.Registro = Convert.ToString(rd["Registro"]);
			}

			d.IsNew = false;
			return d;
		}
		
		/// <summary>
		/// Ritorna una lista di BUS_CollegamentiPredefinitiCategorie_Testa contenente tutti i record della tabella BUS_CollegamentiPredefinitiCategorie_Testa.
		/// </summary>
		/// <returns>Un oggetto di tipo BUS_CollegamentiPredefinitiCategorie_Testa_Collection contenente i record della tabella.</returns>
		public static BUS_CollegamentiPredefinitiCategorie_Testa_Collection GetAllCollection()
		{			
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Testa "));
		}

		/// <summary>
		/// Ritorna una lista di BUS_CollegamentiPredefinitiCategorie_Testa contenente tutti i recordo della tabella BUS_CollegamentiPredefinitiCategorie_Testa ordinata per un certo campo.
		/// </summary>
		/// <param name="ColsOrder"> contenente il nome della colonna per cui ordinare.</param>
		/// <returns>Un oggetto di tipo BUS_CollegamentiPredefinitiCategorie_Testa_Collection contenente tutti i record della tabella BUS_CollegamentiPredefinitiCategorie_Testa.</returns>
		public static BUS_CollegamentiPredefinitiCategorie_Testa_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Testa " + "ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Ritorna una datatable contenente tutti i record della tabella BUS_CollegamentiPredefinitiCategorie_Testa.
		/// </summary>
		/// <returns>Un oggetto di tipo DataTable contenente tutti i record della tabella BUS_CollegamentiPredefinitiCategorie_Testa</returns>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Testa");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Testa " + "ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Ricompone la clausola di ordinamento ammettendo solo colonne della tabella, seguite eventualmente da ASC o DESC.
		/// </summary>
		/// <param name="ColsOrder">Elenco delle colonne per cui ordinare, separate da virgola.</param>
		/// <returns>La clausola di ordinamento verificata.</returns>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (ColsOrder == null)
			{
				return "";
			}
			List<string> parti = new List<string>();
			foreach (string parte in ColsOrder.Split(','))
			{
				string[] token = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length == 0)
				{
					continue;
				}
				string colonna = null;
				foreach (string nome in _colonneOrdinabili)
				{
					if (string.Equals(nome, token[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase))
					{
						colonna = nome;
					}
				}
				bool direzioneValida = token.Length == 1 || (token.Length == 2 && (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)));
				if (colonna == null || !direzioneValida)
				{
					throw new ArgumentException("Ordinamento non valido: " + parte.Trim());
				}
				parti.Add("[" + colonna + "]" + (token.Length == 2 ? " " + token[1].ToUpperInvariant() : ""));
			}
			return string.Join(", ", parti.ToArray());
		}

		/// <summary>
		/// Popola una lista di BUS_CollegamentiPredefinitiCategorie_Testa mediante il SqlCommand passato come parametro.
		/// </summary>
		/// <param name="cmd">SqlCommand contenente la query da eseguire</param>
		/// <returns>Un oggetto di tipo BUS_CollegamentiPredefinitiCategorie_Testa_Collection contenente BUS_CollegamentiPredefinitiCategorie_Testa prese in base alla query passata come parametro.</returns>
		public static BUS_CollegamentiPredefinitiCategorie_Testa_Collection GetByDataReader(SqlCommand cmd)
		{		
			BUS_CollegamentiPredefinitiCategorie_Testa_Collection c = new BUS_CollegamentiPredefinitiCategorie_Testa_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			
			cmd.Connection = cn;
			cn.Open();
			bool primaRiga=true;
			try 
			{					
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if (primaRiga) //nella prima riga estraggo il valore del campo totaleRigheQuery: se esiste
					{
						primaRiga=false;
						try
						{
							c.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					c.Add(GetByReaderRow(rd));
				}	
			}
			catch (System.Data.SqlClient.SqlException exc) 
			{
				throw new System.Exception(exc.Message,exc);
			}
			catch (System.Exception exc) 
			{
				throw new System.Exception(exc.Message, exc);
			}
			finally 
			{
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}

			return c;
		}
		
		#region Metodi Get By "Chiavi Univoche"
			
		/// <summary>
		/// Ritorna una BUS_CollegamentiPredefinitiCategorie_Testa in base al suo ID.
		/// </summary>
		/// <returns>Un oggetto di tipo BUS_CollegamentiPredefinitiCategorie_Testa</returns>
		public static BUS_CollegamentiPredefinitiCategorie_Testa GetByPk(Object par_CodOggetto, Object par_ProgressivoTipo, Object par_CodCategoria, Object par_Serie, Object par_Registro)
		{		
			BUS_CollegamentiPredefinitiCategorie_Testa_Query _BUS_CollegamentiPredefinitiCategorie_Testa_Query = new BUS_CollegamentiPredefinitiCategorie_Testa_Query();
			_BUS_CollegamentiPredefinitiCategorie_Testa_Query.AddWhereUguale("CodOggetto", par_CodOggetto);
			_BUS_CollegamentiPredefinitiCategorie_Testa_Query.AddWhereUguale("ProgressivoTipo", par_ProgressivoTipo);
			_BUS_CollegamentiPredefinitiCategorie_Testa_Query.AddWhereUguale("CodCategoria", par_CodCategoria);
			_BUS_CollegamentiPredefinitiCategorie_Testa_Query.AddWhereUguale("Serie", par_Serie);
			_BUS_CollegamentiPredefinitiCategorie_Testa_Query.AddWhereUguale("Registro", par_Registro);
			BUS_CollegamentiPredefinitiCategorie_Testa_Collection _BUS_CollegamentiPredefinitiCategorie_TestaCollection  = _BUS_CollegamentiPredefinitiCategorie_Testa_Query.GetCollection();
			if (_BUS_CollegamentiPredefinitiCategorie_TestaCollection.Count > 0)
			{
				return _BUS_CollegamentiPredefinitiCategorie_TestaCollection[0];
			}
			else
			{
				return null;
			}
				
				
		}

		#endregion

		
		/// <summary>
		/// Aggiunge i parametri al SqlCommand.
		/// </summary>
		/// <param name="cmd">SqlCommand al quale aggiungere i parametri.</param> 	
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{

			// Add Parameters to SQLCommand
			System.Data.SqlClient.SqlParameter parameterCodOggetto;
			if (this._CodOggetto == null)
			{
				parameterCodOggetto = new System.Data.SqlClient.SqlParameter("@CodOggetto", DBNull.Value);
			}
			else
			{
				parameterCodOggetto = new System.Data.SqlClient.SqlParameter("@CodOggetto", this._CodOggetto);
			}
			parameterCodOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterCodOggetto);
			
			System.Data.SqlClient.SqlParameter parameterProgressivoTipo;
			if (!this._ProgressivoTipo.HasValue)
			{
				parameterProgressivoTipo = new System.Data.SqlClient.SqlParameter("@ProgressivoTipo", DBNull.Value);
			}
			else
			{
				parameterProgressivoTipo = new System.Data.SqlClient.SqlParameter("@ProgressivoTipo", this._ProgressivoTipo);
			}
			parameterProgressivoTipo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parameterProgressivoTipo);
			
			System.Data.SqlClient.SqlParameter parameterCodCategoria;
			if (!this._CodCategoria.HasValue)
			{
				parameterCodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", DBNull.Value);
			}
			else
			{
				parameterCodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", this._CodCategoria);
			}
			parameterCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parameterCodCategoria);
			
			System.Data.SqlClient.SqlParameter parameterTipologiaOggetto;
			if (this._TipologiaOggetto == null)
			{
				parameterTipologiaOggetto = new System.Data.SqlClient.SqlParameter("@TipologiaOggetto", DBNull.Value);
			}
			else
			{
				parameterTipologiaOggetto = new System.Data.SqlClient.SqlParameter("@TipologiaOggetto", this._TipologiaOggetto);
			}
			parameterTipologiaOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterTipologiaOggetto);
			
			System.Data.SqlClient.SqlParameter parameterArchiviazioneAutomatica;
			if (this._ArchiviazioneAutomatica == null)
			{
				parameterArchiviazioneAutomatica = new System.Data.SqlClient.SqlParameter("@ArchiviazioneAutomatica", DBNull.Value);
			}
			else
			{
				parameterArchiviazioneAutomatica = new System.Data.SqlClient.SqlParameter("@ArchiviazioneAutomatica", this._ArchiviazioneAutomatica);
			}
			parameterArchiviazioneAutomatica.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterArchiviazioneAutomatica);

			System.Data.SqlClient.SqlParameter parameterSerie;
			if (this._Serie == null)
			{
				parameterSerie = new System.Data.SqlClient.SqlParameter("@Serie", DBNull.Value);
			}
			else
			{
				parameterSerie = new System.Data.SqlClient.SqlParameter("@Serie", this._Serie);
			}
			parameterSerie.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parameterSerie);

			System.Data.SqlClient.SqlParameter parameterFascicoloAutomatico;
			if (this._FascicoloAutomatico == null)
			{
				parameterFascicoloAutomatico = new System.Data.SqlClient.SqlParameter("@FascicoloAutomatico", DBNull.Value);
			}
			else
			{
				parameterFascicoloAutomatico = new System.Data.SqlClient.SqlParameter("@FascicoloAutomatico", this._FascicoloAutomatico);
			}
			parameterFascicoloAutomatico.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterFascicoloAutomatico);

			System.Data.SqlClient.SqlParameter parameterTabellaGestionale;
			if (this._TabellaGestionale == null)
			{
				parameterTabellaGestionale = new System.Data.SqlClient.SqlParameter("@TabellaGestionale", DBNull.Value);
			}
			else
			{
				parameterTabellaGestionale = new System.Data.SqlClient.SqlParameter("@TabellaGestionale", this._TabellaGestionale);
			}
			parameterTabellaGestionale.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterTabellaGestionale);

			System.Data.SqlClient.SqlParameter parameterArchiviazioneConBarcode;
			if (this._ArchiviazioneConBarcode == null)
			{
				parameterArchiviazioneConBarcode = new System.Data.SqlClient.SqlParameter("@ArchiviazioneConBarcode", DBNull.Value);
			}
			else
			{
				parameterArchiviazioneConBarcode = new System.Data.SqlClient.SqlParameter("@ArchiviazioneConBarcode", this._ArchiviazioneConBarcode);
			}
			parameterArchiviazioneConBarcode.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterArchiviazioneConBarcode);

			System.Data.SqlClient.SqlParameter parameterRegistro;
			if (this._Registro == null)
			{
				parameterRegistro = new System.Data.SqlClient.SqlParameter("@Registro", DBNull.Value);
			}
			else
			{
				parameterRegistro = new System.Data.SqlClient.SqlParameter("@Registro", this._Registro);
			}
			parameterRegistro.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterRegistro);

		}

		/// <summary>
		/// Crea un oggetto SqlCommand per inserire il record corrente nel database.
		/// </summary>
		/// <returns>L'oggetto SqlCommand</returns> 	
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			this.Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BUS_CollegamentiPredefinitiCategorie_Testa(CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro) VALUES (@CodOggetto, @ProgressivoTipo, @CodCategoria, @TipologiaOggetto, @ArchiviazioneAutomatica, @Serie, @FascicoloAutomatico, @TabellaGestionale, @ArchiviazioneConBarcode, @Registro)";
			return cmd;
		}
		/// <summary>
		/// Salva nel database il record corrente come nuovo.
		/// </summary>
		/// <returns>Il numero di righe inserite.</returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		/// <summary>
		/// Crea un oggetto SqlCommand per aggiornare il record corrente nel database.
		/// </summary>
		/// <returns>L'oggetto SqlCommand</returns> 		
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			cmd.CommandText =  "UPDATE BUS_CollegamentiPredefinitiCategorie_Testa SET TipologiaOggetto = @TipologiaOggetto,ArchiviazioneAutomatica = @ArchiviazioneAutomatica,FascicoloAutomatico = @FascicoloAutomatico,TabellaGestionale = @TabellaGestionale,ArchiviazioneConBarcode = @ArchiviazioneConBarcode WHERE CodOggetto = @CodOggetto AND ProgressivoTipo = @ProgressivoTipo AND CodCategoria = @CodCategoria AND Serie = @Serie AND Registro = @Registro";
			return cmd;
		}
		/// <summary>
		/// Salva nel database le modifiche apportate al record corrente.
		/// </summary>		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
        
		/// <summary>
        /// Crea un oggetto SqlCommand per cancellare il record corrente nel database.
        /// </summary>
        /// <returns>L'oggetto SqlCommand</returns>
        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			// Add Parameters to SQLCommand
			System.Data.SqlClient.SqlParameter parameterCodOggetto;
			if (this._CodOggetto == null)
			{
				parameterCodOggetto = new System.Data.SqlClient.SqlParameter("@CodOggetto", DBNull.Value);
			}
			else
			{
				parameterCodOggetto = new System.Data.SqlClient.SqlParameter("@CodOggetto", this._CodOggetto);
			}
			parameterCodOggetto.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterCodOggetto);
			
			System.Data.SqlClient.SqlParameter parameterProgressivoTipo;
			if (!this._ProgressivoTipo.HasValue)
			{
				parameterProgressivoTipo = new System.Data.SqlClient.SqlParameter("@ProgressivoTipo", DBNull.Value);
			}
			else
			{
				parameterProgressivoTipo = new System.Data.SqlClient.SqlParameter("@ProgressivoTipo", this._ProgressivoTipo);
			}
			parameterProgressivoTipo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parameterProgressivoTipo);
			
			System.Data.SqlClient.SqlParameter parameterCodCategoria;
			if (!this._CodCategoria.HasValue)
			{
				parameterCodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", DBNull.Value);
			}
			else
			{
				parameterCodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", this._CodCategoria);
			}
			parameterCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parameterCodCategoria);
			
			System.Data.SqlClient.SqlParameter parameterSerie;
			if (this._Serie == null)
			{
				parameterSerie = new System.Data.SqlClient.SqlParameter("@Serie", DBNull.Value);
			}
			else
			{
				parameterSerie = new System.Data.SqlClient.SqlParameter("@Serie", this._Serie);
			}
			parameterSerie.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parameterSerie);

			System.Data.SqlClient.SqlParameter parameterRegistro;
			if (this._Registro == null)
			{
				parameterRegistro = new System.Data.SqlClient.SqlParameter("@Registro", DBNull.Value);
			}
			else
			{
				parameterRegistro = new System.Data.SqlClient.SqlParameter("@Registro", this._Registro);
			}
			parameterRegistro.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parameterRegistro);

            cmd.CommandText = "DELETE BUS_CollegamentiPredefinitiCategorie_Testa WHERE CodOggetto = @CodOggetto AND ProgressivoTipo = @ProgressivoTipo AND CodCategoria = @CodCategoria AND Serie = @Serie AND Registro = @Registro";
            return cmd;
        }

		/// <summary>
        /// Cancella nel database il record corrente.
        /// </summary>
        /// <returns>Il numero di righe cancellate.</returns>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
		
		/// <summary>
		/// Salva nel database il record corrente.
		/// Se IsNew è true, viene eseguito il metodo Insert altrimenti viene eseguito il metodo Update.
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
		/// Crea un oggetto SqlCommand per salvare il record corrente nel database.
		/// Se il Command è di Insert o di Update dipende dalla proprietà IsNew.
		/// </summary>
		/// <returns>L'oggetto SqlCommand</returns>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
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

		/// <summary>
		/// Effettua una serie di controlli prima di effettuare un Save (Insert o Update)
		/// in generale si verifica che la lunghezza dei campi stringa non sia superiore alla lunghezza 
		/// dei campi sul database
		/// </summary>
		private void Verifica()
		{
			
			#region COLONNA - CodOggetto
			if (!string.IsNullOrEmpty(_CodOggetto))
			{
				if (_CodOggetto.Length > 16)
				{
					throw(new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - TipologiaOggetto
			if (!string.IsNullOrEmpty(_TipologiaOggetto))
			{
				if (_TipologiaOggetto.Length > 10)
				{
					throw(new Exception("Campo TipologiaOggetto: la lunghezza eccede i 10 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - ArchiviazioneAutomatica
			if (!string.IsNullOrEmpty(_ArchiviazioneAutomatica))
			{
				if (_ArchiviazioneAutomatica.Length > 1)
				{
					throw(new Exception("Campo ArchiviazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - Serie
			if (!string.IsNullOrEmpty(_Serie))
			{
				if (_Serie.Length > 3)
				{
					throw(new Exception("Campo Serie: la lunghezza eccede i 3 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - FascicoloAutomatico
			if (!string.IsNullOrEmpty(_FascicoloAutomatico))
			{
				if (_FascicoloAutomatico.Length > 1)
				{
					throw(new Exception("Campo FascicoloAutomatico: la lunghezza eccede i 1 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - TabellaGestionale
			if (!string.IsNullOrEmpty(_TabellaGestionale))
			{
				if (_TabellaGestionale.Length > 50)
				{
					throw(new Exception("Campo TabellaGestionale: la lunghezza eccede i 50 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - ArchiviazioneConBarcode
			if (!string.IsNullOrEmpty(_ArchiviazioneConBarcode))
			{
				if (_ArchiviazioneConBarcode.Length > 1)
				{
					throw(new Exception("Campo ArchiviazioneConBarcode: la lunghezza eccede i 1 caratteri consentiti"));
				}
			}
			#endregion
			#region COLONNA - Registro
			if (!string.IsNullOrEmpty(_Registro))
			{
				if (_Registro.Length > 1)
				{
					throw(new Exception("Campo Registro: la lunghezza eccede i 1 caratteri consentiti"));
				}
			}
			#endregion
		}

		/// <summary>
        /// Expandible method for retrieving maximum column length.
        /// </summary>
        /// <returns>Column length, -1 if the column is not a text one or a column doesn't exist.</returns>
        public static int GetLength(string campo)
        {
            #region Scelta colonna da verificare
            if (campo == "CodOggetto")
            {
                return 16;
            }
			if (campo == "TipologiaOggetto")
            {
                return 10;
            }
			if (campo == "ArchiviazioneAutomatica")
            {
                return 1;
            }
			if (campo == "Serie")
            {
                return 3;
            }
			if (campo == "FascicoloAutomatico")
            {
                return 1;
            }
			if (campo == "TabellaGestionale")
            {
                return 50;
            }
			if (campo == "ArchiviazioneConBarcode")
            {
                return 1;
            }
			if (campo == "Registro")
            {
                return 1;
            }
			#endregion
            //se non ho ricevuto un parametro valido ritorno -1
            return -1;
        }
	}
	#region Collection
	[Serializable()]
	public class BUS_CollegamentiPredefinitiCategorie_Testa_Collection : List<BUS_CollegamentiPredefinitiCategorie_Testa>
	{
		private int _totaleRighePerPaginazione;

		public BUS_CollegamentiPredefinitiCategorie_Testa_Collection() : base()
		{
		}
		
		/// <summary>
		/// Ritorna quanto grande è, in numero di records, una query fatta per la paginazione.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
	#endregion
	

	public class BUS_CollegamentiPredefinitiCategorie_Testa_Query: EntityQuery
	{
		public BUS_CollegamentiPredefinitiCategorie_Testa_Query(): base()
		{
			select = "SELECT * FROM (SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Testa) AS BUS_CollegamentiPredefinitiCategorie_Testa";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_CollegamentiPredefinitiCategorie_Testa) AS BUS_CollegamentiPredefinitiCategorie_Testa";
			
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			{
				c.Add("CodOggetto", SqlDbType.VarChar);
				c.Add("ProgressivoTipo", SqlDbType.Int);
				c.Add("CodCategoria", SqlDbType.Int);
				c.Add("TipologiaOggetto", SqlDbType.VarChar);
				c.Add("ArchiviazioneAutomatica", SqlDbType.VarChar);
				c.Add("Serie", SqlDbType.NVarChar);
				c.Add("FascicoloAutomatico", SqlDbType.VarChar);
				c.Add("TabellaGestionale", SqlDbType.VarChar);
				c.Add("ArchiviazioneConBarcode", SqlDbType.VarChar);
				c.Add("Registro", SqlDbType.VarChar);
			}
			ColumnCollectionSqldbtype = c;
		}
		
		/// <summary>
		/// Ritorna una BUS_CollegamentiPredefinitiCategorie_Testa_Collection in base alla query corrente.
		/// </summary>
		/// <returns>Un oggetto di tipo BUS_CollegamentiPredefinitiCategorie_Testa_Collection</returns>
		public BUS_CollegamentiPredefinitiCategorie_Testa_Collection GetCollection()
		{			
		
			return BUS_CollegamentiPredefinitiCategorie_Testa.GetByDataReader(GetSqlCommand());
		}

		public BUS_CollegamentiPredefinitiCategorie_Testa_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{			
		
			return BUS_CollegamentiPredefinitiCategorie_Testa.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		
	}
}
