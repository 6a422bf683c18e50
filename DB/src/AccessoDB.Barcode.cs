/*
 * Maps three barcode tables to C# objects and back: the head of a barcode mapping, a parameter
 * row, and a query builder for the mapping body. Each entity class fills itself from a
 * SqlDataReader row, builds parameterized INSERT, UPDATE and DELETE commands from its fields, and
 * checks string lengths before inserting or updating. Query classes tell their EntityQuery base
 * which select text and column types to use, then pass the command it builds to the entity's
 * GetByDataReader, which fills a List-based collection. The IsNew flag, set by the constructor and
 * cleared on load, decides whether Save inserts or updates. A separate atomic update hands out
 * generic barcode progressive numbers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
    #region " Barcode_MappaturaCorpo_Query "
    
    /// <summary>
    /// Query builder for the mapping body rows; it only configures the base class and routes its
    /// commands to the body entity's reader.
    /// </summary>
    public class Barcode_MappaturaCorpo_Query : EntityQuery
    {
        public Barcode_MappaturaCorpo_Query()
        {
            // The table is wrapped in a derived table aliased with its own name, so the outer
            // select can take extra clauses while still naming the table's columns.
            this.select = "SELECT * FROM (SELECT * FROM Barcode_MappaturaCorpo) AS Barcode_MappaturaCorpo";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_MappaturaCorpo) AS Barcode_MappaturaCorpo";
            
            // Registers the SQL type of each mapping-body column by name and hands the set to the
            // base through ColumnCollectionSqldbtype, so the base has a type for every column it
            // is given.
            EntityQuery_ColumnSqlDbType cst = new EntityQuery_ColumnSqlDbType();
            cst.Add("Progressivo", SqlDbType.Int);
            cst.Add("CodiceTestaMappatura", SqlDbType.Int);
            cst.Add("CodCategoria", SqlDbType.Int);
            cst.Add("CodCampo", SqlDbType.Int);
            cst.Add("Inizio", SqlDbType.Int);
            cst.Add("Lunghezza", SqlDbType.Int);
            cst.Add("Valore", SqlDbType.VarChar);
            cst.Add("Note", SqlDbType.VarChar);
            cst.Add("TipoDato", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = cst;
        }

        /// <summary>
        /// Runs the command the base class builds from the conditions added so far and returns the
        /// mapped rows.
        /// </summary>
        public Barcode_MappaturaCorpo_Collection GetCollection() {return Barcode_MappaturaCorpo.GetByDataReader(GetSqlCommand());}
        /// <summary>
        /// Same as GetCollection but with the paged command, whose rows can carry the extra
        /// total-count column that the reader copies into TotaleRighePerPaginazione.
        /// </summary>
        public Barcode_MappaturaCorpo_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia) {return Barcode_MappaturaCorpo.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));}

    }

    #endregion " Barcode_MappaturaCorpo_Query "

    #region " Barcode_MappaturaTesta_Validation "

    public class Barcode_MappaturaTesta_Validation { }

    #endregion " Barcode_MappaturaTesta_Validation "

    #region " Barcode_MappaturaTesta "
    
    /// <summary>
    /// Entity for one head row of a barcode mapping, keyed by Codice and grouped by CodCategoria,
    /// with a description of at most 100 characters.
    /// </summary>
    public class Barcode_MappaturaTesta: EntityGeneric
    {
        /// <summary>
        /// Constant column names, each equal to the database column it refers to, for building
        /// conditions without literal strings.
        /// </summary>
        public struct Columns 
        {
            public const string Codice = "Codice";
            public const string CodCategoria = "CodCategoria";
            public const string Descrizione = "Descrizione";
        }

        //Fields
        private Nullable<int> _Codice;
        private Nullable<int> _CodCategoria;
        private String _Descrizione;
        /// <summary>
        /// True until the object is loaded from the database; Save reads it to choose between
        /// insert and update.
        /// </summary>
        private bool _IsNew;


        //Properties
        public Nullable<int> Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public Nullable<int> CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public String Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }


        //Properties not nullable
        public int NN_Codice
        {
            // Convert.ToInt32 on a null nullable gives 0, so a missing Codice reads as 0 here; the
            // catch returns 0 for any other conversion failure.
            get { try { return Convert.ToInt32(this._Codice); } catch { return 0; } }
        }

        public int NN_CodCategoria
        {
            get { try { return Convert.ToInt32(this._CodCategoria); } catch { return 0; } }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        //Constructor
        public Barcode_MappaturaTesta()
        {
            // A freshly built object counts as new, so Save on it inserts; all data fields start
            // as null.
            _IsNew = true;
        }


        /// <summary>
        /// Builds an object from the reader's current row, copying only non-null columns, so a
        /// database NULL leaves the constructor's default in place.
        /// </summary>
        static Barcode_MappaturaTesta GetByReaderRow(SqlDataReader rd)
        {
            Barcode_MappaturaTesta obj = new Barcode_MappaturaTesta();
            
            if (rd["Codice"] != System.DBNull.Value) obj.Codice = Convert.ToInt32(rd["Codice"]);
            if (rd["CodCategoria"] != System.DBNull.Value) obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            if (rd["Descrizione"] != System.DBNull.Value) obj.Descrizione = Convert.ToString(rd["Descrizione"]);

            // Marks the object as loaded, so a later Save issues an UPDATE instead of a second
            // INSERT.
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Rejects an ORDER BY text that does not match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO; null
        /// or empty text is returned unchanged without checking.
        /// </summary>
        static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }
        
        /// <summary>
        /// Loads every row of the table with no filter and no order.
        /// </summary>
        public static Barcode_MappaturaTesta_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_MappaturaTesta "));
        }

        /// <summary>
        /// ColsOrder is concatenated into the SQL only after VerificaOrdinamento has accepted it;
        /// an empty value is also accepted and leaves nothing after ORDER BY.
        /// </summary>
        public static Barcode_MappaturaTesta_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_MappaturaTesta ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Same rows as GetAllCollection, returned as a DataTable by TnetSql instead of as entity
        /// objects.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_MappaturaTesta");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_MappaturaTesta ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Attaches the command to a new connection, reads every row into the collection, and
        /// closes the reader and connection whatever happens; the command's own text and parameters
        /// are used as given.
        /// </summary>
        public static Barcode_MappaturaTesta_Collection GetByDataReader(SqlCommand cmd)
        {
            Barcode_MappaturaTesta_Collection objRecordCollection = new Barcode_MappaturaTesta_Collection();

            // A new connection per call, built from the shared connection string, so the command
            // must not already carry a connection the caller relies on.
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
                    // Only the first row is checked for the paging total; when the column
                    // totaleRigheQuery is absent the lookup throws, the empty catch swallows it,
                    // and TotaleRighePerPaginazione stays 0.
                    if (primaRiga)
                    {
                        primaRiga = false;
                        try
                        {
                            //se passo dalla paginazione la query restituisce una colonna in più
                            // che contiene il conto totale delle righe
                            objRecordCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    // Rows are added in the order the reader returns them, so any ORDER BY in the
                    // command carries through to the list.
                    objRecordCollection.Add(Barcode_MappaturaTesta.GetByReaderRow(rd));
                }

            }
            catch (SqlException sqlEx)
            {
                // SQL errors are rethrown as a plain Exception with the same message and the
                // original as inner exception, so callers catching SqlException must look at
                // InnerException.
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection, and only if it was opened and is
                // still open.
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }




        return objRecordCollection;
        }

        /// <summary>
        /// Filters on Codice through the query builder and returns the first match, or null when no
        /// row has that key.
        /// </summary>
        public static Barcode_MappaturaTesta GetByPk(object par_Codice)
        {
            Barcode_MappaturaTesta_Query qry = new Barcode_MappaturaTesta_Query();
            qry.AddWhereUguale("Codice", par_Codice);
            Barcode_MappaturaTesta_Collection coll = qry.GetCollection();
            if (coll.Count > 0) return coll[0]; else return null;
        }

        /// <summary>
        /// Adds one typed parameter per column, shared by the insert and update commands; a null
        /// field becomes DBNull.Value so the column is written as NULL.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parCodice;
            // SqlParameter does not accept a C# null as a database NULL, hence the explicit
            // DBNull.Value branch.
            if (this._Codice == null) parCodice = new SqlParameter("@Codice", DBNull.Value);
            else parCodice = new SqlParameter("@Codice", this._Codice);
            parCodice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodice);

            SqlParameter parCodCategoria;
            if (this._CodCategoria == null) parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else parCodCategoria = new SqlParameter("@CodCategoria", this._CodCategoria);
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);

            SqlParameter parDescrizione;
            if (this._Descrizione == null) parDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
            else parDescrizione = new SqlParameter("@Descrizione", this._Descrizione);
            parDescrizione.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parDescrizione);
        }

        /// <summary>
        /// Checks lengths first, so an over-long Descrizione throws before any command exists;
        /// Codice is inserted explicitly, so the caller must set it, for example from GetMaxDB plus
        /// one.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "INSERT INTO Barcode_MappaturaTesta(Codice, CodCategoria, Descrizione) VALUES (@Codice, @CodCategoria, @Descrizione)";
            return cmd;
        }

        /// <summary>
        /// Executes the insert immediately and returns what TnetSql.ExecuteNonQuery returns; IsNew
        /// is left as it was.
        /// </summary>
        public int Insert()
        {
        return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Also validates lengths before building the command.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // Codice appears only in the WHERE clause, so changing Codice on a loaded object makes
            // Update target a different row rather than renaming the key.
            cmd.CommandText = "UPDATE Barcode_MappaturaTesta SET CodCategoria = @CodCategoria,Descrizione = @Descrizione WHERE Codice = @Codice";
            return cmd;
        }

        public int Update()
        {
        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Needs only the key; no length check runs, and a null Codice produces WHERE Codice =
        /// NULL, which SQL matches against no row.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {

            SqlCommand cmd = new SqlCommand();

            SqlParameter paramCodice;
            if (this._Codice == null) paramCodice = new SqlParameter("@Codice", DBNull.Value);
            else paramCodice = new SqlParameter("@Codice", this._Codice);
            paramCodice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramCodice);

            cmd.CommandText = "DELETE Barcode_MappaturaTesta WHERE Codice = @Codice";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Because Insert does not clear IsNew, calling Save twice on a new object issues two
        /// INSERTs with the same Codice.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();
            else
                Update();
        }

        /// <summary>
        /// Returns the same command Save would run without executing it, so the caller can run it
        /// on a connection or transaction of its own.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        /// <summary>
        /// Enforces the 100-character limit on Descrizione; null and empty strings pass.
        /// </summary>
        void Verifica()
        {
            if (!string.IsNullOrEmpty(this._Descrizione) && this._Descrizione.Length > 100) throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti" );

        }

        /// <summary>
        /// Reports the maximum length used by Verifica for a string column; any other name,
        /// including numeric columns, gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
switch(campo)
{
case "Descrizione": return 100;
default: return -1;
}
        }


        /// <summary>
        /// Unlike GetByPk this returns a list, and returns null instead of an empty list when the
        /// category has no rows, so callers must check for null.
        /// </summary>
        public static Barcode_MappaturaTesta_Collection GetByCategoria(object par_Categoria)
        {
            Barcode_MappaturaTesta_Query qry = new Barcode_MappaturaTesta_Query();
            qry.AddWhereUguale("CodCategoria", par_Categoria);
            Barcode_MappaturaTesta_Collection coll = qry.GetCollection();
            if (coll.Count > 0) return coll; else return null;
        }

        /// <summary>
        /// ISNULL turns the empty-table case into 0; with codes 1 and 5 the query returns 5. The
        /// value goes through Field&lt;int&gt;, ToString and Convert.ToInt32 back to the same
        /// integer.
        /// </summary>
        public static int GetMaxDB()
        {
	        return Convert.ToInt32(TnetSql.ExecuteReader
	        (" SELECT  isnull(max(Codice),0) AS massimo FROM  [Barcode_MappaturaTesta] " )
            .Rows[0].Field<int>(0).ToString());
        }

     }
    #endregion " Barcode_MappaturaTesta "
	#region " Barcode_MappaturaTesta_Collection "

	/// <summary>
	/// Holds loaded head rows; marked serializable so it can be stored or passed where
	/// serialization is required.
	/// </summary>
	[Serializable]
	public class Barcode_MappaturaTesta_Collection : List<Barcode_MappaturaTesta>
	{ 
		public Barcode_MappaturaTesta_Collection() {}
        
        /// <summary>
        /// Set only by GetByDataReader from the first row's totaleRigheQuery column; stays 0 for
        /// unpaged queries.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }


	}

	#endregion " Barcode_MappaturaTesta_Collection "
    #region " Barcode_MappaturaTesta_Query "
    
    /// <summary>
    /// Query builder for the head table; its column set matches the three fields of
    /// Barcode_MappaturaTesta.
    /// </summary>
    public class Barcode_MappaturaTesta_Query : EntityQuery
    {
        public Barcode_MappaturaTesta_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM Barcode_MappaturaTesta) AS Barcode_MappaturaTesta";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_MappaturaTesta) AS Barcode_MappaturaTesta";

            EntityQuery_ColumnSqlDbType cst = new EntityQuery_ColumnSqlDbType();
            cst.Add("Codice", SqlDbType.Int);
            cst.Add("CodCategoria", SqlDbType.Int);
            cst.Add("Descrizione", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = cst;
        }

        public Barcode_MappaturaTesta_Collection GetCollection() {return Barcode_MappaturaTesta.GetByDataReader(GetSqlCommand());}
        public Barcode_MappaturaTesta_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia) {return Barcode_MappaturaTesta.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));}

    }

    #endregion " Barcode_MappaturaTesta_Query "

    #region " Barcode_Parametri_Validation "

    public class Barcode_Parametri_Validation { }

    #endregion " Barcode_Parametri_Validation "

    #region " Barcode_Parametri "
    
    /// <summary>
    /// Entity for the barcode parameter row: tolerance, generic-barcode progressive and archive
    /// category, three one-character S/N style flags and a page limit.
    /// </summary>
    public class Barcode_Parametri: EntityGeneric
    {
        public struct Columns 
        {
            public const string id = "id";
            public const string PercentualeTolleranza = "PercentualeTolleranza";
            public const string ProgressivoBarcodeGenerico = "ProgressivoBarcodeGenerico";
            public const string CodCategoriaArchiviazioneBarcodeGenerici = "CodCategoriaArchiviazioneBarcodeGenerici";
            public const string GestisciBarcodeSpecifici = "GestisciBarcodeSpecifici";
            public const string GestisciBarcodeGenerici = "GestisciBarcodeGenerici";
            public const string UtilizzaSerieTreCaratteri = "UtilizzaSerieTreCaratteri";
            public const string NumeroMassimoPagine = "NumeroMassimoPagine";
        }

        //Fields
        private Nullable<int> _id;
        private Nullable<decimal> _PercentualeTolleranza;
        private Nullable<int> _ProgressivoBarcodeGenerico;
        private Nullable<int> _CodCategoriaArchiviazioneBarcodeGenerici;
        private String _GestisciBarcodeSpecifici;
        private String _GestisciBarcodeGenerici;
        private String _UtilizzaSerieTreCaratteri;
        private Nullable<short> _NumeroMassimoPagine;
        private bool _IsNew;


        //Properties
        public Nullable<int> id
        {
            get { return _id; }
            set { _id = value; }
        }

        public Nullable<decimal> PercentualeTolleranza
        {
            get { return _PercentualeTolleranza; }
            set { _PercentualeTolleranza = value; }
        }

        public Nullable<int> ProgressivoBarcodeGenerico
        {
            get { return _ProgressivoBarcodeGenerico; }
            set { _ProgressivoBarcodeGenerico = value; }
        }

        public Nullable<int> CodCategoriaArchiviazioneBarcodeGenerici
        {
            get { return _CodCategoriaArchiviazioneBarcodeGenerici; }
            set { _CodCategoriaArchiviazioneBarcodeGenerici = value; }
        }

        public String GestisciBarcodeSpecifici
        {
            get { return _GestisciBarcodeSpecifici; }
            set { _GestisciBarcodeSpecifici = value; }
        }

        public String GestisciBarcodeGenerici
        {
            get { return _GestisciBarcodeGenerici; }
            set { _GestisciBarcodeGenerici = value; }
        }

        public String UtilizzaSerieTreCaratteri
        {
            get { return _UtilizzaSerieTreCaratteri; }
            set { _UtilizzaSerieTreCaratteri = value; }
        }

        public Nullable<short> NumeroMassimoPagine
        {
            get { return _NumeroMassimoPagine; }
            set { _NumeroMassimoPagine = value; }
        }


        //Properties not nullable
        public int NN_id
        {
            get { try { return Convert.ToInt32(this._id); } catch { return 0; } }
        }

        /// <summary>
        /// Convert.ToDecimal on a null nullable returns 0, so a missing tolerance reads as 0 here.
        /// </summary>
        public decimal NN_PercentualeTolleranza
        {
            get { try { return Convert.ToDecimal(this._PercentualeTolleranza); } catch { return (decimal)0; } }
        }

        public int NN_ProgressivoBarcodeGenerico
        {
            get { try { return Convert.ToInt32(this._ProgressivoBarcodeGenerico); } catch { return 0; } }
        }

        public int NN_CodCategoriaArchiviazioneBarcodeGenerici
        {
            get { try { return Convert.ToInt32(this._CodCategoriaArchiviazioneBarcodeGenerici); } catch { return 0; } }
        }

        public short NN_NumeroMassimoPagine
        {
            get { try { return Convert.ToInt16(this._NumeroMassimoPagine); } catch { return 0; } }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        //Constructor
        public Barcode_Parametri()
        {
            // Defaults: tolerance 100, counters and category 0, specific barcodes on (S), generic
            // barcodes and three-character series off (N). The int 100 converts implicitly to the
            // decimal field. These defaults also survive in loaded objects wherever the database
            // column is NULL.
            Int32 percTol = 100;
            _IsNew = true;
            _PercentualeTolleranza = percTol;
            _ProgressivoBarcodeGenerico = 0;
            _CodCategoriaArchiviazioneBarcodeGenerici = 0;
            _GestisciBarcodeSpecifici = "S";
            _GestisciBarcodeGenerici = "N";
            _UtilizzaSerieTreCaratteri = "N";
            _NumeroMassimoPagine = 0;

        }


        /// <summary>
        /// Starts from the defaulted constructor, so a NULL PercentualeTolleranza loads as 100 and
        /// a NULL flag loads as its default letter, not as null.
        /// </summary>
        static Barcode_Parametri GetByReaderRow(SqlDataReader rd)
        {
            Barcode_Parametri obj = new Barcode_Parametri();
            
            if (rd["id"] != System.DBNull.Value) obj.id = Convert.ToInt32(rd["id"]);
            // The column value is converted to decimal whatever numeric type the reader returns
            // for it.
            if (rd["PercentualeTolleranza"] != System.DBNull.Value) obj.PercentualeTolleranza = Convert.ToDecimal(rd["PercentualeTolleranza"]);
            if (rd["ProgressivoBarcodeGenerico"] != System.DBNull.Value) obj.ProgressivoBarcodeGenerico = Convert.ToInt32(rd["ProgressivoBarcodeGenerico"]);
            if (rd["CodCategoriaArchiviazioneBarcodeGenerici"] != System.DBNull.Value) obj.CodCategoriaArchiviazioneBarcodeGenerici = Convert.ToInt32(rd["CodCategoriaArchiviazioneBarcodeGenerici"]);
            if (rd["GestisciBarcodeSpecifici"] != System.DBNull.Value) obj.GestisciBarcodeSpecifici = Convert.ToString(rd["GestisciBarcodeSpecifici"]);
            if (rd["GestisciBarcodeGenerici"] != System.DBNull.Value) obj.GestisciBarcodeGenerici = Convert.ToString(rd["GestisciBarcodeGenerici"]);
            if (rd["UtilizzaSerieTreCaratteri"] != System.DBNull.Value) obj.UtilizzaSerieTreCaratteri = Convert.ToString(rd["UtilizzaSerieTreCaratteri"]);
            if (rd["NumeroMassimoPagine"] != System.DBNull.Value) obj.NumeroMassimoPagine = Convert.ToInt16(rd["NumeroMassimoPagine"]);

            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Same ORDER BY check as the head entity, against the same shared pattern.
        /// </summary>
        static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }
        
        public static Barcode_Parametri_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Parametri "));
        }

        public static Barcode_Parametri_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Parametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_Parametri");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_Parametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Same read loop as the head entity: new connection, first-row paging total when present,
        /// every row mapped, reader and connection closed in finally.
        /// </summary>
        public static Barcode_Parametri_Collection GetByDataReader(SqlCommand cmd)
        {
            Barcode_Parametri_Collection objRecordCollection = new Barcode_Parametri_Collection();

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
                            //se passo dalla paginazione la query restituisce una colonna in più
                            // che contiene il conto totale delle righe
                            objRecordCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    objRecordCollection.Add(Barcode_Parametri.GetByReaderRow(rd));
                }

            }
            catch (SqlException sqlEx)
            {
                throw new Exception(sqlEx.Message, sqlEx);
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




        return objRecordCollection;
        }

        /// <summary>
        /// Looks up by id and returns null when absent; GetProgressivoBarcodeGenerico always works
        /// on the row with id 1.
        /// </summary>
        public static Barcode_Parametri GetByPk(object par_id)
        {
            Barcode_Parametri_Query qry = new Barcode_Parametri_Query();
            qry.AddWhereUguale("id", par_id);
            Barcode_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0) return coll[0]; else return null;
        }

        /// <summary>
        /// One typed parameter per column, NULLs sent as DBNull.Value, shared by insert and update.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parid;
            if (this._id == null) parid = new SqlParameter("@id", DBNull.Value);
            else parid = new SqlParameter("@id", this._id);
            parid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parid);

            SqlParameter parPercentualeTolleranza;
            if (this._PercentualeTolleranza == null) parPercentualeTolleranza = new SqlParameter("@PercentualeTolleranza", DBNull.Value);
            else parPercentualeTolleranza = new SqlParameter("@PercentualeTolleranza", this._PercentualeTolleranza);
            // The decimal tolerance is sent with type Float, matching the Float type registered
            // for this column in Barcode_Parametri_Query.
            parPercentualeTolleranza.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(parPercentualeTolleranza);

            SqlParameter parProgressivoBarcodeGenerico;
            if (this._ProgressivoBarcodeGenerico == null) parProgressivoBarcodeGenerico = new SqlParameter("@ProgressivoBarcodeGenerico", DBNull.Value);
            else parProgressivoBarcodeGenerico = new SqlParameter("@ProgressivoBarcodeGenerico", this._ProgressivoBarcodeGenerico);
            parProgressivoBarcodeGenerico.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parProgressivoBarcodeGenerico);

            SqlParameter parCodCategoriaArchiviazioneBarcodeGenerici;
            if (this._CodCategoriaArchiviazioneBarcodeGenerici == null) parCodCategoriaArchiviazioneBarcodeGenerici = new SqlParameter("@CodCategoriaArchiviazioneBarcodeGenerici", DBNull.Value);
            else parCodCategoriaArchiviazioneBarcodeGenerici = new SqlParameter("@CodCategoriaArchiviazioneBarcodeGenerici", this._CodCategoriaArchiviazioneBarcodeGenerici);
            parCodCategoriaArchiviazioneBarcodeGenerici.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoriaArchiviazioneBarcodeGenerici);

            SqlParameter parGestisciBarcodeSpecifici;
            if (this._GestisciBarcodeSpecifici == null) parGestisciBarcodeSpecifici = new SqlParameter("@GestisciBarcodeSpecifici", DBNull.Value);
            else parGestisciBarcodeSpecifici = new SqlParameter("@GestisciBarcodeSpecifici", this._GestisciBarcodeSpecifici);
            parGestisciBarcodeSpecifici.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parGestisciBarcodeSpecifici);

            SqlParameter parGestisciBarcodeGenerici;
            if (this._GestisciBarcodeGenerici == null) parGestisciBarcodeGenerici = new SqlParameter("@GestisciBarcodeGenerici", DBNull.Value);
            else parGestisciBarcodeGenerici = new SqlParameter("@GestisciBarcodeGenerici", this._GestisciBarcodeGenerici);
            parGestisciBarcodeGenerici.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parGestisciBarcodeGenerici);

            SqlParameter parUtilizzaSerieTreCaratteri;
            if (this._UtilizzaSerieTreCaratteri == null) parUtilizzaSerieTreCaratteri = new SqlParameter("@UtilizzaSerieTreCaratteri", DBNull.Value);
            else parUtilizzaSerieTreCaratteri = new SqlParameter("@UtilizzaSerieTreCaratteri", this._UtilizzaSerieTreCaratteri);
            parUtilizzaSerieTreCaratteri.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parUtilizzaSerieTreCaratteri);

            SqlParameter parNumeroMassimoPagine;
            if (this._NumeroMassimoPagine == null) parNumeroMassimoPagine = new SqlParameter("@NumeroMassimoPagine", DBNull.Value);
            else parNumeroMassimoPagine = new SqlParameter("@NumeroMassimoPagine", this._NumeroMassimoPagine);
            // Sent as SmallInt, matching the short field, so values range from -32768 to 32767.
            parNumeroMassimoPagine.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(parNumeroMassimoPagine);
        }

        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // id is supplied by the caller rather than generated, so inserting a second row with
            // id 1 depends on the table's own constraints.
            cmd.CommandText = "INSERT INTO Barcode_Parametri(id, PercentualeTolleranza, ProgressivoBarcodeGenerico, CodCategoriaArchiviazioneBarcodeGenerici, GestisciBarcodeSpecifici, GestisciBarcodeGenerici, UtilizzaSerieTreCaratteri, NumeroMassimoPagine) VALUES (@id, @PercentualeTolleranza, @ProgressivoBarcodeGenerico, @CodCategoriaArchiviazioneBarcodeGenerici, @GestisciBarcodeSpecifici, @GestisciBarcodeGenerici, @UtilizzaSerieTreCaratteri, @NumeroMassimoPagine)";
            return cmd;
        }

        public int Insert()
        {
        return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // Every column except id is overwritten from the object's fields, so fields left at
            // constructor defaults overwrite stored values too.
            cmd.CommandText = "UPDATE Barcode_Parametri SET PercentualeTolleranza = @PercentualeTolleranza,ProgressivoBarcodeGenerico = @ProgressivoBarcodeGenerico,CodCategoriaArchiviazioneBarcodeGenerici = @CodCategoriaArchiviazioneBarcodeGenerici,GestisciBarcodeSpecifici = @GestisciBarcodeSpecifici,GestisciBarcodeGenerici = @GestisciBarcodeGenerici,UtilizzaSerieTreCaratteri = @UtilizzaSerieTreCaratteri,NumeroMassimoPagine = @NumeroMassimoPagine WHERE id = @id";
            return cmd;
        }

        public int Update()
        {
        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Deletes by id only; no length check is needed since no string column is written.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {

            SqlCommand cmd = new SqlCommand();

            SqlParameter paramid;
            if (this._id == null) paramid = new SqlParameter("@id", DBNull.Value);
            else paramid = new SqlParameter("@id", this._id);
            paramid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramid);

            cmd.CommandText = "DELETE Barcode_Parametri WHERE id = @id";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Chooses insert or update from IsNew; a loaded object always updates.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();
            else
                Update();
        }

        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        /// <summary>
        /// The three flag columns allow a single character; null and empty pass, and "SI" would
        /// throw.
        /// </summary>
        void Verifica()
        {
            if (!string.IsNullOrEmpty(this._GestisciBarcodeSpecifici) && this._GestisciBarcodeSpecifici.Length > 1) throw new Exception("Campo GestisciBarcodeSpecifici: la lunghezza eccede i 1 caratteri consentiti" );
            if (!string.IsNullOrEmpty(this._GestisciBarcodeGenerici) && this._GestisciBarcodeGenerici.Length > 1) throw new Exception("Campo GestisciBarcodeGenerici: la lunghezza eccede i 1 caratteri consentiti" );
            if (!string.IsNullOrEmpty(this._UtilizzaSerieTreCaratteri) && this._UtilizzaSerieTreCaratteri.Length > 1) throw new Exception("Campo UtilizzaSerieTreCaratteri: la lunghezza eccede i 1 caratteri consentiti" );

        }

        /// <summary>
        /// Reports 1 for the three flag columns checked in Verifica and -1 for any other name.
        /// </summary>
        public static int GetLength(string campo)
        {
switch(campo)
{
case "GestisciBarcodeSpecifici": return 1;
case "GestisciBarcodeGenerici": return 1;
case "UtilizzaSerieTreCaratteri": return 1;
default: return -1;
}
        }


        /// <summary>
        /// Filters on the archive category column and returns null rather than an empty list when
        /// nothing matches.
        /// </summary>
        public static Barcode_Parametri_Collection GetByCategoria(object par_codCategoria)
        {
            Barcode_Parametri_Query qry = new Barcode_Parametri_Query();
            qry.AddWhereUguale("CodCategoriaArchiviazioneBarcodeGenerici", par_codCategoria);
            Barcode_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0) return coll; else return null;
        }


     // ottiene il progressivo per la prossima creazione di codice generico
     // il progressivo viene aggiornato nel descrittore dell'archivio generici
     public static bool GetProgressivoBarcodeGenerico(ref int progressivo)
     {

        // The connection and command are disposed when the method ends, including when the scalar
        // read throws. The batch increments and reads the counter in one round trip: from 41 the
        // new value is 42, and from 999999998 it wraps to 0.
        using (SqlConnection cn = new SqlConnection(TnetSql.ConnectionString))
        using (SqlCommand cmd = new SqlCommand("UPDATE Barcode_Parametri SET ProgressivoBarcodeGenerico = (ProgressivoBarcodeGenerico + 1) % 999999999 WHERE id = 1; SELECT ProgressivoBarcodeGenerico FROM Barcode_Parametri WHERE id = 1", cn))
        {
            cn.Open();
            // The UPDATE and SELECT run in one transaction, and the UPDATE locks the row until
            // commit, so two concurrent callers each receive a different value.
            using (SqlTransaction tr = cn.BeginTransaction())
            {
                cmd.Transaction = tr;
                // ExecuteScalar returns the first column of the first result set; the UPDATE
                // yields none, so this is the SELECT's new counter value. The row with id 1 must
                // exist, since a missing row leaves nothing to cast to int.
                progressivo = (int)cmd.ExecuteScalar();
                tr.Commit();
            }
        }
        // Returns true whenever no exception was thrown; failures surface as exceptions, not as
        // false.
        return true;
     }

	}
    #endregion " Barcode_Parametri "
	#region " Barcode_Parametri_Collection "

	/// <summary>
	/// Serializable list of parameter rows with the same paging-total field as the head collection.
	/// </summary>
	[Serializable]
	public class Barcode_Parametri_Collection : List<Barcode_Parametri>
	{ 
		public Barcode_Parametri_Collection() {}
        
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }


	}

	#endregion " Barcode_Parametri_Collection "
    #region " Barcode_Parametri_Query "
    
    /// <summary>
    /// Query builder for the parameter table; GetByPk and GetByCategoria add their conditions to
    /// it.
    /// </summary>
    public class Barcode_Parametri_Query : EntityQuery
    {
        public Barcode_Parametri_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM Barcode_Parametri) AS Barcode_Parametri";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_Parametri) AS Barcode_Parametri";

            EntityQuery_ColumnSqlDbType cst = new EntityQuery_ColumnSqlDbType();
            cst.Add("id", SqlDbType.Int);
            // The tolerance is registered as Float here, matching the parameter type used when
            // writing it.
            cst.Add("PercentualeTolleranza", SqlDbType.Float);
            cst.Add("ProgressivoBarcodeGenerico", SqlDbType.Int);
            cst.Add("CodCategoriaArchiviazioneBarcodeGenerici", SqlDbType.Int);
            cst.Add("GestisciBarcodeSpecifici", SqlDbType.NVarChar);
            cst.Add("GestisciBarcodeGenerici", SqlDbType.NVarChar);
            cst.Add("UtilizzaSerieTreCaratteri", SqlDbType.NVarChar);
            cst.Add("NumeroMassimoPagine", SqlDbType.SmallInt);
            ColumnCollectionSqldbtype = cst;
        }

        public Barcode_Parametri_Collection GetCollection() {return Barcode_Parametri.GetByDataReader(GetSqlCommand());}
        public Barcode_Parametri_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia) {return Barcode_Parametri.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));}

    }

    #endregion " Barcode_Parametri_Query "

    #region " Barcode_Transcodifiche_Validation "

    public class Barcode_Transcodifiche_Validation { }

    #endregion " Barcode_Transcodifiche_Validation "
}
