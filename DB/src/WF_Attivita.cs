/*
 * Maps rows of the WF_Attivita table to entity objects and writes them back. The static readers
 * build SELECT commands, either as SQL text or through WF_Attivita_Query, and pass them to
 * GetByDataReader or GetByDataReaderPersonalizzato. Those open their own connection and turn each
 * row into an entity through GetByReaderRow, which marks the entity as not new. Instance methods
 * build parameterized INSERT, UPDATE and DELETE commands. The INSERT and UPDATE commands share
 * AddParameters and are preceded by the Verifica length checks. IsNew decides whether Save inserts
 * or updates, and the collection gathers the commands of all its items into one
 * TnetSql.ExecuteTransaction call.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Reflection;
namespace DB
{
	/// <summary>
	/// Entity for one WF_Attivita row: one nullable backing field per column, where null stands for
	/// a database NULL, plus an IsNew flag that tells Save whether the row already exists.
	/// </summary>
	public class WF_Attivita : EntityGeneric
	{
		private Int32? _IdAttivitaWorkFlow;
		private Int32? _IdAttivitaWorkFlowPadre;
		private string _CodiceDitta;
		private Int32? _wmt_Codice;
		private Int32? _codiceFascicolo;
		private Int32? _wmc_codice;
		private DateTime? _dataCreazione;
		private DateTime? _dataPrevistaChiusura;
		private DateTime? _dataChiusura;
		private string _CodGruppoInCarico;
		private string _UtenteChiusura;
		private string _UtenteApertura;
		private string _Stato;
		private string _NotePerRespinta;
		private string _NoteUtente;
		private Int32? _wmc_CodicePadre;
		/// <summary>
		/// True for objects built with the constructor and false for objects read by GetByReaderRow
		/// or after Save has inserted; Save and GetSaveCommand branch on it.
		/// </summary>
		private bool _IsNew;

		#region Properties
		/// <summary>
		/// <para>PK INT NULL</para>
		/// </summary>
		public Int32? IdAttivitaWorkFlow
		{
			get{return _IdAttivitaWorkFlow;}
			set{_IdAttivitaWorkFlow = value;}
		}
		/// <summary>
		/// <para>INT NULL</para>
		/// </summary>
		public Int32? IdAttivitaWorkFlowPadre
		{
			get{return _IdAttivitaWorkFlowPadre;}
			set{_IdAttivitaWorkFlowPadre = value;}
		}
		/// <summary>
		/// <para>VARCHAR(15) NULL</para>
		/// </summary>
		public string CodiceDitta
		{
			get{return _CodiceDitta;}
			set{_CodiceDitta = value;}
		}
		/// <summary>
		/// <para>INT NULL</para>
		/// </summary>
		public Int32? wmt_Codice
		{
			get{return _wmt_Codice;}
			set{_wmt_Codice = value;}
		}
		/// <summary>
		/// <para>INT NULL</para>
		/// </summary>
		public Int32? codiceFascicolo
		{
			get{return _codiceFascicolo;}
			set{_codiceFascicolo = value;}
		}
		/// <summary>
		/// <para>INT NULL</para>
		/// </summary>
		public Int32? wmc_codice
		{
			get{return _wmc_codice;}
			set{_wmc_codice = value;}
		}
		/// <summary>
		/// <para>DATETIME NULL</para>
		/// </summary>
		public DateTime? dataCreazione
		{
			get{return _dataCreazione;}
			set{_dataCreazione = value;}
		}
		/// <summary>
		/// <para>(DA TIPO DATETIME): DATETIME NULL</para>
		/// </summary>
		public string dataCreazione_Str
		{
			// Reads and writes the same _dataCreazione field as dataCreazione, converting through
			// TnetConvert, so text-bound callers and typed callers always see one value.
			get{return TnetConvert.ToDataString(_dataCreazione);}
			set{_dataCreazione = TnetConvert.ToDatetimeOrNull(value);}
		}
		/// <summary>
		/// <para>DATETIME NULL</para>
		/// </summary>
		public DateTime? dataPrevistaChiusura
		{
			get{return _dataPrevistaChiusura;}
			set{_dataPrevistaChiusura = value;}
		}
		/// <summary>
		/// <para>(DA TIPO DATETIME): DATETIME NULL</para>
		/// </summary>
		public string dataPrevistaChiusura_Str
		{
			get{return TnetConvert.ToDataString(_dataPrevistaChiusura);}
			set{_dataPrevistaChiusura = TnetConvert.ToDatetimeOrNull(value);}
		}
		/// <summary>
		/// <para>DATETIME NULL</para>
		/// </summary>
		public DateTime? dataChiusura
		{
			get{return _dataChiusura;}
			set{_dataChiusura = value;}
		}
		/// <summary>
		/// <para>(DA TIPO DATETIME): DATETIME NULL</para>
		/// </summary>
		public string dataChiusura_Str
		{
			get{return TnetConvert.ToDataString(_dataChiusura);}
			set{_dataChiusura = TnetConvert.ToDatetimeOrNull(value);}
		}
		/// <summary>
		/// <para>VARCHAR(50) NULL</para>
		/// </summary>
		public string CodGruppoInCarico
		{
			get{return _CodGruppoInCarico;}
			set{_CodGruppoInCarico = value;}
		}
		/// <summary>
		/// <para>VARCHAR(50) NULL</para>
		/// </summary>
		public string UtenteChiusura
		{
			get{return _UtenteChiusura;}
			set{_UtenteChiusura = value;}
		}
		/// <summary>
		/// <para>VARCHAR(50) NULL</para>
		/// </summary>
		public string UtenteApertura
		{
			get{return _UtenteApertura;}
			set{_UtenteApertura = value;}
		}
		/// <summary>
		/// <para>VARCHAR(1) NULL</para>
		/// </summary>
		public string Stato
		{
			get{return _Stato;}
			set{_Stato = value;}
		}
		/// <summary>
		/// <para>NVARCHAR NULL</para>
		/// </summary>
		public string NotePerRespinta
		{
			get{return _NotePerRespinta;}
			set{_NotePerRespinta = value;}
		}
		/// <summary>
		/// <para>NVARCHAR NULL</para>
		/// </summary>
		public string NoteUtente
		{
			get{return _NoteUtente;}
			set{_NoteUtente = value;}
		}
		/// <summary>
		/// <para>INT NULL</para>
		/// </summary>
		public Int32? wmc_CodicePadre
		{
			get{return _wmc_CodicePadre;}
			set{_wmc_CodicePadre = value;}
		}
		/// <summary>
		/// <para>(DA TIPO INT): PK INT NULL</para>
		/// </summary>
		public Int32 NN_IdAttivitaWorkFlow
		{
			// Convert.ToInt32 on a null boxed Int32? returns 0, so a null key reads as 0 without
			// reaching the catch; the same pattern holds for every NN_ integer property.
			get{try {return Convert.ToInt32(_IdAttivitaWorkFlow);}catch {return  (int)0;}}
		}
		/// <summary>
		/// <para>(DA TIPO INT): INT NULL</para>
		/// </summary>
		public Int32 NN_IdAttivitaWorkFlowPadre
		{
			get{try {return Convert.ToInt32(_IdAttivitaWorkFlowPadre);}catch {return  (int)0;}}
		}
		/// <summary>
		/// <para>(DA TIPO INT): INT NULL</para>
		/// </summary>
		public Int32 NN_wmt_Codice
		{
			get{try {return Convert.ToInt32(_wmt_Codice);}catch {return  (int)0;}}
		}
		/// <summary>
		/// <para>(DA TIPO INT): INT NULL</para>
		/// </summary>
		public Int32 NN_codiceFascicolo
		{
			get{try {return Convert.ToInt32(_codiceFascicolo);}catch {return  (int)0;}}
		}
		/// <summary>
		/// <para>(DA TIPO INT): INT NULL</para>
		/// </summary>
		public Int32 NN_wmc_codice
		{
			get{try {return Convert.ToInt32(_wmc_codice);}catch {return  (int)0;}}
		}
		/// <summary>
		/// <para>(DA TIPO DATE): DATETIME NULL</para>
		/// </summary>
		public DateTime NN_dataCreazione
		{
			// A null field reaches Convert.ToDateTime as a null object, which yields
			// DateTime.MinValue; 1900-01-01 is returned only if the conversion throws. The same
			// applies to the other two NN_ dates.
			get{try {return Convert.ToDateTime(_dataCreazione);}catch {return  new DateTime(1900, 1, 1);}}
		}
		/// <summary>
		/// <para>(DA TIPO DATE): DATETIME NULL</para>
		/// </summary>
		public DateTime NN_dataPrevistaChiusura
		{
			get{try {return Convert.ToDateTime(_dataPrevistaChiusura);}catch {return  new DateTime(1900, 1, 1);}}
		}
		/// <summary>
		/// <para>(DA TIPO DATE): DATETIME NULL</para>
		/// </summary>
		public DateTime NN_dataChiusura
		{
			get{try {return Convert.ToDateTime(_dataChiusura);}catch {return  new DateTime(1900, 1, 1);}}
		}
		/// <summary>
		/// <para>(DA TIPO INT): INT NULL</para>
		/// </summary>
		public Int32 NN_wmc_CodicePadre
		{
			get{try {return Convert.ToInt32(_wmc_CodicePadre);}catch {return  (int)0;}}
		}
		public bool IsNew
		{
			get{return _IsNew;}
			set{_IsNew = value;}
		}
		#endregion

		#region Constructors
		/// <summary>
		/// A freshly constructed object counts as new, so the first Save issues an INSERT.
		/// </summary>
		public WF_Attivita() {
			_IsNew = true;
		}
		/// <summary>
		/// Copies each column by name into the matching property and leaves the property null when
		/// the value is DBNull. Every one of the 16 column names must exist in the result set,
		/// otherwise the reader indexer throws. IsNew is cleared because the row already exists, so
		/// a later Save updates it.
		/// </summary>
		private static WF_Attivita GetByReaderRow(SqlDataReader rd)
		{
			WF_Attivita rowResult = new WF_Attivita();
			if (rd["IdAttivitaWorkFlow"] != DBNull.Value) {rowResult.IdAttivitaWorkFlow = Convert.ToInt32(rd["IdAttivitaWorkFlow"]);}
			if (rd["IdAttivitaWorkFlowPadre"] != DBNull.Value) {rowResult.IdAttivitaWorkFlowPadre = Convert.ToInt32(rd["IdAttivitaWorkFlowPadre"]);}
			if (rd["CodiceDitta"] != DBNull.Value) {rowResult.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);}
			if (rd["wmt_Codice"] != DBNull.Value) {rowResult.wmt_Codice = Convert.ToInt32(rd["wmt_Codice"]);}
			if (rd["codiceFascicolo"] != DBNull.Value) {rowResult.codiceFascicolo = Convert.ToInt32(rd["codiceFascicolo"]);}
			if (rd["wmc_codice"] != DBNull.Value) {rowResult.wmc_codice = Convert.ToInt32(rd["wmc_codice"]);}
			if (rd["dataCreazione"] != DBNull.Value) {rowResult.dataCreazione = Convert.ToDateTime(rd["dataCreazione"]);}
			if (rd["dataPrevistaChiusura"] != DBNull.Value) {rowResult.dataPrevistaChiusura = Convert.ToDateTime(rd["dataPrevistaChiusura"]);}
			if (rd["dataChiusura"] != DBNull.Value) {rowResult.dataChiusura = Convert.ToDateTime(rd["dataChiusura"]);}
			if (rd["CodGruppoInCarico"] != DBNull.Value) {rowResult.CodGruppoInCarico = Convert.ToString(rd["CodGruppoInCarico"]);}
			if (rd["UtenteChiusura"] != DBNull.Value) {rowResult.UtenteChiusura = Convert.ToString(rd["UtenteChiusura"]);}
			if (rd["UtenteApertura"] != DBNull.Value) {rowResult.UtenteApertura = Convert.ToString(rd["UtenteApertura"]);}
			if (rd["Stato"] != DBNull.Value) {rowResult.Stato = Convert.ToString(rd["Stato"]);}
			if (rd["NotePerRespinta"] != DBNull.Value) {rowResult.NotePerRespinta = Convert.ToString(rd["NotePerRespinta"]);}
			if (rd["NoteUtente"] != DBNull.Value) {rowResult.NoteUtente = Convert.ToString(rd["NoteUtente"]);}
			if (rd["wmc_CodicePadre"] != DBNull.Value) {rowResult.wmc_CodicePadre = Convert.ToInt32(rd["wmc_CodicePadre"]);}
			rowResult.IsNew = false;
			return rowResult;
		}
		#endregion

		#region Columns Struct
		/// <summary>
		/// Constant names identical to the table's column names, used to build filters through
		/// WF_Attivita_Query. VerificaOrdinamento reads these fields through reflection as its list
		/// of sortable columns, so adding a constant here also makes that column accepted in ORDER
		/// BY.
		/// </summary>
		public struct Columns
		{
			public const string IdAttivitaWorkFlow = "IdAttivitaWorkFlow";
			public const string IdAttivitaWorkFlowPadre = "IdAttivitaWorkFlowPadre";
			public const string CodiceDitta = "CodiceDitta";
			public const string wmt_Codice = "wmt_Codice";
			public const string codiceFascicolo = "codiceFascicolo";
			public const string wmc_codice = "wmc_codice";
			public const string dataCreazione = "dataCreazione";
			public const string dataPrevistaChiusura = "dataPrevistaChiusura";
			public const string dataChiusura = "dataChiusura";
			public const string CodGruppoInCarico = "CodGruppoInCarico";
			public const string UtenteChiusura = "UtenteChiusura";
			public const string UtenteApertura = "UtenteApertura";
			public const string Stato = "Stato";
			public const string NotePerRespinta = "NotePerRespinta";
			public const string NoteUtente = "NoteUtente";
			public const string wmc_CodicePadre = "wmc_CodicePadre";
		}
		/// <summary>
		/// Names of the string-typed date properties; they are not table columns and, being outside
		/// Columns, are rejected by VerificaOrdinamento.
		/// </summary>
		public struct ColumnsFix
		{
			public const string dataCreazione_Str = "dataCreazione_Str";
			public const string dataPrevistaChiusura_Str = "dataPrevistaChiusura_Str";
			public const string dataChiusura_Str = "dataChiusura_Str";
		}
		#endregion
		#region Static Methods
		/// <summary>
		/// Loads every row of the table with no filter and no ordering.
		/// </summary>
		public static WF_Attivita_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Attivita "));
		}
		/// <summary>
		/// The caller's ordering text is checked by VerificaOrdinamento before it is concatenated
		/// into the SQL.
		/// </summary>
		public static WF_Attivita_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Attivita ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		/// <summary>
		/// Accepts a comma-separated list where each part is a column name optionally followed by
		/// ASC or DESC, in any case. It returns the input unchanged or throws ArgumentException.
		/// For example, "wf_attivita.[Stato] desc, dataCreazione" gives the tokens
		/// "wf_attivita.[Stato]" and "desc", which pass. The prefix and brackets are then stripped
		/// to "Stato", which matches Columns.Stato, and "dataCreazione" matches as a single token.
		/// An empty string or a trailing comma produces a part with zero tokens and is rejected.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null argument is rejected here, because the Split below would otherwise fail with
			// a NullReferenceException.
			if (ColsOrder == null) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			foreach (string parte in ColsOrder.Split(','))
			{
				string[] tokens = parte.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				bool valido = tokens.Length == 1 || (tokens.Length == 2 && (tokens[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) || tokens[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)));
				if (valido)
				{
					string colonna = tokens[0];
					if (colonna.StartsWith("WF_Attivita.", StringComparison.OrdinalIgnoreCase)) colonna = colonna.Substring("WF_Attivita.".Length);
					// Brackets are stripped only when something lies between them, so "[]" stays
					// as it is and then matches no column.
					if (colonna.Length > 2 && colonna.StartsWith("[") && colonna.EndsWith("]")) colonna = colonna.Substring(1, colonna.Length - 2);
					valido = false;
					// GetFields on the struct returns its public const fields, so the match is
					// made case-insensitively against the names in Columns.
					foreach (FieldInfo campo in typeof(Columns).GetFields())
					{
						if (string.Equals(campo.Name, colonna, StringComparison.OrdinalIgnoreCase)) valido = true;
					}
				}
				if (!valido) throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
			}
			return ColsOrder;
		}
		/// <summary>
		/// Same unfiltered query as GetAllCollection, returned as a DataTable from TnetSql instead
		/// of entities.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Attivita");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Attivita ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		/// <summary>
		/// Runs the caller's command on a new connection made from TnetSql.ConnectionString and
		/// builds one entity per row through GetByReaderRow. The connection is opened before the
		/// try block, so an error from Open propagates as-is and is not wrapped. An empty result
		/// gives an empty collection.
		/// </summary>
		public static WF_Attivita_Collection GetByDataReader(SqlCommand cmd)
		{
			WF_Attivita_Collection rowColl = new WF_Attivita_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			// Only the first row is probed for a totaleRigheQuery count column. When that column
			// is missing, or is not an int, the exception is swallowed and
			// TotaleRighePerPaginazione keeps its default of 0.
			bool primaRigaLetta = true;
			try
			{
				rd = cmd.ExecuteReader();	
				while(rd.Read())
				{
					if (primaRigaLetta) {
						primaRigaLetta = false;
						try
						{
							rowColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						} catch 
						{}
					}
					rowColl.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlEx)
			{
				// Errors are rethrown as a plain Exception with the same message and the original
				// as InnerException, so callers have to inspect InnerException to see the
				// SqlException.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception Ex)
			{
				throw new Exception(Ex.Message, Ex);
			}
			finally
			{
				// Runs on success and on failure, closing the reader before the connection it
				// depends on.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return rowColl;
		}
		/// <summary>
		/// Filters on the key through WF_Attivita_Query and returns the first match, or null when
		/// no row has that key.
		/// </summary>
		public static WF_Attivita GetByPk(object par_IdAttivitaWorkFlow)
		{
			WF_Attivita_Query myQ = new WF_Attivita_Query();
			myQ.AddWhereUguale(WF_Attivita.Columns.IdAttivitaWorkFlow, par_IdAttivitaWorkFlow);
			WF_Attivita_Collection tmpColl = myQ.GetCollection();
			if (tmpColl.Count > 0) 
			{
				return tmpColl[0];
			} else 
			{
				return null;
			}
		}
		#endregion
		#region IEntity methods
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter paramIdAttivitaWorkFlow;
			if (_IdAttivitaWorkFlow == null)
			{
				paramIdAttivitaWorkFlow = new SqlParameter("@IdAttivitaWorkFlow", DBNull.Value);
			} else {
				paramIdAttivitaWorkFlow = new SqlParameter("@IdAttivitaWorkFlow", _IdAttivitaWorkFlow);
			}
			// The type is set explicitly so that a parameter holding DBNull.Value still goes to
			// SQL Server as the column's type.
			paramIdAttivitaWorkFlow.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramIdAttivitaWorkFlow);
			SqlParameter paramIdAttivitaWorkFlowPadre;
			if (_IdAttivitaWorkFlowPadre == null)
			{
				paramIdAttivitaWorkFlowPadre = new SqlParameter("@IdAttivitaWorkFlowPadre", DBNull.Value);
			} else {
				paramIdAttivitaWorkFlowPadre = new SqlParameter("@IdAttivitaWorkFlowPadre", _IdAttivitaWorkFlowPadre);
			}
			paramIdAttivitaWorkFlowPadre.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramIdAttivitaWorkFlowPadre);
			SqlParameter paramCodiceDitta;
			if (_CodiceDitta == null)
			{
				paramCodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
			} else {
				paramCodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
			}
			paramCodiceDitta.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramCodiceDitta);
			SqlParameter paramwmt_Codice;
			if (_wmt_Codice == null)
			{
				paramwmt_Codice = new SqlParameter("@wmt_Codice", DBNull.Value);
			} else {
				paramwmt_Codice = new SqlParameter("@wmt_Codice", _wmt_Codice);
			}
			paramwmt_Codice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramwmt_Codice);
			SqlParameter paramcodiceFascicolo;
			if (_codiceFascicolo == null)
			{
				paramcodiceFascicolo = new SqlParameter("@codiceFascicolo", DBNull.Value);
			} else {
				paramcodiceFascicolo = new SqlParameter("@codiceFascicolo", _codiceFascicolo);
			}
			paramcodiceFascicolo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramcodiceFascicolo);
			SqlParameter paramwmc_codice;
			if (_wmc_codice == null)
			{
				paramwmc_codice = new SqlParameter("@wmc_codice", DBNull.Value);
			} else {
				paramwmc_codice = new SqlParameter("@wmc_codice", _wmc_codice);
			}
			paramwmc_codice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_codice);
			SqlParameter paramdataCreazione;
			if (_dataCreazione == null)
			{
				paramdataCreazione = new SqlParameter("@dataCreazione", DBNull.Value);
			} else {
				paramdataCreazione = new SqlParameter("@dataCreazione", _dataCreazione);
			}
			paramdataCreazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramdataCreazione);
			SqlParameter paramdataPrevistaChiusura;
			if (_dataPrevistaChiusura == null)
			{
				paramdataPrevistaChiusura = new SqlParameter("@dataPrevistaChiusura", DBNull.Value);
			} else {
				paramdataPrevistaChiusura = new SqlParameter("@dataPrevistaChiusura", _dataPrevistaChiusura);
			}
			paramdataPrevistaChiusura.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramdataPrevistaChiusura);
			SqlParameter paramdataChiusura;
			if (_dataChiusura == null)
			{
				paramdataChiusura = new SqlParameter("@dataChiusura", DBNull.Value);
			} else {
				paramdataChiusura = new SqlParameter("@dataChiusura", _dataChiusura);
			}
			paramdataChiusura.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramdataChiusura);
			SqlParameter paramCodGruppoInCarico;
			if (_CodGruppoInCarico == null)
			{
				paramCodGruppoInCarico = new SqlParameter("@CodGruppoInCarico", DBNull.Value);
			} else {
				paramCodGruppoInCarico = new SqlParameter("@CodGruppoInCarico", _CodGruppoInCarico);
			}
			paramCodGruppoInCarico.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramCodGruppoInCarico);
			SqlParameter paramUtenteChiusura;
			if (_UtenteChiusura == null)
			{
				paramUtenteChiusura = new SqlParameter("@UtenteChiusura", DBNull.Value);
			} else {
				paramUtenteChiusura = new SqlParameter("@UtenteChiusura", _UtenteChiusura);
			}
			paramUtenteChiusura.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramUtenteChiusura);
			SqlParameter paramUtenteApertura;
			if (_UtenteApertura == null)
			{
				paramUtenteApertura = new SqlParameter("@UtenteApertura", DBNull.Value);
			} else {
				paramUtenteApertura = new SqlParameter("@UtenteApertura", _UtenteApertura);
			}
			paramUtenteApertura.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramUtenteApertura);
			SqlParameter paramStato;
			if (_Stato == null)
			{
				paramStato = new SqlParameter("@Stato", DBNull.Value);
			} else {
				paramStato = new SqlParameter("@Stato", _Stato);
			}
			paramStato.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramStato);
			SqlParameter paramNotePerRespinta;
			if (_NotePerRespinta == null)
			{
				paramNotePerRespinta = new SqlParameter("@NotePerRespinta", DBNull.Value);
			} else {
				paramNotePerRespinta = new SqlParameter("@NotePerRespinta", _NotePerRespinta);
			}
			paramNotePerRespinta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNotePerRespinta);
			SqlParameter paramNoteUtente;
			if (_NoteUtente == null)
			{
				paramNoteUtente = new SqlParameter("@NoteUtente", DBNull.Value);
			} else {
				paramNoteUtente = new SqlParameter("@NoteUtente", _NoteUtente);
			}
			paramNoteUtente.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNoteUtente);
			SqlParameter paramwmc_CodicePadre;
			if (_wmc_CodicePadre == null)
			{
				paramwmc_CodicePadre = new SqlParameter("@wmc_CodicePadre", DBNull.Value);
			} else {
				paramwmc_CodicePadre = new SqlParameter("@wmc_CodicePadre", _wmc_CodicePadre);
			}
			paramwmc_CodicePadre.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_CodicePadre);
		}
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs first, so an over-long string throws before any command is built. The
			// key is written from _IdAttivitaWorkFlow like any other column, and a null key is
			// sent as NULL.
			Verifica();
			string strInsert = "INSERT INTO WF_Attivita(" +
				"IdAttivitaWorkFlow, " +
				"IdAttivitaWorkFlowPadre, " +
				"CodiceDitta, " +
				"wmt_Codice, " +
				"codiceFascicolo, " +
				"wmc_codice, " +
				"dataCreazione, " +
				"dataPrevistaChiusura, " +
				"dataChiusura, " +
				"CodGruppoInCarico, " +
				"UtenteChiusura, " +
				"UtenteApertura, " +
				"Stato, " +
				"NotePerRespinta, " +
				"NoteUtente, " +
				"wmc_CodicePadre" +
				") VALUES (" +
				"@IdAttivitaWorkFlow, " +
				"@IdAttivitaWorkFlowPadre, " +
				"@CodiceDitta, " +
				"@wmt_Codice, " +
				"@codiceFascicolo, " +
				"@wmc_codice, " +
				"@dataCreazione, " +
				"@dataPrevistaChiusura, " +
				"@dataChiusura, " +
				"@CodGruppoInCarico, " +
				"@UtenteChiusura, " +
				"@UtenteApertura, " +
				"@Stato, " +
				"@NotePerRespinta, " +
				"@NoteUtente, " +
				"@wmc_CodicePadre" +
				")";
			// The command is returned without a connection; Insert hands it to
			// TnetSql.ExecuteNonQuery, and InsertUpdateAll and InserAll hand it to
			// TnetSql.ExecuteTransaction.
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = strInsert;
			return cmd;
		}
		public int Insert()
		{
			// Returns the affected-row count from TnetSql and leaves IsNew unchanged; only Save
			// clears it.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		public SqlCommand GetUpdateCommand()
		{
			// Every non-key column is overwritten with the current field value, so a field left
			// null writes NULL over whatever is stored. The row is matched by IdAttivitaWorkFlow.
			Verifica();
			string strUpdate = "UPDATE WF_Attivita SET " +
				"IdAttivitaWorkFlowPadre = @IdAttivitaWorkFlowPadre," +
				"CodiceDitta = @CodiceDitta," +
				"wmt_Codice = @wmt_Codice," +
				"codiceFascicolo = @codiceFascicolo," +
				"wmc_codice = @wmc_codice," +
				"dataCreazione = @dataCreazione," +
				"dataPrevistaChiusura = @dataPrevistaChiusura," +
				"dataChiusura = @dataChiusura," +
				"CodGruppoInCarico = @CodGruppoInCarico," +
				"UtenteChiusura = @UtenteChiusura," +
				"UtenteApertura = @UtenteApertura," +
				"Stato = @Stato," +
				"NotePerRespinta = @NotePerRespinta," +
				"NoteUtente = @NoteUtente," +
				"wmc_CodicePadre = @wmc_CodicePadre" +
				" WHERE " +
				"IdAttivitaWorkFlow = @IdAttivitaWorkFlow";
				SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = strUpdate;
			return cmd;
		}
		public int Update()
		{
			// Returns the affected-row count from TnetSql, so 0 means no row had this key.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{
			// Builds a parameter for the key only and skips Verifica, because no other field is
			// sent.
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramIdAttivitaWorkFlow;
			if (_IdAttivitaWorkFlow == null)
			{
				paramIdAttivitaWorkFlow = new SqlParameter("@IdAttivitaWorkFlow", DBNull.Value);
			} else {
				paramIdAttivitaWorkFlow = new SqlParameter("@IdAttivitaWorkFlow", _IdAttivitaWorkFlow);
			}
			paramIdAttivitaWorkFlow.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramIdAttivitaWorkFlow);
			cmd.CommandText = "DELETE WF_Attivita WHERE " +
				"IdAttivitaWorkFlow = @IdAttivitaWorkFlow";
			return cmd;
		}
		public int Delete()
		{
			// Deletes by key through TnetSql and leaves IsNew as it was.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		public void Save()
		{
			// IsNew is cleared only after Insert returns without throwing, so after a failed
			// insert the object stays new and a retry inserts again.
			if (IsNew) {
			Insert();
			IsNew = false;
			} else {
			Update();
			}
		}
		public SqlCommand GetSaveCommand()
		{
			// Chooses between insert and update in the same way as Save but does not change IsNew.
			if (IsNew) {
			return GetInsertCommand();
			} else {
			return GetUpdateCommand();
			}
		}
		private void Verifica()
		{
			// Lengths are checked against the VARCHAR sizes, so null or empty strings always pass.
			// For example, Stato "AB" has length 2 > 1 and throws. The NVARCHAR note fields are
			// not checked.
			if (!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15) 
			{
				throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CodGruppoInCarico) && _CodGruppoInCarico.Length > 50) 
			{
				throw new Exception("Campo CodGruppoInCarico: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_UtenteChiusura) && _UtenteChiusura.Length > 50) 
			{
				throw new Exception("Campo UtenteChiusura: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_UtenteApertura) && _UtenteApertura.Length > 50) 
			{
				throw new Exception("Campo UtenteApertura: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Stato) && _Stato.Length > 1) 
			{
				throw new Exception("Campo Stato: la lunghezza eccede i 1 caratteri consentiti");
			}
		}
		#endregion
		#region GetLength
		/// <summary>
		/// Returns the declared maximum length for a column name, compared case-sensitively. The
		/// NVARCHAR note columns give 0, and any other name, including the non-string columns,
		/// gives -1.
		/// </summary>
		public static int GetLength(string campo) 
		{
			if (campo == "CodiceDitta") {return 15;}
			if (campo == "CodGruppoInCarico") {return 50;}
			if (campo == "UtenteChiusura") {return 50;}
			if (campo == "UtenteApertura") {return 50;}
			if (campo == "Stato") {return 1;}
			if (campo == "NotePerRespinta") {return 0;}
			if (campo == "NoteUtente") {return 0;}
			return -1;
		}
		#endregion
	/// <summary>
	/// Not a table column: it is absent from Columns, AddParameters and GetByReaderRow, and it is
	/// filled only by GetByDataReaderPersonalizzato from the joined Fascicoli_Testa description.
	/// </summary>
	public string  DescrizioneFascicolo{ get; set; }

		public static int GetMax()
		{
			// isnull turns the MAX of an empty table into 0. The value is read as int, converted
			// to text and parsed back to int.
			return  Convert.ToInt32 (TnetSql.ExecuteReader ( " SELECT  isnull(max(IdAttivitaWorkFlow),0) AS massimo FROM  WF_Attivita ").Rows[0].Field<int>  (0).ToString() );
		}

		/// <summary>
		///  iTop ritorna il numero di record o tutti
		/// </summary>
		public static DB.WF_Attivita_Collection GetAllCollection_Ord(string parCodiceDitta, bool bDesc, int iTop, bool isAdministator, string par_utente, bool bAperte, bool bViewAttivitaAllUser)
		{
			
			// Builds the SQL text piece by piece. For example, iTop 10, bAperte true and bDesc
			// true, for a non-administrator, give "SELECT top 10 WF_Attivita.*, … where
			// WF_Attivita.CodiceDitta=@CodiceDitta AND Stato='A' AND CodGruppoInCarico in (…)
			// ORDER BY dataCreazione DESC".
			SqlCommand cmd = new SqlCommand();
            string sql = @"SELECT ";

            // A zero or negative iTop leaves out the TOP clause and returns every matching row;
            // because iTop is an int, only digits are concatenated.
            if (iTop > 0)
            {
                sql += " top " + iTop;
            }
			// The LEFT OUTER JOIN keeps activities with no matching Fascicoli_Testa row; their
			// DescrizioneFascicolo is DBNull and stays null on the entity.
			sql += @" WF_Attivita.*, Fascicoli_Testa.Descrizione as  DescrizioneFascicolo FROM WF_Attivita " +
			                      @" LEFT OUTER JOIN     Fascicoli_Testa ON WF_Attivita.codiceFascicolo = Fascicoli_Testa.Codice ";
			                      
			          sql+=         @"  where WF_Attivita.CodiceDitta=@CodiceDitta ";
                                    // Restricts the result to Stato 'A', the same value the
                                    // GetAperte… methods filter on.
                                    if (bAperte)
                                    {
                                        sql += " AND Stato='A'";
                                    }

                // The group restriction is skipped only when isAdministator and
                // bViewAttivitaAllUser are both true. Otherwise only rows whose CodGruppoInCarico
                // is a group linked to par_utente in Gruppi_AssociazioneUtenti are returned.
                if (!(isAdministator & bViewAttivitaAllUser)) 
                {
                    sql +=   " AND  CodGruppoInCarico in (" +
                              @" SELECT     Gruppi_Anagrafe.CodGruppo " +
                              @" FROM         Gruppi_AssociazioneUtenti INNER JOIN " +
                              @"  Gruppi_Anagrafe ON Gruppi_AssociazioneUtenti.CodGruppo = Gruppi_Anagrafe.CodGruppo " +
                              @" WHERE     (Gruppi_AssociazioneUtenti.Utente = @utente) " +
                              ")";

                    // @utente is added only in this branch, because the SQL text refers to it only
                    // here.
                    cmd.Parameters.Add("@utente", SqlDbType.VarChar).Value = par_utente;
                }

			// The ordering is fixed on dataCreazione; bDesc only chooses the direction.
			sql+=         @"    ORDER BY dataCreazione" ;
			                   if (bDesc) 
			                   {
			                       sql+=" DESC";
			                   } else
			                   {
			                        sql+=" ASC";
			                   }

			cmd.CommandText = sql; 
			// Parameters are bound by name, so @CodiceDitta can be added after the text is
			// complete.
			cmd.Parameters.Add ( "@CodiceDitta" , SqlDbType.VarChar).Value = parCodiceDitta ;
			
			// The custom reader is needed because GetByDataReader would drop the joined
			// DescrizioneFascicolo column.
			return WF_Attivita.GetByDataReaderPersonalizzato (cmd);
		}
		
		   /// <summary>
		   /// Works like GetByDataReader, with the same paging probe, error wrapping and cleanup,
		   /// and also copies DescrizioneFascicolo. The command's result must contain a
		   /// DescrizioneFascicolo column as well as all 16 table columns, otherwise the reader
		   /// indexer throws and the error is wrapped.
		   /// </summary>
		   public static DB.WF_Attivita_Collection GetByDataReaderPersonalizzato(SqlCommand cmd)
		  {
		      WF_Attivita_Collection rowColl = new WF_Attivita_Collection();
		      SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
		      SqlDataReader rd = null;
		      cmd.Connection = conn;
		      conn.Open();
		      bool primaRigaLetta = true;
		      try
		      {
		          rd = cmd.ExecuteReader();
		          while (rd.Read())
		          {
		              if (primaRigaLetta)
		              {
		                  primaRigaLetta = false;
		                  try
		                  {
		                      rowColl.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
		                  }
		                  catch
		                  {
		                  }
		              }
					  WF_Attivita row = GetByReaderRow(rd);
		              if (rd["DescrizioneFascicolo"] != DBNull.Value)
		              {row.DescrizioneFascicolo = Convert.ToString(rd["DescrizioneFascicolo"]);}
		        
		              
		              rowColl.Add(row);
		          }
		      }
		      catch (SqlException sqlEx)
		      {
		          throw new Exception(sqlEx.Message, sqlEx);
		      }
		      catch (Exception Ex)
		      {
		          throw new Exception(Ex.Message, Ex);
		      }
		      finally
		      {
		          if (rd != null && !rd.IsClosed) rd.Close();
		          conn.Close();
		          conn.Dispose();
		      }
		      return rowColl;
		  }
		   /// <summary>
		   /// aperte  - flusso-  fascicolo
		   /// </summary>
		   public static DB.WF_Attivita_Collection GetAperteByCodFascicoloCodFlusso (object par_CodiceDitta, object par_wmt_Codice,  object par_codiceFascicolo)
		   {
		      // Combines equality filters on wmt_Codice, CodiceDitta and codiceFascicolo with
		      // Stato 'A'.
		      WF_Attivita_Query myQ = new WF_Attivita_Query();
		      myQ.AddWhereUguale(WF_Attivita.Columns.wmt_Codice, par_wmt_Codice);
              myQ.AddWhereUguale(WF_Attivita.Columns.CodiceDitta, par_CodiceDitta);
              myQ.AddWhereUguale(WF_Attivita.Columns.codiceFascicolo, par_codiceFascicolo);
              myQ.AddWhereUguale(WF_Attivita.Columns.Stato, 'A');
			  return myQ.GetCollection();
		   }

		   /// <summary>
		   /// aperte  -  fascicolo flusso ed attvita
		   /// </summary>
		   public static DB.WF_Attivita_Collection GetAperteByCodFascicoloCodFlussoCodAttivita(Object par_CodiceDitta, Object par_codiceFascicolo, Object par_wmt_Codice, Object par_wmc_codice)
		   {
			   // Same filters as GetAperteByCodFascicoloCodFlusso plus wmc_codice. Its arguments
			   // come in a different order: codiceFascicolo comes before wmt_Codice here.
			   WF_Attivita_Query myQ = new WF_Attivita_Query();
			   
			   myQ.AddWhereUguale(WF_Attivita.Columns.CodiceDitta, par_CodiceDitta);
			   myQ.AddWhereUguale(WF_Attivita.Columns.codiceFascicolo , par_codiceFascicolo);

			   myQ.AddWhereUguale(WF_Attivita.Columns.wmt_Codice,  par_wmt_Codice);
			   myQ.AddWhereUguale(WF_Attivita.Columns.wmc_codice,  par_wmc_codice);
			   
			   myQ.AddWhereUguale(WF_Attivita.Columns.Stato, 'A');
			   return myQ.GetCollection();
		   }
		   
       public static WF_Attivita_Collection GetByCodFascicolo(object par_CodiceDitta, object par_codiceFascicolo)
	   {
          // Returns the activities of one codiceFascicolo within a CodiceDitta, in every Stato,
          // ordered by dataCreazione.
          WF_Attivita_Query myQ = new WF_Attivita_Query();
          myQ.AddWhereUguale(WF_Attivita.Columns.codiceFascicolo, par_codiceFascicolo);
          myQ.AddWhereUguale(WF_Attivita.Columns.CodiceDitta, par_CodiceDitta);
		  myQ.AddOrderBy(WF_Attivita.Columns.dataCreazione);
          return myQ.GetCollection();
	   }
       public static WF_Attivita_Collection GetBywmc_codice(object par_wmc_codice)
	   {
          // Filters on wmc_codice alone, so matching rows of every CodiceDitta are returned.
          WF_Attivita_Query myQ = new WF_Attivita_Query();
          myQ.AddWhereUguale(WF_Attivita.Columns.wmc_codice, par_wmc_codice);

          return myQ.GetCollection();
	   }

	}
	/// <summary>
	/// A list of entities plus the total row count that paging queries report through
	/// totaleRigheQuery.
	/// </summary>
	[Serializable()]
	public class WF_Attivita_Collection : List<WF_Attivita>
	{
        public WF_Attivita_Collection()
		{
		}
	/// <summary>
	/// Set by the readers from the first row; it stays 0 when the query has no totaleRigheQuery
	/// column.
	/// </summary>
	private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get{return _totaleRighePerPaginazione;}
			set{_totaleRighePerPaginazione = value;}
		}

		/// <summary>
		/// Builds an INSERT or an UPDATE for each item according to IsNew. All commands are built
		/// before anything runs, so a Verifica failure on any item throws before any SQL is
		/// executed. IsNew is not changed on the items afterwards.
		/// </summary>
		public void InsertUpdateAll(){
			TnetSqlCommandCollection commands = new TnetSqlCommandCollection();
			foreach(WF_Attivita rowWF_Attivita in this) {
				if (rowWF_Attivita.IsNew)
				{
					commands.AddCommand(rowWF_Attivita.GetInsertCommand());
				} else
				{
					commands.AddCommand(rowWF_Attivita.GetUpdateCommand());
				}
			}
			TnetSql.ExecuteTransaction(commands);
		}
		/// <summary>
		/// Builds an INSERT for every item whatever its IsNew value, so items read from the
		/// database are inserted again with their existing keys.
		/// </summary>
		public void InserAll(){
			TnetSqlCommandCollection commands = new TnetSqlCommandCollection();
			foreach(WF_Attivita rowWF_Attivita in this) {
				commands.AddCommand(rowWF_Attivita.GetInsertCommand());
			}
			TnetSql.ExecuteTransaction(commands);
		}
	}
}
