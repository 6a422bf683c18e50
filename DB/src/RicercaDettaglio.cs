/*
 * Maps rows of the RicercaDettaglio table, keyed on IdProgressivo plus IdTestataRicerca, to
 * RicercaDettaglio objects and writes them back with parameterized INSERT, UPDATE and DELETE
 * commands. Reads go through GetByDataReader, which opens its own connection, builds each object
 * with GetByReaderRow and fills a RicercaDettaglio_Collection; GetByPk and GetByIdTestataRicerca
 * build their filters with RicercaDettaglio_Query and come back through it too. Inserts and
 * updates call Verifica and then AddParameters before TnetSql.ExecuteNonQuery runs them. Order
 * strings are parsed against the known column list before being put into SQL. IsNew selects INSERT
 * or UPDATE in Save and GetSaveCommand.
 */
using System;

namespace DB{
    
    
    /// <summary>
    /// Has no members.
    /// </summary>
    public class RicercaDettaglio_Validation
    {

    }
    
  
public class RicercaDettaglio : EntityGeneric
{
		
    
			#region attributi 
		private int? _IdProgressivo;
		private int? _IdTestataRicerca;
		private string _Tipo;
		private string _NomeMetadato;
		private string _ElencoCategorie;
		private string _NomeCampoSistema;
		private string _Operatore;
		private string _ValoreRicerca1;
		private string _ValoreRicerca2;
		/// <summary>
		/// True for objects built with new, false for those built by GetByReaderRow; nothing in
		/// this class sets it to false after an insert.
		/// </summary>
		private bool _IsNew;

		public int? IdProgressivo { get { return _IdProgressivo; } set { _IdProgressivo = value; } }
		public int? IdTestataRicerca { get { return _IdTestataRicerca; } set { _IdTestataRicerca = value; } }
		public string Tipo { get { return _Tipo; } set { _Tipo = value; } }
		public string NomeMetadato { get { return _NomeMetadato; } set { _NomeMetadato = value; } }
		public string ElencoCategorie { get { return _ElencoCategorie; } set { _ElencoCategorie = value; } }
		public string NomeCampoSistema { get { return _NomeCampoSistema; } set { _NomeCampoSistema = value; } }
		public string Operatore { get { return _Operatore; } set { _Operatore = value; } }
		public string ValoreRicerca1 { get { return _ValoreRicerca1; } set { _ValoreRicerca1 = value; } }
		public string ValoreRicerca2 { get { return _ValoreRicerca2; } set { _ValoreRicerca2 = value; } }



        /// <summary>
        /// Boxes the nullable id before converting, so a null id gives 0; the catch also maps any
        /// conversion failure to 0.
        /// </summary>
        public int NN_IdProgressivo
		{
			get
			{
                try
                {
                    return Convert.ToInt32(_IdProgressivo);
                }
                catch
                {
                    return 0;
                }
			}
		}
        /// <summary>
        /// Same conversion as NN_IdProgressivo: a null IdTestataRicerca reads as 0.
        /// </summary>
        public int NN_IdTestataRicerca
		{
			get
			{
                try
                {
                    return Convert.ToInt32(_IdTestataRicerca);
                }
                catch
                {
                    return 0;
                }
			}
		}
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#endregion

		#region costruttori
		public RicercaDettaglio()
		{
			_IsNew = true;
		}
		

		#endregion 

		#region metodi 


		/// <summary>
		/// Builds one object from the reader's current row; DBNull columns leave the property null,
		/// and the two id columns go through Convert.ToInt32.
		/// </summary>
		private static RicercaDettaglio GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			RicercaDettaglio myEntityGeneric = new RicercaDettaglio();

			if( rd["IdProgressivo"] != System.DBNull.Value )
			{
				myEntityGeneric.IdProgressivo = Convert.ToInt32( rd["IdProgressivo"] );
			}

			if( rd["IdTestataRicerca"] != System.DBNull.Value )
			{
				myEntityGeneric.IdTestataRicerca = Convert.ToInt32( rd["IdTestataRicerca"] );
			}

			if( rd["Tipo"] != System.DBNull.Value )
			{
				myEntityGeneric.Tipo = Convert.ToString( rd["Tipo"] );
			}

			if( rd["NomeMetadato"] != System.DBNull.Value )
			{
				myEntityGeneric.NomeMetadato = Convert.ToString( rd["NomeMetadato"] );
			}

			if( rd["ElencoCategorie"] != System.DBNull.Value )
			{
				myEntityGeneric.ElencoCategorie = Convert.ToString( rd["ElencoCategorie"] );
			}

			if( rd["NomeCampoSistema"] != System.DBNull.Value )
			{
				myEntityGeneric.NomeCampoSistema = Convert.ToString( rd["NomeCampoSistema"] );
			}

			if( rd["Operatore"] != System.DBNull.Value )
			{
				myEntityGeneric.Operatore = Convert.ToString( rd["Operatore"] );
			}

			if( rd["ValoreRicerca1"] != System.DBNull.Value )
			{
				myEntityGeneric.ValoreRicerca1 = Convert.ToString( rd["ValoreRicerca1"] );
			}

			if( rd["ValoreRicerca2"] != System.DBNull.Value )
			{
				myEntityGeneric.ValoreRicerca2 = Convert.ToString( rd["ValoreRicerca2"] );
			}

			// Marks the row as stored so Save on it runs an UPDATE.
			myEntityGeneric.IsNew = false;
			

			return myEntityGeneric;
		}

		/// <summary>
		/// Checks a comma-separated ORDER BY list item by item and returns the input unchanged if
		/// all pass; null or empty also passes unchanged. Each item must be a known column name,
		/// optionally in brackets and optionally prefixed with "RicercaDettaglio.", followed by
		/// nothing or ASC/DESC, all case-insensitive. For example "[RicercaDettaglio].[Tipo] desc,
		/// IdProgressivo" passes: the brackets are removed, the prefix is stripped to leave Tipo,
		/// and desc is accepted.
		/// </summary>
		private static string VerificaOrdine(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder))
			{
				string[] colonne = { Columns.IdProgressivo, Columns.IdTestataRicerca, Columns.Tipo, Columns.NomeMetadato, Columns.ElencoCategorie, Columns.NomeCampoSistema, Columns.Operatore, Columns.ValoreRicerca1, Columns.ValoreRicerca2 };
				foreach (string parte in ColsOrder.Split(','))
				{
					string[] token = parte.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
					// An empty item, as from a trailing comma in "Tipo,", gives zero tokens, and
					// three or more words such as "Tipo DESC X" give too many; both are rejected.
					if (token.Length < 1 || token.Length > 2)
					{
						throw new ArgumentException("Ordinamento non valido", "ColsOrder");
					}
					// Brackets are removed anywhere in the name, so "[RicercaDettaglio].[Tipo]"
					// becomes "RicercaDettaglio.Tipo" before the prefix test.
					string nome = token[0].Replace("[", "").Replace("]", "");
					if (nome.StartsWith("RicercaDettaglio.", StringComparison.OrdinalIgnoreCase))
					{
						nome = nome.Substring("RicercaDettaglio.".Length);
					}
					if (!Array.Exists(colonne, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase)))
					{
						throw new ArgumentException("Ordinamento non valido", "ColsOrder");
					}
					if (token.Length == 2 && !string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
					{
						throw new ArgumentException("Ordinamento non valido", "ColsOrder");
					}
				}
			}
			return ColsOrder;
		}
		
		public static RicercaDettaglio_Collection GetAllCollection()
		{
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM RicercaDettaglio " ));
		}

		public static RicercaDettaglio_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM RicercaDettaglio ORDER BY " + VerificaOrdine(ColsOrder) + " "));
		}

		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM RicercaDettaglio" );
		}

		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM RicercaDettaglio ORDER BY " + VerificaOrdine(ColsOrder) + " ");
		}

		/// <summary>
		/// Shared reader for all collection queries: the caller's command gets a fresh connection,
		/// which is closed and disposed in finally. An empty result gives an empty collection with
		/// TotaleRighePerPaginazione 0.
		/// </summary>
		public static RicercaDettaglio_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			RicercaDettaglio_Collection myList = new RicercaDettaglio_Collection();
			System.Data.SqlClient.SqlConnection myConn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = default(System.Data.SqlClient.SqlDataReader);
			cmd.Connection = myConn;
			myConn.Open();
			bool primaRiga = true;

			try
			{
				rd = cmd.ExecuteReader();
				while( rd.Read() )
				{
					if (primaRiga)
					{
						primaRiga = false;
						try
						{
							// Only the first row is checked; a missing or non-int totaleRigheQuery
							// column is swallowed and the total stays 0.
							myList.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					myList.Add(GetByReaderRow(rd));
				}
			}

			catch (System.Data.SqlClient.SqlException SqlExc)
			{
				// Execution and read errors are rethrown as a plain Exception with the same
				// message and the original as InnerException.
				throw new Exception(SqlExc.Message,SqlExc);
			}
			catch (Exception Exc)
			{
				throw new Exception(Exc.Message,Exc);
			}
			finally
			{
				if (rd != null && rd.IsClosed == false)
				{
					rd.Close();
				}
				myConn.Close();
				myConn.Dispose();
			}

			return myList;
		}
		
		/// <summary>
		/// Filters on both key columns and returns the first match, or null when none.
		/// </summary>
		public static RicercaDettaglio GetByPk(object par_IdProgressivo,  object par_IdTestataRicerca)
		{
			RicercaDettaglio_Query query = new RicercaDettaglio_Query();

			query.AddWhereUguale("IdProgressivo", par_IdProgressivo);
			query.AddWhereUguale("IdTestataRicerca", par_IdTestataRicerca);

			RicercaDettaglio_Collection listaR;

			listaR = query.GetCollection();

			if (listaR.Count > 0)
			{
				return listaR[0];
			}

			return null;
			
		}
		
		/// <summary>
		/// Adds the nine parameters that both the INSERT and UPDATE texts use; a null value or an
		/// id without a value becomes DBNull, and each SqlDbType matches the map in
		/// RicercaDettaglio_Query.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter par_IdProgressivo;
			if (!_IdProgressivo.HasValue)
				par_IdProgressivo = new System.Data.SqlClient.SqlParameter("@IdProgressivo", System.DBNull.Value);
			else
				par_IdProgressivo = new System.Data.SqlClient.SqlParameter("@IdProgressivo", _IdProgressivo);
			par_IdProgressivo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_IdProgressivo);
			System.Data.SqlClient.SqlParameter par_IdTestataRicerca;
			if (!_IdTestataRicerca.HasValue)
				par_IdTestataRicerca = new System.Data.SqlClient.SqlParameter("@IdTestataRicerca", System.DBNull.Value);
			else
				par_IdTestataRicerca = new System.Data.SqlClient.SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
			par_IdTestataRicerca.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_IdTestataRicerca);
			System.Data.SqlClient.SqlParameter par_Tipo;
			if (_Tipo ==null)
				par_Tipo = new System.Data.SqlClient.SqlParameter("@Tipo", System.DBNull.Value);
			else
				par_Tipo = new System.Data.SqlClient.SqlParameter("@Tipo", _Tipo);
			par_Tipo.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Tipo);
			System.Data.SqlClient.SqlParameter par_NomeMetadato;
			if (_NomeMetadato ==null)
				par_NomeMetadato = new System.Data.SqlClient.SqlParameter("@NomeMetadato", System.DBNull.Value);
			else
				par_NomeMetadato = new System.Data.SqlClient.SqlParameter("@NomeMetadato", _NomeMetadato);
			par_NomeMetadato.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_NomeMetadato);
			System.Data.SqlClient.SqlParameter par_ElencoCategorie;
			if (_ElencoCategorie ==null)
				par_ElencoCategorie = new System.Data.SqlClient.SqlParameter("@ElencoCategorie", System.DBNull.Value);
			else
				par_ElencoCategorie = new System.Data.SqlClient.SqlParameter("@ElencoCategorie", _ElencoCategorie);
			par_ElencoCategorie.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_ElencoCategorie);
			System.Data.SqlClient.SqlParameter par_NomeCampoSistema;
			if (_NomeCampoSistema ==null)
				par_NomeCampoSistema = new System.Data.SqlClient.SqlParameter("@NomeCampoSistema", System.DBNull.Value);
			else
				par_NomeCampoSistema = new System.Data.SqlClient.SqlParameter("@NomeCampoSistema", _NomeCampoSistema);
			par_NomeCampoSistema.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_NomeCampoSistema);
			System.Data.SqlClient.SqlParameter par_Operatore;
			if (_Operatore ==null)
				par_Operatore = new System.Data.SqlClient.SqlParameter("@Operatore", System.DBNull.Value);
			else
				par_Operatore = new System.Data.SqlClient.SqlParameter("@Operatore", _Operatore);
			par_Operatore.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Operatore);
			System.Data.SqlClient.SqlParameter par_ValoreRicerca1;
			if (_ValoreRicerca1 ==null)
				par_ValoreRicerca1 = new System.Data.SqlClient.SqlParameter("@ValoreRicerca1", System.DBNull.Value);
			else
				par_ValoreRicerca1 = new System.Data.SqlClient.SqlParameter("@ValoreRicerca1", _ValoreRicerca1);
			par_ValoreRicerca1.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_ValoreRicerca1);
			System.Data.SqlClient.SqlParameter par_ValoreRicerca2;
			if (_ValoreRicerca2 ==null)
				par_ValoreRicerca2 = new System.Data.SqlClient.SqlParameter("@ValoreRicerca2", System.DBNull.Value);
			else
				par_ValoreRicerca2 = new System.Data.SqlClient.SqlParameter("@ValoreRicerca2", _ValoreRicerca2);
			par_ValoreRicerca2.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_ValoreRicerca2);
			
		}
		
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand mycmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(mycmd);
			// IdProgressivo is written explicitly, so the caller supplies its value.
			mycmd.CommandText = "INSERT INTO RicercaDettaglio(IdProgressivo, IdTestataRicerca, Tipo, NomeMetadato, ElencoCategorie, NomeCampoSistema, Operatore, ValoreRicerca1, ValoreRicerca2) VALUES (@IdProgressivo, @IdTestataRicerca, @Tipo, @NomeMetadato, @ElencoCategorie, @NomeCampoSistema, @Operatore, @ValoreRicerca1, @ValoreRicerca2)";
			return mycmd;
		}
		
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand mycmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(mycmd);
			// Every non-key column is overwritten, including with DBNull for null properties; the
			// two ids in the WHERE pick the row.
			mycmd.CommandText = "UPDATE RicercaDettaglio SET Tipo = @Tipo,NomeMetadato = @NomeMetadato,ElencoCategorie = @ElencoCategorie,NomeCampoSistema = @NomeCampoSistema,Operatore = @Operatore,ValoreRicerca1 = @ValoreRicerca1,ValoreRicerca2 = @ValoreRicerca2 WHERE IdProgressivo = @IdProgressivo AND IdTestataRicerca = @IdTestataRicerca";
			return mycmd;
		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		/// <summary>
		/// Builds only the two key parameters and does not call Verifica.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand mycmd = new System.Data.SqlClient.SqlCommand();
			

			System.Data.SqlClient.SqlParameter par_IdProgressivo;
			if (!_IdProgressivo.HasValue)
				par_IdProgressivo = new System.Data.SqlClient.SqlParameter("@IdProgressivo", System.DBNull.Value);
			else
				par_IdProgressivo = new System.Data.SqlClient.SqlParameter("@IdProgressivo", _IdProgressivo);
			par_IdProgressivo.SqlDbType = System.Data.SqlDbType.Int;
			mycmd.Parameters.Add(par_IdProgressivo);
			System.Data.SqlClient.SqlParameter par_IdTestataRicerca;
			if (!_IdTestataRicerca.HasValue)
				par_IdTestataRicerca = new System.Data.SqlClient.SqlParameter("@IdTestataRicerca", System.DBNull.Value);
			else
				par_IdTestataRicerca = new System.Data.SqlClient.SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
			par_IdTestataRicerca.SqlDbType = System.Data.SqlDbType.Int;
			mycmd.Parameters.Add(par_IdTestataRicerca);
			mycmd.CommandText = "DELETE RicercaDettaglio WHERE IdProgressivo = @IdProgressivo AND IdTestataRicerca = @IdTestataRicerca";
			return mycmd;
		}
		
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		/// <summary>
		/// Chooses INSERT or UPDATE from IsNew but leaves IsNew as it was, so calling Save twice on
		/// a new object runs Insert both times.
		/// </summary>
		public void Save()
		{
			if ( IsNew )
			{
				Insert();
			}
			else
			{
				Update();
			}
		}
		
		/// <summary>
		/// Builds the command Save would run without executing it or touching IsNew.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			if ( IsNew )
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
		
		/// <summary>
		/// Maximum lengths checked before a write: Tipo 1, NomeMetadato 100, Operatore 50,
		/// ValoreRicerca1 and ValoreRicerca2 250 each; null or empty values skip the check, and
		/// ElencoCategorie and NomeCampoSistema are never checked. For example Tipo "AB" throws.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Tipo))
			{
				if (_Tipo.Length > 1)
				{
					throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_NomeMetadato))
			{
				if (_NomeMetadato.Length > 100)
				{
					throw new Exception("Campo NomeMetadato: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Operatore))
			{
				if (_Operatore.Length > 50)
				{
					throw new Exception("Campo Operatore: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_ValoreRicerca1))
			{
				if (_ValoreRicerca1.Length > 250)
				{
					throw new Exception("Campo ValoreRicerca1: la lunghezza eccede i 250 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_ValoreRicerca2))
			{
				if (_ValoreRicerca2.Length > 250)
				{
					throw new Exception("Campo ValoreRicerca2: la lunghezza eccede i 250 caratteri consentiti");
				}
			}
		}
		
		/// <summary>
		/// Returns the same limits Verifica uses, 0 for the two unchecked text columns and -1 for
		/// the ids or unknown names; matching is case-sensitive.
		/// </summary>
		public static int GetLength(string campo)
		{
 			if (campo == "Tipo")
			{
				return 1;
			}
 			if (campo == "NomeMetadato")
			{
				return 100;
			}
 			if (campo == "ElencoCategorie")
			{
				return 0;
			}
 			if (campo == "NomeCampoSistema")
			{
				return 0;
			}
 			if (campo == "Operatore")
			{
				return 50;
			}
 			if (campo == "ValoreRicerca1")
			{
				return 250;
			}
 			if (campo == "ValoreRicerca2")
			{
				return 250;
			}
			return -1;
		}

		/// <summary>
		/// Returns all detail rows for one IdTestataRicerca; unlike GetByPk it returns the
		/// collection as is, so no match gives an empty collection.
		/// </summary>
		public static RicercaDettaglio_Collection GetByIdTestataRicerca(object par_IdTestataRicerca)
		{
			RicercaDettaglio_Query query = new RicercaDettaglio_Query();

			query.AddWhereUguale("IdTestataRicerca", par_IdTestataRicerca);

			return query.GetCollection();
		}

		#endregion
		
		#region struct
		/// <summary>
		/// Column-name constants; VerificaOrdine uses them as its list of allowed ORDER BY columns.
		/// </summary>
		public struct Columns
		{
			public const string IdProgressivo = "IdProgressivo";
			public const string IdTestataRicerca = "IdTestataRicerca";
			public const string Tipo = "Tipo";
			public const string NomeMetadato = "NomeMetadato";
			public const string ElencoCategorie = "ElencoCategorie";
			public const string NomeCampoSistema = "NomeCampoSistema";
			public const string Operatore = "Operatore";
			public const string ValoreRicerca1 = "ValoreRicerca1";
			public const string ValoreRicerca2 = "ValoreRicerca2";
		}
		#endregion
	}
}
