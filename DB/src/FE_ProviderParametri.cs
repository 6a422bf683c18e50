using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametri.
	/// </summary>
	public class FE_ProviderParametri : EntityGeneric
	{
		private	int?	_CodiceProvider;
		private	string	_Parametro;
		private	string	_DescrizioneParametro;
		private	string	_Tipo;
		private	string	_flCriptato;
		
		private bool	_IsNew;

		public const string C_TIPO_INVIO = "INVIO";
		public const string C_TIPO_RICEZIONE = "RICEZIONE";

		public	int?	CodiceProvider { get {return _CodiceProvider ; } set {_CodiceProvider = value ; } }
		public	string	Parametro { get {return _Parametro ; } set {_Parametro = value ; } }
		public	string	DescrizioneParametro { get {return _DescrizioneParametro ; } set {_DescrizioneParametro = value ; } }
		public	string	Tipo { get {return _Tipo ; } set {_Tipo = value ; } }
		public	string	flCriptato { get {return _flCriptato ; } set {_flCriptato = value ; } }
		
		public int	NN_CodiceProvider { get {try { return Convert.ToInt32(_CodiceProvider);} catch {return 0;}}} 

		/// <summary>
		/// True: il record e' nuovo (verra' inserito nel database al primo salvataggio).
		/// </summary>
		public bool	IsNew { get {return _IsNew ; }  set {_IsNew=value ; } }
		
		/// <summary>
		/// Costruttore.
		/// </summary>
		public FE_ProviderParametri()
		{
			_IsNew = true;
		}

		
		/// <summary>
		/// Costruirsce l'oggetto partendo dal record corrente della sqlreader.
		/// </summary>
		private static FE_ProviderParametri GetByReaderRow(SqlDataReader rd)
		{
			FE_ProviderParametri o = new FE_ProviderParametri();
			if (rd["CodiceProvider"] != System.DBNull.Value) o.CodiceProvider = Convert.ToInt32(rd["CodiceProvider"]); 
			if (rd["Parametro"] != System.DBNull.Value) o.Parametro = Convert.ToString(rd["Parametro"]); 
			if (rd["DescrizioneParametro"] != System.DBNull.Value) o.DescrizioneParametro = Convert.ToString(rd["DescrizioneParametro"]); 
			if (rd["Tipo"] != System.DBNull.Value) o.Tipo = Convert.ToString(rd["Tipo"]); 
			if (rd["flCriptato"] != System.DBNull.Value) o.flCriptato = Convert.ToString(rd["flCriptato"]); 
			o._IsNew = false;
			return o;
		}
		
		/// <summary>
		///  La funzione restituisce una lista di tutti i record di tutti i campi FE_ProviderParametri
		/// </summary>
		public static FE_ProviderParametri_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM FE_ProviderParametri ");
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		///  La funzione restituisce una lista di tutti i record di tutti i campi FE_ProviderParametri
		/// </summary>
		/// <param name="ColsOrder">Nome del campo da ordinare</param>
		public static FE_ProviderParametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM FE_ProviderParametri ORDER BY " + VerificaOrdinamento(ColsOrder) +" ");
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		/// La funzione restituisce una datatable di tutti i record di tutti i campi FE_ProviderParametri
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametri");
		}

		/// <summary>
		/// La funzione restituisce una datatable di tutti i record di tutti i campi FE_ProviderParametri
		/// </summary>
		/// <param name="ColsOrder">Nome del campo da ordinare</param>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
		    return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametri ORDER BY " + VerificaOrdinamento(ColsOrder) +" ");
		}

		/// <summary>
		/// Ammette nell'ordinamento solo nomi di campo, separatori e ASC/DESC.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/// <summary>
		/// Costruisce una collection di tutti i record restituiti dal reader.
		/// </summary>
		public static FE_ProviderParametri_Collection GetByDataReader(SqlCommand cmd)
		{
			FE_ProviderParametri_Collection coll = new FE_ProviderParametri_Collection();
      
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);	  
			SqlDataReader reader = null;
	      
			cmd.Connection = conn;
			conn.Open();

			bool firstRow = true;
			try
			{
				reader = cmd.ExecuteReader();
				while (reader.Read())
				{
					if (firstRow)
					{
						firstRow = false;
						try { coll.TotaleRighePerPaginazione = (int) reader["totaleRigheQuery"]; } catch {}
					}
					coll.Add(GetByReaderRow(reader));
				}
			}
			catch (SqlException SQLexc)
			{
				throw new Exception(SQLexc.Message, SQLexc);
			}
			catch (Exception Exc)
			{
				throw new Exception(Exc.Message, Exc);
			}

			finally
			{
				//close the reader
				if (reader != null && !reader.IsClosed)
					reader.Close();
				conn.Close();
				conn.Dispose();
			}      
			return coll;
		}

		//########################################################################################################################
		#region GetByPk

		public static FE_ProviderParametri GetByPk(object par_CodiceProvider, object par_Parametro) { 
			FE_ProviderParametri_Query qry=new FE_ProviderParametri_Query();
			qry.AddWhereUguale ("CodiceProvider", par_CodiceProvider);	
			qry.AddWhereUguale ("Parametro", par_Parametro);	FE_ProviderParametri_Collection coll = qry.GetCollection();
			if (coll.Count > 0) return coll[0];
			return null;
		}		

		#endregion
		
		//########################################################################################################################
		//########################################################################################################################
		//########################################################################################################################
		//########################################################################################################################
		//########################################################################################################################
		//########################################################################################################################
		#region Commands

		public struct Columns
		{
			public	const string	CodiceProvider		= "CodiceProvider";
			public	const string	Parametro		= "Parametro";
			public	const string	DescrizioneParametro		= "DescrizioneParametro";
			public	const string	Tipo		= "Tipo";
			public	const string	flCriptato		= "flCriptato";
		}

		/// <summary>
		/// Aggiunge i parametri necessari all esecuzione dei comandi INSERT e UPDATE
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			if (_CodiceProvider == null) param = new SqlParameter("@CodiceProvider", System.DBNull.Value); else param = new SqlParameter("@CodiceProvider", _CodiceProvider);
			param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_Parametro == null) param = new SqlParameter("@Parametro", System.DBNull.Value); else param = new SqlParameter("@Parametro", _Parametro);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			if (_DescrizioneParametro == null) param = new SqlParameter("@DescrizioneParametro", System.DBNull.Value); else param = new SqlParameter("@DescrizioneParametro", _DescrizioneParametro);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			if (_Tipo == null) param = new SqlParameter("@Tipo", System.DBNull.Value); else param = new SqlParameter("@Tipo", _Tipo);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			if (_flCriptato == null) param = new SqlParameter("@flCriptato", System.DBNull.Value); else param = new SqlParameter("@flCriptato", _flCriptato);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
		}

		/// <summary>
		/// La funzione restituisce oggetto SqlCommand contenente l'istruzione sql INSERT pronto per essere eseguito.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO FE_ProviderParametri(CodiceProvider, Parametro, DescrizioneParametro, Tipo, flCriptato) VALUES (@CodiceProvider, @Parametro, @DescrizioneParametro, @Tipo, @flCriptato)";
			return cmd;
		}
		
		/// <summary>
		/// La funzione esegue l'istruzione sql di inserimento record nel database.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		/// <summary>
		/// La funzione restituisce un oggetto SqlCommand contenente l'istruzione sql UPDATE pronto per essere eseguito.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE FE_ProviderParametri SET DescrizioneParametro = @DescrizioneParametro,Tipo = @Tipo,flCriptato = @flCriptato WHERE CodiceProvider = @CodiceProvider AND Parametro = @Parametro";
			return cmd;
		}

		/// <summary>
		/// La funzione esegue l'istruzione sql di aggiornamento record nel database.
		/// </summary>		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		/// <summary>
		/// La funzione restitusce un oggetto SqlCommand contenente l'istruzione sql DELETE pronto per essere eseguito.
		/// </summary>		
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (_CodiceProvider == null) param = new SqlParameter("@CodiceProvider", System.DBNull.Value); else param = new SqlParameter("@CodiceProvider", _CodiceProvider);
			param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_Parametro == null) param = new SqlParameter("@Parametro", System.DBNull.Value); else param = new SqlParameter("@Parametro", _Parametro);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE FE_ProviderParametri WHERE CodiceProvider = @CodiceProvider AND Parametro = @Parametro";
			return cmd;
		}

		/// <summary>
		/// La funzione esegue l'istruzione sql di cancellazione record nel database
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// La funzione esegue il comando SQL di aggiornamento record oppure di inserimento. 
		/// </summary>
		public void Save()
		{
			if (this.IsNew) 
			{
				this.Insert(); 
				this._IsNew = false;
			}
			else 
				this.Update();
		}
		
		/// <summary>
		/// La funzione esegue il comando SQL di aggiornamento record oppure di inserimento. 
		/// La funzione restituisce un oggetto SQLCommand per l'uso in transazioni.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew) 
				return this.GetInsertCommand(); 
			else 
				return this.GetUpdateCommand();
 		}
		

		/// <summary>
		/// La lunghezza eccede i caratteri consentiti
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(_Parametro) && _Parametro.Length > 50) throw new Exception("Campo Parametro: la lunghezza eccede i 50 caratteri consentiti");
			if (!String.IsNullOrEmpty(_DescrizioneParametro) && _DescrizioneParametro.Length > 50) throw new Exception("Campo DescrizioneParametro: la lunghezza eccede i 50 caratteri consentiti");
			if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 50) throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti");
			if (!String.IsNullOrEmpty(_flCriptato) && _flCriptato.Length > 1) throw new Exception("Campo flCriptato: la lunghezza eccede i 1 caratteri consentiti");
		}		

		/// <summary>
		/// Restituisce la lunghezza massima consentita dal campo
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "Parametro") return 50;
			if (campo == "DescrizioneParametro") return 50;
			if (campo == "Tipo") return 50;
			if (campo == "flCriptato") return 1;
			return -1;
		}
		
		public static FE_ProviderParametri_Collection GetAllCollectionByProvider(int par_CodiceProvider, bool bInvio)
		{
			FE_ProviderParametri_Query qry = new FE_ProviderParametri_Query();
			qry.AddWhereUguale("CodiceProvider", par_CodiceProvider);
			if(bInvio)
				qry.AddWhereUguale("Tipo", C_TIPO_INVIO);
			else
				qry.AddWhereUguale("Tipo", C_TIPO_RICEZIONE);	
			FE_ProviderParametri_Collection coll = qry.GetCollection();
			if (coll.Count > 0) return coll;
			return null;			
		}				
		#endregion
	}
}
