using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


using System.Linq;

namespace DB
{
    /// <summary>
    /// Summary description for Entity Validation Class
    /// </summary>
    public class AS_Allert_Validation
    {

    }


    /// <summary>
    /// Summary description for AS_Allert Entity Class
    /// Mapping for table: AS_Allert
    /// </summary>
    public class AS_Allert : EntityGeneric

    {
        #region "Column properties"
        private int? _AS_AllertID;
        private string _Login;
        private string _CodiceDitta;
        private DateTime? _DataAllert;
        private string _TipoAllert;
        private string _Messaggio;
        private bool _IsNew;

        /// <summary>
        /// colonna AS_AllertID   - riferita al campo sql [AS_AllertID] di tipo [int]
        /// </summary>
        public int? AS_AllertID
        {
            get { return _AS_AllertID; }
            set { _AS_AllertID = value; }
        }

        /// <summary>
        /// colonna Login   - riferita al campo sql [Login] di tipo [nvarchar]
        /// </summary>
        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        /// <summary>
        /// colonna CodiceDitta   - riferita al campo sql [CodiceDitta] di tipo [nvarchar]
        /// </summary>
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        /// <summary>
        /// colonna DataAllert   - riferita al campo sql [DataAllert] di tipo [datetime]
        /// </summary>
        public DateTime? DataAllert
        {
            get { return _DataAllert; }
            set { _DataAllert = value; }
        }

        public string DataAllert_Str
        {
            get { return TnetConvert.ToDataString(_DataAllert); }
            set { _DataAllert = TnetConvert.ToDatetimeOrNull(value); }
        }


        /// <summary>
        /// colonna TipoAllert   - riferita al campo sql [TipoAllert] di tipo [nvarchar]
        /// </summary>
        public string TipoAllert
        {
            get { return _TipoAllert; }
            set { _TipoAllert = value; }
        }

        /// <summary>
        /// colonna Messaggio   - riferita al campo sql [Messaggio] di tipo [nvarchar]
        /// </summary>
        public string Messaggio
        {
            get { return _Messaggio; }
            set { _Messaggio = value; }
        }

        /// <summary>
        /// Per ottenere il valore di AS_AllertID NotNull
        /// </summary>
        public int NN_AS_AllertID
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_AS_AllertID);
                }
                catch
                {
                    return 0; // valore di default per AS_AllertID
                }
            }
        }

        /// <summary>
        /// Per ottenere il valore di DataAllert NotNull
        /// </summary>
        public DateTime NN_DataAllert
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_DataAllert);
                }
                catch
                {
                    return new DateTime(1900, 1, 1); // valore di default per DataAllert
                }
            }
        }
        /// <summary>
        /// Flag di stato della classe, se settato a true, 
        /// significa che la classe non ha ancora effettuato nessuna INSERT o UPDATE
        /// </summary>
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
        #endregion

        #region "Constructors"
        /// <summary>
        /// Constructor
        /// </summary>
        public AS_Allert()
        {
            //impostazione di stato iniziale
            _IsNew = true;
        }

        #endregion

        #region "Private Methods To Get Data"

        /// <summary>
        /// Returns an entity class from the current row of a Sqldatareader
        /// </summary>
        private static AS_Allert GetByReaderRow(SqlDataReader rd)
        {
            AS_Allert ent = new AS_Allert();
            if (rd["AS_AllertID"] != DBNull.Value) ent.AS_AllertID = Convert.ToInt32(rd["AS_AllertID"]);
            if (rd["Login"] != DBNull.Value) ent.Login = Convert.ToString(rd["Login"]);
            if (rd["CodiceDitta"] != DBNull.Value) ent.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            if (rd["DataAllert"] != DBNull.Value) ent.DataAllert = Convert.ToDateTime(rd["DataAllert"]);
            if (rd["TipoAllert"] != DBNull.Value) ent.TipoAllert = Convert.ToString(rd["TipoAllert"]);
            if (rd["Messaggio"] != DBNull.Value) ent.Messaggio = Convert.ToString(rd["Messaggio"]);

            ent.IsNew = false;

            return ent;
        }

        #endregion

        #region "Public Static Methods (Data Access)"
        /// <summary>
        /// Gets a collection of AS_Allert objects all at once.
        /// </summary>
        public static AS_Allert_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Allert "));
        }

        /// <summary>
        /// Gets a collection of AS_Allert objects all at once.
        /// </summary>
        /// <param name="ColsOrder">lista campi formato sql da inserire nella clausola order by nome_campo asc|desc,nome_campo1 asc|desc</param>
        public static AS_Allert_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Allert ORDER BY " + GetOrderBy(ColsOrder) + " "));
        }

        /// <summary>
        /// Gets all records as a DataTable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            string SQLAll = "SELECT * FROM AS_Allert";
            return TnetSql.ExecuteReader(SQLAll);
        }

        /// <summary>
        /// Gets all records as a DataTable
        /// </summary>
        /// <param name="ColsOrder">lista campi formato sql da inserire nella clausola order by nome_campo asc|desc,nome_campo1 asc|desc</param>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            string SQLAll = "SELECT * FROM AS_Allert ORDER BY " + GetOrderBy(ColsOrder) + " ";
            return TnetSql.ExecuteReader(SQLAll);
        }
        /// <summary>
        /// Costruisce la clausola order by a partire da nome_campo asc|desc,nome_campo1 asc|desc
        /// ammettendo solo le colonne della tabella
        /// </summary>
        private static string GetOrderBy(string ColsOrder)
        {
            string[] colonne = { Columns.AS_AllertID, Columns.Login, Columns.CodiceDitta, Columns.DataAllert, Columns.TipoAllert, Columns.Messaggio };
            List<string> parti = new List<string>();
            foreach (string item in (ColsOrder ?? "").Split(','))
            {
                string[] tokens = item.Trim().Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length < 1 || tokens.Length > 2) throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                string campo = tokens[0].Trim('[', ']');
                string colonna = colonne.FirstOrDefault(c => String.Equals(c, campo, StringComparison.OrdinalIgnoreCase));
                string verso = tokens.Length == 2 ? tokens[1].ToUpperInvariant() : "ASC";
                if (colonna == null || (verso != "ASC" && verso != "DESC")) throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                parti.Add("[" + colonna + "] " + verso);
            }
            return String.Join(", ", parti);
        }

        /// <summary>
        /// Returns a collection from a SqlCommand
        /// </summary>
        public static AS_Allert_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_Allert_Collection collection = new AS_Allert_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;

            cn.Open();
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
                            collection.TotaleRighePerPaginazione = (int)(rd["totaleRigheQuery"]);
                        }
                        catch
                        {
                            // Nessun paginatore request
                        }
                    }
                    collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sx)
            {
                throw new Exception(sx.Message, sx);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return collection;
        }

        /// <summary>
        /// Gets an object from the database by its PK
        /// </summary>
        public static AS_Allert GetByPk(object par_AS_AllertID)
        {
            // costruzione del comando con l'utilizo delle colonne chiave
            AS_Allert_Query qry = new AS_Allert_Query();

            qry.AddWhereUguale("AS_AllertID", par_AS_AllertID);

            AS_Allert_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
            {
                return coll[0];
            }
            return null;
        }
        #endregion

        #region "Private Static Methods - For SqlCommand Generation"
        private void AddParameters(SqlCommand cmd)
        {
            // Istanziazione del parametro per la colonna [AS_AllertID]
            SqlParameter par_AS_AllertID;
            if (!_AS_AllertID.HasValue)
            {
                par_AS_AllertID = new SqlParameter("@AS_AllertID", DBNull.Value);
            }
            else
            {
                par_AS_AllertID = new SqlParameter("@AS_AllertID", _AS_AllertID);
            }
            par_AS_AllertID.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_AS_AllertID);
            // Istanziazione del parametro per la colonna [Login]
            SqlParameter par_Login;
            if (_Login == null)
            {
                par_Login = new SqlParameter("@Login", DBNull.Value);
            }
            else
            {
                par_Login = new SqlParameter("@Login", _Login);
            }
            par_Login.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Login);
            // Istanziazione del parametro per la colonna [CodiceDitta]
            SqlParameter par_CodiceDitta;
            if (_CodiceDitta == null)
            {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
            }
            par_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodiceDitta);
            // Istanziazione del parametro per la colonna [DataAllert]
            SqlParameter par_DataAllert;
            if (!_DataAllert.HasValue)
            {
                par_DataAllert = new SqlParameter("@DataAllert", DBNull.Value);
            }
            else
            {
                par_DataAllert = new SqlParameter("@DataAllert", _DataAllert);
            }
            par_DataAllert.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_DataAllert);
            // Istanziazione del parametro per la colonna [TipoAllert]
            SqlParameter par_TipoAllert;
            if (_TipoAllert == null)
            {
                par_TipoAllert = new SqlParameter("@TipoAllert", DBNull.Value);
            }
            else
            {
                par_TipoAllert = new SqlParameter("@TipoAllert", _TipoAllert);
            }
            par_TipoAllert.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_TipoAllert);
            // Istanziazione del parametro per la colonna [Messaggio]
            SqlParameter par_Messaggio;
            if (_Messaggio == null)
            {
                par_Messaggio = new SqlParameter("@Messaggio", DBNull.Value);
            }
            else
            {
                par_Messaggio = new SqlParameter("@Messaggio", _Messaggio);
            }
            par_Messaggio.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Messaggio);
        }

        /// <summary>
        /// Crea il comando per l'inserimento nella tabella AS_Allert (campo primary key di tipo int)
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            // Istanziazione del comando per il database
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            cmd.CommandText = "INSERT INTO AS_Allert(AS_AllertID, Login, CodiceDitta, DataAllert, TipoAllert, Messaggio) VALUES (@AS_AllertID, @Login, @CodiceDitta, @DataAllert, @TipoAllert, @Messaggio)";

            return cmd;
        }

        /// <summary>
        /// Salva il record nella tabella AS_Allert
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Crea il comando per l'aggiornamento del record nella tabella AS_Allert
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            // Istanziazione del comando per il database
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            cmd.CommandText = "UPDATE AS_Allert SET Login = @Login,CodiceDitta = @CodiceDitta,DataAllert = @DataAllert,TipoAllert = @TipoAllert,Messaggio = @Messaggio WHERE AS_AllertID = @AS_AllertID";

            return cmd;
        }

        /// <summary>
        /// Aggiorna il record nella tabella AS_Allert
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Crea il comando per l'eliminazione del record dalla tabella AS_Allert
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Istanziazione del comando per il database
            SqlCommand cmd = new SqlCommand();

            // Istanziazione del parametro per la colonna [AS_AllertID]
            SqlParameter par_AS_AllertID;
            if (!_AS_AllertID.HasValue)
            {
                par_AS_AllertID = new SqlParameter("@AS_AllertID", DBNull.Value);
            }
            else
            {
                par_AS_AllertID = new SqlParameter("@AS_AllertID", _AS_AllertID);
            }
            par_AS_AllertID.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_AS_AllertID);
            cmd.CommandText = "DELETE AS_Allert WHERE AS_AllertID = @AS_AllertID";

            return cmd;
        }

        /// <summary>
        /// Elimina il record dalla tabella AS_Allert
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        public void Save()
        {
            if (IsNew)
            {
                Insert();
                IsNew = false;
                return;
            }
            Update();
        }

        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return GetInsertCommand();
            }
            return GetUpdateCommand();
        }

        #endregion

        #region "Helper Methods"

        /// <summary>
        /// Definizione nomi colonne della tabella [AS_Allert] come costanti
        /// </summary>
        public struct Columns
        {

            public const string AS_AllertID = "AS_AllertID";
            public const string Login = "Login";
            public const string CodiceDitta = "CodiceDitta";
            public const string DataAllert = "DataAllert";
            public const string TipoAllert = "TipoAllert";
            public const string Messaggio = "Messaggio";
        }

        /// <summary>
        /// Definizione nomi colonne aggiuntive alla tabella
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataAllert_Str = "DataAllert_Str";
        }

        /// <summary>
        /// Verifica prima di effettuare insert o update
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(_Login) && _Login.Length > 50) throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");

            if (!String.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15) throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");

            if (!String.IsNullOrEmpty(_TipoAllert) && _TipoAllert.Length > 50) throw new Exception("Campo TipoAllert: la lunghezza eccede i 50 caratteri consentiti");

            if (!String.IsNullOrEmpty(_Messaggio) && _Messaggio.Length > 500) throw new Exception("Campo Messaggio: la lunghezza eccede i 500 caratteri consentiti");

        }

        /// <summary>
        /// Ritorna la lunghezza nominale di una colonna standard
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == Columns.Login) return 50;

            if (campo == Columns.CodiceDitta) return 15;

            if (campo == Columns.TipoAllert) return 50;

            if (campo == Columns.Messaggio) return 500;


            return -1;
        }

        /// <summary>
        /// Ottiene il codice massimo attuale della tabella
        /// </summary>
        public static int GetMaxCodice()
        {
            DataTable dt = TnetSql.ExecuteReader("SELECT isnull (max(AS_AllertID),0) AS massimo FROM  [AS_Allert] ");

            int max = 0;

            if (dt != null && dt.Rows.Count > 0)
                int.TryParse(dt.Rows[0]["massimo"].ToString(), out max);

            return max;
        }

        /// <summary>
        /// verifica se esiste un record di allert nella giornata 
        /// </summary>
        public static AS_Allert GetByUtenteTipoToDay(object par_Login, object par_CodiceDitta, object par_TipoAllert)
        {
            object PAR_YEAR_REF = DateTime.Now.ToShortDateString();
            AS_Allert_Query qry = new AS_Allert_Query();
            qry.AddWhereUguale("Login", par_Login);

            qry.AddWhereUguale("TipoAllert", par_TipoAllert);
            qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);

            qry.AddWhereMaggioreUguale("DataAllert", PAR_YEAR_REF);

            AS_Allert_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
            {
                return coll[0];
            }

            return null;
        }

        /// <summary>
        /// Verifica se ci sono lotti con verifica integrità scaduti
        /// </summary>
        public static bool BchekLottiConVerificaIntegritaScaduti(string CodiceDitta, ref List<string> ElencoLottiScaduti)
        {

            DataTable dt = TnetSql.ExecuteReader("" +
" Declare @numAnni as integer" +
"  select  @numAnni=  isnull(NumMinAnniVerif,5) from RALVENIA_Parametri" +
"   Declare @numgg as integer" +
"  select  @numgg= isnull( NumGGAvviso,90) from RALVENIA_Parametri" +
"  SELECT        AS_Lotti_Testata.CodDescrittivo" +
"  FROM            AS_Lotti_Testata" +
"  WHERE        (CodiceDitta = '" + (CodiceDitta ?? "").Replace("'", "''") + "') AND (PDA_Stato <> '') AND (DATEADD(YEAR, @numAnni, ISNULL(DataUltimaVerificaIntegrita, PDA_DataCreazione) - @numgg) <= GETDATE())");


            if (dt != null && dt.Rows.Count > 0)
            {
                ElencoLottiScaduti = new List<string>(dt.AsEnumerable().Select(x => x[0].ToString()));
                return true;
            }
            return false;
        }

        /// <summary>
        /// Verifica se ci sono certificati scaduti
        /// </summary>
        public static bool BchekCertificatiScaduti(string CodiceDitta, ref List<string> CategorieScadenza)
        {
            DataTable dt = TnetSql.ExecuteReader("" +
"Declare @numgg as integer " +
"  select  @numgg= isnull( NumGGAvviso,90) from RALVENIA_Parametri " +
"  " +
" SELECT        AS_CheckScadenzaCertificato.CodiceCategoria, AS_CheckScadenzaCertificato.DataMinimaScadenzaCertificato " +
",  TestataProspettiva.Descrizione as Descrizione" +
" FROM            AS_Categorie INNER JOIN" +
"                          AS_CheckScadenzaCertificato " +
"                            ON AS_Categorie.CodCategoria = AS_CheckScadenzaCertificato.CodiceCategoria " +
"                      INNER JOIN TestataProspettiva ON AS_Categorie.CodCategoria = TestataProspettiva.Codice" +
"  WHERE        (DATEDIFF(day, AS_CheckScadenzaCertificato.DataMinimaScadenzaCertificato - @numgg, GETDATE()) > 0) " +
"      AND (AS_CheckScadenzaCertificato.CodiceDitta = '" + (CodiceDitta ?? "").Replace("'", "''") + "')");


            if (dt != null && dt.Rows.Count > 0)
            {
                CategorieScadenza = new List<string>(dt.AsEnumerable().Select(x => x["Descrizione"].ToString() + "(" + x["CodiceCategoria"].ToString() + ") - " + x["DataMinimaScadenzaCertificato"].ToString()));

                return true;
            }

            return false;

        }

        #endregion
    }
}
