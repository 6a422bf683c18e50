/*
 * Maps rows of the AS_DirittiLotti table (a group code, a lot code and a one-character management
 * flag) to objects and back. Reads end in GetByDataReader, which opens its own connection from
 * TnetSql.ConnectionString, turns each row into an object through GetByReaderRow and closes
 * everything. AS_DirittiLotti_Query gives its EntityQuery base the select text and column types
 * and passes the resulting command to that same method. Writes build parameterized commands
 * through AddParameters after Verifica checks string lengths. Save picks insert or update from
 * IsNew, which the constructor sets and reader-built objects clear.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Xml.Serialization;
using System.Web;
namespace DB
{
    ///<summary>
    /// This is an object representation of the 'AS_DirittiLotti' table.
    ///</summary>
    public class AS_DirittiLotti : EntityGeneric
    {
        /// <summary>
        /// A new object is marked new, so Save inserts it. GestioneLotto starts as "N", which
        /// passes Verifica's one-character limit.
        /// </summary>
        public AS_DirittiLotti()
        {
            _IsNew = true;
            _GestioneLotto = "N";
        }

        private string _CodGruppo;
        public string CodGruppo
        {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }
        private int? _CodiceLotto;
        public int? CodiceLotto
        {
            get { return _CodiceLotto; }
            set { _CodiceLotto = value; }
        }
        private string _GestioneLotto;
        public string GestioneLotto
        {
            get { return _GestioneLotto; }
            set { _GestioneLotto = value; }
        }

        /// <summary>
        /// An empty CodiceLotto is boxed as null, and Convert.ToInt32 turns a null object into 0,
        /// so a missing lot reads as 0; a lot of 7 reads as 7.
        /// </summary>
        public int NN_CodiceLotto
        {
            get
            {
                try { return Convert.ToInt32(_CodiceLotto); }
                catch { return 0; }
            }
        }
        private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        /// <summary>
        /// DBNull columns are skipped, so a NULL GestioneLotto keeps the constructor's "N" rather
        /// than becoming null. Clearing IsNew makes a later Save on a loaded row run an update.
        /// </summary>
        private static AS_DirittiLotti GetByReaderRow(SqlDataReader rd)
        {
            AS_DirittiLotti obj = new AS_DirittiLotti();
            if (rd["CodGruppo"] != DBNull.Value)
                obj.CodGruppo = Convert.ToString(rd["CodGruppo"]);
            if (rd["CodiceLotto"] != DBNull.Value)
                obj.CodiceLotto = Convert.ToInt32(rd["CodiceLotto"]);
            if (rd["GestioneLotto"] != DBNull.Value)
                obj.GestioneLotto = Convert.ToString(rd["GestioneLotto"]);
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Returns all rows from the AS_DirittiLotti table.
        /// </summary>
        public static AS_DirittiLotti_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_DirittiLotti "));
        }
        /// <summary>
        /// Returns all rows from the AS_DirittiLotti table.
        /// </summary>
        public static AS_DirittiLotti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder goes into the SQL text as given, so it must be a valid ORDER BY list such
            // as "CodGruppo, CodiceLotto".
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_DirittiLotti ORDER BY " + ColsOrder + " "));
        }

        /// <summary>
        /// Returns all rows from the AS_DirittiLotti table.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_DirittiLotti");
        }
        /// <summary>
        /// Returns all rows from the AS_DirittiLotti table.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_DirittiLotti ORDER BY " + ColsOrder + " ");
        }


        /// <summary>
        /// These names match the column names read in GetByReaderRow and registered in the query
        /// class.
        /// </summary>
        public struct Columns
        {
            public const string CodGruppo = "CodGruppo";
            public const string CodiceLotto = "CodiceLotto";
            public const string GestioneLotto = "GestioneLotto";
        }

        /// <summary>
        /// Converte un data reader in una collezione di AS_DirittiLotti
        /// </summary>
        /// <param name="cmd"></param>
        public static AS_DirittiLotti_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_DirittiLotti_Collection coll = new AS_DirittiLotti_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            // The connection is opened before the try, so an open failure reaches the caller
            // unwrapped and without the finally block.
            conn.Open();
            bool aggiornaTotaleRighe = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is checked for totaleRigheQuery. If that column is
                    // absent, the cast throws, the error is swallowed and the total stays 0.
                    if (aggiornaTotaleRighe)
                    {
                        aggiornaTotaleRighe = false;
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException err)
            {
                throw new Exception(err.Message, err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                // The reader is closed before the connection it reads from; the connection is then
                // closed and disposed on every path through the try.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return coll;
        }

        /// <summary>
        /// Filters on both key columns and returns the first match, or null when none exists.
        /// </summary>
        public static AS_DirittiLotti GetByPk(object par_CodGruppo, object par_CodiceLotto)
        {
            AS_DirittiLotti_Query q = new AS_DirittiLotti_Query();
            q.AddWhereUguale("CodGruppo", par_CodGruppo);
            q.AddWhereUguale("CodiceLotto", par_CodiceLotto);

            AS_DirittiLotti_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            return null;
        }

        /// <summary>
        /// All three parameters are always added, with null mapped to DBNull. The explicit
        /// SqlDbType gives DBNull values a type, and insert and update share this list.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par_CodGruppo;
            if (_CodGruppo == null)
                par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            else        
                par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            par_CodGruppo.SqlDbType =  SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodGruppo);
			
            SqlParameter par_CodiceLotto;
            if (_CodiceLotto == null)
                par_CodiceLotto = new SqlParameter("@CodiceLotto", DBNull.Value);
            else        
                par_CodiceLotto = new SqlParameter("@CodiceLotto", _CodiceLotto);
            par_CodiceLotto.SqlDbType =  SqlDbType.Int;
            cmd.Parameters.Add(par_CodiceLotto);
			
            SqlParameter par_GestioneLotto;
            if (_GestioneLotto == null)
                par_GestioneLotto = new SqlParameter("@GestioneLotto", DBNull.Value);
            else        
                par_GestioneLotto = new SqlParameter("@GestioneLotto", _GestioneLotto);
            par_GestioneLotto.SqlDbType =  SqlDbType.VarChar;
            cmd.Parameters.Add(par_GestioneLotto);
			
        }

        /// <summary>
        /// Restituisce il comando da eseguire per l'inserimento del record
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Validation runs before the command is built, so an oversize value throws before any
            // SQL is sent.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_DirittiLotti(CodGruppo, CodiceLotto, GestioneLotto) VALUES (@CodGruppo, @CodiceLotto, @GestioneLotto)";
            
            return cmd;
        }
        
        /// <summary>
        /// Esegue il comando di inserimento del record
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        
        /// <summary>
        /// Restituisce il comando da eseguire per l'aggiornamento del record
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica(); 
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only GestioneLotto changes; the key columns select the row. Through Update, a key
            // with no matching row affects 0 rows.
            cmd.CommandText = "UPDATE AS_DirittiLotti SET GestioneLotto = @GestioneLotto WHERE CodGruppo = @CodGruppo AND CodiceLotto = @CodiceLotto";
            
            return cmd;
        }
        
        /// <summary>
        /// Esegue il comando di aggiornamento del record
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Restituisce il comando da eseguire per la cancellazione di un record
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Only the two key parameters are added and Verifica is not called, because delete
            // needs just the key.
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_CodGruppo;
            if (_CodGruppo == null)
                par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            else        
                par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            par_CodGruppo.SqlDbType =  SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodGruppo);
            SqlParameter par_CodiceLotto;
            if (_CodiceLotto == null)
                par_CodiceLotto = new SqlParameter("@CodiceLotto", DBNull.Value);
            else        
                par_CodiceLotto = new SqlParameter("@CodiceLotto", _CodiceLotto);
            par_CodiceLotto.SqlDbType =  SqlDbType.Int;
            cmd.Parameters.Add(par_CodiceLotto);
            cmd.CommandText = "DELETE AS_DirittiLotti WHERE CodGruppo = @CodGruppo AND CodiceLotto = @CodiceLotto";
            
            return cmd;
        }
        
        /// <summary>
        /// Esegue la cancellazione di un record
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Salva l'entit; se nuova fa una insert, se gi esistente fa un update
        /// </summary>
        public void Save()
        {
            // Insert does not clear IsNew, so calling Save again on the same new object inserts
            // again.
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
        /// Restituisce il comando da esegire per il salvataggio 
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Makes the same insert-or-update choice as Save but returns the command without
            // running it.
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
        /// Controlla la validazione dei dati
        /// </summary>
        private void Verifica()
        {
           // The limits are 50 characters for CodGruppo and 1 for GestioneLotto; null values pass.
           if(_CodGruppo != null && _CodGruppo.Length > 50)
               throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
           if(_GestioneLotto != null && _GestioneLotto.Length > 1)
               throw new Exception("Campo GestioneLotto: la lunghezza eccede i 1 caratteri consentiti");
        }

        public static AS_DirittiLotti_Collection GetByGruppo(object par_CodGruppo)
        {
            AS_DirittiLotti_Query q = new AS_DirittiLotti_Query();
            q.AddWhereUguale("CodGruppo", par_CodGruppo);
            AS_DirittiLotti_Collection coll = q.GetCollection();
            // Unlike GetByDataReader, no matching rows yields null rather than an empty
            // collection.
            if (coll.Count > 0)
                return coll;
            return null;
        }

        public static AS_DirittiLotti_Collection GetByLotto(object par_CodiceLotto)
        {
            AS_DirittiLotti_Query q = new AS_DirittiLotti_Query();
            q.AddWhereUguale("CodiceLotto", par_CodiceLotto);
            AS_DirittiLotti_Collection coll = q.GetCollection();
            // As with GetByGruppo, no rows gives null.
            if (coll.Count > 0)
                return coll;
            return null;
        }

        /// <summary>
        /// strGruppiUtente is placed inside IN (...) as given, so it must already be SQL list text
        /// such as "'A','B'".
        /// </summary>
        public static DataTable GetDirittiGestione(string strGruppiUtente,string codLotto)
        {
            int lotto;
            // A numeric codLotto such as "12" becomes CodiceLotto=12. Anything else becomes
            // CodiceLotto=NULL, which matches no row under standard null comparison, so the table
            // comes back empty.
            string filtroLotto = int.TryParse(codLotto, out lotto) ? lotto.ToString(CultureInfo.InvariantCulture) : "NULL";
            return TnetSql.ExecuteReader("SELECT GestioneLotto FROM AS_DirittiLotti WHERE CodGruppo IN (" + strGruppiUtente + ")  AND CodiceLotto=" + filtroLotto);
        }
    }
	
}
namespace DB
{
    /// <summary>
    /// Class that represent a collection for the object AS_DirittiLotti_Collection.
    /// </summary>
    [Serializable]
    public class AS_DirittiLotti_Collection : List<AS_DirittiLotti>
    {
        public AS_DirittiLotti_Collection() { }

        /// <summary>
        /// GetByDataReader fills this from the first row's totaleRigheQuery column; otherwise it
        /// stays 0.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
namespace DB
{
    public class AS_DirittiLotti_Query : EntityQuery
    {
        public AS_DirittiLotti_Query():base()
        {
            // These select strings go to the EntityQuery base. Wrapping the table in a derived
            // table with the same alias lets outer clauses refer to its columns. selectTop1 limits
            // the inner set to one row.
            select = "SELECT * FROM (SELECT * FROM AS_DirittiLotti) AS AS_DirittiLotti";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_DirittiLotti) AS AS_DirittiLotti";
            // Column types given to the base class match the SqlDbType values AddParameters uses
            // for the same columns.
            EntityQuery_ColumnSqlDbType cols = new EntityQuery_ColumnSqlDbType();
            cols.Add("CodGruppo", SqlDbType.VarChar);
            cols.Add("CodiceLotto", SqlDbType.Int);
            cols.Add("GestioneLotto", SqlDbType.VarChar);

            ColumnCollectionSqldbtype = cols;
        }
        public AS_DirittiLotti_Collection GetCollection()
        {
            return AS_DirittiLotti.GetByDataReader(GetSqlCommand());
        }
        public AS_DirittiLotti_Collection GetCollectionPaged(int? numPagina,int dimPagina,string ordineGriglia)
        {
            // The page number, page size and grid order go to the base class's paged command.
            // GetByDataReader then picks up totaleRigheQuery if that command returns it.
            return AS_DirittiLotti.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }
    }
}
namespace DB
{
	/// <summary>
	/// Has only an empty constructor and holds no state.
	/// </summary>
	public class AS_ImprontaInf_AnagrafiDitte_Validation
	{
		public AS_ImprontaInf_AnagrafiDitte_Validation()
		{
		}
	}
}
