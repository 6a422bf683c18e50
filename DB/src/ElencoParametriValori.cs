/*
 * Maps rows of the ElencoParametriValori table to objects and writes them back. Reads start from a
 * SqlCommand, built either by the static methods here or by ElencoParametriValori_Query.
 * GetByDataReader runs that command on its own connection, turns each row into an object through
 * GetByReaderRow and gathers them in an ElencoParametriValori_Collection. Writes go through Save
 * or GetSaveCommand, which use IsNew to choose INSERT or UPDATE; both paths run Verifica for
 * length limits and AddParameters to bind all five fields before TnetSql executes the command.
 * Caller-supplied sort strings pass VerificaOrdinamento before they are joined into SQL text.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
    #region ElencoParametriValori_Validation
    /// <summary>
    /// Classe per l'esecuzione di controlli di validità sui campi
    /// </summary>
    public class ElencoParametriValori_Validation
    {
    }
    #endregion

    #region ElencoParametriValori
    /// <summary>
    /// Classe che rappresenta un record della tabella ElencoParametriValori.
    /// </summary>
    public class ElencoParametriValori : EntityGeneric
    {       
        /// <summary>
        /// Backing fields for the five columns. A null value stands for a SQL NULL both when
        /// reading (DBNull leaves the field null) and when writing (AddParameters sends
        /// DBNull.Value).
        /// </summary>
        private int? _IdParametriValori;
        /// <summary>
        /// Proprietà IdParametriValori (int) Questo campo è una chiave primaria
        /// </summary>
        public int? IdParametriValori
        {            
            set { _IdParametriValori = value;}
            get { return _IdParametriValori;}
        }
        private string _Utente;
        /// <summary>
        /// Proprietà Utente (String,50 caratteri )
        /// </summary>
        public string Utente
        {            
            set { _Utente = value;}
            get { return _Utente;}
        }
        private string _Ditta;
        /// <summary>
        /// Proprietà Ditta (String,15 caratteri )
        /// </summary>
        public string Ditta
        {            
            set { _Ditta = value;}
            get { return _Ditta;}
        }
        private int? _IdParametro;
        /// <summary>
        /// Proprietà IdParametro (int)
        /// </summary>
        public int? IdParametro
        {            
            set { _IdParametro = value;}
            get { return _IdParametro;}
        }
        private string _ValoreParametro;
        /// <summary>
        /// Proprietà ValoreParametro (String,250 caratteri )
        /// </summary>
        public string ValoreParametro
        {            
            set { _ValoreParametro = value;}
            get { return _ValoreParametro;}
        }
        /// <summary>
        /// Valore del campo IdParametriValori o 0 se è null
        /// </summary>
        public int NN_IdParametriValori
        {
            // A null nullable int is boxed to a null reference, and Convert.ToInt32 returns 0 for
            // it. For example, null gives 0 and 7 gives 7. Any conversion failure also falls to 0
            // in the catch.
            get
            {
                try
                {
                    return Convert.ToInt32(_IdParametriValori);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Valore del campo IdParametro o 0 se è null
        /// </summary>
        public int NN_IdParametro
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_IdParametro);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Decides what Save and GetSaveCommand do: true means INSERT, false means UPDATE. The
        /// constructor sets it to true and GetByReaderRow sets it to false. Setting it by hand
        /// changes which statement runs.
        /// </summary>
        private bool _IsNew;

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public ElencoParametriValori() 
        {
            _IsNew = true;
        }

        #region Metodi di Classe

        /// <summary>
        /// Reads columns by name, so the command must return all five columns; the SqlDataReader
        /// indexer throws IndexOutOfRangeException for a missing name. Columns holding DBNull leave
        /// the matching property null rather than setting a default.
        /// </summary>
        private static ElencoParametriValori GetByReaderRow(SqlDataReader rd)
        {
            ElencoParametriValori risultato = new ElencoParametriValori();
            if (rd["IdParametriValori"] != DBNull.Value)
            {
                risultato.IdParametriValori = Convert.ToInt32(rd["IdParametriValori"]);
            }
            if (rd["Utente"] != DBNull.Value) 
            {
                risultato.Utente = Convert.ToString(rd["Utente"]);
            }
            if (rd["Ditta"] != DBNull.Value) 
            {
                risultato.Ditta = Convert.ToString(rd["Ditta"]);
            }
            if (rd["IdParametro"] != DBNull.Value)
            {
                risultato.IdParametro = Convert.ToInt32(rd["IdParametro"]);
            }
            if (rd["ValoreParametro"] != DBNull.Value) 
            {
                risultato.ValoreParametro = Convert.ToString(rd["ValoreParametro"]);
            }
            // The object came from the database, so a later Save on it issues an UPDATE keyed on
            // IdParametriValori.
            risultato.IsNew = false;
            return risultato;
        }

        /// <summary>
        /// Recupero di  tutti i record contenuti in ElencoParametriValori in un ElencoParametriValori_Collection
        /// </summary>
        public static ElencoParametriValori_Collection GetAllCollection() 
        {
            // There is no ORDER BY, so the server decides the order of the rows in the collection.
            string strCmd = "SELECT * FROM ElencoParametriValori ";
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(strCmd);

            return ElencoParametriValori.GetByDataReader(cmd);
        } //ElencoParametriValori_Collection GetAllCollection ()

        /// <summary>
        /// Recupero di  tutti i record contenuti in ElencoParametriValori in un ElencoParametriValori_Collection
        /// </summary>
        public static ElencoParametriValori_Collection GetAllCollection_Ord(string ColsOrder) 
        {
            // ColsOrder is placed directly into the SQL text, so it goes through
            // VerificaOrdinamento first. A string that fails the check throws ArgumentException
            // before any command is built.
            string strCmd = "SELECT * FROM ElencoParametriValori ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(strCmd);

            return ElencoParametriValori.GetByDataReader(cmd);
        } //ElencoParametriValori_Collection GetAllCollection_Ord ()

        
        /// <summary>
        /// Recupero di  tutti i record contenuti in ElencoParametriValori in un DataTable
        /// </summary>
        public static DataTable GetAllDatatable() 
        {
            string strCmd = "SELECT * FROM ElencoParametriValori";

            // Same SELECT as GetAllCollection, but the result comes back as the DataTable from
            // TnetSql.ExecuteReader, with no entity objects and IsNew not involved.
            return TnetSql.ExecuteReader(strCmd);
        }//GetAllDatatable


        /// <summary>
        /// Recupero di  tutti i record contenuti in ElencoParametriValori in un DataTable
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder) 
        {
            string strCmd = "SELECT * FROM ElencoParametriValori ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";

            return TnetSql.ExecuteReader(strCmd);
        }//GetAllDatatable_Ord

        /// <summary>
        /// Controlla che l'ordinamento contenga solo colonne della tabella seguite eventualmente da ASC o DESC
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null or empty order is returned as is, without any column check.
            if (string.IsNullOrEmpty(ColsOrder))
            {
                return ColsOrder;
            }
            string[] colonneValide = new string[] { Columns.IdParametriValori, Columns.Utente, Columns.Ditta, Columns.IdParametro, Columns.ValoreParametro };
            // Each comma-separated part must be a known column, optionally followed by ASC or
            // DESC. For example, "Ditta DESC, [Utente]" passes: "Ditta DESC" splits into Ditta and
            // DESC, and " [Utente]" becomes Utente once the brackets are trimmed. "Ditta ASC X"
            // has three tokens and throws.
            foreach (string parte in ColsOrder.Split(','))
            {
                // A null separator array splits on whitespace, and RemoveEmptyEntries drops
                // repeated spaces. A trailing or doubled comma leaves an empty part with zero
                // tokens, which throws.
                string[] elementi = parte.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                if (elementi.Length < 1 || elementi.Length > 2)
                {
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                }
                // Brackets are trimmed so that "[Ditta]" matches the constant Ditta. The
                // comparison below ignores case, so "ditta" passes too.
                string colonna = elementi[0].Trim('[', ']');
                bool trovata = false;
                foreach (string valida in colonneValide)
                {
                    if (string.Equals(valida, colonna, StringComparison.OrdinalIgnoreCase))
                    {
                        trovata = true;
                        break;
                    }
                }
                if (!trovata)
                {
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                }
                if (elementi.Length == 2
                    && !string.Equals(elementi[1], "ASC", StringComparison.OrdinalIgnoreCase)
                    && !string.Equals(elementi[1], "DESC", StringComparison.OrdinalIgnoreCase))
                {
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                }
            }
            // The caller's original string is returned unchanged, brackets and casing included;
            // the check does not rebuild it.
            return ColsOrder;
        }

        /// <summary>
        /// Overwrites cmd.Connection with a new connection built from TnetSql.ConnectionString. The
        /// connection is opened before the try block, and the reader and connection are closed in
        /// finally. Any error during reading is rethrown as a plain Exception that keeps the
        /// original message and has the original exception as its inner exception.
        /// </summary>
        public static ElencoParametriValori_Collection GetByDataReader(SqlCommand cmd) 
        {
            ElencoParametriValori_Collection risultato = new ElencoParametriValori_Collection();
            
            SqlConnection cnDataReader = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            
            cmd.Connection = cnDataReader;
            cnDataReader.Open();
            // Only the first row is checked for the row-count column; every row has the same
            // shape, so one read is enough.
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
                            // Reads an int column named totaleRigheQuery if the result has one. If
                            // the column is absent or not an int, the empty catch leaves
                            // TotaleRighePerPaginazione at 0. With no rows at all, the total also
                            // stays 0 and the collection is empty.
                            risultato.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch{}
                    }
                    risultato.Add(ElencoParametriValori.GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                throw new Exception(ex.Message, ex);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e);
            }
            finally
            {
                // The reader is closed before the connection that it uses. The null check covers a
                // failure in ExecuteReader, where no reader was ever assigned.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cnDataReader.Close();
                cnDataReader.Dispose();
            }
            return risultato;
        }

        /// <summary>
        /// Recupera da ElencoParametriValori usando le chiavi primarie
        /// </summary>
        public static ElencoParametriValori GetByPk(object par_IdParametriValori)
        {
            // Filters on IdParametriValori through the query class. Returns the first row, or null
            // when none match.
            ElencoParametriValori_Query query = new ElencoParametriValori_Query();
            query.AddWhereUguale("IdParametriValori", par_IdParametriValori);
            ElencoParametriValori_Collection arc = query.GetCollection();
            if (arc.Count > 0)
            {
                return arc[0];
            }
            else
            {
                return null;
            }
        }

        #endregion

        #region Comandi SQL

        /// <summary>
        /// Costruisce il comando da aggiungere all'insert o all'update per aggiungere i parametri passati dall'oggetto
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            // Binds all five fields as parameters and is shared by insert and update. Each null
            // field becomes DBNull.Value. The SqlDbTypes here (VarChar for Utente and Ditta,
            // NVarChar for ValoreParametro) match the ones registered in the
            // ElencoParametriValori_Query constructor.
            SqlParameter param;
			if (!_IdParametriValori.HasValue) 
            {
                 param = new SqlParameter("@IdParametriValori",DBNull.Value);
            }
            else 
            {
                param = new SqlParameter("@IdParametriValori",_IdParametriValori);
            }
            param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(param);

			
            if (_Utente == null) 
            {
                param = new SqlParameter("@Utente",DBNull.Value);
            }
            else 
            {
                param = new SqlParameter("@Utente",_Utente);
            }
            param.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(param);

			
            if (_Ditta == null) 
            {
                param = new SqlParameter("@Ditta",DBNull.Value);
            }
            else 
            {
                param = new SqlParameter("@Ditta",_Ditta);
            }
            param.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(param);

			
			if (!_IdParametro.HasValue) 
            {
                 param = new SqlParameter("@IdParametro",DBNull.Value);
            }
            else 
            {
                param = new SqlParameter("@IdParametro",_IdParametro);
            }
            param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(param);

			
            if (_ValoreParametro == null) 
            {
                param = new SqlParameter("@ValoreParametro",DBNull.Value);
            }
            else 
            {
                param = new SqlParameter("@ValoreParametro",_ValoreParametro);
            }
            param.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(param);

			
        }

        /// <summary>
        /// Verifica runs first, so an over-long string throws before a command exists. The key
        /// IdParametriValori is sent explicitly, so the caller must set it before inserting.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {            
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO ElencoParametriValori(IdParametriValori, Utente, Ditta, IdParametro, ValoreParametro) VALUES (@IdParametriValori, @Utente, @Ditta, @IdParametro, @ValoreParametro)";
            return cmd;            
        }
        /// <summary>
        /// Executes the insert and returns the int result of TnetSql.ExecuteNonQuery.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand() 
        {           
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Matches the row on IdParametriValori. If the key is null it binds as DBNull, and "=
            // NULL" matches no row under default ANSI_NULLS settings, so nothing is updated.
            cmd.CommandText = "UPDATE ElencoParametriValori SET Utente = @Utente,Ditta = @Ditta,IdParametro = @IdParametro,ValoreParametro = @ValoreParametro WHERE IdParametriValori = @IdParametriValori";
            return cmd;            
        }
        public int Update() 
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }


        /// <summary>
        /// Costruisce il comando delete SQL
        /// </summary>
        /// <returns>Comando Sql</returns>
        public SqlCommand GetDeleteCommand() 
        {
            // Only the key is needed here, so neither Verifica nor AddParameters is called.
            SqlCommand cmd = new SqlCommand();
            SqlParameter param;            
            if (!_IdParametriValori.HasValue)
            {
                param = new SqlParameter("@IdParametriValori", DBNull.Value);
            }
            else
            {
                param = new SqlParameter("@IdParametriValori", _IdParametriValori);
            }
            param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(param);
            cmd.CommandText = "DELETE ElencoParametriValori WHERE IdParametriValori = @IdParametriValori";
            return cmd;
        }

        public int Delete() 
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// The results of Insert and Update are discarded, and IsNew is left as it is here. After
        /// an insert, the caller decides whether later saves should update.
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
        /// Determina se eseguire una Insert o una Update e ritorna il comando sql relativo
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Makes the same insert-or-update choice as Save but returns the command without
            // running it, so the caller can execute it wherever it chooses.
            if (IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }
        #endregion

        #region Comandi di utilità
        /// <summary>
        /// Esegue una serie di controlli in base ai campi della tabella
        /// </summary>
        private void Verifica() 
        {
            // Null or empty strings skip the check. The limits of 50, 15 and 250 match those
            // returned by GetLength. For example, a 51-character Utente throws before any SQL is
            // sent.
            if ((!string.IsNullOrEmpty(_Utente)) && (_Utente.Length > 50)) 
            {
                throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_Ditta)) && (_Ditta.Length > 15)) 
            {
                throw new Exception("Campo Ditta: la lunghezza eccede i 15 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_ValoreParametro)) && (_ValoreParametro.Length > 250)) 
            {
                throw new Exception("Campo ValoreParametro: la lunghezza eccede i 250 caratteri consentiti");
            }
        }

        /// <summary>
        /// Ritorna la dimensione della proprietà passata come nome
        /// </summary>
        public static int GetLength(string campo) 
        {
            // Matching is exact and case-sensitive. The int columns, and any name not listed,
            // return -1.
            if (campo == "Utente")
            {
                return 50;
            }
            if (campo == "Ditta")
            {
                return 15;
            }
            if (campo == "ValoreParametro")
            {
                return 250;
            }
            return -1;
		}


        /// <summary>
        /// The parameter order is ditta, utente, idparametro, which differs from the column order.
        /// All three filters are always added, even for null arguments. Returns the first match, or
        /// null when none match.
        /// </summary>
        public static ElencoParametriValori GetByUtenteDittaParametro(object par_ditta, object par_utente, object par_idparametro)
        {
            ElencoParametriValori_Query query = new ElencoParametriValori_Query();
            query.AddWhereUguale("Ditta", par_ditta);
            query.AddWhereUguale("Utente", par_utente);
            query.AddWhereUguale("IdParametro", par_idparametro);
            ElencoParametriValori_Collection arc = query.GetCollection();
            if (arc.Count > 0)
            {
                return arc[0];
            }
            else
            {
                return null;
            }
        }

        public static int GetMax()
        {
            // isnull turns the MAX of an empty table into 0 instead of NULL, so the typed read
            // below succeeds. For example, with keys 3 and 8 it returns 8, and with no rows it
            // returns 0.
            string query = "" +
                "   SELECT  " +
                "isnull(max( IdParametriValori ),0) AS massimo" +
                " FROM  ElencoParametriValori";

            System.Data.DataTable dtApp = TnetSql.ExecuteReader(query);
            // The single row and single column of the result hold the aggregate, read as an int.
            return dtApp.Rows[0].Field<int>(0);

        }

        /// <summary>
        /// Each filter is optional: an empty ditta or utente is skipped, and so is an idparametro
        /// of 0 or less. For example, ("D1", "", 5) filters only on Ditta and IdParametro, and ("",
        /// null, 0) returns the whole table.
        /// </summary>
        public static ElencoParametriValori_Collection GetAllByFiltri(string par_ditta, string par_utente, int par_idparametro)
        {
            ElencoParametriValori_Query query = new ElencoParametriValori_Query();
            if (!string.IsNullOrEmpty(par_ditta))
            {
                query.AddWhereUguale("Ditta", par_ditta);
            }
            if (!string.IsNullOrEmpty(par_utente))
            {
                query.AddWhereUguale("Utente", par_utente);
            }            
            if (par_idparametro > 0)
            {
                query.AddWhereUguale("IdParametro", (int)par_idparametro);
            }
            return query.GetCollection();
        }

        #endregion

        #region Struttura

        /// <summary>
        /// Column-name constants. VerificaOrdinamento uses them as its list of columns allowed in
        /// ORDER BY.
        /// </summary>
        public struct Columns
        {
            public const string IdParametriValori = "IdParametriValori";
            public const string Utente = "Utente";
            public const string Ditta = "Ditta";
            public const string IdParametro = "IdParametro";
            public const string ValoreParametro = "ValoreParametro";
        }
        #endregion
    }

    /// <summary>
    /// Strutura per l'immagazzinamento di una collezione di ElencoParametriValori
    /// </summary>
    [global::System.Serializable]
    public class ElencoParametriValori_Collection : List<ElencoParametriValori>
    {
        /// <summary>
        /// Set only by GetByDataReader from the totaleRigheQuery column of the first row; otherwise
        /// it stays 0.
        /// </summary>
        int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion

    #region ElencoParametriValori_Query
    ///<summary>
    ///Classe di utilità per estrarre una collezione di elementi di tipo ElencoParametriValori
    ///</summary>
    public class ElencoParametriValori_Query : EntityQuery
    {
        #region Costruttore
        /// <summary>
        /// The table is wrapped in a subquery aliased with its own name. The column-to-SqlDbType
        /// map is handed to the EntityQuery base class through ColumnCollectionSqldbtype, and it
        /// matches the types used in AddParameters.
        /// </summary>
        public ElencoParametriValori_Query()
        {            
            select = "SELECT * FROM (SELECT * FROM ElencoParametriValori) AS ElencoParametriValori";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM ElencoParametriValori) AS ElencoParametriValori";        

            EntityQuery_ColumnSqlDbType ecsbt = new EntityQuery_ColumnSqlDbType();
			ecsbt.Add("IdParametriValori", System.Data.SqlDbType.Int);
			ecsbt.Add("Utente", System.Data.SqlDbType.VarChar);
			ecsbt.Add("Ditta", System.Data.SqlDbType.VarChar);
			ecsbt.Add("IdParametro", System.Data.SqlDbType.Int);
			ecsbt.Add("ValoreParametro", System.Data.SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = ecsbt;
        }
        #endregion

        #region Metodi 
        ///<summary>
        ///Ritorna una collezione di elementi di tipo ElencoParametriValori
        ///</summary>
        public ElencoParametriValori_Collection GetCollection()
        {           
            // Runs the command built by the base class through GetByDataReader, so every returned
            // object has IsNew set to false.
            return ElencoParametriValori.GetByDataReader(GetSqlCommand());
        }

        ///<summary>
        ///Ritorna una collezione paginata di elementi di tipo ElencoParametriValori 
        ///</summary>
        ///<param name="numPagina">numero della pagina corrente</param>
		///<param name="dimPagina">dimensione della pagina</param>
		///<param name="ordineGriglia">colonne di ordinamento</param>
        public ElencoParametriValori_Collection GetCollectionPaged(int? numPagina ,int dimPagina,string ordineGriglia)
        {           
            // Same path for the paged command. TotaleRighePerPaginazione is filled only if that
            // command returns a totaleRigheQuery column.
            return ElencoParametriValori.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }
        #endregion
    }
    #endregion
}
