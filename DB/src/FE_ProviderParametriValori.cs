using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametriValori.
	/// </summary>
	public class FE_ProviderParametriValori : EntityGeneric
	{
		private	string	_DittaImprontaInf;
		private	int?	_CodiceProvider;
		private	string	_Parametro;
		private	string	_Valore;
		
		private bool	_IsNew;

		public	string	DittaImprontaInf { get {return _DittaImprontaInf ; } set {_DittaImprontaInf = value ; } }
		public	int?	CodiceProvider { get {return _CodiceProvider ; } set {_CodiceProvider = value ; } }
		public	string	Parametro { get {return _Parametro ; } set {_Parametro = value ; } }
		public	string	Valore { get {return _Valore ; } set {_Valore = value ; } }
		
		public int	NN_CodiceProvider { get {try { return Convert.ToInt32(_CodiceProvider);} catch {return 0;}}} 

		/// <summary>
		/// True: il record e' nuovo (verra' inserito nel database al primo salvataggio).
		/// </summary>
		public bool	IsNew { get {return _IsNew ; }  set {_IsNew=value ; } }
		
		/// <summary>
		/// Costruttore.
		/// </summary>
		public FE_ProviderParametriValori()
		{
			_IsNew = true;
		}

		
		/// <summary>
		/// Costruirsce l'oggetto partendo dal record corrente della sqlreader.
		/// </summary>
		private static FE_ProviderParametriValori GetByReaderRow(SqlDataReader rd)
		{
			FE_ProviderParametriValori o = new FE_ProviderParametriValori();
			if (rd["DittaImprontaInf"] != System.DBNull.Value) o.DittaImprontaInf = Convert.ToString(rd["DittaImprontaInf"]); 
			if (rd["CodiceProvider"] != System.DBNull.Value) o.CodiceProvider = Convert.ToInt32(rd["CodiceProvider"]); 
			if (rd["Parametro"] != System.DBNull.Value) o.Parametro = Convert.ToString(rd["Parametro"]); 
			if (rd["Valore"] != System.DBNull.Value) o.Valore = Convert.ToString(rd["Valore"]); 
			o._IsNew = false;
			return o;
		}
		
		/// <summary>
		///  La funzione restituisce una lista di tutti i record di tutti i campi FE_ProviderParametriValori
		/// </summary>
		public static FE_ProviderParametriValori_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM FE_ProviderParametriValori ");
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		///  La funzione restituisce una lista di tutti i record di tutti i campi FE_ProviderParametriValori
		/// </summary>
		/// <param name="ColsOrder">Nome del campo da ordinare</param>
		public static FE_ProviderParametriValori_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM FE_ProviderParametriValori ORDER BY " + VerificaOrdinamento(ColsOrder) +" ");
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		/// La funzione restituisce una datatable di tutti i record di tutti i campi FE_ProviderParametriValori
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametriValori");
		}

		/// <summary>
		/// La funzione restituisce una datatable di tutti i record di tutti i campi FE_ProviderParametriValori
		/// </summary>
		/// <param name="ColsOrder">Nome del campo da ordinare</param>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
		    return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametriValori ORDER BY " + VerificaOrdinamento(ColsOrder) +" ");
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
		public static FE_ProviderParametriValori_Collection GetByDataReader(SqlCommand cmd)
		{
			FE_ProviderParametriValori_Collection coll = new FE_ProviderParametriValori_Collection();
      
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

		public static FE_ProviderParametriValori GetByPk(object par_DittaImprontaInf, object par_CodiceProvider, object par_Parametro) { 
			FE_ProviderParametriValori_Query qry=new FE_ProviderParametriValori_Query();
			qry.AddWhereUguale ("DittaImprontaInf", par_DittaImprontaInf);	
			qry.AddWhereUguale ("CodiceProvider", par_CodiceProvider);	
			qry.AddWhereUguale ("Parametro", par_Parametro);	FE_ProviderParametriValori_Collection coll = qry.GetCollection();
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
			public	const string	DittaImprontaInf		= "DittaImprontaInf";
			public	const string	CodiceProvider		= "CodiceProvider";
			public	const string	Parametro		= "Parametro";
			public	const string	Valore		= "Valore";
		}

		/// <summary>
		/// Aggiunge i parametri necessari all esecuzione dei comandi INSERT e UPDATE
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			if (_DittaImprontaInf == null) param = new SqlParameter("@DittaImprontaInf", System.DBNull.Value); else param = new SqlParameter("@DittaImprontaInf", _DittaImprontaInf);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			if (_CodiceProvider == null) param = new SqlParameter("@CodiceProvider", System.DBNull.Value); else param = new SqlParameter("@CodiceProvider", _CodiceProvider);
			param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_Parametro == null) param = new SqlParameter("@Parametro", System.DBNull.Value); else param = new SqlParameter("@Parametro", _Parametro);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			if (_Valore == null) param = new SqlParameter("@Valore", System.DBNull.Value); else param = new SqlParameter("@Valore", _Valore);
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
			cmd.CommandText = "INSERT INTO FE_ProviderParametriValori(DittaImprontaInf, CodiceProvider, Parametro, Valore) VALUES (@DittaImprontaInf, @CodiceProvider, @Parametro, @Valore)";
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
			cmd.CommandText = "UPDATE FE_ProviderParametriValori SET Valore = @Valore WHERE DittaImprontaInf = @DittaImprontaInf AND CodiceProvider = @CodiceProvider AND Parametro = @Parametro";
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
			if (_DittaImprontaInf == null) param = new SqlParameter("@DittaImprontaInf", System.DBNull.Value); else param = new SqlParameter("@DittaImprontaInf", _DittaImprontaInf);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			if (_CodiceProvider == null) param = new SqlParameter("@CodiceProvider", System.DBNull.Value); else param = new SqlParameter("@CodiceProvider", _CodiceProvider);
			param.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_Parametro == null) param = new SqlParameter("@Parametro", System.DBNull.Value); else param = new SqlParameter("@Parametro", _Parametro);
			param.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE FE_ProviderParametriValori WHERE DittaImprontaInf = @DittaImprontaInf AND CodiceProvider = @CodiceProvider AND Parametro = @Parametro";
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
				_IsNew = false;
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
			if (!String.IsNullOrEmpty(_DittaImprontaInf) && _DittaImprontaInf.Length > 20) throw new Exception("Campo DittaImprontaInf: la lunghezza eccede i 20 caratteri consentiti");
			if (!String.IsNullOrEmpty(_Parametro) && _Parametro.Length > 50) throw new Exception("Campo Parametro: la lunghezza eccede i 50 caratteri consentiti");
			if (!String.IsNullOrEmpty(_Valore) && _Valore.Length > 500) throw new Exception("Campo Valore: la lunghezza eccede i 500 caratteri consentiti");
		}		

		/// <summary>
		/// Restituisce la lunghezza massima consentita dal campo
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "DittaImprontaInf") return 20;
			if (campo == "Parametro") return 50;
			if (campo == "Valore") return 500;
			return -1;
		}
		
		#endregion
	}
}
