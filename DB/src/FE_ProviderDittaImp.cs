using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Gestisce gli oggetti FE_ProviderDittaImp
    /// </summary>
    public class FE_ProviderDittaImp : EntityGeneric
    {

        #region Impliementazione interfaccia

        private Nullable<int> _CodiceProvider;

        private String _CodiceDittaImp;

        private String _flAttivoFirma;

        private String _flAttivoRicezione;

        private String _flAttivoInvio;

        private bool _IsNew;

        public Nullable<int> CodiceProvider
        {
            get { return _CodiceProvider; }
            set { _CodiceProvider = value; }
        }

        public String CodiceDittaImp
        {
            get { return _CodiceDittaImp; }
            set { _CodiceDittaImp = value; }
        }

        public String flAttivoFirma
        {
            get { return _flAttivoFirma; }
            set { _flAttivoFirma = value; }
        }

        public String flAttivoRicezione
        {
            get { return _flAttivoRicezione; }
            set { _flAttivoRicezione = value; }
        }

        public String flAttivoInvio
        {
            get { return _flAttivoInvio; }
            set { _flAttivoInvio = value; }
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

        public FE_ProviderDittaImp()
        {
            _IsNew = true;
        }

        #endregion

        private static FE_ProviderDittaImp GetByReaderRow(SqlDataReader rd)
        {
            FE_ProviderDittaImp record = new FE_ProviderDittaImp();
            if(rd["CodiceProvider"] != DBNull.Value) record.CodiceProvider = Convert.ToInt32(rd["CodiceProvider"]);
            if(rd["CodiceDittaImp"] != DBNull.Value) record.CodiceDittaImp = Convert.ToString(rd["CodiceDittaImp"]);
            if(rd["flAttivoFirma"] != DBNull.Value) record.flAttivoFirma = Convert.ToString(rd["flAttivoFirma"]);
            if(rd["flAttivoRicezione"] != DBNull.Value) record.flAttivoRicezione = Convert.ToString(rd["flAttivoRicezione"]);
            if(rd["flAttivoInvio"] != DBNull.Value) record.flAttivoInvio = Convert.ToString(rd["flAttivoInvio"]);
   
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

        public static FE_ProviderDittaImp_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderDittaImp "));
        }

        public static FE_ProviderDittaImp_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderDittaImp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderDittaImp");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderDittaImp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Restituisce una collection di oggetti valorizzati dal SqlCommand passato.
        /// </summary>
        public static FE_ProviderDittaImp_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_ProviderDittaImp_Collection lista = new FE_ProviderDittaImp_Collection();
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
        public static FE_ProviderDittaImp GetByPk(object par_CodiceProvider, object par_CodiceDittaImp)
        {
            FE_ProviderDittaImp_Query query = new FE_ProviderDittaImp_Query();
            query.AddWhereUguale("CodiceProvider", par_CodiceProvider);
            query.AddWhereUguale("CodiceDittaImp", par_CodiceDittaImp);
            FE_ProviderDittaImp_Collection collection = query.GetCollection();
            if (collection.Count > 0) return collection[0];
            else return null; //se non esiste l'oggetto richiesto restituisco null (il chiamante dovra' verificare.)
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par;
            if(!_CodiceProvider.HasValue) par = new SqlParameter("@CodiceProvider", DBNull.Value);
            else par = new SqlParameter("@CodiceProvider", _CodiceProvider);
            par.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par);
            if(_CodiceDittaImp == null) par = new SqlParameter("@CodiceDittaImp", DBNull.Value);
            else par = new SqlParameter("@CodiceDittaImp", _CodiceDittaImp);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if(_flAttivoFirma == null) par = new SqlParameter("@flAttivoFirma", DBNull.Value);
            else par = new SqlParameter("@flAttivoFirma", _flAttivoFirma);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if(_flAttivoRicezione == null) par = new SqlParameter("@flAttivoRicezione", DBNull.Value);
            else par = new SqlParameter("@flAttivoRicezione", _flAttivoRicezione);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if(_flAttivoInvio == null) par = new SqlParameter("@flAttivoInvio", DBNull.Value);
            else par = new SqlParameter("@flAttivoInvio", _flAttivoInvio);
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
            Cmd.CommandText = "INSERT INTO FE_ProviderDittaImp" +
                "(CodiceProvider, CodiceDittaImp, flAttivoFirma, " +
                "flAttivoRicezione, flAttivoInvio) VALUES" +
				" (@CodiceProvider, @CodiceDittaImp, @flAttivoFirma, " +
                "@flAttivoRicezione, @flAttivoInvio)" ;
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
            Cmd.CommandText = "UPDATE FE_ProviderDittaImp SET " +
                "flAttivoFirma = @flAttivoFirma" +
				", flAttivoRicezione = @flAttivoRicezione" +
				", flAttivoInvio = @flAttivoInvio" +
				" WHERE CodiceProvider = @CodiceProvider" +
				" AND CodiceDittaImp = @CodiceDittaImp";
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
            if(!_CodiceProvider.HasValue) par = new SqlParameter("@CodiceProvider", DBNull.Value);
            else par = new SqlParameter("@CodiceProvider", _CodiceProvider);
            par.SqlDbType = SqlDbType.Int;
            Cmd.Parameters.Add(par);
            if(_CodiceDittaImp == null) par = new SqlParameter("@CodiceDittaImp", DBNull.Value);
            else par = new SqlParameter("@CodiceDittaImp", _CodiceDittaImp);
            par.SqlDbType = SqlDbType.NVarChar;
            Cmd.Parameters.Add(par);
            //Preparo il database per la cancellazione
            Cmd.CommandText = "DELETE FE_ProviderDittaImp WHERE CodiceProvider = @CodiceProvider AND CodiceDittaImp = @CodiceDittaImp";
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
            if (IsNew) { Insert(); IsNew = false; }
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
            if(!string.IsNullOrEmpty(_CodiceDittaImp) && _CodiceDittaImp.Length > 20) throw new Exception("Campo CodiceDittaImp: la lunghezza eccede i 20 caratteri consentiti");
            if(!string.IsNullOrEmpty(_flAttivoFirma) && 	_flAttivoFirma.Length > 1) throw new Exception("Campo flAttivoFirma: la lunghezza eccede i 1 caratteri consentiti");
            if(!string.IsNullOrEmpty(_flAttivoRicezione) && 	_flAttivoRicezione.Length > 1) throw new Exception("Campo flAttivoRicezione: la lunghezza eccede i 1 caratteri consentiti");
            if(!string.IsNullOrEmpty(_flAttivoInvio) && 	_flAttivoInvio.Length > 1) throw new Exception("Campo flAttivoInvio: la lunghezza eccede i 1 caratteri consentiti");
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
        /// FE_ProviderDittaImp.GetLength(FE_ProviderDittaImp.Columns.CampoStringa)
        /// </example>
        public static int GetLength(string campo)
        {
            if(campo == "CodiceDittaImp") return 20;
            if(campo == "flAttivoFirma") return 1;
            if(campo == "flAttivoRicezione") return 1;
            if(campo == "flAttivoInvio") return 1;
            return -1;
        }

        #region Query particolari

        public static FE_ProviderDittaImp GetProviderRicezioneByDitta(object par_CodiceDittaImp)
        {
            FE_ProviderDittaImp_Query query = new FE_ProviderDittaImp_Query();
            query.AddWhereUguale("flAttivoRicezione", "S");
            query.AddWhereUguale("CodiceDittaImp", par_CodiceDittaImp);
            FE_ProviderDittaImp_Collection collection = query.GetCollection();
            if (collection.Count > 0) return collection[0];
            else return null;
        }

        public static FE_ProviderDittaImp GetProviderInvioByDitta(object par_CodiceDittaImp)
        {
            FE_ProviderDittaImp_Query query = new FE_ProviderDittaImp_Query();
            query.AddWhereUguale("flAttivoInvio", "S");
            query.AddWhereUguale("CodiceDittaImp", par_CodiceDittaImp);
            FE_ProviderDittaImp_Collection collection = query.GetCollection();
            if (collection.Count > 0) return collection[0];
            else return null;
        }

        #endregion

        /// <summary>
        /// Semplice struttura di stringhe delle colonne del database
        /// </summary>
        public struct Columns
        {
            public const string CodiceProvider="CodiceProvider",
            CodiceDittaImp="CodiceDittaImp",
            flAttivoFirma="flAttivoFirma",
            flAttivoRicezione="flAttivoRicezione",
            flAttivoInvio="flAttivoInvio";
        }
    }

    #region Collection

    /// <summary>
    /// Collection che gestisce oggetti di tipo FE_ProviderDittaImp
    /// </summary>
    /// <remarks>
    /// Permette di gestire un'ampia quantita' di record con un'unica variabile
    /// </remarks>
    [Serializable]
    public class FE_ProviderDittaImp_Collection : List<FE_ProviderDittaImp>
    {
        #region Proprietà aggiuntive

        /// <summary>
        /// Contiene il numero totale di righe della tabella in corso, 
        /// utile se utilizzata una query per la paginazione, in caso contrario conterrà 0.
        /// </summary>
        int _totaleRighePerPaginazione;

        /// <summary>
        /// Contiene il numero totale di righe della tabella in corso, 
        /// utile se utilizzata una query per la paginazione, in caso contrario conterrà 0.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion
    }

    #endregion

    #region Query

    public class FE_ProviderDittaImp_Query : EntityQuery
    {

        #region COSTRUTTORE

        public FE_ProviderDittaImp_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM FE_ProviderDittaImp) AS FE_ProviderDittaImp";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderDittaImp) AS FE_ProviderDittaImp";

            //Tipizzazione delle colonne della tabella specifica
            EntityQuery_ColumnSqlDbType cst = new EntityQuery_ColumnSqlDbType();
            cst.Add("CodiceProvider", System.Data.SqlDbType.Int);
            cst.Add("CodiceDittaImp", System.Data.SqlDbType.NVarChar);
            cst.Add("flAttivoFirma", System.Data.SqlDbType.NVarChar);
            cst.Add("flAttivoRicezione", System.Data.SqlDbType.NVarChar);
            cst.Add("flAttivoInvio", System.Data.SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = cst;
        }
        #endregion

        /// <summary>
        /// Restituisce la collection delle tabelle che soddisfano la query o una collection vuota se non ve ne sono
        /// </summary>
        public FE_ProviderDittaImp_Collection GetCollection()
        {
            return FE_ProviderDittaImp.GetByDataReader(GetSqlCommand());
        }
        
        public FE_ProviderDittaImp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_ProviderDittaImp.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    #endregion
}
