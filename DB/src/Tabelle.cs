/*
 * Maps rows of the Tabelle table to Tabelle objects and back. The SQL-text queries read through
 * GetByDataReader, which builds each object with GetByReaderRow and marks it as not new. Instance
 * methods build parameterized insert, update and delete commands from the fields after Verifica
 * has checked their lengths, and Save picks insert or update from IsNew. Other queries return the
 * table codes a user or company may read or write, and any supplied ORDER BY is first checked
 * against a column whitelist. AggiornaDaGestionale copies rows from a mapped table in a business
 * database, read through TnetSql.ExecuteReaderBus, into this table's dynamic table after
 * ControlloCampiUnivoci has checked its unique fields.
 */
namespace DB {
	using System;
	using System.Collections.Generic;
    using Utility;
    using System.Data;
	using System.Data.SqlClient;
    using System.Linq;

	public class Tabelle : EntityGeneric {
		#region Constructors

		/// <summary>
		/// A new object starts as not yet saved. CaricamentoAutomaticoDatiInCategorie is set to
		/// "S", Generale and Schedulazione to "N", and Descrizione and CodiceOggettoBus to empty
		/// strings, while Codice and IdentificativoAssociazioneMultipla stay null. GetByReaderRow
		/// relies on these defaults for any column that reads as NULL.
		/// </summary>
		public Tabelle() {
			_IsNew = true;
			_Descrizione = "";
			_CaricamentoAutomaticoDatiInCategorie = "S";
			_Generale = "N";
			_Schedulazione = "N";
			_CodiceOggettoBus = "";
		}

		#endregion Constructors

		#region Private Fields

		/// <summary>
		/// Primary key, null until assigned or loaded. Insert sends it as given, so the INSERT
		/// itself does not produce the key; GetProgressivo returns the next value above the current
		/// maximum.
		/// </summary>
		private int? _Codice;

		private string _Descrizione;

		private string _CaricamentoAutomaticoDatiInCategorie;

		private string _Generale;

		private string _Schedulazione;

		private string _CodiceOggettoBus;

		/// <summary>
		/// The constructor does not set this field, so it stays null unless loaded or assigned, and
		/// AddParameters then sends DBNull.
		/// </summary>
		private string _IdentificativoAssociazioneMultipla;

		private bool _IsNew;

		#endregion Private Fields

		#region Public Methods

		/// <summary>
		/// Works like the one-argument overload, but when UsabackUp is true it points the shared
		/// static TnetSql.ConnectionString at the backup connection string for the duration of the
		/// read and restores it afterwards. GetByDataReader opens its connection from that field.
		/// Any other code using TnetSql in the meantime sees the same swapped value.
		/// </summary>
		public static Tabelle_Collection GetAllCollection_Ord(string ColsOrder, bool UsabackUp)
		{
            
            if (UsabackUp)
                TnetSql.ConnectionString = TnetSql._strConnBackUp;
            
			Tabelle_Collection oReturn =
				GetByDataReader(new SqlCommand("SELECT * FROM Tabelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
            
            if (UsabackUp)
                TnetSql.ResetStringaConnessione();
            
			return oReturn;
		}

		/// <summary>
		/// Metodo per ottenere la lista di tutte le categorie associate all'utente 
		/// passando come parametri anche il nome della ditta e l'utente
		/// </summary>
		/// <param name="par_Utente"></param>
		/// <param name="par_Ditta"></param>
		/// <returns></returns>
        public static List<int> GetTabelleBaseAssociateAUtente(object par_Utente, object par_Ditta, bool bScrittura)
		{
			// Collects the distinct codes of type 'T' rights that pass three checks at once: the
			// user's group grants read or write (DirittiGruppi), the company grants read or write
			// (DirittiDitta), and the group has read or write on that company
			// (DirittiGruppiDitta). Because of DISTINCT, a user in several groups gets each code
			// once.
			SqlCommand cmd = new SqlCommand();
            List<int> arTabelle = new List<int>();
			string strSQL = " SELECT DISTINCT DirittiGruppi.Codice as codiceCategoria " +
                " FROM         Gruppi_AssociazioneUtenti  INNER JOIN " +
                " DirittiGruppi   ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo  INNER JOIN " +
                " DirittiDitta  ON DirittiGruppi.Tipo = DirittiDitta.Tipo AND " +
                " DirittiGruppi.Codice = DirittiDitta.Codice  INNER JOIN " + 
                " DirittiGruppiDitta  ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo AND " + 
                " DirittiDitta.Ditta = DirittiGruppiDitta.CodiceDitta " +
                " WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente)  " +
                "   AND (DirittiDitta.Ditta = @Ditta) " +
                " AND (DirittiGruppi.Tipo = 'T')  " +
                "   AND (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S') " +
                " AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S') " + 
                "AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S')";
			// With bScrittura, the read-or-write tests are narrowed to write at all three levels.
			// For example, a code whose group row has Lettura='S' and Scrittura='N' is returned
			// for reading but dropped here.
			if (bScrittura == true)
				strSQL = strSQL + " AND (DirittiGruppi.Scrittura = 'S') AND (DirittiDitta.Scrittura = 'S') " +
                    "and (DirittiGruppiDitta.Scrittura = 'S') ";
			cmd.CommandText = strSQL;
			SqlParameter myParam = new SqlParameter("@Utente", par_Utente);
			myParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myParam);
			SqlParameter myParam1 = new SqlParameter("@Ditta", par_Ditta);
			myParam1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myParam1);

			DataTable miaDataTable = TnetSql.ExecuteReader(cmd);
            // A null DataTable yields an empty list rather than null, so callers can iterate
            // without checks. Convert.ToInt32 throws if a code comes back as DBNull.
            if (miaDataTable != null)
            {
                //ritorno la lista dei codici dei file
                arTabelle = miaDataTable.AsEnumerable().Select(row => Convert.ToInt32(row["codiceCategoria"])).ToList();
            }
			return arTabelle;
		}

		public static List<int> GetTabelleBaseAssociateADitta(object par_Ditta, bool bScrittura)
		{
			// Company-only version of the query above. It returns codes of type 'T' for which
			// DirittiDitta grants par_Ditta read or write, or write only when bScrittura is true.
			// No user or group rights are checked.
			SqlCommand cmd = new SqlCommand();
            List<int> arTabelle = new List<int>();
			string strSQL = "  select DISTINCT Codice as codiceCategoria  " +
                "from DirittiDitta  WHERE      (DirittiDitta.Ditta = @Ditta)    and " +
                " DirittiDitta.Tipo ='T'   AND " + 
                " (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S')";
			if (bScrittura == true)
				strSQL = strSQL + "  AND (DirittiDitta.Scrittura = 'S') ";
			cmd.CommandText = strSQL;
			
			SqlParameter myParam1 = new SqlParameter("@Ditta", par_Ditta);
			myParam1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myParam1);

			DataTable miaDataTable = TnetSql.ExecuteReader(cmd);
            if (miaDataTable != null)
            {
                //ritorno la lista dei codici dei file
                arTabelle = miaDataTable.AsEnumerable().Select(row => Convert.ToInt32(row["codiceCategoria"])).ToList();
            }
			return arTabelle;
		}

		/// <summary>
		/// Builds, but does not run, a command that deletes every Tabelle row whose CodiceDitta
		/// equals nomeDitta. A null name is sent as DBNull, and because = NULL is never true under
		/// the default ANSI_NULLS setting, that command deletes nothing.
		/// </summary>
		public SqlCommand GetDeleteCommand(string nomeDitta)
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter myParam;

            if (nomeDitta == null)
                myParam = new SqlParameter("@Ditta", System.DBNull.Value);
            else
                myParam = new SqlParameter("@Ditta", nomeDitta);

            myParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myParam);

            cmd.CommandText = "DELETE Tabelle WHERE CodiceDitta = @Ditta  ";
		
			return cmd;
		}

        /// <summary>
        /// Returns the first Tabelle whose Descrizione equals the argument, or null when none
        /// matches. If several rows share the description, only one is returned.
        /// </summary>
        public static Tabelle GetByDescrizione(
			object par_Descrizione)
		{
			Tabelle_Query q = new Tabelle_Query();

			q.AddWhereUguale("Descrizione", par_Descrizione);

			Tabelle_Collection coll = q.GetCollection();

            if ((coll.Count > 0))
            {
				return coll[0];
			}

			return null;
		}

        /// <summary>
        /// Returns only the rows whose Generale is exactly "N"; rows with NULL or any other value
        /// are left out.
        /// </summary>
        public static Tabelle_Collection GetNotGenerale()
        {
            Tabelle_Query q = new Tabelle_Query();
            
            q.AddWhereUguale("Generale", "N");
           
            return q.GetCollection();
        }

        /// <summary>
        /// The next key is MAX(Codice) + 1, so 41 gives 42. On an empty table MAX returns NULL,
        /// Field&lt;int?&gt; gives null, Convert.ToInt32 turns that into 0, and the result is 1.
        /// The value is only read, not reserved.
        /// </summary>
        public static int GetProgressivo()
        {
            return (Convert.ToInt32(TnetSql.ExecuteReader("SELECT MAX(Codice) AS massimo FROM  [Tabelle]").Rows[0].Field<int?>(0))) + 1;
        }
        #endregion Public Methods

        #region Properties

        public int? Codice
		{
			get { return _Codice; }

			set { _Codice = value; }
		}

		public string Descrizione
		{
			get { return _Descrizione; }

			set { _Descrizione = value; }
		}

		public string CaricamentoAutomaticoDatiInCategorie
		{
			get { return _CaricamentoAutomaticoDatiInCategorie; }

			set { _CaricamentoAutomaticoDatiInCategorie = value; }
		}

		public string Generale
		{
			get { return _Generale; }

			set { _Generale = value; }
		}

		public string Schedulazione
		{
			get { return _Schedulazione; }

			set { _Schedulazione = value; }
		}

		public string CodiceOggettoBus
		{
			get { return _CodiceOggettoBus; }

			set { _CodiceOggettoBus = value; }
		}

		public string IdentificativoAssociazioneMultipla
		{
			get { return _IdentificativoAssociazioneMultipla; }

			set { _IdentificativoAssociazioneMultipla = value; }
		}

		/// <summary>
		/// Non-nullable view of Codice. Convert.ToInt32 on a null int? gives 0, so an object
		/// without a key reports 0.
		/// </summary>
		public int NN_Codice
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Codice);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		/// <summary>
		/// Indica se l'entity non è stato ancora salvato.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }

			set { _IsNew = value; }
		}

		#endregion Properties

		#region Private Methods

		/// <summary>
		/// Builds one object from the current reader row. Each of the seven columns must exist in
		/// the result set, because the SqlDataReader name indexer throws for an absent one. A NULL
		/// column keeps the constructor default, so a NULL Generale stays "N". IsNew is set to
		/// false so that Save on a loaded row updates instead of inserting.
		/// </summary>
		private static Tabelle GetByReaderRow(SqlDataReader rd)
		{
			Tabelle rec = new Tabelle();
			if ((rd["Codice"] != System.DBNull.Value))
			{
				rec.Codice = Convert.ToInt32((rd["Codice"]));
			}
			if ((rd["Descrizione"] != System.DBNull.Value))
			{
				rec.Descrizione = Convert.ToString((rd["Descrizione"]));
			}
			if ((rd["CaricamentoAutomaticoDatiInCategorie"] != System.DBNull.Value))
			{
				rec.CaricamentoAutomaticoDatiInCategorie = Convert.ToString((rd["CaricamentoAutomaticoDatiInCategorie"]));
			}
			if ((rd["Generale"] != System.DBNull.Value))
			{
				rec.Generale = Convert.ToString((rd["Generale"]));
			}
			if ((rd["Schedulazione"] != System.DBNull.Value))
			{
				rec.Schedulazione = Convert.ToString((rd["Schedulazione"]));
			}
			if ((rd["CodiceOggettoBus"] != System.DBNull.Value))
			{
				rec.CodiceOggettoBus = Convert.ToString((rd["CodiceOggettoBus"]));
			}
			if ((rd["IdentificativoAssociazioneMultipla"] != System.DBNull.Value))
			{
				rec.IdentificativoAssociazioneMultipla = Convert.ToString((rd["IdentificativoAssociazioneMultipla"]));
			}
			rec.IsNew = false;
			
			return rec;
		}

		#endregion Private Methods


		public static Tabelle_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Tabelle "));
		}

		/// <summary>
		/// Ordered version of GetAllCollection. ColsOrder goes through VerificaOrdinamento before
		/// it is appended, so an invalid ordering throws ArgumentException and no query is run.
		/// </summary>
		public static Tabelle_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Tabelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns the raw rows from TnetSql.ExecuteReader as a DataTable instead of Tabelle
		/// objects, so no IsNew flag or constructor defaults apply.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Tabelle");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Tabelle ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Guards ORDER BY text that is concatenated into SQL. Each comma-separated part must name
		/// one column from Columns, optionally bracketed or prefixed with Tabelle., followed by
		/// nothing, ASC or DESC in any case. The original string is returned unchanged, so brackets
		/// and prefix reach the SQL as written. "[Tabelle].[Codice] desc, Descrizione" passes.
		/// "Codice DESC NULLS" has three tokens and "Codice;" is not a known column, so both throw
		/// ArgumentException.
		/// </summary>
		private static string VerificaOrdinamento(string colsOrder)
		{
			if (string.IsNullOrWhiteSpace(colsOrder))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");

			string[] colonne = { Columns.Codice, Columns.Descrizione, Columns.CaricamentoAutomaticoDatiInCategorie,
				Columns.Generale, Columns.Schedulazione, Columns.CodiceOggettoBus, Columns.IdentificativoAssociazioneMultipla };

			foreach (string parte in colsOrder.Split(','))
			{
				// A null separator array splits on any whitespace, and RemoveEmptyEntries drops
				// runs of spaces, so "  Codice   ASC " gives two tokens. An empty part, such as
				// one after a trailing comma, gives no tokens and is rejected.
				string[] token = parte.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length == 0 || token.Length > 2)
					throw new ArgumentException("Ordinamento non valido: " + parte.Trim(), "ColsOrder");

				// Brackets are removed anywhere in the name before the check, so "[Codice]" and
				// "Tabelle.[Codice]" both reduce to "Codice".
				string nome = token[0].Replace("[", "").Replace("]", "");
				if (nome.StartsWith("Tabelle.", StringComparison.OrdinalIgnoreCase))
					nome = nome.Substring("Tabelle.".Length);
				if (!colonne.Contains(nome, StringComparer.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido: " + parte.Trim(), "ColsOrder");

				if (token.Length == 2 && !token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase)
					&& !token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido: " + parte.Trim(), "ColsOrder");
			}

			return colsOrder;
		}

		/// <summary>
		/// Metodo per ottenere una collection di Tabelle come risultato di una query
		/// </summary>
		/// <param name="cmd"></param>
		/// <returns></returns>
		public static Tabelle_Collection GetByDataReader(SqlCommand cmd)
		{
			// Runs any SELECT over the current TnetSql.ConnectionString on its own connection,
			// which the finally block closes and disposes. The result set must carry all seven
			// Tabelle columns for GetByReaderRow.
			Tabelle_Collection coll = new Tabelle_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			
			cmd.Connection = conn;
			
			conn.Open();
            bool primoRecord = true;
            try{
                rd = cmd.ExecuteReader();
			    while (rd.Read())
			    {
                    // Only the first row is probed for a totaleRigheQuery column, whose value is
                    // stored in TotaleRighePerPaginazione. When the column is absent or not an
                    // Int32, the exception is swallowed and the property keeps its previous value.
                    if (primoRecord)
                    {
                        primoRecord = false;
                        try { coll.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlexc)
            {
                // Both handlers rethrow as a plain Exception with the same message and the
                // original as InnerException, so a caller catching SqlException directly will not
                // catch it here.
                throw new Exception(sqlexc.Message, sqlexc);
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message, exc);
            }
			finally
			{
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();	
				conn.Dispose();
			}
			
			return coll;
		}

        /// <summary>
        /// Looks up rows through Tabelle_Query by Codice and returns the first one, or null when
        /// the code does not exist.
        /// </summary>
        public static Tabelle GetByPk(
			object par_Codice)
		{
			Tabelle_Query q = new Tabelle_Query();

			q.AddWhereUguale("Codice", par_Codice);

			Tabelle_Collection coll = q.GetCollection();

            if ((coll.Count > 0))
            {
				return coll[0];
			}

			return null;
		}



		
		private void AddParameters(SqlCommand cmd)
		{
			
			SqlParameter myParam;

            if (_Codice == null)
				myParam = new SqlParameter("@Codice", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@Codice", _Codice);
			
			myParam.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myParam);	
			
            if (_Descrizione == null)
				myParam = new SqlParameter("@Descrizione", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@Descrizione", _Descrizione);
			
			myParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(myParam);
			
			
            if (_CaricamentoAutomaticoDatiInCategorie == null)
				myParam = new SqlParameter("@CaricamentoAutomaticoDatiInCategorie", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@CaricamentoAutomaticoDatiInCategorie", _CaricamentoAutomaticoDatiInCategorie);
			
			myParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(myParam);
			
			
            if (_Generale == null)
				myParam = new SqlParameter("@Generale", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@Generale", _Generale);
			
			myParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(myParam);
			
			
            if (_Schedulazione == null)
				myParam = new SqlParameter("@Schedulazione", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@Schedulazione", _Schedulazione);
			
			myParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(myParam);
			
			
            if (_CodiceOggettoBus == null)
				myParam = new SqlParameter("@CodiceOggettoBus", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@CodiceOggettoBus", _CodiceOggettoBus);
			
			myParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(myParam);
			
			
            if (_IdentificativoAssociazioneMultipla == null)
				myParam = new SqlParameter("@IdentificativoAssociazioneMultipla", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@IdentificativoAssociazioneMultipla", _IdentificativoAssociazioneMultipla);
			
			myParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(myParam);
		}

		/// <summary>
		/// Verifica runs first, so an over-long field throws before any command exists. The command
		/// has no connection and is executed by the caller or by Insert.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			//chiamata al metodo di validazione.
			Verifica();

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO Tabelle(Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione, CodiceOggettoBus, IdentificativoAssociazioneMultipla) VALUES (@Codice, @Descrizione, @CaricamentoAutomaticoDatiInCategorie, @Generale, @Schedulazione, @CodiceOggettoBus, @IdentificativoAssociazioneMultipla)";

			return cmd;
		}

		/// <summary>
		/// Runs the insert at once and returns whatever TnetSql.ExecuteNonQuery returns; IsNew is
		/// left as it is.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Updates every non-key column of the rows whose Codice matches; a null Codice matches no
		/// row.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			//chiamata al metodo di validazione.
			Verifica(); 

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			cmd.CommandText = "UPDATE Tabelle SET Descrizione = @Descrizione,CaricamentoAutomaticoDatiInCategorie = @CaricamentoAutomaticoDatiInCategorie,Generale = @Generale,Schedulazione = @Schedulazione,CodiceOggettoBus = @CodiceOggettoBus,IdentificativoAssociazioneMultipla = @IdentificativoAssociazioneMultipla WHERE Codice = @Codice";

			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Deletes the rows whose Codice equals this object's; a null Codice sent as DBNull deletes
		/// nothing.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter myParam;

			 if (_Codice == null)
				myParam = new SqlParameter("@Codice", System.DBNull.Value);
			else 
				myParam = new SqlParameter("@Codice", _Codice);

			myParam.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myParam);

			cmd.CommandText = "DELETE Tabelle WHERE Codice = @Codice";
			
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// IsNew decides the statement: true inserts and false updates. Neither path changes IsNew,
		/// so it stays as the constructor, GetByReaderRow or the caller set it.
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
		/// Makes the same choice as Save but returns the command without running it; Verifica has
		/// already run inside the chosen builder.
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
		/// Enforces the same maximum lengths that GetLength reports; null or empty values pass.
		/// Generale = "SN" has length 2, which exceeds 1, and throws, while a Descrizione of
		/// exactly 100 characters passes.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 100)
			{
				throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_CaricamentoAutomaticoDatiInCategorie) && _CaricamentoAutomaticoDatiInCategorie.Length > 1)
			{
				throw new Exception("Campo CaricamentoAutomaticoDatiInCategorie: la lunghezza eccede i 1 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Generale) && _Generale.Length > 1)
			{
				throw new Exception("Campo Generale: la lunghezza eccede i 1 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Schedulazione) && _Schedulazione.Length > 1)
			{
				throw new Exception("Campo Schedulazione: la lunghezza eccede i 1 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_CodiceOggettoBus) && _CodiceOggettoBus.Length > 16)
			{
				throw new Exception("Campo CodiceOggettoBus: la lunghezza eccede i 16 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_IdentificativoAssociazioneMultipla) && _IdentificativoAssociazioneMultipla.Length > 500)
			{
				throw new Exception("Campo IdentificativoAssociazioneMultipla: la lunghezza eccede i 500 caratteri consentiti");
			}
		}

		/// <summary>
		/// Returns the maximum length for a column name matched case-sensitively, so "Descrizione"
		/// gives 100. Codice, differently cased names and unknown names give -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "Descrizione")
				return 100;
			if (campo == "CaricamentoAutomaticoDatiInCategorie")
				return 1;
			if (campo == "Generale")
				return 1;
			if (campo == "Schedulazione")
				return 1;
			if (campo == "CodiceOggettoBus")
				return 16;
			if (campo == "IdentificativoAssociazioneMultipla")
				return 500;
			return -1;
		}

        /// <summary>
        /// Reloads this table's dynamic rows from the linked business table for AziendaBusiness. It
        /// reads the link and then the field mappings, and requires a mapped primary-key field. It
        /// builds a SELECT over the mapped columns, with a WHERE made from the link filter, the
        /// company column and an optional key value. It then checks unique fields, deletes the
        /// dynamic rows via lstFiltri and inserts one row per source row. It returns false with
        /// sErrore set at the first failure. ValoreFiltroChiave must not be null; a blank value
        /// means no key filter.
        /// </summary>
        public bool AggiornaDaGestionale(string AziendaBusiness,string CodiceDittaBF, string ValoreFiltroChiave, List<ClsFiltroGenerico> lstFiltri, bool bTestEsistenza, out string sErrore)
        {
            sErrore = "";            

            BUS_LinkTabBaseTabGestionale lnkTabella = BUS_LinkTabBaseTabGestionale.GetByPk(AziendaBusiness, this.Codice);
            if (lnkTabella == null)
            {
                // Without a link between this table and a business table for AziendaBusiness there
                // is nothing to read from.
                sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreGenericoNoarg);
                return false;
            }

            string strSQL = "SELECT A.CodCampoTabBase, A.CampoTabellaGestionale,C.Nome,C.Tipo,  C.ValDefault, C.ChiavePrimaria, C.Autoincrementante,C.CampoOggettoBus " +
                " FROM BUS_LinkCampiTabBaseCampiGestionale A JOIN CampiTabella C on  A.CodTabBase=C.CodTabella AND A.CodCampoTabBase=C.CodCampo " +
                " where A.AziendaBusiness=@AziendaBusiness AND A.CodTabBase=@CodTabBase ";

            SqlCommand cmd_Colonne_Tabelle;       
            cmd_Colonne_Tabelle = new SqlCommand { CommandText = strSQL };
            
            SqlParameter prmAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd_Colonne_Tabelle.Parameters.Add(prmAziendaBusiness);

            SqlParameter prmCodiceTabella = new SqlParameter("@CodTabBase", this.Codice);
            prmCodiceTabella.SqlDbType = SqlDbType.Int;
            cmd_Colonne_Tabelle.Parameters.Add(prmCodiceTabella);
                            
            // Each row maps a field of this table (CodCampoTabBase) to a column of the business
            // table (CampoTabellaGestionale), with the field's Nome, Tipo and ChiavePrimaria taken
            // from CampiTabella. With no rows there is nothing to copy.
            DataTable dtCampiTabella_TabellaGestionale_DescrDatiAssociabili = TnetSql.ExecuteReader(cmd_Colonne_Tabelle);
            if (dtCampiTabella_TabellaGestionale_DescrDatiAssociabili == null)
            {
                sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_BusTabLinkCampi_1Arg);
                return false;
            }
            if (dtCampiTabella_TabellaGestionale_DescrDatiAssociabili.Rows.Count == 0)
            {
                sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_BusTabLinkCampi_1Arg);
                return false;
            }
            //devo verificare che sia stato impostato il campo chiave
            string sFiltro = "ChiavePrimaria = 'S'";
            // The first mapped key field is kept in dr[0] and used by the key filter and the
            // lstFiltri entry below. dr is reassigned inside the row loop, so those uses must come
            // before it.
            DataRow[] dr = dtCampiTabella_TabellaGestionale_DescrDatiAssociabili.Select(sFiltro);
            if (dr.GetLength(0) == 0)
            {
                sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreGenericoToArg);
                return false;
            }

            List<SqlParameter> listParams = new List<SqlParameter>();
            string sColonneInteresse = String.Join(",", dtCampiTabella_TabellaGestionale_DescrDatiAssociabili.AsEnumerable()
                .Select(r => r.Field<string>("CampoTabellaGestionale")).ToArray());

            // The column list holds the mapped business columns, then the company code as a
            // parameter when the table is not general (Generale "N"), then the constant 'S'. The
            // per-field loop below reads source values only by mapped column name.
            string sSelect = "SELECT " + sColonneInteresse;
            if (Generale == "N")
            {
                sSelect += ", @CodiceDittaBF";

                // A null CodiceDittaBF is sent as an empty string.
                SqlParameter prmCodiceDittaBF = new SqlParameter("@CodiceDittaBF", CodiceDittaBF ?? "");
                prmCodiceDittaBF.SqlDbType = SqlDbType.VarChar;
                listParams.Add(prmCodiceDittaBF);
            }
            sSelect += ", 'S'"; //li carico come se fossero importati

            // The business table name is bracketed. The link's FiltroWhere, which must not be
            // null, is added as raw SQL in parentheses, so an OR inside it stays grouped ahead of
            // the AND conditions added later.
            string sFrom = " From [" + lnkTabella.TabellaGestionale + "] ";

            string sWhere = "";
            if (lnkTabella.FiltroWhere.Trim() != string.Empty)
                sWhere = " Where (" + lnkTabella.FiltroWhere + ")";

            // The BUS_Ditte record for CodiceDittaBF supplies DittaBusiness, the value compared
            // with the business table's company column.
            BUS_Ditte ditta = BUS_Ditte.GetByDittaBed(CodiceDittaBF);
            
            // Each extra condition either starts the clause or is joined with AND. FiltroWhere
            // "Attivo=1", company column "Ditta" and key column "Cod" give " Where (Attivo=1) AND
            // Ditta=@CampoCodiceDittaGestionale AND Cod=@ValoreFiltroChiave".
            if (lnkTabella.CampoCodiceDittaGestionale != string.Empty)
            {
                if (sWhere == "")
                    sWhere += " Where ";
                else
                    sWhere += " AND ";
                sWhere += lnkTabella.CampoCodiceDittaGestionale + "=@CampoCodiceDittaGestionale";

                SqlParameter prmCodDitta = new SqlParameter("@CampoCodiceDittaGestionale", ditta.DittaBusiness);
                prmCodDitta.SqlDbType = SqlDbType.VarChar;
                listParams.Add(prmCodDitta);
            }
                        
            if (ValoreFiltroChiave.Trim() != string.Empty)
            {
                if (sWhere == "")
                    sWhere += " Where ";
                else
                    sWhere += " AND ";
                sWhere += dr[0]["CampoTabellaGestionale"].ToString() + "=@ValoreFiltroChiave";

                SqlParameter prmFiltroChiave = new SqlParameter("@ValoreFiltroChiave", ValoreFiltroChiave);
                // The parameter type comes from the key field's Tipo letter, so the comparison
                // with the business column uses a matching SQL type.
                prmFiltroChiave.SqlDbType = ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF(dr[0]["Tipo"].ToString());          
                listParams.Add(prmFiltroChiave);
            }

            // This command carries the filter parameters into ControlloCampiUnivoci, which runs
            // its duplicate checks with the same WHERE. Its CommandText is replaced with the final
            // SELECT only afterwards.
            SqlCommand cmd = new SqlCommand();
            //aggiungo i parametri per i filtri
            if (listParams.Count > 0)
            {
                foreach (SqlParameter param in listParams)
                {
                    cmd.Parameters.Add(param);
                }
            }

            //controllo i campi univoci
            if (!ControlloCampiUnivoci(AziendaBusiness,sWhere, cmd, out sErrore))
                return false;

            // The key value is also added to lstFiltri as an equality filter on the key field's
            // Nome, so the delete below receives it too. lstFiltri is the caller's list and keeps
            // this entry afterwards.
            if (ValoreFiltroChiave.Trim() != string.Empty)
            {
                //aggiungo anche il filtro valore chiave agli altri filtri all'oggetto che contiene la lista dei filtri
                ClsFiltroGenerico oFiltroGenerico = new ClsFiltroGenerico();
                oFiltroGenerico.Operatore = "=";
                oFiltroGenerico.Valore = ValoreFiltroChiave;
                oFiltroGenerico.Tipo = Utility.Tipo.GetTipoGenericByLettera(dr[0]["Tipo"].ToString());
                oFiltroGenerico.NomeFiltro = Convert.ToString(dr[0]["Nome"]);
                lstFiltri.Add(oFiltroGenerico);
            }


            //devo cancellare la riga della tabella dinamica
            EntityDinamica.DeleteTabDinamicaTabBase(this.Codice.Value, lstFiltri);

            //forma la query
            strSQL = sSelect + sFrom + sWhere;

            // The delete above has already run when this SELECT executes. If the business read
            // returns null, no rows are inserted and the method still returns true.
            cmd.CommandText = strSQL;

            //carico la tabella di origine
            DataTable dtDatiTabellaOrigine = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
            // Every field in this table's field definitions, mapped or not, gets a value in each
            // inserted row.
            CampiTabella_Collection collCampiTabDinamiche = CampiTabella.GetByCodice(this.Codice.Value);

            //for con righe di dtDatiTabellaOrigine
            if (dtDatiTabellaOrigine != null)
            {
                foreach (DataRow row in dtDatiTabellaOrigine.Rows)
                {
                    List<ClsValoriCorpoTabellaBase> listValoriCampi = new List<ClsValoriCorpoTabellaBase>();
                    foreach (CampiTabella campo in collCampiTabDinamiche)
                    {
                        ClsValoriCorpoTabellaBase valoriCampi = new ClsValoriCorpoTabellaBase();
                        // Each field starts from its ValDefault. A mapped column present in the
                        // result replaces it with the source value as text. Then Importato is
                        // forced to "S" and, for non-general tables, CodiceDitta to CodiceDittaBF.
                        // An unmapped field with ValDefault "0" stays "0".
                        valoriCampi.Valore = campo.ValDefault;
                        string _sColonneTabellaDinamica = string.Empty;

                        sFiltro = "CodCampoTabBase=" + campo.CodCampo.Value.ToString();
                        dr = dtCampiTabella_TabellaGestionale_DescrDatiAssociabili.Select(sFiltro);
                        if (dr.GetLength(0) > 0)
                        {
                            _sColonneTabellaDinamica = dr[0]["CampoTabellaGestionale"].ToString();
                        }
                       
                        //mettere il valore del campo
                        if (_sColonneTabellaDinamica != string.Empty && dtDatiTabellaOrigine.Columns.Contains(_sColonneTabellaDinamica))
                        {
                            valoriCampi.Valore = row[_sColonneTabellaDinamica].ToString();
                        }

                        if(campo.Nome.Equals("Importato"))
                        {
                            valoriCampi.Valore = "S";
                        }

                        if (campo.Nome.Equals("CodiceDitta") && Generale == "N")
                        {
                            valoriCampi.Valore = CodiceDittaBF;
                        }

                        valoriCampi.RecordCampiTabella = campo;
                        
                        //aggiungo alla lista dei valori)
                        listValoriCampi.Add(valoriCampi);
                    }
                    // bTestEsistenza is passed to the insert unchanged. The first failing row
                    // appends its message to sErrore and ends the loop with false.
                    try
                    {
                        //inserisco il record nella tabella dinamica
                        EntityDinamica.InsertTabDinamicaTabelleBase(this.Codice.Value, listValoriCampi, bTestEsistenza);
                    }
                    catch (Exception ex)
                    {
                        sErrore += "Attenzione Errore nel caricamento dei dati. Err:" + ex.Message;
                        return false;
                    }
                }
            }                        
            return true;
        }

        /// <summary>
        /// Runs two checks before a reload. First, any unique, visible, non-autoincrement field
        /// with no mapping for AziendaBusiness fails, because the LEFT JOIN leaves A.CodTabBase
        /// NULL for it. Second, each mapped unique field's business column is grouped under the
        /// caller's WHERE, and any returned group means a value appears more than once.
        /// </summary>
        private bool ControlloCampiUnivoci(string AziendaBusiness, string WhereGestionale, SqlCommand cmdC, out string sErrore)
        {
            sErrore = string.Empty;

            //recupero i campi univoci della tabella per i quali non è ancora stato impostato un mapping
            string query = "SELECT C.Nome " +
                            "FROM CampiTabella C LEFT JOIN BUS_LinkCampiTabBaseCampiGestionale A ON A.CodTabBase=C.CodTabella AND A.CodCampoTabBase=C.CodCampo " +
                            "AND A.AziendaBusiness=@AziendaBusiness " +
                            "WHERE C.CodTabella=@CodTabBase AND C.Univoco='S'  AND C.Visibile='S' AND C.Autoincrementante='N' " +
                            "AND A.CodTabBase IS NULL ";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = query;

            SqlParameter prmAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);
            prmAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prmAziendaBusiness);

            SqlParameter prmCodiceTabella = new SqlParameter("@CodTabBase", this.Codice);
            prmCodiceTabella.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prmCodiceTabella);

            DataTable dtCampiUnivoci_senza_link = TnetSql.ExecuteReader(cmd);

            // A null result here does not count as an error, unlike in the duplicate check below.
            if (dtCampiUnivoci_senza_link != null && dtCampiUnivoci_senza_link.Rows.Count>0)
            {
                sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreCampoUnivocoDaMappare);
                return false;
            }

            //recupero dalla tabella base
            query = "SELECT T.Nome, AT.TabellaGestionale, A.CampoTabellaGestionale FROM BUS_LinkCampiTabBaseCampiGestionale A JOIN CampiTabella T ON A.CodTabBase=T.CodTabella AND A.CodCampoTabBase=T.CodCampo " +
                            "JOIN BUS_LinkTabBaseTabGestionale AT ON A.AziendaBusiness=AT.AziendaBusiness AND A.CodTabBase=AT.CodTabBase " +
                            "WHERE A.AziendaBusiness=@AziendaBusiness AND A.CodTabBase=@CodTabBase AND T.Univoco='S'  AND T.Visibile='S' AND T.Autoincrementante='N'";

            // Reuses cmd with its @AziendaBusiness and @CodTabBase parameters; only the text
            // changes.
            cmd.CommandText = query;

            DataTable dtCampiUnivoci = TnetSql.ExecuteReader(cmd);

            if(dtCampiUnivoci != null)
            {
                foreach(DataRow tabellaUnivoca in dtCampiUnivoci.Rows)
                {
                    // Values A, A, B in the column under the WHERE give one group, A with count 2,
                    // so one row comes back and the check fails. cmdC is the caller's command, so
                    // its parameters fill the WHERE and its CommandText is overwritten here.
                    query = "SELECT COUNT([" + tabellaUnivoca["CampoTabellaGestionale"] + "]) FROM [" + tabellaUnivoca["TabellaGestionale"] + "]" + WhereGestionale +
                            " GROUP BY [" + tabellaUnivoca["CampoTabellaGestionale"] + "] HAVING COUNT(*) > 1";
                    cmdC.CommandText = query;
                    dtCampiUnivoci_senza_link = TnetSql.ExecuteReaderBus(cmdC, AziendaBusiness);

                    // A null result is reported with the same error as a duplicate.
                    if (dtCampiUnivoci_senza_link == null)
                    {
                        sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreCampoUnivocoNoUnivoco , tabellaUnivoca["CampoTabellaGestionale"].ToString(), tabellaUnivoca["TabellaGestionale"].ToString());
                        return false;
                    }
                    if (dtCampiUnivoci_senza_link.Rows.Count > 0)
                    {
                        sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreCampoUnivocoNoUnivoco, tabellaUnivoca["CampoTabellaGestionale"].ToString(), tabellaUnivoca["TabellaGestionale"].ToString());
                        return false;
                    }
                }
            }       

            return true;
        }

        #region Query

        /// <summary>
        /// Column names of Tabelle; VerificaOrdinamento uses them as its whitelist of sortable
        /// columns.
        /// </summary>
        public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string CaricamentoAutomaticoDatiInCategorie = "CaricamentoAutomaticoDatiInCategorie";
			public const string Generale = "Generale";
			public const string Schedulazione = "Schedulazione";
			public const string CodiceOggettoBus = "CodiceOggettoBus";
			public const string IdentificativoAssociazioneMultipla = "IdentificativoAssociazioneMultipla";
		} 

		#endregion Query

        /// <summary>
        /// Loads the rows whose Codice is in the given list, through Tabelle_Query.AddWhereIn.
        /// </summary>
        public static Tabelle_Collection GetTabelleByCodici(List<object> tabelle)
        {
            Tabelle_Query query = new Tabelle_Query();
            query.AddWhereIn("Codice", tabelle.ToArray());
            return query.GetCollection();
        }
        #region Metodi per l'importazione da Bustabella

        /// <summary>
        /// ottiene il datatable con le tabelle base non legate a una determinata 
        /// categoria di MultiFile
        /// </summary>
        /// <param name="par_CodiceCategoria"></param>
        /// <returns></returns>
        public static DataTable GetTabelleNonLegateACategoria(int par_CodiceCategoria)
        {
            // The RIGHT JOIN keeps every Tabelle row, and the join matches only links for the
            // given category, so M.CodiceTabBase IS NULL leaves the tables not linked to it. With
            // tables 1, 2 and 3 and only 2 linked to the category, the result is 1 and 3.
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = "\r\nSELECT T.Codice, T.Descrizione\r\n"
                            + "FROM MultiFile_CategoriaTabBase M RIGHT JOIN Tabelle T \r\n"
                            + "    ON M.CodiceTabBase=T.Codice AND M.CodiceCategoria=@CodiceCategoria\r\n"
                            + "WHERE M.CodiceTabBase IS NULL";
            SqlParameter param = new SqlParameter("CodiceCategoria", SqlDbType.Int);
            param.Value = par_CodiceCategoria;
            cmd.Parameters.Add(param);
            return TnetSql.ExecuteReader(cmd);
        }

        #endregion
    }
}
