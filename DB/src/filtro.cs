/*
 * Reads rows from SQL Server into filtro objects, plain lists and DataTables, and builds the
 * queries that feed them: catalog lookups, document and category searches, a business-object zoom
 * and an existence check. The two GetByDataReader overloads own the connection for a command. One
 * uses the connection string chosen by idDb and the other uses TnetSql.ConnectionString, and both
 * map each row through GetByReaderRow into the four string properties by column position. The
 * other methods go through TnetSql helpers and project the resulting DataTable into Categoria or
 * Documento lists. ZoomOggettoBusiness and ChekEsistenzaOggettoBusiness run a metadata query
 * before the data query, because the parameter types are taken from its result.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.Common;
using System.Collections.Generic;
using System.Linq;
using Utility;

namespace DB
{
	/// <summary>
	/// Oggetto DB (filtro)
	/// </summary>
	public class filtro : EntityGeneric
	{
		#region Constants and enums
		/// <summary>
		/// Column names matching the four properties. GetByReaderRow does not look them up and
		/// reads columns by position instead, so a query's column order, not its aliases, decides
		/// which property gets each value.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";			
			public const string Descrizione = "Descrizione";			
			public const string Tipo = "Tipo";			
			public const string Dettaglio = "Dettaglio";			
		}
		#endregion
	
		#region Private members
		/// <summary>
		/// Field containing the codice property value.
		/// </summary>
		private string		_codice;
		/// <summary>
		/// Field containing the descrizione property value.
		/// </summary>
		private string		_descrizione;
		/// <summary>
		/// Field containing the tipo property value.
		/// </summary>
		private string		_tipo;
		/// <summary>
		/// Field containing the dettaglio property value.
		/// </summary>
		private string		_dettaglio;
		/// <summary>
		/// Backing field for IsNew; it starts true in the constructor and is cleared for objects
		/// built from a reader row.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Properties
		/// <summary>
		/// Gets or sets a the codice value.
		/// </summary>
        public string codice
		{
			get { return _codice; }
			set
			{
				_codice = value;
			}
		}
		/// <summary>
		/// Gets or sets a the descrizione value.
		/// </summary>
        public string descrizione
		{
			get { return _descrizione; }
			set
			{
				_descrizione = value;
			}
		}
		/// <summary>
		/// Gets or sets a the tipo value.
		/// </summary>
        public string tipo
		{
			get { return _tipo; }
			set
			{
				_tipo = value;
			}
		}
		/// <summary>
		/// Gets or sets a the dettaglio value.
		/// </summary>
        public string dettaglio
		{
			get { return _dettaglio; }
			set
			{
				_dettaglio = value;
			}
		}
		/// <summary>
		/// Marks whether the object was read from the database: GetByReaderRow sets it to false,
		/// and a freshly constructed filtro keeps true.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

	    /// <summary>
	    /// New objects start with IsNew true; the four string properties stay null until set.
	    /// </summary>
	    public filtro()
	    {
            _IsNew = true;
	    }

		#region Get required data
		/// <summary>
		/// Executes the command on the given database and returns a filtro collection.
		/// </summary>
		public static filtro_Collection GetByDataReader(SqlCommand cmd, string idDb)
		{
			// Returns every mapped row as a filtro; an empty result gives an empty collection, not
			// null.
			filtro_Collection PInfo = new filtro_Collection();
			// The connection string comes from TnetSql.GetScringaconnessioneDbAlternativo for
			// idDb. The method creates, opens and disposes this connection itself, so any
			// connection already set on cmd is replaced.
			SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
			SqlDataReader rd = null;
			cmd.Connection = conn;
			// Opening happens before the try, so a failure to open propagates unwrapped and the
			// finally block that closes the connection is not reached.
			conn.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// The first row is mapped outside the inner try, so if it cannot be mapped the
					// exception reaches the outer catch and the whole call fails instead of
					// returning a partial collection.
					if (first)
					{
						first = false;
						PInfo.Add(GetByReaderRow(rd));
						continue;
					}
					// Rows after the first are mapped inside their own try. A row that throws is
					// dropped and reading goes on, so the collection can hold fewer objects than
					// the reader returned rows.
					try
					{
						PInfo.Add(GetByReaderRow(rd));
					}
					catch (Exception)
					{
						continue;
					}
				}
				return PInfo;
			}
			catch (SqlException SqlExc)
			{
				// Both catch blocks rethrow a new Exception carrying the same message, with the
				// original as InnerException. Callers see a plain Exception and must inspect
				// InnerException to tell an SqlException apart.
				throw new Exception(SqlExc.Message, SqlExc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// The reader is closed before the connection, and only if ExecuteReader got as far
				// as creating it; this runs on success and on every exception raised after Open.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
		}
		/// <summary>
		/// Executes the command on the default database and returns a filtro collection.
		/// </summary>
		public static filtro_Collection GetByDataReader(SqlCommand cmd)
		{
			// Same flow as the idDb overload but on TnetSql.ConnectionString, with no per-row
			// tolerance: any row that fails to map aborts the call through the outer catch.
			filtro_Collection PInfo = new filtro_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// On the first row only, reads a paging total from a column named
					// totaleRigheQuery. If that column is missing or not an int, the cast throws
					// into the empty catch and the collection's total is left as it was.
					if (first)
					{
                        first = false;
                        try
                        {
                            PInfo.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
						catch
						{}
					}
					// Every row, the first included, is mapped here, so a totaleRigheQuery column
					// is also read positionally when it falls among the first four.
					PInfo.Add(GetByReaderRow(rd));
				}
				return PInfo;
			}
			catch (SqlException SqlExc)
			{
				throw new Exception(SqlExc.Message, SqlExc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
		}
		
		/// <summary>
		/// Creates a filtro object from the current DataReader's row.
		/// </summary>
		private static filtro GetByReaderRow(SqlDataReader rd)
		{
			// Copies columns 0 to 3 by position into codice, descrizione, tipo and dettaglio; a
			// DBNull leaves the property null, and columns beyond the fourth are ignored. For
			// GetAllColumnsCategoria, NumCampo goes to codice, Nome to descrizione,
			// ChiavePrimariaDato to tipo and TipoDato to dettaglio, while LunghezzaDato and
			// ObbligatorioDato are not kept.
			filtro PRow = new filtro();
			// Column 0 needs no FieldCount check because a row always has at least one column. The
			// later checks let queries with one to three columns, such as the two-column
			// sysobjects list, map without index errors.
			if (rd[0] != DBNull.Value)
				PRow.codice = Convert.ToString(rd[0]);
            if (rd.FieldCount > 1 && rd[1] != DBNull.Value)
				PRow.descrizione = Convert.ToString(rd[1]);
            if (rd.FieldCount > 2 && rd[2] != DBNull.Value)
				PRow.tipo = Convert.ToString(rd[2]);
            if (rd.FieldCount > 3 && rd[3] != DBNull.Value)
				PRow.dettaglio = Convert.ToString(rd[3]);
            // Objects read from a row are marked as existing.
            PRow.IsNew = false;
			return PRow;
		}
		
		#endregion

        /// <summary>
        /// Doubles each single quote so the value can sit inside a T-SQL string literal: O'Neil
        /// becomes O''Neil. Null passes through as null, which string concatenation then turns into
        /// an empty string.
        /// </summary>
        private static string EscapeSqlString(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Doubles each closing bracket so the value can sit inside a bracketed identifier: a]b
        /// becomes a]]b, written as [a]]b]. Null passes through unchanged.
        /// </summary>
        private static string EscapeSqlIdentifier(string value)
        {
            return value == null ? null : value.Replace("]", "]]");
        }

        /// <summary>
        /// Comparison operators that ZoomOggettoBusiness accepts for a filter that is not like, not
        /// like or between; any other operator makes it stop with an error message.
        /// </summary>
        private static readonly string[] OperatoriConfronto = { "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>" };

        /// <summary>
        /// Lists the field definitions of one category from StrutturaProspettive on the default
        /// connection, with the S/N flags and type codes turned into labels by the SQL CASE
        /// expressions.
        /// </summary>
        public static filtro_Collection GetAllColumnsCategoria(int CodCategoria)
        {
            // A type code outside A, D, N and V makes TipoDato NULL, so dettaglio stays null for
            // that field; codes outside a CASE's WHEN list likewise give NULL in the other label
            // columns.
            SqlCommand PCommand = new SqlCommand("SELECT NumCampo,Nome , CASE ChiavePrimaria WHEN 'S' then 'Si' WHEN 'N' then 'No' END AS ChiavePrimariaDato,  " +
                "	CASE Tipo WHEN 'A' then 'Alfanumerico'	" +
                "	WHEN 'D' then 'Data' WHEN 'N' then 'Numerico intero' WHEN 'V' then 'Numerico con virgola' END AS TipoDato, " +
                "	CASE WHEN Tipo='A' then CAST(Lunghezza AS varchar)	ELSE ''	END AS LunghezzaDato, " +
                "	CASE Obbligatorio WHEN 'S' then 'Si' WHEN 'N' then 'No'  END AS ObbligatorioDato	FROM StrutturaProspettive    	WHERE CodCategoria=@CodCategoria");

            SqlParameter P0 = new SqlParameter("@CodCategoria", CodCategoria);
            P0.SqlDbType = SqlDbType.Int;
            PCommand.Parameters.Add(P0);
            return filtro.GetByDataReader(PCommand);
        }


        /// <summary>
        /// Ritorna tutte le colonne visibili utilizzate
        /// </summary>
        public static filtro_Collection GetAllCololumns(int CodTabella)
        {
            // Same projection as GetAllColumnsCategoria but over CampiTabella for one table,
            // keeping only fields marked Visibile 'S' and Autoincrementante 'N'. Here CodCampo
            // lands in codice.
            SqlCommand PCommand = new SqlCommand(@"SELECT CodCampo,Nome , CASE ChiavePrimaria WHEN 'S' then 'Si' WHEN 'N' then 'No' END AS ChiavePrimariaDato,  
	CASE Tipo WHEN 'A' then 'Alfanumerico'	
	WHEN 'D' then 'Data' WHEN 'N' then 'Numerico intero' WHEN 'V' then 'Numerico con virgola' END AS TipoDato, 
	CASE WHEN Tipo='A' then CAST(Lunghezza AS varchar)	ELSE ''	END AS LunghezzaDato, 
	CASE Obbligatorio WHEN 'S' then 'Si' WHEN 'N' then 'No'  END AS ObbligatorioDato	FROM CampiTabella    	WHERE CodTabella=@CodTabella AND Visibile='S'AND Autoincrementante='N'	");

            SqlParameter P0 = new SqlParameter("@CodTabella", CodTabella);
            P0.SqlDbType = SqlDbType.Int;
            PCommand.Parameters.Add(P0);
            return filtro.GetByDataReader(PCommand);

        }


        /// <summary>
        /// Ritorna l'elenco delle tabelle utente e delle viste del database
        /// </summary>
        public static filtro_Collection GetSysobjectsCollection(string idDb)
        {
           
            // Lists user tables and views of the database chosen by idDb, ordered by kind label
            // and then name. Name goes to codice and the label to descrizione; tipo and dettaglio
            // stay null.
            return filtro.GetByDataReader(new SqlCommand(@"			
			SELECT name, CASE xtype	WHEN 'U' then 'Tabella utente' WHEN 'V' then 'Vista' END AS TipoTabella  FROM sysobjects				
				WHERE (xtype = 'U' OR xtype = 'V') order by TipoTabella,name 
			"), idDb);
        }

        /// <summary>
        /// Ritorna il tipo di dato della tabella
        /// </summary>
        public static filtro GetSysColumnsType(string sysobjectsName, string syscolumnsName)
        {
            // Looks up one column's data type on the default connection: column_name maps to
            // codice, data_type to descrizione, and the character length as text to tipo, which is
            // null for types without a character length.
            SqlCommand PCommand = new SqlCommand("SELECT column_name   " +
                                                 ",data_type AS NomeTipo   ," +
                                                 "CAST(character_maximum_length AS varchar) " +
                                                 "AS Lunghezza" +

                                                 " FROM information_schema.columns" +
                                                 " WHERE table_name = @sysobjectsName " +
                                                 "  AND column_name = @syscolumnsName");


            // A null argument is sent as DBNull; an equality test against NULL matches no row, so
            // the method then returns null.
            SqlParameter P0 = null;
            if (sysobjectsName == null) P0 = new SqlParameter("@sysobjectsName", System.DBNull.Value);
            else
                P0 = new SqlParameter("@sysobjectsName", sysobjectsName);
            P0.SqlDbType = SqlDbType.VarChar;
            PCommand.Parameters.Add(P0);

            SqlParameter P1 = null;
            if (syscolumnsName == null) P1 = new SqlParameter("@syscolumnsName", System.DBNull.Value);
            else
                P1 = new SqlParameter("@syscolumnsName", syscolumnsName);
            P1.SqlDbType = SqlDbType.VarChar;
            PCommand.Parameters.Add(P1);

            filtro_Collection PCollection = filtro.GetByDataReader(PCommand);
            // If tables with the same name exist in several schemas, only the first row returned
            // is kept; no row gives null.
            if (PCollection.Count > 0) return PCollection[0];
            return null;
        }


        /// <summary>
        /// Ritorna il tipo di dato della tabella
        /// </summary>
        public static filtro GetSysColumnsType(string idDb, string sysobjectsName, string syscolumnsName)
        {
            // Same lookup as the two-argument overload, run on the database chosen by idDb instead
            // of the default connection.
            SqlCommand PCommand = new SqlCommand("SELECT column_name   " +
                                                 ",data_type AS NomeTipo   ," +
                                                 "CAST(character_maximum_length AS varchar) " +
                                                 "AS Lunghezza" +

                                                 " FROM information_schema.columns" +
                                                 " WHERE table_name = @sysobjectsName " +
                                                 "  AND column_name = @syscolumnsName");


            SqlParameter P0 = null;
            if (sysobjectsName == null) P0 = new SqlParameter("@sysobjectsName", System.DBNull.Value);
            else
                P0 = new SqlParameter("@sysobjectsName", sysobjectsName);
            P0.SqlDbType = SqlDbType.VarChar;
            PCommand.Parameters.Add(P0);

            SqlParameter P1 = null;
            if (syscolumnsName == null) P1 = new SqlParameter("@syscolumnsName", System.DBNull.Value);
            else
                P1 = new SqlParameter("@syscolumnsName", syscolumnsName);
            P1.SqlDbType = SqlDbType.VarChar;
            PCommand.Parameters.Add(P1);

            // The result is the first matching row, or null when the table has no such column.
            filtro_Collection PCollection = filtro.GetByDataReader(PCommand, idDb);
            if (PCollection != null)
            {
                if (PCollection.Count > 0) return PCollection[0];
                return null;
            }
            return null;
        }

        /// <summary>
        /// Ritorna le colonne della tabella indicata, o di tutte le tabelle se non indicata
        /// </summary>
        public static filtro_Collection GetSysColumnsCollection(string idDb, string sysobjectsName)
        {
            // Lists columns with their type names from sysobjects, syscolumns and systypes on the
            // idDb database, sorted by column name. The name goes to codice, the type name to
            // descrizione, and the length to tipo; the length is filled only for the four xtype
            // codes listed in the CASE and is an empty string otherwise.
            SqlCommand PCommand = new SqlCommand(

                @"	SELECT syscolumns.name,  
	 systypes.name AS NomeTipo,   
	 CASE  
		 		WHEN (syscolumns.xtype = 175 OR syscolumns.xtype = 239 OR syscolumns.xtype = 231 OR syscolumns.xtype = 167) THEN CAST(syscolumns.length AS varchar)  
		 		ELSE ''   
	END AS Lunghezza   FROM  sysobjects JOIN syscolumns  
				ON sysobjects.id = syscolumns.id   
			JOIN systypes   
				ON syscolumns.xusertype = systypes.xusertype  WHERE sysobjects.name=@sysobjectsName or  @sysobjectsName is null	 order by syscolumns.name");
            SqlParameter P0 = null;

            // Passing null sends DBNull, which makes "@sysobjectsName is null" true for every row,
            // so the columns of all objects are returned; a name restricts the result to objects
            // with that name.
            if (sysobjectsName == null) P0 = new SqlParameter("@sysobjectsName", System.DBNull.Value);
            else
                P0 = new SqlParameter("@sysobjectsName", sysobjectsName);
            P0.SqlDbType = SqlDbType.VarChar;
            PCommand.Parameters.Add(P0);
            return filtro.GetByDataReader(PCommand, idDb);
            
        }

        /// <summary>
        /// Builds the probe by plain concatenation, so both arguments are taken as SQL text and
        /// must already be valid fragments. For example, campo Nome and Tabella Clienti give
        /// "Select top 1 Nome from Clienti", which chekSql then runs.
        /// </summary>
        public static Boolean chekSelect(string idDb, string Tabella, string campo)
        {

            string SqlChek = "Select top 1 " + campo + " from " + Tabella;

            return chekSql(idDb, SqlChek);


        }

		/// <summary>
		/// Ritorna true o false in base all'esito della where clause
		/// </summary>
        public static Boolean chekFiltro(string idDb, string filtro, string Tabella)
        {

            // Places filtro after Where verbatim, so it must be a complete boolean expression such
            // as "Codice > 10". A true result means the statement executed, not that any row
            // matched.
            string SqlChek = "Select top 1  * from " + Tabella + " Where " + filtro;

            return chekSql(idDb, SqlChek);


        }

        /// <summary>
        /// Runs any SQL text through GetByDataReader on the idDb database and discards the rows.
        /// Success gives true, and any exception gives false, including a failure to open the
        /// connection.
        /// </summary>
        public static Boolean chekSql(string idDb, string sqltest)
        {
			
            SqlCommand PCommand = new SqlCommand(sqltest);
			try
			{
				//apro la connessione
				filtro.GetByDataReader(PCommand, idDb);
				//se non genera errore la sql è corretta
				return true;
			}
			catch (Exception)
			{
				return false;
			}            

            

        }

        public static List<string> GetArticoliEstesi(string idDb, string DittaBusiness, string codiceArticolo)
        {                                
            // Calls the stored procedure on the idDb database with DittaBusiness, codiceArticolo
            // and the current time as @DataDB.
            SqlCommand scmd = new SqlCommand() { CommandText = "VELTADEX_SP_TrovaArticoliDaDistBase"};
            scmd.Parameters.Add("@Ditta", SqlDbType.VarChar).Value = DittaBusiness;
            scmd.Parameters.Add("@CodDB", SqlDbType.VarChar).Value = codiceArticolo;
            scmd.Parameters.Add("@DataDB", SqlDbType.DateTime).Value = DateTime.Now;
            scmd.CommandType = CommandType.StoredProcedure;

            // The first column of each returned row becomes one string in the list; a DBNull there
            // becomes an empty string through ToString.
            List<String> lsReturn = TnetSql.ExecuteStoredProcedure(scmd, idDb).AsEnumerable().Select(x => x[0].ToString())?.ToList();            

            return lsReturn;
        }

        public static Dictionary<string, string> GetArticoliLottoByCodalfanumerico(string par_CodiceDitta, string par_alo_codalf, string idDb)
        {
            // DISTINCT removes repeated pairs of ar_codart and ar_descr. If one code still comes
            // back with two different descriptions, Dictionary.Add throws ArgumentException and no
            // dictionary is returned.
            string strsql = " SELECT DISTINCT artico.ar_codart as codice, artico.ar_descr as descrizione ";
            strsql += " FROM  analotti INNER JOIN ";
            strsql += "            artico ON analotti.codditt = artico.codditt AND analotti.alo_codart = artico.ar_codart ";
            strsql += " WHERE  (analotti.alo_codalf = @paralo_codalf) AND (analotti.codditt = @CodiceDitta)";
            SqlCommand scmd = new SqlCommand() { CommandText = strsql };
            scmd.Parameters.Add("@paralo_codalf", SqlDbType.VarChar).Value = par_alo_codalf;
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            // Runs on the idDb database; each row's codice (ar_codart) becomes a key and its
            // descrizione (ar_descr) the value.
            filtro_Collection fc = GetByDataReader(scmd, idDb);
            Dictionary< string,string> retVal = new Dictionary<string, string>();
            if (fc != null)
            {
                foreach (filtro item in fc)
		        {
                    retVal.Add(item.codice,item.descrizione);
		        }
               
            }

            return retVal;
        }

        public static List<Categoria> GetCategorieWithCountDoc(string par_CodiceDitta, string par_ar_CodArt)
        {
            // Counts, per category, the distinct BUS_SalvataggioDoc records linked to the article,
            // on the default connection. The inner DISTINCT collapses rows that repeat the same
            // category and ChiaveRecordCategoria, so a record saved twice counts once; the outer
            // GROUP BY then gives NumDoc per description and code.
            string strsql = " select COUNT(TT.Descrizione) as NumDoc, TT.Descrizione as Descrizione, TT.Codice ";
            strsql += "  from ";
            strsql += "  (SELECT DISTINCT TestataProspettiva.Descrizione, BUS_SalvataggioDoc.CodiceCategoria, TestataProspettiva.Codice, BUS_SalvataggioDoc.ChiaveRecordCategoria ";
            strsql += "  FROM                                 BUS_SalvataggioDoc iNNER JOIN  ";
            strsql += "  TestataProspettiva    ON BUS_SalvataggioDoc.CodiceCategoria = TestataProspettiva.Codice ";

            strsql += "  WHERE                     ";
            // The article matches either as ar_codart or as alo_codart, both bound to the same
            // parameter.
            strsql += "  (( BUS_SalvataggioDoc.ar_codart =@par_ar_CodArt ) or ( BUS_SalvataggioDoc.alo_codart =@par_ar_CodArt ))  ";
            strsql += "  and  BUS_SalvataggioDoc.codditt=@CodiceDitta)TT   ";
            strsql += "  GROUP BY TT.Descrizione, TT.Codice ";
            SqlCommand scmd = new SqlCommand() { CommandText = strsql };
            scmd.Parameters.Add("@par_ar_CodArt", SqlDbType.VarChar).Value = par_ar_CodArt;
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Categoria() { DescrizioneCategoria = x["Descrizione"].ToString(), idCategoria = Convert.ToInt32(x["Codice"]), numDocInCat = Convert.ToInt32(x["NumDoc"]) }).ToList();
        }

        public static List<Categoria> GetListaCategorieWithCountDoc(string par_CodiceDitta, List<string> par_ar_CodArts)
        {
            // Builds one placeholder per code for the IN list; three codes give "@par_ar_CodArt0 ,
            // @par_ar_CodArt1 , @par_ar_CodArt2". The second loop binds the values under the same
            // names, so both loops must use the same index.
            string conditions = "";
            bool isFirst = true;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                if (isFirst)
                {
                    isFirst = false;
                }
                else
                {
                    conditions += " , ";
                }
                conditions += "@par_ar_CodArt" + i;
            }
            // Documents are counted through Fascicoli_Corpo rows whose fascicolo is linked in
            // BUS_FascicoliAutomatici to one of the articles. DISTINCT on description,
            // ChiaveProspettiva and code makes a record reached through several articles or
            // fascicoli count once.
            string strsql = "select COUNT(TT.Descrizione) as NumDoc, TT.Descrizione as Descrizione, TT.Codice ";
            strsql += " from ";
            strsql += " (SELECT DISTINCT TestataProspettiva.Descrizione, Fascicoli_Corpo.ChiaveProspettiva, TestataProspettiva.Codice ";
            strsql += " FROM         Fascicoli_Corpo INNER JOIN ";
            strsql += "  BUS_FascicoliAutomatici ON Fascicoli_Corpo.CodFascicolo = BUS_FascicoliAutomatici.CodFascicolo INNER JOIN ";
            strsql += "  TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice ";
            strsql += " WHERE     (BUS_FascicoliAutomatici.ar_codart IN (" + conditions + ") ) ";
            strsql += " AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta)) TT ";
            strsql += " GROUP BY TT.Descrizione, TT.Codice";
            SqlCommand scmd = new SqlCommand();
            scmd.CommandText = strsql;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                scmd.Parameters.Add("@par_ar_CodArt" + i, SqlDbType.VarChar).Value = par_ar_CodArts[i];
            }
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            // Codice and NumDoc must convert to Int32; a non-numeric value makes Convert.ToInt32
            // throw while the list is built.
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Categoria() { DescrizioneCategoria = x["Descrizione"].ToString(), idCategoria = Convert.ToInt32(x["Codice"]), numDocInCat = Convert.ToInt32(x["NumDoc"]) }).ToList();
        }

        public static List<Categoria> GetListaCategorieByFascicolo(string par_CodiceDitta, int par_CodFascicolo)
        {
            // Lists the categories used in one fascicolo for one CodiceDitta.
            string strsql = "SELECT DISTINCT TestataProspettiva.Descrizione as Descrizione, TestataProspettiva.Codice as Codice ";
            strsql += "FROM         Fascicoli_Corpo INNER JOIN ";
            strsql += "             TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice ";
            strsql += " WHERE     (Fascicoli_Corpo.CodFascicolo = @CodFascicolo) AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta)";
            SqlCommand scmd = new SqlCommand() { CommandText = strsql };
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@CodFascicolo", SqlDbType.Int).Value = par_CodFascicolo;
            // numDocInCat is not assigned here and keeps the default that Categoria gives it.
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Categoria() { DescrizioneCategoria = x["Descrizione"].ToString(), idCategoria = Convert.ToInt32(x["Codice"]) }).ToList();
        }

        public static List<Documento> GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(string par_CodiceDitta, string par_ar_CodArts, int par_CodCategoria, bool principale)
        {
            // Returns one Documento per matching BUS_SalvataggioDoc row for the category and
            // article. There is no DISTINCT, so a ChiaveRecordCategoria stored in several rows
            // appears several times.
            string strsql = "SELECT   TestataProspettiva.Descrizione, TestataProspettiva.Codice, ";
            strsql += "     BUS_SalvataggioDoc.ChiaveRecordCategoria as ChiaveProspettiva ";
            strsql += "FROM  BUS_SalvataggioDoc INNER JOIN ";
            strsql += "TestataProspettiva ON BUS_SalvataggioDoc.CodiceCategoria = TestataProspettiva.Codice ";
            strsql += " WHERE";
            // With principale true the text reads "WHERE BUS_SalvataggioDoc.Principale ='S' and
            // BUS_SalvataggioDoc.codditt= ..."; otherwise WHERE leads straight into the codditt
            // test. The trailing "and" depends on the next fragment always being appended.
            if(principale)
            {
                strsql += "  BUS_SalvataggioDoc.Principale ='S' and   ";
            }
            strsql += " BUS_SalvataggioDoc.codditt= @CodiceDitta AND TestataProspettiva.Codice = @Codice ";
            strsql += " AND (BUS_SalvataggioDoc.ar_codart=@codart or BUS_SalvataggioDoc.alo_codart=@codart ) ";
            SqlCommand scmd = new SqlCommand() { CommandText = strsql };
            scmd.Parameters.Add("@codart", SqlDbType.VarChar).Value = par_ar_CodArts;
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@Codice", SqlDbType.Int).Value = par_CodCategoria;
            // Codice and ChiaveProspettiva must convert to Int32; a NULL or non-numeric key makes
            // Convert.ToInt32 throw.
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Documento() { idCategoria = Convert.ToInt32(x["Codice"]), idDocumento = Convert.ToInt32(x["ChiaveProspettiva"]) }).ToList();
        }

        public static List<Documento> GetListaDocumentiByCategoriaByCodArticolo(string par_CodiceDitta, List<string> par_ar_CodArts, int par_CodCategoria)
        {
            // Placeholder list built the same way as in GetListaCategorieWithCountDoc and bound by
            // the loop further down.
            string conditions = "";
            bool isFirst = true;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                if (isFirst)
                {
                    isFirst = false;
                }
                else
                {
                    conditions += " , ";
                }
                conditions += "@par_ar_CodArt" + i;
            }
            // Returns distinct records of one category reached through the automatic fascicoli of
            // any listed article, for CodiceDitta.
            string strsql = " SELECT DISTINCT TestataProspettiva.Descrizione, Fascicoli_Corpo.ChiaveProspettiva, TestataProspettiva.Codice ";
            strsql += " FROM         Fascicoli_Corpo INNER JOIN ";
            strsql += "  BUS_FascicoliAutomatici ON Fascicoli_Corpo.CodFascicolo = BUS_FascicoliAutomatici.CodFascicolo INNER JOIN ";
            strsql += "  TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice ";
            strsql += " WHERE     (BUS_FascicoliAutomatici.ar_codart IN (" + conditions + ")) ";
            strsql += " AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta) ";
            strsql += " AND (TestataProspettiva.Codice = @Codice) ";
            SqlCommand scmd = new SqlCommand();
            scmd.CommandText = strsql;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                scmd.Parameters.Add("@par_ar_CodArt" + i, SqlDbType.VarChar).Value = par_ar_CodArts[i];
            }
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@Codice", SqlDbType.Int).Value = par_CodCategoria;
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Documento() { idCategoria = Convert.ToInt32(x["Codice"]), idDocumento = Convert.ToInt32(x["ChiaveProspettiva"]) }).ToList();
        }

        public static List<Documento> GetListaDocumentiByCodArticolo(string par_CodiceDitta, List<string> par_ar_CodArts)
        {
            // Same as GetListaDocumentiByCategoriaByCodArticolo without the category filter, so
            // records of every category come back, each pairing its category code with
            // ChiaveProspettiva.
            string conditions = "";
            bool isFirst = true;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                if (isFirst)
                {
                    isFirst = false;
                }
                else
                {
                    conditions += " , ";
                }
                conditions += "@par_ar_CodArt" + i;
            }
            string strsql = " SELECT DISTINCT TestataProspettiva.Descrizione, Fascicoli_Corpo.ChiaveProspettiva, TestataProspettiva.Codice ";
            strsql += " FROM         Fascicoli_Corpo INNER JOIN ";
            strsql += "  BUS_FascicoliAutomatici ON Fascicoli_Corpo.CodFascicolo = BUS_FascicoliAutomatici.CodFascicolo INNER JOIN ";
            strsql += "  TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice ";
            strsql += " WHERE     (BUS_FascicoliAutomatici.ar_codart IN (" + conditions + ")) ";
            strsql += " AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta) ";
            SqlCommand scmd = new SqlCommand();
            scmd.CommandText = strsql;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                scmd.Parameters.Add("@par_ar_CodArt" + i, SqlDbType.VarChar).Value = par_ar_CodArts[i];
            }
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Documento() { idCategoria = Convert.ToInt32(x["Codice"]), idDocumento = Convert.ToInt32(x["ChiaveProspettiva"]) }).ToList();
        }

        public static List<Documento> GetListaDocumentiByDocMagazzino(string par_CodiceDitta, string par_Tipork, string par_Anno, string par_Serie, string par_Numero)
        {
            // Finds the category and record keys saved for one document identified by tm_tipork,
            // tm_anno, tm_serie and tm_numdoc within codditt; all five values are bound as
            // VarChar.
            string strsql = " SELECT   distinct  CodiceCategoria, ChiaveRecordCategoria ";
            strsql += " FROM         BUS_SalvataggioDoc ";
            strsql += " WHERE     (tm_tipork = @tm_tipork) AND (codditt = @CodiceDitta)  ";
            strsql += " AND (tm_anno = @tm_anno) AND (tm_serie = @tm_serie) AND (tm_numdoc = @tm_numdoc)";
            SqlCommand scmd = new SqlCommand() { CommandText = strsql };
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_Tipork;
            scmd.Parameters.Add("@tm_anno", SqlDbType.VarChar).Value = par_Anno;
            scmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_Serie;
            scmd.Parameters.Add("@tm_numdoc", SqlDbType.VarChar).Value = par_Numero;
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Documento() { idCategoria = Convert.ToInt32(x["CodiceCategoria"]), idDocumento = Convert.ToInt32(x["ChiaveRecordCategoria"]) }).ToList();
        }

        /// <summary>
        /// Ritorna la lista degli elementi anagrafici legati alla commessa di magazzino
        /// </summary>
        public static DataTable GetListaDocumentiByCommessa(string par_CodiceDitta, string DbAzienza, int CodCommessa, int IdCategoria, out string errore)
        {
            //recupero la categoria corretta
            string NomeCategoria="";
            // errore starts empty so a caller can test it after a successful call; it is filled
            // only when the category is not found.
            errore = "";
            SqlCommand sc_trovacategoria = new SqlCommand();
            // IdCategoria is an int, so concatenating it yields only digits and an optional minus
            // sign. The lookup runs on the default connection.
            string strsq = "SELECT		[Descrizione] FROM [TestataProspettiva] where  [Codice]=" + IdCategoria;
            sc_trovacategoria.CommandText = strsq;
            DataTable dt_trovaCat = TnetSql.ExecuteReader(sc_trovacategoria);
            if (dt_trovaCat != null && dt_trovaCat.Rows.Count > 0)
                NomeCategoria = dt_trovaCat.Rows[0][0].ToString();
            // A missing row and an empty Descrizione both end here, returning null with a message.
            if (NomeCategoria == "")
            {
                errore = "Nessuna categoria trovata con id: '" + IdCategoria + "'.";
                return null;
            }
            // The category's description names its data table: the description Schede gives
            // [P_Schede], and a ] inside the name is doubled so it stays one bracketed identifier.
            string tab = "[P_" + EscapeSqlIdentifier(NomeCategoria) + "]";

            // Returns every column of the category table for records saved in BUS_SalvataggioDoc
            // under this category, co_comme, codditt and AziendaBusiness. DISTINCT removes records
            // that are linked more than once.
            string strsql = " SELECT   distinct tab.* "+
                            " FROM " + tab + "  tab INNER JOIN " +
                            " BUS_SalvataggioDoc ON tab.IdCampo = BUS_SalvataggioDoc.ChiaveRecordCategoria"+
                            " WHERE        (BUS_SalvataggioDoc.CodiceCategoria = @CodiceCategoria) " +
                            " and BUS_SalvataggioDoc.co_comme=@co_comme " +
                            " and (codditt = @CodiceDitta) " +
                            " and BUS_SalvataggioDoc.AziendaBusiness=@AziendaBusiness";
            SqlCommand scmd = new SqlCommand() { CommandText = strsql };
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@AziendaBusiness", SqlDbType.VarChar ).Value = DbAzienza;            
            scmd.Parameters.Add("@CodiceCategoria", SqlDbType.Int).Value = IdCategoria;
            scmd.Parameters.Add("@co_comme", SqlDbType.Int).Value = CodCommessa;
            return TnetSql.ExecuteReader(scmd);
        }

        public static List<Documento> GetListaDocumentiByCodAlafnumericoLotto(string par_CodiceDitta, string par_CodAlfanumericoLotto, int parCodCategoria)
        {
            // The inner query keeps only the BUS_SalvataggioDoc row with the highest ID for the
            // lot code, codditt and category. The list therefore holds at most one Documento, the
            // last one saved.
            string strsql = " SELECT   distinct CodiceCategoria, ChiaveRecordCategoria ";
            strsql += "  FROM  ";
            strsql += "  (  Select   top 1 [ID],CodiceCategoria, ChiaveRecordCategoria ";
            strsql += "  FROM         BUS_SalvataggioDoc ";
            strsql += "  WHERE     (alo_codalf = @alo_codalf) AND (codditt = @CodiceDitta) AND (CodiceCategoria=@CodiceCategoria) ORDER BY [ID] Desc ";
            strsql += "  ) A  ";
            SqlCommand scmd = new SqlCommand();
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@alo_codalf", SqlDbType.VarChar).Value = par_CodAlfanumericoLotto;
            scmd.Parameters.Add("@CodiceCategoria", SqlDbType.Int).Value = parCodCategoria;
            scmd.CommandText = strsql;
            return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Documento() { idCategoria = Convert.ToInt32(x["CodiceCategoria"]), idDocumento = Convert.ToInt32(x["ChiaveRecordCategoria"]) }).ToList();
        }

        public static bool ChekEsistenzaOggettoBusiness(
                                                        string idDb, 
                                                        string nomeTabella, 
                                                        Dictionary<string, string> ElencoValori, 
                                                        string CampoTipoDocumento, 
                                                        string CampoSerie, 
                                                        string CampoRegistro, 
                                                        ref string tipoDocumento, 
                                                        ref string serie, 
                                                        ref string registro, 
                                                        ref string msgErrore)
        {
            // Runs the full check with bGetDescrizione false and empty description arguments, so
            // InfoOggetto is a throwaway local. tipoDocumento, serie and registro are filled as in
            // the full overload.
            string InfoOggetto = "";
           return ChekEsistenzaOggettoBusiness(idDb, nomeTabella, ElencoValori, CampoTipoDocumento, CampoSerie, CampoRegistro,false,"","","","",ref tipoDocumento, ref serie, ref registro, ref InfoOggetto, ref msgErrore);
        }


       
        /// <summary>
        /// Esegue la ricerca sull'oggetto business filtrando per ditta, per i valori fissi e per i filtri impostati.
        /// Se bStruttura è true ritorna solo la struttura dei dati senza righe.
        /// </summary>
        /// <param name="coddittBus">Ditta business per il filtro</param>
        /// <param name="codiceBusOggetti"> codice oggetto</param>
        /// <param name="ElencoFiltroValorFissi">dictionary (nomecampo, valore)  filter fissati</param>
        public static bool ZoomOggettoBusiness(
                                                        string idDb,
                                                        string coddittBus,
                                                        string codiceBusOggetti,
                                                        Dictionary<string, string> ElencoFiltroValorFissi,
                                                        bool bStruttura,
                                                        int iTop,
                                                        List<ClsFiltroGenerico> ElencoFiltriImpostati,
                                                        ref DataTable dtDati,
                                                        ref string msgErrore)
        {
            // Validates the business-object definition before building anything: it must exist, it
            // must have WhereFiltro and CampiSalvataggioDoc, and WhereFiltro must contain FROM in
            // any letter case. Each failure sets msgErrore and returns false with dtDati
            // untouched.
            BUS_Oggetti oggettoBus = BUS_Oggetti.GetByPk(codiceBusOggetti);

            if (oggettoBus == null)
            {
                msgErrore = "Codice oggetto business non valido.";
                return false;
            }
            if(string.IsNullOrEmpty( oggettoBus.WhereFiltro)){

                msgErrore = "Codice oggetto business senza parametri di zoom nel campo 'where filtro'.";
                return false;
            }
            if (string.IsNullOrEmpty(oggettoBus.CampiSalvataggioDoc))
            {

                msgErrore = "Codice oggetto business senza parametri di zoom nel campo 'CampiSalvataggioDoc'.";
                return false;
            }
            if(!oggettoBus.WhereFiltro.ToLower().Contains("FROM".ToLower()))
            {
                msgErrore = "Il campo  'WhereFiltro' deve contenere la parola chiave 'FROM'.";
                return false;
            }
            
            // A positive iTop adds TOP n; for example, iTop 50 gives " select  top 50 ". Zero or
            // less returns all rows.
            string SQL =" select ";
            if (iTop > 0)
                SQL += " top " + iTop + " ";

            // The field list comes from CampiSalvataggioDoc split on commas without trimming, so
            // "a, b" yields " b", and the Contains and Remove tests below match only exact
            // entries.
            List<string> ElencoCampiRicerca = oggettoBus.CampiSalvataggioDoc.Split(',').ToList();
            // codditt is dropped from the select list because the codditt filter is added later
            // against the main table.
            if (ElencoCampiRicerca.Contains("codditt"))
            {
                //Tolto perhe il campo lo specifico nella where clause
                ElencoCampiRicerca.Remove("codditt");
            }
            // When the object admits a document type (AmmetteTipoDoc 'S'), its CampoTipoDoc field
            // is dropped from the select list as well.
            if(oggettoBus.AmmetteTipoDoc=="S" && ElencoCampiRicerca.Contains(oggettoBus.CampoTipoDoc))
                ElencoCampiRicerca.Remove(oggettoBus.CampoTipoDoc);

            List<string> ElencoCampiAggiuntivi = new List<string>();
            SQL += string.Join(", ", ElencoCampiRicerca.ToArray());
            // SelectCampiAggiuntivi is appended as written and also split, so the fixed-value loop
            // can skip fields it already lists.
            if (!string.IsNullOrEmpty(oggettoBus.SelectCampiAggiuntivi.Trim()))
            {
                SQL += "," + oggettoBus.SelectCampiAggiuntivi;
                ElencoCampiAggiuntivi = oggettoBus.SelectCampiAggiuntivi.Split(',').ToList();
            }

            // For a data query, fields that carry fixed values are added to the select list unless
            // already present. Their columns then exist in the structure result that types the
            // parameters below.
            if (!bStruttura)
            {
                foreach (var item in ElencoFiltroValorFissi)
                {
                    if (item.Key.Trim() != string.Empty && !ElencoCampiRicerca.Contains(item.Key) && !ElencoCampiAggiuntivi.Contains(item.Key))
                        SQL += " , " + item.Key;
                }
            }
            // WhereFiltro supplies the FROM clause, joins and any WHERE, so it goes right after
            // the select list.
            SQL += " " + oggettoBus.WhereFiltro + " ";
            
            
            //Per trovare la tabella principale nel Join
            int pos = oggettoBus.WhereFiltro.ToLower().IndexOf("FROM".ToLower());
            // Takes the first word after FROM as the main table. For "FROM artico a JOIN x ON
            // ...", the text after the four letters of FROM is trimmed to "artico a JOIN ...", the
            // first space is at 6, and the name is artico. With no space after the name, the whole
            // remainder is used.
            string colonne = oggettoBus.WhereFiltro.Substring(pos + 4);
            colonne = colonne.TrimStart();
            pos = colonne.IndexOf(" ");
            if (pos <= 0)
                pos = colonne.Length;
            string nomeTabellaPrincipale = colonne.Substring(0, pos).Trim();
            // If WhereFiltro contains no WHERE, one is opened here; otherwise the codditt test is
            // joined with AND. The test looks for the word anywhere in the text.
            if (!oggettoBus.WhereFiltro.ToLower().Contains("WHERE".ToLower()))
                SQL += " WHERE ";
            else
                SQL += " AND ";

            // The codditt value is written as a quoted literal with its quotes doubled and
            // prefixed by the main table name; for example, coddittBus AB'C gives
            // artico.codditt='AB''C'.
            SQL += nomeTabellaPrincipale +".codditt='" + EscapeSqlString(coddittBus) + "'";
            


            // Appending "and 1=2" returns no rows but the full column set, so dtDati first holds
            // only the structure. The column types used below come from this table, so this query
            // must run before any parameter is built.
            string SQLStruttura = SQL +  "   and 1=2";

            dtDati = TnetSql.ExecuteReader(SQLStruttura, idDb);


            // With bStruttura set, the caller gets this empty table, and the fixed values and
            // filters are not applied.
            if (bStruttura)
                return true;


            SqlCommand sc = new SqlCommand();

            // Each fixed value becomes "AND field=@field". Its SqlDbType comes from
            // ClsOperatoreFiltro.GetSqlType applied to the .NET type of that column in the
            // structure table, so the key must be a column of that table.
            foreach (var item in ElencoFiltroValorFissi)
            {
                if (item.Key.Trim() != string.Empty)
                {
                    SQL += " AND " + item.Key + "=@" + item.Key;
                    SqlParameter P = new SqlParameter("@" + item.Key, item.Value);
                    SqlDbType tipoDato = ClsOperatoreFiltro.GetSqlType(dtDati.Columns[item.Key].DataType);
                    P.SqlDbType = tipoDato;
                    sc.Parameters.Add(P);
                }
            }


            // Filters with an empty operator or value are skipped. Each remaining filter gets a
            // parameter named after its field and typed like its column, and its operator then
            // decides the SQL shape.
            foreach (var item in ElencoFiltriImpostati)
            {
                if (item.Operatore.Trim() != string.Empty && item.Valore.Trim() != string.Empty)
                {
					SqlParameter P = new SqlParameter("@" + item.NomeFiltro, item.Valore);
                    SqlDbType tipoDato = ClsOperatoreFiltro.GetSqlType(dtDati.Columns[item.NomeFiltro].DataType);
                    P.SqlDbType = tipoDato;
                    sc.Parameters.Add(P);

                    // not like is tested before like because the text "not like" also contains
                    // "like". Its value is wrapped in percent signs, so abc becomes %abc%.
                    if (item.Operatore.ToLower().Contains("not like".ToLower()))
                    {
                        SQL += " AND " + item.NomeFiltro + " not like @" + item.NomeFiltro;
                        P.Value = "%" + P.Value +"%";
                    }
                    else if (item.Operatore.ToLower().Contains("like".ToLower()))
                    {
                        // For like, the lowercased operator acts as a pattern template in which
                        // the word like is replaced by the value. Operator like% with value abc
                        // gives abc%, and %like% gives %abc%.
                        SQL += " AND " + item.NomeFiltro + "  like @" + item.NomeFiltro;
                        P.Value = item.Operatore.ToLower().Replace( "like".ToLower(), P.Value.ToString());
                    }
                    else if(item.Operatore.Contains("between"))
                    {
                        // between is matched case-sensitively on the operator text and binds
                        // Valore2 as a second parameter with the same type. Field Data gives "Data
                        // between @Data and  @_2_Data".
                        SQL += " AND " + item.NomeFiltro + " between @" + item.NomeFiltro + " and  @_2_" + item.NomeFiltro;

                        SqlParameter Pbetween = new SqlParameter("@_2_" + item.NomeFiltro, item.Valore2);
                        Pbetween.SqlDbType = tipoDato;
                        sc.Parameters.Add(Pbetween);

                    }
                    else
                    {
                        // Any other operator, once trimmed, must be one of OperatoriConfronto.
                        // Otherwise msgErrore is set and false is returned, with dtDati still
                        // holding the structure table.
                        string operatore = item.Operatore.Trim();
                        if (!OperatoriConfronto.Contains(operatore))
                        {
                            msgErrore = "Operatore di filtro non valido.";
                            return false;
                        }
                        SQL += " AND " + item.NomeFiltro + " " + operatore + " @" + item.NomeFiltro;
                    }


                }
            }


            // The command text is set only after every clause has been appended; it then runs on
            // the idDb database through ExecuteReaderBus, and its result replaces the structure
            // table in dtDati.
            sc.CommandText = SQL;

            dtDati = TnetSql.ExecuteReaderBus(sc, idDb);

            return true;
           
        }


         /// <summary>
        /// torna un bool ed imposta le informazioni relative a ditta,documento da salvare ed eventuali errori.
        /// Vuole in ingresso oltre ai valori dell'oggetto business però anche il nome dela tabella e il nome di 3 
        /// campi significativi
        /// </summary>
        public static bool ChekEsistenzaOggettoBusiness(
                                                        string idDb, 
                                                        string nomeTabella, 
                                                        Dictionary<string, string> ElencoValori, 
                                                        string CampoTipoDocumento, 
                                                        string CampoSerie, 
                                                        string CampoRegistro,
                                                        bool bGetDescrizione,
                                                        string DescNomeCampoTabPrincipale,
                                                        string DescTabDecodifica,
                                                        string DescKeyTabDecodifica,
                                                        string DescNomeCampoTabDecodifica,
                                                        ref string tipoDocumento, 
                                                        ref string serie, 
                                                        ref string registro, 
                                                        ref string InfoOggetto, 
                                                        ref string msgErrore)
        {
            // Quotes each key as an escaped string literal for the IN list; keys codditt and
            // ar_codart give 'codditt','ar_codart'.
            string SQLKeys = string.Join(",", ElencoValori.Select(x => "'" + EscapeSqlString(x.Key) + "'").ToArray());
            // Reads the data types of those columns from information_schema on the idDb database.
            // table_name is compared with LIKE, so % or _ in nomeTabella act as wildcards.
            string sqlChekCampi = "SELECT column_name, data_type   FROM information_schema.COLUMNS  WHERE table_name LIKE '" + EscapeSqlString(nomeTabella) + "'  and column_name in (" + SQLKeys + ")";

            DataTable dtColonne = TnetSql.ExecuteReader(sqlChekCampi, idDb);

            // If there is no metadata result, or none of the keys is a column, the object cannot
            // be checked and false is returned.
            if (dtColonne == null)
                return false;

            if (dtColonne.Rows.Count == 0)
                return false;

            SqlCommand sc = new SqlCommand();

            // Starts from SELECT * on the table with WHERE (1=1), so each entry below can add its
            // condition the same way as "AND key=@key".
            string SQLEsistenza = @"			
			SELECT * from " + nomeTabella;

            SQLEsistenza += " WHERE (1=1)";
            
            foreach (var item in ElencoValori)
            {
                SQLEsistenza += " AND  " + item.Key + "=@" + item.Key;
                SqlParameter P = new SqlParameter("@" + item.Key, item.Value);
                string colonnaFiltro = "column_name ='" + item.Key + "'";
                // Every key needs its own metadata row, and a key that is not a column of the
                // table ends the check with false. The column's data_type text is turned into the
                // parameter type by ClsUtilityCompareCampi.GetSqlDbType.
                DataRow[] righeColonna = dtColonne.Select(colonnaFiltro);
                if (righeColonna.Length == 0)
                    return false;
                string TipoDatoNameField = righeColonna[0]["data_type"].ToString();
                P.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(TipoDatoNameField);
                sc.Parameters.Add(P);
            }
            
            sc.CommandText = SQLEsistenza;

            // The object exists when the query returns at least one row, and only the first row
            // feeds the ref outputs.
            DataTable dt = TnetSql.ExecuteReaderBus(sc,idDb);
            if (dt != null && dt.Rows.Count > 0)
            {
                // Each output is set only when its field name is given and the result has that
                // column; otherwise the caller's value stays as passed in.
                if (!string.IsNullOrEmpty(CampoTipoDocumento) && dt.Columns.Contains(CampoTipoDocumento))
                    tipoDocumento = dt.Rows[0][CampoTipoDocumento].ToString();
                if (!string.IsNullOrEmpty(CampoRegistro) && dt.Columns.Contains(CampoRegistro))
                    registro = dt.Rows[0][CampoRegistro].ToString();
                if (!string.IsNullOrEmpty(CampoSerie) && dt.Columns.Contains(CampoSerie))
                    serie = dt.Rows[0][CampoSerie].ToString();

                // With bGetDescrizione set, DescNomeCampoTabPrincipale must be a column of the
                // result. Without a decoding table, its text becomes the description directly.
                if (bGetDescrizione)
                {
                    string TextValue = dt.Rows[0][DescNomeCampoTabPrincipale].ToString();
                    if (string.IsNullOrEmpty(DescTabDecodifica))
                        InfoOggetto = TextValue;
                    else
                    {
                        // An empty value skips decoding and leaves InfoOggetto as passed in.
                        if (TextValue != string.Empty)
                        {
                            // The decoding table must have the key column, checked the same way
                            // through information_schema; if it does not, InfoOggetto is left
                            // unchanged.
                            string sqlChekCampi_Dec = "SELECT column_name, data_type   FROM information_schema.COLUMNS  WHERE table_name LIKE '" + EscapeSqlString(DescTabDecodifica) + "'  and column_name ='"+ EscapeSqlString(DescKeyTabDecodifica) +"'";

                            DataTable dtColonne_dec = TnetSql.ExecuteReader(sqlChekCampi_Dec, idDb);
                            if (dtColonne_dec != null && dtColonne_dec.Rows.Count > 0)
                            {
                                SqlCommand scKey = new SqlCommand();

                                // Looks up the decoding row whose key equals the value from the
                                // main row, with the parameter typed from the key column's
                                // data_type.
                                string SQLKey = " SELECT * from " + DescTabDecodifica;

                                SQLKey += " WHERE " + DescKeyTabDecodifica + "=@" + DescKeyTabDecodifica;

                                SqlParameter PKey = new SqlParameter("@" + DescKeyTabDecodifica, TextValue);
                                string colonnaTmp_dec = "column_name ='" + DescKeyTabDecodifica + "'";
                                string TipoDatoNameField_dec = dtColonne_dec.Select(colonnaTmp_dec)[0]["data_type"].ToString();
                                PKey.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(TipoDatoNameField_dec);
                                scKey.Parameters.Add(PKey);

                                //Get del campo codditt per un eventuale ricerca per ditta
                                string sqlChekCoddittCampiDec = "SELECT column_name, data_type   FROM information_schema.COLUMNS  WHERE table_name LIKE '" + EscapeSqlString(DescTabDecodifica) + "'  and column_name ='codditt'";
                                // If the decoding table has a codditt column and ElencoValori
                                // holds a codditt key in any letter case, the lookup is narrowed
                                // to that codditt value, so a key shared across codditt values
                                // resolves to the matching one.
                                DataTable dtColonneCoddittDec = TnetSql.ExecuteReader(sqlChekCoddittCampiDec, idDb);
                                if (dtColonneCoddittDec != null && dtColonneCoddittDec.Rows.Count > 0)
                                {
                                    if (ElencoValori.Any(x => x.Key.ToLower() == "codditt".ToLower()))
                                    {
                                        string ditta = ElencoValori.First(x => x.Key.ToLower() == "codditt".ToLower()).Value;
                                        SQLKey += " AND codditt=@codditt";

                                        SqlParameter PDit = new SqlParameter("@codditt", ditta);
                                        PKey.SqlDbType = SqlDbType.VarChar;
                                        scKey.Parameters.Add(PDit);
                                    }
                                }
                                scKey.CommandText = SQLKey;

                                DataTable dtKey = TnetSql.ExecuteReaderBus(scKey, idDb);
                                // The first decoded row supplies DescNomeCampoTabDecodifica. With
                                // no row, InfoOggetto keeps its value and the method still returns
                                // true.
                                if (dtKey != null && dtKey.Rows.Count > 0)
                                {
                                    InfoOggetto = dtKey.Rows[0][DescNomeCampoTabDecodifica].ToString();
                                }
                            }
                        }

                    }
                }
                return true;
            }

            // No matching row gives false, with the ref outputs unchanged.
            return false;
        }

        public static List<Documento> GetListaDocumentiByOrdini(string par_CodiceDitta, string par_Tipork, string par_Anno, string par_Serie, string par_Numero,int? par_versione)
        {
            // Same as GetListaDocumentiByDocMagazzino but on the td_ fields; td_numord is bound
            // through a parameter named @td_numdoc.
            string strsql = " SELECT   distinct  CodiceCategoria, ChiaveRecordCategoria ";
            strsql += " FROM         BUS_SalvataggioDoc ";
            strsql += " WHERE     (td_tipork = @td_tipork) AND (codditt = @CodiceDitta)  ";
            strsql += " AND (td_anno = @td_anno) AND (td_serie = @td_serie) AND (td_numord = @td_numdoc)";
            SqlCommand scmd = new SqlCommand();
            scmd.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            scmd.Parameters.Add("@td_tipork", SqlDbType.VarChar).Value = par_Tipork;
            scmd.Parameters.Add("@td_anno", SqlDbType.VarChar).Value = par_Anno;
            scmd.Parameters.Add("@td_serie", SqlDbType.VarChar).Value = par_Serie;
            scmd.Parameters.Add("@td_numdoc", SqlDbType.VarChar).Value = par_Numero;
            // The version filter is added only when par_versione has a value. The text is assigned
            // to the command after this point so that the clause is included.
            if (par_versione.HasValue)
            {
                strsql += "  and td_vers=@td_vers ";
                scmd.Parameters.Add("@td_vers", SqlDbType.Int).Value = par_versione;
            }
           scmd.CommandText = strsql;
           // CodiceCategoria and ChiaveRecordCategoria must convert to Int32, as in the other
           // Documento projections.
           return TnetSql.ExecuteReader(scmd).AsEnumerable().Select(x => new Documento() { idCategoria = Convert.ToInt32(x["CodiceCategoria"]), idDocumento = Convert.ToInt32(x["ChiaveRecordCategoria"]) }).ToList();
        }
  /// <summary>
        /// Aggiorna anagrafici con la completezza documentale
        /// </summary>
        public static bool updateDocCompleta(string idDb, Object par_codditt, Object par_ar_codart)
        {
            // Sets ar_hhdoccompleta to 'S' for one ar_codart and codditt on the idDb database.
            // Both arguments are object and are bound as VarChar.
            SqlCommand sc = new SqlCommand(@"UPDATE artico
SET    ar_hhdoccompleta = 'S' WHERE ar_codart=@ar_codart and codditt=@codditt");

            sc.Parameters.Add("@ar_codart", SqlDbType.VarChar).Value = par_ar_codart;
            sc.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;

            // true means the statement ran without an exception; the number of updated rows is not
            // checked, so an unknown article still gives true. Any exception gives false.
            try
            {
                TnetSql.ExecuteNonQuery(sc, idDb);
                return true;
            }
            catch (Exception)
            {                
                return false;
            }
        }

        public static int GetNumeroDocumentiByNomeCategoria(string ditta, string nomeCategoria)
        {
            // Counts idCampo in the category's own table for one CodiceDitta on the default
            // connection; the name Schede gives [P_Schede], and COUNT skips NULL idCampo values.
            int retVal = 0;

            string sqlChekCampi = "select count(idCampo) from [P_" + EscapeSqlIdentifier(nomeCategoria) + "] where CodiceDitta = @CodiceDitta";
            SqlCommand sc = new SqlCommand() { CommandText = sqlChekCampi };
            sc.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = ditta;

            DataTable dt = TnetSql.ExecuteReader(sc);
            // The count stays 0 when the helper returns no table or no row.
            if (dt != null && dt.Rows.Count > 0)
            {
                retVal = Convert.ToInt32(dt.Rows[0][0]);
            }

            return retVal;
        }
    }
}
