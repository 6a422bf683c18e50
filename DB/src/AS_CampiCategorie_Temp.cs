/*
 * Maps rows of the AS_CampiCategorie_Temp SQL Server table to objects and back: each row becomes
 * an AS_CampiCategorie_Temp instance with nullable fields, and lists of them travel in
 * AS_CampiCategorie_Temp_Collection. Reads go through GetByDataReader, which runs a SqlCommand on
 * a fresh connection from TnetSql.ConnectionString and turns each row into an object via
 * GetByReaderRow, marking it as not new. Writes build parameterized commands from the same field
 * set through AddParameters; Insert and Update first run Verifica to enforce string length limits,
 * while Delete binds only the composite key instid plus NumCampo_Cat. The IsNew flag links both
 * sides: Save inserts objects created in code and updates objects loaded from the database.
 */
namespace DB
{
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.Collections.Generic;
    using System.Data.OleDb;
    using System.Text.RegularExpressions;
    
    public class AS_CampiCategorie_Temp : EntityGeneric
    {
        /// <summary>
        /// Column names as constants, identical to the SQL column names written by hand in the
        /// SELECT, INSERT, UPDATE and DELETE text below; GetByPk passes them to the query builder
        /// so its WHERE conditions name the real columns.
        /// </summary>
        public struct Columns
        {
            public const string instid = "instid";
            public const string NumCampo_Cat = "NumCampo_Cat";
            public const string Posizione_Cat = "Posizione_Cat";
            public const string CodTabella_Cat = "CodTabella_Cat";
            public const string CodCampo_Cat = "CodCampo_Cat";
            public const string CodGruppo_Cat = "CodGruppo_Cat";
            public const string Tipo_Cat = "Tipo_Cat";
            public const string Lunghezza_Cat = "Lunghezza_Cat";
            public const string NomeTabellaBaseProvienienza_Cat = "NomeTabellaBaseProvienienza_Cat";
            public const string ChiavePrimaria_Cat = "ChiavePrimaria_Cat";
            public const string Descrizione_Cat = "Descrizione_Cat";
            public const string CodCampo_TD = "CodCampo_TD";
            public const string Descrizione_TD = "Descrizione_TD";
            public const string Tipo_TD = "Tipo_TD";
            public const string Lunghezza_TD = "Lunghezza_TD";
            public const string ProgressivoNumerico_TD = "ProgressivoNumerico_TD";
            public const string ProgressivoDataDa_TD = "ProgressivoDataDa_TD";
            public const string ProgressivoDataA_TD = "ProgressivoDataA_TD";
        }
        #region Fields
        // Fields
        private System.Nullable<int> _instid;
        /// <summary>
        /// Second half of the composite key with _instid; the UPDATE and DELETE commands match rows
        /// on both, and the constructor gives neither a default, so both stay null until set or
        /// loaded.
        /// </summary>
        private System.Nullable<int> _NumCampo_Cat;
        private System.Nullable<int> _Posizione_Cat;
        private System.Nullable<int> _CodTabella_Cat;
        private System.Nullable<int> _CodCampo_Cat;
        private System.Nullable<int> _CodGruppo_Cat;
        /// <summary>
        /// This field, _ChiavePrimaria_Cat, _Tipo_TD and the three Progressivo..._TD fields are
        /// limited by Verifica to one character; the constructor gives each a single-letter value.
        /// </summary>
        private string _Tipo_Cat;
        /// <summary>
        /// Lengths are short so they bind as SqlDbType.SmallInt in AddParameters; when loaded,
        /// Convert.ToInt16 throws OverflowException for a stored value outside -32768..32767.
        /// </summary>
        private System.Nullable<short> _Lunghezza_Cat;
        private string _NomeTabellaBaseProvienienza_Cat;
        private string _ChiavePrimaria_Cat;
        private string _Descrizione_Cat;
        private System.Nullable<int> _CodCampo_TD;
        private string _Descrizione_TD;
        private string _Tipo_TD;
        private System.Nullable<short> _Lunghezza_TD;
        private string _ProgressivoNumerico_TD;
        private string _ProgressivoDataDa_TD;
        private string _ProgressivoDataA_TD;
        /// <summary>
        /// True after the constructor, false after GetByReaderRow or after Save has inserted; Save
        /// and GetSaveCommand pick INSERT or UPDATE from it.
        /// </summary>
        private bool _IsNew;
        #endregion
        #region Proprietà
        // Properties
        public System.Nullable<int> instid
        {
            get
            {
                return _instid;
            }
            set
            {
                _instid = value;
            }
        }
        
        public System.Nullable<int> NumCampo_Cat
        {
            get
            {
                return _NumCampo_Cat;
            }
            set
            {
                _NumCampo_Cat = value;
            }
        }
        
        public System.Nullable<int> Posizione_Cat
        {
            get
            {
                return _Posizione_Cat;
            }
            set
            {
                _Posizione_Cat = value;
            }
        }
        
        public System.Nullable<int> CodTabella_Cat
        {
            get
            {
                return _CodTabella_Cat;
            }
            set
            {
                _CodTabella_Cat = value;
            }
        }
        
        public System.Nullable<int> CodCampo_Cat
        {
            get
            {
                return _CodCampo_Cat;
            }
            set
            {
                _CodCampo_Cat = value;
            }
        }
        
        public System.Nullable<int> CodGruppo_Cat
        {
            get
            {
                return _CodGruppo_Cat;
            }
            set
            {
                _CodGruppo_Cat = value;
            }
        }
        
        public string Tipo_Cat
        {
            get
            {
                return _Tipo_Cat;
            }
            set
            {
                _Tipo_Cat = value;
            }
        }
        
        public System.Nullable<short> Lunghezza_Cat
        {
            get
            {
                return _Lunghezza_Cat;
            }
            set
            {
                _Lunghezza_Cat = value;
            }
        }
        
        public string NomeTabellaBaseProvienienza_Cat
        {
            get
            {
                return _NomeTabellaBaseProvienienza_Cat;
            }
            set
            {
                _NomeTabellaBaseProvienienza_Cat = value;
            }
        }
        
        public string ChiavePrimaria_Cat
        {
            get
            {
                return _ChiavePrimaria_Cat;
            }
            set
            {
                _ChiavePrimaria_Cat = value;
            }
        }
        
        public string Descrizione_Cat
        {
            get
            {
                return _Descrizione_Cat;
            }
            set
            {
                _Descrizione_Cat = value;
            }
        }
        
        public System.Nullable<int> CodCampo_TD
        {
            get
            {
                return _CodCampo_TD;
            }
            set
            {
                _CodCampo_TD = value;
            }
        }
        
        public string Descrizione_TD
        {
            get
            {
                return _Descrizione_TD;
            }
            set
            {
                _Descrizione_TD = value;
            }
        }
        
        public string Tipo_TD
        {
            get
            {
                return _Tipo_TD;
            }
            set
            {
                _Tipo_TD = value;
            }
        }
        
        public System.Nullable<short> Lunghezza_TD
        {
            get
            {
                return _Lunghezza_TD;
            }
            set
            {
                _Lunghezza_TD = value;
            }
        }
        
        public string ProgressivoNumerico_TD
        {
            get
            {
                return _ProgressivoNumerico_TD;
            }
            set
            {
                _ProgressivoNumerico_TD = value;
            }
        }
        
        public string ProgressivoDataDa_TD
        {
            get
            {
                return _ProgressivoDataDa_TD;
            }
            set
            {
                _ProgressivoDataDa_TD = value;
            }
        }

        public string ProgressivoDataA_TD
        {
            get
            {
                return _ProgressivoDataA_TD;
            }
            set
            {
                _ProgressivoDataA_TD = value;
            }
        }

        /// <summary>
        /// The NN_ properties give non-nullable views of the nullable fields: boxing a null int?
        /// yields a null object and Convert.ToInt32(null) returns 0, so a null _instid reads as 0
        /// and a value of 7 reads as 7. The catch also maps any conversion failure to 0, so here 0
        /// cannot be told apart from a missing value.
        /// </summary>
        public int NN_instid
        {
            get { try { return Convert.ToInt32(_instid); } catch { return (int)0; } }
        }

        public int NN_NumCampo_Cat
        {
            get { try { return Convert.ToInt32(_NumCampo_Cat); } catch { return (int)0; } }
        }

        public int NN_Posizione_Cat
        {
            get { try { return Convert.ToInt32(_Posizione_Cat); } catch { return (int)0; } }
        }

        public int NN_CodTabella_Cat
        {
            get { try { return Convert.ToInt32(_CodTabella_Cat); } catch { return (int)0; } }
        }

        public int NN_CodCampo_Cat
        {
            get { try { return Convert.ToInt32(_CodCampo_Cat); } catch { return (int)0; } }
        }

        public int NN_CodGruppo_Cat
        {
            get { try { return Convert.ToInt32(_CodGruppo_Cat); } catch { return (int)0; } }
        }

        /// <summary>
        /// Same pattern through Convert.ToInt16 for the smallint length; a null _Lunghezza_Cat
        /// reads as (short)0.
        /// </summary>
        public short NN_Lunghezza_Cat
        {
            get { try { return Convert.ToInt16(_Lunghezza_Cat); } catch { return (short)0; } }
        }

        public int NN_CodCampo_TD
        {
            get { try { return Convert.ToInt32(_CodCampo_TD); } catch { return (int)0; } }
        }

        public short NN_Lunghezza_TD
        {
            get { try { return Convert.ToInt16(_Lunghezza_TD); } catch { return (short)0; } }
        }
        
        
        // Used for tracking new objects
        public bool IsNew
        {
            // The public setter lets a caller force the next Save to INSERT (true) or UPDATE
            // (false); a wrong value makes Save issue the other statement for the same key.
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #endregion
        #region Costruttori
        // Constructors
        public AS_CampiCategorie_Temp()
        {
            // A new object starts as new so Save inserts it. The defaults below give every non-key
            // column a value, while instid and NumCampo_Cat stay null and go out as DBNull unless
            // set before Insert. GetByReaderRow starts from this constructor, so a DBNull column
            // in a row leaves the default here (for example Tipo_Cat stays "A") rather than null.
            _IsNew = true;
            _Posizione_Cat = 0;
            _CodTabella_Cat = 0;
            _CodCampo_Cat = 0;
            _CodGruppo_Cat = 0;
            _Tipo_Cat = "A";
            _Lunghezza_Cat = 0;
            _NomeTabellaBaseProvienienza_Cat = "";
            _ChiavePrimaria_Cat = "N";
            _Descrizione_Cat = "";
            _CodCampo_TD = 0;
            _Descrizione_TD = "";
            _Tipo_TD = "A";
            _Lunghezza_TD = 0;
            _ProgressivoNumerico_TD = "N";
            _ProgressivoDataDa_TD = "N";
            _ProgressivoDataA_TD = "N";
        }
        #endregion
        #region Comandi specifici
        // Load di un oggetto dalla riga corrente di un SqlDataReader
        private static AS_CampiCategorie_Temp GetByReaderRow(SqlDataReader rd)
        {
            // Reads all eighteen columns by name from the current reader row; the command behind
            // the reader must return every one of them, as SELECT * does, because the
            // SqlDataReader indexer throws IndexOutOfRangeException for a missing name. Each value
            // is copied only when it is not DBNull.
            AS_CampiCategorie_Temp obj = new AS_CampiCategorie_Temp();
            if (rd["instid"] != System.DBNull.Value)
            {
                // Convert.ToInt32 accepts any numeric type the provider returns for the column,
                // not only int.
                obj.instid = Convert.ToInt32(rd["instid"]);
            }
            if (rd["NumCampo_Cat"] != System.DBNull.Value)
            {
                obj.NumCampo_Cat = Convert.ToInt32(rd["NumCampo_Cat"]);
            }
            if (rd["Posizione_Cat"] != System.DBNull.Value)
            {
                obj.Posizione_Cat = Convert.ToInt32(rd["Posizione_Cat"]);
            }
            if (rd["CodTabella_Cat"] != System.DBNull.Value)
            {
                obj.CodTabella_Cat = Convert.ToInt32(rd["CodTabella_Cat"]);
            }
            if (rd["CodCampo_Cat"] != System.DBNull.Value)
            {
                obj.CodCampo_Cat = Convert.ToInt32(rd["CodCampo_Cat"]);
            }
            if (rd["CodGruppo_Cat"] != System.DBNull.Value)
            {
                obj.CodGruppo_Cat = Convert.ToInt32(rd["CodGruppo_Cat"]);
            }
            if (rd["Tipo_Cat"] != System.DBNull.Value)
            {
                // Strings are kept as returned; Verifica does not run on load, so a stored value
                // longer than its limit stays in the object until a Save rejects it.
                obj.Tipo_Cat = Convert.ToString(rd["Tipo_Cat"]);
            }
            if (rd["Lunghezza_Cat"] != System.DBNull.Value)
            {
                obj.Lunghezza_Cat = Convert.ToInt16(rd["Lunghezza_Cat"]);
            }
            if (rd["NomeTabellaBaseProvienienza_Cat"] != System.DBNull.Value)
            {
                obj.NomeTabellaBaseProvienienza_Cat = Convert.ToString(rd["NomeTabellaBaseProvienienza_Cat"]);
            }
            if (rd["ChiavePrimaria_Cat"] != System.DBNull.Value)
            {
                obj.ChiavePrimaria_Cat = Convert.ToString(rd["ChiavePrimaria_Cat"]);
            }
            if (rd["Descrizione_Cat"] != System.DBNull.Value)
            {
                obj.Descrizione_Cat = Convert.ToString(rd["Descrizione_Cat"]);
            }
            if (rd["CodCampo_TD"] != System.DBNull.Value)
            {
                obj.CodCampo_TD = Convert.ToInt32(rd["CodCampo_TD"]);
            }
            if (rd["Descrizione_TD"] != System.DBNull.Value)
            {
                obj.Descrizione_TD = Convert.ToString(rd["Descrizione_TD"]);
            }
            if (rd["Tipo_TD"] != System.DBNull.Value)
            {
                obj.Tipo_TD = Convert.ToString(rd["Tipo_TD"]);
            }
            if (rd["Lunghezza_TD"] != System.DBNull.Value)
            {
                obj.Lunghezza_TD = Convert.ToInt16(rd["Lunghezza_TD"]);
            }
            if (rd["ProgressivoNumerico_TD"] != System.DBNull.Value)
            {
                obj.ProgressivoNumerico_TD = Convert.ToString(rd["ProgressivoNumerico_TD"]);
            }
            if (rd["ProgressivoDataDa_TD"] != System.DBNull.Value)
            {
                obj.ProgressivoDataDa_TD = Convert.ToString(rd["ProgressivoDataDa_TD"]);
            }
            if (rd["ProgressivoDataA_TD"] != System.DBNull.Value)
            {
                obj.ProgressivoDataA_TD = Convert.ToString(rd["ProgressivoDataA_TD"]);
            }
            // Marked as existing so a later Save on this object issues an UPDATE keyed on the
            // loaded instid and NumCampo_Cat.
            obj.IsNew = false;
            return obj;
        }
        #region VerificaOrdinamento
        // Accetta solo nomi di colonna, virgole, spazi e ASC/DESC nella clausola ORDER BY
        private static void VerificaOrdinamento(string ColsOrder)
        {
            // Only a non-null ColsOrder is tested, case-insensitively, against the
            // TnetSql.ORDINAMENTO_COLONNE_O_VUOTO pattern; a mismatch throws ArgumentException
            // naming the ColsOrder parameter before any SQL is built. The check matters because
            // the _Ord methods concatenate ColsOrder straight into the ORDER BY text instead of
            // binding it as a parameter.
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
            }
        }
        #endregion
        #region GetAllCollection
        /// <summary>
        /// Returns every row of the table as objects; the command is created without a connection
        /// because GetByDataReader attaches its own.
        /// </summary>
        public static AS_CampiCategorie_Temp_Collection GetAllCollection()
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM AS_CampiCategorie_Temp ");
            return GetByDataReader(cmd);
        }
        #endregion
        #region GetAllCollection_Ord
        /// <summary>
        /// ColsOrder is validated first and then appended verbatim after ORDER BY, so a value such
        /// as "Posizione_Cat DESC" that passes the check gives SELECT * FROM AS_CampiCategorie_Temp
        /// ORDER BY Posizione_Cat DESC.
        /// </summary>
        public static AS_CampiCategorie_Temp_Collection GetAllCollection_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            SqlCommand cmd = new SqlCommand("SELECT * FROM AS_CampiCategorie_Temp ORDER BY " + ColsOrder + " ");
            return GetByDataReader(cmd);
        }
        #endregion
        #region GetAllDatatable
        /// <summary>
        /// Same rows as GetAllCollection, but returned as the DataTable that TnetSql.ExecuteReader
        /// builds, with no entity objects and no IsNew flags.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_CampiCategorie_Temp");
        }
        #endregion
        #region GetAllDatatable_Ord
        /// <summary>
        /// Ordered DataTable variant; ColsOrder passes through the same check before being
        /// concatenated.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM AS_CampiCategorie_Temp ORDER BY " + ColsOrder + " ");
        }
        #endregion
        #region GetByDataReader
        // Esegue il comando passato carica il dato e alimenta una collection con il risultato
        public static AS_CampiCategorie_Temp_Collection GetByDataReader(SqlCommand cmd)
        {
            // Opens its own connection from TnetSql.ConnectionString, assigns it to the caller's
            // command and reads every row into a new collection. An empty result gives an empty
            // collection with TotaleRighePerPaginazione 0. After the call the command still refers
            // to the connection closed in finally.
            AS_CampiCategorie_Temp_Collection result = new AS_CampiCategorie_Temp_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            bool isFirstRow = true;
            try
            {
                // The rows are consumed in a single forward pass of the reader.
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (isFirstRow)
                    {
                        isFirstRow = false;
                        try
                        {
                            // Only the first row is probed for a totaleRigheQuery column; if it is
                            // absent or not an int, the cast or indexer throws, the empty catch
                            // swallows it, TotaleRighePerPaginazione stays 0 and loading
                            // continues.
                            result.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    // Each row becomes a separate object with IsNew false, appended in reader
                    // order, so any ORDER BY in the command decides the collection order.
                    result.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
                // Both catch blocks rethrow a plain Exception with the same message and the
                // original as InnerException, so callers see Exception rather than SqlException
                // and must read InnerException for the SQL error details.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection; rd is still null when ExecuteReader
                // itself threw.
                if (rd != null && rd.IsClosed == false)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }
            return result;
        }
        #endregion
        #region getByPk
        // Ricerca per chiave e nel risultato estrae il primo elemento, se c'è.
        // Se non ci sono record restituisce un null
        public static AS_CampiCategorie_Temp GetByPk(object par_instid, object par_NumCampo_Cat)
        {
            // Adds equality conditions on both key columns, so the match is on the composite key;
            // the first element is returned when the query yields any row, otherwise null, which
            // callers must check before use.
            AS_CampiCategorie_Temp_Query q = new AS_CampiCategorie_Temp_Query();
            q.AddWhereUguale(AS_CampiCategorie_Temp.Columns.instid, par_instid);
            q.AddWhereUguale(AS_CampiCategorie_Temp.Columns.NumCampo_Cat, par_NumCampo_Cat);
            AS_CampiCategorie_Temp_Collection coll = q.GetCollection();
            if (coll.Count > 0)
            {
                return coll[0];
            }
            else
            {
                return null;
            }
        }
        #endregion
        #region AddParameters
        /// <summary>
        /// Adds one typed parameter for each of the eighteen fields, shared by GetInsertCommand and
        /// GetUpdateCommand so both statements bind the same names. A null field becomes
        /// DBNull.Value, and SqlDbType is set after construction so the parameter has an explicit
        /// type even then. VarChar parameters get no Size here, so the provider derives it from the
        /// value.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par_instid;
            if (!_instid.HasValue)
            {
                par_instid = new SqlParameter("@instid", System.DBNull.Value);
            }
            else
            {
                par_instid = new SqlParameter("@instid", _instid);
            }
            // The key parameters are bound the same way again by hand in GetDeleteCommand, so a
            // change to a key's type must be made in both places.
            par_instid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_instid);
            SqlParameter par_NumCampo_Cat;
            if (!_NumCampo_Cat.HasValue)
            {
                par_NumCampo_Cat = new SqlParameter("@NumCampo_Cat", System.DBNull.Value);
            }
            else
            {
                par_NumCampo_Cat = new SqlParameter("@NumCampo_Cat", _NumCampo_Cat);
            }
            par_NumCampo_Cat.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_NumCampo_Cat);
            SqlParameter par_Posizione_Cat;
            if (!_Posizione_Cat.HasValue)
            {
                par_Posizione_Cat = new SqlParameter("@Posizione_Cat", System.DBNull.Value);
            }
            else
            {
                par_Posizione_Cat = new SqlParameter("@Posizione_Cat", _Posizione_Cat);
            }
            par_Posizione_Cat.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_Posizione_Cat);
            SqlParameter par_CodTabella_Cat;
            if (!_CodTabella_Cat.HasValue)
            {
                par_CodTabella_Cat = new SqlParameter("@CodTabella_Cat", System.DBNull.Value);
            }
            else
            {
                par_CodTabella_Cat = new SqlParameter("@CodTabella_Cat", _CodTabella_Cat);
            }
            par_CodTabella_Cat.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodTabella_Cat);
            SqlParameter par_CodCampo_Cat;
            if (!_CodCampo_Cat.HasValue)
            {
                par_CodCampo_Cat = new SqlParameter("@CodCampo_Cat", System.DBNull.Value);
            }
            else
            {
                par_CodCampo_Cat = new SqlParameter("@CodCampo_Cat", _CodCampo_Cat);
            }
            par_CodCampo_Cat.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodCampo_Cat);
            SqlParameter par_CodGruppo_Cat;
            if (!_CodGruppo_Cat.HasValue)
            {
                par_CodGruppo_Cat = new SqlParameter("@CodGruppo_Cat", System.DBNull.Value);
            }
            else
            {
                par_CodGruppo_Cat = new SqlParameter("@CodGruppo_Cat", _CodGruppo_Cat);
            }
            par_CodGruppo_Cat.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodGruppo_Cat);
            SqlParameter par_Tipo_Cat;
            if (_Tipo_Cat == null)
            {
                par_Tipo_Cat = new SqlParameter("@Tipo_Cat", System.DBNull.Value);
            }
            else
            {
                par_Tipo_Cat = new SqlParameter("@Tipo_Cat", _Tipo_Cat);
            }
            par_Tipo_Cat.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Tipo_Cat);
            SqlParameter par_Lunghezza_Cat;
            if (!_Lunghezza_Cat.HasValue)
            {
                par_Lunghezza_Cat = new SqlParameter("@Lunghezza_Cat", System.DBNull.Value);
            }
            else
            {
                par_Lunghezza_Cat = new SqlParameter("@Lunghezza_Cat", _Lunghezza_Cat);
            }
            // SmallInt matches the short backing field of the length columns.
            par_Lunghezza_Cat.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(par_Lunghezza_Cat);
            SqlParameter par_NomeTabellaBaseProvienienza_Cat;
            if (_NomeTabellaBaseProvienienza_Cat == null)
            {
                par_NomeTabellaBaseProvienienza_Cat = new SqlParameter("@NomeTabellaBaseProvienienza_Cat", System.DBNull.Value);
            }
            else
            {
                par_NomeTabellaBaseProvienienza_Cat = new SqlParameter("@NomeTabellaBaseProvienienza_Cat", _NomeTabellaBaseProvienienza_Cat);
            }
            par_NomeTabellaBaseProvienienza_Cat.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_NomeTabellaBaseProvienienza_Cat);
            SqlParameter par_ChiavePrimaria_Cat;
            if (_ChiavePrimaria_Cat == null)
            {
                par_ChiavePrimaria_Cat = new SqlParameter("@ChiavePrimaria_Cat", System.DBNull.Value);
            }
            else
            {
                par_ChiavePrimaria_Cat = new SqlParameter("@ChiavePrimaria_Cat", _ChiavePrimaria_Cat);
            }
            par_ChiavePrimaria_Cat.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_ChiavePrimaria_Cat);
            SqlParameter par_Descrizione_Cat;
            if (_Descrizione_Cat == null)
            {
                par_Descrizione_Cat = new SqlParameter("@Descrizione_Cat", System.DBNull.Value);
            }
            else
            {
                par_Descrizione_Cat = new SqlParameter("@Descrizione_Cat", _Descrizione_Cat);
            }
            par_Descrizione_Cat.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Descrizione_Cat);
            SqlParameter par_CodCampo_TD;
            if (!_CodCampo_TD.HasValue)
            {
                par_CodCampo_TD = new SqlParameter("@CodCampo_TD", System.DBNull.Value);
            }
            else
            {
                par_CodCampo_TD = new SqlParameter("@CodCampo_TD", _CodCampo_TD);
            }
            par_CodCampo_TD.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodCampo_TD);
            SqlParameter par_Descrizione_TD;
            if (_Descrizione_TD == null)
            {
                par_Descrizione_TD = new SqlParameter("@Descrizione_TD", System.DBNull.Value);
            }
            else
            {
                par_Descrizione_TD = new SqlParameter("@Descrizione_TD", _Descrizione_TD);
            }
            par_Descrizione_TD.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Descrizione_TD);
            SqlParameter par_Tipo_TD;
            if (_Tipo_TD == null)
            {
                par_Tipo_TD = new SqlParameter("@Tipo_TD", System.DBNull.Value);
            }
            else
            {
                par_Tipo_TD = new SqlParameter("@Tipo_TD", _Tipo_TD);
            }
            par_Tipo_TD.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Tipo_TD);
            SqlParameter par_Lunghezza_TD;
            if (!_Lunghezza_TD.HasValue)
            {
                par_Lunghezza_TD = new SqlParameter("@Lunghezza_TD", System.DBNull.Value);
            }
            else
            {
                par_Lunghezza_TD = new SqlParameter("@Lunghezza_TD", _Lunghezza_TD);
            }
            par_Lunghezza_TD.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(par_Lunghezza_TD);
            SqlParameter par_ProgressivoNumerico_TD;
            if (_ProgressivoNumerico_TD == null)
            {
                par_ProgressivoNumerico_TD = new SqlParameter("@ProgressivoNumerico_TD", System.DBNull.Value);
            }
            else
            {
                par_ProgressivoNumerico_TD = new SqlParameter("@ProgressivoNumerico_TD", _ProgressivoNumerico_TD);
            }
            par_ProgressivoNumerico_TD.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_ProgressivoNumerico_TD);
            SqlParameter par_ProgressivoDataDa_TD;
            if (_ProgressivoDataDa_TD == null)
            {
                par_ProgressivoDataDa_TD = new SqlParameter("@ProgressivoDataDa_TD", System.DBNull.Value);
            }
            else
            {
                par_ProgressivoDataDa_TD = new SqlParameter("@ProgressivoDataDa_TD", _ProgressivoDataDa_TD);
            }
            par_ProgressivoDataDa_TD.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_ProgressivoDataDa_TD);
            SqlParameter par_ProgressivoDataA_TD;
            if (_ProgressivoDataA_TD == null)
            {
                par_ProgressivoDataA_TD = new SqlParameter("@ProgressivoDataA_TD", System.DBNull.Value);
            }
            else
            {
                par_ProgressivoDataA_TD = new SqlParameter("@ProgressivoDataA_TD", _ProgressivoDataA_TD);
            }
            par_ProgressivoDataA_TD.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_ProgressivoDataA_TD);
        }
        #endregion
        #region Insert
        // Insert del record
        public SqlCommand GetInsertCommand()
        {
            // Verifica runs before any parameter is built, so an over-length string throws and no
            // command is returned.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // All eighteen columns are written, both key columns included; a null instid or
            // NumCampo_Cat is sent as NULL.
            cmd.CommandText = "INSERT INTO AS_CampiCategorie_Temp(instid, NumCampo_Cat, Posizione_Cat, CodTabella_Cat, CodCampo_Cat, CodGruppo_Cat, Tipo_Cat, Lunghezza_Cat, NomeTabellaBaseProvienienza_Cat, ChiavePrimaria_Cat, Descrizione_Cat, CodCampo_TD, Descrizione_TD, Tipo_TD, Lunghezza_TD, ProgressivoNumerico_TD, ProgressivoDataDa_TD, ProgressivoDataA_TD) VALUES (@instid, @NumCampo_Cat, @Posizione_Cat, @CodTabella_Cat, @CodCampo_Cat, @CodGruppo_Cat, @Tipo_Cat, @Lunghezza_Cat, @NomeTabellaBaseProvienienza_Cat, @ChiavePrimaria_Cat, @Descrizione_Cat, @CodCampo_TD, @Descrizione_TD, @Tipo_TD, @Lunghezza_TD, @ProgressivoNumerico_TD, @ProgressivoDataDa_TD, @ProgressivoDataA_TD)";
            return cmd;
        }
        
        /// <summary>
        /// Executes the insert command through TnetSql.ExecuteNonQuery and returns its result;
        /// IsNew is changed only by Save, not here.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        #endregion
        #region Update
        // Update del record
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // The SET list omits instid and NumCampo_Cat, which appear only in the WHERE clause,
            // so Update never changes a key: altering either key field on a loaded object makes
            // Update target the row with the new key instead. AddParameters still binds every
            // parameter, including the two the WHERE clause uses.
            cmd.CommandText = "UPDATE AS_CampiCategorie_Temp SET Posizione_Cat = @Posizione_Cat,CodTabella_Cat = @CodTabella_Cat,CodCampo_Cat = @CodCampo_Cat,CodGruppo_Cat = @CodGruppo_Cat,Tipo_Cat = @Tipo_Cat,Lunghezza_Cat = @Lunghezza_Cat,NomeTabellaBaseProvienienza_Cat = @NomeTabellaBaseProvienienza_Cat,ChiavePrimaria_Cat = @ChiavePrimaria_Cat,Descrizione_Cat = @Descrizione_Cat,CodCampo_TD = @CodCampo_TD,Descrizione_TD = @Descrizione_TD,Tipo_TD = @Tipo_TD,Lunghezza_TD = @Lunghezza_TD,ProgressivoNumerico_TD = @ProgressivoNumerico_TD,ProgressivoDataDa_TD = @ProgressivoDataDa_TD,ProgressivoDataA_TD = @ProgressivoDataA_TD WHERE instid = @instid AND NumCampo_Cat = @NumCampo_Cat";
            return cmd;
        }
        
        /// <summary>
        /// Returns TnetSql.ExecuteNonQuery's result for the update; nothing here checks whether any
        /// row matched.
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        #endregion
        #region Delete
        // Delete del record
        public SqlCommand GetDeleteCommand()
        {
            // Binds only the two key parameters and skips Verifica, since no string column is
            // written.
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_instid;
            if (!_instid.HasValue)
            {
                par_instid = new SqlParameter("@instid", System.DBNull.Value);
            }
            else
            {
                par_instid = new SqlParameter("@instid", _instid);
            }
            par_instid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_instid);
            SqlParameter par_NumCampo_Cat;
            if (!_NumCampo_Cat.HasValue)
            {
                par_NumCampo_Cat = new SqlParameter("@NumCampo_Cat", System.DBNull.Value);
            }
            else
            {
                par_NumCampo_Cat = new SqlParameter("@NumCampo_Cat", _NumCampo_Cat);
            }
            par_NumCampo_Cat.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_NumCampo_Cat);
            // Rows are matched on both key columns; under SQL Server's default ANSI_NULLS setting
            // a null key compared with = is never true, so with either key null no row is deleted.
            cmd.CommandText = "DELETE AS_CampiCategorie_Temp WHERE instid = @instid AND NumCampo_Cat = @NumCampo_Cat";
            return cmd;
        }
        
        /// <summary>
        /// Runs GetDeleteCommand through TnetSql.ExecuteNonQuery; IsNew is left as it is, so a
        /// later Save on the same object would still issue an UPDATE.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        #endregion
        #region Save
        /// <summary>
        /// Picks the statement from IsNew. After a successful insert IsNew becomes false, so a
        /// second Save updates the same key instead of inserting again; if Insert throws, IsNew
        /// stays true and a retry inserts again.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                IsNew = false;
            }
            else
            {
                Update();
            }
        }
        
        /// <summary>
        /// Returns the command without executing it and without touching IsNew, so a caller that
        /// runs it must set IsNew to false after an insert, or the next Save will insert again.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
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
        #region Verifica
        /// <summary>
        /// Checks only string lengths: null or empty always passes, and a non-empty value longer
        /// than its limit throws a plain Exception naming the column. Limits are one character for
        /// the type and flag fields, 150 for NomeTabellaBaseProvienienza_Cat, 255 for
        /// Descrizione_Cat and 50 for Descrizione_TD; for example Tipo_Cat = "AB" (length 2 &gt; 1)
        /// throws while "A" passes. Numeric fields are not checked.
        /// </summary>
        private void Verifica()
        {
            if ((!string.IsNullOrEmpty(_Tipo_Cat)) && (_Tipo_Cat.Length > 1))
            {
                throw new Exception("Campo Tipo_Cat: la lunghezza eccede i 1 caratteri consentiti");
            }
            // The test is strictly greater than, so a 150-character table name passes and a
            // 151-character one throws.
            if ((!string.IsNullOrEmpty(_NomeTabellaBaseProvienienza_Cat)) && (_NomeTabellaBaseProvienienza_Cat.Length > 150))
            {
                throw new Exception("Campo NomeTabellaBaseProvienienza_Cat: la lunghezza eccede i 150 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_ChiavePrimaria_Cat)) && (_ChiavePrimaria_Cat.Length > 1))
            {
                throw new Exception("Campo ChiavePrimaria_Cat: la lunghezza eccede i 1 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_Descrizione_Cat)) && (_Descrizione_Cat.Length > 255))
            {
                throw new Exception("Campo Descrizione_Cat: la lunghezza eccede i 255 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_Descrizione_TD)) && (_Descrizione_TD.Length > 50))
            {
                throw new Exception("Campo Descrizione_TD: la lunghezza eccede i 50 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_Tipo_TD)) && (_Tipo_TD.Length > 1))
            {
                throw new Exception("Campo Tipo_TD: la lunghezza eccede i 1 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_ProgressivoNumerico_TD)) && (_ProgressivoNumerico_TD.Length > 1))
            {
                throw new Exception("Campo ProgressivoNumerico_TD: la lunghezza eccede i 1 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_ProgressivoDataDa_TD)) && (_ProgressivoDataDa_TD.Length > 1))
            {
                throw new Exception("Campo ProgressivoDataDa_TD: la lunghezza eccede i 1 caratteri consentiti");
            }
            if ((!string.IsNullOrEmpty(_ProgressivoDataA_TD)) && (_ProgressivoDataA_TD.Length > 1))
            {
                throw new Exception("Campo ProgressivoDataA_TD: la lunghezza eccede i 1 caratteri consentiti");
            }
        }
        #endregion
        #endregion
    }
    #region AS_CampiCategorie_Temp_Collection
    /// <summary>
    /// A List of entities that also carries a paging total; GetByDataReader fills both.
    /// </summary>
    [Serializable()]
    public class AS_CampiCategorie_Temp_Collection : List<AS_CampiCategorie_Temp>
    {
        #region Fields
        /// <summary>
        /// Stays 0 unless the first row read by GetByDataReader holds an int totaleRigheQuery
        /// value; it is independent of Count, which is the number of rows actually loaded.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;
        #endregion
        #region Properties
        //Totale righe per paginazione
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}
