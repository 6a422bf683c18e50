/*
 * Maps rows of the GDPR_ParametriCategorie table to entity objects and writes them back. Reads go
 * through a SqlCommand, built here or by GDPR_ParametriCategorie_Query, that GetByDataReader runs
 * on its own connection; GetByReaderRow turns each row into an entity with IsNew cleared. Writes
 * go through Save, which uses IsNew to choose Insert or Update; both run Verifica and bind every
 * field through AddParameters. The Decodifica readers right-join TestataProspettiva so that each
 * of its rows appears, and they mark rows with no parameter record as IsNew so that a later Save
 * inserts them.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	public class GDPR_ParametriCategorie : EntityGeneric
	{
		#region codice generato da C# Entities Generator

		/// <summary>
		/// Part of the two-column key with CodiceGruppo; null is bound as DBNull in every generated
		/// command.
		/// </summary>
		private int? _CodiceCategoria;
		private string _CodiceGruppo;
		/// <summary>
		/// Verifica caps CodiceGruppo at 50 characters and each Evento field at 1; null values
		/// pass.
		/// </summary>
		private string _EventoInserimento;
		private string _EventoVisualizzazione;
		private string _EventoModifica;
		private string _EventoCancellazione;
		private string _EventoExport;
		private string _EventoStampa;

		public int? CodiceCategoria
		{
			get
			{
				return _CodiceCategoria;
			}
			set
			{
				_CodiceCategoria = value;
			}
		}

		public string CodiceGruppo
		{
			get
			{
				return _CodiceGruppo;
			}
			set
			{
				_CodiceGruppo = value;
			}
		}

		public string EventoInserimento
		{
			get
			{
				return _EventoInserimento;
			}
			set
			{
				_EventoInserimento = value;
			}
		}

		public string EventoVisualizzazione
		{
			get
			{
				return _EventoVisualizzazione;
			}
			set
			{
				_EventoVisualizzazione = value;
			}
		}

		public string EventoModifica
		{
			get
			{
				return _EventoModifica;
			}
			set
			{
				_EventoModifica = value;
			}
		}

		public string EventoCancellazione
		{
			get
			{
				return _EventoCancellazione;
			}
			set
			{
				_EventoCancellazione = value;
			}
		}

		public string EventoExport
		{
			get
			{
				return _EventoExport;
			}
			set
			{
				_EventoExport = value;
			}
		}

		public string EventoStampa
		{
			get
			{
				return _EventoStampa;
			}
			set
			{
				_EventoStampa = value;
			}
		}

		/// <summary>
		/// A null _CodiceCategoria boxes to null, and Convert.ToInt32 turns that into 0, so callers
		/// get 0 instead of null.
		/// </summary>
		public int NN_CodiceCategoria
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CodiceCategoria);
				}
				catch
				{
					return 0;
				}
			}
		}


		/// <summary>
		/// Decides whether Save inserts or updates. The constructor sets it, GetByReaderRow clears
		/// it, and GetByReaderRowDecodifica sets it again for rows with no parameter record.
		/// </summary>
		private bool _IsNew;

		public bool IsNew
		{
			get
			{
				return _IsNew;
			}
			set
			{
				_IsNew = value;
			}
		}

		public GDPR_ParametriCategorie()
		{
			_IsNew = true;
		}

		/// <summary>
		/// Column-name constants that match the names used in the reader lookups and in the Query
		/// type dictionary.
		/// </summary>
		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceGruppo = "CodiceGruppo";
			public const string EventoInserimento = "EventoInserimento";
			public const string EventoVisualizzazione = "EventoVisualizzazione";
			public const string EventoModifica = "EventoModifica";
			public const string EventoCancellazione = "EventoCancellazione";
			public const string EventoExport = "EventoExport";
			public const string EventoStampa = "EventoStampa";
		}


		/// <summary>
		/// Looks up each column by name, so the result set must contain all eight columns. A DBNull
		/// column leaves its property at the default null, and IsNew is cleared because the row
		/// already exists.
		/// </summary>
		private static GDPR_ParametriCategorie GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			GDPR_ParametriCategorie myEntity = new GDPR_ParametriCategorie();
			if (rd["CodiceCategoria"] != System.DBNull.Value) myEntity.CodiceCategoria = (int?)(Convert.ToInt32(rd["CodiceCategoria"]));
			if (rd["CodiceGruppo"] != System.DBNull.Value) myEntity.CodiceGruppo = Convert.ToString(rd["CodiceGruppo"]);
			if (rd["EventoInserimento"] != System.DBNull.Value) myEntity.EventoInserimento = Convert.ToString(rd["EventoInserimento"]);
			if (rd["EventoVisualizzazione"] != System.DBNull.Value) myEntity.EventoVisualizzazione = Convert.ToString(rd["EventoVisualizzazione"]);
			if (rd["EventoModifica"] != System.DBNull.Value) myEntity.EventoModifica = Convert.ToString(rd["EventoModifica"]);
			if (rd["EventoCancellazione"] != System.DBNull.Value) myEntity.EventoCancellazione = Convert.ToString(rd["EventoCancellazione"]);
			if (rd["EventoExport"] != System.DBNull.Value) myEntity.EventoExport = Convert.ToString(rd["EventoExport"]);
			if (rd["EventoStampa"] != System.DBNull.Value) myEntity.EventoStampa = Convert.ToString(rd["EventoStampa"]);
			myEntity.IsNew = false;
			return myEntity;
		}


		/// <summary>
		/// Reads the whole table with no ordering and no filter.
		/// </summary>
		public static GDPR_ParametriCategorie_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM GDPR_ParametriCategorie "));
		}

		public static GDPR_ParametriCategorie_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is placed directly into the SQL text, so it must first pass
			// VerificaOrdinamento.
			return GetByDataReader(new SqlCommand("SELECT * FROM GDPR_ParametriCategorie ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM GDPR_ParametriCategorie");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM GDPR_ParametriCategorie ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Returns ColsOrder unchanged when it matches TnetSql.ORDINAMENTO_COLONNE
		/// case-insensitively and throws ArgumentException otherwise. A null or empty value is
		/// returned without being checked.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Replaces any connection already set on cmd with a new one from TnetSql.ConnectionString.
		/// Open runs before the try, so its exceptions are not rewrapped. All rows are read in
		/// order, and the finally block closes the reader and the connection on both success and
		/// failure.
		/// </summary>
		public static GDPR_ParametriCategorie_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			GDPR_ParametriCategorie_Collection myColl = new GDPR_ParametriCategorie_Collection();
			System.Data.SqlClient.SqlConnection cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool FirstRow = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// The paging total is read once, from the first row. If the column is missing
					// or not an int, the exception is swallowed and TotaleRighePerPaginazione
					// stays 0.
					if (FirstRow == true)
					{
						FirstRow = false;
						try
						{
							myColl.TotaleRighePerPaginazione = ((int)(rd["totaleRigheQuery"]));
						}
						catch
						{

						}
					}

					myColl.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both handlers rethrow a plain Exception with the same message, and the original
				// exception is kept as InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && rd.IsClosed == false) rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return myColl;
		}


		#region Collection0

		/// <summary>
		/// Adds equality filters on both key columns and returns the first match, or null when
		/// nothing matches.
		/// </summary>
		public static GDPR_ParametriCategorie GetByPk(object par_CodiceCategoria, object par_CodiceGruppo)
		{
			GDPR_ParametriCategorie_Query myQry = new GDPR_ParametriCategorie_Query();
			myQry.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
			myQry.AddWhereUguale("CodiceGruppo", par_CodiceGruppo);
			GDPR_ParametriCategorie_Collection myColl = myQry.GetCollection();
			if (myColl.Count > 0) return myColl[0];
			return null;
		}


		/// <summary>
		/// Binds all eight fields as named parameters, with a null field becoming DBNull.
		/// CodiceCategoria is typed Int and the rest NVarChar, the same types the Query constructor
		/// registers. Insert and update share this method, so both commands always carry all eight
		/// parameters.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter sqlParCodiceCategoria;
			if (_CodiceCategoria.HasValue == false)
			{
				sqlParCodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
			}
			else
			{
				sqlParCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			sqlParCodiceCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(sqlParCodiceCategoria);
			System.Data.SqlClient.SqlParameter sqlParCodiceGruppo;
			if (_CodiceGruppo == null)
			{
				sqlParCodiceGruppo = new SqlParameter("@CodiceGruppo", System.DBNull.Value);
			}
			else
			{
				sqlParCodiceGruppo = new SqlParameter("@CodiceGruppo", _CodiceGruppo);
			}
			sqlParCodiceGruppo.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParCodiceGruppo);
			System.Data.SqlClient.SqlParameter sqlParEventoInserimento;
			if (_EventoInserimento == null)
			{
				sqlParEventoInserimento = new SqlParameter("@EventoInserimento", System.DBNull.Value);
			}
			else
			{
				sqlParEventoInserimento = new SqlParameter("@EventoInserimento", _EventoInserimento);
			}
			sqlParEventoInserimento.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParEventoInserimento);
			System.Data.SqlClient.SqlParameter sqlParEventoVisualizzazione;
			if (_EventoVisualizzazione == null)
			{
				sqlParEventoVisualizzazione = new SqlParameter("@EventoVisualizzazione", System.DBNull.Value);
			}
			else
			{
				sqlParEventoVisualizzazione = new SqlParameter("@EventoVisualizzazione", _EventoVisualizzazione);
			}
			sqlParEventoVisualizzazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParEventoVisualizzazione);
			System.Data.SqlClient.SqlParameter sqlParEventoModifica;
			if (_EventoModifica == null)
			{
				sqlParEventoModifica = new SqlParameter("@EventoModifica", System.DBNull.Value);
			}
			else
			{
				sqlParEventoModifica = new SqlParameter("@EventoModifica", _EventoModifica);
			}
			sqlParEventoModifica.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParEventoModifica);
			System.Data.SqlClient.SqlParameter sqlParEventoCancellazione;
			if (_EventoCancellazione == null)
			{
				sqlParEventoCancellazione = new SqlParameter("@EventoCancellazione", System.DBNull.Value);
			}
			else
			{
				sqlParEventoCancellazione = new SqlParameter("@EventoCancellazione", _EventoCancellazione);
			}
			sqlParEventoCancellazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParEventoCancellazione);
			System.Data.SqlClient.SqlParameter sqlParEventoExport;
			if (_EventoExport == null)
			{
				sqlParEventoExport = new SqlParameter("@EventoExport", System.DBNull.Value);
			}
			else
			{
				sqlParEventoExport = new SqlParameter("@EventoExport", _EventoExport);
			}
			sqlParEventoExport.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParEventoExport);
			System.Data.SqlClient.SqlParameter sqlParEventoStampa;
			if (_EventoStampa == null)
			{
				sqlParEventoStampa = new SqlParameter("@EventoStampa", System.DBNull.Value);
			}
			else
			{
				sqlParEventoStampa = new SqlParameter("@EventoStampa", _EventoStampa);
			}
			sqlParEventoStampa.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(sqlParEventoStampa);
		}


		/// <summary>
		/// Validates lengths before building the command. The command has no connection; Insert
		/// passes it to TnetSql.ExecuteNonQuery, and other callers can run it themselves.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			System.Data.SqlClient.SqlCommand myCmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(myCmd);
			myCmd.CommandText = "INSERT INTO GDPR_ParametriCategorie(CodiceCategoria, CodiceGruppo, EventoInserimento, EventoVisualizzazione, EventoModifica, EventoCancellazione, EventoExport, EventoStampa) VALUES (@CodiceCategoria, @CodiceGruppo, @EventoInserimento, @EventoVisualizzazione, @EventoModifica, @EventoCancellazione, @EventoExport, @EventoStampa)";
			return myCmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Writes only the six Evento columns and matches the row on both key columns, so this
		/// command never changes the key. A record whose key is not in the table updates no row.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			System.Data.SqlClient.SqlCommand myCmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(myCmd);
			myCmd.CommandText = "UPDATE GDPR_ParametriCategorie SET " + "EventoInserimento = @EventoInserimento," + "EventoVisualizzazione = @EventoVisualizzazione," + "EventoModifica = @EventoModifica," + "EventoCancellazione = @EventoCancellazione," + "EventoExport = @EventoExport," + "EventoStampa = @EventoStampa" + " WHERE " + "CodiceCategoria = @CodiceCategoria" + " AND " + "CodiceGruppo = @CodiceGruppo";
			return myCmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Binds only the two key parameters and skips Verifica. A null key part becomes "= NULL",
		/// which under default ANSI_NULLS matches no row.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand myCmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter sqlParCodiceCategoria;
			if (_CodiceCategoria.HasValue == false)
			{
				sqlParCodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
			}
			else
			{
				sqlParCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			sqlParCodiceCategoria.SqlDbType = System.Data.SqlDbType.Int;
			myCmd.Parameters.Add(sqlParCodiceCategoria);
			System.Data.SqlClient.SqlParameter sqlParCodiceGruppo;
			if (_CodiceGruppo == null)
			{
				sqlParCodiceGruppo = new SqlParameter("@CodiceGruppo", System.DBNull.Value);
			}
			else
			{
				sqlParCodiceGruppo = new SqlParameter("@CodiceGruppo", _CodiceGruppo);
			}
			sqlParCodiceGruppo.SqlDbType = System.Data.SqlDbType.NVarChar;
			myCmd.Parameters.Add(sqlParCodiceGruppo);
			myCmd.CommandText = "DELETE GDPR_ParametriCategorie WHERE " + "CodiceCategoria = @CodiceCategoria" + " AND " + "CodiceGruppo = @CodiceGruppo";
			return myCmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// IsNew is not changed here, so a second call on the same object takes the same branch
		/// again.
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
		/// Makes the same insert-or-update choice as Save but returns the command without running
		/// it.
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

		/// <summary>
		/// Throws a plain Exception on the first field that is too long and checks fields in
		/// declaration order. The limits must stay in step with GetLength.
		/// </summary>
		private void Verifica()
		{
			if (_CodiceGruppo != null && _CodiceGruppo.Length > 50)
			{
				throw new Exception("Campo CodiceGruppo: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (_EventoInserimento != null && _EventoInserimento.Length > 1)
			{
				throw new Exception("Campo EventoInserimento: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (_EventoVisualizzazione != null && _EventoVisualizzazione.Length > 1)
			{
				throw new Exception("Campo EventoVisualizzazione: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (_EventoModifica != null && _EventoModifica.Length > 1)
			{
				throw new Exception("Campo EventoModifica: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (_EventoCancellazione != null && _EventoCancellazione.Length > 1)
			{
				throw new Exception("Campo EventoCancellazione: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (_EventoExport != null && _EventoExport.Length > 1)
			{
				throw new Exception("Campo EventoExport: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (_EventoStampa != null && _EventoStampa.Length > 1)
			{
				throw new Exception("Campo EventoStampa: la lunghezza eccede i 1 caratteri consentiti");
			}
		}

		/// <summary>
		/// Matches campo exactly and case-sensitively, so GetLength("codicegruppo") returns -1, as
		/// does CodiceCategoria or any unknown name. GetLength("CodiceGruppo") returns 50.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "CodiceGruppo")
			{
				return 50;
			}
			if (campo == "EventoInserimento")
			{
				return 1;
			}
			if (campo == "EventoVisualizzazione")
			{
				return 1;
			}
			if (campo == "EventoModifica")
			{
				return 1;
			}
			if (campo == "EventoCancellazione")
			{
				return 1;
			}
			if (campo == "EventoExport")
			{
				return 1;
			}
			if (campo == "EventoStampa")
			{
				return 1;
			}
			return -1;
		}
		#endregion
		#endregion
		#region Collection2

		/// <summary>
		/// Set only by the Decodifica readers and never written by insert or update; it stays ""
		/// when the joined description is NULL.
		/// </summary>
		private string _DescrizioneCategoria = "";

		public string DescrizioneCategoria
		{
			get
			{
				return _DescrizioneCategoria;
			}
			set
			{
				_DescrizioneCategoria = value;
			}
		}

		/// <summary>
		/// Selects GDPR_ParametriCategorie.*, so a TestataProspettiva row with no parameter record
		/// yields an entity whose CodiceCategoria and other columns are all null, marked IsNew.
		/// </summary>
		public static GDPR_ParametriCategorie_Collection GetAllCollectionDecodifica()
		{
			return GetByDataReaderDecodifica(new SqlCommand(" SELECT TestataProspettiva.Descrizione as DescrizioneCategoria" + ",GDPR_ParametriCategorie.*" + " FROM GDPR_ParametriCategorie RIGHT OUTER JOIN " + " TestataProspettiva ON GDPR_ParametriCategorie.CodiceCategoria = TestataProspettiva.Codice"));
		}

		/// <summary>
		/// CodiceCategoria comes from TestataProspettiva.Codice, so it is filled even for unmatched
		/// rows. The group condition sits in the ON clause, not in WHERE, so records of other
		/// groups become unmatched instead of being dropped. For example, with three
		/// TestataProspettiva rows and one parameter record for group "A", calling with "A" returns
		/// three entities sorted by Descrizione, two of them with null CodiceGruppo and IsNew set.
		/// </summary>
		public static GDPR_ParametriCategorie_Collection GetAllByCodiceGruppo(Object _CodiceGruppo)
		{
			string sql = " SELECT TestataProspettiva.Descrizione as DescrizioneCategoria " + " ,TestataProspettiva.Codice as [CodiceCategoria] " + " , GDPR_ParametriCategorie.[CodiceGruppo] " + " ,GDPR_ParametriCategorie.[EventoInserimento] " + " ,GDPR_ParametriCategorie.[EventoVisualizzazione] " + " ,GDPR_ParametriCategorie.[EventoModifica] " + " ,GDPR_ParametriCategorie.[EventoCancellazione] " + " ,GDPR_ParametriCategorie.[EventoExport] " + " ,GDPR_ParametriCategorie.[EventoStampa] " + " FROM GDPR_ParametriCategorie RIGHT OUTER JOIN " + " TestataProspettiva ON GDPR_ParametriCategorie.CodiceCategoria = TestataProspettiva.Codice and GDPR_ParametriCategorie.CodiceGruppo = @CodiceGruppo " + " order by TestataProspettiva.Descrizione ";

			System.Data.SqlClient.SqlCommand myCmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter sqlParCodiceGruppo;
			// A null argument binds DBNull, which matches no record, so every row comes back
			// unmatched.
			if (_CodiceGruppo == null)
			{
				sqlParCodiceGruppo = new SqlParameter("@CodiceGruppo", System.DBNull.Value);
			}
			else
			{
				sqlParCodiceGruppo = new SqlParameter("@CodiceGruppo", _CodiceGruppo);
			}
			sqlParCodiceGruppo.SqlDbType = System.Data.SqlDbType.NVarChar;
			myCmd.Parameters.Add(sqlParCodiceGruppo);
			myCmd.CommandText = sql;
			return GetByDataReaderDecodifica(myCmd);
		}

		/// <summary>
		/// Works the same as GetByDataReader but maps rows through GetByReaderRowDecodifica, so the
		/// result set must also carry a DescrizioneCategoria column.
		/// </summary>
		public static GDPR_ParametriCategorie_Collection GetByDataReaderDecodifica(System.Data.SqlClient.SqlCommand cmd)
		{
			GDPR_ParametriCategorie_Collection myColl = new GDPR_ParametriCategorie_Collection();
			System.Data.SqlClient.SqlConnection cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool FirstRow = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (FirstRow == true)
					{
						FirstRow = false;
						try
						{
							myColl.TotaleRighePerPaginazione = ((int)(rd["totaleRigheQuery"]));
						}
						catch
						{

						}
					}

					myColl.Add(GetByReaderRowDecodifica(rd));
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
				cn.Close();
				cn.Dispose();
			}
			return myColl;
		}

		/// <summary>
		/// A DBNull CodiceGruppo means the join found no parameter record, so IsNew is set and Save
		/// inserts. CodiceGruppo is then null until the caller sets it, and Insert would bind it as
		/// NULL.
		/// </summary>
		private static GDPR_ParametriCategorie GetByReaderRowDecodifica(System.Data.SqlClient.SqlDataReader rd)
		{
			GDPR_ParametriCategorie myEntity = GetByReaderRow(rd);
			if (rd["DescrizioneCategoria"] != System.DBNull.Value)
			{
				myEntity.DescrizioneCategoria = Convert.ToString(rd["DescrizioneCategoria"]);
			}
			if (rd["CodiceGruppo"] == System.DBNull.Value)
			{
				myEntity.IsNew = true;
			}
			return myEntity;
		}
		#endregion
	}

	/// <summary>
	/// A list of entities that also carries the paging total read from the first result row.
	/// </summary>
	[Serializable()]
	public class GDPR_ParametriCategorie_Collection : List<GDPR_ParametriCategorie>
	{
		/// <summary>
		/// Stays 0 unless the query's first row carried an int totaleRigheQuery column.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public GDPR_ParametriCategorie_Collection()
		{
		}

		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
			set
			{
				_totaleRighePerPaginazione = value;
			}
		}
	}


	/// <summary>
	/// Query builder for this table, whose results are mapped through GetByDataReader.
	/// </summary>
	public class GDPR_ParametriCategorie_Query : EntityQuery
	{

		public GDPR_ParametriCategorie_Query()
		{
			// The table is wrapped in a subquery aliased with its own name; selectTop1 limits that
			// subquery to one row.
			this.select = "SELECT * FROM (SELECT * FROM GDPR_ParametriCategorie) AS GDPR_ParametriCategorie";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM GDPR_ParametriCategorie) AS GDPR_ParametriCategorie";
			// Registers each column's SqlDbType, using the same types that AddParameters binds.
			EntityQuery_ColumnSqlDbType dicColonneParametri = new EntityQuery_ColumnSqlDbType();
			dicColonneParametri.Add("CodiceCategoria", System.Data.SqlDbType.Int);
			dicColonneParametri.Add("CodiceGruppo", System.Data.SqlDbType.NVarChar);
			dicColonneParametri.Add("EventoInserimento", System.Data.SqlDbType.NVarChar);
			dicColonneParametri.Add("EventoVisualizzazione", System.Data.SqlDbType.NVarChar);
			dicColonneParametri.Add("EventoModifica", System.Data.SqlDbType.NVarChar);
			dicColonneParametri.Add("EventoCancellazione", System.Data.SqlDbType.NVarChar);
			dicColonneParametri.Add("EventoExport", System.Data.SqlDbType.NVarChar);
			dicColonneParametri.Add("EventoStampa", System.Data.SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = dicColonneParametri;
		}

		#region Overload di GetCollection
		/// <summary>
		/// Runs the built command through GetByDataReader, so mapping, exception wrapping and
		/// connection handling match the other readers.
		/// </summary>
		public GDPR_ParametriCategorie_Collection GetCollection()
		{
			return (GDPR_ParametriCategorie.GetByDataReader(this.GetSqlCommand()));
		}
		/// <summary>
		/// TotaleRighePerPaginazione is filled only if the paged SQL returns a totaleRigheQuery
		/// column.
		/// </summary>
		public GDPR_ParametriCategorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return (GDPR_ParametriCategorie.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia)));
		}
		#endregion
	}

}
