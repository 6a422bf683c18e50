/*
 * Maps rows of the FE_Consolle_Notifiche_Passive table to objects and writes them back. Reads that
 * go through GetByDataReader turn each row into an instance through GetByReaderRow, which marks it
 * as not new. Other finders either use the query builder with the Columns constants or return raw
 * DataTable objects. Writes go through Save, which picks Insert or Update from IsNew. Both of
 * those first run Verifica and then AddParameters on the instance's private fields. Delete only
 * uses Id_Notifica.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Classe rappresentante la entity FE_Consolle_Notifiche_Passive
	/// Date creazione: 18/07/2018 19.39.12
	/// </summary>
	public class FE_Consolle_Notifiche_Passive : EntityGeneric
	{
		
		#region Nested Type
		
		/// <summary>
		/// Struttura rappresentate le colonne presenti nella tabella collegata
		/// </summary>
		public struct Columns
		{
			/// <summary>
			/// Each constant holds the exact column name it is named after, so the query builder
			/// calls and the reader lookups stay tied to the real table columns; renaming a value
			/// here changes the SQL that is produced.
			/// </summary>
			public const string Id_Notifica = "Id_Notifica";
			public const string CodiceDitta = "CodiceDitta";
			public const string NomeFattura = "NomeFattura";
			public const string Id_Sdi = "Id_Sdi";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string Tipo = "Tipo";
			public const string DataArrivoMail = "DataArrivoMail";
			public const string FileXml = "FileXml";
			public const string TipoPec = "TipoPec";
			public const string Oggetto = "Oggetto";
			public const string TipoSDI = "TipoSDI";
			public const string Errori = "Errori";
			public const string Descrizione = "Descrizione";
			public const string U_IdNotifica = "U_IdNotifica";
			public const string MessaggeId = "MessaggeId";
			public const string Obsoleta = "Obsoleta";
			public const string SyncroPec = "SyncroPec";
		}

		/// <summary>
		/// Struttura rappresentate COLONNE FITTIZIE presenti nella tabella collegata
		/// </summary>
		public struct ColumnsFix
		{
			/// <summary>
			/// Names the string form of DataArrivoMail that the DataArrivoMail_Str property
			/// exposes; it has no column of its own, because that property reads and writes the
			/// same _DataArrivoMail field.
			/// </summary>
			public const string DataArrivoMail_Str = "DataArrivoMail_Str";
		}
		#endregion

		#region Variabili Private
		
		/// <summary>
		/// Backing fields for the properties below. A null here is sent as DBNull by AddParameters,
		/// so it becomes NULL in the row on insert or update.
		/// </summary>
		private Nullable<int> _Id_Notifica;
		private string _CodiceDitta;
		private string _NomeFattura;
		private string _Id_Sdi;
		private Nullable<int> _CodiceCategoria;
		private Nullable<int> _ChiaveRecordCategoria;
		private string _Tipo;
		private Nullable<DateTime> _DataArrivoMail;
		private string _FileXml;
		private Nullable<Int16> _TipoPec;
		private string _Oggetto;
		private Nullable<Int16> _TipoSDI;
		private string _Errori;
		private string _Descrizione;
		private string _U_IdNotifica;
		private string _MessaggeId;
		private string _Obsoleta;
		private string _SyncroPec;		
		/// <summary>
		/// True for instances built by the constructor and false for those built by GetByReaderRow;
		/// Save and GetSaveCommand use it to choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Extended Property
		/// <summary>
		/// Finds the notifications for one invoice name and Id_Sdi pair, excluding rows whose
		/// Obsoleta is compared against "S" through AddWhereDiverso, with the highest Id_Notifica
		/// first. It returns null rather than an empty collection when nothing matches, so callers
		/// must check for null before using Count or indexing.
		/// </summary>
		public static FE_Consolle_Notifiche_Passive_Collection GetByPkNomeFatturaId_Sdi(Object NomeFattura, object Id_Sdi)
		{
			FE_Consolle_Notifiche_Passive_Query qry = new FE_Consolle_Notifiche_Passive_Query();
			qry.AddWhereUguale(FE_Consolle_Notifiche_Passive.Columns.Id_Sdi, Id_Sdi);
			qry.AddWhereUguale(FE_Consolle_Notifiche_Passive.Columns.NomeFattura, NomeFattura);
			qry.AddWhereDiverso(FE_Consolle_Notifiche_Passive.Columns.Obsoleta, "S");
			qry.AddOrderByDesc(FE_Consolle_Notifiche_Passive.Columns.Id_Notifica);
			var c = qry.GetCollection();
			return c.Count > 0 ? c : null;
		}
		
		/// <summary>
		/// Same pattern as the lookup above, but keyed on CodiceCategoria and
		/// ChiaveRecordCategoria; the highest Id_Notifica comes first, and the result is null when
		/// no row matches.
		/// </summary>
		public static FE_Consolle_Notifiche_Passive_Collection GetByPkDocumento(Object idCategoria, object idDocumento)
		{
			FE_Consolle_Notifiche_Passive_Query qry = new FE_Consolle_Notifiche_Passive_Query();
			qry.AddWhereUguale(FE_Consolle_Notifiche_Passive.Columns.CodiceCategoria, idCategoria);
			qry.AddWhereUguale(FE_Consolle_Notifiche_Passive.Columns.ChiaveRecordCategoria, idDocumento);
			qry.AddWhereDiverso(FE_Consolle_Notifiche_Passive.Columns.Obsoleta, "S");
			qry.AddOrderByDesc(FE_Consolle_Notifiche_Passive.Columns.Id_Notifica);
			var c = qry.GetCollection();
			return c.Count > 0 ? c : null;
		}

		/// <summary>
		/// Looks up by U_IdNotifica with the same Obsoleta condition and descending Id_Notifica
		/// order; it returns null on no match, and more than one row can come back if the value is
		/// repeated.
		/// </summary>
		public static FE_Consolle_Notifiche_Passive_Collection GetByU_IdNotifica(Object par_U_IdNotifica)
		{
			FE_Consolle_Notifiche_Passive_Query qry = new FE_Consolle_Notifiche_Passive_Query();
			qry.AddWhereUguale(FE_Consolle_Notifiche_Passive.Columns.U_IdNotifica, par_U_IdNotifica);
			qry.AddWhereDiverso(FE_Consolle_Notifiche_Passive.Columns.Obsoleta, "S");
			qry.AddOrderByDesc(FE_Consolle_Notifiche_Passive.Columns.Id_Notifica);
			var c = qry.GetCollection();
			return c.Count > 0 ? c : null;
		}

		public static int GetMaxCodice()
		{
			// isnull(max(...),0) makes an empty table yield 0 instead of NULL, so the parse below
			// sees a number in that case.
			DataTable dt = TnetSql.ExecuteReader("SELECT isnull(max(Id_Notifica),0) AS massimo FROM  [FE_Consolle_Notifiche_passive] ");
			Int32 massimo = 0;
			if (dt != null && dt.Rows.Count > 0)
			{
				// TryParse leaves massimo at 0 if the value cannot be parsed; a null or empty
				// DataTable also gives 0.
				Int32.TryParse(dt.Rows[0]["massimo"].ToString(), out massimo);
			}
			return massimo;
		}


		public static FE_Consolle_Notifiche_Passive_Collection GetBy___CodiceDitta(object par_CodiceDitta)
        {
            FE_Consolle_Notifiche_Passive_Collection coll = new FE_Consolle_Notifiche_Passive_Collection();

            // Selects the company's rows whose SyncroPec is NULL or anything other than 'S'; a
            // NULL SyncroPec counts as 'N' both in the filter and in the returned column.
            SqlCommand mycommand = new SqlCommand(
            
	                            @"SELECT [Id_Notifica]
	                            ,[CodiceDitta]
	                            ,[NomeFattura]
	                            ,[Id_Sdi]
	                            ,[CodiceCategoria]
	                            ,[ChiaveRecordCategoria]
	                            ,[Tipo]
	                            ,[DataArrivoMail]
	                            ,[FileXml]
	                            ,[TipoPec]
	                            ,[Oggetto]
	                            ,[TipoSDI]
	                            ,[Errori]
	                            ,[Descrizione]
	                            ,[U_IdNotifica]
	                            ,[MessaggeId]
	                            ,[Obsoleta]
	                            ,isnull([SyncroPec],'N') as SyncroPec
                            FROM [dbo].[FE_Consolle_Notifiche_Passive]
                            WHERE CodiceDitta = @CodiceDitta
	                            AND isnull(SyncroPec, 'N') <> 'S'"
            );
            // The company code is sent as a VarChar parameter rather than concatenated into the
            // SQL text.
            SqlParameter mypar = new SqlParameter("@CodiceDitta", par_CodiceDitta);
				mypar.SqlDbType = System.Data.SqlDbType.VarChar;
            mycommand.Parameters.Add(mypar);
			
			DataTable dt = TnetSql.ExecuteReader(mycommand);
			if (dt != null && dt.Rows.Count > 0)
			{
				foreach (DataRow dr in dt.Rows)
				{
					// Only four fields are copied from the row. Every other property keeps its
					// constructor value (CodiceDitta and Id_Sdi are " ", the rest null), and IsNew
					// stays true, unlike instances from GetByReaderRow. Convert.ToInt32 on a
					// DBNull Id_Notifica throws InvalidCastException, while the two category
					// fields map DBNull to null.
					FE_Consolle_Notifiche_Passive obj = new FE_Consolle_Notifiche_Passive
					{
						Id_Notifica = Convert.ToInt32(dr["Id_Notifica"]),
						CodiceCategoria = dr["CodiceCategoria"] == System.DBNull.Value ? (int?)null : Convert.ToInt32(dr["CodiceCategoria"]),
						ChiaveRecordCategoria = dr["ChiaveRecordCategoria"] == System.DBNull.Value ? (int?)null : Convert.ToInt32(dr["ChiaveRecordCategoria"]),
						U_IdNotifica = Convert.ToString(dr["U_IdNotifica"]),
					};
					coll.Add(obj);
				}
			}

            // Unlike the GetByPk... finders, this returns an empty collection, not null, when no
            // rows match.
            return coll;
        }


		/// <summary>
		/// Reads notifications from the HHNTSPJ_FEPA_Notifiche table, keeping only those that match
		/// an invoice in HHNTSPJ_FEPA_Fatture on both invoice name and Sdi id for the given
		/// company. The name comparison is forced to a case-sensitive collation, so "Fattura1" and
		/// "fattura1" do not join. The columns come back under their fnp_ names plus codditt, not
		/// under this class's Columns names.
		/// </summary>
		public static DataTable LeggiNotifichePassiveBusiness(string IdDb, object par_CodiceDitta)
        {

            SqlCommand mycommand = new SqlCommand(
            @"SELECT HHNTSPJ_FEPA_Notifiche.fnp_idNotifica
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_nome_fattura
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_idSdi
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_tipo
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_dataArrivoMail
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_xml
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_tipoPec
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_oggetto
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_tipoSDI
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_errori
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_descrizione
	                            ,HHNTSPJ_FEPA_Notifiche.fnp_uIdNotifica
	                            ,HHNTSPJ_FEPA_Fatture.codditt
                            FROM HHNTSPJ_FEPA_Notifiche
                            INNER JOIN HHNTSPJ_FEPA_Fatture ON HHNTSPJ_FEPA_Notifiche.fnp_nome_fattura = HHNTSPJ_FEPA_Fatture.ie_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS
	                            AND HHNTSPJ_FEPA_Notifiche.fnp_idSdi = HHNTSPJ_FEPA_Fatture.ie_id_sdi
                            WHERE HHNTSPJ_FEPA_Fatture.codditt = @CodiceDitta"
            );
			SqlParameter mypar = new SqlParameter("@CodiceDitta", par_CodiceDitta);
				mypar.SqlDbType = System.Data.SqlDbType.VarChar;
            mycommand.Parameters.Add(mypar);
			
			// The query runs through ExecuteReaderBus with the IdDb value, not through the plain
			// ExecuteReader used elsewhere in the class.
			return TnetSql.ExecuteReaderBus(mycommand, IdDb);

        }
		#endregion
		
		#region Proprietà
		
		public Nullable<int> Id_Notifica
		{
			get { return _Id_Notifica; }
			set { _Id_Notifica = value; }
		}

		public string CodiceDitta
		{
			get { return _CodiceDitta; }
			set { _CodiceDitta = value; }
		}

		public string NomeFattura
		{
			get { return _NomeFattura; }
			set { _NomeFattura = value; }
		}

		public string Id_Sdi
		{
			get { return _Id_Sdi; }
			set { _Id_Sdi = value; }
		}

		public Nullable<int> CodiceCategoria
		{
			get { return _CodiceCategoria; }
			set { _CodiceCategoria = value; }
		}

		public Nullable<int> ChiaveRecordCategoria
		{
			get { return _ChiaveRecordCategoria; }
			set { _ChiaveRecordCategoria = value; }
		}

		public string Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}

		public Nullable<DateTime> DataArrivoMail
		{
			get { return _DataArrivoMail; }
			set { _DataArrivoMail = value; }
		}
		
		// Gestione formato Stringa per i campi di tipo Data
		public string DataArrivoMail_Str
		{
			// Both accessors go through TnetConvert and store into _DataArrivoMail, so setting
			// this string also changes DataArrivoMail, and the reverse.
			get { return TnetConvert.ToDataString(_DataArrivoMail); }
			set { _DataArrivoMail = TnetConvert.ToDatetimeOrNull(value); }
		}

		public string FileXml
		{
			get { return _FileXml; }
			set { _FileXml = value; }
		}

		public Nullable<Int16> TipoPec
		{
			get { return _TipoPec; }
			set { _TipoPec = value; }
		}

		public string Oggetto
		{
			get { return _Oggetto; }
			set { _Oggetto = value; }
		}

		public Nullable<Int16> TipoSDI
		{
			get { return _TipoSDI; }
			set { _TipoSDI = value; }
		}

		public string Errori
		{
			get { return _Errori; }
			set { _Errori = value; }
		}

		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		public string U_IdNotifica
		{
			get { return _U_IdNotifica; }
			set { _U_IdNotifica = value; }
		}

		public string MessaggeId
		{
			get { return _MessaggeId; }
			set { _MessaggeId = value; }
		}

		public string Obsoleta
		{
			get { return _Obsoleta; }
			set { _Obsoleta = value; }
		}

		public string SyncroPec
		{
			get { return _SyncroPec; }
			set { _SyncroPec = value; }
		}

		// gestisce i null
		public int NN_Id_Notifica
		{
			get
			{
			  // Convert.ToInt32 of a boxed null nullable returns 0, so a missing id reads as 0
			  // here; the catch returns 0 as well.
			  try { return Convert.ToInt32(_Id_Notifica); }
			  catch { return 0; }
			}
		}

		// gestisce i null
		public int NN_CodiceCategoria
		{
			get
			{
			  // Same null-to-0 mapping as NN_Id_Notifica, applied to CodiceCategoria.
			  try { return Convert.ToInt32(_CodiceCategoria); }
			  catch { return 0; }
			}
		}

		// gestisce i null
		public int NN_ChiaveRecordCategoria
		{
			get
			{
			  // Same null-to-0 mapping, applied to ChiaveRecordCategoria.
			  try { return Convert.ToInt32(_ChiaveRecordCategoria); }
			  catch { return 0; }
			}
		}

		// gestisce i null
		public DateTime NN_DataArrivoMail
		{
			get
			{
			  try { return Convert.ToDateTime(_DataArrivoMail); }
			  catch { return new DateTime(1900, 1, 1); }
			}
		}

		// gestisce i null
		public Int16 NN_TipoPec
		{
			get
			{
			  // Convert.ToInt16 of a null value gives 0, so an unset TipoPec reads as 0.
			  try { return Convert.ToInt16(_TipoPec); }
			  catch { return 0; }
			}
		}

		// gestisce i null
		public Int16 NN_TipoSDI
		{
			get
			{
			  // Same null-to-0 mapping for TipoSDI, as a 16-bit integer.
			  try { return Convert.ToInt16(_TipoSDI); }
			  catch { return 0; }
			}
		}
		#endregion

		/// <summary>
		/// Set this to false by hand before calling Save on an object that was built outside
		/// GetByReaderRow but already has a row; otherwise Save inserts a second row.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		#region Costruttore
		/// <summary>
		/// Costruttore Generico
		/// </summary>
		public FE_Consolle_Notifiche_Passive()
		{
			// CodiceDitta and Id_Sdi start as a single space instead of null, so a new instance
			// saved without setting them writes " " rather than NULL, and Verifica accepts it
			// because its length is 1.
			_IsNew = true;
			_CodiceDitta = " ";
			_Id_Sdi = " ";

		}
		#endregion

		#region Metodi

		/// <summary>
		/// Crea un istanza della classe con i valori provenienti dal reader passato come parametro
		/// </summary>
		/// <param name="rd">il reader</param>
		/// <returns></returns>
		private static FE_Consolle_Notifiche_Passive GetByReaderRow(SqlDataReader rd) 
		{

			// Every one of the 18 column names must be present in the reader, because the
			// SqlDataReader indexer throws IndexOutOfRangeException for a missing column. A column
			// that is DBNull is skipped and keeps the constructor value, so a NULL CodiceDitta or
			// Id_Sdi comes back as " ".
			FE_Consolle_Notifiche_Passive FE_Consolle_Notifiche_PassiveTemp = new FE_Consolle_Notifiche_Passive();
			if (rd["Id_Notifica"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Id_Notifica = Convert.ToInt32(rd["Id_Notifica"]);
			}
			if (rd["CodiceDitta"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
			if (rd["NomeFattura"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.NomeFattura = Convert.ToString(rd["NomeFattura"]);
			}
			if (rd["Id_Sdi"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Id_Sdi = Convert.ToString(rd["Id_Sdi"]);
			}
			if (rd["CodiceCategoria"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			}
			if (rd["ChiaveRecordCategoria"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]);
			}
			if (rd["Tipo"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Tipo = Convert.ToString(rd["Tipo"]);
			}
			if (rd["DataArrivoMail"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.DataArrivoMail = Convert.ToDateTime(rd["DataArrivoMail"]);
			}
			if (rd["FileXml"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.FileXml = Convert.ToString(rd["FileXml"]);
			}
			if (rd["TipoPec"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.TipoPec = Convert.ToInt16(rd["TipoPec"]);
			}
			if (rd["Oggetto"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Oggetto = Convert.ToString(rd["Oggetto"]);
			}
			if (rd["TipoSDI"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.TipoSDI = Convert.ToInt16(rd["TipoSDI"]);
			}
			if (rd["Errori"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Errori = Convert.ToString(rd["Errori"]);
			}
			if (rd["Descrizione"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			if (rd["U_IdNotifica"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.U_IdNotifica = Convert.ToString(rd["U_IdNotifica"]);
			}
			if (rd["MessaggeId"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.MessaggeId = Convert.ToString(rd["MessaggeId"]);
			}
			if (rd["Obsoleta"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.Obsoleta = Convert.ToString(rd["Obsoleta"]);
			}
			if (rd["SyncroPec"] != System.DBNull.Value)
			{
				FE_Consolle_Notifiche_PassiveTemp.SyncroPec = Convert.ToString(rd["SyncroPec"]);
			}
			// Marks the instance as loaded from the table, so a later Save runs an UPDATE keyed on
			// Id_Notifica.
			FE_Consolle_Notifiche_PassiveTemp.IsNew = false;
			return FE_Consolle_Notifiche_PassiveTemp;
		}

		/// <summary>
		/// Verifica che le colonne di ordinamento siano nomi di colonna, eventualmente seguiti da ASC o DESC
		/// </summary>
		///<param name="ColsOrder">Colonne di ordinamento delimitate da la virgola</param>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Accepts one or more column names, each optionally in square brackets and optionally
			// followed by ASC or DESC in any case, separated by commas. For example, "Tipo asc,
			// [Id_Notifica] DESC" passes. "Tipo + 1", an empty string and null throw
			// ArgumentException, because only word characters, brackets, spaces and commas are
			// allowed. This check is what limits the text that GetAllCollection_Ord and
			// GetAllDatatable_Ord concatenate after ORDER BY.
			if (ColsOrder == null || !Regex.IsMatch(ColsOrder, @"^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
				throw new ArgumentException("Colonne di ordinamento non valide", "ColsOrder");
			return ColsOrder;
		}

		/// <summary>
		/// Ritorna una lista non ordinata di tutti i record della tabella
		/// </summary>
		/// <returns>ritorna la collection</returns>
		public static FE_Consolle_Notifiche_Passive_Collection GetAllCollection()
		{
			// SELECT * supplies every column that GetByReaderRow reads, and there is no
			// totaleRigheQuery column, so TotaleRighePerPaginazione is not set from this query.
			return GetByDataReader(new SqlCommand(@"SELECT * FROM FE_Consolle_Notifiche_Passive "));
		}
		
		/// <summary>
		/// Ritorna una lista ordinata di tutti i record della tabella
		/// </summary>
		///<param name="ColsOrder">Colonne di ordinamento delimitate da la virgola</param>
		/// <returns>ritorna la collection</returns>
		public static FE_Consolle_Notifiche_Passive_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// VerificaOrdinamento runs before the command is built, so invalid ordering text
			// throws before any database call.
			return GetByDataReader(new SqlCommand(@"SELECT * FROM FE_Consolle_Notifiche_Passive ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		
		/// <summary>
		///  Ritorna una lista non ordinata di tutti i record della tabella, in un dataTable
		/// </summary>
		/// <returns>ritrna la collection</returns>
		public static DataTable GetAllDatatable()
		{
			// Returns whatever TnetSql.ExecuteReader produces, with no mapping to entity objects
			// and without the IsNew flag.
			return TnetSql.ExecuteReader(@"SELECT * FROM FE_Consolle_Notifiche_Passive");
		}
		
		/// <summary>
		///  Ritorna una lista ordinata di tutti i record della tabella, in un dataTable
		/// </summary>
		///<param name="ColsOrder">Colonne di ordinamento delimitate da la virgola</param>
		/// <returns>ritrna la collection</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Same ordering check as GetAllCollection_Ord, but the result is a DataTable.
			return TnetSql.ExecuteReader(@"SELECT * FROM FE_Consolle_Notifiche_Passive ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Eseguire la query specificata e definire la collection in output
		/// </summary>
		/// <param name="cmd">comando sql</param>
		/// <returns></returns>
		public static FE_Consolle_Notifiche_Passive_Collection GetByDataReader(SqlCommand cmd)
		{

			FE_Consolle_Notifiche_Passive_Collection FE_Consolle_Notifiche_PassiveCollection = new FE_Consolle_Notifiche_Passive_Collection();
			// The command is bound to a new connection built from TnetSql.ConnectionString,
			// replacing any connection the caller set. Open is called before the try, so a failure
			// to open comes out unwrapped.
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader reader = null;
			cmd.Connection = cn;
			cn.Open();
			bool flag = true;

			try
			{
				reader = cmd.ExecuteReader();
				while (reader.Read())
				{
					// The paging total is read only from the first row; a query without a
					// totaleRigheQuery column, or with a non-int one, throws inside the inner try,
					// and that is swallowed so loading continues.
					if (flag)
					{
						flag = false;
						try
						{
							FE_Consolle_Notifiche_PassiveCollection.TotaleRighePerPaginazione = (int)reader["totaleRigheQuery"];
						}
						catch { }
					}
					// Each row becomes an instance through GetByReaderRow, so the command must
					// select all the mapped columns by their names.
					FE_Consolle_Notifiche_PassiveCollection.Add(GetByReaderRow(reader));
				}
			}
			catch (SqlException ex)
			{
				// Both handlers rethrow as a plain Exception with the same message and the
				// original as InnerException, so callers catching SqlException here will not see
				// it directly.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Reader and connection are closed in the finally, so they are released whether
				// the loop ends normally or by an exception.
				if (reader != null && !reader.IsClosed)
					reader.Close();
				cn.Close();
				cn.Dispose();
			}
			return FE_Consolle_Notifiche_PassiveCollection;
		}
		
		/// <summary>
		/// Ritorna l'istanza dell'oggetto identificato dalla chiave
		/// </summary>
		/// <param name="par_Id_Notifica">par_Id_Notifica</param>
		/// <returns></returns>
		public static FE_Consolle_Notifiche_Passive GetByPk(object par_Id_Notifica)
		{
			FE_Consolle_Notifiche_Passive_Query qry = new FE_Consolle_Notifiche_Passive_Query();
			qry.AddWhereUguale(FE_Consolle_Notifiche_Passive.Columns.Id_Notifica, par_Id_Notifica);
			var c = qry.GetCollection();
			// Returns the first match or null. Id_Notifica is the key used by Update and Delete,
			// so at most one row is expected.
			return c.Count > 0 ? c[0] : null;
		}

		/// <summary>
		/// Aggiunge i parametri necessari all'oggetto SqlCommand passato come parametro
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		private void AddParameters(SqlCommand cmd)
		{
			// Adds all 18 parameters, including @Id_Notifica, even though the INSERT text does not
			// use it. Null fields become DBNull, and each parameter gets an explicit SqlDbType:
			// Int for ids and categories, VarChar for the first text columns, NVarChar for the
			// rest, SmallInt for TipoPec and TipoSDI.
			SqlParameter parID_NOTIFICA;
			if (_Id_Notifica == null)
				parID_NOTIFICA = new SqlParameter("@Id_Notifica", System.DBNull.Value);
			else
				parID_NOTIFICA = new SqlParameter("@Id_Notifica", _Id_Notifica);
			parID_NOTIFICA.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parID_NOTIFICA);

			
			SqlParameter parCODICEDITTA;
			if (_CodiceDitta == null)
				parCODICEDITTA = new SqlParameter("@CodiceDitta", System.DBNull.Value);
			else
				parCODICEDITTA = new SqlParameter("@CodiceDitta", _CodiceDitta);
			parCODICEDITTA.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parCODICEDITTA);

			SqlParameter parNOMEFATTURA;
			if (_NomeFattura == null)
				parNOMEFATTURA = new SqlParameter("@NomeFattura", System.DBNull.Value);
			else
				parNOMEFATTURA = new SqlParameter("@NomeFattura", _NomeFattura);
			parNOMEFATTURA.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parNOMEFATTURA);

			SqlParameter parID_SDI;
			if (_Id_Sdi == null)
				parID_SDI = new SqlParameter("@Id_Sdi", System.DBNull.Value);
			else
				parID_SDI = new SqlParameter("@Id_Sdi", _Id_Sdi);
			parID_SDI.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parID_SDI);

			
			
			SqlParameter parCODICECATEGORIA;
			if (_CodiceCategoria == null)
				parCODICECATEGORIA = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
			else
				parCODICECATEGORIA = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			parCODICECATEGORIA.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parCODICECATEGORIA);

			
			SqlParameter parCHIAVERECORDCATEGORIA;
			if (_ChiaveRecordCategoria == null)
				parCHIAVERECORDCATEGORIA = new SqlParameter("@ChiaveRecordCategoria", System.DBNull.Value);
			else
				parCHIAVERECORDCATEGORIA = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
			parCHIAVERECORDCATEGORIA.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parCHIAVERECORDCATEGORIA);

			SqlParameter parTIPO;
			if (_Tipo == null)
				parTIPO = new SqlParameter("@Tipo", System.DBNull.Value);
			else
				parTIPO = new SqlParameter("@Tipo", _Tipo);
			parTIPO.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parTIPO);

			
			SqlParameter parDATAARRIVOMAIL;
			if (_DataArrivoMail == null)
				parDATAARRIVOMAIL = new SqlParameter("@DataArrivoMail", System.DBNull.Value);
			else
				parDATAARRIVOMAIL = new SqlParameter("@DataArrivoMail", _DataArrivoMail);
			parDATAARRIVOMAIL.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(parDATAARRIVOMAIL);

			SqlParameter parFILEXML;
			if (_FileXml == null)
				parFILEXML = new SqlParameter("@FileXml", System.DBNull.Value);
			else
				parFILEXML = new SqlParameter("@FileXml", _FileXml);
			parFILEXML.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFILEXML);

			
			SqlParameter parTIPOPEC;
			if (_TipoPec == null)
				parTIPOPEC = new SqlParameter("@TipoPec", System.DBNull.Value);
			else
				parTIPOPEC = new SqlParameter("@TipoPec", _TipoPec);
			parTIPOPEC.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(parTIPOPEC);

			SqlParameter parOGGETTO;
			if (_Oggetto == null)
				parOGGETTO = new SqlParameter("@Oggetto", System.DBNull.Value);
			else
				parOGGETTO = new SqlParameter("@Oggetto", _Oggetto);
			parOGGETTO.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parOGGETTO);

			
			SqlParameter parTIPOSDI;
			if (_TipoSDI == null)
				parTIPOSDI = new SqlParameter("@TipoSDI", System.DBNull.Value);
			else
				parTIPOSDI = new SqlParameter("@TipoSDI", _TipoSDI);
			parTIPOSDI.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(parTIPOSDI);

			SqlParameter parERRORI;
			if (_Errori == null)
				parERRORI = new SqlParameter("@Errori", System.DBNull.Value);
			else
				parERRORI = new SqlParameter("@Errori", _Errori);
			parERRORI.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parERRORI);

			SqlParameter parDESCRIZIONE;
			if (_Descrizione == null)
				parDESCRIZIONE = new SqlParameter("@Descrizione", System.DBNull.Value);
			else
				parDESCRIZIONE = new SqlParameter("@Descrizione", _Descrizione);
			parDESCRIZIONE.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parDESCRIZIONE);

			SqlParameter parU_IDNOTIFICA;
			if (_U_IdNotifica == null)
				parU_IDNOTIFICA = new SqlParameter("@U_IdNotifica", System.DBNull.Value);
			else
				parU_IDNOTIFICA = new SqlParameter("@U_IdNotifica", _U_IdNotifica);
			parU_IDNOTIFICA.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parU_IDNOTIFICA);

			SqlParameter parMESSAGGEID;
			if (_MessaggeId == null)
				parMESSAGGEID = new SqlParameter("@MessaggeId", System.DBNull.Value);
			else
				parMESSAGGEID = new SqlParameter("@MessaggeId", _MessaggeId);
			parMESSAGGEID.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parMESSAGGEID);

			SqlParameter parOBSOLETA;
			if (_Obsoleta == null)
				parOBSOLETA = new SqlParameter("@Obsoleta", System.DBNull.Value);
			else
				parOBSOLETA = new SqlParameter("@Obsoleta", _Obsoleta);
			parOBSOLETA.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parOBSOLETA);

			SqlParameter parSYNCROPEC;
			if (_SyncroPec == null)
				parSYNCROPEC = new SqlParameter("@SyncroPec", System.DBNull.Value);
			else
				parSYNCROPEC = new SqlParameter("@SyncroPec", _SyncroPec);
			parSYNCROPEC.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parSYNCROPEC);

		}
		
		/// <summary>
		/// Ritorna il comando di insert verso il database
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetInsertCommand()
		{

			// Verifica runs first, so an over-long field throws before any SqlCommand is created.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Id_Notifica is left out of the column list, and the trailing SELECT @@IDENTITY
			// returns the identity value generated in the session, which becomes the scalar result
			// of the batch.
			cmd.CommandText = @"INSERT INTO FE_Consolle_Notifiche_Passive(CodiceDitta, NomeFattura, Id_Sdi, CodiceCategoria, ChiaveRecordCategoria, Tipo, DataArrivoMail, FileXml, TipoPec, Oggetto, TipoSDI, Errori, Descrizione, U_IdNotifica, MessaggeId, Obsoleta, SyncroPec) VALUES (@CodiceDitta, @NomeFattura, @Id_Sdi, @CodiceCategoria, @ChiaveRecordCategoria, @Tipo, @DataArrivoMail, @FileXml, @TipoPec, @Oggetto, @TipoSDI, @Errori, @Descrizione, @U_IdNotifica, @MessaggeId, @Obsoleta, @SyncroPec) SELECT @@IDENTITY "; 
			return cmd;
		}
		
		/// <summary>
		/// Inserisce un nuovo record nel database
		/// </summary>
		public int Insert()
		{
			// Returns the new Id_Notifica parsed from the scalar result. It is not stored back
			// into the instance, and IsNew stays true, so a second Save on the same object inserts
			// again unless the caller sets Id_Notifica and IsNew.
			return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
		}
		
		/// <summary>
		/// Ritorna il comando di update verso il database
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetUpdateCommand()
		{

			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Overwrites every column except the key with the instance's current values, including
			// nulls, so properties never loaded (for example, on objects from GetBy___CodiceDitta)
			// clear the stored data. With a null Id_Notifica, the WHERE compares against NULL and
			// matches no row under the default ANSI_NULLS setting.
			cmd.CommandText = "UPDATE FE_Consolle_Notifiche_Passive SET CodiceDitta = @CodiceDitta,NomeFattura = @NomeFattura,Id_Sdi = @Id_Sdi,CodiceCategoria = @CodiceCategoria,ChiaveRecordCategoria = @ChiaveRecordCategoria,Tipo = @Tipo,DataArrivoMail = @DataArrivoMail,FileXml = @FileXml,TipoPec = @TipoPec,Oggetto = @Oggetto,TipoSDI = @TipoSDI,Errori = @Errori,Descrizione = @Descrizione,U_IdNotifica = @U_IdNotifica,MessaggeId = @MessaggeId,Obsoleta = @Obsoleta,SyncroPec = @SyncroPec WHERE Id_Notifica = @Id_Notifica"; 
			return cmd;
		}
		
		/// <summary>
		/// Aggiorna nel database il record rappresentato dall'istanza
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());	
		}
		
		/// <summary>
		/// Ritorna il comando di delete verso il database
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetDeleteCommand()
		{

			SqlCommand cmd = new SqlCommand();
	
			SqlParameter parID_NOTIFICA;
			// Only the key is bound; as with Update, a null Id_Notifica produces a comparison with
			// NULL that deletes nothing under default settings.
			if (_Id_Notifica == null)
				parID_NOTIFICA = new SqlParameter("@Id_Notifica", System.DBNull.Value);
			else
				parID_NOTIFICA = new SqlParameter("@Id_Notifica", _Id_Notifica);
			parID_NOTIFICA.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parID_NOTIFICA);

			cmd.CommandText = "DELETE FE_Consolle_Notifiche_Passive WHERE Id_Notifica = @Id_Notifica"; 
			return cmd;
		}
		
		/// <summary>
		/// Cancella dal database il record rappresentato dall'istanza
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		public void Save()
		{
			// Insert's return value is discarded here, so after Save on a new object the instance
			// still has no Id_Notifica.
			if (IsNew)
				Insert();
			else
				Update();
		}
		
		public SqlCommand GetSaveCommand()
		{
			// Builds the same INSERT or UPDATE command that Save would run, with parameters but
			// without a connection, and does not execute it.
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		
		/// <summary>
		/// Esegue la validazione dei campi prima dell'inserimento o aggiornamento del db
		/// </summary>
		private void Verifica()
		{
			// Null or empty strings skip the check. For example, a 16-character CodiceDitta
			// throws, while 15 characters pass. FileXml, Errori and Descrizione have no limit
			// here, matching the 0 that GetLength returns for them.
			if (! string.IsNullOrEmpty(_CodiceDitta))
				if (_CodiceDitta.Length > 15)
					throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_NomeFattura))
				if (_NomeFattura.Length > 100)
					throw new Exception("Campo NomeFattura: la lunghezza eccede i 100 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_Id_Sdi))
				if (_Id_Sdi.Length > 12)
					throw new Exception("Campo Id_Sdi: la lunghezza eccede i 12 caratteri consentiti");
				
			// Tipo, Obsoleta and SyncroPec allow at most one character, such as "S" or "N".
			if (! string.IsNullOrEmpty(_Tipo))
				if (_Tipo.Length > 1)
					throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_Oggetto))
				if (_Oggetto.Length > 500)
					throw new Exception("Campo Oggetto: la lunghezza eccede i 500 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_U_IdNotifica))
				if (_U_IdNotifica.Length > 100)
					throw new Exception("Campo U_IdNotifica: la lunghezza eccede i 100 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_MessaggeId))
				if (_MessaggeId.Length > 500)
					throw new Exception("Campo MessaggeId: la lunghezza eccede i 500 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_Obsoleta))
				if (_Obsoleta.Length > 1)
					throw new Exception("Campo Obsoleta: la lunghezza eccede i 1 caratteri consentiti");
				
			if (! string.IsNullOrEmpty(_SyncroPec))
				if (_SyncroPec.Length > 1)
					throw new Exception("Campo SyncroPec: la lunghezza eccede i 1 caratteri consentiti");
		}

		/// <summary>
		/// Ritorna la lunghezza del campo passato come parametro
		/// </summary>
		/// <param name="campo">nome del campo</param>
		public static int GetLength(string campo)
		{
			// The comparison is exact and case-sensitive, so "codiceditta" falls through to -1.
			if(campo == "CodiceDitta")
				return 15;
			if(campo == "NomeFattura")
				return 100;
			if(campo == "Id_Sdi")
				return 12;
			if(campo == "Tipo")
				return 1;
			// 0 marks the text columns that Verifica does not limit.
			if(campo == "FileXml")
				return 0;
			if(campo == "Oggetto")
				return 500;
			if(campo == "Errori")
				return 0;
			if(campo == "Descrizione")
				return 0;
			if(campo == "U_IdNotifica")
				return 100;
			if(campo == "MessaggeId")
				return 500;
			if(campo == "Obsoleta")
				return 1;
			if(campo == "SyncroPec")
				return 1;

			// Names not listed, including the numeric and date columns such as Id_Notifica or
			// DataArrivoMail, return -1.
			return -1;
		}
		#endregion

	}
}
