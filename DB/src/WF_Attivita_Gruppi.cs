/*
 * Maps rows of the WF_Attivita_Gruppi table, keyed by wmc_codice plus CodGruppo and carrying a
 * one-character Permesso, to objects and back. Reads run a SqlCommand through GetByDataReader,
 * which turns each row into an object via GetByReaderRow and marks it as not new. Writes build
 * parameterized INSERT, UPDATE or DELETE commands from the fields, after Verifica checks lengths
 * for insert and update. Save and GetSaveCommand pick insert or update from IsNew.
 * GetAllCollection_ByAttivita lists every group with its permission for one activity through
 * GetByDataReaderPersonalizzato, and the collection's SaveCollection replaces an activity's rows
 * by passing one delete plus one insert per item to TnetSql.ExecuteTransaction.
 */
using System;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using System.Data.Sql;
using System.Data;
using System.Collections.Generic;

namespace DB
{	
    //Entity
    public class WF_Attivita_Gruppi_Validation
    {//Presente per evitare problemi in VS2008 con CreateTypedFilesForDataNemespace
    }
    public class WF_Attivita_Gruppi : EntityGeneric
    {

        #region  Fields
        /// <summary>
        /// Null until set or read from a non-null column; AddParameters and GetDeleteCommand send a
        /// null key as DBNull.Value.
        /// </summary>
        private  System.Nullable <int>_wmc_codice; 
        private String _CodGruppo;
        private String _Permesso;
        private Boolean _IsNew ;
        #endregion

        #region Properties
        public System.Nullable<int> wmc_codice
        {
            get { return _wmc_codice; }
            set { _wmc_codice = value; }
        }
        public String CodGruppo
        {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }
        public String Permesso
        {
            get { return _Permesso; }
            set { _Permesso = value; }
        }
        /// <summary>
        /// Reads the nullable key as a plain int: a null key gives 0, because Convert.ToInt32 of a
        /// null object returns 0, and any conversion failure is also turned into 0.
        /// </summary>
        public int NN_wmc_codice
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_wmc_codice);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region Costruttori
        /// <summary>
        /// New objects start with IsNew true, so a first Save inserts them, and with Permesso "N",
        /// so an unset permission is written as "N" rather than DBNull.
        /// </summary>
        public WF_Attivita_Gruppi() { 
            _IsNew = true;
            _Permesso = "N";
        }
        /// <summary>
        /// Copies the wmc_codice, CodGruppo and Permesso columns of the reader's current row into a
        /// new object; a DBNull column leaves the field at its constructor value, so a null
        /// Permesso stays "N". IsNew is cleared so a later Save updates. The reader must expose all
        /// three column names, or the indexer throws.
        /// </summary>
        private  static WF_Attivita_Gruppi GetByReaderRow(SqlDataReader rd)
        {
           WF_Attivita_Gruppi ClsRecord = new WF_Attivita_Gruppi();
           if (rd["wmc_codice"] != DBNull.Value)
           {
             ClsRecord.wmc_codice=Convert.ToInt32(rd["wmc_codice"]);
           }
           if (rd["CodGruppo"] != DBNull.Value)
           {
             ClsRecord.CodGruppo=Convert.ToString(rd["CodGruppo"]);
           }
           if (rd["Permesso"] != DBNull.Value)
           {
             ClsRecord.Permesso=Convert.ToString(rd["Permesso"]);
           }
              ClsRecord._IsNew = false;

            return ClsRecord;
        }
        /// <summary>
        /// The ORDER BY text is concatenated into the SQL, so it is accepted only when it matches
        /// the TnetSql.ORDINAMENTO_COLONNE pattern, ignoring case; otherwise an ArgumentException
        /// is thrown before any command is built. Null or empty text is returned without a check.
        /// </summary>
        private static String VerificaOrdinamento(String ColsOrder)
        {
            if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            return ColsOrder;
        }
        public static WF_Attivita_Gruppi_Collection GetAllCollection()
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM WF_Attivita_Gruppi ");
            return GetByDataReader(cmd);
        }
        public static WF_Attivita_Gruppi_Collection GetAllCollection_Ord(String ColsOrder)
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM WF_Attivita_Gruppi ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// Returns the rows as a DataTable from TnetSql.ExecuteReader, with no entity objects and
        /// no paging total.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM WF_Attivita_Gruppi");
        }
        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM WF_Attivita_Gruppi ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        /// <summary>
        /// Runs any command whose result has the three entity columns, on a new connection from
        /// TnetSql.ConnectionString that replaces the command's own Connection, and builds one
        /// object per row in result order. An empty result gives an empty collection with
        /// TotaleRighePerPaginazione 0.
        /// </summary>
        public static WF_Attivita_Gruppi_Collection GetByDataReader(SqlCommand cmd)
        {
            WF_Attivita_Gruppi_Collection ClsRecordCollection = new WF_Attivita_Gruppi_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            // Open comes before the try, so a failing Open reaches the caller without the wrapping
            // below.
            cn.Open();
            bool Primariga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is probed for a totaleRigheQuery column. When the column
                    // is missing or is not an int, the exception is swallowed and the total stays
                    // 0, so plain SELECTs go through the same path.
                    if (Primariga)
                    {
                        Primariga = false;
                        try
                        {
                            // provo a verificare se la stored prevede la paginazione

                            ClsRecordCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    ClsRecordCollection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // Both catches rethrow as a plain Exception with the same message and the original
                // as InnerException, so callers see Exception rather than SqlException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is null here if ExecuteReader itself failed; it is closed before the
                // connection.
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                cn.Close();
                cn.Dispose();
            }

            return ClsRecordCollection;
        }


        /// <summary>
        /// Looks up one row by the composite key through WF_Attivita_Gruppi_Query, adding one
        /// equality condition per key part, and returns the first object found or null when none
        /// matches.
        /// </summary>
        public static WF_Attivita_Gruppi GetByPk(
					Object par_wmc_codice,
					Object par_CodGruppo
)
        {
            WF_Attivita_Gruppi_Query q = new WF_Attivita_Gruppi_Query();
            q.AddWhereUguale("wmc_codice", par_wmc_codice);
            q.AddWhereUguale("CodGruppo", par_CodGruppo);
            WF_Attivita_Gruppi_Collection ClsRecordCollection = q.GetCollection();
            if (ClsRecordCollection.Count > 0)
            {
                return ClsRecordCollection[0];
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region De(Serializzazione)
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par_wmc_codice;
            if (!_wmc_codice.HasValue)
            {
                par_wmc_codice = new SqlParameter("@wmc_codice", DBNull.Value);
            }
            else
            {
                par_wmc_codice = new SqlParameter("@wmc_codice", _wmc_codice);
            }
            par_wmc_codice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_wmc_codice);
            SqlParameter par_CodGruppo;
            if (_CodGruppo == null)
            {
                par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            }
            else
            {
                par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            }
            par_CodGruppo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodGruppo);
            SqlParameter par_Permesso;
            if (_Permesso == null)
            {
                par_Permesso = new SqlParameter("@Permesso", DBNull.Value);
            }
            else
            {
                par_Permesso = new SqlParameter("@Permesso", _Permesso);
            }
            par_Permesso.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Permesso);
        }
        /// <summary>
        /// Verifica runs first, so an over-long field throws here before any SQL is built;
        /// SaveCollection therefore gets the error while it is still collecting commands.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO WF_Attivita_Gruppi(wmc_codice, CodGruppo, Permesso) VALUES (@wmc_codice, @CodGruppo, @Permesso)";
            return cmd;
        }
        public int  Insert()
        {
            SqlCommand cmd = GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Only Permesso is changed. The row is located by the object's current key fields, so
        /// changing wmc_codice or CodGruppo on a loaded object makes Update target the row with the
        /// new key.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE WF_Attivita_Gruppi SET Permesso = @Permesso WHERE wmc_codice = @wmc_codice AND CodGruppo = @CodGruppo";
            return cmd;
        }
        public int  Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Needs only the two key parameters and skips Verifica.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_wmc_codice;
            if (!_wmc_codice .HasValue)
            {
                par_wmc_codice = new SqlParameter("@wmc_codice", DBNull.Value);
            }
            else
            {
                par_wmc_codice = new SqlParameter("@wmc_codice", _wmc_codice );
            }
            par_wmc_codice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_wmc_codice);
            SqlParameter par_CodGruppo;
            if (_CodGruppo == null)
            {
                par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            }
            else
            {
                par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            }
            par_CodGruppo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodGruppo);
            cmd.CommandText = "DELETE WF_Attivita_Gruppi WHERE wmc_codice = @wmc_codice AND CodGruppo = @CodGruppo";
            return cmd;
        }
        public int Delete()
        {
            SqlCommand cmd = GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// IsNew decides the statement: it is true from the constructor, false for objects built by
        /// GetByReaderRow, and the caller can set it. The int returned by Insert or Update is
        /// discarded.
        /// </summary>
        public void  Save()
        {
            if (this.IsNew)
            {
                Insert();
            }
            else
            {
                Update();
            }
        }
        public SqlCommand  GetSaveCommand()
        {
            if (this.IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }
        #endregion
        #region Validazione
        /// <summary>
        /// Checks lengths on non-empty values only: CodGruppo may have up to 50 characters and
        /// Permesso up to 1, so a 51-character CodGruppo or a Permesso of "SN" throws. wmc_codice
        /// is not checked.
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50)
            {
                throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_Permesso) && _Permesso.Length > 1)
            {
                throw new Exception("Campo Permesso: la lunghezza eccede i 1 caratteri consentiti");
            }
        }
        /// <summary>
        /// Returns the limits Verifica enforces for a column name, matched case-sensitively, and -1
        /// for any other name, including wmc_codice.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "CodGruppo") { return 50; }
            if (campo == "Permesso") { return 1; }
            return -1;
        }
        #endregion

        public struct Columns
        {
            public const string wmc_codice = "wmc_codice";
            public const string CodGruppo = "CodGruppo";
            public const string Permesso = "Permesso";
        }




        /// <summary>
        /// aggiunge informazioni sulle descrizioni dei gruppi;
        /// queste info sono gestite come campi da cercare con il metodo GetByDataReaderPersonalizzato
        /// </summary>
        private String _GruppoDescrizione = "";
        public String GruppoDescrizione
        {
            get
            {
                return _GruppoDescrizione;
            }
            set
            {
                _GruppoDescrizione = value;
            }
        }

        /// <summary>
        /// Works like GetByDataReader, but the result must also contain a DescrizioneEstesa column,
        /// which is copied into GruppoDescrizione when not null. A null description leaves the
        /// initial empty string. A result without that column makes the indexer throw, and the
        /// error is rethrown wrapped.
        /// </summary>
        public static WF_Attivita_Gruppi_Collection GetByDataReaderPersonalizzato(SqlCommand cmd)
        {
            WF_Attivita_Gruppi_Collection ClsRecordCollection = new WF_Attivita_Gruppi_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            bool Primariga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (Primariga)
                    {
                        Primariga = false;
                        try
                        {
                            // provo a verificare se la stored prevede la paginazione
                            ClsRecordCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    // analizzo i dati e li porto nel record specifico
                    WF_Attivita_Gruppi rec = WF_Attivita_Gruppi.GetByReaderRow(rd);

                    if (rd["DescrizioneEstesa"] != DBNull.Value)
                    {
                        rec.GruppoDescrizione = Convert.ToString(rd["DescrizioneEstesa"]);
                    }

                    ClsRecordCollection.Add(rec);
                }
            }
            catch (SqlException ex)
            {
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                cn.Close();
                cn.Dispose();
            }

            return ClsRecordCollection;
        }


        /// <summary>
        /// visualizza l'elenco di tutti i gruppi con il permesso configurato per l'attività indicata
        /// </summary>
        /// <param name="codAttivita"></param>
        /// <returns></returns>
        public static WF_Attivita_Gruppi_Collection GetAllCollection_ByAttivita(Object codAttivita)
        {
            SqlCommand cmd = new SqlCommand();
            // Groups come from Gruppi_Anagrafe through a LEFT OUTER JOIN whose ON clause also
            // filters by activity. Groups with no row for this activity are therefore still
            // listed, with Permesso 'N' from ISNULL and a null wmc_codice. Moving that filter into
            // a WHERE clause would drop those groups.
            string commandSQL =
@"   SELECT  Gruppi_Anagrafe.CodGruppo, Gruppi_Anagrafe.DescrizioneEstesa, ISNULL ( WF_Attivita_Gruppi.Permesso,'N') as Permesso ,WF_Attivita_Gruppi.wmc_Codice" + ' ' +
@" FROM         Gruppi_Anagrafe LEFT OUTER JOIN" + ' ' +
@"  WF_Attivita_Gruppi ON Gruppi_Anagrafe.CodGruppo = WF_Attivita_Gruppi.CodGruppo" + ' ' +
@" and    (WF_Attivita_Gruppi.wmc_codice = @wmc_codice)    order by WF_Attivita_Gruppi.CodGruppo ";
            cmd.CommandText = commandSQL;
            // The objects returned for groups without a row keep wmc_codice null and have IsNew
            // false, like every object built by GetByReaderRow.
            cmd.Parameters.Add("@wmc_codice", SqlDbType.Int).Value = codAttivita;
            return GetByDataReaderPersonalizzato(cmd);
        }

        
    }
    [Serializable()]
    public class WF_Attivita_Gruppi_Collection : List<WF_Attivita_Gruppi>
    {
        /// <summary>
        /// In caso di utilizzo di stored che prevedono la paginazione 
        /// memorizza il numero totale di righe che rispondrebbero senza paginazione
        /// </summary>
        private int _totaleRighePerPaginazione;
        public WF_Attivita_Gruppi_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }

        /// <summary>
        /// sostituisce in un'unica transazione i gruppi dell'attività con quelli della collection
        /// </summary>
        /// <param name="IdAttivita"></param>
        public void SaveCollection(int IdAttivita)
        {
            // Collects one DELETE for all of the activity's rows, then one INSERT per item, in
            // that order, and passes the batch to TnetSql.ExecuteTransaction. IsNew is ignored,
            // and each item's wmc_codice is overwritten with IdAttivita. Because GetInsertCommand
            // runs Verifica, an invalid item throws before the batch is executed. An empty
            // collection yields a batch holding only the delete.
            TnetSqlCommandCollection cmd = new TnetSqlCommandCollection();

            SqlCommand c = new SqlCommand();
            SqlParameter par_wmc_codice = new SqlParameter("@wmc_codice", IdAttivita);
            par_wmc_codice.SqlDbType = SqlDbType.Int;


            // The delete is added first so that the inserts do not meet rows with the same key
            // left from before.
            c.CommandText = "DELETE WF_Attivita_Gruppi WHERE wmc_codice = @wmc_codice";
            c.Parameters.Add(par_wmc_codice);
            cmd.AddCommand(c);


            foreach (WF_Attivita_Gruppi item in this)
            {
                item.wmc_codice = IdAttivita;
                cmd.AddCommand(item.GetInsertCommand());
            }

            TnetSql.ExecuteTransaction(cmd);
        }
    }
}
