/*
 * Stores SQL Server connection parameters in an encrypted file under the application path and
 * reads them back. It also creates databases, runs script files and XML-driven updates, and
 * converts every varchar column to nvarchar. Most work goes through the static TnetSql class,
 * whose connection string, no-timeout flag and backup connection are shared state that these
 * methods set and reset around each job. Creating a database points the connection at master, runs
 * CREATE DATABASE, then points it at the new database. Reading the file accepts lines in either of
 * two encryption schemes, and rewrites the file with the scheme SetParametriConnectionString uses
 * when it meets the other one.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Collections.Generic;

namespace DB
{
    /// <summary>
    /// Classe di gestione funzioni database sicurezza
    /// </summary>
    public class ClsSecurityDB
    {
        /// <summary>
        /// Cached application folder, filled lazily by the PATH_APPLICAZIONE getter; being
        /// internal, code in the same assembly can preset it so GetPathApplicazione is never
        /// consulted.
        /// </summary>
        internal static string pATH_APPLICAZIONE;
        private const string nOME_FILE_CONN = "Accessodb.ini";
        /// <summary>
        /// Same value that CreaNuovoDatabase and EseguiScriptSuDatabase compare TipoDb against as a
        /// literal, alongside "SQLSERVER".
        /// </summary>
        public const string TIPO_DB_SQL_SERVER_INTSEC = "SQLSERVER_INTSEC";
        public static string gNomeServer;
        public static string gNomeDb;
        public static string gUserid;
        public static string gPasswordDb;
        public static string gTipoDB;
        
        public static string PATH_APPLICAZIONE
        {
            get
            {
                // Both null and empty count as not yet resolved, so an empty value set from
                // outside is replaced on the next read.
                if (pATH_APPLICAZIONE == String.Empty || pATH_APPLICAZIONE == null)
                {
                    pATH_APPLICAZIONE = GetPathApplicazione();
                }
                return ClsSecurityDB.pATH_APPLICAZIONE;
            }
        }
        /// <summary>
        /// Exposes the private constant; the file path is always built as PATH_APPLICAZIONE +
        /// NOME_FILE_CONN with no separator added.
        /// </summary>
        public static string NOME_FILE_CONN
        {
            get
            {
                return nOME_FILE_CONN;
            }
        }        

        /// <summary>
        /// Wraps a name as a T-SQL bracket-delimited identifier, doubling any closing bracket so it
        /// cannot end the identifier early: "a]b" becomes "[a]]b]", and null becomes "[]".
        /// </summary>
        private static string QuotaIdentificatore(string nome)
        {
            return "[" + (nome ?? string.Empty).Replace("]", "]]") + "]";
        }

        /// <summary>
        /// Doubles single quotes so the value can sit inside a '...' literal; it adds no
        /// surrounding quotes itself, so callers must supply them. "O'Neil" becomes "O''Neil"; null
        /// becomes an empty string.
        /// </summary>
        private static string QuotaStringa(string valore)
        {
            return (valore ?? string.Empty).Replace("'", "''");
        }

        /// <summary>
        /// Scrive i parametri di connessione su un file di configurazione app
        /// </summary>
        /// <param name="tipoDB">Tipo database scelto (SQLSERVER o ACCESS)</param>
        /// <param name="NomeServer">Nome server</param>
        /// <param name="NomeDb">Nome del Database</param>
        /// <param name="UtenteDb">Utente del db</param>
        /// <param name="passwordDb">Password db</param>
        /// <param name="TipoDb">Tipo database scelto (SQLSERVER o ACCESS)</param>
        /// <returns>Se la connectionstring è stata scritta correttamente</returns>
        public static bool SetParametriConnectionString(string tipoDB, string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb)
        {
            // Plain concatenation, so PATH_APPLICAZIONE must already end with a directory
            // separator for the file to land inside the folder.
            string pathFile = PATH_APPLICAZIONE + NOME_FILE_CONN;

            string sOutput = string.Empty;
            // Truncating first and then appending means the file always holds exactly the five
            // lines written below, never leftovers from a previous, longer content.
            File.WriteAllText(pathFile, string.Empty);
            string errore = "";
            // Each value is written as KEY:value and encrypted before writing, one per line in the
            // order SERVER, DATABASE, UTENTE, PASSWORD, TIPODB; EseguiLetturaParametriConnessione
            // splits on the first colon, so the order does not matter to the reader but the key
            // prefixes do.
            using (StreamWriter sw = File.AppendText(pathFile))
            {
                VELTADEX_Utility_Cript.ClsHelperCripty.EncryptData("SERVER:" + NomeServer, ref sOutput, ref errore);
                sw.WriteLine(sOutput);

                VELTADEX_Utility_Cript.ClsHelperCripty.EncryptData("DATABASE:" + NomeDb, ref sOutput, ref errore);
                sw.WriteLine(sOutput);

                VELTADEX_Utility_Cript.ClsHelperCripty.EncryptData("UTENTE:" + UtenteDb, ref sOutput, ref errore);
                sw.WriteLine(sOutput);

                VELTADEX_Utility_Cript.ClsHelperCripty.EncryptData("PASSWORD:" + passwordDb, ref sOutput, ref errore);
                sw.WriteLine(sOutput);

                VELTADEX_Utility_Cript.ClsHelperCripty.EncryptData("TIPODB:" + tipoDB, ref sOutput, ref errore);
                sw.WriteLine(sOutput);
            }

            // There is no try block, so I/O or encryption exceptions reach the caller instead of
            // producing false.
            return true;
        }

        /// <summary>
        /// Overload that always rewrites the connection file, both to point at master during
        /// creation and at the new database afterwards.
        /// </summary>
        public static bool CreaNuovoDatabase( string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb, out string strErrore)
        {
            return CreaNuovoDatabase(NomeServer, NomeDb, UtenteDb, passwordDb, TipoDb, true, out strErrore);
        }

        /// <summary>
        /// Returns false with a message in strErrore for an unsupported TipoDb or for any
        /// exception; no exception escapes.
        /// </summary>
        public static bool CreaNuovoDatabase(string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb, bool bScriviFileIni, out string strErrore)
        {
            strErrore = string.Empty;
            try
            {
                if (TipoDb == "SQLSERVER" || TipoDb=="SQLSERVER_INTSEC")
                {
                    string sqlCreaDatabase;
                    // The name is bracket-quoted, so a name with spaces or brackets yields one
                    // valid identifier; an empty name gives "[]".
                    sqlCreaDatabase = "CREATE DATABASE " + QuotaIdentificatore(NomeDb);
                    // Clears TnetSql's current connection string so the next query does not reuse
                    // a connection bound to another database.
                    TnetSql.ResetStringaConnessione();
                    if (bScriviFileIni) 
                    {
                        // With bScriviFileIni the connection file itself is rewritten to name
                        // master, so the stored parameters change on disk as well.
                        SetParametriConnectionString(TipoDb, NomeServer, "master", UtenteDb, passwordDb, TipoDb); //Mi collego alla tabella master per poter creare il nuovo db                   
                    }
                    else
                    {
                        // Without the file, the master connection string is set on TnetSql
                        // directly and the file on disk is left as it was.
                        TnetSql.ConnectionString = TnetSql.getStringaConnessione(TipoDb, NomeServer, "master", UtenteDb, passwordDb);
                    }
                    
                    // CREATE DATABASE must run while connected to master, which is why both
                    // branches above target master rather than NomeDb.
                    TnetSql.ExecuteNonQuery(sqlCreaDatabase); //Create database                    
                    
                    System.Threading.Thread.Sleep(3000); // evito interferenza di accesso al db appena creato con l'eventuale aggiornamento precedente

                    if (bScriviFileIni) 
                    {
                        // Only after the database exists is the file switched from master to the
                        // new name; in the other mode nothing on disk is touched.
                        SetParametriConnectionString(TipoDb, NomeServer, NomeDb, UtenteDb, passwordDb, TipoDb); 
                    }
                    // Resetting again drops the master connection so later calls do not keep
                    // running against master.
                    TnetSql.ResetStringaConnessione();
                    return true;
                }
                else
                {
                    // Any other value, including null or a different case such as "sqlserver", is
                    // rejected here.
                    strErrore = "Tipo database " + TipoDb + " non valido.";
                    return false;
                }
            }
            catch (Exception err)
            {
                strErrore = err.Message;
                return false;
            }
        }

        /// <summary>
        /// Thin wrapper that runs the XML-described queries through QueryCustom.ExcuteByXML with a
        /// null final argument; bSimulazione and lstCmd are passed through unchanged, and any
        /// exception becomes false plus its message.
        /// </summary>
        public static bool EseguiScriptSuDatabaseXML(List<Utility.queryXml> queriesAggiornamento, TnetSqlCommandCollection lstCmd, bool bSimulazione, out string strErrore)
        {
            try
            {
                strErrore = string.Empty;                                
                return QueryCustom.ExcuteByXML(queriesAggiornamento, lstCmd, bSimulazione, null);                
            }
            catch (Exception err)
            {
                strErrore = err.Message;
                return false;
            }
        }
        /// <summary>
        /// Converts every varchar column of every base table to nvarchar of the same length and
        /// nullability, temporarily switching the database to SIMPLE recovery and shrinking the log
        /// afterwards. The connection must already point at NomeDb, since the conversion script and
        /// the log shrink run on the current TnetSql connection.
        /// </summary>
        public static bool EseguiConversioneCharToNvarCharSuDatabase(string NomeDb, out string strErrore)
        {                                        
            strErrore = string.Empty;
            
            // Holds the recovery model to restore at the end; empty means no restore is needed,
            // either because the database was already SIMPLE or because switching failed.
            string STipoRecoveryOriginale = "";


            try
            {
                string sql=string.Empty;
                // NomeDb goes in as a string literal here, hence QuotaStringa, while ALTER
                // DATABASE below uses it as an identifier, hence QuotaIdentificatore.
                sql = "SELECT  recovery_model_desc as tipo  FROM sys.databases      WHERE name = '" + QuotaStringa(NomeDb) + "'";
                DataTable dtRecovery = TnetSql.ExecuteReader(sql);

                // The switch happens only when exactly one row is found and its model is not
                // SIMPLE; a missing database or one already SIMPLE leaves the recovery model
                // alone.
                if (dtRecovery != null && dtRecovery.Rows.Count == 1 && dtRecovery.Rows[0]["tipo"].ToString().Trim().ToUpper()!="SIMPLE") 
                {
                    STipoRecoveryOriginale=dtRecovery.Rows[0]["tipo"].ToString();
                    sql = "ALTER DATABASE " + QuotaIdentificatore(NomeDb) + " SET RECOVERY SIMPLE";
                    try
                    {
                        TnetSql.ExecuteNonQuery(sql);
                    }
                    catch (Exception ex)
                    {
                        // A failure here is only recorded as a warning and the conversion still
                        // goes on; clearing the saved model stops TruncateFileLog from trying to
                        // restore a model that was never changed.
                        strErrore = strErrore + "Attenzione non è stato possibile impostare il recovery type a simply. Err: " + ex.ToString();
                        STipoRecoveryOriginale = "";
                    }

                }
                
                // Lifts the command timeout on TnetSql for the long-running script; it is put back
                // to false on both the success path and in the catch.
                TnetSql._bNoTimeOut = true;

                // The whole T-SQL batch is passed as one N'...' literal to sp_executesql, so every
                // quote inside is doubled once more: '''' becomes '' (an empty string) and ''MAX''
                // becomes 'MAX' when the inner code runs. A cursor walks varchar columns ordered
                // by table. On reaching a new table it re-creates the primary key dropped from the
                // previous table, then drops this table's primary key. Each column is altered to
                // NVARCHAR(len) NULL/NOT NULL, and a length of -1 becomes MAX. A default
                // constraint on the column is dropped before the ALTER and re-added with its
                // original definition. The last table's key is restored after the loop.
                sql = "EXEC sp_executesql N'  " + Environment.NewLine +
                          " " + Environment.NewLine +
                          "   SET NOCOUNT ON " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  DECLARE @TABLE_NAME AS VARCHAR(100)  " + Environment.NewLine +
                          "   	,@COLUMN_NAME AS VARCHAR(100) " + Environment.NewLine +
                          "  	,@CHARACTER_MAXIMUM_LENGTH AS VARCHAR(100) " + Environment.NewLine +
                          "  	,@IS_NULLABLE AS VARCHAR(100) " + Environment.NewLine +
                          "  	,@TMP_TABLE_NAME AS VARCHAR(100) " + Environment.NewLine +
                          "  	,@COUNTER_ROW AS INT " + Environment.NewLine +
                          "  DECLARE @SQL_ALTER_COLUMN AS NVARCHAR(4000) " + Environment.NewLine +
                          "  	,@SQL_FIND_CONSTR AS NVARCHAR(4000) " + Environment.NewLine +
                          "  	,@SQL_DROP_CONSTR AS NVARCHAR(4000) " + Environment.NewLine +
                          "  	,@SQL_ADD_CONSTR AS NVARCHAR(4000) " + Environment.NewLine +
                          "  DECLARE @PKCOLUMNS VARCHAR(1000) " + Environment.NewLine +
                          "  	,@PKNAME VARCHAR(1000) " + Environment.NewLine +
                          "  	,@COUNTER INT " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  SET @TMP_TABLE_NAME = '''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  DECLARE @CURSOR CURSOR SET @CURSOR = CURSOR " + Environment.NewLine +
                          "  FOR " + Environment.NewLine +
                          "  SELECT INFORMATION_SCHEMA.COLUMNS.TABLE_NAME " + Environment.NewLine +
                          "  	,COLUMN_NAME " + Environment.NewLine +
                          "  	,CASE  " + Environment.NewLine +
                          "  		WHEN CAST(CHARACTER_MAXIMUM_LENGTH AS INT) = - 1 " + Environment.NewLine +
                          "  			THEN ''MAX'' " + Environment.NewLine +
                          "  		ELSE CAST(CHARACTER_MAXIMUM_LENGTH AS VARCHAR(5)) " + Environment.NewLine +
                          "  		END " + Environment.NewLine +
                          "  	,CASE  " + Environment.NewLine +
                          "  		WHEN IS_NULLABLE = ''NO'' " + Environment.NewLine +
                          "  			THEN '' NOT NULL'' " + Environment.NewLine +
                          "  		ELSE '' NULL'' " + Environment.NewLine +
                          "  		END AS IS_NULLABLE " + Environment.NewLine +
                          "  FROM INFORMATION_SCHEMA.COLUMNS " + Environment.NewLine +
                          "  INNER JOIN INFORMATION_SCHEMA.TABLES ON INFORMATION_SCHEMA.COLUMNS.TABLE_CATALOG = INFORMATION_SCHEMA.TABLES.TABLE_CATALOG " + Environment.NewLine +
                          "  	AND INFORMATION_SCHEMA.COLUMNS.TABLE_SCHEMA = INFORMATION_SCHEMA.TABLES.TABLE_SCHEMA " + Environment.NewLine +
                          "  	AND INFORMATION_SCHEMA.COLUMNS.TABLE_NAME = INFORMATION_SCHEMA.TABLES.TABLE_NAME " + Environment.NewLine +
                          "  WHERE DATA_TYPE IN (''varchar'') " + Environment.NewLine +
                          "  	AND INFORMATION_SCHEMA.TABLES.TABLE_TYPE = ''BASE TABLE'' " + Environment.NewLine +
                          "  ORDER BY INFORMATION_SCHEMA.COLUMNS.TABLE_NAME " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  SET @COUNTER_ROW = 0 " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  OPEN @CURSOR " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  FETCH NEXT " + Environment.NewLine +
                          "  FROM @CURSOR " + Environment.NewLine +
                          "  INTO @TABLE_NAME " + Environment.NewLine +
                          "  	,@COLUMN_NAME " + Environment.NewLine +
                          "  	,@CHARACTER_MAXIMUM_LENGTH " + Environment.NewLine +
                          "  	,@IS_NULLABLE " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  	WHILE (@@FETCH_STATUS = 0) " + Environment.NewLine +
                          "  	BEGIN " + Environment.NewLine +
                          "  		IF (@TMP_TABLE_NAME <> @TABLE_NAME) " + Environment.NewLine +
                          "  		BEGIN " + Environment.NewLine +
                          "  			DECLARE @SQL_DROP_PK NVARCHAR(1000) " + Environment.NewLine +
                          "  				,@SQL_ADD_PK NVARCHAR(1000) " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			IF ( " + Environment.NewLine +
                          "  					@TMP_TABLE_NAME <> '''' " + Environment.NewLine +
                          "  					AND @PKNAME <> '''' " + Environment.NewLine +
                          "  					) " + Environment.NewLine +
                          "  			BEGIN " + Environment.NewLine +
                          "  				SET @SQL_ADD_PK = ''ALTER TABLE ['' + @TMP_TABLE_NAME + '']  '' + '' ADD CONSTRAINT ['' + @PKNAME + ''] '' + + '' PRIMARY KEY CLUSTERED ('' + @PKCOLUMNS + '') '' + '' WITH( PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]'' " + Environment.NewLine +
                          "  				SET @PKCOLUMNS = '''' " + Environment.NewLine +
                          "  				SET @PKNAME = '''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				PRINT ''RESTORE PK#1'' " + Environment.NewLine +
                          "  				PRINT @SQL_ADD_PK " + Environment.NewLine +
                          "  				PRINT '''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				EXEC sp_executesql @SQL_ADD_PK " + Environment.NewLine +
                          "  			END " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			DECLARE @PKCOLUMN_NAME SYSNAME " + Environment.NewLine +
                          "  				,@PK_NAME SYSNAME " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			-- Ricerca delle PK nella tabella per eliminarle temporaneamente " + Environment.NewLine +
                          "  			DECLARE CURSOR_PKCOL CURSOR " + Environment.NewLine +
                          "  			FOR " + Environment.NewLine +
                          "  			SELECT c.NAME AS pkName " + Environment.NewLine +
                          "  				,i.NAME AS columnName " + Environment.NewLine +
                          "  			FROM sys.objects o " + Environment.NewLine +
                          "  			INNER JOIN sys.indexes i ON o.object_id = i.object_id " + Environment.NewLine +
                          "  			INNER JOIN sys.index_columns ic ON i.object_id = ic.object_id " + Environment.NewLine +
                          "  				AND i.index_id = ic.index_id " + Environment.NewLine +
                          "  			INNER JOIN sys.columns c ON ic.object_id = c.object_id " + Environment.NewLine +
                          "  				AND ic.column_id = c.column_id " + Environment.NewLine +
                          "  			WHERE OBJECT_NAME(ic.OBJECT_ID) = '''' + @TABLE_NAME + '''' " + Environment.NewLine +
                          "  				AND EXISTS ( " + Environment.NewLine +
                          "  					SELECT TOP 1 c.NAME AS pkName " + Environment.NewLine +
                          "  					FROM sys.objects o " + Environment.NewLine +
                          "  					INNER JOIN sys.indexes i ON o.object_id = i.object_id " + Environment.NewLine +
                          "  					INNER JOIN sys.index_columns ic ON i.object_id = ic.object_id " + Environment.NewLine +
                          "  						AND i.index_id = ic.index_id " + Environment.NewLine +
                          "  					INNER JOIN sys.columns c ON ic.object_id = c.object_id " + Environment.NewLine +
                          "  						AND ic.column_id = c.column_id " + Environment.NewLine +
                          "  					WHERE OBJECT_NAME(ic.OBJECT_ID) = '''' + @TABLE_NAME + '''' " + Environment.NewLine +
                          "  						AND c.system_type_id = 167 " + Environment.NewLine +
                          "  					) " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			OPEN CURSOR_PKCOL " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			FETCH NEXT " + Environment.NewLine +
                          "  			FROM CURSOR_PKCOL " + Environment.NewLine +
                          "  			INTO @PKCOLUMN_NAME " + Environment.NewLine +
                          "  				,@PK_NAME " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			SET @COUNTER = 1 " + Environment.NewLine +
                          "  			SET @PKCOLUMNS = '''' " + Environment.NewLine +
                          "  			SET @PKNAME = '''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			WHILE @@FETCH_STATUS = 0 " + Environment.NewLine +
                          "  			BEGIN " + Environment.NewLine +
                          "  				IF @COUNTER > 1 " + Environment.NewLine +
                          "  				BEGIN " + Environment.NewLine +
                          "  					SET @PKCOLUMNS = @PKCOLUMNS + '','' " + Environment.NewLine +
                          "  				END " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				SET @PKNAME = @PK_NAME " + Environment.NewLine +
                          "  				SET @PKCOLUMNS = @PKCOLUMNS + ''['' + @PKCOLUMN_NAME + '']'' " + Environment.NewLine +
                          "  				SET @COUNTER = @COUNTER + 1 " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				FETCH NEXT " + Environment.NewLine +
                          "  				FROM CURSOR_PKCOL " + Environment.NewLine +
                          "  				INTO @PKCOLUMN_NAME " + Environment.NewLine +
                          "  					,@PK_NAME " + Environment.NewLine +
                          "  			END " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			CLOSE CURSOR_PKCOL " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			DEALLOCATE CURSOR_PKCOL " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			IF (@PKNAME <> '''') " + Environment.NewLine +
                          "  			BEGIN " + Environment.NewLine +
                          "  				SET @SQL_DROP_PK = ''ALTER TABLE '' + QUOTENAME(@TABLE_NAME) + '' DROP CONSTRAINT ['' + @PKNAME + '']'' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				PRINT ''DROP PRIMARY KEY'' " + Environment.NewLine +
                          "  				PRINT @SQL_DROP_PK " + Environment.NewLine +
                          "  				PRINT '''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				EXEC sp_executesql @SQL_DROP_PK " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  				SET @TMP_TABLE_NAME = @TABLE_NAME " + Environment.NewLine +
                          "  			END " + Environment.NewLine +
                          "  		END " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		DECLARE @VAL_OUT AS VARCHAR(100) " + Environment.NewLine +
                          "  			,@VAL2_OUT AS VARCHAR(100) " + Environment.NewLine +
                          "  			,@VAL3_OUT AS VARCHAR(100) " + Environment.NewLine +
                          "  			,@VAL4_OUT AS VARCHAR(100) " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		SET @VAL_OUT = '''' " + Environment.NewLine +
                          "  		SET @VAL2_OUT = '''' " + Environment.NewLine +
                          "  		SET @VAL3_OUT = '''' " + Environment.NewLine +
                          "  		SET @VAL4_OUT = '''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		-- query FIND CONSTRAIN DF " + Environment.NewLine +
                          "  		SELECT @SQL_FIND_CONSTR = ''SELECT @val1 = t.name,@val2 = o.name,@val3 = s.text,@val4 = c.name FROM sysobjects o '' + ''INNER JOIN syscolumns c ON o.id = c.cdefault '' + ''INNER JOIN sysobjects t ON c.id = t.id '' + ''INNER JOIN syscomments s ON o.id = s.id '' + ''WHERE o.xtype = ''''D'''''' + ''	AND c.NAME = '''''' + @COLUMN_NAME + ''''''	AND t.NAME = '''''' + @TABLE_NAME + '''''''' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		--PRINT @SQL_FIND_CONSTR " + Environment.NewLine +
                          "  		EXEC sp_executesql @SQL_FIND_CONSTR " + Environment.NewLine +
                          "  			,N'' @val1 varchar(100) output, @val2 varchar(100) output, @val3 varchar(100) output, @val4 varchar(100) output '' " + Environment.NewLine +
                          "  			,@VAL_OUT OUTPUT " + Environment.NewLine +
                          "  			,@VAL2_OUT OUTPUT " + Environment.NewLine +
                          "  			,@VAL3_OUT OUTPUT " + Environment.NewLine +
                          "  			,@VAL4_OUT OUTPUT " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		IF (len(@VAL_OUT) > 0) " + Environment.NewLine +
                          "  		BEGIN " + Environment.NewLine +
                          "  			-- query DROP CONSTRAIN " + Environment.NewLine +
                          "  			SELECT @SQL_DROP_CONSTR = ''ALTER TABLE '' + QUOTENAME(@VAL_OUT) + '' DROP CONSTRAINT '' + QUOTENAME(@VAL2_OUT); " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			PRINT @SQL_DROP_CONSTR; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			EXEC sp_executesql @SQL_DROP_CONSTR; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			-- query ALTER COLUMN " + Environment.NewLine +
                          "  			SELECT @SQL_ALTER_COLUMN = ''ALTER TABLE '' + QUOTENAME(@TABLE_NAME) + '' ALTER COLUMN '' + QUOTENAME(@COLUMN_NAME) + '' NVARCHAR('' + CAST(@CHARACTER_MAXIMUM_LENGTH AS VARCHAR(5)) + '')'' + @IS_NULLABLE; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			PRINT @SQL_ALTER_COLUMN; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			EXEC sp_executesql @SQL_ALTER_COLUMN; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			-- query ADD CONSTRAIN " + Environment.NewLine +
                          "  			SELECT @SQL_ADD_CONSTR = ''ALTER TABLE '' + QUOTENAME(@VAL_OUT) + '' ADD CONSTRAINT '' + QUOTENAME(@VAL2_OUT) + '' DEFAULT ('' + @VAL3_OUT + '') FOR '' + QUOTENAME(@VAL4_OUT); " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			PRINT @SQL_ADD_CONSTR; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			EXEC sp_executesql @SQL_ADD_CONSTR; " + Environment.NewLine +
                          "  		END " + Environment.NewLine +
                          "  		ELSE " + Environment.NewLine +
                          "  		BEGIN " + Environment.NewLine +
                          "  			-- query ALTER COLUMN " + Environment.NewLine +
                          "  			SELECT @SQL_ALTER_COLUMN = ''ALTER TABLE '' + QUOTENAME(@TABLE_NAME) + '' ALTER COLUMN '' + QUOTENAME(@COLUMN_NAME) + '' NVARCHAR('' + CAST(@CHARACTER_MAXIMUM_LENGTH AS VARCHAR(5)) + '')'' + @IS_NULLABLE; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			PRINT @SQL_ALTER_COLUMN; " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  			EXEC sp_executesql @SQL_ALTER_COLUMN; " + Environment.NewLine +
                          "  		END " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		SET @COUNTER_ROW = @COUNTER_ROW + 1 " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		FETCH NEXT " + Environment.NewLine +
                          "  		FROM @CURSOR " + Environment.NewLine +
                          "  		INTO @TABLE_NAME " + Environment.NewLine +
                          "  			,@COLUMN_NAME " + Environment.NewLine +
                          "  			,@CHARACTER_MAXIMUM_LENGTH " + Environment.NewLine +
                          "  			,@IS_NULLABLE " + Environment.NewLine +
                          "  	END " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  	IF ( " + Environment.NewLine +
                          "  			@TMP_TABLE_NAME <> '''' " + Environment.NewLine +
                          "  			AND @PKNAME <> '''' " + Environment.NewLine +
                          "  			) " + Environment.NewLine +
                          "  	BEGIN " + Environment.NewLine +
                          "  		SET @SQL_ADD_PK = ''ALTER TABLE ['' + @TMP_TABLE_NAME + '']  '' + '' ADD CONSTRAINT ['' + @PKNAME + ''] PRIMARY KEY CLUSTERED ('' + @PKCOLUMNS + '') WITH( PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]'' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		PRINT @SQL_ADD_PK " + Environment.NewLine +
                          "  		PRINT ''RESTORE PK#2'' " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          "  		EXEC sp_executesql @SQL_ADD_PK  " + Environment.NewLine +
                          " 	END  " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          " CLOSE @CURSOR  " + Environment.NewLine +
                          "   " + Environment.NewLine +
                          " DEALLOCATE @CURSOR  " + Environment.NewLine +
                          " ' "
                          ;

                // Runs as a single call, so a failure anywhere in the batch surfaces as one
                // exception handled by the catch below.
                TnetSql.ExecuteNonQuery(sql);

                // Restored right after the script so later queries on the shared TnetSql class get
                // their normal timeout again.
                TnetSql._bNoTimeOut = false;


                // Shrinks the log and puts back the original recovery model; any problems are
                // appended to strErrore, but the method still returns true.
                TruncateFileLog(NomeDb,  STipoRecoveryOriginale, ref strErrore);
                
                return true;
            }
            catch (Exception err)
            {
                // The timeout flag is shared state on TnetSql, so it is reset here too, or every
                // later query would run without a timeout.
                TnetSql._bNoTimeOut = false;

                // Recovery model and log cleanup run on the error path as well, so a failed
                // conversion does not leave the database in SIMPLE mode when it was switched.
                TruncateFileLog(NomeDb, STipoRecoveryOriginale, ref strErrore);
                strErrore = strErrore + "Errore in fase di conversione da varchar in nvarchar:  Error: "+err.Message + Environment.NewLine + strErrore;                
                return false;
            }


        }

        /// <summary>
        /// Cleanup helper for the conversion; it never throws and reports failures only by
        /// appending text to strErrore.
        /// </summary>
        private static void TruncateFileLog(string NomeDb, string STipoRecoveryOriginale, ref string strErrore)
        {            
            string sql = "";
            try
            {
                //Reduce size Log file
                sql = "select file_id  FROM sys.database_files where type_desc='LOG'";
                // sys.database_files lists the files of the database the current connection is
                // using, not a database chosen by NomeDb.
                DataTable dt=TnetSql.ExecuteReader(sql);
                
                // Every log file is shrunk in turn; with TRUNCATEONLY only unused space at the end
                // of each file is released and no data is moved.
                if (dt != null) {
                    foreach (DataRow dr in dt.Rows)
                    {
                        sql = " DBCC SHRINKFILE (" + dr["file_id"].ToString() + ", TRUNCATEONLY)";
                        TnetSql.ExecuteNonQuery(sql);                    
                    }
                }
            }
            catch (Exception err)
            {
                strErrore = strErrore + "Attenzione non è stato possibile impostare ridurre le dimensione del file di log del database. . Err: " + err.ToString();
                STipoRecoveryOriginale = "";
            }

            // Restores the model saved before the conversion, for example FULL; an empty value
            // means there is nothing to put back.
            if (STipoRecoveryOriginale != string.Empty)
            {
                // The saved value comes straight from sys.databases.recovery_model_desc, so it is
                // one of the names ALTER DATABASE ... SET RECOVERY accepts.
                sql = "ALTER DATABASE " + QuotaIdentificatore(NomeDb) + " SET RECOVERY " + STipoRecoveryOriginale;
                try
                {
                    TnetSql.ExecuteNonQuery(sql);
                }
                catch (Exception ex)
                {
                    strErrore = strErrore + "Attenzione non è stato possibile impostare il recovery type a " + STipoRecoveryOriginale + ". Err: " + ex.ToString();
                    STipoRecoveryOriginale = "";
                }
            }

        }

        /// <summary>
        /// Esegue uno script da file su un database
        /// </summary>
        /// <param name="NomeServer">Nome del Server</param>
        /// <param name="NomeDb">Nome del Database</param>
        /// <param name="UtenteDb">Utente Database</param>
        /// <param name="passwordDb">Password db</param>
        /// <param name="TipoDb">Tipo db: SQLSERVER o SQLSERVER_INTSEC</param>
        /// <param name="nomeFile">percorso e file dello script sql</param>
        /// <param name="strErrore">Stringa di errore da ritornare</param>
        /// <returns>True se l'esecuzione è andata a buon fine</returns>
        public static bool EseguiScriptSuDatabase( string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb, string nomeFile, out string strErrore)
        {
            // Overload that runs the script on the connection TnetSql already has, without
            // building one from the given parameters.
            return EseguiScriptSuDatabase(NomeServer, NomeDb, UtenteDb, passwordDb, TipoDb, nomeFile, true, out strErrore);
        }

        /// <summary>
        /// Splits a .sql file into commands at GO or comment lines and executes the collected
        /// commands through TnetSql.ExecuteTransaction. Nothing is executed while reading, so a
        /// problem in the file text is found only at execution time.
        /// </summary>
        public static bool EseguiScriptSuDatabase(string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb, string nomeFile, bool bUsaFileIni, out string strErrore)
        {
            strErrore = string.Empty;
            int counter = 0;
            try
            {
                // Only the two SQL Server type strings are handled; anything else returns false
                // without opening the file.
                if (TipoDb=="SQLSERVER" || TipoDb=="SQLSERVER_INTSEC")
                {
                    StreamReader reader = new StreamReader(nomeFile);
                    string s;
                    string riga = string.Empty;
                    TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

                    // counter tracks the lines read so far and is put into the error message, so
                    // an exception raised while reading points at the line reached.
                    while ((s = reader.ReadLine()) != null)
                    {
                        counter = counter + 1;
                        //sun sql server management studio all'inizio del file metto un carattere strano
                        s = s.Replace("ÿþ", "");
                        s = s.Trim();
                        //per evitare errori per riga con spazi a vuoto
                        if (s.Length<2) 
                        {
                            // Padding to at least two characters keeps Substring(0,2) below from
                            // throwing on short lines; as a side effect a blank line becomes "  "
                            // and no longer counts as empty, so it does not split a command.
                            s = s + "  ";
                        }
                        
                        if (s != "GO" && s != "" && s.Substring(0,2) != "/*" && s.Substring(0,2) != "--" ) 
                        {
                            riga = riga + s + " ";
                        }
                        else 
                        {
                            // Consecutive separators or a separator at the top of the file find
                            // riga empty and add nothing, so no blank commands are queued.
                            if (s != "" && riga.Trim()!="") 
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = riga.Trim();
                                coll.AddCommand(cmd);
                            }
                            riga = string.Empty;    
                        }                                                
                    }
                    // The file is released before execution, so the script file is not held open
                    // during the pause and the queries.
                    reader.Close();
                    System.Threading.Thread.Sleep(3000); // evito interferenza di accesso al db appena creato con l'eventuale aggiornamento precedente
                    // When explicit parameters are requested the connection is rebuilt for NomeDb;
                    // otherwise the commands run on whatever connection string TnetSql currently
                    // has.
                    if (!bUsaFileIni) 
                    {
                        TnetSql.ResetStringaConnessione();
                        TnetSql.ConnectionString = TnetSql.getStringaConnessione(TipoDb, NomeServer, NomeDb, UtenteDb, passwordDb);
                    }
                    // All commands collected from the file are handed over together, in file
                    // order.
                    TnetSql.ExecuteTransaction(coll);                    
                    TnetSql.ResetStringaConnessione();
                }
                else
                {
                    strErrore = "Tipo database " + TipoDb + " non valido.";
                    return false;
                }
                return true;
            }
            catch (Exception err)
            {
                // The message is prefixed with the line counter, which equals the total line count
                // if the failure happens during execution after the file was fully read.
                strErrore = "Riga: " + counter.ToString() + " --> " + err.Message;
                return false;
            }
        }

        /// <summary>
        /// Imposta la string di connessione per i backup
        /// </summary>
        /// <param name="NomeServer"></param>
        /// <param name="NomeDb"></param>
        /// <param name="UtenteDb"></param>
        /// <param name="passwordDb"></param>
        /// <param name="TipoDb"></param>
        public static void SetDbBackUp(string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb)
        {
            // Only the separate backup connection string is set; the main TnetSql.ConnectionString
            // is left unchanged.
            TnetSql._strConnBackUp = TnetSql.getStringaConnessione(TipoDb, NomeServer, NomeDb, UtenteDb, passwordDb);
        }

        /// <summary>
        /// Resetta la stringa di connessione dei backup
        /// </summary>
        public static void ResetDbBackUp()
        {
            // Clears the backup connection string and drops the references to the backup
            // transaction and connection, so a later SetDbBackUp starts from nothing.
            TnetSql._strConnBackUp = "";
            TnetSql.TrConnBackUp = null;
            TnetSql._cnConnBackUp = null;
        }

        /// <summary>
        /// Legge i parametri di connessione da un file di configurazione app
        /// </summary>
        /// <param name="tipoDB">Tipo database scelto (SQLSERVER o ACCESS)</param>
        /// <param name="NomeServer">Nome server</param>
        /// <param name="NomeDb">Nome del Database</param>
        /// <param name="UtenteDb">Utente del db</param>
        /// <param name="passwordDb">Password db</param>
        /// <returns>Parametri di connessione letti nel file</returns>
        public static bool GetParametriConnectionString(out string tipoDB, out string NomeServer, out string NomeDb, out string UtenteDb, out string passwordDb)
        {
            string strTipoDB = String.Empty;

            // Delegates to EseguiLetturaParametriConnessione and returns its result; every out
            // value is empty when the file cannot be read.
            bool ret = EseguiLetturaParametriConnessione(out strTipoDB, out NomeServer, out NomeDb, out UtenteDb, out passwordDb);

            tipoDB = strTipoDB;

            return ret;
        }

        public static string GetPathApplicazione()
        {            
            // Resolved by Utility.clsFile; the PATH_APPLICAZIONE getter calls this only when its
            // cached value is null or empty.
            return Utility.clsFile.GetPathApplicazione();
        }
        /// <summary>
        /// Decrypts the connection file line by line and fills the five outputs from KEY:value
        /// pairs. If the file is missing or any step throws it returns false, with the outputs left
        /// as assigned so far (empty at the start).
        /// </summary>
        public static bool EseguiLetturaParametriConnessione(out string strTipoDB, out string NomeServer, out string NomeDb, out string UtenteDb, out string passwordDb)
        {
            // Defaults ensure keys absent from the file come back as empty strings rather than
            // unassigned.
            strTipoDB = String.Empty;
            NomeServer = String.Empty;
            NomeDb = String.Empty;
            UtenteDb = String.Empty;
            passwordDb = String.Empty;
            
            try
            {
                // Reads the same file that SetParametriConnectionString writes, built the same way
                // from PATH_APPLICAZIONE and NOME_FILE_CONN.
                string fileApp = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
                string criptedText = "";
                int counter = 0;
                String line;
                bool bAllineaTipoCifratura = true;
                // A missing file makes this constructor throw, which the catch turns into false.
                StreamReader SR = new StreamReader(fileApp);
                while ((line = SR.ReadLine()) != null)
                {
                    string strSostanza = string.Empty;
                    //Decifro la riga
                    line = line.Trim();
                    // While the flag is true, each line is first tried with ClsHelperCripty; the
                    // flag is cleared before the attempt and set again only if the decrypted text
                    // holds a known key.
                    if (bAllineaTipoCifratura)
                    {
                        bAllineaTipoCifratura = false;
                        // Decrypts with the same helper whose EncryptData produced the file in
                        // SetParametriConnectionString.
                        if (VELTADEX_Utility_Cript.ClsHelperCripty.DencryptData(line, ref strSostanza, ref criptedText))
                        {
                            // The keyword test uses Contains on the upper-cased text, so "SERVER"
                            // anywhere in the text counts, not only as a prefix.
                            if (strSostanza.ToUpper().Contains("SERVER") || strSostanza.ToUpper().Contains("DATABASE") || strSostanza.ToUpper().Contains("UTENTE") || strSostanza.ToUpper().Contains("PASSWORD") || strSostanza.ToUpper().Contains("TIPODB"))
                            {
                                bAllineaTipoCifratura = true;
                            }
                        }
                    }
                    // Once a line fails the first scheme, the flag stays false and every remaining
                    // line is decoded with Utility.ClsCrypt.Decrypt instead, overwriting whatever
                    // the first attempt produced.
                    if (!bAllineaTipoCifratura)
                    {
                        Utility.ClsCrypt.Decrypt(line, ref strSostanza, true);
                    }
                    int i;
                    // Only the first colon splits key from value, so a password like
                    // "PASSWORD:a:b" yields key PASSWORD and value "a:b"; a line with no colon or
                    // a leading colon gets an empty key and is ignored.
                    i = strSostanza.IndexOf(':');
                    string sTipo = "";
                    string sContenuto = "";
                    if (i > 0)
                    {
                        sTipo = strSostanza.Substring(0, i).ToUpper().Trim();
                        sContenuto = strSostanza.Substring(i + 1).Trim();
                    }
                    // Keys are compared after ToUpper and Trim; an unknown key is skipped, and a
                    // key appearing twice keeps its last value.
                    switch (sTipo)
                    {
                        case "SERVER":
                            NomeServer = sContenuto;
                            break;
                        case "DATABASE":
                            NomeDb = sContenuto;
                            break;
                        case "UTENTE":
                            UtenteDb = sContenuto;
                            break;
                        case "PASSWORD":
                            passwordDb = sContenuto;
                            break;
                        case "TIPODB":
                            strTipoDB = sContenuto;
                            break;
                    }  
                    counter = counter + 1;
                }
                SR.Close();

                // If any line needed Utility.ClsCrypt, the file is rewritten with the values just
                // read in the ClsHelperCripty format, so the next read takes the first path for
                // every line.
                if (!bAllineaTipoCifratura)
                {
                    // tipoDB is passed for both type parameters; an empty file leaves the flag
                    // true, so no rewrite happens and the method returns true with all values
                    // empty.
                    SetParametriConnectionString(strTipoDB, NomeServer, NomeDb, UtenteDb, passwordDb, strTipoDB);
                }
                return true;
            }
            catch (Exception)
            {
                // Any failure, including a decrypt or rewrite error, is reported only as false
                // with no message.
                return false;
            }
        }
    }
}
