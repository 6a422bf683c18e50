using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
    public class FE_ProviderLogAccessi_Validation
    {
        public FE_ProviderLogAccessi_Validation()
        {
        }
    }

    /// <summary>
    /// Gestisce gli oggetti FE_ProviderLogAccessi
    /// </summary>
    public class FE_ProviderLogAccessi : EntityGeneric
    {
        #region Impliementazione interfaccia

        private Nullable<int> _CodiceProvider;

        private Nullable<long> _idLog;

        private String _LogChiamata;

        private String _DettaglioLog;

        private String _DataDocumento;

        private String _NumeroDocumento;

        private Nullable<DateTime> _DataOperazione;

        private String _sDataOperazione;

        private String _utente;

        private String _codiceDitta;

        private bool _IsNew;

        public Nullable<int> CodiceProvider
        {
            get { return _CodiceProvider; }
            set { _CodiceProvider = value; }
        }

        public Nullable<long> idLog
        {
            get { return _idLog; }
            set { _idLog = value; }
        }

        public String LogChiamata
        {
            get { return _LogChiamata; }
            set { _LogChiamata = value; }
        }

        public String DettaglioLog
        {
            get { return _DettaglioLog; }
            set { _DettaglioLog = value; }
        }

        public String DataDocumento
        {
            get { return _DataDocumento; }
            set { _DataDocumento = value; }
        }

        public String NumeroDocumento
        {
            get { return _NumeroDocumento; }
            set { _NumeroDocumento = value; }
        }

        public Nullable<DateTime> DataOperazione
        {
            get { return _DataOperazione; }
            set { _DataOperazione = value; }
        }

        public string DataOperazione_Str
        {
            get { return TnetConvert.ToDataString(_DataOperazione); }
            set { _DataOperazione = TnetConvert.ToDatetimeOrNull(value); }
        }

        public String sDataOperazione
        {
            get { return _sDataOperazione; }
            set { _sDataOperazione = value; }
        }

        public String utente
        {
            get { return _utente; }
            set { _utente = value; }
        }

        public String codiceDitta
        {
            get { return _codiceDitta; }
            set { _codiceDitta = value; }
        }

        /// <summary>
        /// Restituusce il valore di 'CodiceProvider' se il dato è  null, 
        /// restituisce 0 (utile in molti casi in cui si vuole evitare il null, 
        /// ad esempio se il dato sarà passato in querystring).
        /// </summary>
        public int NN_CodiceProvider
        {
            get
            {
                try { return Convert.ToInt32(_CodiceProvider); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// Restituusce il valore di 'idLog' se il dato è  null, 
        /// restituisce 0 (utile in molti casi in cui si vuole evitare il null, 
        /// ad esempio se il dato sarà passato in querystring).
        /// </summary>
        public long NN_idLog
        {
            get
            {
                try { return Convert.ToInt64(_idLog); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// Restituusce il valore di 'DataOperazione' se il dato è  null, 
        /// restituisce 1 gennaio 1900 (utile in molti casi in cui si vuole evitare il null, 
        /// ad esempio se il dato sarà passato in querystring).
        /// </summary>
        public DateTime NN_DataOperazione
        {
            get
            {
                try { return Convert.ToDateTime(_DataOperazione); }
                catch { return new DateTime(1900, 1, 1); }
            }
        }

        /// <summary>
        /// Dichiara se il record è stato caricato dal db o è un nuovo inserimento non ancora salvato su db.
        /// Utile per capire se la save() deve fare un inserimento o un update.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region Costruttore base

        public FE_ProviderLogAccessi()
        {
            _IsNew = true;
        }

        #endregion

        private static FE_ProviderLogAccessi GetByReaderRow(SqlDataReader rd)
        {
            FE_ProviderLogAccessi record = new FE_ProviderLogAccessi();
            if (rd["CodiceProvider"] != DBNull.Value) record.CodiceProvider = Convert.ToInt32(rd["CodiceProvider"]);
            if (rd["idLog"] != DBNull.Value) record.idLog = Convert.ToInt64(rd["idLog"]);
            if (rd["LogChiamata"] != DBNull.Value) record.LogChiamata = Convert.ToString(rd["LogChiamata"]);
            if (rd["DettaglioLog"] != DBNull.Value) record.DettaglioLog = Convert.ToString(rd["DettaglioLog"]);
            if (rd["DataDocumento"] != DBNull.Value) record.DataDocumento = Convert.ToString(rd["DataDocumento"]);
            if (rd["NumeroDocumento"] != DBNull.Value) record.NumeroDocumento = Convert.ToString(rd["NumeroDocumento"]);
            if (rd["DataOperazione"] != DBNull.Value) record.DataOperazione = Convert.ToDateTime(rd["DataOperazione"]);
            if (rd["sDataOperazione"] != DBNull.Value) record.sDataOperazione = Convert.ToString(rd["sDataOperazione"]);
            if (rd["utente"] != DBNull.Value) record.utente = Convert.ToString(rd["utente"]);
            if (rd["codiceDitta"] != DBNull.Value) record.codiceDitta = Convert.ToString(rd["codiceDitta"]);

            record.IsNew = false;
            return record;
        }

        /// <summary>
        /// Verifica che l'elenco delle colonne di ordinamento contenga solo caratteri ammessi.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        public static FE_ProviderLogAccessi_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderLogAccessi "));
        }

        public static FE_ProviderLogAccessi_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderLogAccessi ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderLogAccessi");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderLogAccessi ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Restituisce una collection di oggetti valorizzati dal SqlCommand passato.
        /// </summary>
        public static FE_ProviderLogAccessi_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_ProviderLogAccessi_Collection lista = new FE_ProviderLogAccessi_Collection();
            SqlConnection cnn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cnn;
            cnn.Open();
            bool primaRiga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primaRiga)
                    {
                        primaRiga = false;
                        try
                        {
                            /*la prima riga contiene il totale delle righe solo se è stata fatta una query per paginazione, in caso contrario viene lanciata eccezione e la si ignora */
                            lista.TotaleRighePerPaginazione = ((int)rd["totaleRigheQuery"]);
                        }
                        catch { }
                    }
                    lista.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException exc)
            {
                //*SE viene generata una SqlException significa che ci sono problemi sul database.
                //*Converto tale eccezione in un'eccezione generica
                throw new Exception(exc.Message, exc);
            }
            catch (System.Exception exc)
            {
                throw new Exception(exc.Message, exc);
            }
            finally
            {
                //chiudo il datareader
                if (rd != null && !rd.IsClosed) rd.Close();
                //chiudo la connessione
                cnn.Close(); cnn.Dispose();
            }
            return lista;
        }

        /// <summary>
        /// Recupera un singolo oggetto valorizzato dalla primary key.
        /// Restituisce null se l'oggetto non viene trovato.
        /// </summary>
        public static FE_ProviderLogAccessi GetByPk(object par_CodiceProvider, object par_idLog)
        {
            FE_ProviderLogAccessi_Query query = new FE_ProviderLogAccessi_Query();
            query.AddWhereUguale("CodiceProvider", par_CodiceProvider);
            query.AddWhereUguale("idLog", par_idLog);
            FE_ProviderLogAccessi_Collection collection = query.GetCollection();
            if (collection.Count > 0) return collection[0];
            else return null; //se non esiste l'oggetto richiesto restituisco null (il chiamante dovra' verificare.)
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par;
            if (!_CodiceProvider.HasValue) par = new SqlParameter("@CodiceProvider", DBNull.Value);
            else par = new SqlParameter("@CodiceProvider", _CodiceProvider);
            par.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par);
            if (!_idLog.HasValue) par = new SqlParameter("@idLog", DBNull.Value);
            else par = new SqlParameter("@idLog", _idLog);
            par.SqlDbType = SqlDbType.BigInt;
            cmd.Parameters.Add(par);
            if (_LogChiamata == null) par = new SqlParameter("@LogChiamata", DBNull.Value);
            else par = new SqlParameter("@LogChiamata", _LogChiamata);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_DettaglioLog == null) par = new SqlParameter("@DettaglioLog", DBNull.Value);
            else par = new SqlParameter("@DettaglioLog", _DettaglioLog);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_DataDocumento == null) par = new SqlParameter("@DataDocumento", DBNull.Value);
            else par = new SqlParameter("@DataDocumento", _DataDocumento);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_NumeroDocumento == null) par = new SqlParameter("@NumeroDocumento", DBNull.Value);
            else par = new SqlParameter("@NumeroDocumento", _NumeroDocumento);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (!_DataOperazione.HasValue) par = new SqlParameter("@DataOperazione", DBNull.Value);
            else par = new SqlParameter("@DataOperazione", _DataOperazione);
            par.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par);
            if (_sDataOperazione == null) par = new SqlParameter("@sDataOperazione", DBNull.Value);
            else par = new SqlParameter("@sDataOperazione", _sDataOperazione);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_utente == null) par = new SqlParameter("@utente", DBNull.Value);
            else par = new SqlParameter("@utente", _utente);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_codiceDitta == null) par = new SqlParameter("@codiceDitta", DBNull.Value);
            else par = new SqlParameter("@codiceDitta", _codiceDitta);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
        }

        /// <summary>
        /// Restituisce il comando da utilizzare per l'inserimento
        /// </summary>
        /// <remarks>
        /// Usare il gestore delle transazioni (classe "TrasactionManager") come previsto
        /// </remarks>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            //Creo il comando
            SqlCommand Cmd = new SqlCommand();
            //Creo i parametri
            AddParameters(Cmd);
            //Preparo il database all'inserimento
            Cmd.CommandText = "INSERT INTO FE_ProviderLogAccessi" +
                "(CodiceProvider, idLog, LogChiamata, " +
                "DettaglioLog, DataDocumento, NumeroDocumento, " +
                "DataOperazione, sDataOperazione, utente, " +
                "codiceDitta) VALUES" +
				" (@CodiceProvider, @idLog, @LogChiamata, " +
                "@DettaglioLog, @DataDocumento, @NumeroDocumento, " +
                "@DataOperazione, @sDataOperazione, @utente, " +
                "@codiceDitta)" ;
            return Cmd;
        }

        /// <summary>
        /// Esegue immediatamente l'inserimento utilizzando un comando creato da sè.
        /// </summary>
        /// <remarks>
        /// Normalmente questo metodo non è da usare.
        /// Da usare soltanto se non si utilizza il gestore transazionale.
        /// Se si utilizzano le transazioni usare GetInsertCommand e passare il comando al gestore </remarks>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Restituisce il comando da utilizzare per l'aggiornamento
        /// </summary>
        /// <remarks>
        /// Usare il gestore delle transazioni (classe "TrasactionManager") come previsto
        /// </remarks>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            //Creo il comando
            SqlCommand Cmd = new SqlCommand();
            //Creo i parametri
            AddParameters(Cmd);
            //Preparo il database per l'aggiornamento
            Cmd.CommandText = "UPDATE FE_ProviderLogAccessi SET " +
                "LogChiamata = @LogChiamata" +
				", DettaglioLog = @DettaglioLog" +
				", DataDocumento = @DataDocumento" +
				", NumeroDocumento = @NumeroDocumento" +
				", DataOperazione = @DataOperazione" +
				", sDataOperazione = @sDataOperazione" +
				", utente = @utente" +
				", codiceDitta = @codiceDitta" +
				" WHERE CodiceProvider = @CodiceProvider" +
				" AND idLog = @idLog";
            return Cmd;
        }

        /// <summary>
        /// Esegue immediatamente l'aggiornamento tramite un comando creato da sè.
        /// </summary>
        /// <remarks>
        /// Normalmente questo metodo non è da usare.
        /// Da usare soltanto se non si utilizza il gestore transazionale.
        /// Se si utilizzano le transazioni usare GetUpdateCommand e passare il comando al gestore
        /// </remarks>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            //Creo il commando
            SqlCommand Cmd = new SqlCommand();
            //Creo i parametri
            SqlParameter par;
            if (!_CodiceProvider.HasValue) par = new SqlParameter("@CodiceProvider", DBNull.Value);
            else par = new SqlParameter("@CodiceProvider", _CodiceProvider);
            par.SqlDbType = SqlDbType.Int;
            Cmd.Parameters.Add(par);
            if (!_idLog.HasValue) par = new SqlParameter("@idLog", DBNull.Value);
            else par = new SqlParameter("@idLog", _idLog);
            par.SqlDbType = SqlDbType.BigInt;
            Cmd.Parameters.Add(par);
            //Preparo il database per la cancellazione
            Cmd.CommandText = "DELETE FE_ProviderLogAccessi WHERE CodiceProvider = @CodiceProvider AND idLog = @idLog";
            return Cmd;
        }

        /// <summary>
        /// Esegue immediatamente il delete utilizzando un comando creato da sè.
        /// </summary>
        /// <remarks>
        /// Normalemente questo metodo non è da usare.
        /// Da usare soltanto se non si utilizza il gestore transazionale.
        /// Se si utilizzano le transazioni usare GetDeleteCommand e passare il comando al gestore
        /// </remarks>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Esegue immediatamente il salvataggio, scegliendo automaticamente se fare un'insert o un update.
        /// </summary>
        /// <remarks>
        /// Normalemente questo metodo non è da usare.
        /// Da usare soltanto se non si utilizza il gestore transazionale.
        /// Se si utilizzano le transazioni usare GetSaveCommand e passare il comando al gestore
        /// </remarks>
        public void Save()
        {
            if (IsNew) Insert();
            else Update();
        }

        /// <summary>
        /// Scegli automaticamente se usare insert o update e restituisce il command adatto.
        /// </summary>
        /// <remarks>
        /// Usare il gestore delle transazioni (classe "TrasactionManager") come previsto
        /// </remarks>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew) return GetInsertCommand();
            else return GetUpdateCommand();
        }

        /// <summary>
        /// Effettua la verifica delle proprieta sulla lunghezza del campo stringa.
        /// </summary>
        /// <remarks>
        /// Se il campo non rispetta i limiti previsti nel database viene lanciata un'eccezione
        /// </remarks>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_DataDocumento) && _DataDocumento.Length > 50) throw new Exception("Campo DataDocumento: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_NumeroDocumento) && _NumeroDocumento.Length > 50) throw new Exception("Campo NumeroDocumento: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_sDataOperazione) && _sDataOperazione.Length > 50) throw new Exception("Campo sDataOperazione: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_utente) && _utente.Length > 50) throw new Exception("Campo utente: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_codiceDitta) && _codiceDitta.Length > 50) throw new Exception("Campo codiceDitta: la lunghezza eccede i 50 caratteri consentiti");
        }

        /// <summary>
        /// Restituisce la lunghezza di un campo di tipo stringa.
        /// Se il dato non viene trovato restituisce -1
        /// </summary>
        /// <param name="campo">Nome del campo di cui interessa sapere la lunghezza massima</param>
        /// <remarks>
        /// Utilizzare 'Columns' per evitare di utilizzare letterali (stringhe) nel campo input di questo metodo
        /// </remarks>
        /// <example>
        /// FE_ProviderLogAccessi.GetLength(FE_ProviderLogAccessi.Columns.CampoStringa)
        /// </example>
        public static int GetLength(string campo)
        {
            if (campo == "LogChiamata") return 0;
            if (campo == "DettaglioLog") return 0;
            if (campo == "DataDocumento") return 50;
            if (campo == "NumeroDocumento") return 50;
            if (campo == "sDataOperazione") return 50;
            if (campo == "utente") return 50;
            if (campo == "codiceDitta") return 50;
            return -1;
        }

        /// <summary>
        /// Restituisce il valore massimo di un campo chiave
        /// </summary>
        /// <remarks>
        /// Utile per generare nuove chiavi sequenziali prima di un inserimento
        /// </remarks>
        /// <example>
        /// Int32 nuovaChiave = FE_ProviderLogAccessi.GetMax()
        /// </example>
        public static int GetMax()
        {
            /*  Effettua select e restituisce il campo massimo  */
            #region Corpo del metodo
            string comando = " SELECT     ISNULL(MAX(idLog), 0) AS massimo " +
                " FROM         FE_ProviderLogAccessi ";
            DataTable dt = TnetSql.ExecuteReader(comando);
            int nuovoMax = 0;
            if ((dt != null) && (dt.Rows.Count > 0))
            {
                int.TryParse(dt.Rows[0]["massimo"].ToString(), out nuovoMax);
            }
            return nuovoMax + 1;
            #endregion Corpo del metodo
        }

        /// <summary>
        /// Semplice struttura di stringhe delle colonne del database
        /// </summary>
        public struct Columns
        {
            public const string CodiceProvider="CodiceProvider",
            idLog="idLog",
            LogChiamata="LogChiamata",
            DettaglioLog="DettaglioLog",
            DataDocumento="DataDocumento",
            NumeroDocumento="NumeroDocumento",
            DataOperazione="DataOperazione",
            sDataOperazione="sDataOperazione",
            utente="utente",
            codiceDitta="codiceDitta";
        }

        /// <summary>
        /// Struttura stringhe delle colonne con tipo fix del database
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataOperazione_Str = "DataOperazione_Str";
        }

    }
}
