/*
 * Maps rows of the FE_Consolle_Notifiche table to objects and back through ADO.NET SqlClient.
 * Reads go through GetByDataReader, which runs a command and turns each row into an entity with
 * GetByReaderRow, or through FE_Consolle_Notifiche_Query filters that return a collection. Writes
 * are driven by the IsNew flag: Save picks Insert or Update, and each Get*Command method first
 * runs the length checks in Verifica, then binds every field with AddParameters. Because the
 * commands can also be returned without being run, they can be batched with
 * TnetSqlCommandCollection. Static helpers mark, move or list the notifications attached to one
 * ID_Record.
 */
using System;
namespace DB
{
public class FE_Consolle_Notifiche : EntityGeneric
		{

	#region Private Fields
		
		/// <summary>
		/// Nullable backing fields match nullable columns: AddParameters sends a null field as
		/// DBNull, and GetByReaderRow leaves a field null when its column holds DBNull.
		/// </summary>
		private Int32? _Id_Notifica;
		private Int32? _ID_Record;
		private Int32? _CodiceCategoria;
		private Int32? _ChiaveRecordCategoria;
		private string _Tipo;
		private DateTime? _DataArrivoMail;
		private string _FileXml;
		private Int16? _TipoPec;
		private string _Oggetto;
		private Int16? _TipoSDI;
		private string _Errori;
		private string _Descrizione;
		private string _U_IdNotifica;
		private string _MessaggeId;
		private string _Obsoleta;
		private string _SyncroPec;

		/// <summary>
		/// Set to true by the constructor and to false by GetByReaderRow. Save and GetSaveCommand
		/// read it to choose between INSERT and UPDATE. Insert never resets it, so saving the same
		/// object twice inserts two rows.
		/// </summary>
		private bool _IsNew;
		
	#endregion
	#region Public Properties

		
		public Int32? Id_Notifica
		{
			get {return _Id_Notifica;}
			set {_Id_Notifica = value;}
		}
			
		

		
		public Int32? ID_Record
		{
			get {return _ID_Record;}
			set {_ID_Record = value;}
		}
			
		

		
		public Int32? CodiceCategoria
		{
			get {return _CodiceCategoria;}
			set {_CodiceCategoria = value;}
		}
			
		

		
		public Int32? ChiaveRecordCategoria
		{
			get {return _ChiaveRecordCategoria;}
			set {_ChiaveRecordCategoria = value;}
		}
			
		

		
		public string Tipo
		{
			get {return _Tipo;}
			set {_Tipo = value;}
		}
			
		

		
		public DateTime? DataArrivoMail
		{
			get {return _DataArrivoMail;}
			set {_DataArrivoMail = value;}
		}
			
		 /// <summary>
		 /// Shares _DataArrivoMail with DataArrivoMail, so setting either property replaces the
		 /// other's value. The text conversion in both directions is left entirely to TnetConvert.
		 /// </summary>
		 public string DataArrivoMail_Str
		{
			get {return TnetConvert.ToDataString(_DataArrivoMail);}
			set {_DataArrivoMail = TnetConvert.ToDatetimeOrNull(value);}
		}


		
		public string FileXml
		{
			get {return _FileXml;}
			set {_FileXml = value;}
		}
			
		

		
		public Int16? TipoPec
		{
			get {return _TipoPec;}
			set {_TipoPec = value;}
		}
			
		

		
		public string Oggetto
		{
			get {return _Oggetto;}
			set {_Oggetto = value;}
		}
			
		

		
		public Int16? TipoSDI
		{
			get {return _TipoSDI;}
			set {_TipoSDI = value;}
		}
			
		

		
		public string Errori
		{
			get {return _Errori;}
			set {_Errori = value;}
		}
			
		

		
		public string Descrizione
		{
			get {return _Descrizione;}
			set {_Descrizione = value;}
		}
			
		

		
		public string U_IdNotifica
		{
			get {return _U_IdNotifica;}
			set {_U_IdNotifica = value;}
		}
			
		

		
		public string MessaggeId
		{
			get {return _MessaggeId;}
			set {_MessaggeId = value;}
		}
			
		

		
		public string Obsoleta
		{
			get {return _Obsoleta;}
			set {_Obsoleta = value;}
		}
			
		

		
		public string SyncroPec
		{
			get {return _SyncroPec;}
			set {_SyncroPec = value;}
		}
			
		
		
	#endregion
	#region NN public
	
		/// <summary>
		/// Null-free view of the key. Int32? has no Convert overload of its own, so the nullable is
		/// boxed to object, and a null box makes Convert.ToInt32 return 0. For example, null reads
		/// as 0 and 42 reads as 42; the catch only covers a conversion that throws.
		/// </summary>
		public Int32 NN_Id_Notifica
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Id_Notifica);
				}
				catch
				{
					return 0;
				}			
			}
		}
		
	
		public Int32 NN_ID_Record
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ID_Record);
				}
				catch
				{
					return 0;
				}			
			}
		}
		
	
		public Int32 NN_CodiceCategoria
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
		
	
		public Int32 NN_ChiaveRecordCategoria
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ChiaveRecordCategoria);
				}
				catch
				{
					return 0;
				}			
			}
		}
		
		
		/// <summary>
		/// A null DataArrivoMail is boxed as a null object, for which Convert.ToDateTime returns
		/// DateTime.MinValue. The value in the catch block is returned only if the conversion
		/// throws.
		/// </summary>
		public DateTime NN_DataArrivoMail
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataArrivoMail);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}
		
		
		/// <summary>
		/// Same pattern for a smallint column: null boxes to a null object and Convert.ToInt16
		/// gives 0.
		/// </summary>
		public Int16 NN_TipoPec
		{
			get
			{
				try
				{
					return Convert.ToInt16(_TipoPec);
				}
				catch
				{
					return 0;
				}			
			}
		}
		
	
		public Int16 NN_TipoSDI
		{
			get
			{
				try
				{
					return Convert.ToInt16(_TipoSDI);
				}
				catch
				{
					return 0;
				}			
			}
		}
		
		public bool IsNew
		{
			get {return _IsNew;}
			set {_IsNew = value;}
		}

	#endregion
	#region Constructors

		/// <summary>
		/// A fresh object counts as new, so Save inserts it until it has been loaded from a reader.
		/// </summary>
		public FE_Consolle_Notifiche()
		{
			_IsNew = true;
		}

	#endregion
	#region Private Methods

		/// <summary>
		/// Reads every column by name. A result set missing any of these columns makes the reader
		/// indexer throw, so commands passed to GetByDataReader must return all sixteen columns.
		/// Each DBNull column leaves its property null, and the object is marked not new, so Save
		/// on it runs an UPDATE.
		/// </summary>
		private static FE_Consolle_Notifiche GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			FE_Consolle_Notifiche c = new FE_Consolle_Notifiche();
			
			if (rd["Id_Notifica"] != System.DBNull.Value)
				c.Id_Notifica = Convert.ToInt32(rd["Id_Notifica"]);
			if (rd["ID_Record"] != System.DBNull.Value)
				c.ID_Record = Convert.ToInt32(rd["ID_Record"]);
			if (rd["CodiceCategoria"] != System.DBNull.Value)
				c.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			if (rd["ChiaveRecordCategoria"] != System.DBNull.Value)
				c.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]);
			if (rd["Tipo"] != System.DBNull.Value)
				c.Tipo = Convert.ToString(rd["Tipo"]);
			if (rd["DataArrivoMail"] != System.DBNull.Value)
				c.DataArrivoMail = Convert.ToDateTime(rd["DataArrivoMail"]);
			if (rd["FileXml"] != System.DBNull.Value)
				c.FileXml = Convert.ToString(rd["FileXml"]);
			if (rd["TipoPec"] != System.DBNull.Value)
				c.TipoPec = Convert.ToInt16(rd["TipoPec"]);
			if (rd["Oggetto"] != System.DBNull.Value)
				c.Oggetto = Convert.ToString(rd["Oggetto"]);
			if (rd["TipoSDI"] != System.DBNull.Value)
				c.TipoSDI = Convert.ToInt16(rd["TipoSDI"]);
			if (rd["Errori"] != System.DBNull.Value)
				c.Errori = Convert.ToString(rd["Errori"]);
			if (rd["Descrizione"] != System.DBNull.Value)
				c.Descrizione = Convert.ToString(rd["Descrizione"]);
			if (rd["U_IdNotifica"] != System.DBNull.Value)
				c.U_IdNotifica = Convert.ToString(rd["U_IdNotifica"]);
			if (rd["MessaggeId"] != System.DBNull.Value)
				c.MessaggeId = Convert.ToString(rd["MessaggeId"]);
			if (rd["Obsoleta"] != System.DBNull.Value)
				c.Obsoleta = Convert.ToString(rd["Obsoleta"]);
			if (rd["SyncroPec"] != System.DBNull.Value)
				c.SyncroPec = Convert.ToString(rd["SyncroPec"]);
				
			c.IsNew = false;
			return c;
		}
		
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			
			
			// Id_Notifica
			System.Data.SqlClient.SqlParameter prmId_Notifica;
			// A SqlParameter whose Value is null is treated as not supplied, so a null field is
			// sent as DBNull.Value to write SQL NULL.
			if (_Id_Notifica == null)
			{
				prmId_Notifica = new System.Data.SqlClient.SqlParameter("@Id_Notifica", System.DBNull.Value);				
			}
			else
			{
				prmId_Notifica = new System.Data.SqlClient.SqlParameter("@Id_Notifica", _Id_Notifica);
			}
			
			// The type is fixed explicitly because it cannot be inferred from a DBNull value.
			// Strings go out as NVarChar, Int32 as Int, Int16 as SmallInt and the date as
			// DateTime.
			prmId_Notifica.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmId_Notifica);
	
			
			// ID_Record
			System.Data.SqlClient.SqlParameter prmID_Record;
			if (_ID_Record == null)
			{
				prmID_Record = new System.Data.SqlClient.SqlParameter("@ID_Record", System.DBNull.Value);				
			}
			else
			{
				prmID_Record = new System.Data.SqlClient.SqlParameter("@ID_Record", _ID_Record);
			}
			
			prmID_Record.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmID_Record);
	
			
			// CodiceCategoria
			System.Data.SqlClient.SqlParameter prmCodiceCategoria;
			if (_CodiceCategoria == null)
			{
				prmCodiceCategoria = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", System.DBNull.Value);				
			}
			else
			{
				prmCodiceCategoria = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			
			prmCodiceCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmCodiceCategoria);
	
			
			// ChiaveRecordCategoria
			System.Data.SqlClient.SqlParameter prmChiaveRecordCategoria;
			if (_ChiaveRecordCategoria == null)
			{
				prmChiaveRecordCategoria = new System.Data.SqlClient.SqlParameter("@ChiaveRecordCategoria", System.DBNull.Value);				
			}
			else
			{
				prmChiaveRecordCategoria = new System.Data.SqlClient.SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
			}
			
			prmChiaveRecordCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmChiaveRecordCategoria);
	
			
			// Tipo
			System.Data.SqlClient.SqlParameter prmTipo;
			if (_Tipo == null)
			{
				prmTipo = new System.Data.SqlClient.SqlParameter("@Tipo", System.DBNull.Value);				
			}
			else
			{
				prmTipo = new System.Data.SqlClient.SqlParameter("@Tipo", _Tipo);
			}
			
			prmTipo.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmTipo);
	
			
			// DataArrivoMail
			System.Data.SqlClient.SqlParameter prmDataArrivoMail;
			if (_DataArrivoMail == null)
			{
				prmDataArrivoMail = new System.Data.SqlClient.SqlParameter("@DataArrivoMail", System.DBNull.Value);				
			}
			else
			{
				prmDataArrivoMail = new System.Data.SqlClient.SqlParameter("@DataArrivoMail", _DataArrivoMail);
			}
			
			prmDataArrivoMail.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(prmDataArrivoMail);
	
			
			// FileXml
			System.Data.SqlClient.SqlParameter prmFileXml;
			if (_FileXml == null)
			{
				prmFileXml = new System.Data.SqlClient.SqlParameter("@FileXml", System.DBNull.Value);				
			}
			else
			{
				prmFileXml = new System.Data.SqlClient.SqlParameter("@FileXml", _FileXml);
			}
			
			prmFileXml.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmFileXml);
	
			
			// TipoPec
			System.Data.SqlClient.SqlParameter prmTipoPec;
			if (_TipoPec == null)
			{
				prmTipoPec = new System.Data.SqlClient.SqlParameter("@TipoPec", System.DBNull.Value);				
			}
			else
			{
				prmTipoPec = new System.Data.SqlClient.SqlParameter("@TipoPec", _TipoPec);
			}
			
			prmTipoPec.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(prmTipoPec);
	
			
			// Oggetto
			System.Data.SqlClient.SqlParameter prmOggetto;
			if (_Oggetto == null)
			{
				prmOggetto = new System.Data.SqlClient.SqlParameter("@Oggetto", System.DBNull.Value);				
			}
			else
			{
				prmOggetto = new System.Data.SqlClient.SqlParameter("@Oggetto", _Oggetto);
			}
			
			prmOggetto.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmOggetto);
	
			
			// TipoSDI
			System.Data.SqlClient.SqlParameter prmTipoSDI;
			if (_TipoSDI == null)
			{
				prmTipoSDI = new System.Data.SqlClient.SqlParameter("@TipoSDI", System.DBNull.Value);				
			}
			else
			{
				prmTipoSDI = new System.Data.SqlClient.SqlParameter("@TipoSDI", _TipoSDI);
			}
			
			prmTipoSDI.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(prmTipoSDI);
	
			
			// Errori
			System.Data.SqlClient.SqlParameter prmErrori;
			if (_Errori == null)
			{
				prmErrori = new System.Data.SqlClient.SqlParameter("@Errori", System.DBNull.Value);				
			}
			else
			{
				prmErrori = new System.Data.SqlClient.SqlParameter("@Errori", _Errori);
			}
			
			prmErrori.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmErrori);
	
			
			// Descrizione
			System.Data.SqlClient.SqlParameter prmDescrizione;
			if (_Descrizione == null)
			{
				prmDescrizione = new System.Data.SqlClient.SqlParameter("@Descrizione", System.DBNull.Value);				
			}
			else
			{
				prmDescrizione = new System.Data.SqlClient.SqlParameter("@Descrizione", _Descrizione);
			}
			
			prmDescrizione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmDescrizione);
	
			
			// U_IdNotifica
			System.Data.SqlClient.SqlParameter prmU_IdNotifica;
			if (_U_IdNotifica == null)
			{
				prmU_IdNotifica = new System.Data.SqlClient.SqlParameter("@U_IdNotifica", System.DBNull.Value);				
			}
			else
			{
				prmU_IdNotifica = new System.Data.SqlClient.SqlParameter("@U_IdNotifica", _U_IdNotifica);
			}
			
			prmU_IdNotifica.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmU_IdNotifica);
	
			
			// MessaggeId
			System.Data.SqlClient.SqlParameter prmMessaggeId;
			if (_MessaggeId == null)
			{
				prmMessaggeId = new System.Data.SqlClient.SqlParameter("@MessaggeId", System.DBNull.Value);				
			}
			else
			{
				prmMessaggeId = new System.Data.SqlClient.SqlParameter("@MessaggeId", _MessaggeId);
			}
			
			prmMessaggeId.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmMessaggeId);
	
			
			// Obsoleta
			System.Data.SqlClient.SqlParameter prmObsoleta;
			if (_Obsoleta == null)
			{
				prmObsoleta = new System.Data.SqlClient.SqlParameter("@Obsoleta", System.DBNull.Value);				
			}
			else
			{
				prmObsoleta = new System.Data.SqlClient.SqlParameter("@Obsoleta", _Obsoleta);
			}
			
			prmObsoleta.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmObsoleta);
	
			
			// SyncroPec
			System.Data.SqlClient.SqlParameter prmSyncroPec;
			if (_SyncroPec == null)
			{
				prmSyncroPec = new System.Data.SqlClient.SqlParameter("@SyncroPec", System.DBNull.Value);				
			}
			else
			{
				prmSyncroPec = new System.Data.SqlClient.SqlParameter("@SyncroPec", _SyncroPec);
			}
			
			prmSyncroPec.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(prmSyncroPec);
	}

		/// <summary>
		/// accetta solo nomi di colonna, virgole, spazi, punti e parentesi quadre nella clausola ORDER BY
		/// </summary>
		private static string CheckColsOrder(string ColsOrder)
		{
			// Null passes unchecked. Any other text must match
			// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, before it is concatenated into
			// SQL; otherwise an ArgumentException naming ColsOrder is thrown.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("ORDER BY non valido", "ColsOrder");
			}
			return ColsOrder;
		}
	
	#endregion
	#region Public Methods
		
		/// <summary>
		/// restituisce tutte le entit del tipo FE_Consolle_Notifiche
		/// </summary>
		/// <returns></returns>
		public static FE_Consolle_Notifiche_Collection GetAllCollection()
		{
			// SELECT * returns every column GetByReaderRow reads, so the rows map without errors.
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM FE_Consolle_Notifiche "));
		}
		/// <summary>
		/// permette di ordinare la tabella passando il 'ORDER BY ' come parametro
		/// </summary>
		/// <param name="ColsOrder"></param>
		/// <returns></returns>
		public static FE_Consolle_Notifiche_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is pasted into the SQL text after validation, because ORDER BY columns
			// cannot be passed as parameters.
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM FE_Consolle_Notifiche ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}
		/// <summary>
		/// riempe il datatable 
		/// </summary>
		/// <returns></returns>
		public static System.Data.DataTable GetAllDatatable()
		{
			// Returns the raw rows as a DataTable from TnetSql instead of entity objects.
			return TnetSql.ExecuteReader("SELECT * FROM FE_Consolle_Notifiche");
		}
		/// <summary>
		/// permette di ordinare la tabella passando il 'ORDER BY ' come parametro
		/// </summary>
		/// <param name="ColsOrder"></param>
		/// <returns></returns>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Consolle_Notifiche ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}
		
		
		/// <summary>
		/// Runs any command on a new connection built from TnetSql.ConnectionString. The command's
		/// own connection is overwritten, and the connection is closed and disposed before
		/// returning. It returns an empty collection when there are no rows.
		/// </summary>
		public static FE_Consolle_Notifiche_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			FE_Consolle_Notifiche_Collection c = new FE_Consolle_Notifiche_Collection();
            System.Data.SqlClient.SqlConnection cnn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = null;
			
			cmd.Connection = cnn;
			cnn.Open();

			bool primoGiro = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read()){
					// Only the first row is checked for an optional totaleRigheQuery column, which
					// paged queries can add to report the full row count.
					if (primoGiro )
					{
						primoGiro = false;
						try
						{
							// A missing column or a non-int value simply leaves
							// TotaleRighePerPaginazione unset.
							c.TotaleRighePerPaginazione = (int )rd["totaleRigheQuery"];
						}
						catch{}
					}

					c.Add(GetByReaderRow(rd)); 
				  }	
			}
			catch (System.Data.SqlClient.SqlException sqlEx)
			{
				// Both handlers rethrow a plain Exception with the same message and keep the
				// original as InnerException.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Runs on success and on failure, so the reader and the connection are released
				// even when a row fails to map.
				if (rd != null && !rd.IsClosed) rd.Close();
				cnn.Close();
				cnn.Dispose();
			}
			
			return c;
		}
		
				/// <summary>
		/// Restituisce una entit del tipo FE_Consolle_Notifiche
		/// </summary>
		/// <returns>FE_Consolle_Notifiche</returns>
		public static FE_Consolle_Notifiche GetByPk(object par_Id_Notifica)
		{
			// Filters on the identity column through the query builder. The key is passed as
			// object, so any value AddWhereUguale accepts can be used.
			FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
			
				q.AddWhereUguale("Id_Notifica", par_Id_Notifica);
			FE_Consolle_Notifiche_Collection c = q.GetCollection();

			// Returns null instead of throwing when no row has that key.
			if (c.Count > 0) return c[0]; else return null;
		}


		
		/// <summary>
		/// Insert di un FE_Consolle_Notifiche
		/// </summary>
		public int Insert()
		{
			// The command ends with SELECT @@IDENTITY, so ExecuteScalar yields the new
			// Id_Notifica, which is returned as an int. The object's own Id_Notifica and IsNew are
			// left unchanged.
			return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
		}
		
		/// <summary>
		/// Verifica runs first, so an over-long string throws before any command is built or sent.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			// Verifiche Formali (Fix Attributi Stringa)
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
		// Id_Notifica is left out of the column list because the database assigns it; @@IDENTITY
		// then reads that value back in the same batch.
		cmd.CommandText = @"INSERT INTO FE_Consolle_Notifiche(ID_Record, CodiceCategoria, ChiaveRecordCategoria, Tipo, DataArrivoMail, FileXml, TipoPec, Oggetto, TipoSDI, Errori, Descrizione, U_IdNotifica, MessaggeId, Obsoleta, SyncroPec) VALUES (@ID_Record, @CodiceCategoria, @ChiaveRecordCategoria, @Tipo, @DataArrivoMail, @FileXml, @TipoPec, @Oggetto, @TipoSDI, @Errori, @Descrizione, @U_IdNotifica, @MessaggeId, @Obsoleta, @SyncroPec) SELECT @@IDENTITY ";

			return cmd;
		}

		/// <summary>
		/// Returns the highest Id_Notifica in the table, or 0.
		/// </summary>
		public static int GetMaxCodice(){
			string strCommandText = "SELECT max(Id_Notifica) AS massimo FROM  [FE_Consolle_Notifiche] ";

            System.Data.DataTable dt = TnetSql.ExecuteReader(strCommandText);

			int rVal = 0;
			if (dt != null && dt.Rows.Count > 0){
				// On an empty table MAX returns NULL, which becomes an empty string; TryParse then
				// fails and rVal stays 0. A maximum of 57 parses to 57.
				int.TryParse(dt.Rows[0]["massimo"].ToString(), out rVal);
			}
			return rVal ;
		
		}
		
		/// <summary>
		/// Update di un FE_Consolle_Notifiche
		/// </summary>
		public int Update()
		{
			// Returns whatever TnetSql.ExecuteNonQuery reports for the UPDATE.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			// Verifiche Formali (Fix attributi stringa)
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);

		// Every column except the key is overwritten with the current fields, including nulls. If
		// Id_Notifica is null, the comparison with NULL matches no row.
		cmd.CommandText = @"UPDATE FE_Consolle_Notifiche SET ID_Record = @ID_Record,CodiceCategoria = @CodiceCategoria,ChiaveRecordCategoria = @ChiaveRecordCategoria,Tipo = @Tipo,DataArrivoMail = @DataArrivoMail,FileXml = @FileXml,TipoPec = @TipoPec,Oggetto = @Oggetto,TipoSDI = @TipoSDI,Errori = @Errori,Descrizione = @Descrizione,U_IdNotifica = @U_IdNotifica,MessaggeId = @MessaggeId,Obsoleta = @Obsoleta,SyncroPec = @SyncroPec WHERE Id_Notifica = @Id_Notifica";
			return cmd;
		}
		/// <summary>
		/// Delete di un FE_Consolle_Notifiche 
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Binds only the key, and no length checks are needed because no strings are written.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			// Id_Notifica
			System.Data.SqlClient.SqlParameter prmId_Notifica;
			if (_Id_Notifica == null)
			{
				prmId_Notifica = new System.Data.SqlClient.SqlParameter("@Id_Notifica", System.DBNull.Value);				
			}
			else
			{
				prmId_Notifica = new System.Data.SqlClient.SqlParameter("@Id_Notifica", _Id_Notifica);
			}
			
			prmId_Notifica.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmId_Notifica);
			// With a null Id_Notifica the WHERE clause compares with NULL and deletes nothing.
			cmd.CommandText = @"DELETE FE_Consolle_Notifiche WHERE Id_Notifica = @Id_Notifica";
			return cmd;
		}
		/// <summary>
		/// Save di un FE_Consolle_Notifiche 
		/// </summary>
		public void Save()
		{
			// The return values of Insert and Update are discarded, so the new identity is not
			// available from Save.
			if (IsNew)
				Insert();
			else
				Update();
		}
		/// <summary>
		/// Save di un FE_Consolle_Notifiche 
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			// Same choice as Save, but returns the command unexecuted so a caller can add it to a
			// batch.
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();

		}
		
		/// <summary>
		/// Limits are 1 character for Tipo, Obsoleta and SyncroPec, 500 for Oggetto and MessaggeId,
		/// and 100 for U_IdNotifica. The first field over its limit throws a plain Exception;
		/// FileXml, Errori and Descrizione are not checked.
		/// </summary>
		private void Verifica()
		{
			if (_Tipo != null && _Tipo.Length > 1)
			{
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");			
			}
			if (_Oggetto != null && _Oggetto.Length > 500)
			{
				throw new Exception("Campo Oggetto: la lunghezza eccede i 500 caratteri consentiti");			
			}
						if (_U_IdNotifica != null && _U_IdNotifica.Length > 100)
            {
				throw new Exception("Campo U_IdNotifica: la lunghezza eccede i 100 caratteri consentiti");			
			}
			if (_MessaggeId != null && _MessaggeId.Length > 500)
			{
				throw new Exception("Campo MessaggeId: la lunghezza eccede i 500 caratteri consentiti");			
			}
			if (_Obsoleta != null && _Obsoleta.Length > 1)
			{
				throw new Exception("Campo Obsoleta: la lunghezza eccede i 1 caratteri consentiti");			
			}
			if (_SyncroPec != null && _SyncroPec.Length > 1)
			{
				throw new Exception("Campo SyncroPec: la lunghezza eccede i 1 caratteri consentiti");			
			}
			

		}
		
	/// <summary>
	/// restistuisce la lunghezza del campo sulla tabella FE_Consolle_Notifiche
	/// </summary>
	/// <param name="campo"></param>
	/// <returns></returns>
		public static int GetLength(string campo)
		{
			
			// Comparisons are exact and case-sensitive: "tipo" does not match "Tipo" and falls
			// through to -1. A result of 0 is returned for FileXml, Errori and Descrizione, the
			// fields Verifica does not limit.
			if (campo == "Tipo")
			{
				return 1;			
			}
			
			if (campo == "FileXml")
			{
				return 0;			
			}
			
			if (campo == "Oggetto")
			{
				return 500;			
			}
			
			if (campo == "Errori")
			{
				return 0;			
			}
			
			if (campo == "Descrizione")
			{
				return 0;			
			}
			
			if (campo == "U_IdNotifica")
            {
				return 100;			
			}
			
			if (campo == "MessaggeId")
			{
				return 500;			
			}
			
			if (campo == "Obsoleta")
			{
				return 1;			
			}
			
			if (campo == "SyncroPec")
			{
				return 1;			
			}
			

			// Any other name, including the non-string columns, gives -1.
			return -1;
		}
		/// <summary>
		/// Sets Obsoleta to 'S' on every notification attached to the given ID_Record in a single
		/// statement.
		/// </summary>
		public static void SetNotificheObsolete(object ID_Record)
        {
            string strCommandText = @"Update FE_Consolle_Notifiche SET   obsoleta='S' where  ID_Record=@ID_Record";
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            cmd.CommandText = strCommandText;
            // The value is sent as an Int parameter, so the object passed in must be convertible
            // to int by SqlClient.
            cmd.Parameters.Add("@ID_Record", System.Data.SqlDbType.Int).Value = ID_Record;

            TnetSql.ExecuteNonQuery(cmd);
            
        }
		
		/// <summary>
		/// Moves every notification from idRecordOld to idRecordNew, leaving Obsoleta and all other
		/// columns untouched.
		/// </summary>
		public static void SetNotificheObsoleteToNewIdRecord(int idRecordOld, int idRecordNew)
        {
            string strCommandText = @"Update FE_Consolle_Notifiche SET  ID_Record=@idRecordNew Where ID_Record=@idRecordOld ";
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            cmd.CommandText = strCommandText;
            cmd.Parameters.Add("@idRecordNew", System.Data.SqlDbType.Int).Value = idRecordNew;
            cmd.Parameters.Add("@idRecordOld", System.Data.SqlDbType.Int).Value = idRecordOld;

            TnetSql.ExecuteNonQuery(cmd);
            
        }



		/// <summary>
		/// Returns the rows as a DataTable. When bViewObsolete is false, rows whose Obsoleta is 'S'
		/// are left out.
		/// </summary>
		public static System.Data.DataTable GetNotificheByIdRecord(object par_ID_Record, bool bViewObsolete)
        {
             string strCommandText = @"SELECT * FROM        FE_Consolle_Notifiche  where ID_Record=@idRecord ";

             if (!bViewObsolete )
             {
                 // In SQL a NULL Obsoleta makes "Obsoleta <> 'S'" unknown, so such rows are
                 // excluded here as well.
                 strCommandText += " and Obsoleta<> 'S'";
             }
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            cmd.CommandText = strCommandText;
            cmd.Parameters.Add("@idRecord", System.Data.SqlDbType.Int).Value = par_ID_Record;

            return TnetSql.ExecuteReader(cmd);

            
        }
        
        
		

        /// <summary>
        /// Esegue insert Notifiche di Fattura Elettronica
        /// </summary>
        /// <returns></returns>
		public System.Data.SqlClient.SqlCommand GetInsertCommand1()
        {
           //  Verifiche Formali (Fix Attributi Stringa)
			if (_Tipo != null && _Tipo.Length > 1)
			{
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");			
			}
			if (_Oggetto != null && _Oggetto.Length > 500)
			{
				throw new Exception("Campo Oggetto: la lunghezza eccede i 500 caratteri consentiti");			
			}
						if (_U_IdNotifica != null && _U_IdNotifica.Length > 100)
            {
				throw new Exception("Campo U_IdNotifica: la lunghezza eccede i 100 caratteri consentiti");			
			}
			

            // Only the Tipo, Oggetto and U_IdNotifica limits are checked above, a subset of what
            // Verifica checks.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            AddParameters(cmd);

            // SyncroPec is absent from this column list, although AddParameters still binds
            // @SyncroPec on the command. As in GetInsertCommand, the new identity is selected at
            // the end.
            cmd.CommandText = @"INSERT INTO FE_Consolle_Notifiche(ID_Record, CodiceCategoria, ChiaveRecordCategoria, Tipo, DataArrivoMail, FileXml, TipoPec, Oggetto, TipoSDI, Errori, Descrizione, U_IdNotifica, MessaggeId, Obsoleta) VALUES (@ID_Record, @CodiceCategoria, @ChiaveRecordCategoria, @Tipo, @DataArrivoMail, @FileXml, @TipoPec, @Oggetto, @TipoSDI, @Errori, @Descrizione, @U_IdNotifica, @MessaggeId, @Obsoleta) SELECT @@IDENTITY ";

            return cmd;
        }

		

        /// <summary>
        /// Combines equality filters on U_IdNotifica, ID_Record, Tipo and TipoPec with the
        /// not-obsolete filter, and lists the newest Id_Notifica first.
        /// </summary>
        public static FE_Consolle_Notifiche_Collection PEC_GetByTipoU_IdNotifica(object par_ID_Record, object par_tipo, object par_U_IdNotifica, object par_tipoPA)
        {
             FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
			
 				q.AddWhereUguale("U_IdNotifica", par_U_IdNotifica); 
			
 				q.AddWhereUguale("ID_Record", par_ID_Record); 
 				q.AddWhereUguale("Tipo", par_tipo); 
				q.AddWhereUguale("TipoPec", par_tipoPA); 
				
                 q.AddWhereDiverso("Obsoleta", "S"); // cosi recupero solo le notifiche valide

                 q.AddOrderByDesc("Id_Notifica");
                 
                
			FE_Consolle_Notifiche_Collection c = q.GetCollection();

			// Returns null rather than an empty collection, so callers must check for null before
			// iterating.
			if (c.Count > 0) return c; else return null;
        }

        


        /// <summary>
        /// Hands the notification insert, and optionally the console's own insert command, to
        /// TnetSql.ExecuteTransaction together. Any exception is turned into false plus its message
        /// in Err, and the new identity is not returned.
        /// </summary>
        public bool Insert(FE_Consolle _fe_consolle, bool bAggiornaConsolle , ref string Err)
        {
            try
            {
                TnetSqlCommandCollection transazione = new TnetSqlCommandCollection();
                transazione.AddCommand(GetInsertCommand1()); // salvo la notifica
                if (bAggiornaConsolle)
                {
                    // This is the console's insert command, built by FE_Consolle.GetInsertCommand.
                    transazione.AddCommand(_fe_consolle.GetInsertCommand()); // aggiorno la consolle
                }
                TnetSql.ExecuteTransaction(transazione);
                return true;
            }
            catch (Exception ex)
            {
                // Only the message is kept; the exception type and stack are lost to the caller.
                Err = ex.Message;
                return false;
            }

            
        }

        /// <summary>
        /// Finds the notifications of a document by category code and record key, newest first and
        /// excluding obsolete ones. For each one it loads the FE_Consolle by the notification's
        /// ID_Record and returns the first whose CodiceDitta matches. Each candidate costs one
        /// extra lookup.
        /// </summary>
        public static FE_Consolle_Notifiche GetByCodDoc(object par_CodiceCategoria,  object par_ChiaveRecordCategoria, string par_CodiceDitta )
        {

             FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
			
				q.AddWhereUguale("ChiaveRecordCategoria", par_ChiaveRecordCategoria); 
			
				q.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);

				q.AddOrderByDesc("Id_Notifica");
		
								
                q.AddWhereDiverso("Obsoleta", "S"); // cosi recupero solo le notifiche valide
                
				FE_Consolle_Notifiche_Collection c = q.GetCollection();

			if (c.Count > 0)
            {
                foreach (FE_Consolle_Notifiche notifica in c)
				{
					// Prendo la Consolle sul cui id è agganciata la notifica
                    FE_Consolle consolle = FE_Consolle.GetByPk(notifica.ID_Record);
					// The comparison trims and upper-cases both sides, so " abc" and "ABC " match.
					if (consolle.CodiceDitta.Trim().ToUpper() == par_CodiceDitta.Trim().ToUpper())
					{
						return notifica;
					}
				}
            }
            // Null when nothing matches or no console has the requested company code.
            return null; 
        }
		
        /// <summary>
        /// Same as PEC_GetByTipoU_IdNotifica but filters on TipoSDI instead of TipoPec. It also
        /// returns null when nothing matches.
        /// </summary>
        public static FE_Consolle_Notifiche_Collection SDI_GetByTipoU_IdNotifica(object par_ID_Record, object par_tipo, object par_U_IdNotifica, object par_tipoSDI)
        {
            FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
			
 				q.AddWhereUguale("U_IdNotifica", par_U_IdNotifica); 
			
 				q.AddWhereUguale("ID_Record", par_ID_Record); 
 				q.AddWhereUguale("Tipo", par_tipo); 
				q.AddWhereUguale("TipoSDI", par_tipoSDI); 
                 q.AddWhereDiverso("Obsoleta", "S"); // cosi recupero solo le notifiche valide
                 q.AddOrderByDesc("Id_Notifica");
			FE_Consolle_Notifiche_Collection c = q.GetCollection();

			if (c.Count > 0) return c; else return null;
        }
		
		/// <summary>
		/// Newest first. Obsolete rows are kept only when bVieObsolete is true, and null is
		/// returned when there are no rows.
		/// </summary>
		public static FE_Consolle_Notifiche_Collection GetByIdRecord(object par_ID_Record, bool bVieObsolete)
        {

             FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
			
				q.AddWhereUguale("ID_Record", par_ID_Record);

                
				q.AddOrderByDesc("Id_Notifica");
		
                if (bVieObsolete == false)                                
                    q.AddWhereDiverso("Obsoleta", "S"); 
                
				FE_Consolle_Notifiche_Collection c = q.GetCollection();

			if (c.Count > 0) return c;
            return null; 
        }



		/// <summary>
		/// Shortcut that excludes obsolete notifications.
		/// </summary>
		public static FE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(object par_CodiceCategoria,  object par_ChiaveRecordCategoria)
        {
            return GetByodiceCategoriaChiaveRecordCategoria(par_CodiceCategoria, par_ChiaveRecordCategoria, false);
          
        }
		
		/// <summary>
		/// Returns the first matching row or null. No ORDER BY is added, so when several rows
		/// match, which one comes first is up to the database.
		/// </summary>
		public static FE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(object par_CodiceCategoria,  object par_ChiaveRecordCategoria, bool bIncludiObsolete)
        {

             FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
			
				q.AddWhereUguale("CodiceCategoria", par_CodiceCategoria); 
			
				q.AddWhereUguale("ChiaveRecordCategoria", par_ChiaveRecordCategoria); 
		
			if (bIncludiObsolete == false) 
                    q.AddWhereDiverso("Obsoleta", "S"); 
                			
				FE_Consolle_Notifiche_Collection c = q.GetCollection();

			if (c.Count > 0) return  c[0]; 
            return null; 
        }

        /// <summary>
        /// Lists the non-obsolete notifications of one record whose Tipo is 'S', oldest first, or
        /// null when there are none.
        /// </summary>
        public static FE_Consolle_Notifiche_Collection GetNotificheSdiByIdRecord(object par_ID_Record)
        {

            FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();

            q.AddWhereUguale("ID_Record", par_ID_Record);

            q.AddWhereUguale("Tipo", "S"); // sdi

            q.AddWhereDiverso("Obsoleta", "S");

                
             // Ascending order puts the oldest Id_Notifica first, the reverse of the other
             // finders.
             q.AddOrderBy("Id_Notifica");


            FE_Consolle_Notifiche_Collection c = q.GetCollection();

            if (c.Count > 0) return c; else return null;
        }


		
		/// <summary>
		/// Lists, for one company code, the notifications whose console row carries that
		/// CodiceDitta and which are not yet synchronised. It maps only a few columns into new
		/// objects, and returns an empty collection, never null, when nothing matches.
		/// </summary>
		public static FE_Consolle_Notifiche_Collection GetNotificheByCodiceDitta(object CodiceDitta )
		{

			FE_Consolle_Notifiche_Collection NotificheCollection = new FE_Consolle_Notifiche_Collection();
			
			// The join reaches CodiceDitta through FE_Consolle. isnull makes a NULL SyncroPec
			// count as 'N', so those rows are included, and only rows with 'S' are skipped.
			string sqlCommand = @"SELECT FE_Consolle_Notifiche.Id_Notifica
	                            ,FE_Consolle_Notifiche.ID_Record
	                            ,FE_Consolle_Notifiche.CodiceCategoria
	                            ,FE_Consolle_Notifiche.ChiaveRecordCategoria
	                            ,FE_Consolle_Notifiche.Tipo
	                            ,FE_Consolle_Notifiche.DataArrivoMail
	                            ,FE_Consolle_Notifiche.FileXml
	                            ,FE_Consolle_Notifiche.TipoPec
	                            ,FE_Consolle_Notifiche.Oggetto
	                            ,FE_Consolle_Notifiche.TipoSDI
	                            ,FE_Consolle_Notifiche.Errori
	                            ,FE_Consolle_Notifiche.Descrizione
	                            ,FE_Consolle_Notifiche.U_IdNotifica
	                            ,FE_Consolle_Notifiche.MessaggeId
	                            ,FE_Consolle_Notifiche.Obsoleta
	                            ,isnull(FE_Consolle_Notifiche.SyncroPec, 'N') AS SyncroPec
	                            ,FE_Consolle.CodiceDitta
                            FROM FE_Consolle_Notifiche
                                INNER JOIN FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record
                            WHERE CodiceDitta = @CodiceDitta
                                AND isnull(FE_Consolle_Notifiche.SyncroPec, 'N') <> 'S'";

			System.Data.DataTable dtableRet= new System.Data.DataTable();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(sqlCommand);
			System.Data.SqlClient.SqlParameter CodiceDittaParam = new System.Data.SqlClient.SqlParameter("@CodiceDitta", CodiceDitta);
			// The company code is sent as VarChar rather than NVarChar.
			CodiceDittaParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(CodiceDittaParam);
			
			dtableRet= TnetSql.ExecuteReader(cmd);

			// TnetSql.ExecuteReader may hand back null, so both null and zero rows lead to the
			// empty collection.
			if (dtableRet != null && dtableRet.Rows.Count >0 )
			{
				foreach (System.Data.DataRow testRow in dtableRet.Rows)
				{
					// These objects keep IsNew true from the constructor and carry only
					// Id_Notifica, ID_Record, the two category fields and U_IdNotifica. Calling
					// Save on one would run an INSERT, not an UPDATE.
					FE_Consolle_Notifiche newNotifiche = new FE_Consolle_Notifiche();
					// Id_Notifica and ID_Record are converted without a DBNull check, because the
					// join on ID_Record and the identity key only yield rows where these hold
					// values.
					newNotifiche.Id_Notifica	= System.Convert.ToInt32(testRow["Id_Notifica"] );	
					newNotifiche.ID_Record	= System.Convert.ToInt32(testRow["ID_Record"] );	
					newNotifiche.CodiceCategoria	= testRow["CodiceCategoria"] != System.DBNull.Value ? (Int32?)System.Convert.ToInt32(testRow["CodiceCategoria"] ) : null;
					newNotifiche.ChiaveRecordCategoria=testRow["ChiaveRecordCategoria"] != System.DBNull.Value ? (Int32?)System.Convert.ToInt32(testRow["ChiaveRecordCategoria"] ) : null;
					newNotifiche.U_IdNotifica	= System.Convert.ToString(testRow["U_IdNotifica"]);
					NotificheCollection.Add(newNotifiche);
				}
			}

			return NotificheCollection;
		}
		
	#endregion
#region struct
        /// <summary>
        /// Column names as constants, for building filters and ordering strings without typing the
        /// names by hand.
        /// </summary>
        public struct Columns
        {
			public const string Id_Notifica = "Id_Notifica";
			public const string ID_Record = "ID_Record";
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
		/// Name of the string form of DataArrivoMail, which is a property rather than a table
		/// column.
		/// </summary>
		public struct ColumnsFix
        {
			public const string DataArrivoMail_Str = "DataArrivoMail_Str";
        }
#endregion	

	}
}
