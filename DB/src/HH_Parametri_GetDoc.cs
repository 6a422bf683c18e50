/*
 * Maps rows of the SQL table HH_Parametri_GetDoc to objects and writes them back. All entity reads
 * go through GetByDataReader: GetAllCollection, GetAllCollection_Ord and the query class's
 * GetCollection and GetCollectionPaged call it directly, and GetByPk calls it through the query
 * class. GetByDataReader opens its own connection, turns each row into an object through
 * GetByReaderRow and takes a total row count from the first row. Writes depend on the IsNew flag:
 * Save inserts or updates. The insert and update commands are checked by Verifica first, then
 * filled by AddParameters from the ten fields. GetAllDatatable and GetAllDatatable_Ord return
 * plain DataTables through TnetSql instead.
 */
using System;
using System.Data;
using System.Data.SqlTypes;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Entity di tipo HH_Parametri_GetDoc
    /// </summary>
    public class HH_Parametri_GetDoc : EntityGeneric
    {

    #region "Fields"

        /// <summary>
        /// Nullable identity key. It stays null on a new object until Save stores the value
        /// returned by Insert, or until GetByReaderRow fills it from a row.
        /// </summary>
        private System.Nullable<int> _Id;
        /// <summary>
        /// Each of the seven string fields starts as "" from the constructor. Verifica caps each
        /// one at 255 characters, the same limit GetLength reports.
        /// </summary>
        private string _NomeTabDDTEmessi;
        private string _CampoCodClienteDDTEm;
        private string _CampoDataDDTEm;
        private string _CampoAnnoDDTEm;
        private string _CampoSerieDDTEm;
        private string _CampoNumeroDDTEm;
        private string _CartellaBaseLavoro;
        /// <summary>
        /// The nullable int fields are sent as DBNull by AddParameters when null, and the NN_
        /// properties read null as 0.
        /// </summary>
        private System.Nullable<int> _CodiceCategoria;
        private System.Nullable<int> _GiorniEstrazioneDocumenti;
        /// <summary>
        /// Decides whether Save inserts or updates. It is true after the constructor and false
        /// after GetByReaderRow or after Save has inserted the row.
        /// </summary>
        private bool _IsNew;

    #endregion

    #region "Properties"

        /// <summary>
        /// Setting Id does not change IsNew, so on a loaded object Update and Delete target
        /// whatever Id holds at that moment.
        /// </summary>
        public System.Nullable<int> Id
        { 
            get { return _Id; } 
            set { _Id = value; }
        }
        public string NomeTabDDTEmessi
        { 
            get { return _NomeTabDDTEmessi; } 
            set { _NomeTabDDTEmessi = value; }
        }
        public string CampoCodClienteDDTEm
        { 
            get { return _CampoCodClienteDDTEm; } 
            set { _CampoCodClienteDDTEm = value; }
        }
        public string CampoDataDDTEm
        { 
            get { return _CampoDataDDTEm; } 
            set { _CampoDataDDTEm = value; }
        }
        public string CampoAnnoDDTEm
        { 
            get { return _CampoAnnoDDTEm; } 
            set { _CampoAnnoDDTEm = value; }
        }
        public string CampoSerieDDTEm
        { 
            get { return _CampoSerieDDTEm; } 
            set { _CampoSerieDDTEm = value; }
        }
        public string CampoNumeroDDTEm
        { 
            get { return _CampoNumeroDDTEm; } 
            set { _CampoNumeroDDTEm = value; }
        }
        public string CartellaBaseLavoro
        { 
            get { return _CartellaBaseLavoro; } 
            set { _CartellaBaseLavoro = value; }
        }
        public System.Nullable<int> CodiceCategoria
        { 
            get { return _CodiceCategoria; } 
            set { _CodiceCategoria = value; }
        }
        public System.Nullable<int> GiorniEstrazioneDocumenti
        { 
            get { return _GiorniEstrazioneDocumenti; } 
            set { _GiorniEstrazioneDocumenti = value; }
        }
        /// <summary>
        /// Valore di Id. Se è null restituisce 0.
        /// </summary>
        public int NN_Id
        { 
            get
            {
                try
                {
                    // The nullable is boxed to object here, and a null value boxes to null, which
                    // Convert.ToInt32 turns into 0. For example, _Id null gives 0 and _Id 7 gives
                    // 7.
                    return Convert.ToInt32(_Id);
                }
                catch
                {
                    return 0;
                }
                
            } 
        }
        /// <summary>
        /// Valore di CodiceCategoria. Se è null restituisce 0.
        /// </summary>
        public int NN_CodiceCategoria
        { 
            get
            {
                try
                {
                    // Same conversion as NN_Id: a null CodiceCategoria boxes to null and reads as
                    // 0.
                    return Convert.ToInt32(_CodiceCategoria);
                }
                catch
                {
                    return 0;
                }
                
            } 
        }
        /// <summary>
        /// Valore di GiorniEstrazioneDocumenti. Se è null restituisce 0.
        /// </summary>
        public int NN_GiorniEstrazioneDocumenti
        { 
            get
            {
                try
                {
                    // A null GiorniEstrazioneDocumenti reads as 0, so callers cannot tell a
                    // missing value from an explicit zero.
                    return Convert.ToInt32(_GiorniEstrazioneDocumenti);
                }
                catch
                {
                    return 0;
                }
                
            } 
        }
        /// <summary>
        /// The public setter lets a caller set IsNew back to true on a loaded object. The next Save
        /// then inserts a new row and overwrites _Id with the new identity.
        /// </summary>
        public bool IsNew
        { 
            get { return _IsNew; } 
            set { _IsNew = value; }
        }
    #endregion

    #region "Costruttori"

        /// <summary>
        /// Strings start as "" rather than null, so unset strings are saved as empty strings, not
        /// DBNull. The three int fields stay null.
        /// </summary>
        public HH_Parametri_GetDoc()
        {
            _IsNew = true;
            _NomeTabDDTEmessi = "";
            _CampoCodClienteDDTEm = "";
            _CampoDataDDTEm = "";
            _CampoAnnoDDTEm = "";
            _CampoSerieDDTEm = "";
            _CampoNumeroDDTEm = "";
            _CartellaBaseLavoro = "";
        }

    #endregion

    #region "Metodi di Istanza"

        /// <summary>
        /// Si popola a partire dalla riga di un datareader o datarow
        /// </summary>
        private static HH_Parametri_GetDoc GetByReaderRow(SqlDataReader rd)
        {
            // The new object keeps its constructor defaults for any column that is DBNull: "" for
            // the strings and null for the ints.
            HH_Parametri_GetDoc objHH_Parametri_GetDoc = new HH_Parametri_GetDoc();
            // La condizione mi legge di volta in volta il campo del database corrente
            if (!(rd["Id"] == DBNull.Value))
            {
                // Every column is read by name. A result that lacks any of the ten columns makes
                // the reader indexer throw, and GetByDataReader rewraps that error.
                objHH_Parametri_GetDoc.Id = Convert.ToInt32(rd["Id"]);
            }
            if (!(rd["NomeTabDDTEmessi"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.NomeTabDDTEmessi = Convert.ToString(rd["NomeTabDDTEmessi"]);
            }
            if (!(rd["CampoCodClienteDDTEm"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CampoCodClienteDDTEm = Convert.ToString(rd["CampoCodClienteDDTEm"]);
            }
            if (!(rd["CampoDataDDTEm"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CampoDataDDTEm = Convert.ToString(rd["CampoDataDDTEm"]);
            }
            if (!(rd["CampoAnnoDDTEm"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CampoAnnoDDTEm = Convert.ToString(rd["CampoAnnoDDTEm"]);
            }
            if (!(rd["CampoSerieDDTEm"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CampoSerieDDTEm = Convert.ToString(rd["CampoSerieDDTEm"]);
            }
            if (!(rd["CampoNumeroDDTEm"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CampoNumeroDDTEm = Convert.ToString(rd["CampoNumeroDDTEm"]);
            }
            if (!(rd["CartellaBaseLavoro"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CartellaBaseLavoro = Convert.ToString(rd["CartellaBaseLavoro"]);
            }
            if (!(rd["CodiceCategoria"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
            }
            if (!(rd["GiorniEstrazioneDocumenti"] == DBNull.Value))
            {
                objHH_Parametri_GetDoc.GiorniEstrazioneDocumenti = Convert.ToInt32(rd["GiorniEstrazioneDocumenti"]);
            }
            // Marking the object as not new means Save on a loaded object issues an UPDATE by Id
            // instead of an INSERT.
            objHH_Parametri_GetDoc.IsNew = false;
            return objHH_Parametri_GetDoc;
        }

    #endregion

    #region "Metodi Statici"

        public static HH_Parametri_GetDoc_Collection GetAllCollection()
        {
            // The result has no totaleRigheQuery column, so the collection's
            // TotaleRighePerPaginazione stays 0.
            return GetByDataReader(new SqlCommand("SELECT * FROM HH_Parametri_GetDoc "));
        }

        public static HH_Parametri_GetDoc_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is joined into the SQL text, so VerificaOrdinamento runs first and throws
            // before any query is built if the text fails its pattern.
            return GetByDataReader(new SqlCommand("SELECT * FROM HH_Parametri_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns a DataTable from TnetSql instead of entity objects, so IsNew and the
            // constructor defaults do not apply to these rows.
            return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_GetDoc");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM HH_Parametri_GetDoc ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Ammette nell'ordinamento solo nomi di colonna, virgole e direzioni
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null or empty value skips the pattern check and is returned unchanged. The match
            // ignores case, so asc, ASC and Asc are treated alike.
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Campo ordinamento non valido");
            }
            return ColsOrder;
        }

        public static HH_Parametri_GetDoc_Collection GetByDataReader(SqlCommand cmd)
        {
            // The collection is created before the connection opens. It is returned empty when the
            // query yields no rows.
            HH_Parametri_GetDoc_Collection objCollectionHH_Parametri_GetDoc = new HH_Parametri_GetDoc_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            // The caller's command gets this new connection assigned, replacing any connection it
            // already had.
            cmd.Connection = cn;
            cn.Open();
            // Prima is true only until the first row is read, so the total is taken from that row
            // alone.
            bool Prima = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (Prima)
                    {
                        Prima = false;
                        // If the first row has no totaleRigheQuery column, or its value is not an
                        // int, the read throws here and the empty catch ignores it, leaving the
                        // total at 0.
                        try
                        {
                            //ottiene il totale dal primo risultato
                            objCollectionHH_Parametri_GetDoc.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    // Each row becomes a separate object with IsNew false.
                    objCollectionHH_Parametri_GetDoc.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sex)
            {
                // Both SqlException and every other error are rethrown as a plain Exception with
                // the same message and the original as inner exception. A caller catching
                // SqlException will therefore not catch these directly.
                throw new Exception(sex.Message, sex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The finally block closes the reader and disposes the connection on both the
                // success and the error path. rd is still null if ExecuteReader itself failed.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }
            return objCollectionHH_Parametri_GetDoc;
        }

        public static HH_Parametri_GetDoc GetByPk(object par_Id)
        {
            HH_Parametri_GetDoc_Query objHH_Parametri_GetDoc_Query = new HH_Parametri_GetDoc_Query();
            // Builds an equality filter on Id through the query class. par_Id is typed object, so
            // any value the query class accepts can be passed.
            objHH_Parametri_GetDoc_Query.AddWhereUguale("Id", par_Id);
            HH_Parametri_GetDoc_Collection objCollectionHH_Parametri_GetDoc = objHH_Parametri_GetDoc_Query.GetCollection();
            // Returns the first matching row, or null when none matches. If several rows shared an
            // Id, only the first would be returned.
            if (objCollectionHH_Parametri_GetDoc.Count > 0)
            {
                return objCollectionHH_Parametri_GetDoc[0];
            }
            return null;
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter p;
            if (_Id == null)
            {
                p = new SqlParameter("@Id", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@Id", _Id);
            }
            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            if (_NomeTabDDTEmessi == null)
            {
                p = new SqlParameter("@NomeTabDDTEmessi", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@NomeTabDDTEmessi", _NomeTabDDTEmessi);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CampoCodClienteDDTEm == null)
            {
                p = new SqlParameter("@CampoCodClienteDDTEm", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CampoCodClienteDDTEm", _CampoCodClienteDDTEm);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CampoDataDDTEm == null)
            {
                p = new SqlParameter("@CampoDataDDTEm", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CampoDataDDTEm", _CampoDataDDTEm);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CampoAnnoDDTEm == null)
            {
                p = new SqlParameter("@CampoAnnoDDTEm", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CampoAnnoDDTEm", _CampoAnnoDDTEm);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CampoSerieDDTEm == null)
            {
                p = new SqlParameter("@CampoSerieDDTEm", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CampoSerieDDTEm", _CampoSerieDDTEm);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CampoNumeroDDTEm == null)
            {
                p = new SqlParameter("@CampoNumeroDDTEm", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CampoNumeroDDTEm", _CampoNumeroDDTEm);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CartellaBaseLavoro == null)
            {
                p = new SqlParameter("@CartellaBaseLavoro", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CartellaBaseLavoro", _CartellaBaseLavoro);
            }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CodiceCategoria == null)
            {
                p = new SqlParameter("@CodiceCategoria", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
            }
            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            if (_GiorniEstrazioneDocumenti == null)
            {
                p = new SqlParameter("@GiorniEstrazioneDocumenti", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@GiorniEstrazioneDocumenti", _GiorniEstrazioneDocumenti);
            }
            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
        }

        public SqlCommand GetInsertCommand()
        {
            // Verifica runs first, so an over-length string throws before any command exists.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Id is not in the column list, so the database assigns it. The trailing SELECT
            // @@IDENTITY returns that value as the command's scalar result.
            cmd.CommandText = "INSERT INTO HH_Parametri_GetDoc(NomeTabDDTEmessi, CampoCodClienteDDTEm, CampoDataDDTEm, CampoAnnoDDTEm, CampoSerieDDTEm, CampoNumeroDDTEm, CartellaBaseLavoro, CodiceCategoria, GiorniEstrazioneDocumenti) VALUES (@NomeTabDDTEmessi, @CampoCodClienteDDTEm, @CampoDataDDTEm, @CampoAnnoDDTEm, @CampoSerieDDTEm, @CampoNumeroDDTEm, @CartellaBaseLavoro, @CodiceCategoria, @GiorniEstrazioneDocumenti) SELECT @@IDENTITY ";
                        return cmd;
        }

        /// <summary>
        /// Salva nel database _Id: eventuale valore di ritorno in caso di update
        /// </summary>
        public int Insert()
        {
            // The scalar from ExecuteScalar is turned into text and parsed. For example, an
            // identity of 42 becomes "42" and then 42.
            return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
        }

        public SqlCommand GetUpdateCommand()
        {
            // Validation runs again here, because an update writes the same string columns as an
            // insert.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Every column except Id is overwritten from the current field values, and the row is
            // chosen by @Id.
            cmd.CommandText = "UPDATE HH_Parametri_GetDoc SET NomeTabDDTEmessi = @NomeTabDDTEmessi,CampoCodClienteDDTEm = @CampoCodClienteDDTEm,CampoDataDDTEm = @CampoDataDDTEm,CampoAnnoDDTEm = @CampoAnnoDDTEm,CampoSerieDDTEm = @CampoSerieDDTEm,CampoNumeroDDTEm = @CampoNumeroDDTEm,CartellaBaseLavoro = @CartellaBaseLavoro,CodiceCategoria = @CodiceCategoria,GiorniEstrazioneDocumenti = @GiorniEstrazioneDocumenti WHERE Id = @Id";
            return cmd;
        }

        /// <summary>
        /// Salva nel database _Id: eventuale valore di ritorno in caso di update
        /// </summary>
        public int Update()
        {
            // Returns whatever TnetSql.ExecuteNonQuery yields. Neither _Id nor IsNew is changed.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            // Only @Id is added and Verifica is not called, because the delete uses nothing but
            // the key.
            SqlCommand cmd = new SqlCommand();
            SqlParameter p;
            if (_Id == null)
            {
                p = new SqlParameter("@Id", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@Id", _Id);
            }
            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            // Removes the rows whose Id equals the object's current _Id.
            cmd.CommandText = "DELETE HH_Parametri_GetDoc WHERE Id = @Id";
            return cmd;
        }

        public int Delete()
        {
            // After the delete, IsNew and the fields keep their values. Calling Save afterwards
            // would issue an UPDATE against the removed Id.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Se è nuovo fa una insert, se non lo è fa update
        /// </summary>
        public void Save()
        {
            // After an insert, _Id holds the new identity and IsNew is false, so a second Save
            // updates that same row instead of inserting again.
            if (IsNew)
            {
                _Id = Insert();
                _IsNew = false;
            }
            else
            {
                Update();
            }
        }

        /// <summary>
        /// Restituisce il comando relativo al metodo save
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Branches on IsNew like Save but only builds the command. Unlike Save, it does not
            // set _Id or IsNew after the caller runs it.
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
        /// Verifica di congruità dei campi
        /// </summary>
        private void Verifica()
        {
            // Checks only the length of the seven strings: null or empty values are skipped and
            // the int fields are not checked. For example, 255 characters pass and 256 throw a
            // plain Exception naming the field.
            if (!string.IsNullOrEmpty(_NomeTabDDTEmessi))
            {
                if (_NomeTabDDTEmessi.Length > 255)
                {
                    throw new Exception("Campo NomeTabDDTEmessi: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoCodClienteDDTEm))
            {
                if (_CampoCodClienteDDTEm.Length > 255)
                {
                    throw new Exception("Campo CampoCodClienteDDTEm: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoDataDDTEm))
            {
                if (_CampoDataDDTEm.Length > 255)
                {
                    throw new Exception("Campo CampoDataDDTEm: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoAnnoDDTEm))
            {
                if (_CampoAnnoDDTEm.Length > 255)
                {
                    throw new Exception("Campo CampoAnnoDDTEm: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoSerieDDTEm))
            {
                if (_CampoSerieDDTEm.Length > 255)
                {
                    throw new Exception("Campo CampoSerieDDTEm: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoNumeroDDTEm))
            {
                if (_CampoNumeroDDTEm.Length > 255)
                {
                    throw new Exception("Campo CampoNumeroDDTEm: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CartellaBaseLavoro))
            {
                if (_CartellaBaseLavoro.Length > 255)
                {
                    throw new Exception("Campo CartellaBaseLavoro: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
        }

        /// <summary>
        /// Restituisce la lunghezza massima prevista per i campi di tipo stringa, -1 altrimenti
        /// </summary>
        public static int GetLength(string campo)
        {
            // Uses an exact, case-sensitive match. It returns 255 for the seven string columns,
            // the same limit Verifica enforces, and -1 for Id, CodiceCategoria,
            // GiorniEstrazioneDocumenti and any unknown name.
            if (campo == "NomeTabDDTEmessi")
            {
                return 255;
            }
            if (campo == "CampoCodClienteDDTEm")
            {
                return 255;
            }
            if (campo == "CampoDataDDTEm")
            {
                return 255;
            }
            if (campo == "CampoAnnoDDTEm")
            {
                return 255;
            }
            if (campo == "CampoSerieDDTEm")
            {
                return 255;
            }
            if (campo == "CampoNumeroDDTEm")
            {
                return 255;
            }
            if (campo == "CartellaBaseLavoro")
            {
                return 255;
            }
            return -1;
        }

    #endregion

        /// <summary>
        /// Struttura contenente i nomi dei campi, utilizzabile all'occorrenza al posto di utilizzare stringhe cablate
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// These constants use the same spellings as the column keys read in GetByReaderRow and
            /// listed in the query class's column map.
            /// </summary>
            public const string Id = "Id";
            public const string NomeTabDDTEmessi = "NomeTabDDTEmessi";
            public const string CampoCodClienteDDTEm = "CampoCodClienteDDTEm";
            public const string CampoDataDDTEm = "CampoDataDDTEm";
            public const string CampoAnnoDDTEm = "CampoAnnoDDTEm";
            public const string CampoSerieDDTEm = "CampoSerieDDTEm";
            public const string CampoNumeroDDTEm = "CampoNumeroDDTEm";
            public const string CartellaBaseLavoro = "CartellaBaseLavoro";
            public const string CodiceCategoria = "CodiceCategoria";
            public const string GiorniEstrazioneDocumenti = "GiorniEstrazioneDocumenti";
        }
}

    /// <summary>
    /// Collection di HH_Parametri_GetDoc
    /// </summary>
    [Serializable()]
    public class HH_Parametri_GetDoc_Collection : List<HH_Parametri_GetDoc>
    {
        /// <summary>
        /// Defaults to 0. It is set only by GetByDataReader, from the first row's totaleRigheQuery
        /// value.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public HH_Parametri_GetDoc_Collection() : base()
        {
        }

        /// <summary>
        /// se la query a db viene paginata allora indica il numero totale di righe di tutte le pagine, non solo di quella letta
        /// </summary>
        public int TotaleRighePerPaginazione 
        { 
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    
    
    }

    /// <summary>
    /// Classe di query per l'entity HH_Parametri_GetDoc
    /// </summary>
    public class HH_Parametri_GetDoc_Query : EntityQuery
    {
        public HH_Parametri_GetDoc_Query() : base()
        {
            // Wraps the table in a derived table aliased with the table's own name. selectTop1
            // limits the inner query to a single row.
            select = "SELECT * FROM (SELECT * FROM HH_Parametri_GetDoc) AS HH_Parametri_GetDoc";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM HH_Parametri_GetDoc) AS HH_Parametri_GetDoc";

            // Maps each of the ten columns to a SqlDbType, the same types AddParameters uses. The
            // map is handed to the base class through ColumnCollectionSqldbtype.
            EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
            col.Add("Id", SqlDbType.Int);
            col.Add("NomeTabDDTEmessi", SqlDbType.VarChar);
            col.Add("CampoCodClienteDDTEm", SqlDbType.VarChar);
            col.Add("CampoDataDDTEm", SqlDbType.VarChar);
            col.Add("CampoAnnoDDTEm", SqlDbType.VarChar);
            col.Add("CampoSerieDDTEm", SqlDbType.VarChar);
            col.Add("CampoNumeroDDTEm", SqlDbType.VarChar);
            col.Add("CartellaBaseLavoro", SqlDbType.VarChar);
            col.Add("CodiceCategoria", SqlDbType.Int);
            col.Add("GiorniEstrazioneDocumenti", SqlDbType.Int);
            ColumnCollectionSqldbtype = col;
        }

        /// <summary>
        /// Restituisce una collection generica, in base alle clausole specificate
        /// </summary>
        /// <returns></returns>
        public HH_Parametri_GetDoc_Collection GetCollection()
        {
            // GetSqlCommand, from the base EntityQuery, builds the command; its rows are then read
            // through the shared GetByDataReader.
            return HH_Parametri_GetDoc.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Restituisce una collection generica, in base alle clausole specificate, applicando la paginazione
        /// </summary>
        /// <param name="numPagina"></param>
        /// <param name="dimPagina"></param>
        /// <param name="ordineGriglia">nel formato "campo ordinamento asc|desc"</param>
        /// <returns></returns>
        public HH_Parametri_GetDoc_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // The paged command comes from the base class. If its result carries a
            // totaleRigheQuery column, the collection's total counts the rows of all pages, not
            // just this page.
            return HH_Parametri_GetDoc.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

}
