/*
 * Maps SQL Server tables to objects and back. Each entity class turns reader rows into typed
 * objects, gathers them in a List-based collection that also carries a paging total, and builds
 * parameterised INSERT, UPDATE and DELETE commands from its own fields. The matching _Query
 * classes configure the inherited EntityQuery with a wrapped SELECT and a column-to-SqlDbType map,
 * then pass the command they build to the entity's static GetByDataReader. A read goes from the
 * query object to a SqlCommand, then to GetByDataReader, then to GetByReaderRow once per row. A
 * write goes from the entity's fields through Verifica and AddParameters to
 * TnetSql.ExecuteNonQuery, and the IsNew flag decides between insert and update.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    /// <summary>
    /// List of testord objects plus a row total for paged callers; the total stays 0 unless a
    /// loader sets it.
    /// </summary>
    [Serializable]
    public class testord_Collection : List<testord>
    {

        private int _totaleRighePerPaginazione;
		public testord_Collection()
		{

		}

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}



    }

    /// <summary>
    /// Query builder for testord. It only configures the inherited EntityQuery with base SELECT
    /// strings and column types, and its Get methods pass the resulting SqlCommand to
    /// testord.GetByDataReader.
    /// </summary>
    public class testord_Query : EntityQuery
    {
        public testord_Query()
        {
            // The table is wrapped in a derived table aliased with its own name, so the outer
            // query still addresses its columns as testord.<column>.
            this.select = "SELECT * FROM (SELECT * FROM " + "testord) AS " + "testord";
            // Same wrapper shape, with TOP 1 applied inside the derived table.
            this.selectTop1 = "SELECT * FROM (SELECT " + "Top 1 * FROM " + "testord) AS " + "testord";

            // Name-to-SqlDbType map handed to the base class through ColumnCollectionSqldbtype. A
            // column left out of this list has no type entry there, and names must match the
            // table's column names as written.
            EntityQuery_ColumnSqlDbType o = new EntityQuery_ColumnSqlDbType();
            o.Add("codditt", SqlDbType.VarChar);
            o.Add("td_conto", SqlDbType.Int);
            o.Add("td_tipork", SqlDbType.VarChar);
            o.Add("td_anno", SqlDbType.SmallInt);
            o.Add("td_serie", SqlDbType.VarChar);
            o.Add("td_numord", SqlDbType.Int);
            o.Add("td_datord", SqlDbType.DateTime);
            o.Add("td_riferim", SqlDbType.VarChar);
            o.Add("td_tipobf", SqlDbType.SmallInt);
            o.Add("td_datcons", SqlDbType.DateTime);
            o.Add("td_codpaga", SqlDbType.SmallInt);
            o.Add("td_datapag", SqlDbType.DateTime);
            o.Add("td_codagen", SqlDbType.SmallInt);
            o.Add("td_listino", SqlDbType.SmallInt);
            o.Add("td_controp", SqlDbType.SmallInt);
            o.Add("td_scont1", SqlDbType.Float);
            o.Add("td_scont2", SqlDbType.Float);
            o.Add("td_scopag", SqlDbType.Float);
            o.Add("td_magaz", SqlDbType.SmallInt);
            o.Add("td_magaz2", SqlDbType.SmallInt);
            o.Add("td_bolli", SqlDbType.Decimal);
            o.Add("td_speinc", SqlDbType.Decimal);
            o.Add("td_speacc", SqlDbType.Decimal);
            o.Add("td_speaccv", SqlDbType.Decimal);
            o.Add("td_valuta", SqlDbType.SmallInt);
            o.Add("td_cambio", SqlDbType.Float);
            o.Add("td_scorpo", SqlDbType.VarChar);
            o.Add("td_acuradi", SqlDbType.VarChar);
            o.Add("td_vettor", SqlDbType.SmallInt);
            o.Add("td_totcoll", SqlDbType.Int);
            o.Add("td_caustra", SqlDbType.SmallInt);
            o.Add("td_note", SqlDbType.Text);
            o.Add("td_flevas", SqlDbType.VarChar);
            o.Add("td_flstam", SqlDbType.VarChar);
            o.Add("td_porto", SqlDbType.VarChar);
            o.Add("td_coddest", SqlDbType.Int);
            o.Add("td_coddest2", SqlDbType.Int);
            o.Add("td_codese", SqlDbType.SmallInt);
            o.Add("td_codagen2", SqlDbType.SmallInt);
            o.Add("td_peso", SqlDbType.Float);
            o.Add("td_pesonetto", SqlDbType.Float);
            o.Add("td_codaspe", SqlDbType.SmallInt);
            o.Add("td_aspetto", SqlDbType.VarChar);
            o.Add("td_annpar", SqlDbType.SmallInt);
            o.Add("td_alfpar", SqlDbType.VarChar);
            o.Add("td_numpar", SqlDbType.Int);
            o.Add("td_datpar", SqlDbType.DateTime);
            o.Add("td_flspinc", SqlDbType.VarChar);
            o.Add("td_flboll", SqlDbType.VarChar);
            o.Add("td_impprov", SqlDbType.Decimal);
            o.Add("td_totprov", SqlDbType.Decimal);
            o.Add("td_totprov2", SqlDbType.Decimal);
            o.Add("td_pagato", SqlDbType.Decimal);
            o.Add("td_abbuono", SqlDbType.Decimal);
            o.Add("td_totomag", SqlDbType.Decimal);
            o.Add("td_totdoc", SqlDbType.Decimal);
            o.Add("td_totdocv", SqlDbType.Decimal);
            o.Add("td_totmerce", SqlDbType.Decimal);
            o.Add("td_totmercev", SqlDbType.Decimal);
            o.Add("td_totlordo", SqlDbType.Decimal);
            o.Add("td_totlordov", SqlDbType.Decimal);
            o.Add("td_commeca", SqlDbType.Int);
            o.Add("td_subcommeca", SqlDbType.VarChar);
            o.Add("td_codcena", SqlDbType.Float);
            o.Add("td_abi", SqlDbType.Int);
            o.Add("td_cab", SqlDbType.Int);
            o.Add("td_blocco", SqlDbType.VarChar);
            o.Add("td_confermato", SqlDbType.VarChar);
            o.Add("td_rilasciato", SqlDbType.VarChar);
            o.Add("td_aperto", SqlDbType.VarChar);
            o.Add("td_magimp", SqlDbType.SmallInt);
            o.Add("td_banc1", SqlDbType.VarChar);
            o.Add("td_banc2", SqlDbType.VarChar);
            o.Add("td_sospeso", SqlDbType.VarChar);
            o.Add("td_soloasa", SqlDbType.VarChar);
            o.Add("td_ultagg", SqlDbType.DateTime);
            o.Add("td_vettor2", SqlDbType.SmallInt);
            o.Add("td_bolliv", SqlDbType.Decimal);
            o.Add("td_speincv", SqlDbType.Decimal);
            o.Add("td_pagatov", SqlDbType.Decimal);
            o.Add("td_abbuonov", SqlDbType.Decimal);
            o.Add("td_totomagv", SqlDbType.Decimal);
            o.Add("td_ccambiati", SqlDbType.Int);
            o.Add("td_speimb", SqlDbType.Decimal);
            o.Add("td_speimbv", SqlDbType.Decimal);
            o.Add("td_codbanc", SqlDbType.SmallInt);
            o.Add("td_opnome", SqlDbType.VarChar);
            o.Add("td_annotco", SqlDbType.SmallInt);
            o.Add("td_codstag", SqlDbType.SmallInt);
            o.Add("td_codcfam", SqlDbType.VarChar);
            o.Add("td_codchia", SqlDbType.Int);
            o.Add("td_codattp", SqlDbType.Int);
            o.Add("td_contfatt", SqlDbType.Int);

            this.ColumnCollectionSqldbtype = o;
        }


        /// <summary>
        /// Builds the command from the inherited query state and passes it to
        /// testord.GetByDataReader for loading.
        /// </summary>
        public testord_Collection GetCollection()
        {

            return testord.GetByDataReader(this.GetSqlCommand());
        }
        /// <summary>
        /// numPagina, dimPagina and ordineGriglia go unchanged to the inherited GetSqlCommandPaged,
        /// which decides how they become SQL.
        /// </summary>
        public testord_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {

            return testord.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }



        /// <summary>
        /// Same command as GetCollection(), but idDb is passed as the extra argument of the
        /// testord.GetByDataReader overload.
        /// </summary>
        public testord_Collection GetCollection(string idDb)
        {
            return testord.GetByDataReader(GetSqlCommand(), idDb);
        }
    }



    public static class EntityUtility
    {
        public static bool EsistenzaTabella(string nomeTabella)
        {
            bool b = false;

            // The name is placed inside a string literal. A null name becomes empty, and each
            // single quote is doubled so the value cannot close the literal early.
            b = (TnetSql.ExecuteReader("select * from SysObjects where name='" + (nomeTabella ?? "").Replace("'", "''") + "'").Rows.Count > 0) ? b : !b;

            return b;
        }

    }

    public class Acquisizione_PreferenzeUtenti_Validation
    {
       
    }

    /// <summary>
    /// One row of Acquisizione_PreferenzeUtenti, keyed by Utente. Static members read rows into
    /// objects, and instance members write the object's fields back through parameterised commands.
    /// </summary>
    public class Acquisizione_PreferenzeUtenti : EntityGeneric
    {
        private string _Utente;
        private Nullable<short> _LastProfilo;
        private string _LastPeriferica;
        /// <summary>
        /// True for objects built in code and false for those read by GetByReaderRow. Save and
        /// GetSaveCommand use it to choose INSERT or UPDATE.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// Column names used for the key filter in GetByPk and as the allowed list in
        /// ControllaOrdinamento, so renaming a column means changing it here too.
        /// </summary>
        public struct Columns
        {
            public const string Utente = "Utente";
            public const string LastProfilo = "LastProfilo";
            public const string LastPeriferica = "LastPeriferica";
        }

        public string Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }

        /// <summary>
        /// SmallInt
        /// </summary>

        public Nullable<short> LastProfilo
        {
            get { return _LastProfilo; }
            set { _LastProfilo = value; }
        }

        public string LastPeriferica
        {
            get { return _LastPeriferica; }
            set { _LastPeriferica = value; }
        }

        /// <summary>
        /// Non-null view of LastProfilo. Convert.ToInt16 on a null boxed value gives 0, so a null
        /// LastProfilo reads as 0 here while LastProfilo itself stays null.
        /// </summary>
        public Int16 NN_LastProfilo
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_LastProfilo);
                }
                catch
                {
                    return 0;
                }
            }
        }


        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        /// <summary>
        /// LastProfilo starts at 0, not null, and LastPeriferica starts as an empty string. An
        /// entity saved without setting them writes 0 and '' instead of NULL, while Utente starts
        /// null.
        /// </summary>
        public Acquisizione_PreferenzeUtenti()
        {
            _IsNew = true;
            _LastProfilo = 0;
            _LastPeriferica = "";
        }

        /// <summary>
        /// Copies the reader's current row into a new entity. A DBNull column is skipped and the
        /// constructor default stays, so a NULL LastProfilo in the table loads as 0, not null. The
        /// reader must expose all three column names or indexing throws.
        /// </summary>
        private static Acquisizione_PreferenzeUtenti GetByReaderRow(SqlDataReader rd)
        {
            Acquisizione_PreferenzeUtenti myEntity = new Acquisizione_PreferenzeUtenti();

            if (rd["Utente"] != DBNull.Value) myEntity.Utente = Convert.ToString(rd["Utente"]);
            if (rd["LastProfilo"] != DBNull.Value) myEntity.LastProfilo = Convert.ToInt16(rd["LastProfilo"]);
            if (rd["LastPeriferica"] != DBNull.Value) myEntity.LastPeriferica = Convert.ToString(rd["LastPeriferica"]);

            // Marks loaded rows as existing, so a later Save issues UPDATE instead of INSERT.
            myEntity.IsNew = false;
            return myEntity;
        }
        

        /// <summary>
        /// Reads the whole table with no filter and no ORDER BY, so row order is whatever the
        /// server returns.
        /// </summary>
        public static Acquisizione_PreferenzeUtenti_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Acquisizione_PreferenzeUtenti "));
        }
        public static Acquisizione_PreferenzeUtenti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is concatenated into the SQL text, which is why it first passes through
            // ControllaOrdinamento. An invalid value throws before any command is built.
            return GetByDataReader(new SqlCommand("SELECT * FROM Acquisizione_PreferenzeUtenti ORDER BY " + ControllaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Same unfiltered read, returned as a DataTable by TnetSql, without building entities or a
        /// paging total.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Acquisizione_PreferenzeUtenti");
        }
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Acquisizione_PreferenzeUtenti ORDER BY " + ControllaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Accepts a comma-separated ORDER BY list only if each item is one known column,
        /// optionally in square brackets, followed by nothing or by ASC or DESC,
        /// case-insensitively. Example: 'LastProfilo desc, [Utente]' splits into 'LastProfilo desc'
        /// (two tokens, valid direction) and '[Utente]' (brackets trimmed, matches), so it passes.
        /// 'Utente DESC NULLS' has three tokens and throws.
        /// </summary>
        private static string ControllaOrdinamento(string colsOrder)
        {
            string[] colonne = { Columns.Utente, Columns.LastProfilo, Columns.LastPeriferica };
            // Null becomes an empty string, which splits into one item with no tokens. So null,
            // empty input and a trailing comma such as 'Utente,' all throw ArgumentException.
            foreach (string parte in (colsOrder ?? "").Split(','))
            {
                string[] t = parte.Trim().Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                if (t.Length < 1 || t.Length > 2 ||
                    Array.FindIndex(colonne, c => string.Equals(c, t[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase)) < 0 ||
                    (t.Length == 2 && !t[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !t[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)))
                    throw new ArgumentException("Ordinamento non valido: " + colsOrder, "ColsOrder");
            }
            // The input comes back exactly as given, brackets and case included; this method only
            // validates.
            return colsOrder;
        }


        /// <summary>
        /// Attaches a new connection from TnetSql.ConnectionString to the caller's command and adds
        /// every row to the collection. Reader and connection are closed in finally, so afterwards
        /// the caller's SqlCommand still points at a disposed connection.
        /// </summary>
        public static Acquisizione_PreferenzeUtenti_Collection GetByDataReader(SqlCommand cmd)
        {
            Acquisizione_PreferenzeUtenti_Collection entityCollection = new Acquisizione_PreferenzeUtenti_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            // primoGiro makes the paging total come from the first row only. With no rows,
            // TotaleRighePerPaginazione stays 0.
            bool primoGiro = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (primoGiro)
                    {
                        primoGiro = false;
                        // A missing totaleRigheQuery column, or a value that is not a boxed int,
                        // is swallowed here, so unpaged queries still load with a total of 0.
                        try
                        {
                            entityCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { }
                    }

                    
                    entityCollection.Add(Acquisizione_PreferenzeUtenti.GetByReaderRow(rd));
                }
            }
            catch (SqlException Sqle)
            {
                // SqlException and any other failure are rethrown as a plain Exception with the
                // same message and the original as InnerException. Callers needing SQL error
                // details must inspect InnerException.
                throw new Exception(Sqle.Message, Sqle);
            }
            catch (Exception GenEx)
            {
                throw new Exception(GenEx.Message, GenEx);
            }
            finally
            {
                // The reader is closed before its connection; rd is still null if ExecuteReader
                // itself failed.
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }

            return entityCollection;
        }

        

        /// <summary>
        /// Filters on the single key column through the query class and returns the first match, or
        /// null when nothing matches. par_Utente reaches AddWhereUguale as an object, with no
        /// conversion here.
        /// </summary>
        public static Acquisizione_PreferenzeUtenti GetByPk(
			object par_Utente )
        {
            Acquisizione_PreferenzeUtenti_Query myQuery = new Acquisizione_PreferenzeUtenti_Query();
            myQuery.AddWhereUguale(Acquisizione_PreferenzeUtenti.Columns.Utente, par_Utente);
            Acquisizione_PreferenzeUtenti_Collection entityCollection = myQuery.GetCollection();

            if (entityCollection.Count > 0)
                return entityCollection[0];
            else
                return null;
        }
       



        #region SQL WRITE COMMAND

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter cfParam;

            if (_Utente == null) cfParam = new SqlParameter("@Utente", DBNull.Value);
            else cfParam = new SqlParameter("@Utente", _Utente);
            cfParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cfParam);

            if (!_LastProfilo.HasValue) cfParam = new SqlParameter("@LastProfilo", DBNull.Value);
            else cfParam = new SqlParameter("@LastProfilo", _LastProfilo);
            cfParam.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(cfParam);

            if (_LastPeriferica == null) cfParam = new SqlParameter("@LastPeriferica", DBNull.Value);
            else cfParam = new SqlParameter("@LastPeriferica", _LastPeriferica);
            cfParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cfParam);
        }

        /// <summary>
        /// Validates lengths, then returns a command with no connection attached. Insert runs it
        /// through TnetSql, while GetSaveCommand lets a caller run it another way.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            cmd.CommandText = "INSERT INTO Acquisizione_PreferenzeUtenti(" +
                "Utente, LastProfilo, LastPeriferica) VALUES (" +
                "@Utente, @LastProfilo, @LastPeriferica)";

            return cmd;
        }

        public Int32 Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        /// Utente appears only in WHERE, so the update rewrites LastProfilo and LastPeriferica of
        /// the row whose key equals the object's current Utente. Changing Utente in the object
        /// targets a different row rather than renaming the key.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);


            cmd.CommandText = "UPDATE Acquisizione_PreferenzeUtenti SET LastProfilo = @LastProfilo,LastPeriferica = @LastPeriferica " +
                " WHERE Utente = @Utente";

            return cmd;
        }

        public Int32 Update()
        {

            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Builds only the key parameter and skips Verifica, so delete works whatever the other
        /// fields hold.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter cfParam;
            if (_Utente == null) cfParam = new SqlParameter("@Utente", DBNull.Value);
            else cfParam = new SqlParameter("@Utente", _Utente);
            cfParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cfParam);

            cmd.CommandText = "DELETE Acquisizione_PreferenzeUtenti WHERE Utente = @Utente";

            return cmd;
        }

        public Int32 Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Chooses Insert or Update from IsNew and discards the Int32 they return. IsNew is left
        /// unchanged here, so the caller decides when an entity counts as stored.
        /// </summary>
        public void Save()
        {
            if (IsNew) this.Insert();
            else this.Update();
        }

        public SqlCommand GetSaveCommand()
        {
            if (IsNew) return this.GetInsertCommand(); else return this.GetUpdateCommand();
        }

        /// <summary>
        /// Throws a plain Exception for Utente or LastPeriferica longer than 50 characters, before
        /// any command exists; null and empty values pass.
        /// </summary>
        private void Verifica()
        {

            if (!string.IsNullOrEmpty(_Utente) && _Utente.Length > 50) throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_LastPeriferica) && _LastPeriferica.Length > 50) throw new Exception("Campo LastPeriferica: la lunghezza eccede i 50 caratteri consentiti");
        }

        #endregion

    }




    /// <summary>
    /// List of preferences plus TotaleRighePerPaginazione. GetByDataReader fills that total from
    /// the first row's totaleRigheQuery column when it exists and otherwise leaves it at 0.
    /// </summary>
    [Serializable]
    public class Acquisizione_PreferenzeUtenti_Collection : List<Acquisizione_PreferenzeUtenti>
    {

        private int _totaleRighePerPaginazione;
        public Acquisizione_PreferenzeUtenti_Collection()
		{

		}
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
        

    }


    /// <summary>
    /// Configures the inherited EntityQuery for Acquisizione_PreferenzeUtenti. Its Get methods pass
    /// the built command to Acquisizione_PreferenzeUtenti.GetByDataReader, so loading and the
    /// paging total follow that method's rules.
    /// </summary>
    public class Acquisizione_PreferenzeUtenti_Query : EntityQuery
    {
        public Acquisizione_PreferenzeUtenti_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM " + "Acquisizione_PreferenzeUtenti) AS " + "Acquisizione_PreferenzeUtenti";
            this.selectTop1 = "SELECT * FROM (SELECT " +
                    "Top 1 * FROM " + "Acquisizione_PreferenzeUtenti) AS " + "Acquisizione_PreferenzeUtenti";

            // Type map for the three columns. It must list the same names as Columns for key
            // filters such as the one in GetByPk.
            EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
            col.Add("Utente", SqlDbType.VarChar);
            col.Add("LastProfilo", SqlDbType.SmallInt);
            col.Add("LastPeriferica", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = col;
        }


        public Acquisizione_PreferenzeUtenti_Collection GetCollection()
        {
 
            return Acquisizione_PreferenzeUtenti.GetByDataReader(this.GetSqlCommand());
        }
        /// <summary>
        /// The paged command goes to the same loader. If its rows include totaleRigheQuery, the
        /// first row's value becomes the collection's TotaleRighePerPaginazione.
        /// </summary>
        public Acquisizione_PreferenzeUtenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {

            return Acquisizione_PreferenzeUtenti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        
    }
    public class Acquisizione_Profili_Validation
    {
       
    }

    /// <summary>
    /// One row of Acquisizione_Profili, keyed by the pair Codice and Utente. It follows the same
    /// read and write pattern as Acquisizione_PreferenzeUtenti, plus two lookups by user.
    /// </summary>
    public class Acquisizione_Profili : EntityGeneric
    {
        private Nullable<short> _Codice;
        private string _Utente;
        private string _Descrizione;
        private bool _IsNew;

        /// <summary>
        /// Constant column names used by the lookups' AddWhereUguale filters and as the allowed
        /// list in ControllaOrdinamento.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Utente = "Utente";
            public const string Descrizione = "Descrizione";
        }

        /// <summary>
        /// SmallInt
        /// </summary>

        public Nullable<short> Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public string Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        /// <summary>
        /// Non-null view of Codice: a null Codice reads as 0, because Convert.ToInt16 of a null
        /// boxed value returns 0.
        /// </summary>
        public Int16 NN_Codice
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_Codice);
                }
                catch
                {
                    return 0;
                }
            }
        }


        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public Acquisizione_Profili()
        {
            _IsNew = true;
            _Descrizione = "";
        }

        private static Acquisizione_Profili GetByReaderRow(SqlDataReader rd)
        {
            Acquisizione_Profili myEntity = new Acquisizione_Profili();

            // NULL columns keep the constructor values, so a NULL Descrizione loads as an empty
            // string while a NULL Codice stays null.
            if (rd["Codice"] != DBNull.Value) myEntity.Codice = Convert.ToInt16(rd["Codice"]);
            if (rd["Utente"] != DBNull.Value) myEntity.Utente = Convert.ToString(rd["Utente"]);
            if (rd["Descrizione"] != DBNull.Value) myEntity.Descrizione = Convert.ToString(rd["Descrizione"]);

            myEntity.IsNew = false;
            return myEntity;
        }
        

        /// <summary>
        /// Whole table, no filter and no ORDER BY.
        /// </summary>
        public static Acquisizione_Profili_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Acquisizione_Profili "));
        }
        public static Acquisizione_Profili_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is checked by ControllaOrdinamento before being concatenated into the SQL.
            return GetByDataReader(new SqlCommand("SELECT * FROM Acquisizione_Profili ORDER BY " + ControllaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Acquisizione_Profili");
        }
        /// <summary>
        /// DataTable variant of the ordered read; no entities and no paging total are built.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Acquisizione_Profili ORDER BY " + ControllaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Same ORDER BY check as in Acquisizione_PreferenzeUtenti, but against Codice, Utente and
        /// Descrizione. For example, 'Codice, Descrizione DESC' passes unchanged, while 'Codice
        /// ASCENDING' throws.
        /// </summary>
        private static string ControllaOrdinamento(string colsOrder)
        {
            string[] colonne = { Columns.Codice, Columns.Utente, Columns.Descrizione };
            foreach (string parte in (colsOrder ?? "").Split(','))
            {
                string[] t = parte.Trim().Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                if (t.Length < 1 || t.Length > 2 ||
                    Array.FindIndex(colonne, c => string.Equals(c, t[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase)) < 0 ||
                    (t.Length == 2 && !t[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !t[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)))
                    throw new ArgumentException("Ordinamento non valido: " + colsOrder, "ColsOrder");
            }
            return colsOrder;
        }


        /// <summary>
        /// Same loader pattern: a new connection per call, the paging total from the first row
        /// only, failures wrapped with the original as InnerException, and reader and connection
        /// closed in finally.
        /// </summary>
        public static Acquisizione_Profili_Collection GetByDataReader(SqlCommand cmd)
        {
            Acquisizione_Profili_Collection entityCollection = new Acquisizione_Profili_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            // With zero rows, the loop body never runs and TotaleRighePerPaginazione remains 0.
            bool primoGiro = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (primoGiro)
                    {
                        primoGiro = false;
                        try
                        {
                            entityCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { }
                    }

                    
                    entityCollection.Add(Acquisizione_Profili.GetByReaderRow(rd));
                }
            }
            catch (SqlException Sqle)
            {
                throw new Exception(Sqle.Message, Sqle);
            }
            catch (Exception GenEx)
            {
                throw new Exception(GenEx.Message, GenEx);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }

            return entityCollection;
        }

        

        /// <summary>
        /// Both key parts become equality filters, so a row is found only when Codice and Utente
        /// both match. Returns null when none does.
        /// </summary>
        public static Acquisizione_Profili GetByPk(
			object par_Codice, object par_Utente )
        {
            Acquisizione_Profili_Query myQuery = new Acquisizione_Profili_Query();
            myQuery.AddWhereUguale(Acquisizione_Profili.Columns.Codice, par_Codice);
            myQuery.AddWhereUguale(Acquisizione_Profili.Columns.Utente, par_Utente);
            Acquisizione_Profili_Collection entityCollection = myQuery.GetCollection();

            if (entityCollection.Count > 0)
                return entityCollection[0];
            else
                return null;
        }
       



        #region SQL WRITE COMMAND

        /// <summary>
        /// Adds the three parameters that INSERT and UPDATE share, with null fields sent as DBNull
        /// and types set explicitly.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter cfParam;

            if (!_Codice.HasValue) cfParam = new SqlParameter("@Codice", DBNull.Value);
            else cfParam = new SqlParameter("@Codice", _Codice);
            cfParam.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(cfParam);

            if (_Utente == null) cfParam = new SqlParameter("@Utente", DBNull.Value);
            else cfParam = new SqlParameter("@Utente", _Utente);
            cfParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cfParam);

            if (_Descrizione == null) cfParam = new SqlParameter("@Descrizione", DBNull.Value);
            else cfParam = new SqlParameter("@Descrizione", _Descrizione);
            cfParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cfParam);
        }

        /// <summary>
        /// Validates lengths first; the command carries no connection and is run by Insert or by
        /// the caller of GetSaveCommand.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            cmd.CommandText = "INSERT INTO Acquisizione_Profili(" +
                "Codice, Utente, Descrizione) VALUES (" +
                "@Codice, @Utente, @Descrizione)";

            return cmd;
        }

        public Int32 Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        /// Only Descrizione is written. Codice and Utente form the WHERE, so changing either in the
        /// object targets a different row rather than changing the key.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);


            cmd.CommandText = "UPDATE Acquisizione_Profili SET Descrizione = @Descrizione" +
                " WHERE Codice = @Codice AND Utente = @Utente";

            return cmd;
        }

        public Int32 Update()
        {

            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Only the two key parameters are built, and Verifica is not called.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter cfParam;
            if (!_Codice.HasValue) cfParam = new SqlParameter("@Codice", DBNull.Value);
            else cfParam = new SqlParameter("@Codice", _Codice);
            cfParam.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(cfParam);
            if (_Utente == null) cfParam = new SqlParameter("@Utente", DBNull.Value);
            else cfParam = new SqlParameter("@Utente", _Utente);
            cfParam.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(cfParam);

            cmd.CommandText = "DELETE Acquisizione_Profili WHERE Codice = @Codice AND Utente = @Utente";

            return cmd;
        }

        public Int32 Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Insert or Update by IsNew; the result is discarded and IsNew is not changed here.
        /// </summary>
        public void Save()
        {
            if (IsNew) this.Insert();
            else this.Update();
        }

        public SqlCommand GetSaveCommand()
        {
            if (IsNew) return this.GetInsertCommand(); else return this.GetUpdateCommand();
        }

        /// <summary>
        /// Codice has no check here. Utente or Descrizione over 50 characters throws before a
        /// command is built.
        /// </summary>
        private void Verifica()
        {

            if (!string.IsNullOrEmpty(_Utente) && _Utente.Length > 50) throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 50) throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
        }

        #endregion

        /// <summary>
        /// Finds a profile by description for one user and returns the first match, or null. If
        /// several rows share the pair, which one comes first depends on the order the database
        /// returns them.
        /// </summary>
        public static Acquisizione_Profili GetByDescrizioneLogin(
			object par_Descrizione, object par_Utente )
        {
            Acquisizione_Profili_Query myQuery = new Acquisizione_Profili_Query();
            myQuery.AddWhereUguale(Acquisizione_Profili.Columns.Descrizione, par_Descrizione);
            myQuery.AddWhereUguale(Acquisizione_Profili.Columns.Utente, par_Utente);
            Acquisizione_Profili_Collection entityCollection = myQuery.GetCollection();

            if (entityCollection.Count > 0)
                return entityCollection[0];
            else
                return null;
        }

		/// <summary>
		/// Returns every profile of one user as a collection, but returns null instead of an empty
		/// collection when there are none, so callers must check for null before iterating.
		/// </summary>
		public static Acquisizione_Profili_Collection GetBylogin(
			 object par_Utente )
        {
            Acquisizione_Profili_Query myQuery = new Acquisizione_Profili_Query();
            myQuery.AddWhereUguale(Acquisizione_Profili.Columns.Utente, par_Utente);
            Acquisizione_Profili_Collection entityCollection = myQuery.GetCollection();

            if (entityCollection.Count > 0)
                return entityCollection;
            else
                return null;
        }
        
    }




    /// <summary>
    /// List of profiles plus the paging total that Acquisizione_Profili.GetByDataReader sets from
    /// the first row's totaleRigheQuery column, defaulting to 0.
    /// </summary>
    [Serializable]
    public class Acquisizione_Profili_Collection : List<Acquisizione_Profili>
    {

        private int _totaleRighePerPaginazione;
        public Acquisizione_Profili_Collection()
		{

		}
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
        

    }


    /// <summary>
    /// Configures the inherited EntityQuery for Acquisizione_Profili and passes the built commands
    /// to Acquisizione_Profili.GetByDataReader, which GetByPk and the login lookups rely on.
    /// </summary>
    public class Acquisizione_Profili_Query : EntityQuery
    {
        public Acquisizione_Profili_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM " + "Acquisizione_Profili) AS " + "Acquisizione_Profili";
            this.selectTop1 = "SELECT * FROM (SELECT " +
                    "Top 1 * FROM " + "Acquisizione_Profili) AS " + "Acquisizione_Profili";

            // The type map must match Columns, because the lookups filter by these names through
            // AddWhereUguale.
            EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
            col.Add("Codice", SqlDbType.SmallInt);
            col.Add("Utente", SqlDbType.VarChar);
            col.Add("Descrizione", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = col;
        }


        public Acquisizione_Profili_Collection GetCollection()
        {
 
            return Acquisizione_Profili.GetByDataReader(this.GetSqlCommand());
        }
        /// <summary>
        /// Paging arguments go unchanged to the inherited GetSqlCommandPaged, and the rows are
        /// loaded by the same GetByDataReader.
        /// </summary>
        public Acquisizione_Profili_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {

            return Acquisizione_Profili.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        
    }
    public class Acquisizione_ValoriCorrenti_Validation
    {
       
    }
}
