/*
 * Maps rows of the AS_LogConservazione table to objects and back, using ADO.NET against SQL
 * Server. Reads go through GetByDataReader, which opens its own connection, turns each row into an
 * entity through GetByReaderRow and marks it as not new. Lookups by key are built with
 * AS_LogConservazione_Query. Writes first run Verifica to enforce the column length limits that
 * GetLength also reports, then bind every field as a typed parameter through AddParameters. The
 * IsNew flag is true after construction and false after loading or Insert; it decides whether Save
 * inserts or updates, and Insert stores the database-assigned ID back into the object.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{	
	/// <summary> 
    /// Oggetto di tipo AS_LogConservazione
    /// </summary> 
    public class AS_LogConservazione : EntityGeneric
		{
        #region Fields

        //Colonne
        private int? _LogConservazioneID;
        /// <summary>
        /// Verifica caps the three text fields declared here and just below at 150 characters, and
        /// the remaining text fields at 500.
        /// </summary>
        private string _Utente;
        private string _Ditta;
        private string _DittaImprontaInformatica;
        /// <summary>
        /// A null _Data is written as NULL, and a NULL column read back leaves it null.
        /// </summary>
        private DateTime? _Data;
        private string _Parametri;
        private string _Descrizione;
        private string _Risultato;
        private string _TipoElaborazione;
		
        //Variabili di stato
        private bool _IsNew;
		
        #endregion

        #region Structs
        /// <summary>
        /// Column names as they appear in SQL text and reader lookups. GetLength and the query's
        /// type map switch on these exact strings, so each value must match the table's column
        /// name.
        /// </summary>
        public struct Columns
        {
       		public const string LogConservazioneID = "LogConservazioneID";
       		public const string Utente = "Utente";
       		public const string Ditta = "Ditta";
       		public const string DittaImprontaInformatica = "DittaImprontaInformatica";
       		public const string Data = "Data";
       		public const string Parametri = "Parametri";
       		public const string Descrizione = "Descrizione";
       		public const string Risultato = "Risultato";
       		public const string TipoElaborazione = "TipoElaborazione"; 
        }
        /// <summary>
        /// Name of the string view exposed by Data_Str. It is not a table column, so GetLength
        /// returns -1 for it.
        /// </summary>
        public struct ColumnsFix
        {
       		public const string Data_Str = "Data_Str"; 
       		}
        #endregion
		
        #region Properties

        //Proprietà per le colonne
        public int? LogConservazioneID 
            {
            get { return _LogConservazioneID; }
            set { _LogConservazioneID = value; }            
            }

        public string Utente 
            {
            get { return _Utente; }
            set { _Utente = value; }            
            }

        public string Ditta 
            {
            get { return _Ditta; }
            set { _Ditta = value; }            
            }

        public string DittaImprontaInformatica 
            {
            get { return _DittaImprontaInformatica; }
            set { _DittaImprontaInformatica = value; }            
            }

        public DateTime? Data 
            {
            get { return _Data; }
            set { _Data = value; }            
            }

        /// <summary>
        /// Reading formats _Data with TnetConvert.ToDataString, and writing parses the text with
        /// TnetConvert.ToDatetimeOrNull. The text itself is never stored, only the parsed value in
        /// _Data.
        /// </summary>
        public string Data_Str 
            {
            get { return TnetConvert.ToDataString(_Data); }
            set { _Data = TnetConvert.ToDatetimeOrNull(value); }
            }

        public string Parametri 
            {
            get { return _Parametri; }
            set { _Parametri = value; }            
            }

        public string Descrizione 
            {
            get { return _Descrizione; }
            set { _Descrizione = value; }            
            }

        public string Risultato 
            {
            get { return _Risultato; }
            set { _Risultato = value; }            
            }

        public string TipoElaborazione 
            {
            get { return _TipoElaborazione; }
            set { _TipoElaborazione = value; }            
            }
		
        // Proprietà di stato
        public int NN_LogConservazioneID
            {
            // The nullable key is boxed, and Convert.ToInt32 turns a null object into 0, so an
            // entity that has not been inserted reports 0. The catch also returns 0 if the
            // conversion throws.
            get
                {
                try
                    {
                    return Convert.ToInt32(_LogConservazioneID);
                    }
                catch
                    {
                    return 0;
                    }
                }			
            }

        public DateTime NN_Data
            {
            // A null _Data reaches Convert.ToDateTime as a null object, which yields
            // DateTime.MinValue rather than the catch branch's fixed fallback. That fallback is
            // returned only when the conversion throws.
            get
                {
                try
                    {
                    return Convert.ToDateTime(_Data);
                    }
                catch
                    {
                    return new DateTime(1900,1,1);
                    }
                }			
            }
		
        /// <summary>
        /// Save and GetSaveCommand choose INSERT or UPDATE from this flag. If it is left true on an
        /// object whose row already exists, Save inserts a second row with a new ID.
        /// </summary>
        public bool IsNew
            {
            get { return _IsNew; }
            set { _IsNew = value; }            
            }
		
        #endregion
		
        #region Constructors
        /// <summary>
        /// A fresh entity has every column null and counts as new, so Save on it inserts.
        /// </summary>
        public AS_LogConservazione()
            {
            _IsNew = true;
            }
        #endregion

        #region Methodss

        /// <summary>
        /// Builds one entity from the reader's current row, reading each column by name. A NULL
        /// column leaves the matching property null. Any command passed to GetByDataReader must
        /// return all nine columns, because a missing name makes the reader's indexer throw.
        /// </summary>
        private static AS_LogConservazione GetByReaderRow(SqlDataReader rd)
            {
            AS_LogConservazione myEntity = new AS_LogConservazione();

            if (rd["LogConservazioneID"] != DBNull.Value)
                myEntity.LogConservazioneID = Convert.ToInt32(rd["LogConservazioneID"]);
            if (rd["Utente"] != DBNull.Value)
                myEntity.Utente = Convert.ToString(rd["Utente"]);
            if (rd["Ditta"] != DBNull.Value)
                myEntity.Ditta = Convert.ToString(rd["Ditta"]);
            if (rd["DittaImprontaInformatica"] != DBNull.Value)
                myEntity.DittaImprontaInformatica = Convert.ToString(rd["DittaImprontaInformatica"]);
            if (rd["Data"] != DBNull.Value)
                myEntity.Data = Convert.ToDateTime(rd["Data"]);
            if (rd["Parametri"] != DBNull.Value)
                myEntity.Parametri = Convert.ToString(rd["Parametri"]);
            if (rd["Descrizione"] != DBNull.Value)
                myEntity.Descrizione = Convert.ToString(rd["Descrizione"]);
            if (rd["Risultato"] != DBNull.Value)
                myEntity.Risultato = Convert.ToString(rd["Risultato"]);
            if (rd["TipoElaborazione"] != DBNull.Value)
                myEntity.TipoElaborazione = Convert.ToString(rd["TipoElaborazione"]);

            // Loaded rows already exist in the table, so Save on them runs UPDATE.
            myEntity.IsNew = false;

            return myEntity;
            }

        /// <summary>
        /// Guards the ordering text that is concatenated after ORDER BY. A non-empty value must
        /// match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException is
        /// thrown. Null or empty input is returned unchanged.
        /// </summary>
        private static string CheckColsOrder(string colsOrder)
            {
            if (!string.IsNullOrEmpty(colsOrder) && !Regex.IsMatch(colsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return colsOrder;
            }

        public static AS_LogConservazione_Collection GetAllCollection()
            {
            // Returns every row with no filter and no ORDER BY, so the order of the entities is
            // whatever the server returns.
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_LogConservazione "));
            }

        public static AS_LogConservazione_Collection GetAllCollection_Ord(string ColsOrder)
            {
            // The ordering is checked before the SQL text is built, so an invalid value fails
            // before any connection is opened.
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_LogConservazione ORDER BY " + CheckColsOrder(ColsOrder) + " "));
            }

        public static DataTable GetAllDatatable()
            {
            // Returns the same rows as GetAllCollection, but as a DataTable through TnetSql,
            // without building entities or touching IsNew.
            return TnetSql.ExecuteReader("SELECT * FROM AS_LogConservazione");
            }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
            {
            return TnetSql.ExecuteReader("SELECT * FROM AS_LogConservazione ORDER BY " + CheckColsOrder(ColsOrder) + " ");
            }

        /// <summary>
        /// Runs the given command on a new connection built from TnetSql.ConnectionString,
        /// replacing whatever Connection the command already had, and maps each returned row. An
        /// empty result gives an empty collection, not null.
        /// </summary>
        public static AS_LogConservazione_Collection GetByDataReader(SqlCommand cmd)
            {
            AS_LogConservazione_Collection myEntityCollection = new AS_LogConservazione_Collection();
            SqlConnection myConnection = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = myConnection;
            myConnection.Open();
            bool first = true;
            try
                {
                 rd = cmd.ExecuteReader();
                
                 while (rd.Read())
                    {
                    if (first)
                        {
                        first = false;
                        try
                            {
                            // Only the first row is probed for an optional totaleRigheQuery column
                            // carrying a row total for paging. If the column is absent or not an
                            // int, the exception is swallowed and the total stays 0.
                            myEntityCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                            }
                        catch
                            {
                            }

                        }
                    myEntityCollection.Add(GetByReaderRow(rd));
                    }
                
                return myEntityCollection;
                }
            catch (SqlException ex)
                {
                // Both handlers rethrow a plain Exception with the same message and the original
                // as InnerException. A caller that needs the SqlException must look at
                // InnerException.
                throw new Exception(ex.Message, ex);
                }
            catch (Exception ex)
                {
                throw new Exception(ex.Message, ex);
                }
            finally
                {
                // The reader is closed before the connection, and both are released whether
                // reading finished or threw.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                myConnection.Close();
                myConnection.Dispose();              
                }
            }


        /// <summary>
        /// Filters on LogConservazioneID through the query class and returns the first match, or
        /// null when no row has that key. The key is passed as object, and the query's type map for
        /// that column sets its SQL type.
        /// </summary>
        public static AS_LogConservazione GetByPk(
			object par_LogConservazioneID
			)
            {
            AS_LogConservazione_Query query = new AS_LogConservazione_Query();
            query.AddWhereUguale(AS_LogConservazione.Columns.LogConservazioneID, par_LogConservazioneID);
			

            AS_LogConservazione_Collection coll = query.GetCollection();
            if(coll.Count > 0)
                return coll[0];
            else
                return null;
            }

		/// <summary>
		/// Binds every field, the key included, as a parameter named after its column with an
		/// explicit SQL type. A null field becomes DBNull.Value, so the column is written as NULL.
		/// Insert and update share this list, and each statement uses only the parameters its text
		/// names.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
            {
			
            SqlParameter paramLogConservazioneID;
            if (_LogConservazioneID == null)
                {
                paramLogConservazioneID = new SqlParameter("@LogConservazioneID", DBNull.Value );
                }
            else
                {
                paramLogConservazioneID = new SqlParameter("@LogConservazioneID", _LogConservazioneID );
                }
            // The type is set explicitly because a parameter holding DBNull.Value has no value
            // from which to infer one.
            paramLogConservazioneID.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramLogConservazioneID);

            SqlParameter paramUtente;
            if (_Utente == null)
                {
                paramUtente = new SqlParameter("@Utente", DBNull.Value );
                }
            else
                {
                paramUtente = new SqlParameter("@Utente", _Utente );
                }
            paramUtente.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramUtente);

            SqlParameter paramDitta;
            if (_Ditta == null)
                {
                paramDitta = new SqlParameter("@Ditta", DBNull.Value );
                }
            else
                {
                paramDitta = new SqlParameter("@Ditta", _Ditta );
                }
            paramDitta.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramDitta);

            SqlParameter paramDittaImprontaInformatica;
            if (_DittaImprontaInformatica == null)
                {
                paramDittaImprontaInformatica = new SqlParameter("@DittaImprontaInformatica", DBNull.Value );
                }
            else
                {
                paramDittaImprontaInformatica = new SqlParameter("@DittaImprontaInformatica", _DittaImprontaInformatica );
                }
            paramDittaImprontaInformatica.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramDittaImprontaInformatica);

            SqlParameter paramData;
            if (_Data == null)
                {
                paramData = new SqlParameter("@Data", DBNull.Value );
                }
            else
                {
                paramData = new SqlParameter("@Data", _Data );
                }
            // Data is bound as SQL datetime, so a value outside that type's range fails when the
            // command executes, not when the parameter is added.
            paramData.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(paramData);

            SqlParameter paramParametri;
            if (_Parametri == null)
                {
                paramParametri = new SqlParameter("@Parametri", DBNull.Value );
                }
            else
                {
                paramParametri = new SqlParameter("@Parametri", _Parametri );
                }
            paramParametri.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramParametri);

            SqlParameter paramDescrizione;
            if (_Descrizione == null)
                {
                paramDescrizione = new SqlParameter("@Descrizione", DBNull.Value );
                }
            else
                {
                paramDescrizione = new SqlParameter("@Descrizione", _Descrizione );
                }
            paramDescrizione.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramDescrizione);

            SqlParameter paramRisultato;
            if (_Risultato == null)
                {
                paramRisultato = new SqlParameter("@Risultato", DBNull.Value );
                }
            else
                {
                paramRisultato = new SqlParameter("@Risultato", _Risultato );
                }
            paramRisultato.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramRisultato);

            SqlParameter paramTipoElaborazione;
            if (_TipoElaborazione == null)
                {
                paramTipoElaborazione = new SqlParameter("@TipoElaborazione", DBNull.Value );
                }
            else
                {
                paramTipoElaborazione = new SqlParameter("@TipoElaborazione", _TipoElaborazione );
                }
            paramTipoElaborazione.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(paramTipoElaborazione);
			
            } 
			
		
        public SqlCommand GetInsertCommand()
            {
            Verifica();
            SqlCommand myCommand = new SqlCommand();
            AddParameters(myCommand);
            myCommand.CommandText = "INSERT INTO AS_LogConservazione(Utente, Ditta, DittaImprontaInformatica, Data, Parametri, Descrizione, Risultato, TipoElaborazione) "
                                    + "VALUES (@Utente, @Ditta, @DittaImprontaInformatica, @Data, @Parametri, @Descrizione, @Risultato, @TipoElaborazione) "
                                    + "SELECT @@IDENTITY ";
            return myCommand;
            }

        public int Insert()
            {
            SqlCommand command = this.GetInsertCommand();
            // The identity comes back as a numeric scalar, so it is converted through its text: a
            // returned 57 becomes the string "57" and then the int 57.
            int newId = Convert.ToInt32(TnetSql.ExecuteScalar(command).ToString());
            // Storing the new key and clearing IsNew makes a later Save update this same row.
            _LogConservazioneID = newId;
            _IsNew = false;
            return newId;
            }

        /// <summary>
        /// Overwrites every non-key column of the row whose LogConservazioneID matches, so fields
        /// left null are written as NULL. With a null key, the WHERE clause compares against NULL
        /// and updates no row.
        /// </summary>
        public SqlCommand GetUpdateCommand()
            {
            Verifica();
            SqlCommand myCommand = new SqlCommand();
            AddParameters(myCommand);
            myCommand.CommandText = "UPDATE AS_LogConservazione SET "
			                        + "Utente = @Utente,"
			                        + "Ditta = @Ditta,"
			                        + "DittaImprontaInformatica = @DittaImprontaInformatica,"
			                        + "Data = @Data,"
			                        + "Parametri = @Parametri,"
			                        + "Descrizione = @Descrizione,"
			                        + "Risultato = @Risultato,"
			                        + "TipoElaborazione = @TipoElaborazione "
                                    + "WHERE LogConservazioneID = @LogConservazioneID "
                                    ;
            return myCommand;
            }

        public int Update()
            {
            SqlCommand command = this.GetUpdateCommand();
            // Returns the affected row count; 0 means no row had this key.
            return TnetSql.ExecuteNonQuery(command);
            }

        /// <summary>
        /// Binds only the key, because the DELETE filters on it alone. Verifica is not run because
        /// no other field is written.
        /// </summary>
        public SqlCommand GetDeleteCommand()
            {
            SqlCommand myCommand = new SqlCommand();
            SqlParameter paramLogConservazioneID;
            if (_LogConservazioneID == null)
                {
                paramLogConservazioneID = new SqlParameter("@LogConservazioneID", DBNull.Value );
                }
            else
                {
                paramLogConservazioneID = new SqlParameter("@LogConservazioneID", _LogConservazioneID );
                }
            paramLogConservazioneID.SqlDbType = System.Data.SqlDbType.Int;
            myCommand.Parameters.Add(paramLogConservazioneID);
            myCommand.CommandText = "DELETE AS_LogConservazione "
                                    + "WHERE LogConservazioneID = @LogConservazioneID "
                                    ;
            return myCommand;
            }

        public int Delete()
            {
            SqlCommand command = this.GetDeleteCommand();
            // Deleting leaves IsNew and the key unchanged, so the object still looks loaded
            // afterwards.
            return TnetSql.ExecuteNonQuery(command);
            }

        /// <summary>
        /// Inserts when IsNew is true, otherwise updates. Insert itself stores the new key and
        /// clears IsNew, so a second Save updates.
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
        /// Returns the command Save would run without executing it. Running the returned insert
        /// command elsewhere does not read back the new ID, so the key and IsNew stay as they were.
        /// </summary>
        public SqlCommand GetSaveCommand()
            {
            if (IsNew)
                {
                    return this.GetInsertCommand();
                }
            else
                {
                    return this.GetUpdateCommand();
                }
            }

        /// <summary>
        /// Checks character limits before any insert or update and throws on the first field that
        /// is too long; null or empty fields pass. For example, a 151-character Utente throws,
        /// while a 500-character Parametri passes. Data and the key are not checked.
        /// </summary>
        private void Verifica()
            {
            if (!string.IsNullOrEmpty(_Utente) && _Utente.Length > 150)
                throw new Exception("Campo Utente: la lunghezza eccede i 150 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Ditta) && _Ditta.Length > 150)
                throw new Exception("Campo Ditta: la lunghezza eccede i 150 caratteri consentiti");
            if (!string.IsNullOrEmpty(_DittaImprontaInformatica) && _DittaImprontaInformatica.Length > 150)
                throw new Exception("Campo DittaImprontaInformatica: la lunghezza eccede i 150 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Parametri) && _Parametri.Length > 500)
                throw new Exception("Campo Parametri: la lunghezza eccede i 500 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 500)
                throw new Exception("Campo Descrizione: la lunghezza eccede i 500 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Risultato) && _Risultato.Length > 500)
                throw new Exception("Campo Risultato: la lunghezza eccede i 500 caratteri consentiti");
            if (!string.IsNullOrEmpty(_TipoElaborazione) && _TipoElaborazione.Length > 500)
                throw new Exception("Campo TipoElaborazione: la lunghezza eccede i 500 caratteri consentiti");
            }

        /// <summary>
        /// Reports, by column name, the same limits that Verifica enforces. Columns without a text
        /// limit, such as LogConservazioneID or Data, and any other name return -1.
        /// </summary>
        public static int GetLength(string campo)
            {
            switch (campo)
                {
                case AS_LogConservazione.Columns.Utente: return 150;
                case AS_LogConservazione.Columns.Ditta: return 150;
                case AS_LogConservazione.Columns.DittaImprontaInformatica: return 150;
                case AS_LogConservazione.Columns.Parametri: return 500;
                case AS_LogConservazione.Columns.Descrizione: return 500;
                case AS_LogConservazione.Columns.Risultato: return 500;
                case AS_LogConservazione.Columns.TipoElaborazione: return 500;
                default: return -1;
                }
            }
        #endregion

        }
}
