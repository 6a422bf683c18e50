/*
 * Moves rows of the Barcode_CodificaOggetti table, a CodiceOggetto key and a CodicePerBarcode
 * value, between SQL Server and objects. Static readers build SELECT commands and hand them to
 * GetByDataReader, which opens its own connection, converts each row with GetByReaderRow and
 * records a total row count from the first row when the query supplies one. On the instance side,
 * AddParameters feeds both insert and update, Verifica enforces column lengths before either is
 * built, and Save picks insert or update from IsNew, which is true for constructed objects and
 * false for loaded or inserted ones. A lookup maps a barcode value back to its object code.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Summary description for Barcode_CodificaOggetti.
    /// </summary>
    public partial class Barcode_CodificaOggetti : EntityGeneric
    {
        #region Campi Database

        /// <summary>
        /// Primary key: it is the WHERE target of update and delete, and Verifica rejects more than
        /// 16 characters.
        /// </summary>
        string _CodiceOggetto;
        /// <summary>
        /// Verifica rejects more than 2 characters.
        /// </summary>
        string _CodicePerBarcode;
        #endregion Campi Database

        #region Altre Proprietà
        /// <summary>
        /// Starts true in the constructor; GetByReaderRow and a successful Save set it false, and
        /// Save reads it to choose INSERT or UPDATE.
        /// </summary>
        bool _IsNew;
        #endregion Altre Proprietà

        #region Proprietà
        public string CodiceOggetto
        {
            get
            {
                return _CodiceOggetto;
            }
            set
            {
                _CodiceOggetto =  value;
            }
        }

        public string CodicePerBarcode
        {
            get
            {
                return _CodicePerBarcode;
            }
            set
            {
                _CodicePerBarcode =  value;
            }
        }


        public bool IsNew
        {
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #endregion Proprietà

        /// <summary>
        /// Constructors
        /// </summary>
        public Barcode_CodificaOggetti()
        {
            // CodicePerBarcode starts as an empty string rather than null, so AddParameters sends
            // a string value for it instead of DBNull unless a caller sets it to null.
            _IsNew = true;
            _CodicePerBarcode = "";
        }

        /// <summary>
        /// Return row from Barcode_CodificaOggetti_Get
        /// </summary>
        private static Barcode_CodificaOggetti GetByReaderRow( SqlDataReader rd)
        {
            // A DBNull column is skipped, so the constructor defaults survive: a null
            // CodicePerBarcode in the database comes back as an empty string, not null.
            Barcode_CodificaOggetti par_Barcode_CodificaOggetti = new Barcode_CodificaOggetti();
            if (rd["CodiceOggetto"] != DBNull.Value)
                par_Barcode_CodificaOggetti.CodiceOggetto = Convert.ToString(rd["CodiceOggetto"]);
            if (rd["CodicePerBarcode"] != DBNull.Value)
                par_Barcode_CodificaOggetti.CodicePerBarcode = Convert.ToString(rd["CodicePerBarcode"]);

            par_Barcode_CodificaOggetti.IsNew = false;
            return par_Barcode_CodificaOggetti;
        }

        private static string ControllaOrdinamento(string ColsOrder)
        {
            // Null passes through unchanged; any other text must match
            // TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException is
            // thrown before any SQL is sent, because the result is concatenated straight into
            // ORDER BY.
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        /// <summary>
        /// Get All Rows from Barcode_CodificaOggetti
        /// </summary>
        public static Barcode_CodificaOggetti_Collection GetAllCollection()
        {
            // No ORDER BY is given, so SQL Server returns the rows in no guaranteed order.
            return GetByDataReader(new SqlCommand( "SELECT * FROM Barcode_CodificaOggetti " ));
        }

        /// <summary>
        /// Get All Rows from Barcode_CodificaOggetti
        /// </summary>
        public static Barcode_CodificaOggetti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The ordering text is checked by ControllaOrdinamento before being appended after
            // ORDER BY.
            return GetByDataReader(new SqlCommand( "SELECT * FROM Barcode_CodificaOggetti ORDER BY " + ControllaOrdinamento(ColsOrder) + " " ));
        }

        /// <summary>
        /// Get All Rows from Barcode_CodificaOggetti
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            // Returns raw rows as a DataTable from TnetSql.ExecuteReader, without building
            // Barcode_CodificaOggetti objects.
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_CodificaOggetti") ;
        }

        /// <summary>
        /// Get All Rows from Barcode_CodificaOggetti
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_CodificaOggetti ORDER BY " + ControllaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Get Rows from Barcode_CodificaOggetti_GetByDataReader
        /// </summary>
        public static Barcode_CodificaOggetti_Collection GetByDataReader( SqlCommand cmd)
        {
            Barcode_CodificaOggetti_Collection classColl = new Barcode_CodificaOggetti_Collection();
            // A new connection is created on every call from TnetSql.ConnectionString and assigned
            // to the command, replacing any connection the command already had.
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            // The connection is opened before the try block, so a failure to open is thrown as is
            // rather than wrapped like reading errors.
            conn.Open();
            // Ensures the total row count is read from the first row only; later rows carry the
            // same column if they carry it at all.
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
                            // Plain SELECTs have no totaleRigheQuery column; the indexer then
                            // throws, the empty catch ignores it and TotaleRighePerPaginazione
                            // keeps its default of 0.
                            classColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    // Rows are appended in the order the reader returns them.
                    classColl.Add(GetByReaderRow(rd));
                }
            }
            catch(SqlException sqlEx) { throw new Exception(sqlEx.Message, sqlEx) ; }
            catch(Exception ex) { throw new Exception(ex.Message, ex) ; }
            finally
            {
                // Runs on success and failure alike: the reader is closed first, then the
                // connection is closed and disposed.
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return classColl;
        }

        /// <summary>
        /// Adds one equality condition on CodiceOggetto and returns the first matching object, or
        /// null when no row matches.
        /// </summary>
        public static Barcode_CodificaOggetti GetByPk( object par_CodiceOggetto)
        {
            Barcode_CodificaOggetti_Query query = new Barcode_CodificaOggetti_Query();
            query.AddWhereUguale("CodiceOggetto", par_CodiceOggetto);
            Barcode_CodificaOggetti_Collection classColl = query.GetCollection();
            if (classColl.Count > 0)
            {
                return classColl[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Adding parameters of Barcode_CodificaOggetti
        /// </summary>

        private void AddParameters(SqlCommand cmd)
        {
            // A null field becomes DBNull.Value and both parameters are typed VarChar; both are
            // always added, and their names match the placeholders in the insert and update text.
            SqlParameter parCodiceOggetto;
            if (_CodiceOggetto == null)
            {
                parCodiceOggetto = new SqlParameter("@CodiceOggetto", DBNull.Value);
            }
            else
            {
                parCodiceOggetto = new SqlParameter("@CodiceOggetto", _CodiceOggetto);
            }
            parCodiceOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodiceOggetto);

            SqlParameter parCodicePerBarcode;
            if (_CodicePerBarcode == null)
            {
                parCodicePerBarcode = new SqlParameter("@CodicePerBarcode", DBNull.Value);
            }
            else
            {
                parCodicePerBarcode = new SqlParameter("@CodicePerBarcode", _CodicePerBarcode);
            }
            parCodicePerBarcode.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodicePerBarcode);
        }

        /// <summary>
        /// Get InsertCommand for Barcode_CodificaOggetti
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Length checks run before the command exists, so an overlong field throws and nothing
            // is sent to the database.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

            // CodiceOggetto is listed among the inserted columns, so the key comes from the caller
            // and no generated value is read back.
            cmd.CommandText = "INSERT INTO Barcode_CodificaOggetti(CodiceOggetto, CodicePerBarcode) " +
		"VALUES (@CodiceOggetto, @CodicePerBarcode)";

            return cmd;
        }

        /// <summary>
        /// Insert One Instance of Barcode_CodificaOggetti
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Get UpdateCommand for Barcode_CodificaOggetti
        /// </summary>

        public SqlCommand GetUpdateCommand()
        {
            // Same length checks as insert, run before the command is built.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only CodicePerBarcode changes; the row is found by CodiceOggetto, so changing the
            // key on a loaded object makes the update match a different row or none.
            cmd.CommandText = "UPDATE Barcode_CodificaOggetti " +
                         "SET CodicePerBarcode = @CodicePerBarcode " +
                      "WHERE CodiceOggetto = @CodiceOggetto";
            return cmd;
        }

        /// <summary>
        /// Update One Instance of Barcode_CodificaOggetti
        /// </summary>

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Get DeleteCommand for Barcode_CodificaOggetti
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Needs only the key, so it builds its single parameter directly and skips Verifica.
            SqlCommand cmd = new SqlCommand();

            SqlParameter parCodiceOggetto;
            if (_CodiceOggetto == null)
            {
                parCodiceOggetto = new SqlParameter("@CodiceOggetto", DBNull.Value);
            }
            else
            {
                parCodiceOggetto = new SqlParameter("@CodiceOggetto", _CodiceOggetto);
            }
            parCodiceOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodiceOggetto);

            cmd.CommandText = "DELETE Barcode_CodificaOggetti " +
                      "WHERE CodiceOggetto = @CodiceOggetto";
            return cmd;
        }

        /// <summary>
        /// Delete One Instance of Barcode_CodificaOggetti
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }



        public void Save()
        {
            // IsNew becomes false only after Insert returns; if Insert throws, the object stays
            // new and the next Save tries INSERT again.
            if(IsNew)
            {
             
                Insert();
                IsNew = false;
            }
            else
            {
                Update();
            }
        }


        public SqlCommand GetSaveCommand()
        {
            // Chooses the same command as Save but neither runs it nor changes IsNew, so after
            // executing it elsewhere IsNew still reads true until set.
            if(IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

   

        private void Verifica()
        {
            // Null values pass; for example a 17-character CodiceOggetto or a 3-character
            // CodicePerBarcode throws.
            if ( _CodiceOggetto != null )
            {
                if ( _CodiceOggetto.Length > 16)  throw new Exception("Campo CodiceOggetto: la lunghezza eccede i 16 caratteri consentiti") ;
            }
            if ( _CodicePerBarcode != null )
            {
                if ( _CodicePerBarcode.Length > 2)  throw new Exception("Campo CodicePerBarcode: la lunghezza eccede i 2 caratteri consentiti") ;
            }
        }

        #region GetByCodiceBarcode
        /// <summary>
        /// Sets bTrovato to false first, queries by CodicePerBarcode and, on a match, sets bTrovato
        /// true and copies the first match's CodiceOggetto; with no match codiceOggettoBus keeps
        /// its incoming value. It returns true on every path and reads no instance state.
        /// </summary>
        public bool GetCodiceOggettoGestionaleDatoCodiceBarcode(string codiceBarcode, ref string codiceOggettoBus, ref bool bTrovato)
        {
            bTrovato = false;
            Barcode_CodificaOggetti_Query qry = new Barcode_CodificaOggetti_Query();
            qry.AddWhereUguale("CodicePerBarcode", codiceBarcode);

            Barcode_CodificaOggetti_Collection objColl = qry.GetCollection();

            if (objColl.Count > 0)
            {
                bTrovato = true ;
                codiceOggettoBus = objColl[0].CodiceOggetto;
            }
            return true ;
        }        
        #endregion


        /// <summary>
        /// String constants equal to the column names, for building queries without typing the
        /// names by hand.
        /// </summary>
        public struct Columns
        {
            public const string CodiceOggetto = "CodiceOggetto" ;
            public const string CodicePerBarcode = "CodicePerBarcode" ;
        }

    
    }
}
